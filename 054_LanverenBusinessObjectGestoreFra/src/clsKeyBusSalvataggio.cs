/*
 * Builds and checks the save keys that tie an archived document to records of the management
 * system. It wraps DB_InfoBus and BUS_SalvataggioDoc calls so that exceptions become an error
 * string plus a false or -1 result. The Creazione methods fill a ClsBusSalvataggio with header
 * data (user, company, firm, object code, type, series, register) and a ListaInfoSalvataggio of
 * entries. Each entry names a table and the field values that identify one row: a principal entry
 * for the document itself, then secondary entries for related customers, leads, articles or jobs.
 * Related rows are found through email addresses or order and offer data via ClsAnagra, ClsLeads,
 * ClsTestord, ClsMovord and ClsMovoff.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public static class clsKeyBusSalvataggio
    {

        /// <summary>
        /// Passes the identifier straight to the data layer. -1 marks an error, and Error is
        /// overwritten, not appended, with the full exception text including the stack trace.
        /// </summary>
        public static int CountByEm_idmsgest(object em_idmsgest, ref string Error)
        {
            try
            {
                return Lanveren.Model.DB.BUS_SalvataggioDoc.CountByEm_idmsgest(em_idmsgest);
            }
            catch (Exception ex)
            {
                Error = ex.ToString();
                return -1;
            }
        }


        /// <summary>
        /// Maps each field name to its type. ToDictionary throws on a repeated Nome, and unlike the
        /// other methods here there is no try block, so any exception reaches the caller.
        /// </summary>
        public static Dictionary<string, string> GetElencoCampiBUS_SalvataggioDoc()
        {
            var Listcampi = Lanveren.Model.DB.DB_InfoBus.GetElencoCampiBUS_SalvataggioDoc();
            var ListcampiBase = new Dictionary<string, string>();
            return Listcampi.ToDictionary(x => x.Nome, x => x.Tipo);
        }


        /// <summary>
        /// Forwards all keys to DB_InfoBus, which fills IsFind and idRecordCategoria. On an
        /// exception, only msgErrore is written here.
        /// </summary>
        public static bool SDK_NSO_Chek_NSOInBus(string aziendaBus, string dittaBus, string or_id, DateTime or_issue_date, string or_buyer_customer_party_endpoint_id, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            try
            {
                return Lanveren.Model.DB.DB_InfoBus.Chek_NSOInBus(aziendaBus, dittaBus, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, ref IsFind, ref idRecordCategoria, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore= ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Same wrapping as the NSO check, here keyed by invoice name (ie_nome_fattura) and
        /// ie_id_sdi.
        /// </summary>
        public static bool Chek_fatturaInBus(string aziendaBus, string dittaBus, string ie_nome_fattura, string ie_id_sdi, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            try
            {
                return Lanveren.Model.DB.DB_InfoBus.Chek_fatturaInBus(aziendaBus, dittaBus, ie_nome_fattura, ie_id_sdi, ref IsFind, ref idRecordCategoria, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Forwards the new registration (pn_datreg, pn_numreg) together with the optional previous
        /// pair; nulls for the old pair are passed on unchanged.
        /// </summary>
        public static bool Chek_AssociaRegistrazionePrimaNotaManualmente(string aziendaBus, string codditt, int CodiceCategoria, int ChiaveRecordCategoria, DateTime pn_datreg, int pn_numreg, DateTime? pn_datregOld, int? pn_numregOld, ref string msgErrore)
        {
            try
            {
                return Lanveren.Model.DB.DB_InfoBus.Chek_AssociaRegistrazionePrimaNotaManualmente(aziendaBus, codditt, CodiceCategoria, ChiaveRecordCategoria, pn_datreg, pn_numreg, pn_datregOld, pn_numregOld, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Procedura che controlla le chiave di salvataggio
        /// </summary>
        public static bool ChekChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, string CodiceOggetto, Dictionary<string, string> ElencoValori,
            ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string InfoOggetto, ref string err)
        {

            // Returns false only when the object code is unknown or an exception occurs. When
            // ChekEsistenzaOggettoBusiness fails, err and InfoOggetto get a not-found message but
            // the result is still true, so callers must inspect InfoOggetto.
            // informazioniSalvataggio is left as passed in.
            try
            {
                // Cleared first so a description from an earlier call cannot survive; the filter
                // check below receives it by ref and may fill it.
                InfoOggetto = "";

                ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(CodiceOggetto);
                if (oggetto == null)
                {
                    // err is appended to here, keeping any text already in it, while the catch
                    // blocks overwrite it.
                    err += "Non è stato possibile recuperare il tipo oggetto.";
                    return false;
                }

                // The check fills tipo, serie and registro, but this method throws them away; only
                // InfoOggetto and err reach the caller.
                string tipo = "";
                string serie = "*";
                string registro = "*";

                ClsFiltro BL = new ClsFiltro();
                if (BL.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, ElencoValori, true, ref tipo, ref serie, ref registro, ref InfoOggetto, ref err) == false)
                {
                    err += "Oggetto non trovato";

                    InfoOggetto = "Oggetto non trovato";
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// CreazioneChiaviSalvataggio
        /// </summary>
        /// <param name="codAzienda">Codice dell'azienda Business</param>
        /// <param name="codditt">codice della ditta</param>
        /// <param name="UtenteBusiness">Utente Business</param>
        /// <param name="CodiceOggetto">Codice dell'oggetto utilizzato</param>
        /// <param name="ElencoValori">Informazioni da utilizzare per la selezione dell'oggetto</param>
        /// <param name="bPrincipale">la selezione dell'oggetto fa riferimento all'oggetto orincipale/a semplice tabella principale</param>
        /// <param name="ElencoValoriPrincipale">Se l'oggetto fa riferimento ad una tabella diversa da quella prinicpale, devo cercare per ComboBox Corrispondente alla prima chiave primaria della testata, o, se la prima chiave primaria viene inviata come valore ricerca per la prima chiave primaria. </param>
        /// <param name="informazioniSalvataggio">OUT informazioni di salvataggio che poi vanno allegate ai metadati del documento</param>
        /// <param name="emailSender">Indirizzo emsil mittente del documento (da connettore di Posta Certifica)</param>
        /// <param name="err">OUT Sementica di errore</param>
        /// <returns>true elaborazione OK, false elaborazione Errore</returns>
        public static bool CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, string CodiceOggetto,
            Dictionary<string, string> ElencoValori, bool bPrincipale, Dictionary<string, string> ElencoValoriPrincipale, ref Utility.ClsBusSalvataggio informazioniSalvataggio,
            List<string> elencoIndirizziEmail, string emailSender, ref string err)
        {

            try
            {

                // The object definition supplies TabellaGestionale for the principal entry;
                // without it nothing is built.
                ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(CodiceOggetto);
                if (oggetto == null)
                {
                    err += "Non è stato possibile recuperare il tipo oggetto.";
                    return false;
                }

                string tipo = "";
                // Series and register start as "*" and are passed by ref to the filter check. If
                // it leaves them alone, "*" is what ends up in the save header.
                string serie = "*";
                string registro = "*";

                ClsFiltro BL = new ClsFiltro();
                // In principal mode the caller's values identify the object directly. Otherwise
                // the principal's values are used without the AziendaBusiness key, matched after
                // lower-casing and trimming, so " aziendabusiness" is dropped too.
                if (bPrincipale)
                {
                    if (BL.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, ElencoValori, ref tipo, ref serie, ref registro, ref err) == false)
                    {
                        // A failed check only appends to err. Building continues and the method
                        // still returns true, possibly with tipo empty and serie and registro
                        // still "*".
                        err += "Oggetto non trovato";
                    }
                }
                else
                {
                    Dictionary<string, string> dictInfoSalvatData = new Dictionary<string, string>();

                    foreach (KeyValuePair<string, string> element in ElencoValoriPrincipale)
                    {
                        if (element.Key.ToLower().Trim() != "AziendaBusiness".ToLower())
                        {
                            dictInfoSalvatData.Add(element.Key, element.Value);
                        }
                    }
                    if (BL.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, dictInfoSalvatData, ref tipo, ref serie, ref registro, ref err) == false)
                    {
                        err += "Oggetto non trovato";
                    }
                }

                // Unlike the ORDINI builder, informazioniSalvataggio is not re-created here. The
                // caller's instance is filled in place and must not be null, and any entry list it
                // already had is replaced below.
                Utility.ClsInfoSalvataggio infoSalvataggio = new Utility.ClsInfoSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBusiness;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;

                // The object code is trimmed and upper-cased, so " ordini " is stored as "ORDINI".
                // tipo is copied into both Tipo and TipoOggetto.
                informazioniSalvataggio.CodiceOggetto = CodiceOggetto.Trim().ToUpper();
                informazioniSalvataggio.Registro = registro;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Tipo = tipo;
                informazioniSalvataggio.TipoOggetto = tipo;

                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.DADOCUMENTO;



                informazioniSalvataggio.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();

                #region Sempre
               
                // The principal entry gets AziendaBusiness first, then every caller value. If
                // ElencoValori also holds the exact key "AziendaBusiness", Dictionary.Add throws
                // and the method ends in the catch with false.
                if (ElencoValori != null)
                {
                    infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    // bPrincipale is copied as passed, so in non-principal mode this first entry
                    // is still flagged as secondary.
                    infoSalvataggio.bPrincipale = bPrincipale;
                    infoSalvataggio.TabellaGestionale = oggetto.TabellaGestionale;
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    foreach (KeyValuePair<string, string> element in ElencoValori)
                    {
                        infoSalvataggio.ListCampiValore.Add(element.Key, element.Value);
                    }
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
                #endregion Sempre

                #region Senza filtro di Conto

                // The sender is appended to the caller's own list, so the list grows with each
                // call, and it must not be null.
                elencoIndirizziEmail.Add(emailSender);

                bool bGestisciIndirizziEmail = false;
                string Par = "";
                // Address-based linking runs only when the customisation parameter for the current
                // ClsFramework firm and login is "S" after upper-casing, so "s" also enables it.
                // The codditt argument is not used for this read.
                ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.pzProgramm_Documenti_GestisciIndirizziEmail, ClsFramework.CodiceDitta, ClsFramework.Login, out Par);
                if (!string.IsNullOrEmpty(Par) && Par.ToString().ToUpper() == "S")
                {
                    bGestisciIndirizziEmail = true;
                }

                if (bGestisciIndirizziEmail)
                {
                    // Each customer matched by any of the addresses adds one secondary anagra
                    // entry keyed by an_conto; if the lookup returns a code twice, two identical
                    // entries are added.
                    List<string> elencoClientiByInd = ClsAnagra.GetAnagraficaByIndirizzoEmail(elencoIndirizziEmail);
                    if (elencoClientiByInd != null && elencoClientiByInd.Count > 0)
                    {
                        foreach (string element in elencoClientiByInd)
                        {
                            infoSalvataggio = new Utility.ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "anagra";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("an_conto", element);
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                        }
                    }

                    // Leads are matched the same way and add leads entries keyed by le_codlead.
                    // Both lookups share the list that now includes the sender.
                    List<string> elencoLeadsByInd = ClsLeads.GetLeadsByIndirizzoEmail(elencoIndirizziEmail);
                    if (elencoLeadsByInd != null && elencoLeadsByInd.Count > 0)
                    {
                        foreach (string element in elencoLeadsByInd)
                        {
                            infoSalvataggio = new Utility.ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "leads";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("le_codlead", element);
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                        }
                    }


               
                }
                #endregion Senza filtro di Conto




                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Overload for customer orders that fixes tipork to "R" before delegating.
        /// </summary>
        public static bool Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness,
              int anno, string serie, int numero,
         ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string err)
        {
            string tipork = "R";
            return Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(codAzienda, codditt, UtenteBusiness, tipork, anno, serie, numero, ref informazioniSalvataggio, ref err);

        }



        public static bool Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness,
         string tipork, int anno, string serie, int numero,
         ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string err)
        {
            try
            {
                ClsTestord BL = new ClsTestord();
                // If the order header is missing, the method returns false with ClsTestord's
                // message in err, and informazioniSalvataggio is left untouched.
                if (BL.Ordini_ChekEsistenza(codditt, tipork, anno, serie, numero, ref err) == false)
                {
                    return false;
                }
                // A new header replaces whatever the caller passed, so no earlier entries survive.
                // Registro is always "*" and TipoOggetto carries tipork.
                informazioniSalvataggio = new Utility.ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBusiness;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;

                informazioniSalvataggio.CodiceOggetto = "ORDINI";
                informazioniSalvataggio.TipoOggetto = tipork;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.DADOCUMENTO;

                // Entries are collected in a local list and attached only at the end, so an
                // exception midway leaves the new header without this list.
                List<Utility.ClsInfoSalvataggio> listInfoSalva = new List<Utility.ClsInfoSalvataggio>();
                Utility.ClsInfoSalvataggio infoSalvataggio;
                #region TestOrdini
                infoSalvataggio = new Utility.ClsInfoSalvataggio();
                infoSalvataggio.bPrincipale = true;//sicuro ci si riferisce alla tabella Testata
                infoSalvataggio.TabellaGestionale = "testord";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("td_tipork", tipork);
                infoSalvataggio.ListCampiValore.Add("td_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("td_serie", serie);
                infoSalvataggio.ListCampiValore.Add("td_numord", numero.ToString());
                listInfoSalva.Add(infoSalvataggio);
                #endregion TestOrdini


                #region Cliente
                int conto = 0;
                string errDettaglio = "";
                // The customer entry is optional. If the header has no account or the lookup
                // fails, errDettaglio is discarded and the document is saved without a customer
                // link.
                if (BL.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out conto, ref errDettaglio) == true)
                {
                    infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("an_conto", conto.ToString());
                    listInfoSalva.Add(infoSalvataggio);
                }
                #endregion Cliente

                // Sets the shared static company to codAzienda for everything that follows,
                // including code that runs after this method returns. The existence and customer
                // checks above ran with whatever value it held before.
                ClsFramework.AziendaBusiness = codAzienda;
                #region Descrizione Articoli
                System.Data.DataTable dtbl = null;
                ClsMovord BLMOV = new ClsMovord();
                // Adds one artico entry per row of distinct article codes (ec_codart) from the
                // order lines; if the query fails, the articles are simply left out.
                if (BLMOV.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtbl, out errDettaglio) == true)
                {
                    if (dtbl != null)
                    {
                        foreach (System.Data.DataRow row in dtbl.Rows)
                        {
                            infoSalvataggio = new Utility.ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "artico";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("ar_codart", row["ec_codart"].ToString());
                            listInfoSalva.Add(infoSalvataggio);
                        }
                    }
                }

                #endregion Descrizione Articoli

                #region Commessa
                System.Data.DataTable dtblCommessa = null;
                if (BLMOV.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtblCommessa, out errDettaglio) == true)
                {
                    if (dtblCommessa != null)
                    {
                        foreach (System.Data.DataRow row in dtblCommessa.Rows)
                        {
                            // Rows whose job is 0 are skipped, so only lines tied to a job produce
                            // a commess entry. The column is unboxed directly as int.
                            if ((int)row["ec_commeca"] != 0)
                            {
                                infoSalvataggio = new Utility.ClsInfoSalvataggio();
                                infoSalvataggio.bPrincipale = false;
                                infoSalvataggio.ForzaRicerca = false;
                                infoSalvataggio.TabellaGestionale = "commess";
                                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                                infoSalvataggio.ListCampiValore.Add("co_comme", row["ec_commeca"].ToString());
                                listInfoSalva.Add(infoSalvataggio);
                            }
                        }
                    }
                }
                #endregion Commessa
                informazioniSalvataggio.ListaInfoSalvataggio = listInfoSalva;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// Overload for offers that fixes tipork to "!" before delegating.
        /// </summary>
        public static bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBUS,
              int anno, string serie, int numero, int versione,
         ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string errArc)
        {
            string tipork = "!";
            return CRM_Offerte_CreazioneChiaviSalvataggio(codAzienda, codditt, UtenteBUS, tipork, anno, serie, numero, versione, ref informazioniSalvataggio, ref errArc);

        }


        public static bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBUS,
         string tipork, int anno, string serie, int numero, int versione,
         ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string errArc)
        {
            try
            {
                ClsMovoff BL = new ClsMovoff();
                // errArc is cleared and then filled by the existence check. A missing offer ends
                // the method with false before informazioniSalvataggio is touched.
                errArc = "";
                if (!BL.chekEsistenzaOfferta(codditt, tipork, anno, serie, numero, versione, ref errArc))
                {
                    return false;
                }
                Utility.ClsInfoSalvataggio infoSalvataggio = new Utility.ClsInfoSalvataggio();
                // Like CreazioneChiaviSalvataggio, this fills the caller's instance in place
                // instead of creating one, so it must not be null; the entry list is replaced just
                // below.
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;

                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipork;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.DADOCUMENTO;

                informazioniSalvataggio.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();


                #region Offerta
                infoSalvataggio = new Utility.ClsInfoSalvataggio();
                infoSalvataggio.bPrincipale = true;//sicuro ci si riferisce alla tabella Testata
                // The principal key uses the td_ column names seen for orders, plus td_vers for
                // the version, against the testoff table.
                infoSalvataggio.TabellaGestionale = "testoff";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("td_tipork", tipork);
                infoSalvataggio.ListCampiValore.Add("td_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("td_serie", serie);
                infoSalvataggio.ListCampiValore.Add("td_numord", numero.ToString());
                infoSalvataggio.ListCampiValore.Add("td_vers", versione.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                #endregion Offerta

                # region Lead
                // Lead and customer are looked up separately, and each is added only when
                // non-empty, so an offer can get a lead entry, a customer entry, both or neither.
                // Any message these lookups leave in errArc is not checked and stays there even
                // when true is returned.
                string leadAssociatoOfferta = BL.GetLeadByOfferta(codditt,
                    tipork,
                    anno,
                    serie,
                    numero,
                    versione, ref errArc);

                if (!string.IsNullOrEmpty(leadAssociatoOfferta))
                {
                    infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "leads";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("le_codlead", leadAssociatoOfferta.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
                #endregion Lead

                #region Cliente

                string cliAssociatoOfferta = BL.GetClienteByOfferta(codditt,
                    tipork,
                    anno,
                    serie,
                    numero,
                    versione, ref errArc);

                if (!string.IsNullOrEmpty(cliAssociatoOfferta))
                {
                    infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("an_conto", cliAssociatoOfferta.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
                #endregion Cliente

                #region Descrizione Articoli
                // Article errors go to this separate local err, so a failed article query never
                // appears in errArc.
                string err = "";
                #region Descrizione Articoli
                System.Data.DataTable dtbl = null;
                ClsMovoff BLArticoli = new ClsMovoff();
                // Uses a second ClsMovoff instance and passes the version along with the order
                // keys; each returned ec_codart row becomes one artico entry.
                if (BLArticoli.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero,versione, out dtbl, out err) == true)
                {
                    if (dtbl != null)
                    {
                        foreach (System.Data.DataRow row in dtbl.Rows)
                        {
                            infoSalvataggio = new Utility.ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "artico";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("ar_codart", row["ec_codart"].ToString());
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                        }
                    }
                }

                #endregion Descrizione Articoli
                #endregion Descrizione Articoli



                return true;
            }
            catch (Exception ex)
            {
                errArc = ex.ToString();
                return false;
            }
        }
    }
}
