/*
 * Saves files as documents of a business object's category, searches, exports and fetches
 * documents tied to business objects, lists categories, and wraps framework helpers for the
 * caller. The search, export, fetch and listing entry points first log in with the user, company
 * and firm given by the caller. Search and export then build the framework saving info from the
 * SDK object and let ControllaMappatura fill its series and register before asking it for document
 * ids grouped by category. Results come back as booleans or nulls, with the reason in an out or
 * ref string. The indexing and fetch methods switch the shared ClsException message mode to
 * FormBox and clear its error list, so errors raised by later framework calls can be read back
 * afterwards. Two debug methods share the start time, last-step time and log path fields to write
 * timed lines to a text file.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using System.Linq;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Indicizzazione

        /// <summary>
        /// Returns true only after the document is saved. IndicizzazioneBase prepares the saving
        /// info, GetCategorieArchiviazione gives the categories the business object may store into,
        /// and one of them is chosen. The document's attributes are then filled from the mapping,
        /// the caller's values and the barcode, and the file is loaded and saved. When the category
        /// was chosen automatically, the saved document may then be filed into an automatic
        /// dossier.
        /// </summary>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria,
                                        Dictionary<int, string> ListaValoriAttributi, string barcode, bool bArchiviazioneBarcodeMultiCategoria, bool MantieniFile,
                                        bool bEliminaPrimaPagina, out int idDocumentoRet, out string MsgError)
        {
            // Set before anything else so the out value is -1 on every early return, including the
            // catch.
            idDocumentoRet = -1;
            try
            {
                Lanveren.BusinessObject.GestoreFramework.ClsDocumento bFDocumento = new Lanveren.BusinessObject.GestoreFramework.ClsDocumento(this);
                // The out argument overwrites bFDocumento with the instance prepared by
                // IndicizzazioneBase, and MsgError gets that call's message. On false, control
                // falls to the final return false with that message.
                if (IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out bFDocumento, out MsgError))
                {
                    string SerieSDK = string.Empty;
                    string RegistroSDK = string.Empty;
                    bool bProtocollo = false;
                    bool bRepertorio = false;

                    // Only the Protocollo and Repertorio origins raise a flag; any other origin
                    // leaves both false. The flags steer which categories
                    // GetCategorieArchiviazione returns.
                    if (busSalvataggioSDK.Provenienza == Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Protocollo)
                        bProtocollo = true;
                    else if (busSalvataggioSDK.Provenienza == Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Repertorio)
                        bRepertorio = true;

                    List<int> lCategorieArchiviazione = bFDocumento.BusSalvataggio.GetCategorieArchiviazione(out SerieSDK, out RegistroSDK,
                        bProtocollo, bRepertorio, false, null, bArchiviazioneMassiva, bArchiviazioneBarcodeMultiCategoria);

                    // An empty category list skips all the work and ends in return false, with
                    // MsgError still holding what IndicizzazioneBase set.
                    if (lCategorieArchiviazione.Count > 0)
                    {
                        string messaggio = string.Empty;
                        Lanveren.BusinessObject.GestoreFramework.ClsDocumento bFObjRet = null;

                        // A codiceCategoria of 0 takes the first eligible category; any other
                        // value must be in the list. Example: with eligible categories [12, 30], a
                        // code of 0 picks 12, a code of 30 picks 30, and a code of 7 fails with
                        // the category's name in MsgError.
                        if (codiceCategoria == 0)
                        {
                            // Document id 0 is passed with the chosen category, and the object
                            // returned is the one that is filled and saved below.
                            bFObjRet = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(lCategorieArchiviazione[0], 0, false);
                        }
                        else if (lCategorieArchiviazione.Contains(codiceCategoria))
                        {
                            bFObjRet = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(codiceCategoria, 0, false);
                        }
                        else
                        {
                            MsgError = "Categoria '" + Lanveren.BusinessObject.GestoreFramework.ClsCategoria.TrovaNomeCategoria(codiceCategoria) + "' non associata al documento di business.";
                            return false;
                        }

                        // The saving info prepared by IndicizzazioneBase is shared with the new
                        // object, so the attribute mapping and the save both work on the same
                        // business object context.
                        bFObjRet.BusSalvataggio = bFDocumento.BusSalvataggio;
                        // The mapping runs before the caller's values are applied, so an entry in
                        // ListaValoriAttributi overrides a mapped value for the same field.
                        if (!bFObjRet.AggiornaAtributiDaMappatura(out messaggio))
                        {
                            return false;
                        }

                        // Keys are field numbers matched against CorpoCat.NumCampo, and only the
                        // first matching field takes the value. A key with no matching field is
                        // skipped without error, and a null dictionary leaves the mapped values as
                        // they are.
                        if (ListaValoriAttributi != null)
                        {
                            foreach (KeyValuePair<int, string> valAttributo in ListaValoriAttributi)
                            {
                                var valoriTrovati = bFObjRet.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == valAttributo.Key);
                                if (valoriTrovati != null)
                                    valoriTrovati.Valore = valAttributo.Value;
                            }
                        }

                        // The barcode goes only into the field named BarcodeNTSP, and only when
                        // that field is blank after trimming. A value already set by the mapping
                        // or by the caller is kept.
                        if (barcode != string.Empty)
                        {
                            Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento valoreCorpoBarcode = bFObjRet.ValoriCorpo.Find((c) => c.CorpoCat.Nome.Equals("BarcodeNTSP"));
                            if (valoreCorpoBarcode != null && valoreCorpoBarcode.Valore.Trim() == string.Empty)
                                valoreCorpoBarcode.Valore = barcode;
                        }

                        // The file is loaded into StreamFile first, because the first-page removal
                        // below works on that stream together with the path.
                        bFObjRet.LoadStreamFromfile(PathFile, false);

                        // The extension check is case-insensitive through ToLower, so "scan.PDF"
                        // qualifies while "scan.tif" is saved unchanged.
                        if (bEliminaPrimaPagina && Path.GetExtension(PathFile).ToLower() == ".pdf")
                            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EliminaPrimaPagina(bFObjRet.StreamFile, PathFile);

                        bFObjRet.PathCompletoFile = PathFile;
                        bFObjRet.PathCompletoFileDowload = PathFile;
                        string nomeFile = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                        bFObjRet.SetNomeFile(nomeFile);
                        bFObjRet.MantieniFileOriginale = MantieniFile;

                        // The current message mode is kept and the error list is cleared, so after
                        // a failed save the list holds only errors from this save. The old mode is
                        // put back on both the failure and the success path.
                        ClsStrutture.enumMessaggeType TipoMessaggioPrecedente = ClsException.TipoMessaggio;
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FormBox;
                        ClsException.AzzeraListaMessaggiErrore();
                        if (!bFObjRet.SalvaDocumento())
                        {
                            // Each error description is appended on its own line after any text
                            // already in MsgError.
                            List<Lanveren.BusinessObject.Utilities.Utility.ClsErrore> lErrori = ClsException.GetListaMessaggiErrore();
                            if (lErrori != null)
                            {
                                foreach (Lanveren.BusinessObject.Utilities.Utility.ClsErrore e in lErrori)
                                {
                                    MsgError += e.Descrizione + Environment.NewLine;
                                }
                            }
                            ClsException.AzzeraListaMessaggiErrore();
                            ClsException.TipoMessaggio = TipoMessaggioPrecedente;
                            return false;
                        }

                        // The id is read only after a successful save has assigned it.
                        idDocumentoRet = bFObjRet.IdDocumento.Value;
                        // Dossier filing runs only when the category was picked automatically. An
                        // explicit codiceCategoria saves the document without filing it.
                        if (codiceCategoria == 0)
                        {
                            // The dossier check works on the saving info that
                            // SetBusSalvataggioClone builds from the caller's object.
                            Lanveren.BusinessObject.GestoreFramework.ClsInfoBus busSalvFascicolo = SetBusSalvataggioClone(busSalvataggioSDK);
                            bool flgBloccoFascAuto = false;
                            int idFascicoloazienda = -1;
                            string pathFascicolo = "";
                            string codfascicoloarchiviazione = "";

                            // On success this yields the dossier id, its path, a block flag and an
                            // archiving code. The block flag is checked together with the
                            // framework's answer below.
                            if (busSalvFascicolo.CheckFascicoloAutomaticoAssociato(out idFascicoloazienda, out pathFascicolo, out flgBloccoFascAuto, out codfascicoloarchiviazione))
                            {
                                Dictionary<string, string> ListaValoriIndicizzazione = null;
                                // The indexing values come from the first ListaInfoSalvataggio
                                // entry marked bPrincipale. With no such entry, or no list at all,
                                // null is passed on.
                                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                                {
                                    foreach (ClsInfoSalvataggio infoS in busSalvataggioSDK.ListaInfoSalvataggio)
                                    {
                                        if (infoS.bPrincipale)
                                        {
                                            ListaValoriIndicizzazione = infoS.ListCampiValore;
                                            break;
                                        }
                                    }
                                }

                                int we_idposfz0 = 0;
                                string we_desposfz0 = "";
                                string we_codmod0 = "";
                                bool bIsFascicoloAutomatico = false;

                                // Filing goes ahead only when the framework reports automatic
                                // filing as possible and the dossier check did not set its block
                                // flag.
                                if (Lanveren.BusinessObject.GestoreFramework.ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro,
                                                                                                    ListaValoriIndicizzazione, out we_idposfz0, out we_desposfz0, out we_codmod0, out bIsFascicoloAutomatico) && !flgBloccoFascAuto)
                                {
                                    List<int> lcategorieAssociateAfascicolo = new List<int>();

                                    // A positive header id points to a workflow header. If the
                                    // header exists and its category block flag is clear, the
                                    // allowed categories come from its CodiceTp values. Otherwise
                                    // the list stays empty when it is passed to
                                    // InsertIntoCorpoFascicolo.
                                    if (we_idposfz0 > 0)
                                    {
                                        //recupero la categoria associata al fascicolo automatico. un fascicolo automatico può contenere solo una tipologia di categorie.
                                        Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta objWF_Test = Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta.GetByPk(we_idposfz0);
                                        if (objWF_Test != null && !objWF_Test.flgBloccoFascCat)
                                        {
                                            Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta_Categorie_Collection colMTestaCategorie = Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(we_idposfz0);
                                            if(colMTestaCategorie != null)
                                            {
                                                lcategorieAssociateAfascicolo = colMTestaCategorie.Select(x => x.CodiceTp).ToList();                                                
                                            }
                                        }
                                    }

                                    // The map is keyed by category id and holds a one-item list
                                    // with the new document. Example: document 845 saved in
                                    // category 12 gives {12: [845]}.
                                    Dictionary<int, List<int>> dDocumenti = new Dictionary<int, List<int>>();
                                    List<int> ldocumenti = new List<int>();
                                    ldocumenti.Add(bFObjRet.IdDocumento.Value);
                                    dDocumenti.Add(bFObjRet.IdCategoria.Value, ldocumenti);

                                    //inserisco il/i documento/i nel corpo fascicolo
                                    InsertIntoCorpoFascicolo(idFascicoloazienda, dDocumenti, lcategorieAssociateAfascicolo);
                                }
                            }
                        }

                        // Success path: the error list is cleared and the caller's message mode is
                        // restored before true is returned.
                        ClsException.AzzeraListaMessaggiErrore();
                        ClsException.TipoMessaggio = TipoMessaggioPrecedente;
                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                // The inner exception's full text, stack included, is preferred over the outer
                // message. If the exception comes after the save, idDocumentoRet already holds the
                // new id even though false is returned.
                MsgError = ex.InnerException != null ? ex.InnerException.ToString() : ex.Message;
                return false;
            }
        }

        #endregion

        #region Ricerca

        /// <summary>
        /// Finds the business object's documents in CodCategoria that match the caller's field
        /// filters, and hands them to the framework's file extraction. ElencoFile receives the
        /// resulting file list. Login failure and mapping failure each return false with a fixed
        /// error description, and an unknown filter field stops the search before any extraction.
        /// </summary>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, Dictionary<int, string> lstFiltri,
                               string PathFile, bool bTutti, bool bPrimo, bool bFileZip, out List<string> ElencoFile, out string MsgError)
        {
            bool bRit = true;
            MsgError = string.Empty;

            // DittaBUS is passed as the third login argument.
            string _Login = busSalvataggioSDK.UtenteBUS;
            string _TipoBD = busSalvataggioSDK.DittaBUS;

            Lanveren.BusinessObject.GestoreFramework.ClsDocumento bFDocumento = new Lanveren.BusinessObject.GestoreFramework.ClsDocumento(this);

            ElencoFile = new List<string>();

            if (Login(_Login, busSalvataggioSDK.AziendaBus, _TipoBD))
            {
                Lanveren.BusinessObject.GestoreFramework.ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                bFDocumento.BusSalvataggio = busSalvataggio;
                //ControllaMappatura compila le Serie e il Registro
                bRit = bFDocumento.ControllaMappatura(bFDocumento.BusSalvataggio, false, out MsgError);
                if (bRit)
                {
                    // ControllaMappatura filled series and register on the object held by
                    // bFDocumento. They are copied onto the fresh saving info before it is
                    // reassigned, so the document lookup uses them.
                    busSalvataggio.Serie = bFDocumento.BusSalvataggio.Serie;
                    busSalvataggio.Registro = bFDocumento.BusSalvataggio.Registro;
                    bFDocumento.BusSalvataggio = busSalvataggio;

                    // The result maps each category to the ids of the documents linked to the
                    // business object.
                    Dictionary<int, List<int>> dCategorieIdDocumento = bFDocumento.BusSalvataggio.GetRicercaDocumenti(false);

                    //prendo solo la categoria passata
                    Dictionary<int, List<int>> dCategorieIdDocumentoFiltrato = new Dictionary<int, List<int>>();
                    // Keys are unique, so the filtered map holds at most one entry. It is empty
                    // when the business object has no documents in CodCategoria.
                    foreach (KeyValuePair<int, List<int>> item in dCategorieIdDocumento)
                    {
                        if (item.Key == CodCategoria)
                            dCategorieIdDocumentoFiltrato.Add(item.Key, item.Value);
                    }


                    List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> lFiltriExt = new List<ClsFiltroGenerico>();

                    // Each filter key is a field number of the category. It is resolved to the
                    // field's name and type letter, and becomes an equality filter on the caller's
                    // value. An unknown field number returns false with an error naming both the
                    // category and the field.
                    foreach (KeyValuePair<int, string> item in lstFiltri)
                    {
                        Lanveren.BusinessObject.GestoreFramework.ClsStrutturaProspettive structProsp = Lanveren.BusinessObject.GestoreFramework.ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, item.Key);
                        if (structProsp == null)
                        {
                            MsgError = clsErrori.GetErrorDescription(enumErrore.GET_NUMCAMP_FROM_CATEGORIA_FAILED, new string[] { CodCategoria.ToString(), item.Key.ToString() });
                            return false;
                        }

                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.NomeFiltro = structProsp.Nome;
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(structProsp.Tipo);
                        filtro.Operatore = "=";
                        filtro.Valore = item.Value;

                        lFiltriExt.Add(filtro);
                    }

                    // The document ids are joined with commas and no spaces. Example: ids [5, 9,
                    // 14] give "5,9,14"; no documents give an empty string.
                    string cat_numKey = "";
                    foreach (KeyValuePair<int, List<int>> item in dCategorieIdDocumentoFiltrato)
                    {
                        bool bFirst = true;
                        foreach (int idDoc in item.Value)
                        {
                            if (!bFirst)
                                cat_numKey += ",";
                            else
                                bFirst = false;

                            cat_numKey += idDoc;
                        }
                    }

                    // The extra numeric filter on IdCampo uses operator "in" with the joined ids,
                    // so only documents of this business object can match the caller's filters.
                    Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico filtro2 = new ClsFiltroGenerico();
                    filtro2.NomeFiltro = "IdCampo";
                    filtro2.Tipo = Tipo.GetTipoGenericByLettera("N"); ;
                    filtro2.Operatore = "in";
                    filtro2.Valore = cat_numKey;
                    lFiltriExt.Add(filtro2);

                    // bFileZip picks which of the two framework extraction calls runs. Both get
                    // the same filters, path and flags, fill ElencoFile, and may write MsgError
                    // through ref.
                    if (bFileZip)
                    {
                        bRit = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetFileByCategoria(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, busSalvataggioSDK.DittaBUS, busSalvataggioSDK.AziendaBus, CodCategoria,
                                                                 lFiltriExt, PathFile, bTutti, bPrimo, out ElencoFile, ref MsgError);
                    }
                    else
                    {
                        bRit = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetFileByCategoriaInPath(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, busSalvataggioSDK.DittaBUS, busSalvataggioSDK.AziendaBus, CodCategoria,
                                                                     lFiltriExt, PathFile, bTutti, bPrimo, out ElencoFile, ref MsgError);
                    }
                    return bRit;
                }
                else
                {
                    // A failed mapping check replaces the message from ControllaMappatura with the
                    // generic missing-category description.
                    bRit = false;
                    MsgError = clsErrori.GetErrorDescription(enumErrore.NO_CAT_DEF_BD, new string[] { });
                    return bRit;
                }
            }
            else
            {
                // Login failure returns false with the description for an unopened framework, and
                // ElencoFile is left empty.
                bRit = false;
                MsgError = clsErrori.GetErrorDescription(enumErrore.NO_BFWORK_APER_SDK, new string[] { });
                return bRit;
            }
        }

        #endregion

        #region  Login Logoff SDK    

        /// <summary>
        /// Esegue la login dell'utente in base agli opportuni parametri
        /// </summary>
        /// <param name="nomeUtenteBusiness">credenziale per effettuare la login</param>
        /// <param name="aziendaBusiness">credenziale per effettuare la login</param>
        /// <param name="nomeDittaBusiness">credenziale per effettuare la login</param>
        /// <returns>True in caso di login ok, False in caso di login negativa</returns>
        public bool SDKLogin(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness)
        {
            // Forwards to the four-argument Login with false as the last argument.
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness, false);
        }
        #endregion

        #region Funzioni di utilita

        /// <summary>
        /// Returns the rows of dt1 whose campoConfronto value is missing from that column of dt2.
        /// The dt2 column is rebuilt for every row of dt1, so the cost grows with the product of
        /// the two row counts. Values are compared with object Equals, so a boxed int 3 does not
        /// match a boxed long 3. Example: dt1 ids {1, 2, 3} and dt2 ids {2} give the rows for 1 and
        /// 3, and duplicate rows in dt1 are all kept.
        /// </summary>
        public List<DataRow> DifferenceBetweenDatatable(DataTable dt1, DataTable dt2, string campoConfronto)
        {
            return dt1.AsEnumerable()
                .Where(r => !dt2.AsEnumerable().Select(x => x[campoConfronto])
                .ToList().Contains(r[campoConfronto])).ToList();
        }

        /// <summary>
        /// Brings the viewer back to its normal size, focuses and repaints it. DoEvents processes
        /// pending window messages so the change shows before control returns to the caller. With
        /// no open form it does nothing.
        /// </summary>
        public void VisualizzaFormBF()
        {
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                frmVisualizzatoreIntBusiness.Focus();
                frmVisualizzatoreIntBusiness.Refresh();
                Application.DoEvents();
            }
        }

        /// <summary>
        /// Metodo che restituisce la lista dei documenti associati ad una ditta
        /// </summary>  
        public DataTable SDK_GetListaDocumentiByCommessa(string Bus_Utente, string BUS_Azienda, string BUS_Ditta, int codCommessa, int idcategoria, out string Errore)
        {
            Errore = "";
            string sCmd = "";

            try
            {
                // The current message mode is stored in the TipoMessaggioCorrente field, the error
                // list is cleared, and FormBox is set before the framework is called.
                TipoMessaggioCorrente = ClsException.TipoMessaggio;
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FormBox;

                if (Login(Bus_Utente, BUS_Azienda, BUS_Ditta))
                {
                    // The framework's table and its Errore text go back to the caller unchanged.
                    return Lanveren.BusinessObject.GestoreFramework.ClsFiltro.GetListaDocumentiByCommessa(BUS_Ditta, BUS_Azienda,codCommessa, idcategoria, out Errore);
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.NO_BFWORK_APER_SDK, new string[] { });
                    return null;
                }
            }
            catch (Exception ex)
            {
                // sCmd is still empty here, so the message starts with a space before the
                // exception text.
                Errore = sCmd + " Attenzione non è stato possibile restituire i documenti associati. Err:" + ex.Message;
                return null;
            }
        }        

        /// <summary>
        /// Metodo che restituisce lo Stream di un documento da CORPO
        /// </summary>  
        public Stream SDK_GetaDocumento(string Bus_Utente, string BUS_Azienda, string BUS_Ditta, int idcategoria, int idDocumento, out string Errore)
        {
            Errore = "";
            string file = "";

            try
            {
                // Same message-mode setup as the commessa list method, stored in the same
                // TipoMessaggioCorrente field.
                TipoMessaggioCorrente = ClsException.TipoMessaggio;
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FormBox;

                if (Login(Bus_Utente, BUS_Azienda, BUS_Ditta))
                {
                    // The document is loaded by category and id, and only its StreamFile is
                    // returned. A missing document gives null with "Documento non trovato".
                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento documento = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(idcategoria, idDocumento, false);
                    if (documento != null)
                    {
                        return documento.StreamFile;
                    }
                    else
                    {
                        Errore = "Documento non trovato";
                        return null;
                    }
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.NO_BFWORK_APER_SDK, new string[] { });
                    return null;
                }
            }
            catch (Exception ex)
            {
                // file is still empty here, so the message starts with a space before the
                // exception text.
                Errore = file + " Attenzione non è stato possibile restituire i documenti associati. Err:" + ex.Message;
                return null;
            }
        }

        /// <summary>
        /// Metodo per l'esportazione dei documenti
        /// </summary>
        public bool SDKScarica(ClsBusSalvataggio busSalvataggioSDK, out List<Byte[]> lBytesFileStream, out List<string> lNomefile, out List<string> lNomefileOriginale, out string MsgError)
        {
            // Returns three parallel lists: entry i of each belongs to the same document. They
            // hold the file bytes, the stored full path, and the original file name. A business
            // object with no documents still returns true with empty lists. A failed login returns
            // false with MsgError left empty.
            bool bRit = true;
            MsgError = string.Empty;

            lBytesFileStream = new List<byte[]>();
            lNomefile = new List<string>();
            lNomefileOriginale = new List<string>();

            try
            {
                string _Login = busSalvataggioSDK.UtenteBUS;
                string _TipoBD = busSalvataggioSDK.DittaBUS;

                Lanveren.BusinessObject.GestoreFramework.ClsDocumento bFDocumento = new Lanveren.BusinessObject.GestoreFramework.ClsDocumento(this);

                if (Login(_Login, busSalvataggioSDK.AziendaBus, _TipoBD))
                {
                    Lanveren.BusinessObject.GestoreFramework.ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    bFDocumento.BusSalvataggio = busSalvataggio;
                    //ControllaMappatura compila le Serie e il Registro
                    bRit = bFDocumento.ControllaMappatura(bFDocumento.BusSalvataggio, false, out MsgError);
                    if (bRit)
                    {
                        busSalvataggio.Serie = bFDocumento.BusSalvataggio.Serie;
                        busSalvataggio.Registro = bFDocumento.BusSalvataggio.Registro;
                        bFDocumento.BusSalvataggio = busSalvataggio;

                        Dictionary<int, List<int>> dCategorieIdDocumento = bFDocumento.BusSalvataggio.GetRicercaDocumenti(false);

                        // The categories and their document ids are walked in the order the lookup
                        // returned them, and each document is loaded in turn.
                        if (dCategorieIdDocumento != null && dCategorieIdDocumento.Count > 0)
                        {
                            foreach (int cat_num in dCategorieIdDocumento.Keys)
                            {
                                foreach (int idDocumento in dCategorieIdDocumento[cat_num])
                                {
                                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento bFObject = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(cat_num, idDocumento);

                                    // The cast needs StreamFile to be a MemoryStream. Any other
                                    // stream type throws, and the catch then returns false with
                                    // the exception message.
                                    MemoryStream bMemStream = ((MemoryStream)bFObject.StreamFile);

                                    Byte[] bBytesFileStream = new byte[bMemStream.Length];

                                    // ToArray copies the whole buffer whatever the stream's
                                    // current position is.
                                    bBytesFileStream = bMemStream.ToArray();

                                    lBytesFileStream.Add(bBytesFileStream);
                                    lNomefile.Add(bFObject.PathCompletoFile);

                                    // The original name is read from the field named
                                    // NomeFileOriginale. An empty string is added when the field
                                    // is missing, which keeps the three lists aligned by index.
                                    Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento valCorpNomeOri = bFObject.ValoriCorpo.Find((c) => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                                    if (valCorpNomeOri != null)
                                        lNomefileOriginale.Add(valCorpNomeOri.Valore.ToString());
                                    else
                                        lNomefileOriginale.Add("");
                                }
                            }
                        }
                    }
                    else
                    {
                        // A failed mapping check returns false with the missing-category
                        // description in place of ControllaMappatura's message.
                        MsgError = clsErrori.GetErrorDescription(enumErrore.NO_CAT_DEF_BD, new string[] { });
                        return false;
                    }
                }
                else
                {
                    bRit = false;
                }
            }
            catch (Exception e)
            {
                MsgError = e.Message;
                return false;
            }

            return bRit;
        }
        #endregion

        #region Gestione Oggetto FormBF

        /// <summary>
        /// The field is set to null after Close, so VisualizzaFormBF and later calls see no form.
        /// </summary>
        public void ChiudiFormVisualizzatoreIntBusiness()
        {
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.Close();
                frmVisualizzatoreIntBusiness = null;
            }
        }


        /// <summary>
        /// Verifica se la form è aperta e in caso affermativo la chiude, in caso contrario non effettua nessuna operazione
        /// </summary>
        public void SalvaVisualizzatoreIntBusiness()
        {
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.Close();
                frmVisualizzatoreIntBusiness = null;
            }
        }

        #endregion

        #region Debug
        /// <summary>
        /// Starts a timing log in a _LOG_TMP folder under the application path and creates the
        /// folder when needed. Start and last-step times are set to now, and the file opens with
        /// the line "Inizio " plus sDebug padded to 60 characters and the timestamp. Any exception
        /// is swallowed. The finally block restores the default cursor.
        /// </summary>
        public void InitDebugTime(string sDebug)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string pathStatistiche = Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione;
                pathStatistiche = Path.Combine(pathStatistiche, "_LOG_TMP");
                if (!Directory.Exists(pathStatistiche))
                    Directory.CreateDirectory(pathStatistiche);

                dtInizio = DateTime.Now;
                dtultimaoperazione = dtInizio;
                // The file name carries the start timestamp down to the second, and WriteAllText
                // replaces any file already at that path.
                pathChekFile = Path.Combine(pathStatistiche, "reportDebug" + dtInizio.ToString("yyyyMMdd_hh_mm_ss")) + ".txt";
                string sOperazioni = "Inizio " + sDebug;

                sOperazioni = sOperazioni.PadRight(60);
                sOperazioni += " ora: " + dtInizio.ToString("yyyyMMdd_hh_mm_ss_fff") + Environment.NewLine;
                File.WriteAllText(pathChekFile, sOperazioni);
            }
            catch
            {

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Appends one line per call: sDebug padded to 60 characters, the current time, seconds
        /// since the previous call, and seconds since InitDebugTime. Example: Init at 10:00:00
        /// followed by calls at 10:00:02.5 and 10:00:04 logs steps of 2.5 and 1.5 with totals of
        /// 2.5 and 4.
        /// </summary>
        public void PrintDebugTime(string sDebug)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Lines are written only when the log path is not an empty string, which
                // InitDebugTime is the place in this document that sets.
                if (pathChekFile != "")
                {
                    TimeSpan durata = DateTime.Now - dtultimaoperazione;
                    dtultimaoperazione = DateTime.Now;
                    TimeSpan durataTot = DateTime.Now - dtInizio;

                    string sOperazioni = sDebug.PadRight(60);
                    sOperazioni += " ora: '" + dtultimaoperazione.ToString("yyyyMMdd_hh_mm_ss_fff") + "' incremento step: '" + durata.TotalSeconds.ToString() + "' incremento totale: '" + durataTot.TotalSeconds.ToString() + "'";

                    File.AppendAllText(pathChekFile, sOperazioni + Environment.NewLine);
                }
            }
            catch
            {

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Metodi Get
        /// <summary>
        /// Metodo che conta il numero di file negli scarti in base alle informazioni di salvataggio
        /// </summary>          
        public int CountByEm_idmsgest(string em_idmsgest, ref string Error)
        {
            // Forwards to the framework count, which can report a problem through the ref Error
            // string.
            return Lanveren.BusinessObject.GestoreFramework.clsKeyBusSalvataggio.CountByEm_idmsgest(em_idmsgest, ref Error);
        }

        /// <summary>
        /// Questo metodo ritorna il path dell'installazione del componente chilkat. Indispensabile nella dll IB per includere il componente in fase di deploy.
        /// </summary>
        /// <returns></returns>
        public string PathChilkatBF()
        {
            return Lanveren.BusinessObject.GestoreFramework.UtilityBF.PathChilkat();
        }

        public bool IsPersonalizzazioneGardenia()
        {
            return Lanveren.BusinessObject.GestoreFramework.Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia();
        }

        /// <summary>
        /// Metodo che restituisce l'elenco delle categorie con il numero di record
        /// </summary>  
        public bool SDK_GetElencoCategorie(ClsBusSalvataggio busSalvataggioSDK, out DataTable dtElencoCategorie, out string tableName, out string errore)
        {
            errore = "";

            List<Categorie> lstCategorie = new List<Categorie>();
            tableName = "CATEGORIE";
            dtElencoCategorie = new DataTable(tableName);

            if (!Login(busSalvataggioSDK.UtenteBUS, busSalvataggioSDK.AziendaBus, busSalvataggioSDK.DittaBUS, true, true))
            {
                return false;
            }

            // The columns are added only after a successful login.
            dtElencoCategorie.Columns.Add("codice", typeof(int));
            dtElencoCategorie.Columns.Add("descrizione", typeof(string));

            try
            {
                int document = 0;

                foreach (Lanveren.BusinessObject.GestoreFramework.TestaCategoria c in Lanveren.BusinessObject.GestoreFramework.ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false, null, true))
                {
                    // A document count is fetched for each category by name within the current
                    // firm code, and is stored with the category in the in-memory list.
                    document = Lanveren.BusinessObject.GestoreFramework.ClsFiltro.GetNumeroDocumentiByNomeCategoria(Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta, c.Descrizione);
                    lstCategorie.Add(new Categorie() { CodiceCategoria = c.Codice.Value, DescCategoria = c.Descrizione, numRecord = document });
                }

                foreach (Categorie categ in lstCategorie)
                {
                    DataRow dRow = dtElencoCategorie.NewRow();
                    dRow["codice"] = categ.CodiceCategoria;
                    dRow["descrizione"] = categ.DescCategoria;
                    dtElencoCategorie.Rows.Add(dRow);
                }

                return true;
            }
            catch (Exception ex)
            {
                // The exception text is prefixed with the method tag, and false is returned after
                // the catch.
                errore = "Errore SDK_GetElencoCategorieVisibiliUtente(): " + ex.Message;
            }
            return false;
        }
        #endregion

        #region Metodi Dispose
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        // Protected implementation of Dispose pattern.
        protected virtual void Dispose(bool disposing)
        {
            // The flag makes a second Dispose call a no-op.
            if (!disposedValue)
            {
                disposedValue = true;
            }
        }

        /// <summary>
        /// The finalizer passes false, the standard signal that managed members must not be
        /// touched.
        /// </summary>
        ~ClsIntegrazioneSdk()
        {
            Dispose(false);
        }
        #endregion

        #region Metodi FileStream
        public bool TabellaEsistente(string NomeTabella)
        {
            return Lanveren.BusinessObject.GestoreFramework.ClsSecurity.TabellaEsistente(NomeTabella);
        }

        public static Boolean ChilkatTest(string path)
        {
            return Lanveren.BusinessObject.GestoreFramework.ClsZip.ChilkatTest(path);
        }
        #endregion

        #region tabella interna
        /// <summary>
        /// Always returns true. The ref collection is replaced with the framework's lookup by
        /// object code and object type.
        /// </summary>
        public bool TrovaCodInternaOggetto(string codOggettoGestionale, string tipoOggettoGestionale, ref Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection coll_CodInterna)
        {
            coll_CodInterna = Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, tipoOggettoGestionale);
            return true;
        }

        /// <summary>
        /// Always returns true. The ref collection is replaced with the lookup by object type
        /// alone.
        /// </summary>
        public bool TrovaCodInternaOggettoByTipologiaOggetto(string tipoOggettoGestionale, ref Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection coll_CodInterna)
        {
            coll_CodInterna = Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.GetByTipologiaOggetto(tipoOggettoGestionale);
            return true;
        }
        #endregion

        #region Metodi per il barcode


        /// <summary>
        /// Forwards to the framework barcode helper, which returns the built string and any error
        /// text through the ref parameters.
        /// </summary>
        public bool CosruisciStringaPerBarcode_Cs_Contratti(int numero, ref string stringaPerBarcode, ref string strErrori)
        {
            return Lanveren.BusinessObject.GestoreFramework.ClsBarcodeUtility.CosruisciStringaPerBarcode_Cs_Contratti(numero, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_Ordini(string tipork, int anno, string serie, int numero, ref string stringaPerBarcode, ref string strErrori)
        {
            return Lanveren.BusinessObject.GestoreFramework.ClsBarcodeUtility.CosruisciStringaPerBarcode_Ordini(tipork, anno, serie, numero, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_RigheOrdini(string tipork, int anno, string serie, int numero, int numRiga, ref string stringaPerBarcode, ref string strErrori)
        {
            return Lanveren.BusinessObject.GestoreFramework.ClsBarcodeUtility.CosruisciStringaPerBarcode_RigheOrdini(tipork, anno, serie, numero, numRiga, ref stringaPerBarcode, ref strErrori);
        }
        #endregion

    }
}
