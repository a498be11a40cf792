/*
 * Updates a batch of stored documents from the electronic-invoice XML files attached to them,
 * inside a Telerik WinForms dialog. The caller passes the document list to the constructor.
 * Clicking Elabora asks for confirmation and then starts a BackgroundWorker whose DoWork runs
 * Elabora off the UI thread. For each document, Elabora loads it and has
 * GetFileXmlImportSerializzabile produce a local .xml path, downloading and unwrapping .p7m/.tsd
 * files when needed. It then detects the invoice version, parses and optionally validates the
 * file, refreshes the document's attributes from it and saves it, logging progress through helpers
 * that marshal to the UI thread. Cancel and form closing both go through CancelAsync, and
 * WorkerCompleted restores the toolbar and status bar.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
namespace TelerikWinFormGriglie
{
    public class frm_AggiornaAttributiFeXml : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Documents to process, replaced by the constructor argument; its Count sets the progress
        /// bar maximum and Elabora walks it in order.
        /// </summary>
        private List<Lanveren.BusinessObject.Utilities.Utility.Documento> _listDocumentiElaborare = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();

        private Lanveren.BusinessObject.GestoreFramework.ClsRecent clsRecent = new Lanveren.BusinessObject.GestoreFramework.ClsRecent();

        /// <summary>
        /// Stores the list before any UI setup, because InizializzaBinding reads its Count; a null
        /// list makes that read throw, and the catch below reports it instead of propagating it.
        /// </summary>
        public frm_AggiornaAttributiFeXml(List<Lanveren.BusinessObject.Utilities.Utility.Documento> listDocumentiElaborare)
        {
            try
            {
                _listDocumentiElaborare = listDocumentiElaborare;

                InitializeComponent();

                InitializeDesignComponent();

                // Status text shown when a run starts, read by Elabora when it re-initializes the
                // bar.
                MSG_STATUS_STRIP_PROGRESS = GetMsg("D56023FA-0B61-4452-B8BB-66DE6FD5FB6D");

                // The initial status text is a localized format string whose placeholder receives
                // the company code.
                InizializzaBinding(string.Format(GetMsg("722A1F2D-9862-417A-9BE3-DCE292BB1F61"),
                    Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta));
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, ".ctor");
            }
        }
        /// <summary>
        /// The form handle exists by Load time, so the BeginInvoke inside AbilitaPulsatiToolbar can
        /// be queued here.
        /// </summary>
        private void frm_AggiornaAttributiFeXml_Load(object sender, EventArgs e)
        {
            try
            {
                AbilitaPulsatiToolbar(true);
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(frm_AggiornaAttributiFeXml_Load));
            }
        }

        /// <summary>
        /// Set when the user closes the form while the worker is running; WorkerCompleted reads it
        /// to finish the close once the background loop has stopped.
        /// </summary>
        private bool closePending = false;

        /// <summary>
        /// Closing is refused while the worker is busy: the close is remembered, cancellation is
        /// requested, and WorkerCompleted calls Close again once the worker is idle, when this
        /// handler lets it through.
        /// </summary>
        private void frm_AggiornaAttributiFeXml_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (BackgroundWorker1.IsBusy)
            {
                closePending = true;
                BackgroundWorker1.CancelAsync();

                e.Cancel = true;
                return;
            }
        }
        private string MSG_STATUS_STRIP_PROGRESS;
        /// <summary>
        /// Shows or collapses the progress bar and the Cancel button independently. The menu is
        /// enabled exactly when the Cancel button is hidden, so Elabora and Chiudi cannot be
        /// clicked while a run offers cancellation.
        /// </summary>
        private void SetStatusBar(bool hideStatusBar, bool hideCancelButton)
        {
            if (hideStatusBar)
            {
                ProgressBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            else
            {
                ProgressBar.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            }

            if (hideCancelButton)
            {
                BtnCancelProcess.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            else
            {
                BtnCancelProcess.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            }

            rdMenuForm.Enabled = hideCancelButton;

        }
        /// <summary>
        /// Creates and wires the BackgroundWorker in code rather than in InitializeComponent, and
        /// starts with both the progress bar and the Cancel button hidden, which also leaves the
        /// menu enabled.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("3BC8812C-A0EC-40DE-A9DF-39EDD895510D");

                lblLog.Text = GetMsg("5E229ACC-964E-4A71-86BC-3E3BD5BA0C0A");

                BtnCancelProcess.Text = GetMsg("40EA7AAD-2374-4A09-B7E0-0E992911FB90");

                BackgroundWorker1 = new System.ComponentModel.BackgroundWorker();
                BackgroundWorker1.DoWork += new System.ComponentModel.DoWorkEventHandler(BackgroundWorker1_DoWork);
                BackgroundWorker1.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(BackgroundWorker1_RunWorkerCompleted);
                // CancelAsync throws InvalidOperationException unless cancellation support is
                // turned on, and both the Cancel button and FormClosing rely on CancelAsync.
                BackgroundWorker1.WorkerSupportsCancellation = true;

                bool StatusBarHidden = true;
                bool CancelButtonHidden = true;
                SetStatusBar(StatusBarHidden, CancelButtonHidden);
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(InitializeDesignComponent));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Resets the log and the progress bar for a new run: the bar runs from 0 to the number of
        /// documents, with Value1 at 0 and Value2 at the full count. The work is marshalled with
        /// Invoke when called from the worker thread (from Elabora) and runs directly from the
        /// constructor.
        /// </summary>
        private void InizializzaBinding(string messaggio)
        {
            if (base.InvokeRequired)
            {
                base.Invoke(new MethodInvoker(delegate ()
                {
                    LblStatusStripBar.Text = messaggio;

                    txtRisultato.Clear();

                    ProgressBar.Minimum = 0;

                    ProgressBar.Maximum = _listDocumentiElaborare.Count;

                    ProgressBar.Value1 = 0;

                    ProgressBar.Value2 = _listDocumentiElaborare.Count;
                }));
            }
            else
            {
                LblStatusStripBar.Text = messaggio;

                txtRisultato.Clear();

                ProgressBar.Minimum = 0;

                ProgressBar.Maximum = _listDocumentiElaborare.Count;

                ProgressBar.Value1 = 0;

                ProgressBar.Value2 = _listDocumentiElaborare.Count;
            }

            Cursor.Current = Cursors.WaitCursor;

        }
        /// <summary>
        /// Advances the progress bar by one and shows the new count as its text. With 5 documents
        /// of which 1 is not found, the bar ends at 4 of 5, because Elabora calls this only for
        /// documents it could load.
        /// </summary>
        private void OnUpdateLabel()
        {
            if (base.InvokeRequired)
            {
                base.Invoke(new MethodInvoker(delegate ()
                {
                    ProgressBar.Value1++;

                    ProgressBar.Text = ProgressBar.Value1.ToString();
                }));
                return;
            }

            ProgressBar.Value1++;

            ProgressBar.Text = ProgressBar.Value1.ToString();
        }
        /// <summary>
        /// Appends one line to the read-only log, then moves the caret to the end and scrolls so
        /// the newest line stays visible. Invoke is synchronous, so the worker waits until the line
        /// is written.
        /// </summary>
        private void OnUpdateLog(string messaggio)
        {
            if (base.InvokeRequired)
            {
                base.Invoke(new MethodInvoker(delegate ()
                {
                    txtRisultato.Text += (messaggio + Environment.NewLine);

                    txtRisultato.SelectionStart = txtRisultato.Text.Length;
                    txtRisultato.ScrollToCaret();

                }));
                return;
            }

            txtRisultato.Text += (messaggio + Environment.NewLine);
            txtRisultato.SelectionStart = txtRisultato.Text.Length;
            txtRisultato.ScrollToCaret();

        }
        /// <summary>
        /// Runs on the worker thread. It returns true when the loop ends, including after a
        /// cancellation, and false only when an exception escapes to the catch below, which reports
        /// it.
        /// </summary>
        private bool Elabora(System.ComponentModel.BackgroundWorker worker, System.ComponentModel.DoWorkEventArgs eventworker)
        {
            string err_ReturnMessage;

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each run starts from an empty log and a zeroed bar, even if a previous run left
                // values behind.
                InizializzaBinding(MSG_STATUS_STRIP_PROGRESS);

                foreach (var documento in _listDocumentiElaborare)
                {
                    // Cancellation is checked only before each document, so a document already
                    // being processed is finished and saved before the loop stops; setting Cancel
                    // makes RunWorkerCompleted report Cancelled.
                    if (worker != null && worker.CancellationPending)
                    {
                        eventworker.Cancel = true;
                        break;
                    }

                    // A document that cannot be loaded is skipped with no log line and no progress
                    // step.
                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento DocumentoAperto = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);

                    if (DocumentoAperto != null)
                    {
                        // err collects every message for this document; it starts null, and string
                        // concatenation treats null as empty, so each += yields a plain string.
                        string err = null;

                        string _fileXmlImportSerializzabile = null;
                        string err3 = "";
                        bool isScaricatoLocalApp = false;
                        string errXml;
                        // On failure, errXml holds the reason, and the else branch below adds it
                        // to the log text.
                        if (GetFileXmlImportSerializzabile(DocumentoAperto, ref _fileXmlImportSerializzabile, out isScaricatoLocalApp, out errXml))
                        {
                            Utility.ClsVersione.VersioneFatturaElettronica versione;
                            if (Utility.ClsVersione.GetVersioneXmlFatturaElettr(_fileXmlImportSerializzabile, out versione))
                            {
                                // Exactly one of the three version branches runs. Each parses the
                                // file into its own generated type, runs the XSD check for that
                                // version when the parameter enables it, and probes the document
                                // type of the first body. A version that the detector accepts but
                                // none of these branches match skips parsing and still reaches
                                // ValorizzaAttributiFEdaFile.
                                if (versione == Utility.ClsVersione.VersioneFatturaElettronica.v1_1)
                                {
                                    FattElettr_1_1.FatturaElettronicaType FEx = FattElettr_1_1.FatturaElettronicaType.FileXml_To_FatturaElettronicaToXml(_fileXmlImportSerializzabile);

                                    Lanveren.BusinessObject.GestoreFramework.ClsXml xml = new Lanveren.BusinessObject.GestoreFramework.ClsXml();
                                    // ValidazioneXml fills err3 with the validation details, which
                                    // then become a parameter of the error description.
                                    if (Lanveren.BusinessObject.GestoreFramework.ClsParametri.getControllaValidazioneXml() &&
                                        !xml.ValidazioneXml(_fileXmlImportSerializzabile, xml.XsdFatturaElettronica_v1_1, ref err3))
                                    {
                                        err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.FileFEVersione3NotValid, new string[] { err3 });
                                    }

                                    // The probe dereferences the first body's general data down to
                                    // the document type; any exception on that path, such as a
                                    // missing body or a null element, is turned into the
                                    // missing-document-type error instead of stopping the batch.
                                    try
                                    {
                                        if (FEx.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString() == "") { }
                                    }
                                    catch
                                    { err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.TipoDocNonPresenteInFacButtaXml); }

                                    if (FEx.Signature != null && FEx.Signature.SignatureValue != null) { string value = FEx.Signature.SignatureValue.Value.ToString(); }

                                }
                                else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.v1_2_1)
                                {
                                    FattElettr_1_2_1.FatturaElettronicaType FEx = FattElettr_1_2_1.FatturaElettronicaType.FileXml_To_FatturaElettronicaToXml(_fileXmlImportSerializzabile);

                                    Lanveren.BusinessObject.GestoreFramework.ClsXml xml = new Lanveren.BusinessObject.GestoreFramework.ClsXml();
                                    if (Lanveren.BusinessObject.GestoreFramework.ClsParametri.getControllaValidazioneXml() &&
                                        !xml.ValidazioneXml(_fileXmlImportSerializzabile, xml.XsdFatturaElettronica_v1_2_1, ref err3))
                                    {
                                        err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.FileFEVersione3NotValid, new string[] { err3 });
                                    }

                                    try
                                    {
                                        if (FEx.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString() == "") { }
                                    }
                                    catch
                                    { err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.TipoDocNonPresenteInFacButtaXml); }

                                    if (FEx != null && FEx.Signature != null && FEx.Signature.SignatureValue != null) { string value = FEx.Signature.SignatureValue.Value.ToString(); }

                                }
                                else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FSM10_1_0_1)
                                {
                                    FattElettr_Semplificata_1_0_1.FatturaElettronicaType FEx = FattElettr_Semplificata_1_0_1.FatturaElettronicaType.FileXml_To_FatturaElettronicaToXml(_fileXmlImportSerializzabile);

                                    Lanveren.BusinessObject.GestoreFramework.ClsXml xml = new Lanveren.BusinessObject.GestoreFramework.ClsXml();
                                    if (Lanveren.BusinessObject.GestoreFramework.ClsParametri.getControllaValidazioneXml() &&
                                        !xml.ValidazioneXml(_fileXmlImportSerializzabile, xml.XsdFatturaElettronica_FSM10, ref err3))
                                    {
                                        err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.FileFEVersione3NotValid, new string[] { err3 });
                                    }

                                    try
                                    {
                                        if (FEx.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString() == "") { }
                                    }
                                    catch
                                    { err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.TipoDocNonPresenteInFacButtaXml); }

                                    if (FEx != null && FEx.Signature != null && FEx.Signature.SignatureValue != null) { string value = FEx.Signature.SignatureValue.Value.ToString(); }

                                }

                                // The ref arguments must be definitely assigned before the call,
                                // hence these initial values.
                                DateTime localData_Documento = DateTime.MinValue;
                                string localNumero_Documento = null;
                                string localMese_Competenza = null;
                                string localAnno_Competenza = null;
                                string localCodiceFiscale_Fornitore = null;
                                string localPartitaIva_Fornitore = null;

                                DocumentoAperto.ValorizzaAttributiFEdaFile("", _fileXmlImportSerializzabile, false,
                                    ref localData_Documento, ref localNumero_Documento, ref localMese_Competenza,
                                    ref localAnno_Competenza, ref localCodiceFiscale_Fornitore, ref localPartitaIva_Fornitore,
                                    ref errXml);
                            }
                            else
                            { err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.FileXmlVersioneFENonGestita); }

                        }
                        else
                        { err += errXml; }

                        // The document is saved whatever happened above, even when the file could
                        // not be resolved or parsed; a failed save appends its message to the same
                        // error text.
                        DocumentoAperto.SostituisciDocumentoCorrente = false;

                        if (!DocumentoAperto.SalvaDocumento(out err_ReturnMessage))
                        {
                            err += err_ReturnMessage;
                        }

                        bool readOnly = false;
                        // The file is deleted only when the resolver marked it as downloaded and
                        // it still exists. The path checked is whatever the resolver left, for
                        // example the extracted file when the download was signed.
                        if (isScaricatoLocalApp && Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(_fileXmlImportSerializzabile, readOnly))
                        {
                            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(_fileXmlImportSerializzabile, readOnly);

                        }

                        // Progress and log are updated for every loaded document, and the error
                        // text follows the summary line only when something went wrong.
                        OnUpdateLabel();
                        OnUpdateLog(string.Format("Aggiornamento attributi categoria: '{0}' id documento: {1} file: '{2}'", DocumentoAperto.IdCategoria, DocumentoAperto.IdDocumento,
                            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(_fileXmlImportSerializzabile)));

                        if (!String.IsNullOrEmpty(err))
                        {
                            OnUpdateLog(err);
                        }
                    }
                }

                return true;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(Elabora));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return false;
        }
        /// <summary>
        /// Controlla se il file fae è serializzante e se no viene restituito il file originario
        /// in base alla versione FE. Se ok restituisce il full name di fileXmlImportSerializzabile
        /// </summary>
        /// <param name="docCorrente"></param>
        /// <param name="fileXmlImportSerializzabile"></param>
        /// <param name="isScaricatoLocalApp"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool GetFileXmlImportSerializzabile(Lanveren.BusinessObject.GestoreFramework.ClsDocumento docCorrente, ref string fileXmlImportSerializzabile, out bool isScaricatoLocalApp, out string err)
        {
            // isScaricatoLocalApp starts true and becomes false only in the branch that falls back
            // to PathCompletoFile, so Elabora deletes every other resolved file after use.
            err = null;
            isScaricatoLocalApp = true;
            fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload;

            // With no id, or an id of 0, an existing download path is used as is, or the stored
            // file path if it is empty. With a real id the file is downloaded first and the
            // refreshed download path is used.
            if (!docCorrente.IdDocumento.HasValue || docCorrente.IdDocumento.Value == 0)
            {
                if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                {
                    isScaricatoLocalApp = false;
                    fileXmlImportSerializzabile = docCorrente.PathCompletoFile;
                }

            }
            else
            {
                docCorrente.DowloadFile();
                fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload;
            }


            string estensione_FileOriginario;
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.TrovaEstensione(fileXmlImportSerializzabile, out estensione_FileOriginario);
            // Only the exact lowercase extensions .p7m and .tsd trigger extraction; the .xml check
            // below lowercases first.
            if (estensione_FileOriginario.Equals(".p7m") || estensione_FileOriginario.Equals(".tsd"))
            {
                Lanveren.BusinessObject.GestoreFramework.ClsSecurity clsSecurity = new Lanveren.BusinessObject.GestoreFramework.ClsSecurity(this);
                // The out argument overwrites the signed path with the extracted file's path, so
                // later steps and Elabora's cleanup work on the extracted file. A success with an
                // empty path counts as a failure, and otherwise the extension is read again from
                // the extracted file.
                if (Lanveren.BusinessObject.GestoreFramework.ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(fileXmlImportSerializzabile, out fileXmlImportSerializzabile, estensione_FileOriginario, true, false))
                {
                    if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                    {
                        err +=Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FirmaFileNonEstratto);
                        return false;
                    }
                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.TrovaEstensione(fileXmlImportSerializzabile, out estensione_FileOriginario);
                }

                else
                {
                    err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FirmaFileNonValida);
                    return false;
                }
            }


            // Catches an empty path for unsigned files too, for example when both path properties
            // were empty.
            if (String.IsNullOrEmpty(fileXmlImportSerializzabile))
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.NomeFileNonValido, new string[] { fileXmlImportSerializzabile });
                return false;
            }

            // The resolved file, extracted or not, must have an .xml extension in any letter case;
            // anything else is reported as an unsupported invoice version.
            if (estensione_FileOriginario.ToLower() != ".xml")
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.FileXmlVersioneFENonGestita);
                return false;
            }

            return true;
        }
        /// <summary>
        /// Enables or disables both toolbar buttons through BeginInvoke, so the change is queued on
        /// the UI thread and applied after the caller returns.
        /// </summary>
        private void AbilitaPulsatiToolbar(bool abilita)
        {

            rdMenuForm.BeginInvoke(new MethodInvoker(delegate ()
            {
                tlbElabora.Enabled = abilita;

                tlbChiudi.Enabled = abilita;
            }));
        }

        /// <summary>
        /// Despite its name, this uses Invoke, so the worker blocks until the status bar change is
        /// applied; from WorkerCompleted, which already runs on the UI thread, the call runs
        /// directly.
        /// </summary>
        private void SetStatusBarBeginInvoke(bool hideStatusBar, bool hideCancelButton)
        {
            this.Invoke(new MethodInvoker(delegate ()
            {
                SetStatusBar(hideStatusBar, hideCancelButton);
            }));
        }

        /// <summary>
        /// Shows the progress bar and the Cancel button, which also disables the menu, then runs
        /// Elabora. Exceptions are reported here and not rethrown, so they do not reach
        /// RunWorkerCompleted as an error, and Result carries Elabora's boolean.
        /// </summary>
        private void BackgroundWorker1_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;
            DoWorkEventArgs eventWorker = e;
            bool retvalue = true;
            try
            {
                bool hideStatusBar = false;
                bool hideCancelButton = false;
                SetStatusBarBeginInvoke(hideStatusBar, hideCancelButton);

                retvalue = Elabora(worker, eventWorker);
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(BackgroundWorker1_DoWork));
            }
            e.Result = retvalue;
        }

        private void BackgroundWorker1_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            WorkerCompleted(sender, e);
        }

        /// <summary>
        /// Runs on the UI thread after the worker stops. A pending close takes priority: the form
        /// closes and the outcome branches below are skipped.
        /// </summary>
        private void WorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            if (closePending)
            {
                // End the task and click on close.  
                this.Close();

                // Reset after Close so that, if something else keeps the form open, a later run
                // does not close it on completion.
                closePending = false;
                return;
            }
            // Cancelled is true when Elabora set Cancel after a CancelAsync request. Error is set
            // only for exceptions that escape DoWork, which catches its own.
            if (e.Cancelled)
            {
                // The user cancelled the operation.
                LblStatusStripBar.Text = GetMsg("C8809AEB-B3FA-4337-9306-0C8EDBC950BE");

            }
            else if (e.Error != null)
            {
                // There was an error during the operation.
                LblStatusStripBar.Text = GetMsg("D4F62311-258F-4C4A-9010-A7051ACDFA35");

                ClsException.GestException(e.Error.Message, enumErrorType.ERRORE, nameof(WorkerCompleted));

            }
            else
            {
                // The operation completed normally.
                LblStatusStripBar.Text = GetMsg("B5166C55-D295-455F-9512-CEF85C82C51B");
            }

            // After any outcome the bar stays visible with its final count, and the Cancel button
            // is hidden, which re-enables the menu.
            bool hideStatusBar = false;
            bool hideCancelButton = true;
            SetStatusBarBeginInvoke(hideStatusBar, hideCancelButton);

            AbilitaPulsatiToolbar(true);

            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// The confirmation message receives the document count as its parameter. Answering No
        /// returns before the toolbar is disabled, and a worker already running is not started
        /// again.
        /// </summary>
        private void tlbElabora_Click(object sender, EventArgs e)
        {
            // avvia elaborazione
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (_listDocumentiElaborare.Count > 0)
                {
                    if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(enumErrore.ConfermaElaborazione,
                        new string[] { Convert.ToString(_listDocumentiElaborare.Count) }) ==
                        Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
                    {
                        return;
                    }
                    if (!BackgroundWorker1.IsBusy)
                    {
                        BackgroundWorker1.RunWorkerAsync();
                    }
                }

                // Buttons are disabled for the run; WorkerCompleted or the Cancel button enables
                // them again.
                AbilitaPulsatiToolbar(false);
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(tlbElabora_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Close();
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE, nameof(tlbChiudi_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Only requests cancellation; the loop stops at its next check, after finishing the
        /// current document. The toolbar buttons are enabled at once, but the menu itself stays
        /// disabled until WorkerCompleted hides the Cancel button.
        /// </summary>
        private void BtnCancelProcess_Click(object sender, EventArgs e)
        {
            BackgroundWorker1.CancelAsync();

            AbilitaPulsatiToolbar(true);
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AggiornaAttributiFeXml));
            this.tlbElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.lblLog = new Telerik.WinControls.UI.RadLabel();
            this.txtRisultato = new Telerik.WinControls.UI.RadTextBox();
            this.radStatusStrip1 = new Telerik.WinControls.UI.RadStatusStrip();
            this.LblStatusStripBar = new Telerik.WinControls.UI.RadLabelElement();
            this.ProgressBar = new Telerik.WinControls.UI.RadProgressBarElement();
            this.BtnCancelProcess = new Telerik.WinControls.UI.RadButtonElement();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // tlbElabora
            // 
            this.tlbElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbElabora.Image = ((System.Drawing.Image)(resources.GetObject("tlbElabora.Image")));
            this.tlbElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbElabora.Name = "tlbElabora";
            this.tlbElabora.Tag = "";
            this.tlbElabora.Text = "Elabora";
            this.tlbElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbElabora.ToolTipText = "Elabora";
            this.tlbElabora.Click += new System.EventHandler(this.tlbElabora_Click);
            // 
            // tlbChiudi
            // 
            this.tlbChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbChiudi.Image = ((System.Drawing.Image)(resources.GetObject("tlbChiudi.Image")));
            this.tlbChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbChiudi.Name = "tlbChiudi";
            this.tlbChiudi.Tag = "Esci";
            this.tlbChiudi.Text = "Chiudi";
            this.tlbChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbChiudi.ToolTipText = "Chiudi";
            this.tlbChiudi.Click += new System.EventHandler(this.tlbChiudi_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblLog);
            this.radPanel1.Controls.Add(this.txtRisultato);
            this.radPanel1.Controls.Add(this.radStatusStrip1);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 357);
            this.radPanel1.TabIndex = 1;
            // 
            // lblLog
            // 
            this.lblLog.Location = new System.Drawing.Point(12, 10);
            this.lblLog.Name = "lblLog";
            this.lblLog.Size = new System.Drawing.Size(100, 19);
            this.lblLog.TabIndex = 34;
            this.lblLog.Text = "Log elaborazione";
            // 
            // txtRisultato
            // 
            this.txtRisultato.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtRisultato.AutoScroll = true;
            this.txtRisultato.Location = new System.Drawing.Point(12, 35);
            this.txtRisultato.Multiline = true;
            this.txtRisultato.Name = "txtRisultato";
            // 
            // 
            // 
            this.txtRisultato.RootElement.StretchVertically = true;
            this.txtRisultato.ReadOnly = true;
            this.txtRisultato.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtRisultato.Size = new System.Drawing.Size(668, 285);
            this.txtRisultato.TabIndex = 33;
            this.txtRisultato.TabStop = false;
            // 
            // radStatusStrip1
            // 
            this.radStatusStrip1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.ProgressBar,
            this.LblStatusStripBar,
            this.BtnCancelProcess});
            this.radStatusStrip1.Location = new System.Drawing.Point(0, 327);
            this.radStatusStrip1.Name = "radStatusStrip1";
            this.radStatusStrip1.Size = new System.Drawing.Size(692, 30);
            this.radStatusStrip1.TabIndex = 32;
            // 
            // LblStatusStripBar
            // 
            this.LblStatusStripBar.Name = "LblStatusStripBar";
            this.radStatusStrip1.SetSpring(this.LblStatusStripBar, false);
            this.LblStatusStripBar.Text = "LblStatusStripBar";
            this.LblStatusStripBar.TextWrap = true;
            // 
            // ProgressBar
            // 
            this.ProgressBar.Name = "ProgressBar";
            this.ProgressBar.SeparatorColor1 = System.Drawing.Color.White;
            this.ProgressBar.SeparatorColor2 = System.Drawing.Color.White;
            this.ProgressBar.SeparatorColor3 = System.Drawing.Color.White;
            this.ProgressBar.SeparatorColor4 = System.Drawing.Color.White;
            this.ProgressBar.SeparatorGradientAngle = 0;
            this.ProgressBar.SeparatorGradientPercentage1 = 0.4F;
            this.ProgressBar.SeparatorGradientPercentage2 = 0.6F;
            this.ProgressBar.SeparatorNumberOfColors = 2;
            this.radStatusStrip1.SetSpring(this.ProgressBar, false);
            this.ProgressBar.StepWidth = 14;
            this.ProgressBar.SweepAngle = 90;
            this.ProgressBar.Text = "";
            // 
            // BtnCancelProcess
            // 
            this.BtnCancelProcess.AutoSize = true;
            this.BtnCancelProcess.Name = "BtnCancelProcess";
            this.BtnCancelProcess.ShowBorder = false;
            this.radStatusStrip1.SetSpring(this.BtnCancelProcess, false);
            this.BtnCancelProcess.Text = "Annulla";
            this.BtnCancelProcess.Click += new System.EventHandler(this.BtnCancelProcess_Click);
            // 
            // rdMenuForm
            // 
            this.rdMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbElabora,
            this.tlbChiudi});
            this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
            this.rdMenuForm.Name = "rdMenuForm";
            this.rdMenuForm.Size = new System.Drawing.Size(692, 50);
            this.rdMenuForm.TabIndex = 0;
            // 
            // frm_AggiornaAttributiFeXml
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 407);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.rdMenuForm);
            this.Name = "frm_AggiornaAttributiFeXml";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Aggiorna attributi da xml fe ricevute";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_AggiornaAttributiFeXml_FormClosing);
            this.Load += new System.EventHandler(this.frm_AggiornaAttributiFeXml_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbChiudi;
        private Telerik.WinControls.UI.RadMenu rdMenuForm;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadStatusStrip radStatusStrip1;
        /// <summary>
        /// Value1 counts processed documents and Maximum is the list size, both set by
        /// InizializzaBinding.
        /// </summary>
        private Telerik.WinControls.UI.RadProgressBarElement ProgressBar;
        private Telerik.WinControls.UI.RadTextBox txtRisultato;
        private Telerik.WinControls.UI.RadLabel lblLog;
        private Telerik.WinControls.UI.RadLabelElement LblStatusStripBar;
        private Telerik.WinControls.UI.RadButtonElement BtnCancelProcess;
        /// <summary>
        /// Created and wired in InitializeDesignComponent rather than in InitializeComponent.
        /// </summary>
        private System.ComponentModel.BackgroundWorker BackgroundWorker1;
        private System.ComponentModel.IContainer components;
        #endregion
    }
}
