/*
 * Shows the dialog that processes certified-mail notifications for active or passive invoices on
 * an IMAP server, plus a connection test and an import of past passive invoices. On load it reads
 * the company code from ClsFramework and, through ClsSyncPec, the company's mail parameters,
 * keeping the archive folder names in two properties that the click handlers and pre-checks use.
 * The process and import buttons first run TestPreSalva and a confirmation, then start one of two
 * BackgroundWorkers that run the ClsSyncPec jobs off the UI thread. Progress text comes back
 * through the static ClsSyncPec.OnProgressUpdate event. Both workers end in WorkerCompleted, which
 * re-enables the controls or finishes a close that was postponed while a worker ran.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls.UI;
using System.IO;

namespace TelerikWinFormGriglie
{
    public partial class FormSyncPec : VELTADEX_RadForm
    {
        /// <summary>
        /// Login and company code, both copied from ClsFramework in FormSyncPec_Load; the company
        /// code selects which parameter records every ClsSyncPec call reads.
        /// </summary>
        public string _UserName { get; set; }
        public string _CodiceDitta { get; set; }
        /// <summary>
        /// Archive folder names for active and passive notifications, set by
        /// LeggiParametriDitteImpInf. Null or empty means no folder is configured, and the move
        /// option is then refused for that invoice type.
        /// </summary>
        public string _CartellaImapAttivo { get; set; }
        public string _CartellaImapPassivo { get; set; }

        /// <summary>
        /// Localized texts filled at the end of InitializeDesignComponent. NOOPZIONE is used as a
        /// format string whose placeholder takes PARAMETRI_INVIO or PARAMETRI_RICEZIONE, naming the
        /// parameter group that lacks a folder.
        /// </summary>
        string NOOPZIONE;
        string DACONFIGURARE;
        string PARAMETRI_INVIO;
        string PARAMETRI_RICEZIONE;

        /// <summary>
        /// BackgroundWorker1 runs notification processing and BackgroundWorker2 runs the import of
        /// past passive invoices; both can be cancelled and both complete through WorkerCompleted.
        /// </summary>
        private BackgroundWorker BackgroundWorker1;
        private BackgroundWorker BackgroundWorker2;
        /// <summary>
        /// Set when the user closes the form while a worker is busy, so that WorkerCompleted closes
        /// the form once the worker has stopped.
        /// </summary>
        private bool closePending = false;

        /// <summary>
        /// InitializeComponent must run first, because InitializeDesignComponent sets and wires the
        /// controls it creates.
        /// </summary>
        public FormSyncPec()
        {
            InitializeComponent();
            InitializeDesignComponent();
        }

        /// <summary>
        /// Creates the workers, sets the default choices (active invoices, move to folder), wires
        /// every event and replaces the designer captions with localized texts. Any exception is
        /// reported through GestException instead of escaping the constructor.
        /// </summary>
        private void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.BackgroundWorker1 = new System.ComponentModel.BackgroundWorker();
                this.BackgroundWorker2 = new System.ComponentModel.BackgroundWorker();

                this.StartPosition = FormStartPosition.CenterScreen;
                this.ShowInTaskbar = false;
                this.HelpButton = true;

                this.MinimumSize = new System.Drawing.Size(600, 300);

                // Active invoices and moving to folder are the starting choices, so the later
                // checks expect an archive folder for active notifications unless the user changes
                // them.
                OpPecFattureAttive.IsChecked = true;
                opSpostaEmail.IsChecked = true;
                LblNomeCartellaImap.Text = DACONFIGURARE;

                this.Load += new EventHandler(FormSyncPec_Load);
                this.FormClosing += new FormClosingEventHandler(FormSyncPec_FormClosing);
                OpPecFattureAttive.Click += new EventHandler(Elaborazioni_Click);
                OpPecFatturePassive.Click += new EventHandler(Elaborazioni_Click);
                opEliminaEmail.Click += new EventHandler(Operazioni_Click);
                opSpostaEmail.Click += new EventHandler(Operazioni_Click);
                BtnTestConnessioneImap.Click += new EventHandler(BtnTestConnessione_Click);
                BtnElabora.Click += new EventHandler(BtnElabora_Click);
                BtnPregressoFePassive.Click += new EventHandler(BtnPregressoFePassive_Click);
                BtnEsci.Click += new EventHandler(BtnEsci_Click);
                BtnAnnulla.Click += new EventHandler(BtnAnnulla_Click);

                // ClsSyncPec raises this static event from the jobs running on the worker threads;
                // OnUpdateLabel marshals the text onto the status strip.
                ClsSyncPec.OnProgressUpdate += new ClsSyncPec.ProgressUpdate(OnUpdateLabel);
                BackgroundWorker1.DoWork += new DoWorkEventHandler(BackgroundWorker1_DoWork);
                BackgroundWorker1.RunWorkerCompleted += new RunWorkerCompletedEventHandler(BackgroundWorker1_RunWorkerCompleted);
                // Cancellation only sets CancellationPending; the ClsSyncPec jobs receive the
                // worker and the DoWork args and must check it themselves.
                BackgroundWorker1.WorkerSupportsCancellation = true;
                BackgroundWorker2.DoWork += new DoWorkEventHandler(BackgroundWorker2_DoWork);
                BackgroundWorker2.RunWorkerCompleted += new RunWorkerCompletedEventHandler(BackgroundWorker2_RunWorkerCompleted);
                BackgroundWorker2.WorkerSupportsCancellation = true;

                // An empty BeginInit/EndInit pair makes the menu finish initializing again after
                // its items were set up.
                radMenu.BeginInit();
                radMenu.EndInit();

                // GESTIONE MULTILINGUA
                this.Text = GetMsg("0857E90B-22EF-4D86-9B0A-6DD035490C68");
                BtnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                BtnElabora.Text = GetMsg("FE3C2844-59AB-49D2-ABEC-74FAEA004AB8");
                BtnPregressoFePassive.Text = GetMsg("66AB929E-E538-4FA7-A0ED-D41356637B7C");
                BtnTestConnessioneImap.Text = GetMsg("6A9F5252-8BB3-44D4-9DC5-3D9B9E27639F");
                LblNomeCartellaImap.Text = GetMsg("2EFE3ACE-A7C8-4293-A6C4-909BCF47CF2A");
                LblStatusStripMessage.Text = GetMsg("B74CEC57-0F1E-4632-8234-9D6238722BBF");
                opEliminaEmail.Text = GetMsg("9FA1A045-DF56-490C-965B-A7AA3C6E7497");
                OpPecFattureAttive.Text = GetMsg("4FA1973F-89C4-4DB8-8E5C-3459309AD84B");
                OpPecFatturePassive.Text = GetMsg("D8266072-DD32-484C-BFCB-2D57F72D0008");
                opSpostaEmail.Text = GetMsg("282C9D00-4E4A-40DB-83D3-3E19C5EC704A");
                radGroupBox1.Text = GetMsg("22743566-398C-4906-ACAD-99B221A50520");
                radGroupBox2.Text = GetMsg("4F1594C1-3057-4D3B-BDEA-B648567D5DF0");

                // These four texts are kept in fields because the click handlers and TestPreSalva
                // build warning messages from them after construction.
                NOOPZIONE = GetMsg("CE091A6B-9DB7-451A-AB7D-7D1506FC6AAF");
                DACONFIGURARE = GetMsg("D62D73DC-F287-48B6-854C-A0F1234B954D");
                PARAMETRI_INVIO = GetMsg("73235494-718F-46CD-B425-65E2514CE0BA");
                PARAMETRI_RICEZIONE = GetMsg("92114A26-87A2-4709-B231-83AAFE212450");
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region Eventi della Funzione
        /// <summary>
        /// While a worker is busy the close is cancelled, the worker is asked to stop and the form
        /// is only hidden; closePending makes WorkerCompleted call Close again. By then IsBusy is
        /// false, so the second close goes through. BackgroundWorker1 is checked before
        /// BackgroundWorker2.
        /// </summary>
        private void FormSyncPec_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (this.BackgroundWorker1.IsBusy)
            {
                this.closePending = true;
                this.BackgroundWorker1.CancelAsync();
                e.Cancel = true;
                this.Hide();
            }
            else if (this.BackgroundWorker2.IsBusy)
            {
                this.closePending = true;
                this.BackgroundWorker2.CancelAsync();
                e.Cancel = true;
                this.Hide();
            }
        }

        /// <summary>
        /// Order matters: the company code must be set before LeggiDatiIniziali reads the
        /// parameters, and the folders are reset to null so a folder from an earlier company cannot
        /// stay.
        /// </summary>
        private void FormSyncPec_Load(object sender, EventArgs e)
        {
            _UserName = ClsFramework.Login;
            _CodiceDitta = ClsFramework.CodiceDitta;
            _CartellaImapAttivo = null;
            _CartellaImapPassivo = null;

            // Reports the starting status through the same static event the jobs use, so the text
            // reaches LblStatusStripMessage through OnUpdateLabel.
            ClsSyncPec.UpdateLabel(String.Format(GetMsg("B74CEC57-0F1E-4632-8234-9D6238722BBF"), _CodiceDitta));
            AbilitaPulsatiToolbar(true);
            LeggiDatiIniziali();
        }
        #endregion Eventi della Funzione

        #region Functions
        /// <summary>
        /// Reloads the folder names, then shows in the label the folder for the selected invoice
        /// type. A failed read is reported but the method goes on and still returns true; the label
        /// keeps its text when the selected type has no folder.
        /// </summary>
        private bool LeggiDatiIniziali()
        {
            try
            {
                string err;
                if (!LeggiParametriDitteImpInf(_CodiceDitta, out err))
                    ClsException.GestException(err, Utility.enumErrorType.ERRORE, "LeggiDatiIniziali");

                if (OpPecFattureAttive.IsChecked &&
                    !String.IsNullOrEmpty(_CartellaImapAttivo))
                    LblNomeCartellaImap.Text = _CartellaImapAttivo;
                if (OpPecFatturePassive.IsChecked &&
                    !String.IsNullOrEmpty(_CartellaImapPassivo))
                    LblNomeCartellaImap.Text = _CartellaImapPassivo;

                return true;
            }
            catch (Exception)
            {
                Cursor.Current = Cursors.Default;
                return false;
            }
        }

        /// <summary>
        /// Reads the parameters again on every change of invoice type, so edits made elsewhere are
        /// picked up. With move selected and no folder for the chosen type, the user is warned, and
        /// the label shows the not-configured text.
        /// </summary>
        private void Elaborazioni_Click(object sender, EventArgs e)
        {
            LeggiDatiIniziali();
            // The sender is told apart by control name, so renaming either radio button in the
            // designer would silently skip its branch.
            if ((sender as RadRadioButton).Name == "OpPecFattureAttive")
            {
                if (String.IsNullOrEmpty(_CartellaImapAttivo) && opSpostaEmail.IsChecked)
                    ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_INVIO), Utility.enumErrorType.ATTENZIONE, "Elaborazioni_Click");

                if (String.IsNullOrEmpty(_CartellaImapAttivo))
                    LblNomeCartellaImap.Text = DACONFIGURARE;
                else
                    LblNomeCartellaImap.Text = _CartellaImapAttivo;
            }
            if ((sender as RadRadioButton).Name == "OpPecFatturePassive")
            {
                if (String.IsNullOrEmpty(_CartellaImapPassivo) && opSpostaEmail.IsChecked)
                    ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_RICEZIONE), Utility.enumErrorType.ATTENZIONE, "Elaborazioni_Click");

                if (String.IsNullOrEmpty(_CartellaImapPassivo))
                    LblNomeCartellaImap.Text = DACONFIGURARE;
                else
                    LblNomeCartellaImap.Text = _CartellaImapPassivo;
            }
        }

        /// <summary>
        /// Only choosing move needs checking, because deleting needs no archive folder. Example:
        /// passive invoices selected, no passive folder, move clicked, so the warning names
        /// PARAMETRI_RICEZIONE.
        /// </summary>
        private void Operazioni_Click(object sender, EventArgs e)
        {
            if ((sender as RadRadioButton).Name == "opSpostaEmail")
            {
                if (String.IsNullOrEmpty(_CartellaImapAttivo) && OpPecFattureAttive.IsChecked)
                    ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_INVIO), Utility.enumErrorType.ATTENZIONE, "Operazioni_Click");

                if (String.IsNullOrEmpty(_CartellaImapPassivo) && OpPecFatturePassive.IsChecked)
                    ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_RICEZIONE), Utility.enumErrorType.ATTENZIONE, "Operazioni_Click");
            }
        }

        /// <summary>
        /// Passing true enables the commands and hides the cancel button; passing false does the
        /// opposite while a worker runs. The menu item changes are queued with BeginInvoke on the
        /// menu's thread, while the radio buttons are set directly on the calling thread.
        /// </summary>
        private void AbilitaPulsatiToolbar(bool abilita)
        {
            radMenu.BeginInvoke(new Action(() =>
            {
                BtnTestConnessioneImap.Enabled = abilita;
                BtnElabora.Enabled = abilita;
                BtnPregressoFePassive.Enabled = abilita;
                BtnEsci.Enabled = abilita;
                BtnAnnulla.Visible = !abilita;
            })
            );
            OpPecFattureAttive.Enabled = abilita;
            OpPecFatturePassive.Enabled = abilita;
            opEliminaEmail.Enabled = abilita;
            opSpostaEmail.Enabled = abilita;
        }

        /// <summary>
        /// Runs TestPreSalva, asks for confirmation, asks a second time when delete is chosen, then
        /// starts BackgroundWorker1. Any No answer returns before the worker starts and leaves the
        /// toolbar enabled.
        /// </summary>
        private void BtnElabora_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (!TestPreSalva())
                    return;

                if (Show(GetMsg("15D0D58D-9628-45C6-8080-CDAAB03DD757"), Utility.MessageBoxButtonsBF.YesNo) ==
                     Utility.DialogResultBF.No)
                    return;

                // Deleting needs a second confirmation, asked here on the UI thread.
                bool eliminaEmail = opEliminaEmail.IsChecked;
                if (eliminaEmail && Show(GetMsg("0340D485-8234-444D-856B-5DA4E565597C"),
                    Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.No)
                    return;

                Cursor.Current = Cursors.WaitCursor;

                // START THE ASYNCHRONOUS OPERATION.
                if (!BackgroundWorker1.IsBusy)
                    BackgroundWorker1.RunWorkerAsync(new bool[] { eliminaEmail, OpPecFattureAttive.IsChecked, OpPecFatturePassive.IsChecked });

                AbilitaPulsatiToolbar(false);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BtnElabora_Click");
            }
        }

        /// <summary>
        /// Same sequence as BtnElabora_Click without the delete question; BackgroundWorker2 needs
        /// no argument because the import uses only the company code.
        /// </summary>
        private void BtnPregressoFePassive_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (!TestPreSalva())
                    return;

                if (Show(GetMsg("1BCC73EB-878D-44EA-AFB3-70D43E5F5F64"), Utility.MessageBoxButtonsBF.YesNo) ==
                     Utility.DialogResultBF.No)
                    return;

                Cursor.Current = Cursors.WaitCursor;

                // START THE ASYNCHRONOUS OPERATION.
                if (!BackgroundWorker2.IsBusy)
                    BackgroundWorker2.RunWorkerAsync();

                AbilitaPulsatiToolbar(false);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BtnPregressoFePassive_Click");
            }
        }

        /// <summary>
        /// Runs the same check as TestPreSalva and shows an information message naming the tested
        /// parameter group, or the error text that VerificaCollegamentoImap returned.
        /// </summary>
        private void BtnTestConnessione_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (ClsSyncPec CtrServ = new ClsSyncPec(null))
                {
                    string err;
                    if (VerificaCollegamentoImap(out err))
                        ClsException.GestException(String.Format(GetMsg("34953184-F977-43E4-B4EB-9EB4B6C0DB14"),
                            (OpPecFattureAttive.IsChecked ? PARAMETRI_INVIO : PARAMETRI_RICEZIONE)),
                            Utility.enumErrorType.INFORMAZIONE, "BtnTestConnessione_Click");
                    else
                        ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BtnTestConnessione_Click");
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BtnTestConnessione_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// CancelAsync only requests a stop, so right after it a running worker is normally still
        /// busy; in that case WorkerCompleted enables the toolbar later. The toolbar is enabled
        /// here only when neither worker is running.
        /// </summary>
        private void BtnAnnulla_Click(object sender, EventArgs e)
        {
            this.BackgroundWorker1.CancelAsync();
            this.BackgroundWorker2.CancelAsync();
            if (!this.BackgroundWorker1.IsBusy && !this.BackgroundWorker2.IsBusy)
                AbilitaPulsatiToolbar(true);
        }

        /// <summary>
        /// For every parameter record, tests the IMAP connection of the selected invoice type when
        /// all six of its fields are filled; records with any field empty are skipped. The first
        /// failed test returns false with its error. Example: two records, the first missing the
        /// password and the second complete and reachable, gives true.
        /// </summary>
        private bool VerificaCollegamentoImap(out string err)
        {
            Cursor.Current = Cursors.WaitCursor;

            err = null;
            bool trovati = false;

            try
            {
                using (ClsSyncPec CtrServ = new ClsSyncPec(null))
                {
                    // ELABORO FATTURE ATTIVE
                    //=======================
                    List<ClsFE_Parametri> clsFe_Parametri = null;
                    // When reading the parameters fails, the loop is skipped, trovati stays false
                    // and the read error in err is replaced by the not-found message.
                    if (CtrServ.LeggiParametriDitteImpInf(_CodiceDitta, out clsFe_Parametri, out err))
                    {
                        foreach (ClsFE_Parametri Rec in clsFe_Parametri)
                        {
                            if (OpPecFattureAttive.IsChecked)
                            {
                                if (!String.IsNullOrEmpty(Rec.imapAddress) &&
                                    !String.IsNullOrEmpty(Rec.imapPort) &&
                                    !String.IsNullOrEmpty(Rec.mailbox) &&
                                    !String.IsNullOrEmpty(Rec.mailboxArchivio) &&
                                    !String.IsNullOrEmpty(Rec.userNamePec) &&
                                    !String.IsNullOrEmpty(Rec.passwordPec))
                                {
                                    trovati = true;

                                    ClsImpInf oImpInf = new ClsImpInf();
                                    oImpInf.Indirizzo = Rec.imapAddress.Trim();
                                    // A port that is not numeric makes Convert.ToInt32 throw; the
                                    // catch reports it and the method returns false, with err
                                    // holding whatever it held before.
                                    oImpInf.Porta = Convert.ToInt32(Rec.imapPort);
                                    oImpInf.Mailbox = Rec.mailbox.Trim();
                                    oImpInf.MailboxArchivio = Rec.mailboxArchivio.Trim();
                                    oImpInf.UserName = Rec.userNamePec.Trim();
                                    oImpInf.Password = Rec.passwordPec.Trim();

                                    if (!CtrServ.VerificaCollegamentoImap(oImpInf, out err))
                                        return false;
                                }
                            }

                            // ELABORO FATTURE PASSIVE
                            //========================
                            if (OpPecFatturePassive.IsChecked)
                            {
                                if (!String.IsNullOrEmpty(Rec.Passive_ImapAddress) &&
                                    !String.IsNullOrEmpty(Rec.Passive_ImapPort) &&
                                    !String.IsNullOrEmpty(Rec.Passive_Mailbox) &&
                                    !String.IsNullOrEmpty(Rec.Passive_MailboxArchivio) &&
                                    !String.IsNullOrEmpty(Rec.Passive_UsernamePec) &&
                                    !String.IsNullOrEmpty(Rec.Passive_PasswordPec))
                                {
                                    trovati = true;

                                    ClsImpInf oImpInf = new ClsImpInf();
                                    oImpInf.Indirizzo = Rec.Passive_ImapAddress.Trim();
                                    oImpInf.Porta = Convert.ToInt32(Rec.Passive_ImapPort);
                                    oImpInf.Mailbox = Rec.Passive_Mailbox.Trim();
                                    oImpInf.MailboxArchivio = Rec.Passive_MailboxArchivio.Trim();
                                    oImpInf.UserName = Rec.Passive_UsernamePec.Trim();
                                    oImpInf.Password = Rec.Passive_PasswordPec.Trim();

                                    if (!CtrServ.VerificaCollegamentoImap(oImpInf, out err))
                                        return false;
                                }
                            }
                        }
                    }
                    if (!trovati)
                        err = GetMsg(String.Format("94564C22-ED55-4536-A9BF-764302A7DC6E", _CodiceDitta));
                    else
                        return true;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "VerificaCollegamentoImap");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;
        }

        /// <summary>
        /// Reads the parameter records for the given company and stores the archive folder names
        /// from the first record only, returning true as soon as that record is read. A folder that
        /// is empty in the record leaves the property unchanged.
        /// </summary>
        private bool LeggiParametriDitteImpInf(string codiceDitta, out string err)
        {
            Cursor.Current = Cursors.WaitCursor;

            err = null;
            bool trovati = false;

            try
            {
                using (ClsSyncPec CtrServ = new ClsSyncPec(null))
                {
                    List<ClsFE_Parametri> clsFe_Parametri = null;
                    if (CtrServ.LeggiParametriDitteImpInf(codiceDitta, out clsFe_Parametri, out err))
                    {
                        foreach (ClsFE_Parametri Rec in clsFe_Parametri)
                        {
                            trovati = true;

                            if (!String.IsNullOrEmpty(Rec.mailboxArchivio))
                                _CartellaImapAttivo = Rec.mailboxArchivio.Trim();
                            if (!String.IsNullOrEmpty(Rec.Passive_MailboxArchivio))
                                _CartellaImapPassivo = Rec.Passive_MailboxArchivio.Trim();
                            return true;
                        }
                        // Reached only when the read succeeded but returned no records; the
                        // not-found text goes into err and the method returns false.
                        if (!trovati)
                            err = GetMsg(String.Format("94564C22-ED55-4536-A9BF-764302A7DC6E", _CodiceDitta));
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LeggiParametriDitteImpInf");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;
        }

        /// <summary>
        /// Checked before starting a job: the IMAP connection first, then, when move is chosen, the
        /// archive folder of the selected type. Each failure is shown to the user and makes the
        /// caller stop before any confirmation.
        /// </summary>
        private bool TestPreSalva()
        {
            using (ClsSyncPec CtrServ = new ClsSyncPec(null))
            {
                string err;
                if (!VerificaCollegamentoImap(out err))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "TestPreSalva");
                    return false;
                }

                if (OpPecFattureAttive.IsChecked && opSpostaEmail.IsChecked && String.IsNullOrEmpty(_CartellaImapAttivo))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_INVIO), Utility.enumErrorType.ATTENZIONE, "TestPreSalva");
                    return false;
                }
                if (OpPecFatturePassive.IsChecked && opSpostaEmail.IsChecked && String.IsNullOrEmpty(_CartellaImapPassivo))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(String.Format(NOOPZIONE, PARAMETRI_RICEZIONE), Utility.enumErrorType.ATTENZIONE, "TestPreSalva");
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Shows the custom message form modally and returns the answer stored in its ret field
        /// once it closes.
        /// </summary>
        private static Utility.DialogResultBF Show(string messaggio, Utility.MessageBoxButtonsBF tipo)
        {
            Lanveren.BusinessObject.Utilities.Utility.frm_Messaggio_Custom frmMessaggioCustom =
                new Lanveren.BusinessObject.Utilities.Utility.frm_Messaggio_Custom(messaggio, tipo);
            frmMessaggioCustom.ShowDialog();
            return frmMessaggioCustom.ret;
        }
        #endregion Functions

        #region Functions for WorkerThread
        /// <summary>
        /// Called by ClsSyncPec from the worker threads as well as from the UI thread; Invoke waits
        /// for the UI thread, so the status text is set before the job goes on.
        /// </summary>
        private void OnUpdateLabel(string messaggio)
        {
            if (this.InvokeRequired)
                this.Invoke(new Action(() =>
                {
                    LblStatusStripMessage.Text = messaggio;
                }));
            else
                LblStatusStripMessage.Text = messaggio;
        }

        /// <summary>
        /// This runs on a worker thread; the delete choice and the invoice type come as the worker
        /// argument, read from the radio buttons on the UI thread.
        /// The worker and the DoWork args are passed down so the processing job has the
        /// cancellation state. Move and delete are exclusive flags on ClsSyncPec.
        /// </summary>
        private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;
            bool result = true;
            string err = null;

            try
            {
                using (ClsSyncPec CtrServ = new ClsSyncPec(null))
                {
                    // The three flags were read on the UI thread in BtnElabora_Click; index 0
                    // decides between deleting and moving, and exactly one of the two properties
                    // on ClsSyncPec ends up true.
                    bool[] scelte = (bool[])e.Argument;
                    bool eliminaEmail = scelte[0];
                    if (!eliminaEmail)
                    {
                        CtrServ.IsSpostaEmail = true;
                        CtrServ.IsEliminaEmail = false;
                    }
                    if (eliminaEmail)
                    {
                        // The second confirmation for deleting was already given on the UI thread.
                        CtrServ.IsEliminaEmail = true;
                        CtrServ.IsSpostaEmail = false;
                    }

                    // ELABORO FATTURE ATTIVE
                    //=======================
                    if (scelte[1])
                    {
                        CtrServ.ScriviLog("****************************************************************************");
                        // Each run is framed in the ClsSyncPec log by separator lines with start
                        // and end times in HH:mm:ss, and errors are written between them.
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() iniziata");
                        if (!CtrServ.ElaboraNotificheAttive(_CodiceDitta, worker, e, out err))
                        {
                            CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() errore: " + err);
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                            result = false;
                        }
                        // LeggiLog runs after the job, whether it succeeded or not, and runs again
                        // after the branch, so with either type chosen it is called twice.
                        if (!CtrServ.LeggiLog(out err))
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() terminata");
                        CtrServ.ScriviLog("****************************************************************************");
                        CtrServ.ScriviLog("");
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(GetMsg("0B0BCD0A-E089-47AB-B9CE-20BCE7189304"), Utility.enumErrorType.INFORMAZIONE, "BackgroundWorker1_DoWork");
                    }
                    else if (scelte[2])
                    {
                        CtrServ.ScriviLog("****************************************************************************");
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() iniziata");
                        if (!CtrServ.ElaboraNotifichePassive(_CodiceDitta, worker, e, out err))
                        {
                            CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() errore: " + err);
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                            result = false;
                        }
                        if (!CtrServ.LeggiLog(out err))
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() terminata");
                        CtrServ.ScriviLog("****************************************************************************");
                        CtrServ.ScriviLog("");
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(GetMsg("0B0BCD0A-E089-47AB-B9CE-20BCE7189304"), Utility.enumErrorType.INFORMAZIONE, "BackgroundWorker1_DoWork");
                    }
                    if (!CtrServ.LeggiLog(out err))
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
                result = false;
            }
            // e.Result stays true unless the job reported failure or an exception was caught; the
            // outcome shown to the user comes from the GestException calls made during the run.
            e.Result = result;
        }

        private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            WorkerCompleted(sender, e);
        }

        /// <summary>
        /// Imports past passive invoices with the same log framing as BackgroundWorker1;
        /// RecordTrovato, set by ElaboraArchiviazioneFePassive, decides whether the no-records
        /// message is logged and shown.
        /// </summary>
        private void BackgroundWorker2_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;
            bool result = true;
            string err = null;

            try
            {
                // IMPORTO PREGRESSO FE PASSIVE
                //=============================
                using (ClsSyncPec CtrServ = new ClsSyncPec(null))
                {
                    CtrServ.ScriviLog("****************************************************************************");
                    CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() iniziata");
                    bool RecordTrovato = false;
                    if (!CtrServ.ElaboraArchiviazioneFePassive(_CodiceDitta, worker, e, out RecordTrovato, out err))
                    {
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() errore: " + err);
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker2_DoWork");
                        result = false;
                    }
                    else
                        if (RecordTrovato)
                    {
                        CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Nessun record trovato da elaborare!");
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Non ci sono record da elaborare. Tutte le notifiche risultano presenti in Business File", Utility.enumErrorType.INFORMAZIONE, "BackgroundWorker2_DoWork");
                    }
                    CtrServ.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() terminata");
                    CtrServ.ScriviLog("****************************************************************************");
                    CtrServ.ScriviLog("");
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(GetMsg("0B0BCD0A-E089-47AB-B9CE-20BCE7189304"), Utility.enumErrorType.INFORMAZIONE, "BackgroundWorker2_DoWork");
                    if (!CtrServ.LeggiLog(out err))
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "BackgroundWorker2_DoWork");
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BackgroundWorker2_DoWork");
                result = false;
            }
            e.Result = result;
        }

        private void BackgroundWorker2_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            WorkerCompleted(sender, e);
        }

        /// <summary>
        /// Runs on the UI thread for both workers. A pending close is finished first and nothing
        /// else is updated; otherwise the status strip shows cancelled, failed or completed, and
        /// the toolbar is enabled again. e.Error is set only by an exception that escapes DoWork,
        /// since both DoWork handlers catch their own.
        /// </summary>
        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (this.closePending)
            {
                this.Close();
                this.closePending = false;
            }
            else
            {
                if (e.Cancelled)
                    LblStatusStripMessage.Text = GetMsg("8429DED2-2C49-4C12-BDE2-2FB91A5EBF8E");
                else
                if (e.Error != null)
                {
                    LblStatusStripMessage.Text = GetMsg("939660D3-2592-4FF1-BD9A-C600D36AAA6C");
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(e.Error.Message, Utility.enumErrorType.ERRORE, "WorkerCompleted");
                }
                else
                    LblStatusStripMessage.Text = GetMsg("D5110E70-FDBC-4ADB-A1E3-28710A847EF2");

                AbilitaPulsatiToolbar(true);
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion
    }
}
