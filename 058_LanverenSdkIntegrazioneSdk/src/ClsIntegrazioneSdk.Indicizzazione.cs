/*
 * Exposes SDK entry points that log a caller into the document archive and turn a caller-supplied
 * save descriptor (ClsBusSalvataggio) into an indexed ClsDocumento, then archive a file, look up a
 * protocol number, or open a viewer form. Most of these paths go through IndicizzazioneBase. It
 * logs in unless the provenance is PrenotaXMLGenerico, copies the descriptor with
 * SetBusSalvataggio, and validates mappings with ControllaMappatura, keeping the series and
 * register that check resolves. The viewer and workflow-console forms live in instance fields
 * shared by the methods; the close handlers clear them. Lookup helpers translate external company,
 * user and database codes into the archive's own codes and read paths and category parameters.
 * Errors come back as a bool plus a message string, and caught exceptions become messages.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;
using TelerikWinFormGriglie;
using ZalvoLia;
using System.Windows.Forms;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        //Metodi SDK
        public bool SDK_ChiudiForm()
        {
            // Closes the viewer if one is open, then unloads the current application domain. An
            // exception from either step is swallowed and reported as false.
            try
            {
                if (frmVisualizzatoreIntBusiness != null)
                {
                    frmVisualizzatoreIntBusiness.Close();
                }
                AppDomain.Unload(AppDomain.CurrentDomain);
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Archives one file into category codCategoria. It checks the file and category, indexes
        /// the descriptor and checks that the user can see the category. It then re-runs the
        /// mapping check, picks an existing or new target document, loads the file into it and
        /// saves it with error pop-ups suppressed.
        /// </summary>
        public bool SDKArchiviazioneManualeSimulata(ClsBusSalvataggio busSalvataggioSDK, string pathFileDaArchiviare, int codCategoria, bool bDeleteOriginale, ref string strErrori)
        {

            try
            {

                if (ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare, false) == false)
                {
                    // Messages in these two early checks are appended to whatever text the caller
                    // passed in.
                    strErrori = strErrori + "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }

                if (ClsCategoria.checkEsistenzaCategoria(codCategoria) == false)
                {
                    strErrori = strErrori + "La categoria  " + codCategoria.ToString() + " non esiste in Business File";
                    return false;
                }

                ClsDocumento docIstanziato = new ClsDocumento(this);

                // This overload runs without the missing-mapping message and without the bulk
                // flag. Its out parameter replaces strErrori from here on.
                if (IndicizzazioneBase(busSalvataggioSDK, out docIstanziato, out strErrori) == false)
                    return false;

                string strNomeCategorie, strNomeRegistriInArchiviazione;
                var categorieammesse = docIstanziato.BusSalvataggio.GetCategorieArchiviazione(out strNomeCategorie, out strNomeRegistriInArchiviazione, false, false, false);

                // The visible category headers are filtered to codCategoria alone. A null or empty
                // result is taken to mean the user has no write permission on that category.
                var o = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, codCategoria);
                if (o == null || o.Count == 0)
                {
                    strErrori = strErrori + "L'utente non ha i permessi per scrivere nella categoria  " + codCategoria.ToString() + ".";
                    return false;

                }

                // A fresh ClsInfoBus is built from the SDK descriptor, replacing the one
                // IndicizzazioneBase prepared. The mapping check is then repeated on it with the
                // shorter ControllaMappatura overload.
                ClsInfoBus BusSalvataggiotemp = SetBusSalvataggio(busSalvataggioSDK);

                docIstanziato.BusSalvataggio = BusSalvataggiotemp;


                if (docIstanziato.ControllaMappatura(docIstanziato.BusSalvataggio, true, out strErrori) == false)
                {
                    strErrori = strErrori + "Errore nel controllo della mappatura" + strErrori;
                    return false;
                }

                // Series and register resolved by ControllaMappatura are copied onto the fresh
                // copy, which becomes the document's descriptor again. IndicizzazioneBase follows
                // the same sequence.
                BusSalvataggiotemp.Serie = docIstanziato.BusSalvataggio.Serie;
                BusSalvataggiotemp.Registro = docIstanziato.BusSalvataggio.Registro;
                docIstanziato.BusSalvataggio = BusSalvataggiotemp;
                // The default target is document id 0 in this category. It is used when the search
                // below finds no single existing document.
                ClsDocumento doc = ClsDocumento.GetDocumentoById(codCategoria, 0, false);
                // The search result maps a category code to a list of ids that are passed straight
                // to GetDocumentoById as document ids for that category.
                Dictionary<int, List<int>> dict_id_chiavi_ricerca = docIstanziato.BusSalvataggio.GetRicercaDocumenti(false);
                if (dict_id_chiavi_ricerca != null && dict_id_chiavi_ricerca.Keys.Contains(codCategoria))
                {
                    var chiavi = dict_id_chiavi_ricerca[codCategoria];
                    // With more than one match, every matching document is deleted and doc stays
                    // the id-0 one, so the file is saved as a new document. For example, matches
                    // [12, 15] delete 12 and 15. With exactly one match, that document is loaded
                    // and becomes the target.
                    if (chiavi != null && chiavi.Count > 1)
                    {
                        foreach (var item in chiavi)
                        {
                            var dd = ClsDocumento.GetDocumentoById(codCategoria, item, false);
                            dd.CancellaDocumento();
                        }
                    }
                    if (chiavi != null && chiavi.Count == 1)
                        doc = ClsDocumento.GetDocumentoById(codCategoria, chiavi[0], false);
                }

                // The target takes over the indexed descriptor, marked as not coming from XML and
                // with BarcodeAutomatico provenance, before the file stream is loaded.
                doc.BusSalvataggio = docIstanziato.BusSalvataggio;
                doc.BusSalvataggio.FromXml = false;
                doc.BusSalvataggio.Provenienza = enumTipoProvenienza.BarcodeAutomatico;

                doc.LoadStreamFromfile(pathFileDaArchiviare, false);

                doc.PathCompletoFile = pathFileDaArchiviare;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                doc.SetNomeFile(nomeFile);

                // The caller's delete flag is stored inverted: bDeleteOriginale true means the
                // original file is not kept.
                doc.MantieniFileOriginale = !bDeleteOriginale;

                string strErrori1 = string.Empty;
                if (!doc.AggiornaAtributiDaMappatura(out strErrori1)) return false;

                // The current message mode is saved and switched to NoMsg, and the error list is
                // emptied, so SalvaDocumento records errors in the list instead of showing them.
                // The saved mode is restored on both the failure and success exits of this block.
                ClsStrutture.enumMessaggeType _tipomsg = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoMsg;
                ClsException.AzzeraListaMessaggiErrore();
                if (!doc.SalvaDocumento())
                {
                    // On failure each collected error description is appended to strErrori on its
                    // own line, then the list is cleared.
                    var lstmessaggi = ClsException.GetListaMessaggiErrore();
                    if (lstmessaggi != null)
                    {
                        foreach (var item in lstmessaggi)
                        {
                            strErrori += item.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = _tipomsg;
                    return false;
                }
                ClsException.AzzeraListaMessaggiErrore();

                ClsException.TipoMessaggio = _tipomsg;

                return true;

            }
            catch (Exception e)
            {
                // Any exception replaces all earlier error text with the file path and the full
                // exception string.
                strErrori = "Errore in archiviazione del file xml: " + pathFileDaArchiviare + " Err: " + e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Looks up the descriptive protocol of an already archived document. Among the categories
        /// admitted for archiving, only those whose header has a non-empty TipoProtocollo are kept.
        /// Each of them is searched with the second search flag set, then again with it cleared.
        /// The first search giving exactly one category with exactly one document id, and a
        /// successful GetProtocolloDescrittivoByFunction call on it, returns true.
        /// </summary>
        public bool SDK_GetProtocolloPrimaNota(ClsBusSalvataggio busSalvataggioSDK, out string Protocollo, out string MsgError)
        {
            MsgError = "";
            Protocollo = "";
            try
            {
                ClsDocumento docIstanziato = new ClsDocumento(this);
                if (!IndicizzazioneBase(busSalvataggioSDK, true, false, out docIstanziato, out MsgError))
                    return false;

                string strNomeCategorie, strNomeRegistriInArchiviazione;
                var categorieammesse = docIstanziato.BusSalvataggio.GetCategorieArchiviazione(out strNomeCategorie, out strNomeRegistriInArchiviazione, false, false, false);

                // An empty admitted list means nothing is mapped for this object and document
                // type.
                if (categorieammesse.Count == 0)
                {
                    MsgError = "Nessuna categoria mappata per oggetto prima nota e tipodocumento";
                    return false;
                }
                // categoriaProtocollata ends up holding the last protocolled category. It serves
                // only as a non-zero flag that at least one was found.
                int categoriaProtocollata = 0;
                List<int> lstCategorieProtocollate = new List<int>();
                foreach (var codiceCategoria in categorieammesse)
                {
                    ClsCategoria categoria = new ClsCategoria(null);
                    categoria.ValorizzaClasseCategoriaByCodice(codiceCategoria);
                    if (categoria != null && categoria.TestataCAT.TipoProtocollo != string.Empty)
                    {
                        categoriaProtocollata = codiceCategoria;
                        lstCategorieProtocollate.Add(categoriaProtocollata);
                    }
                }
                if (categoriaProtocollata == 0)
                {
                    MsgError = "Nessuna categoria mappata con protocollo attivo.";
                    return false;
                }

                Dictionary<int, List<int>> dict_id_chiavi_ricerca = null;
                foreach (var categoriaMappata in lstCategorieProtocollate)
                {
                    // First pass, with the second search flag true. Categories are tried in the
                    // order GetCategorieArchiviazione returned them.
                    dict_id_chiavi_ricerca = docIstanziato.BusSalvataggio.GetRicercaDocumenti(false, true, false, categoriaMappata);
                    // Only a search with one category and one id is used. Several matches leave
                    // the protocol ambiguous, so that category is skipped.
                    if (dict_id_chiavi_ricerca != null && dict_id_chiavi_ricerca.Count == 1)
                    {
                        foreach (KeyValuePair<int, List<int>> kpv in dict_id_chiavi_ricerca)
                        {
                            if (kpv.Value.Count == 1)
                            {
                                int id_chiave = kpv.Value[0];
                                // If the protocol function fails, the loop moves on to the next
                                // category, and MsgError keeps the text of the last failed call.
                                if (docIstanziato.GetProtocolloDescrittivoByFunction(kpv.Key, id_chiave, ref Protocollo, ref MsgError))
                                    return true;
                            }
                        }
                    }
                }
                // Second pass over the same categories, repeating the search with the second flag
                // false.
                foreach (var categoriaMappata in lstCategorieProtocollate)
                {
                    dict_id_chiavi_ricerca = docIstanziato.BusSalvataggio.GetRicercaDocumenti(false, false, false, categoriaMappata);
                    if (dict_id_chiavi_ricerca != null && dict_id_chiavi_ricerca.Count == 1)
                    {
                        foreach (KeyValuePair<int, List<int>> kpv in dict_id_chiavi_ricerca)
                        {
                            if (kpv.Value.Count == 1)
                            {
                                int id_chiave = kpv.Value[0];
                                if (docIstanziato.GetProtocolloDescrittivoByFunction(kpv.Key, id_chiave, ref Protocollo, ref MsgError))
                                    return true;
                            }
                        }
                    }
                }

                // Neither pass found a usable document: false is returned, with Protocollo still
                // empty or left as the last call set it.
                return false;
            }
            catch (Exception e)
            {
                MsgError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Default overload: the viewer opens non-modally.
        /// </summary>
        public bool SDKIndicizzazione(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            return SDKIndicizzazione(busSalvataggioSDK, false, out MsgError);
        }


        /// <summary>
        /// Indexes the descriptor and, if at least one admitted category is visible to the user,
        /// opens the viewer form on the document or reloads the one already open. When
        /// showBfModalDialog is true the call blocks until the viewer is closed.
        /// </summary>
        public bool SDKIndicizzazione(ClsBusSalvataggio busSalvataggioSDK, bool showBfModalDialog, out string MsgError)
        {

            try
            {
                ClsDocumento docIstanziato = new ClsDocumento(this);
                if (IndicizzazioneBase(busSalvataggioSDK, true, false, out docIstanziato, out MsgError))
                {

                    string strNomiCategoria, strNomiRegistri;
                    var categorieammesse = docIstanziato.BusSalvataggio.GetCategorieArchiviazione(out strNomiCategoria, out strNomiRegistri, false, false, false);


                    // A null category filter returns every category header visible to the
                    // logged-in user. It is used to intersect with the admitted categories.
                    var v = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, null);

                    // The loop walks backwards so removals do not shift entries still to be
                    // checked. For example, [3, 5, 7] with 5 not visible: i=2 keeps 7, i=1 removes
                    // 5, i=0 keeps 3, giving [3, 7].
                    for (int i = categorieammesse.Count - 1; i >= 0; i--)
                    {
                        if (v.Find(x => x.Codice.Value == categorieammesse[i]) == null)
                        {
                            categorieammesse.Remove(categorieammesse[i]);
                        }
                    }

                    if (categorieammesse.Count > 0)
                    {

                        // An existing viewer is reused only when the type marker is "I". Any other
                        // marker closes and discards it so a new one is built below.
                        if (sTipoVisualizzatoreIntBusiness != "I")
                        {
                            if (frmVisualizzatoreIntBusiness != null)
                            {
                                frmVisualizzatoreIntBusiness.Close();
                                frmVisualizzatoreIntBusiness = null;
                            }
                        }

                        if (frmVisualizzatoreIntBusiness == null)
                        {
                            sTipoVisualizzatoreIntBusiness = "I";
                            // The new viewer receives the document and the license-module release
                            // callback. The marker is set so later calls can reuse this instance.
                            frmVisualizzatoreIntBusiness = new TelerikWinFormGriglie.frm_Visualizzatore(docIstanziato, true);
                            frmVisualizzatoreIntBusiness.CC_Elimina = this.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                            frmVisualizzatoreIntBusiness.CC_PK_NomeForm = ClsSecurity.cc_PK_NomeForm;
                            frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                            frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                            // Task #31884: Modifica - verificare la variabile per decidere se visualizzare Show o ShowDialog
                            if (showBfModalDialog)
                            {
                                // Modal path: ShowDialog blocks until the form closes. The form is
                                // then disposed and the field cleared, so the close handler is
                                // never attached here.
                                frmVisualizzatoreIntBusiness.ShowDialog();
                                frmVisualizzatoreIntBusiness.Dispose();
                                frmVisualizzatoreIntBusiness = null;
                            }
                            else
                            {
                                // Non-modal path: the close handler disposes the form and clears
                                // the field later, so the next call builds a new viewer.
                                frmVisualizzatoreIntBusiness.currentFormClose += frmVisualizzatoreIntBusiness_currentFormClose;
                                frmVisualizzatoreIntBusiness.Show();
                            }
                        }
                        else
                        {
                            // The already open viewer is re-parameterized with the new document
                            // instead of being recreated.
                            frmVisualizzatoreIntBusiness.SettaParametriVisualizzatore(docIstanziato, true, true);
                        }
                        // After the modal path the field is null, so focus and refresh only apply
                        // to a viewer that is still open.
                        if (frmVisualizzatoreIntBusiness != null)
                        {
                            frmVisualizzatoreIntBusiness.Focus();
                            frmVisualizzatoreIntBusiness.Refresh();
                        }

                        // Pending window messages are pumped so the shown or refreshed form can
                        // paint before control returns to the SDK caller.
                        Application.DoEvents();
                        return true;
                    }
                    else
                    {
                        // No admitted category survived the visibility filter, so a
                        // missing-permission error is reported.
                        MsgError = clsErrori.GetErrorDescription(enumErrore.err_UtenteNoPermesso);
                        return false;
                    }
                }
                // Indexing failed; MsgError already holds the message set by IndicizzazioneBase.
                return false;
            }
            catch (Exception e)
            {
                MsgError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Logs in with the given user, company and firm and opens the workflow console
        /// non-modally. Each successful call creates a new console and overwrites the field.
        /// </summary>
        public bool SDK_ConsolleWorkFlow(string AziendaBus, string nomeDitta, string nomeUtente, out string MsgError)
        {
            MsgError = "";
            try
            {
                if (Login(nomeUtente, AziendaBus, nomeDitta))
                {
                    frmWF_Consolle = new TelerikWinFormGriglie.FrmWF_Consolle();
                    frmWF_Consolle.currentFormClose += FrmWF_Consolle_currentFormClose;
                    frmWF_Consolle.Show();
                    Application.DoEvents();
                    return true;
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.err_LoginFallita, nomeUtente, nomeDitta);
                    return false;
                }
            }
            catch (Exception e)
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.err_Exception, e.ToString());
                return false;
            }
        }
        #region metodi di uso interno al file

        /// <summary>
        /// Unsubscribes itself, disposes the viewer and clears the field so the next
        /// SDKIndicizzazione call creates a new one. The empty catch keeps an unsubscribe failure
        /// from skipping the dispose.
        /// </summary>
        private void frmVisualizzatoreIntBusiness_currentFormClose(object sender, EventArgs e)
        {
            try
            {
                frmVisualizzatoreIntBusiness.currentFormClose -= frmVisualizzatoreIntBusiness_currentFormClose;
            }
            catch
            {
            }
            frmVisualizzatoreIntBusiness.Dispose();
            frmVisualizzatoreIntBusiness = null;
        }        

        private void FrmWF_Consolle_currentFormClose(object sender, EventArgs e)
        {
            // Prefers the sender so the console that actually closed is disposed. The field is
            // cleared only if it still points at that instance, so a console opened afterwards
            // stays referenced.
            var consolle = sender as TelerikWinFormGriglie.FrmWF_Consolle ?? frmWF_Consolle;
            try
            {
                consolle.currentFormClose -= FrmWF_Consolle_currentFormClose;
            }
            catch
            {
            }
            consolle.Dispose();
            if (consolle == frmWF_Consolle)
                frmWF_Consolle = null;
        }

        /// <summary>
        /// Overload with no missing-mapping message, no bulk mode and no mapping bypass.
        /// </summary>
        private bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK, out ClsDocumento doc, out string MsgError)
        {
            return IndicizzazioneBase(busSalvataggioSDK, false, false, out doc, out MsgError);
        }

        public bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK, bool bVisualizzaMsgMappaturaNonPresente, bool bArchiviazioneMassiva, out ClsDocumento doc, out string MsgError)
        {
            return IndicizzazioneBase(busSalvataggioSDK, bVisualizzaMsgMappaturaNonPresente, bArchiviazioneMassiva, false, out doc, out MsgError);
        }

        /// <summary>
        /// Produces the indexed document shared by the SDK methods. doc is always a new
        /// ClsDocumento. The result is true only when login (or the PrenotaXMLGenerico exemption)
        /// succeeds and ControllaMappatura passes.
        /// </summary>
        public bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK, bool bVisualizzaMsgMappaturaNonPresente, bool bArchiviazioneMassiva, bool bBypassaControlliMappature, out ClsDocumento doc, out string MsgError)
        {
            bool _indicizzaOK = true;
            MsgError = string.Empty;

            string loginUtenteBusiness = busSalvataggioSDK.UtenteBUS;
            string loginDittaBusiness = busSalvataggioSDK.DittaBUS;

            doc = new ClsDocumento(this);

            // PrenotaXMLGenerico provenance skips login entirely: the condition short-circuits
            // before Login is called.
            if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.PrenotaXMLGenerico || Login(loginUtenteBusiness, busSalvataggioSDK.AziendaBus, loginDittaBusiness))
            {
                ClsInfoBus BusSalvataggiotemp = SetBusSalvataggio(busSalvataggioSDK);


                doc.BusSalvataggio = BusSalvataggiotemp;
                _indicizzaOK = doc.ControllaMappatura(doc.BusSalvataggio, true, bVisualizzaMsgMappaturaNonPresente, bArchiviazioneMassiva, out MsgError);
                // With bBypassaControlliMappature the descriptor is still completed after a failed
                // mapping check. The method still returns false in that case, but with doc filled
                // and MsgError holding the check's message. Series and register from the check are
                // copied back, and fields from the main table entry are merged into the save list.
                if (_indicizzaOK == true || bBypassaControlliMappature == true)
                {
                    BusSalvataggiotemp.Serie = doc.BusSalvataggio.Serie;
                    BusSalvataggiotemp.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = BusSalvataggiotemp;
                    //Se sono state applicate delle mappature occorre inserire la chiave nella principale.
                    //Task #44056 - Man mano che aggiungo un campo non già presente lo aggiungo alla lista dal quale DocEasy prende i campi da gestire.
                    doc.BusSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(BusSalvataggiotemp.ListaInfoSalvataggio);
                }
            }
            else
            {
                _indicizzaOK = false;
            }
            // The result is simply _indicizzaOK. It is false when login failed or the mapping
            // check failed.
            if (_indicizzaOK)
                return true;
            else
                return false;

        }

        /// <summary>
        /// Delegates to a new ClsBusConnessioni to read all connections with their details.
        /// Exceptions become the full exception text in MsgError.
        /// </summary>
        public bool CKIN_GetBUS_AllConnessioniDettagliate(out System.Data.DataTable dttBusConnessioni, out string MsgError)
        {
            MsgError = String.Empty;
            dttBusConnessioni = null;
            try
            {
                ClsBusConnessioni busCon = new ClsBusConnessioni();
                return busCon.CKIN_GetBUS_AllConnessioniDettagliate(out dttBusConnessioni, out MsgError);
            }
            catch (Exception e)
            {
                MsgError = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Finds the connection for CodDbBusiness, tests it, then reads the named check table. A
        /// missing connection and a failed test both report the same nonexistent-database error.
        /// </summary>
        public bool CKIN_GetBusTabCheck(string CodDbBusiness, string BusTabCheckName, out System.Data.DataTable dttBusTabCheck, ref string strMsgError)
        {
            bool Connesso = false;
            dttBusTabCheck = null;
            try
            {
                ClsBusConnessioni busCon = new ClsBusConnessioni();
                // The instance created above is replaced by the one read by primary key.
                busCon = ClsBusConnessioni.GetByPK(CodDbBusiness);
                if (busCon == null)
                {
                    strMsgError = clsErrori.GetErrorDescription(enumErrore.err_SDK_DatabaseInesistente);
                    return false;
                }

                if (!busCon.TestConnessione(out Connesso))
                {
                    strMsgError = clsErrori.GetErrorDescription(enumErrore.err_SDK_DatabaseInesistente);
                    return false;
                }
                if (!busCon.CKIN_GetBusTabCheck(BusTabCheckName, out dttBusTabCheck, ref strMsgError))
                {
                    dttBusTabCheck = null;
                    return false;
                }
                return true;
            }
            catch (Exception e)
            {
                strMsgError = e.ToString();
                return false;
            }
        }


        /// <summary>
        /// Resolves the archive firm linked to an external firm and builds a display name. dittaBed
        /// "D01" with description "Sede" yields "D01 (Sede)". Without a description only the code
        /// is returned.
        /// </summary>
        public bool CKIN_GetDittaBfByDittaBus(string codiceAzBus, string codiceDittaBus, out string nomeDittaBF, out string MsgError)
        {
            MsgError = String.Empty;
            string dittaBed = "";
            string descrBed = "";
            nomeDittaBF = "";
            try
            {
                ClsBusDitte busdit = ClsBusDitte.GetByDittaBusiness(codiceDittaBus, codiceAzBus);
                if (busdit != null)
                {
                    dittaBed = busdit.DittaBed;
                }
                ClsBusDitte.BUS_Ditte_Collection collBusDitte = ClsBusDitte.GetByPKAziendaBusiness(codiceAzBus);
                if (collBusDitte != null)
                {
                    // When several firms share the same DittaBed, the last one's description wins.
                    foreach (ClsBusDitte bd in collBusDitte)
                    {
                        if (bd.DittaBed == dittaBed)
                        {
                            descrBed = bd.DescrizioneDittaBed;
                        }
                    }
                }
                nomeDittaBF = dittaBed;
                if (descrBed != "")
                {
                    nomeDittaBF = dittaBed + " (" + descrBed + ")";
                }
                return true;
            }
            catch (Exception e)
            {
                MsgError = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Maps an external user code to the archive user. A lookup that returns nothing ends in
        /// the catch and becomes an error message.
        /// </summary>
        public bool CKIN_GetUtenteBfByUtenteBus(string UtenteBus, out string UtenteBF, out string MsgError)
        {
            MsgError = String.Empty;
            UtenteBF = "";
            try
            {
                ClsBusUtenti busUt = ClsBusUtenti.GetByUtenteBusiness(UtenteBus);
                UtenteBF = busUt.UtenteBed;
                return true;
            }
            catch (Exception e)
            {
                MsgError = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the base folder for indexed files from the parameter record and fails with a
        /// path-not-recognized error when the folder check fails.
        /// </summary>
        private bool GetCartellaBaseFileIndicizzati(out string path, out string sError)
        {
            path = string.Empty;
            sError = string.Empty;
            try
            {
                ClsParametri paramBusiness = ClsParametri.GetRecordParametri();
                path = paramBusiness.PathBaseFileIndicizzati;
                if (ClsGestoreFiles.EsistenzaCartella(path, true) == false)
                {
                    sError = clsErrori.GetErrorDescription(enumErrore.err_Immdis_PathNonRiconosciuto);
                    return false;
                }
                return true;
            }
            catch (Exception e)
            {
                path = string.Empty;
                sError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns -1 with true when no autoinvoice attachment category is configured. false is
        /// returned only on an exception.
        /// </summary>
        public bool SDK_GetCategoriaAllegatiAutofatture(out int idCategoria)
        {
            idCategoria = -1;

            try
            {
                ClsParametri paramBusiness = ClsParametri.GetRecordParametri();
                if (paramBusiness.idCategoriaAllegatiAutofatture != null)
                {
                    idCategoria = (int)paramBusiness.idCategoriaAllegatiAutofatture;
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Reads the generic barcode archiving category and its name. An unset parameter gives -1,
        /// an empty name and true. A configured 0 returns false, although the id and the looked-up
        /// name are already set.
        /// </summary>
        public bool GetCategoriaGenericaBarcode(out int idCategoria, out string descCategoria, out string sError)
        {
            idCategoria = -1;
            descCategoria = string.Empty;
            sError = string.Empty;
            try
            {
                ClsParametriBarcode paramBusinessBarcode = ClsParametriBarcode.GetRecordParametri();
                if (paramBusinessBarcode.CodCategoriaArchiviazioneBarcodeGenerici != null)
                {                    
                    idCategoria = (int)paramBusinessBarcode.CodCategoriaArchiviazioneBarcodeGenerici;
                    descCategoria = ClsCategoria.TrovaNomeCategoria(idCategoria);

                    if (idCategoria == 0)
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                sError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Uses the reindexed-files folder of the user linked to the external login. An unknown
        /// user leaves the path empty, and the existence check then decides the result.
        /// </summary>
        private bool GetCartellaBaseFileReIndicizzati(string login, out string path, out string sError)
        {
            path = string.Empty;
            sError = string.Empty;
            try
            {
                ClsUtenti utenti = ClsUtenti.GetUtenteByUtenteBusiness(login);
                if (utenti != null)
                {
                    path = utenti.CartellaReindicizzati;
                }
                if (ClsGestoreFiles.EsistenzaCartella(path, false) == false)
                {
                    sError = clsErrori.GetErrorDescription(enumErrore.err_SDK_CartellaReindNonEsistente);
                    return false;
                }
                return true;
            }
            catch (Exception e)
            {
                path = string.Empty;
                sError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds a copy with a new entry list and a new field dictionary per entry, so edits to
        /// the copy's values do not touch the caller's entries. Unlike SetBusSalvataggio, it does
        /// not carry DataRowMappatura, ListCampiCategoriaValore or lstCategorieRicerca.
        /// </summary>
        private static ClsInfoBus SetBusSalvataggioClone(ClsBusSalvataggio busSalvataggioSDK)
        {

            ClsInfoBus BusSalvataggiOut = new ClsInfoBus();
            BusSalvataggiOut.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

            foreach (ClsInfoSalvataggio inf in busSalvataggioSDK.ListaInfoSalvataggio)
            {

                ClsInfoSalvataggio _inf = new ClsInfoSalvataggio();
                _inf.bPrincipale = inf.bPrincipale;
                _inf.ID = inf.ID;
                _inf.TabellaGestionale = inf.TabellaGestionale;
                _inf.ListCampiValore = new Dictionary<string, string>();
                foreach (KeyValuePair<string, string> kvp in inf.ListCampiValore)
                {
                    _inf.ListCampiValore.Add(kvp.Key, kvp.Value);
                }

                BusSalvataggiOut.ListaInfoSalvataggio.Add(_inf);
            }

            BusSalvataggiOut.AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua;
            BusSalvataggiOut.AziendaBus = busSalvataggioSDK.AziendaBus;
            BusSalvataggiOut.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
            BusSalvataggiOut.DittaBUS = busSalvataggioSDK.DittaBUS;
            BusSalvataggiOut.Provenienza = busSalvataggioSDK.Provenienza;
            BusSalvataggiOut.Registro = busSalvataggioSDK.Registro;
            BusSalvataggiOut.Serie = busSalvataggioSDK.Serie;
            BusSalvataggiOut.Tipo = busSalvataggioSDK.Tipo;
            BusSalvataggiOut.TipoOggetto = busSalvataggioSDK.TipoOggetto;
            BusSalvataggiOut.UtenteBUS = busSalvataggioSDK.UtenteBUS;

            return BusSalvataggiOut;
        }


        /// <summary>
        /// Copies the descriptor's properties into a new ClsInfoBus. The lists, the mapping row and
        /// the search categories are the caller's own objects, not copies, so changes made to their
        /// contents through the result also appear in busSalvataggioSDK.
        /// </summary>
        public static ClsInfoBus SetBusSalvataggio(ClsBusSalvataggio busSalvataggioSDK)
        {

            ClsInfoBus BusSalvataggiOut = new ClsInfoBus() { 
                ListaInfoSalvataggio = busSalvataggioSDK.ListaInfoSalvataggio, 
                DataRowMappatura = busSalvataggioSDK.DataRowMappatura, 
            AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua, 
            AziendaBus = busSalvataggioSDK.AziendaBus, 
            CodiceOggetto = busSalvataggioSDK.CodiceOggetto, 
            DittaBUS = busSalvataggioSDK.DittaBUS, 
            Provenienza = busSalvataggioSDK.Provenienza, 
            Registro = busSalvataggioSDK.Registro, 
            Serie = busSalvataggioSDK.Serie, 
            Tipo = busSalvataggioSDK.Tipo, 
            TipoOggetto = busSalvataggioSDK.TipoOggetto, 
            UtenteBUS = busSalvataggioSDK.UtenteBUS, 
            ListCampiCategoriaValore = busSalvataggioSDK.ListCampiCategoriaValore, 
            lstCategorieRicerca = busSalvataggioSDK.lstCategorieRicerca};


            return BusSalvataggiOut;
        }
        /// <summary>
        /// Translates an external firm and operator into archive firm and user codes. Each missing
        /// mapping stops with its own error. dittaBf may already be set when the user lookup then
        /// fails.
        /// </summary>
        public bool SDK_GetLoginBF(string dittaBus, string aziendaBus, string operatoreBus, out string dittaBf, out string utenteBf, ref string strErrori)
        {
            dittaBf = null;
            utenteBf = null;

            try
            {
                var bus = ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus);
                if (bus == null)
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.err_SDK_DittaBusinessInesistente, aziendaBus, dittaBus);
                    return false;
                }
                dittaBf = bus.DittaBed;

                var ub = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
                if (ub == null)
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.err_PrenotaXML_CodUtenteInesistent, operatoreBus);
                    return false;
                }
                utenteBf = ub.UtenteBed;
                return true;
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }
        }
        #endregion
        #region Login
        /// <summary>
        /// Shortest login overload: bymoduli defaults to true.
        /// </summary>
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness)
        {
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness, true);
        }

        /// <summary>
        /// Passes bymoduli through and false for the last flag of the full overload.
        /// </summary>
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness, bool bymoduli)
        {
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness, bymoduli, false);
        }
        #endregion
    }
}
