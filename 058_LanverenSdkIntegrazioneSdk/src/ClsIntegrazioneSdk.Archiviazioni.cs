/*
 * Exposes SDK entry points that search, update, archive and remap documents from ClsBusSalvataggio
 * payloads. Most of them log in with the payload's UtenteBUS, AziendaBus and DittaBUS, convert the
 * payload with SetBusSalvataggio, and validate it with ControllaMappatura or IndicizzazioneBase.
 * They then locate ClsDocumento instances through GetRicercaDocumenti or GetDocumentoById, apply
 * attributes and persist them with SalvaDocumento or BusSalvataggio.salva. SDKAggiornaDati and the
 * full SDKIndicizzazioneAutomatica switch the shared ClsException.TipoMessaggio to modAllierta and
 * clear the shared error list, restoring the previous type on most return paths. Search results go
 * to a shared visualizer form held in frmVisualizzatoreIntBusiness, whose mode is tracked in
 * sTipoVisualizzatoreIntBusiness.
 */
using System.Collections.Generic;

using System;
using System.Data;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

using System.Linq;
using TelerikWinFormGriglie;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region METODI PUBBLICI

        /// <summary>
        /// Builds one merged result set for all payloads and shows it in the visualizer. It returns
        /// true only if every payload passes the mapping check and at least one document is found.
        /// With an empty list, or when no document is found, MsgError gets ERR2457. If login fails
        /// it returns false and MsgError stays empty.
        /// </summary>
        public bool SDKRicerca(List<ClsBusSalvataggio> ListBusSalvataggio, out string MsgError)
        {
            // Reassigned for each payload, so after the loop it holds the outcome of the last
            // ControllaMappatura call that ran.
            bool esito = false;
            MsgError = string.Empty;
            try
            {
                if (ListBusSalvataggio.Count > 0)
                {
                    // Only the first payload's user, company and ditta are used to log in; later
                    // payloads are processed under that same session whatever their own
                    // credentials are.
                    ClsBusSalvataggio BusSalvataggio = ListBusSalvataggio[0];
                    string user = BusSalvataggio.UtenteBUS;
                    string ditta = BusSalvataggio.DittaBUS;

                    if (Login(user, BusSalvataggio.AziendaBus, ditta))
                    {
                        // Accumulates found documents across all payloads, keyed by category id,
                        // with each value the list of document ids in that category.
                        Dictionary<int, List<int>> dicCategorieMod = new Dictionary<int, List<int>>();
                        foreach (ClsBusSalvataggio busSalvataggioSDK in ListBusSalvataggio)
                        {
                            // A fresh document is created and disposed for every payload, so no
                            // state carries over from one payload's search to the next.
                            using (ClsDocumento doc = new ClsDocumento(this))
                            {
                                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                                doc.BusSalvataggio = busSalvataggio;
                                esito = doc.ControllaMappatura(doc.BusSalvataggio, false, out MsgError);
                                if (esito)
                                {
                                    // Serie and Registro as they stand on doc.BusSalvataggio after
                                    // the mapping check are copied onto the local object, which is
                                    // then set back on the document before the search runs.
                                    busSalvataggio.Serie = doc.BusSalvataggio.Serie;
                                    busSalvataggio.Registro = doc.BusSalvataggio.Registro;
                                    doc.BusSalvataggio = busSalvataggio;
                                    //Metodo che mi carica in un dictionary le categorie e i campi valore del corpo interessati
                                    //Richiamo il metodo per ricevere i documenti
                                    Dictionary<int, List<int>> dicMod = doc.BusSalvataggio.GetRicercaDocumenti(true);
                                    List<int> doc_ver = new List<int>();
                                    foreach (KeyValuePair<int, List<int>> kvp in dicMod)
                                    {
                                        // Merges this payload's results into the accumulator
                                        // without duplicate ids. Example: accumulator {5:[10,11]}
                                        // and dicMod {5:[11,12], 7:[3]} give {5:[10,11,12],
                                        // 7:[3]}.
                                        if (dicCategorieMod.ContainsKey(kvp.Key))
                                        {
                                            doc_ver = dicCategorieMod[kvp.Key];

                                            foreach (int valore in kvp.Value)
                                            {
                                                // Linear scan of the category's list, so each id is
                                                // added at most once per category.
                                                if (!doc_ver.Exists(x => x == valore))
                                                {
                                                    doc_ver.Add(valore);
                                                }
                                            }
                                        }
                                        else
                                        {
                                            // The list instance from dicMod is stored as is, so
                                            // later merges for the same category append to that
                                            // same list.
                                            dicCategorieMod.Add(kvp.Key, kvp.Value);
                                        }
                                    }
                                }
                                else
                                {

                                    // Stops at the first payload whose mapping check fails; esito
                                    // stays false, so the result test below fails and no
                                    // visualizer is shown.
                                    break;
                                }
                            }
                        }

                        // Both conditions are needed: a mapping failure on a later payload makes
                        // the method fail even if earlier payloads already found documents.
                        if (dicCategorieMod.Count > 0 && esito)
                        {
                            //visualizzo i documenti trovati motrandoli in visualizzatore
                            if (sTipoVisualizzatoreIntBusiness != "R" && frmVisualizzatoreIntBusiness != null)
                            {
                                //visualizzatore aperto di tipo Duplicazione non lo utilizzo
                                frmVisualizzatoreIntBusiness.Close();
                                // A visualizer open in any mode other than "R" is closed and
                                // dropped, so the block below creates a new search-mode one.
                                frmVisualizzatoreIntBusiness = null;
                            }
                            // Creates a new search-mode visualizer only when none is open. An
                            // existing "R" visualizer is reused instead and simply receives the
                            // new result set.
                            if (frmVisualizzatoreIntBusiness == null)
                            {
                                sTipoVisualizzatoreIntBusiness = "R";
                                // The "R" mode is recorded before the form is built, so the next
                                // call recognises this form as reusable.
                                frmVisualizzatoreIntBusiness = new frm_Visualizzatore(dicCategorieMod, true);
                                frmVisualizzatoreIntBusiness.CC_Elimina = SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                                frmVisualizzatoreIntBusiness.CC_PK_NomeForm = ClsSecurity.cc_PK_NomeForm;
                                frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                                frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                                frmVisualizzatoreIntBusiness.bCallByDuplica = false;
                                // The close handler is attached so the class can react when the
                                // user closes this shared form.
                                frmVisualizzatoreIntBusiness.currentFormClose += new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                                frmVisualizzatoreIntBusiness.Show();
                            }
                            else
                            {
                                frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreRicerca(dicCategorieMod, true, true);
                            }
                            frmVisualizzatoreIntBusiness.Focus();
                            frmVisualizzatoreIntBusiness.Refresh();
                            // Pumps pending window messages so the shown or refreshed form paints
                            // before control returns to the SDK caller.
                            System.Windows.Forms.Application.DoEvents();
                           
                            return true;
                        }
                        else
                        {
                            // Also reached when a mapping check failed, so ERR2457 replaces the
                            // message ControllaMappatura wrote into MsgError.
                            MsgError = clsErrori.GetErrorDescription(enumErrore.ERR2457);
                        }
                    }
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ERR2457);
                }

            }
            catch (Exception ex)
            {
                // Any exception ends the search with its message, and execution falls through to
                // the final return false.
                MsgError = ex.Message;
            }
            return false;
        }



        /// <summary>
        /// Plain update of saved data: delegates with bAggiornaMappatura false, so documents are
        /// saved through BusSalvataggio.salva and not remapped.
        /// </summary>
        public bool SDKAggiornaDati(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            return SDKAggiornaDati(busSalvataggioSDK, false, out MsgError);
        }

        /// <summary>
        /// Updates every active-version document found for the payload, replacing each one's
        /// BusSalvataggio with the SDK data. The first failing save returns false. Login failure
        /// returns false with MsgError empty, and a failed mapping check returns false with
        /// ControllaMappatura's message.
        /// </summary>
        public bool SDKAggiornaDati(ClsBusSalvataggio busSalvataggioSDK, bool bAggiornaMappatura, out string MsgError)
        {
            //per SDK forziamo la visualizzazione dei messaggi 1 modale piccola
            ClsStrutture.enumMessaggeType TipoMessaggioOld = ClsException.TipoMessaggio;
            // Per the existing comment, forces the small modal message style for the SDK; the
            // previous style is kept in TipoMessaggioOld and restored on the return paths below.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.modAllierta;
            // Clears the shared error list so it holds only messages raised during this call.
            ClsException.AzzeraListaMessaggiErrore();

            bool esito = true;
            MsgError = string.Empty;
            string user = busSalvataggioSDK.UtenteBUS;
            string ditta = busSalvataggioSDK.DittaBUS;
            ClsDocumento doc = new ClsDocumento(this);

            if (Login(user, busSalvataggioSDK.AziendaBus, ditta))
            {
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                ClsInfoBus busSalvataggioUpdate = busSalvataggio;
                doc.BusSalvataggio = busSalvataggio;
                //Richiamo il metodo per aggiornare i documenti                
                esito = doc.ControllaMappatura(doc.BusSalvataggio, false, false, out MsgError);
                if (esito)
                {
                    busSalvataggio.Serie = doc.BusSalvataggio.Serie;
                    busSalvataggio.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = busSalvataggio;

                    //Metodo che mi carica in un dictionary le categorie e i campi valore del corpo interessati
                    //Richiamo il metodo per ricevere i documenti

                    //carico solo la versione attiva
                    doc.BusSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(busSalvataggio.ListaInfoSalvataggio);
                    // The search runs after ListaInfoSalvataggio has been rebuilt by
                    // InserisciCampiDaPrincipale, so it uses the fields from the principal entry.
                    Dictionary<int, List<int>> dicMod = doc.BusSalvataggio.GetRicercaDocumenti(true);
                    //versione attiva aggiorna
                    Dictionary<int, List<int>> dicModOnlyAttive = ClsDocumento.GetVersioneAttiva(dicMod);
                    // Only the results kept by GetVersioneAttiva are updated, so other versions
                    // found by the search are left unchanged.
                    foreach (KeyValuePair<int, List<int>> kvp in dicModOnlyAttive)
                    {
                        //loop array valori per documenti aperti
                        foreach (int iddoc in kvp.Value)
                        {
                            ClsInfoBus busSdkAggiorna = busSalvataggioUpdate;

                            // Loads each found document by category and id; a null result is
                            // skipped silently.
                            ClsDocumento docVersioneSelezionata = ClsDocumento.GetDocumentoById(kvp.Key, iddoc, false);
                            if (docVersioneSelezionata != null)
                            {
                                //imposto query_ da sdk
                                busSdkAggiorna.Provenienza = docVersioneSelezionata.BusSalvataggio.Provenienza;

                                docVersioneSelezionata.BusSalvataggio = busSdkAggiorna;
                                // Asks the save to keep the original file of each updated
                                // document.
                                docVersioneSelezionata.MantieniFileOriginale = true;
                                // metodo che utilizza i dati del documento per effettuare il salvataggio dei dati utilizzato in caso di aggiornamento attributi
                                if (bAggiornaMappatura)
                                {
                                    // In mapping mode, TipoOggetto, Serie and Registro come from
                                    // the raw SDK payload rather than from the values the mapping
                                    // check produced.
                                    docVersioneSelezionata.BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                                    docVersioneSelezionata.BusSalvataggio.Serie = busSalvataggioSDK.Serie;
                                    docVersioneSelezionata.BusSalvataggio.Registro = busSalvataggioSDK.Registro;

                                    //aggornamento attributi da mappatura
                                    docVersioneSelezionata.AggiornaAtributiDaMappatura(out MsgError);

                                    // A failed save restores the message state and returns false;
                                    // documents handled earlier in the loop are not revisited.
                                    if (!docVersioneSelezionata.SalvaDocumento())
                                    {
                                        ResetMessaggio(TipoMessaggioOld);
                                        return false;

                                    }
                                }
                                else
                                {
                                    //salvataggio informazioni del documento
                                    if (docVersioneSelezionata.BusSalvataggio.salva(docVersioneSelezionata.IdDocumento.Value, docVersioneSelezionata.IdCategoria.Value, out MsgError))
                                    {

                                    }
                                    else
                                    {
                                        ResetMessaggio(TipoMessaggioOld);
                                        return false;

                                    }
                                }
                            }
                        }
                    }
                    //Svuoto il contenuto delle informazioni
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = TipoMessaggioOld;
                    return true;
                }
                else
                {
                    //Svuoto il contenuto delle informazioni
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = TipoMessaggioOld;
                    return false;
                }
            }
            else
            {
                //Svuoto il contenuto delle informazioni
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = TipoMessaggioOld;
                // Login failure does not return here; it falls through to the shared cleanup
                // below, which runs again and returns false.
                esito = false;
            }
            //Svuoto il contenuto delle informazioni
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = TipoMessaggioOld;
            return esito;
        }

        /// <summary>
        /// Clears the shared error list and restores the saved message style; the early returns
        /// inside the update loop call it.
        /// </summary>
        private static void ResetMessaggio(ClsStrutture.enumMessaggeType TipoMessaggioOld)
        {
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = TipoMessaggioOld;
        }

        /// <summary>
        /// Metodo utilizzato per archiviare un file come nuovo documento in una categoria
        /// </summary>
        public bool SDKArchiviaDocumentoInCategoria(int codCagoria, Dictionary<string, object> elencoAtributi, string PathFile, bool MantieniFile, out int idDoc, out string MsgError)
        {
            // Archives a file as a new document without logging in; idDoc stays -1 unless the save
            // succeeds. A failed save returns false with MsgError empty, and an exception returns
            // false with its message.
            idDoc = -1;
            MsgError = string.Empty;
            try
            {
                // Document id 0 is used, as in SDKIndicizzazioneAutomatica, to get an empty
                // document for the given category; a null result throws and is reported through
                // the catch.
                ClsDocumento doc = ClsDocumento.GetDocumentoById(codCagoria, 0, false);
                doc.MantieniFileOriginale = MantieniFile;
                // Each attribute is matched by exact, case-sensitive name against the category
                // fields. Unknown names are ignored, and a null value throws on ToString. Example:
                // {"Numero": 42} sets the field named Numero to "42".
                foreach (var attributo in elencoAtributi)
                {
                    for (int i = 0; i < doc.ValoriCorpo.Count; i++)
                    {
                        if (attributo.Key == doc.ValoriCorpo[i].CorpoCat.Nome)
                        {
                            doc.ValoriCorpo[i].Valore = attributo.Value.ToString();
                        }
                    }
                }
                // The file content is loaded before the path and name are set, and all three
                // happen before the save.
                doc.LoadStreamFromfile(PathFile, false);
                doc.PathCompletoFile = PathFile;
                doc.PathCompletoFileDowload = PathFile;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                doc.SetNomeFile(nomeFile);
                if (!doc.SalvaDocumento())
                {
                    return false;
                }
                // IdDocumento is read only after a successful save, which is expected to assign
                // it.
                idDoc = doc.IdDocumento.Value;
                return true;

            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }

        }

        #region ARCHIVIAZIONI


        /// <summary>
        /// Defaults bAppend to false, so the stored document's save data is replaced instead of
        /// extended.
        /// </summary>
        public bool SDKArchiviazioneDifferita(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, int codDocumento, out string MsgError)
        {
            return SDKArchiviazioneDifferita(busSalvataggioSDK, CodCategoria, codDocumento, false, out MsgError);
        }

        /// <summary>
        /// Defaults bAggiornaAttributiObbligatoria to true, so a failed attribute remap aborts the
        /// archiving.
        /// </summary>
        public bool SDKArchiviazioneDifferita(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, int codDocumento, bool bAppend, out string MsgError)
        {
            return SDKArchiviazioneDifferita(busSalvataggioSDK, CodCategoria, codDocumento, bAppend, true, out MsgError);
        }


        /// <summary>
        /// Completes a previously created document (by category and id) with indexed SDK data,
        /// remaps its attributes and saves it. There is no try/catch, so exceptions reach the
        /// caller. IndicizzazioneBase failure returns false with its MsgError; later failures
        /// return false without adding to MsgError.
        /// </summary>
        public bool SDKArchiviazioneDifferita(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, int codDocumento, bool bAppend, bool bAggiornaAttributiObbligatoria, out string MsgError)
        {
            // This instance is replaced by the document that IndicizzazioneBase returns through
            // its out parameter.
            ClsDocumento doc = new ClsDocumento(this);
            //Indicizzazione Base per completamento informazioni BusSalvataggio
            if (IndicizzazioneBase(busSalvataggioSDK, out doc, out MsgError))
            {
                string Statement = string.Empty;

                ClsDocumento docArchiviaDifferita = ClsDocumento.GetDocumentoById(CodCategoria, codDocumento, false);
                // Append mode needs the stored document to already have save entries. Only the
                // last SDK entry is appended, and an empty SDK list makes the index -1 and throws.
                if (bAppend && docArchiviaDifferita.BusSalvataggio.ListaInfoSalvataggio.Count > 0)
                {
                    //aggiungo a lista info del vecchio documento la nuova versione aggiornata
                    docArchiviaDifferita.BusSalvataggio.ListaInfoSalvataggio.Add(busSalvataggioSDK.ListaInfoSalvataggio[busSalvataggioSDK.ListaInfoSalvataggio.Count - 1]);
                    // In append mode only these identifying fields are copied from the payload;
                    // the rest of the stored BusSalvataggio is kept.
                    docArchiviaDifferita.BusSalvataggio.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
                    docArchiviaDifferita.BusSalvataggio.DittaBUS = busSalvataggioSDK.DittaBUS;
                    docArchiviaDifferita.BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                    docArchiviaDifferita.BusSalvataggio.UtenteBUS = busSalvataggioSDK.UtenteBUS;
                    docArchiviaDifferita.BusSalvataggio.Registro = busSalvataggioSDK.Registro;
                }
                else
                {
                    // Without append, or when the stored document has no entries, its whole
                    // BusSalvataggio is replaced by the indexed one.
                    docArchiviaDifferita.BusSalvataggio = doc.BusSalvataggio;
                }
                // The remap runs in every case, but its failure stops the save only when
                // bAggiornaAttributiObbligatoria is true; the output text goes to Statement, not
                // MsgError.
                if (!docArchiviaDifferita.AggiornaAtributiDaMappatura(out Statement) && bAggiornaAttributiObbligatoria)
                {
                    //aggiornaAttributiMappatura non va a buon fine
                    return false;
                }
                //Salvataggio del documento
                if (!docArchiviaDifferita.SalvaDocumento())
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            // Reached only when IndicizzazioneBase fails.
            return false;
        }

        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, out string MsgError)
        {
            // Category 0 lets the full overload choose the target category itself.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, 0, out MsgError);
        }

        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, out string MsgError)
        {
            int idDocumentoRet = -1;
            // The id of the created document is discarded by this overload.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, out idDocumentoRet, out MsgError);
        }

        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, out int idDocumentoRet, out string MsgError)
        {
            // Defaults bEseguiAggiornaAttributiFeXml to false, so no attributes are read from the
            // file content.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, false, out idDocumentoRet, out MsgError);

        }

        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, bool bEseguiAggiornaAttributiFeXml, out int idDocumentoRet, out string MsgError)
        {
            // Defaults bMantieniFile to false for the saved document.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, bEseguiAggiornaAttributiFeXml, false, out idDocumentoRet, out MsgError);
        }
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, bool bEseguiAggiornaAttributiFeXml, bool bMantieniFile, out int idDocumentoRet, out string MsgError)
        {
            string DittaBF = "";
            // Calls the full overload and discards the DittaBF output.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, bEseguiAggiornaAttributiFeXml, bMantieniFile, out idDocumentoRet,out DittaBF, out MsgError);
        }
        /// <summary>
        /// Archives a file as a new document. It indexes the payload, picks a target category among
        /// those with a mapping, can read attributes from the file, remaps, saves, and may add the
        /// new document to an automatic folder. On success it returns the new id and the current
        /// ditta.
        /// </summary>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, bool bEseguiAggiornaAttributiFeXml, bool bMantieniFile, out int idDocumentoRet, out string DittaBF,out string MsgError)
        {
            idDocumentoRet = -1;
            DittaBF = "";
            try
            {
                ClsDocumento doc = new ClsDocumento(this);
                //Indicizzazione Automatica con controllo di licenza
                if (IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out doc, out MsgError))
                {
                    string Statement = string.Empty;
                    string DittaArchiviazione = string.Empty;
                    bool escludiLegàme = false;
                    bool prevedi_FEXtoPA = false;

                    // Payloads from WebClientPerAttoRepository set escludiLegàme; payloads from
                    // TabYouFatture set prevedi_FEXtoPA. Both flags only change which categories
                    // GetCategorieArchiviazione returns.
                    if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.WebClientPerAttoRepository)
                        escludiLegàme = true;

                    if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.TabYouFatture)
                        prevedi_FEXtoPA = true;

                    List<int> ListaIDCategorieConMappatura = doc.BusSalvataggio.GetCategorieArchiviazione(out Statement, out DittaArchiviazione, escludiLegàme, prevedi_FEXtoPA, false, bArchiviazioneMassiva);
                    // No candidate category means no document is created, and the method returns
                    // false at the end of the try.
                    if (ListaIDCategorieConMappatura.Count > 0)
                    {
                        string Statement2 = string.Empty;
                        ClsDocumento docArchiviaAutomatica = null;

                        //carico i dati del documento
                        if (codiceCategoria == 0)
                        {
                            // With no category requested, the first candidate is the default. With
                            // several candidates, the first one on which the current ditta has
                            // write rights wins. Example: [12,15,20] where only 15 is writable
                            // gives 15; with none writable it stays 12.
                            int idCatSelezionata = ListaIDCategorieConMappatura[0];

                            if (ListaIDCategorieConMappatura.Count > 1)
                            {
                                //esistono più mapping da individuare
                                //verifico se esiste un mapping in cui ho il diritto di scrittura
                                var Campi_ValoriDiritti = new ClsDirittiDitta();
                                foreach (int codiceCatMappa in ListaIDCategorieConMappatura)
                                {
                                    ClsDirittiDitta dirittiDitta = Campi_ValoriDiritti.GetByPK(ClsFramework.CodiceDitta, codiceCatMappa, "C");
                                    if (dirittiDitta != null && dirittiDitta.Scrittura == true)
                                    {
                                        //scelgo la mappatura alternativa perché ho il diritto di scrittura
                                        idCatSelezionata = codiceCatMappa;
                                        break;
                                    }
                                }
                            }
                            docArchiviaAutomatica = ClsDocumento.GetDocumentoById(idCatSelezionata, 0, false);
                        }
                        else
                        {
                            // A requested category must be among the mapped candidates, otherwise
                            // the call fails with ERR139 naming that category.
                            if (ListaIDCategorieConMappatura.Contains(codiceCategoria))
                            {
                                //carico il documento con la categoria selezionata dall'utente
                                docArchiviaAutomatica = ClsDocumento.GetDocumentoById(codiceCategoria, 0, false);
                            }
                            else
                            {
                                MsgError = clsErrori.GetErrorDescription(enumErrore.ERR139, ClsCategoria.TrovaNomeCategoria(codiceCategoria));
                                return false;
                            }

                        }
                        if (bEseguiAggiornaAttributiFeXml)
                        {

                            #region aggiorna attributi mapping _fexml
                            //Decodifico l'informazione di firma
                            string messageError = null;
                            string outFilePath = null;
                            bool tempFile = false;
                            bool filedecodificaFirmato = false;

                            //decodifico il file firamto
                            if (SDK_EstraiFileOriginarioDaFileFirmato(PathFile, ref outFilePath, ref messageError))
                            {
                                if (!string.IsNullOrEmpty(outFilePath))
                                {
                                    filedecodificaFirmato = true;
                                }
                                else
                                {
                                    outFilePath = PathFile;
                                }
                            }
                            else
                            {
                                MsgError = MsgError + messageError;
                                outFilePath = PathFile;
                            }
                            DateTime dtAggiorna = new DateTime();
                            string Est_EstraiFileOriginaleDaFileFirmatoDigitalmente = null;
                            string Est_CodiceFiscaleRappresentanteStabile = null;
                            string Est_CodiceFiscaleCessionarioCommittente = null;
                            string Est_CodiceFiscaleTrasmittente = null;
                            string CodificaAtt = null;
                            // Fills the new document's fields from the file content before the
                            // indexed BusSalvataggio is attached and the mapping is applied.
                            docArchiviaAutomatica.ValorizzaAttributiFEdaFile("", outFilePath, false, ref dtAggiorna, ref Est_EstraiFileOriginaleDaFileFirmatoDigitalmente, ref Est_CodiceFiscaleRappresentanteStabile,
                               ref Est_CodiceFiscaleCessionarioCommittente, ref Est_CodiceFiscaleTrasmittente, ref CodificaAtt, ref messageError);
                            // Only the decoded copy is deleted, never the file passed by the
                            // caller.
                            if (filedecodificaFirmato && ClsGestoreFiles.EsistenzaFile(outFilePath, tempFile))
                            {
                                ClsGestoreFiles.DeleteFile(outFilePath, tempFile);
                            }

                            #endregion
                        }
                        // The indexed save data is attached before the remap, which needs it;
                        // remap failure returns false with its text in Statement2, not MsgError.
                        docArchiviaAutomatica.BusSalvataggio = doc.BusSalvataggio;
                        if (!docArchiviaAutomatica.AggiornaAtributiDaMappatura(out Statement2))
                        {
                            //aggiornaAttributiMappatura non va a buon fine
                            return false;
                        }
                        //set filepath to document
                        docArchiviaAutomatica.LoadStreamFromfile(PathFile, false);
                        docArchiviaAutomatica.PathCompletoFile = PathFile;
                        docArchiviaAutomatica.PathCompletoFileDowload = PathFile;
                        docArchiviaAutomatica.SetNomeFile(ClsGestoreFiles.GetNomeFilesFromPath(PathFile));
                        // The stream, paths, name and keep-file flag are all set before the save
                        // reads them.
                        docArchiviaAutomatica.MantieniFileOriginale = bMantieniFile;

                        // For these three object codes the Modo_Formazione_BF field is set to "B",
                        // which per the existing comment marks documents coming from the BUSINESS
                        // procedure. If the category lacks that field, Find returns null and the
                        // exception ends in the catch.
                        if (docArchiviaAutomatica.BusSalvataggio.CodiceOggetto == "FATT_ELETTR_PASS" ||
                            docArchiviaAutomatica.BusSalvataggio.CodiceOggetto == "FEPA_ALLEGATI" ||
                            docArchiviaAutomatica.BusSalvataggio.CodiceOggetto == "FE_PASSIVE_BUS")
                        {
                            //set info archvio Modo_Formazione_BF = B
                            //Modo_Formazione_BF = B indica che il documento procede dalla procedura BUSINESS
                            docArchiviaAutomatica.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF")).Valore = "B";
                        }

                        //salvataggio informazioni del documento
                        ClsStrutture.enumMessaggeType TipoMessaggioOld = ClsException.TipoMessaggio;
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.modAllierta;
                        ClsException.AzzeraListaMessaggiErrore();

                        if (!docArchiviaAutomatica.SalvaDocumento())
                        {
                            //ERRORE nella creazione del documento
                            List<ClsErrore> listMsgError = ClsException.GetListaMessaggiErrore();
                            if (listMsgError != null)
                            {
                                //sommare in messageError
                                foreach (ClsErrore errore in listMsgError)
                                {
                                    MsgError = MsgError + errore.Descrizione + System.Environment.NewLine;
                                }
                            }
                            //Svuoto il contenuto delle informazioni
                            ClsException.AzzeraListaMessaggiErrore();
                            ClsException.TipoMessaggio = TipoMessaggioOld;

                            return false;
                        }
                        //Ritorno l'ID del documento appena creato
                        idDocumentoRet = docArchiviaAutomatica.IdDocumento.Value;
                        DittaBF = ClsFramework.CodiceDitta;

                        #region gestione della creazione del fascicolo automatico associato alla categoria
                        // la gestione riguarda solo gli oggetti SDK
                        if (codiceCategoria == 0)
                        {
                            ClsInfoBus busSalvataggioClone = SetBusSalvataggioClone(busSalvataggioSDK);
                            bool flg_EseguiCreaLegameSeNelFascHoEsclusoCategoria = false;
                            int wmp_CodiceFascAuto = -1;
                            string wmp_Statement = "";
                            string wmp_ditta = "";
                            //verifico se la categoria da archiviare è contempla alla creazione automatica del fascicolo
                            if (busSalvataggioClone.CheckFascicoloAutomaticoAssociato(out wmp_CodiceFascAuto, out wmp_Statement, out flg_EseguiCreaLegameSeNelFascHoEsclusoCategoria, out wmp_ditta))
                            {
                                //carico i dati
                                Dictionary<string, string> dicCmpValueIndex = null;
                                // Uses the field values of the first principal save entry; if
                                // there is none, or the list is null, null is passed to the folder
                                // check.
                                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                                {
                                    foreach (ClsInfoSalvataggio infoSalva in busSalvataggioSDK.ListaInfoSalvataggio)
                                    {
                                        if (infoSalva.bPrincipale)
                                        {
                                            dicCmpValueIndex = infoSalva.ListCampiValore;
                                            break;
                                        }
                                    }
                                }
                                int codFascAuto_x_Categoria = 0;
                                string MsgError_x_Fascicolo_Auto;
                                string cod_NameMethod_UpdateDynExt;
                                bool flg_AggiornaDynExtCorpoLegame;

                                //Eseguo il controllo oggetto - categoria
                                if (ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto,
                                    busSalvataggioSDK.Serie, busSalvataggioSDK.Registro, dicCmpValueIndex, out codFascAuto_x_Categoria, out MsgError_x_Fascicolo_Auto, out cod_NameMethod_UpdateDynExt, out flg_AggiornaDynExtCorpoLegame)
                                    && !flg_EseguiCreaLegameSeNelFascHoEsclusoCategoria)
                                {
                                    List<int> listCategorieFolder = new List<int>();
                                    // A positive per-category folder code that exists and is not
                                    // blocked supplies its category codes; otherwise an empty list
                                    // is passed on.
                                    if(codFascAuto_x_Categoria > 0)
                                    {
                                        clsWF_MTesta mtestaFolder = clsWF_MTesta.GetByPk(codFascAuto_x_Categoria);
                                        if(mtestaFolder != null && !mtestaFolder.flgBloccoFascCat)
                                        {
                                            clsWF_MTesta_Categorie_Collection listCatFolder = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(codFascAuto_x_Categoria);
                                            if(listCatFolder != null)
                                            {
                                                listCategorieFolder = listCatFolder.Select(x => x.CodiceTp).ToList();
                                            }
                                        }
                                    }

                                    //archiviazione fascicolo automatica associata alla categoria
                                    Dictionary<int, List<int>> dicWFCategorieModel = new Dictionary<int, List<int>>();
                                    // Builds a single-entry map {new document's category: [new
                                    // document id]} for inserting into the folder
                                    // wmp_CodiceFascAuto.
                                    List<int> iddocs = new List<int>();
                                    iddocs.Add(docArchiviaAutomatica.IdDocumento.Value);
                                    dicWFCategorieModel.Add(docArchiviaAutomatica.IdCategoria.Value, iddocs);
                                    // An exception thrown here is caught below and makes the
                                    // method return false, even though the document is already
                                    // saved and idDocumentoRet is set.
                                    InsertIntoCorpoFascicolo(wmp_CodiceFascAuto, dicWFCategorieModel, listCategorieFolder);
                                }
                                
                            }
                        }
                        
                        #endregion

                        // Success path: clears the queued messages and restores the caller's
                        // message style.
                        ClsException.AzzeraListaMessaggiErrore();
                        ClsException.TipoMessaggio = TipoMessaggioOld;
                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                // Prefers the full ToString of the inner exception, stack trace included, over the
                // outer exception's message.
                MsgError = ex.InnerException != null ? ex.InnerException.ToString() : ex.Message;
                return false;
            }
        }

        #endregion

        #region MAPPATURA

        /// <summary>
        /// Remaps and saves every document found for the payload, without keeping only the active
        /// versions. A failed mapping check gives ERR2827, a failed save gives ERR295, and a failed
        /// remap keeps its own MsgError. Login failure returns false with MsgError empty, and
        /// finding no documents returns true.
        /// </summary>
        public bool SDKMappatura(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            MsgError = string.Empty;
            string user = busSalvataggioSDK.UtenteBUS;
            string ditta = busSalvataggioSDK.DittaBUS;
            ClsDocumento doc = new ClsDocumento(this);

            // Unlike SDKAggiornaDati, this method leaves the shared message style and error list
            // untouched.
            if (Login(user, busSalvataggioSDK.AziendaBus, ditta))
            {
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                ClsInfoBus busSalvataggioUpdate = busSalvataggio;
                doc.BusSalvataggio = busSalvataggio;
                //Esegue il cotnrollo della mappatura e effettua come controllo le query (con importia) + dynext
                if (doc.ControllaMappatura(doc.BusSalvataggio, true, out MsgError))
                {
                    // Serie and Registro as they stand on doc.BusSalvataggio after the mapping
                    // check are copied onto the local object, which is then set back on the
                    // document.
                    busSalvataggio.Serie = doc.BusSalvataggio.Serie;
                    busSalvataggio.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = busSalvataggio;
                    //Questo Metodo verrrebbe richiamato per compilare la collection principale
                    //Serve per la gestione degli archivi collegati in quanto la lista qui è già compilata correttamente e le query e le categoria da richiamare sono state caricate
                    //tramite i dati delle mappature (anche collegate)
                    doc.BusSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(busSalvataggio.ListaInfoSalvataggio);
                    //Metodo che mi carica in un dictionary le categorie e i campi valore del corpo interessati
                    //Richiamo il metodo per ricevere i documenti
                    Dictionary<int, List<int>> dicMod = doc.BusSalvataggio.GetRicercaDocumenti(true);
                    foreach (KeyValuePair<int, List<int>> kvp in dicMod)
                    {
                        //loop array valori per documenti aperti
                        foreach (int iddoc in kvp.Value)
                        {
                            ClsInfoBus busSdkAggiorna = busSalvataggioUpdate;
                            // A document that fails to load gives null here and is skipped.
                            ClsDocumento docVersioneSelezionata = ClsDocumento.GetDocumentoById(kvp.Key, iddoc, false);
                            if (docVersioneSelezionata == null)
                                continue;
                            // Each found document receives the SDK data before the remap, which
                            // builds its attributes from it.
                            docVersioneSelezionata.BusSalvataggio = busSdkAggiorna;
                            // Stops at the first failed remap; documents already saved earlier in
                            // the loop are not revisited.
                            if (!docVersioneSelezionata.AggiornaAtributiDaMappatura(out MsgError))
                            {
                                //aggiornaAttributiMappatura non va a buon fine
                                return false;
                            }
                            if (!docVersioneSelezionata.SalvaDocumento())
                            {
                                MsgError = clsErrori.GetErrorDescription(enumErrore.ERR295);
                                return false;
                            }
                        }
                    }


                }
                else
                {
                    // The detailed message from ControllaMappatura is replaced by ERR2827.
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ERR2827);
                    return false;
                }
            }
            else
            {
                return false;
            }
            // Reached after all found documents are saved, or when the search finds none.
            return true;
        }
        #endregion
        #endregion

    }
}
