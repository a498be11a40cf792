using System;
using System.Windows;
using System.Threading;
using System.ComponentModel;
using System.Linq;
using System.Runtime.Remoting.Messaging;
using TelerikWinFormGriglie;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using System.IO;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Records the mode the shared viewer was opened in; SDK_FE_PassiveVisualizzaPec sets it to
        /// "R", and it closes an open viewer first when it holds any other value.
        /// </summary>
        private string sTipoVisualizzatoreIntBusiness = "";
        private string pathChekFile = "";
        /// <summary>
        /// These business context values are read from the static ClsFramework state on every
        /// access rather than stored in this instance.
        /// </summary>
        public string AziendaBusiness { get => ClsFramework.AziendaBusiness; }
        public string DittaBusiness { get => ClsFramework.DittaBusiness; }
        public string UtenteBusiness { get => ClsFramework.UtenteBusiness; }
        public string DittaBusinessFile { get => ClsFramework.CodiceDitta; }
        public string UtenteBusinessFile { get => ClsFramework.Login; }
        public bool SDK_AbilitaSdkForm { get; set; } = true;
        public ClsIntegrazioneSdk()
        {
        }

        /// <summary>
        /// Closes and clears the shared viewer, so the next SDK_FE_PassiveVisualizzaPec call builds
        /// a new one; does nothing when no viewer is open.
        /// </summary>
        public void ChiudiVisualizzatore()
        {
            if (frmVisualizzatoreIntBusiness != null)
            {

                frmVisualizzatoreIntBusiness.Close();
                frmVisualizzatoreIntBusiness = null;
            }
        }


        private void MyTask(string[] files)
        {
            foreach (var dirPath in files)
            {
                Thread.Sleep(1000);
            }

        }

        /// <summary>
        /// Builds a viewer form for caller A and hooks its CC_Elimina delegate to the
        /// licence-release method; when started through InitVisualizzatoreAsync this runs on a pool
        /// thread.
        /// </summary>
        private void InitVisualizzatore()
        {
            frm_Visualizzatore frm_Visualizzatore = new frm_Visualizzatore(ClsStrutture.FormChiamante.A);
            frm_Visualizzatore.CC_Elimina = this.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
        }

        /// <summary>
        /// Serialises the creation of the AsyncOperation and the BeginInvoke, so concurrent calls
        /// to InitVisualizzatoreAsync start their work one at a time.
        /// </summary>
        private readonly object _sync = new object();

        /// <summary>
        /// Returns at once without keeping the IAsyncResult, so callers learn of completion, and of
        /// any error from the work, only through MyTaskCompleted.
        /// </summary>
        public void InitVisualizzatoreAsync()
        {
            var worker = new MyTaskWorkerDelegate(InitVisualizzatore);
            var callBack = new AsyncCallback(MyTaskCompletedCallback);
            lock (_sync)
            {
                // CreateOperation captures SynchronizationContext.Current on the calling thread;
                // passing it as the BeginInvoke state lets the completion callback post back to
                // that context, or to the thread pool when none is set.
                var asyncOp = AsyncOperationManager.CreateOperation(null);
                var asyncResult = worker.BeginInvoke(callBack, asyncOp);
            }
        }


        /// <summary>
        /// Runs on a pool thread when the work ends; the delegate is recovered from the AsyncResult
        /// and the operation from AsyncState, both placed there by InitVisualizzatoreAsync.
        /// </summary>
        private void MyTaskCompletedCallback(IAsyncResult ar)
        {
            var worker = (MyTaskWorkerDelegate)((AsyncResult)ar).AsyncDelegate;
            var asyncOp = (AsyncOperation)ar.AsyncState;
            // EndInvoke rethrows any exception from InitVisualizzatore here on the pool thread. It
            // is caught and carried in the completion args, so MyTaskCompleted is always raised.
            Exception erroreTask = null;
            try
            {
                // Each BeginInvoke is matched here by its EndInvoke, which releases the resources
                // of the asynchronous call.
                worker.EndInvoke(ar);
            }
            catch (Exception ex)
            {
                erroreTask = ex;
            }

            // Completion reports any error from the work and never reports cancelled.
            var notStuck = new AsyncCompletedEventArgs(erroreTask, false, null);
            // PostOperationCompleted runs the handler on the captured context and ends the
            // operation, so it cannot be posted a second time.
            asyncOp.PostOperationCompleted(e => OnMyTaskCompleted((AsyncCompletedEventArgs)e), notStuck);
        }

        public event AsyncCompletedEventHandler MyTaskCompleted;

        /// <summary>
        /// Runs on the context captured by InitVisualizzatoreAsync and does nothing when no handler
        /// is subscribed.
        /// </summary>
        protected virtual void OnMyTaskCompleted(AsyncCompletedEventArgs e)
        {
            if (MyTaskCompleted != null)
                MyTaskCompleted(this, e);
        }

        #region Metodi della classe ClsIntegrazioneSdk

        /// <summary>
        /// Importa manualmente il file di fattura elettronica e lo salva come documento
        /// </summary>
        public bool SDK_FE_ImportManuale(string aziendaBus, string dittaBus, string operatoreBus, string pathFileToImport, bool bMantieniFileOriginale,
                                               ref int idConsolle,
                                               ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero, ref string strRagioneSociale,
                                               ref string tipoDocGestionale, ref string serie, ref int numDoc,
                                                ref string msgErrore, bool bRinominafileParametro)
        {
            string sNameFileToolOpT = "";
            string estensione = "";
            bool bClassi = false;
            ClsDocumento docDest;
            ClsFE_TipoDocumento tipodocFe;
            bool bRitorno = true;
            try
            {
                // Opens the business context for the given company, firm and operator; every later
                // step reads data through it, so a failure stops here with the message from
                // InitBf06.
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                docDest = new ClsDocumento(null);
                tipodocFe = new ClsFE_TipoDocumento();
                // Parses the file into docDest and fills the ref outputs (date, tax code, VAT
                // number, series and number, company name, document type) and the FE document
                // type; the extension and bClassi are kept for the console update further down.
                if (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(pathFileToImport, false, true, ref estensione, ref bClassi, ref tipodocFe, ref msgErrore

                                                                            , ref docDest, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero, ref strRagioneSociale
                                                                            , ref tipoDocGestionale, ref sNameFileToolOpT, bRinominafileParametro) == false)
                    return false;

                string newFilename;
                // The document takes its name from docDest.PathCompletoFileDowload, the path left
                // by the parser, not directly from pathFileToImport.
                newFilename = ClsGestoreFiles.GetNomeFilesFromPath(docDest.PathCompletoFileDowload);
                docDest.SetNomeFile(newFilename);
                docDest.MantieniFileOriginale = bMantieniFileOriginale;
                // Forces the formation mode field to "B"; when no body field has that name, Find
                // returns null, the assignment throws, and the catch reports e1123.
                docDest.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF")).Valore = "B";

#pragma warning disable CS0219 // Alla variabile 'tipoMessaggioPreSave' è assegnato un valore, ma tale valore non viene mai utilizzato.
                ClsStrutture.enumMessaggeType tipoMessaggioPreSave = ClsException.TipoMessaggio;
#pragma warning restore CS0219 // Alla variabile 'tipoMessaggioPreSave' è assegnato un valore, ma tale valore non viene mai utilizzato.
                // Switches error reporting to console logging and clears earlier messages, so
                // errors during the save below are logged rather than shown on screen.
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.CONSOLELOG;
                ClsException.AzzeraListaMessaggiErrore();
                // The document is saved before the console update because that update receives the
                // saved docDest; when the save fails the console is left untouched.
                if (docDest.SalvaDocumentoNoMessaggiVideo(ref msgErrore) == false)
                {
                    return false;
                }
                
                // A failure here returns false while the document already saved above stays saved.
                if (ClsFE_Consolle.AggiornaConsollePostImport(true, estensione, bClassi, tipodocFe, docDest, ref idConsolle, ref msgErrore) == false)
                {
                    return false;
                }


                // The number is read from the body field whose NumCampo equals NumCampoDocNum;
                // numDoc keeps its input value when no field matches, and Convert.ToInt32 throws
                // on non-numeric text, which ends in the catch.
                if (tipodocFe.NumCampoDocNum != null) {
                    using (var docnum = docDest.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == tipodocFe.NumCampoDocNum))
                    {
                        if (docnum != null)
                            numDoc = Convert.ToInt32(docnum.Valore);
                    }
                }

                // The series is read only when it lives in a different field from the number; for
                // example, with both set to field 5, only numDoc is filled and serie keeps the
                // caller's value.
                if (tipodocFe.NumCampoDocNum != tipodocFe.NumCampoDocSerie)
                { 
                    using (var docnum = docDest.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == tipodocFe.NumCampoDocSerie))
                    {
                        if (docnum != null)
                            serie = docnum.Valore;
                    }
                }

                bRitorno = true;
            }

            catch (Exception ex)
            {
                // The exception goes to ClsException as e1123 with critical severity; msgErrore is
                // not written here, so callers get false plus whatever message earlier steps left.
                ClsException.GestException(enumErrore.e1123_Errore_importazione_manuale, enumErrorType.critical);
                bRitorno = false;
            }
            return bRitorno;
        }
        #endregion

        #region HELPER
        public bool SDK_FE_Chek_fatturaInBus(string aziendaBus, string dittaBus, string ie_nome_fattura, string ie_id_sdi, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            try
            {
                // Delegates to clsKeyBusSalvataggio without opening a business context first;
                // IsFind and idRecordCategoria come from that call, and an exception turns into
                // the full ex.ToString() text.
                return clsKeyBusSalvataggio.Chek_fatturaInBus(aziendaBus, dittaBus, ie_nome_fattura, ie_id_sdi, ref IsFind, ref idRecordCategoria, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Imposta sul record della fattura lo stato di inviato a SDI, in attesa delle notifiche
        /// </summary>
        public bool SDK_FE_SetStatoInciatoSDI(string aziendaBus, string dittaBus, string operatoreBus, int idrecord, string U_MsgIdPec, ref string strError)
        {
            try
            {
                string strDatabase, strAzienda;
                // Resolves the database and company from the codes, then checks login with them;
                // this two-step form is used here instead of InitBf06.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out strDatabase, out strAzienda, ref strError))
                    return false;

                if (!ChekLoginAndB06(ref strError, strDatabase, strAzienda))
                    return false;

                // The result and error text come straight from the notification handler for record
                // idrecord, with U_MsgIdPec passed through.
                return Cls_FE_GestioneNotifiche.SetStatoInviatoSDI(idrecord, U_MsgIdPec, ref strError);

                
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Restituisce gli url dei servizi DocEasy configurati
        /// </summary>
        public bool SDK_FE_RecuperoUrlProvider(string aziendaBus, string dittaBus, string operatoreBus, ref string urlWsDocEasy, 
                                                  ref string urlWsApiDocEasy, ref string Errore)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref Errore) == false) return false;

                // Both URLs are read from the parameters of the context just opened, so they
                // depend on the firm passed in.
                urlWsDocEasy = ClsParametri.getUrlWsDocEasy();
                urlWsApiDocEasy = ClsParametri.getUrlWsDocEasyApi();

                return true;

            }
            catch (Exception ex)
            {
                // Appends the exception text to any message already in Errore, then falls through
                // to return false.
                Errore = Errore + ex.Message;
            }

            return false;

        }


        public bool SDK_FE_EsecuzioneProviderScaricoFE_Passive(string aziendaBus, string dittaBus, string operatoreBus, string folder, string folderBackUp, string sDateRaggruppamento, 
                                                               ref  System.Collections.Generic.List<string> ElencoCartelleCreate, ref string strWarning, ref  string msgErrore)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                // Each provider method builds a fresh provider object and keys it by the firm
                // flagged as preferred-associated; without such a firm, each one stops with error
                // e1081.
                WelreNia.clsProvider_FE_Passive p = new WelreNia.clsProvider_FE_Passive();
                ClsASZalveNixAnagrafiDitte itemStandard = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();

                if (itemStandard == null)
                {
                    msgErrore = msgErrore + msgErrore + clsErrori.GetErrorDescription(enumErrore.e1081_impronta_anagrafe_standard_non_censita);
                    return false;
                }

                // Passes the firm code, target folder, backup folder and grouping date to the
                // provider's receive operation and returns its result; ElencoCartelleCreate is
                // filled by that call.
                return p.Provider_RicezioneFatture(itemStandard.Codice, folder, folderBackUp, sDateRaggruppamento, ref ElencoCartelleCreate, ref msgErrore);

            }
            catch (Exception ex)
            {
                msgErrore = msgErrore + ex.Message;
            }

            return false;
        }


        public bool SDK_FE_Provider_LetturaElencoFile(string aziendaBus, string dittaBus, string operatoreBus, string sDateRaggruppamento, ref System.Collections.Generic.List<string> ElencoFile, ref string msgErrore)
        {
            // The list is cleared first, so failures that happen before the provider call leave it
            // null rather than holding the caller's old list.
            ElencoFile =  null ;

            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                WelreNia.clsProvider_FE_Passive p = new WelreNia.clsProvider_FE_Passive();
                ClsASZalveNixAnagrafiDitte itemStandard = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();

                if (itemStandard == null)
                {
                    msgErrore = msgErrore + msgErrore + clsErrori.GetErrorDescription(enumErrore.e1081_impronta_anagrafe_standard_non_censita);
                    return false;
                }

                // A false result from the provider is reported as there being no documents to
                // process.
                if (p.Provider_LetturaElencoFile(itemStandard.Codice,sDateRaggruppamento, out ElencoFile, ref msgErrore) == false)
                {
                    msgErrore = msgErrore + msgErrore + "Non ci sono documenti da elaborare per Archiva";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = msgErrore + ex.Message;
            }

            return false;
        }



        public bool SDK_FE_Provider_LetturaElencoParametri(string aziendaBus, string dittaBus, string operatoreBus, string sDateRaggruppamento,  ref string urlWs, ref string backupFolder, ref string elaboratiFolder, ref string scartoFolder,
                                                         ref string downloadFolder,  ref string msgErrore)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                WelreNia.clsProvider_FE_Passive p = new WelreNia.clsProvider_FE_Passive();
                ClsASZalveNixAnagrafiDitte itemStandard = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();

                if (itemStandard == null)
                {
                    msgErrore = msgErrore + msgErrore + clsErrori.GetErrorDescription(enumErrore.e1081_impronta_anagrafe_standard_non_censita);
                    return false;
                }


                // The URL and folder outputs are out parameters of this call, so they are
                // overwritten only once it runs; on an earlier failure they keep the caller's
                // values.
                if(p.Provider_LetturaParametri(itemStandard.Codice, sDateRaggruppamento, out urlWs, out backupFolder , out elaboratiFolder, out scartoFolder,
                                                             out downloadFolder,  ref msgErrore)==false)
                {
                    // The firm code is put into the message so the caller can see which firm lacks
                    // parameters.
                    msgErrore = msgErrore + msgErrore + "Non sono presenti parametri Archiva per la ditta " + itemStandard.Codice + " " ;
                    return false;
                }

                
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = msgErrore + ex.Message;
            }

            return false;
        }



        public bool SDK_FE_Provider_EliminaFile(string aziendaBus, string dittaBus, string operatoreBus, string sDateRaggruppamento, string nomeFile, ref string msgErrore)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                WelreNia.clsProvider_FE_Passive p = new WelreNia.clsProvider_FE_Passive();
                ClsASZalveNixAnagrafiDitte itemStandard = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();

                if (itemStandard == null)
                {
                    msgErrore = msgErrore + msgErrore + clsErrori.GetErrorDescription(enumErrore.e1081_impronta_anagrafe_standard_non_censita);
                    return false;
                }


                // The file name is put into the failure message, together with the provider's own
                // message text.
                if (p.Provider_EliminaFile(itemStandard.Codice, sDateRaggruppamento,  nomeFile , ref msgErrore) == false)
                {
                    msgErrore = msgErrore + msgErrore + "Il documento Archiva " + nomeFile + " non è stato cancellato. " + msgErrore + " ";
                    return false;
                }


                return true;
            }
            catch (Exception ex)
            {
                msgErrore = msgErrore + ex.Message;
            }

            return false;
        }


        public bool SDK_FE_Provider_IsArchivaProviderAbilitato(string aziendaBus, string dittaBus, string operatoreBus, ref string msgErrore)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore) == false) return false;

                WelreNia.clsProvider_FE_Passive p = new WelreNia.clsProvider_FE_Passive();
                ClsASZalveNixAnagrafiDitte itemStandard = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();

                if (itemStandard == null)
                {
                    msgErrore = msgErrore + msgErrore + clsErrori.GetErrorDescription(enumErrore.e1081_impronta_anagrafe_standard_non_censita);
                    return false;
                }

                // Only a null result counts as not enabled; any non-null value, whatever it holds,
                // gives true.
                if (p.Provider_IsArchivaProviderAbilitato(itemStandard.Codice, ref msgErrore) == null)
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = msgErrore + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Opens the context and then sends through the provider helper's SFTP routine; unlike most
        /// methods here, an exception replaces MsgError instead of being appended to it.
        /// </summary>
        public bool InvioFE_PassiveSFTP(string aziendaBus, string dittaBus, string operatoreBus, ref string MsgError)
        {
            try
            {

                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref MsgError) == false) return false;

                return WelreNia.clsHelperProvider.SendFE_BySFTP(ref MsgError);


            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Gathers the notifications for an invoice name and exchange id, groups their record keys
        /// by category and shows them in the shared viewer; MsgError starts empty because it is an
        /// out parameter.
        /// </summary>
        public bool SDK_FE_PassiveVisualizzaPec(string aziendaBus, string dittaBus, string operatoreBus, string nomeFattura, string idSdi, out string MsgError)
        {
            MsgError = "";
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref MsgError) == false) return false;

                ClsDocumento doc = new ClsDocumento(this);
                ClsFE_Consolle_Notifiche_Passive_Collection pecCol =
                    ClsFE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(nomeFattura, idSdi);
                // A null lookup stops here; an empty collection instead leaves the map empty and
                // the method returns true without showing anything.
                if (pecCol == null)
                {
                    MsgError = "Notifica pec non trovata";
                    return false;
                }
                bool bDocumentoTrovato = true;
                // Maps category code to record keys; for example, notifications (category 7,
                // record 10), (7, 11) and (9, 3) give {7: [10, 11], 9: [3]}. A null
                // CodiceCategoria or ChiaveRecordCategoria throws on .Value and ends in the catch.
                Dictionary<int, List<int>> mappaCatRecId = new Dictionary<int, List<int>>();
                foreach (var _pec in pecCol)
                {
                    if (!mappaCatRecId.Keys.Contains(_pec.CodiceCategoria.Value))
                    {
                        var chiaviIDRecordCategoria = new List<int>();
                        mappaCatRecId.Add(_pec.CodiceCategoria.Value, chiaviIDRecordCategoria);
                        // Each category is checked once, the first time it appears; an empty
                        // visible-header list for any one category marks the whole set as
                        // unreadable for this user.
                        var list = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false, _pec.CodiceCategoria);
                        if (list == null || list.Count == 0)
                        {
                            bDocumentoTrovato = false;
                        }
                    }
                    // kp.Value is the same list object stored in the map, so adding to it updates
                    // the map's entry.
                    var kp = mappaCatRecId.FirstOrDefault(x => x.Key == _pec.CodiceCategoria.Value);
                    kp.Value.Add(_pec.ChiaveRecordCategoria.Value);
                }
                // When any category had no visible headers nothing is shown and false is returned,
                // even if other categories were visible.
                if (mappaCatRecId.Count > 0 && !bDocumentoTrovato)
                {
                    MsgError = "Atternzione sono presenti delle notifiche, ma l'utente potrebbe non avere i permessi per la lettura. ";
                    return false;
                }
                if (mappaCatRecId.Count > 0)
                {
                    // A viewer opened in another mode is closed so it can be rebuilt in "R" mode;
                    // a viewer already in "R" mode is reused.
                    if (sTipoVisualizzatoreIntBusiness != "R" && frmVisualizzatoreIntBusiness != null)
                    {
                        frmVisualizzatoreIntBusiness.Close();
                        frmVisualizzatoreIntBusiness = null;
                    }
                    if (frmVisualizzatoreIntBusiness == null)
                    {
                        // The new viewer gets the map, the licence-release callback and the form
                        // key from ClsSecurity, and its close handler is attached before Show;
                        // Show is non-modal, so the method returns while the form stays open.
                        sTipoVisualizzatoreIntBusiness = "R";
                        frmVisualizzatoreIntBusiness = new frm_Visualizzatore(mappaCatRecId, true);
                        frmVisualizzatoreIntBusiness.CC_Elimina = SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                        frmVisualizzatoreIntBusiness.CC_PK_NomeForm = ClsSecurity.cc_PK_NomeForm;
                        frmVisualizzatoreIntBusiness.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
                        frmVisualizzatoreIntBusiness.currentFormClose += frmVisualizzatoreIntBusiness_currentFormClose;
                        frmVisualizzatoreIntBusiness.Show();
                    }
                    else
                    {
                        // An existing "R" viewer is loaded with the new map instead of being
                        // rebuilt.
                        frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreRicerca(mappaCatRecId, true, true);
                    }
                    // In both cases the viewer is restored from minimised and brought to the
                    // front.
                    frmVisualizzatoreIntBusiness.WindowState = System.Windows.Forms.FormWindowState.Normal;
                    frmVisualizzatoreIntBusiness.Focus();
                    frmVisualizzatoreIntBusiness.Refresh();
                }
                return true;
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }

        }
        #endregion

        #region Parametri Barcode
        /// <summary>
        /// Restituisce il parametro GestisciBarcodeSpecifici
        /// </summary>
        public bool GestisciBarcodeSpecifici
        {
            // Each of these getters reads the parameter record anew through GetRecordParametri on
            // every access; nothing is cached in this class.
            get { return ClsParametriBarcode.GetRecordParametri().GestisciBarcodeSpecifici; }

        }

        /// <summary>
        /// Restituisce il parametro GestisciBarcodeGenerici
        /// </summary>
        public bool GestisciBarcodeGenerici
        {
            get { return ClsParametriBarcode.GetRecordParametri().GestisciBarcodeGenerici; }
        }


        /// <summary>
        /// Restituisce il parametro BarcodeUtilizzaSerieTreCaratteri
        /// </summary>
        public bool BarcodeUtilizzaSerieTreCaratteri
        {
            get { return ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri; }
        }
        #endregion

        public bool SDK_FE_GetNumeroGiorniRecuperoEmailFePassive(string aziendaBus, string dittaBus, string operatoreBus, ref int ggRecupero, ref string strErrori)
        {
            try
            {
                if (InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori) == false) return false;


                // The day count is read from the parameters of the context opened just above.
                ggRecupero = ClsParametri.getNumeroGiorniRecuperoEmailFePassive();
                return true;

            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }


        public bool RemoveExtFromFePaXmlName(string aziendaBus, string dittaBus, string operatoreBus, string xmlName, string xmlNewName,
                                             ref string strErrori)
        {
            try
            {
                string strDatabase, strAzienda;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out strDatabase, out strAzienda, ref strErrori))
                    return false;

                if (!ChekLoginAndB06(ref strErrori, strDatabase, strAzienda))
                    return false;

                // The query's outcome reaches the caller only through strErrori; the method
                // returns true once the call completes without throwing.
                Lanveren.Model.DB.FE_QueryCustom.RemoveExtFromFePaXmlName(aziendaBus, dittaBus, xmlName, xmlNewName, ref strErrori);
                return true;

            }
            catch (Exception ex)
            {
                strErrori = ex.Message;
                return false;
            }
        }

        public bool SDK_NSO_Chek_NSOInBus(string aziendaBus, string dittaBus, string or_id, DateTime or_issue_date, string or_buyer_customer_party_endpoint_id, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            try
            {
                // Like the invoice lookup, this delegates without opening a context and turns an
                // exception into the full ex.ToString() text.
                return clsKeyBusSalvataggio.SDK_NSO_Chek_NSOInBus(aziendaBus, dittaBus, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, ref IsFind, ref idRecordCategoria, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }



        public bool SDK_GetAllegatiXML(string pathfile, ref List<Tuple<string, string, byte[]>> feAllegatiCol, ref string errore)
        {
            // Returns the attachments of an invoice XML, or of a signed .p7m that wraps one, as
            // tuples of name, format and content bytes.
            List<Tuple<string, string, byte[]>> listaAllegati = new List<Tuple<string, string, byte[]>>();
            try
            {
                //Gestione File firmato

                string estensione = Path.GetExtension(pathfile);
                string newfilepath = null;
                // A .p7m file is unpacked to newfilepath first; a blank path after a successful
                // extraction still counts as failure. The extension check ignores case.
                if (estensione.ToLower() == ".p7m")
                {
                    if (!SDK_EstraiFileOriginarioDaFileFirmato(pathfile, ref newfilepath, ref errore))
                        return false;

                    if (newfilepath.Trim() == "")
                    {
                        errore = "Il sistema non è riuscito ad estrarre il file originale dal file firmato" + Environment.NewLine + errore;
                        return false;
                    }
                }
                else
                {
                    newfilepath = pathfile;
                }

                // After unpacking, only .xml is accepted; for example, a .p7m that yields a .pdf
                // stops here with the extension in the message.
                if (Path.GetExtension(newfilepath).Trim().ToLower() != ".xml")
                {
                    errore = "Estensione file non gestita:' " + Path.GetExtension(newfilepath).Trim().ToLower();
                    return false;
                }


                Utility.ClsVersione.VersioneFatturaElettronica versione;
                // The detected version chooses which schema classes the file is deserialised into;
                // an unrecognised version gives error e1271.
                if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(newfilepath, out versione))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.e1271_Tipo_Documento_non_riconosciuto);
                    return false;
                }

                // Version 1.1 has its own classes, 1.2 and 1.2.1 share the 1.2.1 classes, and the
                // simplified format has its own; a version matched by none of these branches still
                // returns true with an empty list.
                if (versione == Utility.ClsVersione.VersioneFatturaElettronica.V1_1)
                {
                    FattElettr_1_1.FatturaElettronicaType feElem = (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(newfilepath, typeof(FattElettr_1_1.FatturaElettronicaType));

                    // Only the first invoice body is read, so attachments in further bodies of a
                    // multi-body file are not collected; a file with no body throws and ends in
                    // the catch.
                    if (feElem.FatturaElettronicaBody[0].Allegati != null && feElem.FatturaElettronicaBody[0].Allegati.Length > 0)
                    {
                        foreach (FattElettr_1_1.AllegatiType item in feElem.FatturaElettronicaBody[0].Allegati)
                        {
                            var allegato = Tuple.Create<string, string, byte[]>(item.NomeAttachment, item.FormatoAttachment, item.Attachment);
                            listaAllegati.Add(allegato);
                        }
                    }
                }
                else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.V1_2 || versione == Utility.ClsVersione.VersioneFatturaElettronica.V1_2_1)
                {
                    FattElettr_1_2_1.FatturaElettronicaType feElem = (FattElettr_1_2_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(newfilepath, typeof(FattElettr_1_2_1.FatturaElettronicaType));

                    if (feElem.FatturaElettronicaBody[0].Allegati != null && feElem.FatturaElettronicaBody[0].Allegati.Length > 0)
                    {
                        foreach (FattElettr_1_2_1.AllegatiType item in feElem.FatturaElettronicaBody[0].Allegati)
                        {
                            var allegato = Tuple.Create<string, string, byte[]>(item.NomeAttachment, item.FormatoAttachment, item.Attachment);
                            listaAllegati.Add(allegato);
                        }
                    }
                }else if (versione == ClsVersione.VersioneFatturaElettronica.VSemplificata_1_0)
                {
                    FattElettr_Semplificata_1_0_1.FatturaElettronicaType feElem = (FattElettr_Semplificata_1_0_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(newfilepath, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType));

                    if (feElem.FatturaElettronicaBody[0].Allegati != null && feElem.FatturaElettronicaBody[0].Allegati.Length > 0)
                    {
                        foreach (FattElettr_Semplificata_1_0_1.AllegatiType item in feElem.FatturaElettronicaBody[0].Allegati)
                        {
                            var allegato = Tuple.Create<string, string, byte[]>(item.NomeAttachment, item.FormatoAttachment, item.Attachment);
                            listaAllegati.Add(allegato);
                        }
                    }
                }

                // The caller's list is replaced only on success; on any failure it is left as it
                // was.
                feAllegatiCol = listaAllegati;
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }
    }
}
