using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsInfoBus : ClsBusSalvataggio
    {

        public object senderPerGestore;


        /* --- METODI --- */

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="senderPerGestore">Oggetto chiamante di riferimento per il gestore.</param>
        public ClsInfoBus(object senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        public ClsInfoBus()
        {
        }

        public static List<string> CampiBaseBusSalvatggioDoc()
        {
            // These are the fixed columns of the saved link record. GetIndexPrincipale accepts
            // them as keys alongside the object-specific fields.
            return new List<string>() { "Id", "CodiceCategoria", "ChiaveRecordCategoria", "DaArchiviazioneAutomatica", "DaAssociazioneDifferita"
                    , "AziendaBusiness", "DaArchiviazioneConBarcode", "PRINCIPALE", "IdAssociazioneMultifile", "CodAnagra" };

        }

        public bool ChekCampo(string campo)
        {
            DB_InfoBus dbBus = new DB_InfoBus();
            return DB_InfoBus.ChekCampo(campo);
        }
        public bool ChekCampi(List<string> campi, List<string> ElencoCampiNonPresenti)
        {
            DB_InfoBus dbBus = new DB_InfoBus();
            return DB_InfoBus.ChekCampi(campi, ref ElencoCampiNonPresenti);
        }

        /// <summary>
        /// Ottiene la tabella percorsa per recuperare i campi dal business partendo dalla intesta_tab e dalle riga_tab per cat_tab
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="progressivoTipo"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <returns>Il nome della tabella da interrogare in lettura</returns>
        public string GetTabellaGestionalePerRecuperoDati(int codCategoria, int progressivoTipo, string serie, string registro)
        {

            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = codCategoria;

            return BusSalvato.GetTabellaGestionalePerRecuperoDati(progressivoTipo, serie, registro);
        }

        public bool ControllaCampiAssociazioneBusinessBusinessFile(int codCategoria, int progressivoTipo, string serie, string registro, string tabellaBus)
        {

            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = codCategoria;
            return BusSalvato.ControllaCampiAssociazioneBusinessBusinessFile(progressivoTipo, serie, registro, tabellaBus);
        }


        /// <summary>
        /// Effettua la COPIA di un oggetto ClsBusSalvataggio.
        /// </summary>
        /// <param name="bSoloPrincipale">Se true copia solo i campi del principale.</param>
        /// <param name="retbusDestinazione">L'oggetto copiato.</param>
        /// <returns>True se la copia va a buon fine, false altrimenti.</returns>
        public bool Duplica(bool bSoloPrincipale, ref ClsInfoBus retbusDestinazione)
        {
            try
            {
                retbusDestinazione = new ClsInfoBus();

                retbusDestinazione.AggiornamentoListaCampiDaMappatua = AggiornamentoListaCampiDaMappatua;
                retbusDestinazione.AziendaBus = AziendaBus;
                retbusDestinazione.CodiceOggetto = CodiceOggetto;
                retbusDestinazione.DittaBUS = DittaBUS;
                retbusDestinazione.FromXml = FromXml;
                retbusDestinazione.Provenienza = Provenienza;
                retbusDestinazione.Registro = Registro;
                retbusDestinazione.Serie = Serie;
                retbusDestinazione.Tipo = Tipo;
                retbusDestinazione.TipoOggetto = TipoOggetto;
                retbusDestinazione.UtenteBUS = UtenteBUS;

                // The copy gets new dictionaries and lists, so changing the copy's key/value pairs
                // does not change this object. The ClsInfoSalvataggio entries are recreated, not
                // shared.
                retbusDestinazione.ListCampiCategoriaValore = null;
                if (ListCampiCategoriaValore != null)
                {
                    retbusDestinazione.ListCampiCategoriaValore = new Dictionary<string, string>();
                    foreach (KeyValuePair<string, string> kvp in ListCampiCategoriaValore)
                    {
                        retbusDestinazione.ListCampiCategoriaValore.Add(kvp.Key, kvp.Value);
                    }
                }

                retbusDestinazione.ListaInfoSalvataggio = null;
                if (ListaInfoSalvataggio != null)
                {
                    retbusDestinazione.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                    foreach (ClsInfoSalvataggio cis in ListaInfoSalvataggio)
                    {
                        // With bSoloPrincipale, only the entries marked principal are copied.
                        // Without it, all entries are copied.
                        if ((bSoloPrincipale && cis.bPrincipale) || !bSoloPrincipale)
                        {
                            ClsInfoSalvataggio newCSI = new ClsInfoSalvataggio();

                            newCSI.bPrincipale = cis.bPrincipale;
                            newCSI.ForzaRicerca = cis.ForzaRicerca;
                            newCSI.TabellaGestionale = cis.TabellaGestionale;

                            newCSI.ListCampiValore = new Dictionary<string, string>();
                            // A null ListCampiValore on a source entry throws an exception here,
                            // and the method then returns false.
                            foreach (KeyValuePair<string, string> kvp in cis.ListCampiValore)
                            {
                                newCSI.ListCampiValore.Add(kvp.Key, kvp.Value);
                            }

                            retbusDestinazione.ListaInfoSalvataggio.Add(newCSI);
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {
                // On failure retbusDestinazione may already point to a partly filled copy, so
                // callers must rely on the return value only.
                return false;
            }
        }


        /// <summary>
        /// Ottiene il progressivo della tipologia tramite il CodiceCategoria associato.
        /// </summary>
        /// <param name="codCategoria">Codice della categoria da cui trovare il progressivo.</param>
        /// <param name="serie">Nome della serie su cui effttuare la ricerca.</param>
        /// <param name="registro">Nome del registro su cui effettuare la ricerca.</param>
        /// <returns>Codice Progressivo della tipologia di documento.</returns>
        public int TrovaProgressivoTipologiaOggetto(int codCategoria, out string serie, out string registro)
        {

            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = codCategoria;

            return BusSalvato.TrovaProgressivoTipologiaOggetto(out serie, out registro);
        }


        /// <summary>
        /// Ottiene l'elenco di Categorie che soddisfano i parametrsi di archiviazione passati
        /// </summary>
        /// <param name="serie">Out Serie usata come parametro</param>
        /// <param name="registro">Out Registro usato come parametro</param>
        /// <param name="archiviazioneAutomatica">Archiviazione Automatica, true o false</param>
        /// <param name="ArchiviazioneBarcode">Archiviazione Barcode, true o false</param>
        /// <returns>elenco di Categorie</returns>
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria)
        {
            // Overloads without an explicit value mean no category filter, no bulk archiving and
            // no bypass of the prima nota series/register.
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, false);
        }
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria, bool bArchiviazioneMassiva)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, bArchiviazioneMassiva, false);
        }
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            return BusSalvato.GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);
        }
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, bool bArchiviazioneMassiva)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null, bArchiviazioneMassiva, false);
        }
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);
        }

        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null, false);
        }

        /// <summary>
        /// Ottiene la lista dei dati di business associati per l'idDocumento e la categoria passata come parametro
        /// </summary>
        /// <param name="idDocumento">Codice del documento/fascicolo su cui effettuare la ricerca</param>
        /// <param name="idcategoria">codice della categoria/fascicolo su cui effettuare la ricerca</param>
        /// <returns>Lista dei dati di business già associati con l'oggetto passato come parametri</returns>
        public static ClsInfoBus Get(int idDocumento, int idcategoria)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            return MergeDbToGestore(DB_InfoBus.Get(idDocumento, idcategoria));
        }

        public static ClsInfoBus GetByIdFascicolo(int idFascicolo)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            return MergeDbToGestore(DB_InfoBus.GetByIdFascicolo(idFascicolo));
        }
        public static DataTable GetDt(int idDocumento, int idcategoria)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            return DB_InfoBus.GetDT(idDocumento, idcategoria);
        }
        /// <summary>
        /// Funzione per associare documenti ad oggetti del business creando la chiave di collegamento BusSalvataggioDoc
        /// </summary>
        /// <param name="codiceDitta">Ditta corrente con cui attingere i dati per i collegamenti con il business(Codditt)</param>
        /// <param name="idCategoria">Codcat del documento da associare</param>
        /// <param name="idCampo">Id del Documento da associare</param>
        /// <param name="ElencoBus">Contiene il nome del campo e il relativo valore associato ai campi di business che si usano per i collegamenti</param>
        /// <param name="msgErrore">Eventuale messaggio di errore in uscita</param>
        /// <returns></returns>
        public static bool AggiungiBusSalvataggioDoc(string CodiceDitta, int idCategoria, int idCampo, Dictionary<string, string> ElencoBus, ref string msgErrore)
        {
            try
            {
                DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
                string codditt = "";
                bool bCodDittaTrovato = false;
                foreach (var item in ElencoBus)
                {
                    // The key is matched after trimming and ignoring case, and only the first
                    // match counts. A present but empty value is treated as missing.
                    if (item.Key.Trim().ToLower() == "codditt".ToLower())
                    {
                        codditt = item.Value;
                        bCodDittaTrovato = true;
                        break;
                    }
                }
                if (!bCodDittaTrovato || string.IsNullOrEmpty(codditt))
                {
                    msgErrore = "Il campo :'codditt' non è presente nell' elenco dei campi della BusSalvataggio da utilizzare per i collegamenti con business.";
                    return false;
                }

                // Reperisce l'azienda Business associata alla ditta corrente
                // Attenzione: ci sono clienti senza aziende associate, viene bloccato l'inserimento
                BUS_Ditte ditte = BUS_Ditte.GetByDittaBed(CodiceDitta);
                if (ditte == null)
                {
                    msgErrore = "Attenzione la ditta corrente: '" + CodiceDitta + "' non ha ditte associate";
                    return false;
                }
                // The company's codditt must match the business firm linked to the given
                // CodiceDitta, ignoring case and surrounding spaces. Otherwise nothing is written.
                if (ditte.DittaBusiness.Trim().ToLower() != codditt.Trim().ToLower())
                {
                    msgErrore = "Attenzione la ditta corrente: '" + CodiceDitta + "' risulta associata alla ditta business: '" + ditte.DittaBusiness + "' e non alla ditta :'" + codditt + "'.";
                    return false;
                }
                dbBusSalvataggio.AziendaBusiness = ditte.AziendaBusiness;






                // A manual link is always saved with all three origin flags set to "N", whatever
                // the keys are.
                dbBusSalvataggio.CodiceCategoria = idCategoria;
                dbBusSalvataggio.ChiaveRecordCategoria = idCampo;
                dbBusSalvataggio.DaArchiviazioneAutomatica = "N";
                dbBusSalvataggio.DaAssociazioneDifferita = "N";
                dbBusSalvataggio.DaArchiviazioneConBarcode = "N";

                // dbBusSalvataggio is created fresh and codditt is never assigned before this
                // point, so here it always falls back to the framework's business firm.
                if (string.IsNullOrEmpty(dbBusSalvataggio.codditt))
                {
                    dbBusSalvataggio.codditt = ClsFramework.DittaBusiness;
                }
                return dbBusSalvataggio.AggiungiBusSalvataggioDoc(ElencoBus, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }


        public bool salva(int idDocumento, int idcategoria, out string errore)
        {
            errore = string.Empty;
            DB_InfoBus BusSalvato = new DB_InfoBus();
            // The instance created on the previous line is replaced at once. All the data comes
            // from MergeGestoreToDB.
            BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = idcategoria;
            BusSalvato.ChiaveRecordCategoria = idDocumento;
            // If the merged data carries no codditt, the current framework business firm is used.
            if (string.IsNullOrEmpty(BusSalvato.codditt))
            {
                BusSalvato.codditt = ClsFramework.DittaBusiness;
            }
            return BusSalvato.Salva(out errore);
        }

        public bool delete(int idDocumento, int idcategoria, out string errore)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = idcategoria;
            BusSalvato.ChiaveRecordCategoria = idDocumento;
            return BusSalvato.Delete(out errore);
        }

        public bool delete(int idDocumento, int idcategoria, int idBus, out string errore)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = idcategoria;
            BusSalvato.ChiaveRecordCategoria = idDocumento;
            return BusSalvato.Delete(idBus, out errore);
        }


        public bool GetFascicoli(out List<int> codiceFascicolo)
        {
            return GetFascicoli(out codiceFascicolo, false);
        }
        public bool GetFascicoli(out List<int> codiceFascicolo, bool bDeletePrimaNota)
        {
            codiceFascicolo = new List<int>();

            Dictionary<int, List<int>> listaFascicoli = new Dictionary<int, List<int>>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                List<int> lPks = new List<int>();
                // A false from the query propagates as false, and codiceFascicolo then remains an
                // empty list. An empty list with true means no dossier is linked.
                if (BusSalvato.CheckFascicoloAutomaticoAssociato(sValoriWhere, dictValoriPrincipalePk, bDeletePrimaNota, out lPks) == false)
                {
                    return false;
                }
                codiceFascicolo = lPks;

            }

            else
            {
                return false;
            }

            return true;
        }

        public bool CheckFascicoloAutomaticoAssociato(out int codiceFascicolo, out string DescFascicolo, out bool Temporaneo, out string sError)
        {
            Temporaneo = false;
            sError = string.Empty;
            codiceFascicolo = -1;
            DescFascicolo = "";

            Dictionary<int, List<int>> listaFascicoli = new Dictionary<int, List<int>>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                List<int> lPks = new List<int>();
                if (BusSalvato.CheckFascicoloAutomaticoAssociato(sValoriWhere, dictValoriPrincipalePk, false, out lPks) == false)
                {
                    return false;
                }
                else
                {
                    // More than one dossier on the same keys is reported as duplicate keys, and no
                    // code is returned.
                    if (lPks.Count > 1)
                    {
                        sError = clsErrori.GetErrorDescription(enumErrore.ATT_CHIAVI_DUPLICATE);
                        return false;
                    }
                    else if (lPks.Count == 1)
                    {
                        codiceFascicolo = lPks[0];
                        TestaFascicolo fascicolo = TestaFascicolo.GetByPk(codiceFascicolo);
                        if (fascicolo != null)
                        {
                            DescFascicolo = fascicolo.Descrizione;
                            Temporaneo = fascicolo.Temporaneo;
                        }
                        return true;
                    }
                }
            }
            // Returns false with code -1 both when the keys cannot be built and when no dossier is
            // found. sError stays empty in the not-found case.
            return false;
        }
        public bool AddKeyBusToFascicolo(int codiceFascicolo, out string sError)
        {
            sError = string.Empty;

            try
            {
                Dictionary<int, List<int>> listaFascicoli = new Dictionary<int, List<int>>();
                string sValoriWhere = string.Empty;
                Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                    , true, false
                                                    , out sValoriWhere, out dictValoriPrincipalePk) == true)
                {

                    DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                    BusSalvato.CodFascicolo = codiceFascicolo;
                    return BusSalvato.AddKeyBusToFascicolo(out sError);
                }
            }
            catch (Exception Ex)
            {
                sError = Ex.Message;
                return false;
            }

            // False without an error message means the search keys could not be composed.
            return false;
        }

        public bool AssociaFascicoloAutomaticoAOggetto(int codiceFascicolo, bool bDelete, out string sError)
        {
            sError = string.Empty;

            try
            {
                Dictionary<int, List<int>> listaFascicoli = new Dictionary<int, List<int>>();
                string sValoriWhere = string.Empty;
                Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                    , true, false
                                                    , out sValoriWhere, out dictValoriPrincipalePk) == true)
                {

                    DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                    BusSalvato.CodFascicolo = codiceFascicolo;
                    return BusSalvato.SalvaFascicolo(bDelete, out sError);
                }
            }
            catch (Exception Ex)
            {
                sError = Ex.Message;
                return false;
            }

            return false;
        }

        /// <summary>
        /// Funzione per fare il Merge dei dati provenienti dal gestore con i dati presenti in DB
        /// </summary>
        /// <param name="BusSalvataggio">Oggetto proveniente dal gestore</param>
        /// <returns>Oggetto con i dati provenienti dal gestore trasferiti all'oggetto del DB </returns>
        private static DB_InfoBus MergeGestoreToDB(ClsInfoBus BusSalvataggio)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();

            if (BusSalvataggio != null)
            {
                dbBusSalvataggio.ListaInfoSalvataggio = BusSalvataggio.ListaInfoSalvataggio;
                dbBusSalvataggio.AggiornamentoListaCampiDaMappatua = BusSalvataggio.AggiornamentoListaCampiDaMappatua;
                dbBusSalvataggio.AziendaBusiness = BusSalvataggio.AziendaBus;
                dbBusSalvataggio.CodiceOggetto = BusSalvataggio.CodiceOggetto;
                dbBusSalvataggio.Registro = BusSalvataggio.Registro;
                dbBusSalvataggio.Serie = BusSalvataggio.Serie;
                dbBusSalvataggio.Tipo = BusSalvataggio.Tipo;
                dbBusSalvataggio.TipoOggetto = BusSalvataggio.TipoOggetto;
                dbBusSalvataggio.Provenienza = BusSalvataggio.Provenienza;
                // The origin values are mutually exclusive, so at most one of the three flags is
                // set to "S". The None branch below sets explicitly what the else branches would
                // already set.
                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.ControlloOrdini)
                {
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "S"; //in verita da Archiviazione Automatica
                }
                else
                {
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "N";
                }

                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.DaAcquisizioneBarcode)
                {
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "S";
                }
                else
                {
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "N";
                }

                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.DaAssociazioneCampi)
                {
                    dbBusSalvataggio.DaAssociazioneDifferita = "S";
                }
                else
                {
                    dbBusSalvataggio.DaAssociazioneDifferita = "N";
                }

                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.None)
                {
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "N";
                    dbBusSalvataggio.DaAssociazioneDifferita = "N";
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "N";
                }


            }
            return dbBusSalvataggio;
        }


        /// <summary>
        /// Funzione per fare il merge dei dati provenienti dal DB e quelli presenti nel gestore
        /// </summary>
        /// <param name="dbBusSalvataggio">Oggetto proveniente dal DB</param>
        /// <returns>Oggetto con i dati provenienti dal DB trasferiti all'oggetto del gestore </returns>
        private static ClsInfoBus MergeDbToGestore(DB_InfoBus dbBusSalvataggio)
        {
            ClsInfoBus BusSalvataggio = new ClsInfoBus();

            // Only these fields are carried back. The codditt and Da* flags of the DB object are
            // not copied to the manager object.
            if (dbBusSalvataggio != null)
            {
                BusSalvataggio.ListaInfoSalvataggio = dbBusSalvataggio.ListaInfoSalvataggio;
                BusSalvataggio.AziendaBus = dbBusSalvataggio.AziendaBusiness;
                BusSalvataggio.Provenienza = dbBusSalvataggio.Provenienza;
                BusSalvataggio.AggiornamentoListaCampiDaMappatua = dbBusSalvataggio.AggiornamentoListaCampiDaMappatua;
                BusSalvataggio.CodiceOggetto = dbBusSalvataggio.CodiceOggetto;
                BusSalvataggio.Registro = dbBusSalvataggio.Registro;
                BusSalvataggio.Serie = dbBusSalvataggio.Serie;
                BusSalvataggio.Tipo = dbBusSalvataggio.Tipo;
                BusSalvataggio.TipoOggetto = dbBusSalvataggio.TipoOggetto;
            }
            return BusSalvataggio;
        }

        public int GetIndexPrincipale()
        {
            bool bElistePrincipaliIdentiche = true;
            int ibusSelected = -1;

            for (int ibus = 0; ibus < ListaInfoSalvataggio.Count; ibus++)
            {
                if (ListaInfoSalvataggio[ibus].bPrincipale)
                {
                    if (ibusSelected == -1)
                    {
                        ibusSelected = ibus;
                    }
                    else
                    {
                        bElistePrincipaliIdentiche = false;
                    }
                }
            }

            // When at most one entry is marked principal, or there is no CodiceOggetto to break
            // the tie, the first principal is returned. The result is -1 if no entry is principal.
            if (bElistePrincipaliIdentiche || string.IsNullOrEmpty(CodiceOggetto))
            {
                return ibusSelected;
            }

            // Reached only with two or more principal entries. CampiSalvataggioDoc is split on
            // commas exactly as stored, so spaces around the names remain part of each field name.
            List<string> campi = ClsBusOggetti.GetByPK(CodiceOggetto).CampiSalvataggioDoc.Split(',').ToList<string>();
            for (int ibus = 0; ibus < ListaInfoSalvataggio.Count; ibus++)
            {
                if (ListaInfoSalvataggio[ibus].bPrincipale)
                {

                    bool esisteIlValore = true;
                    foreach (string item in campi)
                    {
                        //Se le chiavi non contengono tutti i campi che servono al CodiceOggetto
                        //questo principale non viene considerato.
                        if (ListaInfoSalvataggio[ibus].ListCampiValore.Keys.FirstOrDefault(x => string.Compare(x, item, StringComparison.OrdinalIgnoreCase) == 0) == null)
                        {
                            esisteIlValore = false;
                            break;
                        }
                    }
                    if (esisteIlValore)
                    {
                        List<string> campiDefault = CampiBaseBusSalvatggioDoc();
                        foreach (string item in ListaInfoSalvataggio[ibus].ListCampiValore.Keys)
                        {
                            string campoDefault = campiDefault.FirstOrDefault(x => string.Compare(x, item, StringComparison.OrdinalIgnoreCase) == 0);
                            string campoCustomer = campi.FirstOrDefault(x => string.Compare(x, item, StringComparison.OrdinalIgnoreCase) == 0);
                            // Every key must be either a base column or a field of the object. A
                            // principal carrying any other key is rejected, so only a candidate
                            // whose keys match the set exactly wins.
                            if (campoDefault == null && campoCustomer == null)
                            {
                                esisteIlValore = false;
                                break;
                            }
                        }
                    }
                    if (esisteIlValore)
                    {
                        ibusSelected = ibus;
                        return ibusSelected;
                    }
                }
            }


            // If several principals exist and none passes both checks, the first principal found
            // in the first loop is still returned.
            return ibusSelected;
        }

        /// <summary>
        /// Ottiene un dizionario con i campi da associare per il collegamento con business partendo da una specifica categoria di business
        /// </summary>
        /// <param name="codCategoria">Codice documento della categoria o codice fascicolo se chiamata da fascicoli</param>
        /// <param name="progressivoTipo">Progressivo tipo della categoria con cui fare la chiamata ad associazione campi</param>
        /// <param name="serie">Serie della categoria con cui fare la chiamata ad associazione campi</param>
        /// <param name="registro">Registro della categoria con cui fare la chiamata ad associazione campi</param>
        /// <param name="tabellaBus">Tabella Business del gestionale per prelevare il valore del campo</param>
        /// <returns>Collezione di tipo Dictionary Int String con la chiave di business e il relativo valore associato ai campi configurati per effettuare il collegamento con documenti/fascicoli</returns>
        public Dictionary<int, string> GetAssociazioneCampi(string TabellaBus, int codCategoria, int progressivoTipo, string serie, string registro)
        {
            return GetAssociazioneCampi(TabellaBus, codCategoria, progressivoTipo, serie, registro, "", 0);
        }
        public Dictionary<int, string> GetAssociazioneCampi(string TabellaBus, int codCategoria, int progressivoTipo, string serie, string registro, string CodOggettoBus, int iddocumento)
        {
            // An empty dictionary is returned when the keys cannot be composed. It does not mean
            // no fields were found.
            Dictionary<int, string> dictCampiLista = new Dictionary<int, string>();

            Dictionary<string, string> ValoriPrincipali = new Dictionary<string, string>();
            string sTabellaGestionale = string.Empty;
            string sValoriWhere = string.Empty;

            if (EseguiComponiStringheDaChiaviBus(TabellaBus, false, string.Empty
                                                , false, true
                                                , CodOggettoBus, codCategoria, iddocumento
                                                , out sValoriWhere, out ValoriPrincipali) == true)
            {
                dictCampiLista = GetElencoCampi(codCategoria, progressivoTipo, serie, registro, TabellaBus, sValoriWhere, ValoriPrincipali);
            }
            return dictCampiLista;
        }

        /// <summary>
        /// Compone le stringhe di where e build sulle chiavi in ListaInfoSaleataggio
        /// </summary>
        /// <param name="TabellaBus">tabella Business associata alla categoria</param>
        /// <param name="usaPrefissoTabella">True se si vuole non considerare il campo ListCampiValore per comporre la stringa di Where</param>
        /// <param name="prefissoTabella">Settaggio della tabella al campo utilizzato per comporre stringhe di ricerca</param>
        /// <param name="bConsideraCodiceDittaEAzienda">Settaggio di controllo da parte della classe che tutti i campi vengano correttamente</param>
        /// <param name="ValoriWhere">Stringa di where generata a fronte del Select principali dalla chiave ListCampiValore</param>
        /// <param name="ListaValoriPrincipaleControllati">Elenco dei campi principali Key=Nome del campo, Value=Valore del campo</param>
        /// <returns>L'esito della creazione della stringa e della lista dei campi principali</returns>
        public bool EseguiComponiStringheDaChiaviBus(string TabellaBus, bool usaPrefissoTabella, string prefissoTabella
                                                    , bool bConsideraCodiceDittaEAzienda, bool bPerGestionale
                                                    , out string ValoriWhere
                                                    , out Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            return EseguiComponiStringheDaChiaviBus(TabellaBus, usaPrefissoTabella, prefissoTabella
                                                    , bConsideraCodiceDittaEAzienda, bPerGestionale
                                                    , string.Empty, 0, 0
                                                    , out ValoriWhere, out ListaValoriPrincipaleControllati);
        }

        /// <summary>
        /// Compone le stringhe di where e build sulle chiavi in ListaInfoSaleataggio
        /// </summary>
        /// <param name="TabellaBus">tabella Business associata alla categoria</param>
        /// <param name="usaPrefissoTabella">True se si vuole non considerare il campo ListCampiValore per comporre la stringa di Where</param>
        /// <param name="prefissoTabella">Settaggio della tabella al campo utilizzato per comporre stringhe di ricerca</param>
        /// <param name="bConsideraCodiceDittaEAzienda">Settaggio di controllo da parte della classe che tutti i campi vengano correttamente</param>
        /// <param name="ValoriWhere">Stringa di where generata a fronte del Select principali dalla chiave ListCampiValore</param>
        /// <param name="ListaValoriPrincipaleControllati">Elenco dei campi principali Key=Nome del campo, Value=Valore del campo</param>
        /// <returns>L'esito della creazione della stringa e della lista dei campi principali</returns>
        public bool EseguiComponiStringheDaChiaviBus(string TabellaBus, bool usaPrefissoTabella, string prefissoTabella
                                                    , bool bConsideraCodiceDittaEAzienda, bool bPerGestionale
                                                    , string ByBusOggetto, int CodCategoria, int idDocumento
                                                    , out string ValoriWhere
                                                    , out Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            ValoriWhere = string.Empty;
            ListaValoriPrincipaleControllati = new Dictionary<string, string>();

            try
            {
                DB_InfoBus BusSalvato = new DB_InfoBus();

                BusSalvato = MergeGestoreToDB(this);
                Dictionary<string, string> ListCampiValore = null;

                //cerco il principale ma potrebbe non essercene visto che i gestionali integrati potrebbero non avere il campo Principale
                // e potrebbero avere più chiavi quindi quella con principale==true andrebbe trattati diversamente.
                int ibusSelected = -1;
                // Without ByBusOggetto, the keys come from the in-memory principal entry. With it,
                // they are read from the saved mapping of CodCategoria/idDocumento, restricted to
                // the object's CampiSalvataggioDoc.
                if (string.IsNullOrEmpty(ByBusOggetto))
                {
                    // ibusSelected stays -1 when there is no principal entry. In that case
                    // ListCampiValore remains null and no condition is built.
                    ibusSelected = GetIndexPrincipale();
                    if (ibusSelected > -1)
                    {
                        ListCampiValore = ListaInfoSalvataggio[ibusSelected].ListCampiValore;
                    }
                }
                else
                {
                    ClsBusOggetti CurrentOggetto = ClsBusOggetti.GetByPK(ByBusOggetto);
                    if (CurrentOggetto != null)
                    {
                        ListCampiValore = DB_InfoBus.GetElencoCampiAggiornaMappatura(CodCategoria, idDocumento, CurrentOggetto.CampiSalvataggioDoc);
                    }
                }
                if (ListCampiValore != null)
                {
                    if (bPerGestionale)
                    {
                        foreach (var item in ListCampiValore)
                        {
                            if (BusSalvato.ChekCampoBusiness(item.Key, TabellaBus))
                            {
                                // On the management-software path, only fields that
                                // ChekCampoBusiness confirms for TabellaBus are kept, so the WHERE
                                // clause never names a column that the table lacks.
                                ListaValoriPrincipaleControllati.Add(item.Key, item.Value);
                            }
                        }
                    }
                    else
                    {
                        // A copy, so the Remove calls below leave ListCampiValore of the selected
                        // ListaInfoSalvataggio entry whole.
                        ListaValoriPrincipaleControllati = new Dictionary<string, string>(ListCampiValore);
                    }


                    if (bConsideraCodiceDittaEAzienda == false)
                    {
                        if (bPerGestionale == false)
                        {
                            // For the management-software path, codditt is kept even when company
                            // and firm are not considered, because it is one of the columns
                            // checked against TabellaBus. Only AziendaBusiness is always removed
                            // in this branch.
                            ListaValoriPrincipaleControllati.Remove("codditt");
                        }

                        ListaValoriPrincipaleControllati.Remove("AziendaBusiness");

                    }

                    if (usaPrefissoTabella)
                    {
                        foreach (KeyValuePair<string, string> kvp in ListaValoriPrincipaleControllati)
                        {
                            if (kvp.Value == null)
                            {
                                // Null values become "Is Null" and get no parameter, so a
                                // parameter exists only for non-null keys. For example,
                                // {codditt="A", tm_anno=null} gives "codditt=@codditt  and tm_anno
                                // Is Null ".
                                ValoriWhere = ValoriWhere + (ValoriWhere.Length > 0 ? " and " : "") + prefissoTabella + "." + kvp.Key + " Is Null ";
                            }
                            else
                            {
                                // Each parameter is named after the field, so the consumer must
                                // bind one parameter per non-null key with the same name. With
                                // prefix "b" and key "codditt" the text is "b.codditt=@codditt ".
                                ValoriWhere = ValoriWhere + (ValoriWhere.Length > 0 ? " and " : "") + prefissoTabella + "." + kvp.Key + "=@" + kvp.Key + " ";
                            }
                        }
                    }
                    else
                    {
                        foreach (KeyValuePair<string, string> kvp in ListaValoriPrincipaleControllati)
                        {
                            if (kvp.Value == null)
                            {
                                ValoriWhere = ValoriWhere + (ValoriWhere.Length > 0 ? " and " : "") + kvp.Key + " Is Null ";
                            }
                            else
                            {
                                ValoriWhere = ValoriWhere + (ValoriWhere.Length > 0 ? " and " : "") + kvp.Key + "=@" + kvp.Key + " ";
                            }
                        }
                    }
                }
                // This also returns true when no key set was found, with an empty WHERE clause and
                // an empty dictionary. Callers that test only the result will go on with no
                // filter.
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }



        /// <summary>
        /// Funzione per reperire gli elenchi dei campi associati a una specifica categoria di busines con i relativi campi
        /// </summary>
        /// <param name="codCategoria">Codice documento della categoria business </param>
        /// <param name="progressivoTipo">progressivoTipo della categoria business</param>
        /// <param name="serie">Serie della Categoria Business</param>
        /// <param name="registro">Registro della Categoria Business</param>
        /// <param name="tabellaBus">Tabella Business del gestionale per prelevare il valore del campo</param>
        /// <param name="strWhere">stringa di where da usare per individuare il recordset corretto</param>
        /// <param name="ListaValoriPrincipaleControllati">Elenco dei campi con Chiave="Nome del campo", Valore=valore del campo</param>
        /// <returns>Collezione Dictionary Int String con la chiave di business e il relativo valore associato ai campi configurati per effettuare il collegamento con documenti/fascicoli</returns>
        public Dictionary<int, string> GetElencoCampi(int codCategoria, int progressivoTipo, string serie, string registro, string tabellaBus, string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            DB_InfoBus BusSalvato = MergeGestoreToDB(this);
            BusSalvato.CodiceCategoria = codCategoria;
            bool bIsStringaBusPulita = false;
            //se il link dati è su campi multipli torna un elenco con chiavi che sono le chiavi Chiaveplanning e valori cha sono i nomi dei campi che corrispondono anche ai nomi degli attributi delle classi di BUSINESS
            Dictionary<int, string> dictCampiCateg = BusSalvato.GetElencoCampiOggetto(progressivoTipo, serie, registro);

            Dictionary<int, string> dictCampiLista = new Dictionary<int, string>();


            //eseguo il metodo che mi legge la query e mi riporta il dato per il campo
            //Controllo se ho fatto già la query per quel recordset
            if (base.DataRowMappatura == null)
            {
                // trasformo l'elenco dei campi in un elenco da selezionare seno la query
                List<string> campisBus = new List<string>(dictCampiCateg.Values);
                for (int i = 0; i < campisBus.Count; i++)
                {
                    // Brackets let field names with spaces or reserved words be used as column
                    // names. With ["Num", "Data Doc"] the text becomes "[Num], [Data Doc]".
                    campisBus[i] = "[" + campisBus[i] + "]";
                }
                string stringaBus = String.Join(", ", campisBus.ToArray());

                if (String.IsNullOrEmpty(stringaBus))
                {
                    // With no mapped fields the query reads every column. The loop below then adds
                    // nothing, because dictCampiCateg is empty.
                    stringaBus = "*";
                }

                base.DataRowMappatura = BusSalvato.getValoresBusCampo(stringaBus, tabellaBus, strWhere, ListaValoriPrincipaleControllati);
                bIsStringaBusPulita = true;
            }
            foreach (KeyValuePair<int, string> kvpCampiBus in dictCampiCateg)
            {
                if (base.DataRowMappatura == null)
                {
                    // If no row could be read in a single query, each field is fetched with its
                    // own query.
                    dictCampiLista.Add(kvpCampiBus.Key, BusSalvato.getValoreBusCampo(kvpCampiBus.Value, tabellaBus, strWhere, ListaValoriPrincipaleControllati));
                }
                else
                {
                    try
                    {
                        // A column that is missing from the row throws an exception, which is
                        // swallowed, so that key is simply left out of the result. A null value
                        // becomes an empty string.
                        dictCampiLista.Add(kvpCampiBus.Key, (base.DataRowMappatura.IsNull(kvpCampiBus.Value)) ? string.Empty : base.DataRowMappatura[kvpCampiBus.Value].ToString());
                    }
                    catch { }
                }
            }
            if (bIsStringaBusPulita)
            {
                // Clearing the row ensures that a later call with different keys does not read
                // stale values.
                base.DataRowMappatura = null;
            }
            return dictCampiLista;
        }


        /// <summary>
        /// Ottiene la mappa chiave/elenco di documenti partendo dai campi di ListaCampiValori
        /// </summary>
        /// <param name="ricercaSulPrincipale">True se usa i campi del principale, false usa i campi non principali</param>
        /// <returns></returns>
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? CodiceCategoria)
        {
            Dictionary<int, List<int>> listaDocumenti = new Dictionary<int, List<int>>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                listaDocumenti = BusSalvato.GetListaDocumentiRicerca(sValoriWhere, dictValoriPrincipalePk, ricercaSulPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode,CodiceCategoria, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return listaDocumenti;
        }




        /// <summary>
        /// Ottiene la mappa chiave/elenco di documenti partendo dai campi di ListaCampiValori
        /// </summary>
        /// <param name="ricercaSulPrincipale">True se usa i campi del principale, false usa i campi non principali</param>
        /// <returns></returns>
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale)
        {
            // The default searches all documents without the year filter and with permission
            // checks applied.
            return GetRicercaDocumenti(ricercaSulPrincipale, false);
        }

        /// <summary>
        /// Ottiene la mappa chiave/elenco di documenti partendo dai campi di ListaCampiValori
        /// </summary>
        /// <param name="ricercaSulPrincipale">True se usa i campi del principale, false usa i campi non principali</param>
        /// <returns></returns>
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool AddFiltroAnno)
        {
            return GetRicercaDocumenti(ricercaSulPrincipale, AddFiltroAnno, false);
        }

        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool AddFiltroAnno, bool ByPassaControlliPermessi)
        {
            Dictionary<int, List<int>> listaDocumenti = new Dictionary<int, List<int>>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {

                if (AddFiltroAnno)
                {
                    // This is appended after the key conditions. When the key dictionary is empty,
                    // sValoriWhere starts with " And", so the caller receives a fragment that
                    // begins with a connective.
                    sValoriWhere += " And (tm_anno is not null) ";
                }
                //se ho un elenco di categorie, devo prendere solo i documenti di quelle categorie
                if (base.lstCategorieRicerca != null && base.lstCategorieRicerca.Count > 0)
                {
                    // Category codes are joined straight into the SQL text, not passed as
                    // parameters. With codes 3 and 7 the clause becomes " And ([CodiceCategoria]
                    // in (3,7 ))". The clause is added only when lstCategorieRicerca holds at
                    // least one code, so an empty list never yields "in ( )".
                    sValoriWhere += " And ([CodiceCategoria] in (" + string.Join(",", lstCategorieRicerca) + " ))";
                }

                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                // This overload always searches with automatic archiving "S", the barcode flag off
                // and no category code, and uses the current user's permissions unless
                // ByPassaControlliPermessi is set.
                listaDocumenti = BusSalvato.GetListaDocumentiRicerca(sValoriWhere, dictValoriPrincipalePk, ricercaSulPrincipale, "S", false, false, null, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore,ByPassaControlliPermessi);
            }
            return listaDocumenti;
        }

        public static bool bPrincipaleUnico(int par_codCategoria, int par_ChiaveRecordCategoria)
        {
            return DB_InfoBus.bPrincipaleUnico(par_codCategoria, par_ChiaveRecordCategoria);
        }

        public DataTable GetBusDocRicerca(bool ricercaSulPrincipale, string TipoPrincipale)
        {
            DataTable dtListaBus = new DataTable();
            string strWhere = string.Empty;
            Dictionary<string, string> dictCampiChiaviPrincipali = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
          , out strWhere, out dictCampiChiaviPrincipali) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                dtListaBus = BusSalvato.GetBusDocRicerca(strWhere, dictCampiChiaviPrincipali, ricercaSulPrincipale, TipoPrincipale, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return dtListaBus;
        }

        public Dictionary<int, List<int>> GetRicercaDocumentiNonPrincipali(bool ricercaSulPrincipale)
        {
            Dictionary<int, List<int>> listaDocumenti = new Dictionary<int, List<int>>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                listaDocumenti = BusSalvato.GetListaDocumentiRicercaNonPrincipali(sValoriWhere, dictValoriPrincipalePk, ricercaSulPrincipale, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return listaDocumenti;
        }

        public List<int> GetIdRicercaNonPrincipali(bool ricercaSulPrincipale, int codCategoria, int IdDoc)
        {
            List<int> ll = new List<int>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                ll = BusSalvato.GetIdRicercaNonPrincipali(sValoriWhere, dictValoriPrincipalePk, ricercaSulPrincipale, codCategoria, IdDoc);
            }
            return ll;
        }


        public List<int> GetIdRicercaPrincipali(bool ricercaSulPrincipale, int codCategoria, int IdDoc)
        {
            List<int> ll = new List<int>();
            string sValoriWhere = string.Empty;
            Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                , true, false
                                                , out sValoriWhere, out dictValoriPrincipalePk) == true)
            {
                DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                ll = BusSalvato.GetIdRicercaPrincipali(sValoriWhere, dictValoriPrincipalePk, ricercaSulPrincipale, codCategoria, IdDoc);
            }
            return ll;
        }

        public Dictionary<string, string> GetElencoCampiPrincipali()
        {
            Dictionary<string, string> dictValoriPrincipali = new Dictionary<string, string>();
            string tabellaLetta;

            // The company and firm keys are excluded here, so the result holds only the
            // principal's own fields. On failure the dictionary is empty.
            EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, false, false, out tabellaLetta, out dictValoriPrincipali);
            return dictValoriPrincipali;
        }

        #region Aggiornamenti massivi:
        /// <summary>
        /// Funzione per aggiornamento massivo BusSalvataggioDoc
        /// </summary>
        public bool AggiornamentoMassivoBusSalvataggioDoc_insert(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, Dictionary<string, object> filtriInsert, ref string msg)
        {
            DB_InfoBus busSalvato = new DB_InfoBus();

            return busSalvato.AggiornamentoMassivoInsertSecondario(filtriUpdate, filtriWhere, filtriInsert, ref msg);
        }

        /// <summary>
        /// Funzione per aggiornamento massivo BusSalvataggioDoc
        /// </summary>
        public static bool AggiornamentoMassivoBusSalvataggioDoc(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg)
        {
            return DB_InfoBus.AggiornamentoMassivo(filtriUpdate, filtriWhere, ref msg);

        }
        #endregion

        public bool AggiornamentoVersioneFascicolazioneAutomatica(int newVersion, out string sError)
        {
            sError = string.Empty;

            try
            {
                string sValoriWhere = string.Empty;
                Dictionary<string, string> dictValoriPrincipalePk = new Dictionary<string, string>();

                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty
                                                    , true, false
                                                    , out sValoriWhere, out dictValoriPrincipalePk) == true)
                {

                    DB_InfoBus BusSalvato = MergeGestoreToDB(this);
                    if (BusSalvato.AggiornamentoVersioneFascicolazioneAutomatica(sValoriWhere, dictValoriPrincipalePk, newVersion) == false)
                    {
                        return false;
                    }
                }
            }
            catch (Exception Ex)
            {
                sError = Ex.Message;
                return false;
            }

            // True is returned even when the keys could not be composed and no update was run.
            return true;
        }


        public bool SetRevisioneCRM_Offerta(string codDitta, string codAzBusiness, short td_anno,  int td_numord, string td_serie, string td_tipork, bool IsSposta, int codCagtOrig, int codCagtDest, ref string msgErrore)
        {
            bool esito = false;
            string msg = String.Empty;
            try
            {
                List<ClsInfoSalvataggio> l_infoSalv = new List<ClsInfoSalvataggio>();



                // Builds the search keys of the offer identified by type, year, series and number.
                // Only when this succeeds are the documents searched.
                if (CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(codAzBusiness, codDitta, td_tipork, td_anno, td_serie, td_numord, 0, 0, 0,
                                                 new DataTable(), true, false, false, false, ref l_infoSalv))
                {

                    ClsInfoBus bus = new ClsInfoBus
                    {
                        ListaInfoSalvataggio = l_infoSalv
                    };

                    // The search is restricted to the source category, and the key check on
                    // item.Key below repeats that filter.
                    Dictionary<int, List<int>> dictDocsOrigOff = bus.GetRicercaDocumenti(false, false, false, codCagtOrig);

                    ClsDocumento docIn = new ClsDocumento(this);
                    ClsDocumento docOut = new ClsDocumento(this);
                    List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();

                    foreach (var item in dictDocsOrigOff)
                    {
                        if (codCagtOrig == item.Key)
                        {

                            foreach (int idDocIn in item.Value)
                            {
                                docIn = ClsDocumento.GetDocumentoById(codCagtOrig, Convert.ToInt32(idDocIn), ClsFramework.CodiceDitta, true, false);
                                docOut = ClsDocumento.GetDocumentoById(codCagtDest,0, false);
                                // The target document inherits the source's link keys, so the copy
                                // is linked to the same offer.
                                docOut.BusSalvataggio = docIn.BusSalvataggio;
                                foreach (ValoriCorpoDocumento valore in docIn.ValoriCorpo)
                                {

                                    ValoriCorpoDocumento valNew = docOut.ValoriCorpo.Find(x => x.CorpoCat.Nome == valore.CorpoCat.Nome);
                                    if (valNew != null)
                                    {
                                        valNew.Valore = valore.Valore;
                                            // System fields and the revision parent are copied but
                                            // excluded from the duplicate filter. Identity, path
                                            // and dates differ by definition, and leaving them in
                                            // would make every existing copy look new.
                                            if (valore.CorpoCat.Nome.ToLower() != "IdCampo".ToLower() &&
                                                 valore.CorpoCat.Nome.ToLower() != "PathFile".ToLower() &&
                                                 valore.CorpoCat.Nome.ToLower() != "DataCreazione".ToLower() &&
                                                 valore.CorpoCat.Nome.ToLower() != "DataUltimaModifica".ToLower() &&
                                                 valore.CorpoCat.Nome.ToLower() != "Padre Revisione".ToLower())
                                            {
                                                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                                filtro.NomeFiltro = valore.CorpoCat.Nome;
                                                filtro.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(valore.CorpoCat.Tipo);
                                                filtro.Operatore = "=";
                                                filtro.Valore = valNew.Valore;
                                                filtri.Add(filtro);
                                            }
                                    }

                                }
                                //Provo a vedere se effettivamente esiste la situazione_off sull'oggetto
                                List<int> l_docs = ClsDocumento.GetListaDocumenti(codCagtDest, filtri," AND ", true, true);
                                if(l_docs != null && l_docs.Count == 0) 
                                { 
                                    //imposto il path per fare la move
                                    docOut.PathCompletoFileDowload = docIn.PathCompletoFile;
                                    docOut.MantieniFileOriginale = !IsSposta;
                                    esito = docOut.SalvaDocumento();
                                    // The source is deleted only after a successful move. When
                                    // IsSposta is false, MantieniFileOriginale keeps the original
                                    // file.
                                    if (esito && IsSposta)
                                    {
                                        docIn.CancellaDocumento();
                                    }
                                }
                                // The filters are rebuilt for each source document, so the
                                // criteria of one document never carry over to the next.
                                filtri.Clear();
                            }
                        }
                    }
                    docOut = null;
                    docIn = null;
                    l_infoSalv = null;
                }

            }
            catch (Exception e)
            {
                // Exceptions are logged, and the text is returned in msgErrore, with esito false
                // unless an earlier save had succeeded.
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "SetRevisioneCRM_Offerta");
            }
            msgErrore = msg;

            // Reflects only the last save attempted. An error in an earlier document can be
            // overwritten by a later success, and a skipped document leaves the previous value.
            return esito;
        }

    }





}
