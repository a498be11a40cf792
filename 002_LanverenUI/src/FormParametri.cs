/*
 * Runs the program as a tray application that stores update settings and checks for software
 * updates. The constructor reads the connection state once, and that flag decides whether texts
 * are localized and whether Load does anything at all. Shown hides the form, so the app starts in
 * the tray. The notify icon's context menu opens the settings, runs a manual check or exits. A
 * System.Threading.Timer calls RunProc_1 every N minutes, where N is the stored interval. That
 * check prompts, raises a balloon tagged with a notification kind, or installs components
 * automatically, and NotifyIcon_BalloonTipClicked picks its branch from that tag. Accepted updates
 * end in EseguiAggiornamentiUI, which starts an external program and exits. Static BFLive progress
 * events drive a separate progress form.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.ServiceProcess;
using System.Text;
using System.Windows.Forms;

using Lanveren.BusinessObject;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Resources;


namespace Lanveren.UI
{
    public partial class FormParametri : VELTADEX_RadForm
    {
        #region MENU

        /// <summary>
        /// Italian fallback texts for the tray menu; InitializeDesignComponent replaces all three
        /// with GetMsg lookups only when the connection is active, so they must be set before the
        /// menu items are built.
        /// </summary>
        private string MENUITEM_1_TEXT = "Aggiornamenti software";

        private string MENUITEM_2_TEXT = "Informazioni di base";

        private string MENUITEM_3_TEXT = "Esci";

        #endregion

        #region TIMER

        /// <summary>
        /// Null until StartTimer runs with a positive interval; RunProc_1 also locks on this
        /// instance to keep overlapping callbacks from running at once.
        /// </summary>
        private System.Threading.Timer _timeExecuteProc_1 = null;
        /// <summary>
        /// Last due time and period in milliseconds passed to Change; StartTimerExecute_proc_1
        /// compares against them and skips Change when neither differs. Both start at 0.
        /// </summary>
        private double scheduledTimeProc_1;
        private double timeBetweenEachRunProc_1;

        #endregion

        #region NOTIFY
        /// <summary>
        /// Replaced by a new instance every time BFLive asks to show progress, and closed when it
        /// asks to hide it.
        /// </summary>
        private FormProgressBar oFormProgressBar;

        private const string NOTIFY_ICONTEXT = "BF Live";
        private const string NOTIFY_BALLOONTIP_TITLE = "BF Live";

        /// <summary>
        /// Program and arguments started by EseguiAggiornamentiUI: the updater with "/live" for a
        /// normal update, or the setup file with the master install argument when isMaster is true.
        /// </summary>
        private const string FILENAME_PROGRAM_EXE = "AggiornaProgrammi.exe";
        private const string FILENAME_PROGRAM_EXE_ARGS = "/live";
        private const string FILENAME_PROGRAM_SETUP_ARGS = "/install=\"master\"";
        #endregion

        #region VARIABLES
        /// <summary>
        /// The context menu and icon live for the whole process and are disposed only in
        /// Exit_Click.
        /// </summary>
        private ContextMenuStrip contextMenu = new ContextMenuStrip();
        private NotifyIcon notifyIcon = new NotifyIcon();
        /// <summary>
        /// Holds the stored settings and performs every check, download and install called here;
        /// disposed in Exit_Click.
        /// </summary>
        private BusinessObject.BFLive oBFLive = new BusinessObject.BFLive();

        /// <summary>
        /// Title pattern filled by GetVersione with the version string read from BFLive.
        /// </summary>
        private const string FORM_TITLE = "BF LIVE {0}";

        /// <summary>
        /// Windows service name looked up by IsFEGatewaySvcInstalled.
        /// </summary>
        private const string NOME_FILE_FEGATEWAY_SVC = "FEGateway Servizio";
        
        
        #endregion


        /// <summary>
        /// Starts true and is overwritten in the constructor and on every Parametri_Click.
        /// </summary>
        bool _isConnessioneAttiva = true;

        #region INIT
        
        public FormParametri()
        {
            // Read before InitializeDesignComponent because that method uses the flag to choose
            // between fallback and localized texts.
            _isConnessioneAttiva = this.IsConnessioneAttiva;

            using (ClsSecurity oSecurity = new ClsSecurity(null))
            {
                oSecurity.ImpostaFrameworkCodLinguaFromRecentFile();
            }

            // The progress form gets the connection flag; BFLive_ProgressBarVisible later creates
            // parameterless instances instead.
            oFormProgressBar = new FormProgressBar(_isConnessioneAttiva);

            InitializeComponent();
            // Runs after InitializeComponent because it overwrites designer texts and wires events
            // on the designer controls.
            InitializeDesignComponent();

        }

        void FormParametri_Load(object sender, EventArgs e)
        {
            // Without a connection the form only reports the problem: no single-instance check, no
            // version in the title and no update timer.
            if (!_isConnessioneAttiva)
            {
                GestException("Attenzione! Non è stato possibile verificare la connessione al server SQL", Utility.enumErrorType.Exception);
                return;
            }

            // Returns true after calling Application.Exit, so a second instance or a non-master on
            // a server OS never starts its timer.
            if (GetDaemonInstance()) return;
            
            GetVersione();
            StartTimer();
        }

        void FormParametri_FormClosing(object sender, FormClosingEventArgs e)
        {
            // CloseReason.UserClosing becomes "USERCLOSING" here. Only a user close is cancelled
            // and turned into hiding to the tray; Application.Exit from Exit_Click or
            // EseguiAggiornamentiUI arrives with a different reason and closes normally.
            if (e.CloseReason.ToString().ToUpper()== "USERCLOSING")
            {
                WindowState = FormWindowState.Minimized;
                // Clearing the flag tells later update steps that the window is not open, so
                // automatic component installs may skip their prompts.
                oBFLive.GetWindowStateNormal = false;
                this.Hide();

                this.ShowInTaskbar = false;
                notifyIcon.Visible = true;
                e.Cancel = true;
            }
        }

        void FormParametri_Resize(object sender, EventArgs e)
        {
            // Keeps a minimized form out of sight, since it is reopened from the tray icon rather
            // than the taskbar.
            if (WindowState == FormWindowState.Minimized)
            {
                this.Hide();
            }
        }

        void FormParametri_Shown(object sender, EventArgs e)
        {
            // Hides the form as soon as it first appears, so the program starts as a tray icon
            // only.
            this.WindowState = FormWindowState.Minimized;
            oBFLive.GetWindowStateNormal = false;
            this.Hide();
        }

        #endregion


        #region DESIGN

        /// <summary>
        /// Sets window defaults, wires all event handlers and builds the tray menu, then loads the
        /// stored settings into the controls. The default texts from the designer stay unless the
        /// connection is active. Any exception is logged rather than thrown, so the constructor
        /// still completes.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                #region Default
                this.StartPosition = FormStartPosition.CenterScreen;
                this.ShowInTaskbar = false;
                this.HelpButton = true;
                this.MaximizeBox = false;
                this.MinimumSize = new System.Drawing.Size(600, 400);
                this.MinimizeBox = false;
                
                // Events
                this.Shown += new System.EventHandler(this.FormParametri_Shown);
                this.Resize += new System.EventHandler(this.FormParametri_Resize);
                this.Load += new System.EventHandler(this.FormParametri_Load);
                this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormParametri_FormClosing);
                BtnEsci.Click += BtnEsci_Click;
                BtnSalva.Click += BtnSalva_Click;
                notifyIcon.DoubleClick += NotifyIcon_DoubleClick;

                BtnVerificaEnviroment.Click += BtnVerificaEnviroment_Click;
                BtnVerificaEnviromentOnline.Click += BtnVerificaEnviromentOnline_Click;
                BtnVerificaAggiornamenti.Click += BtnVerificaAggiornamenti_Click;
                BtnForzaScaricoUltimoSetup.Click += BtnForzaScaricoUltimoSetup_Click;
                
                // These are static BFLive events, so progress raised by any BFLive instance
                // reaches this form's progress handlers.
                BusinessObject.BFLive.ProgressBarValueChange += BFLive_ProgressBarValueChange;
                BusinessObject.BFLive.ProgressBarValueMinMaxValue += BFLive_ProgressBarValueMinMaxValue;
                BusinessObject.BFLive.ProgressBarVisible += BFLive_ProgressBarVisible;
                BusinessObject.BFLive.ProgressBarLabelTitle += BFLive_ProgressBarLabelTitle;
                // Closes the progress form created in the constructor, so no progress window shows
                // until BFLive asks for one.
                BFLive_ProgressBarVisible(false);
                //MENU
                notifyIcon.Icon = GlobalResources.favicon;
                notifyIcon.Text = NOTIFY_ICONTEXT;
                notifyIcon.Visible = true;
                notifyIcon.BalloonTipClicked += NotifyIcon_BalloonTipClicked;
                // Startup balloon tagged NONE, which matches none of the branches in
                // NotifyIcon_BalloonTipClicked, so clicking it does nothing.
                NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Errore_Daemon_Start),
                                System.Windows.Forms.ToolTipIcon.Info, EnumTipoNotifica.NONE);

                if (_isConnessioneAttiva)
                {
                    // The arguments are message keys resolved by GetMsg; they are used only while
                    // the connection is active.
                    MENUITEM_1_TEXT = GetMsg("351F4D5C-6697-4042-9FB5-C7AB1C6CCA99");
                    MENUITEM_2_TEXT = GetMsg("44DE2F57-A434-4C6B-ABB7-A888CFA77535");
                    MENUITEM_3_TEXT = GetMsg("3870AB6D-84B9-4375-A429-8299777F64B8");
                }

                // Menu order is check updates, open settings, separator, exit; the items capture
                // the texts as they are at this moment.
                ToolStripMenuItem MenuItem1 = new ToolStripMenuItem(MENUITEM_1_TEXT, null, Aggiornamenti_Click);
                ToolStripMenuItem MenuItem2 = new ToolStripMenuItem(MENUITEM_2_TEXT, null, Parametri_Click);
                ToolStripSeparator MenuItemSep = new ToolStripSeparator();
                ToolStripMenuItem MenuItem3 = new ToolStripMenuItem(MENUITEM_3_TEXT, null, Exit_Click);

                contextMenu.Items.Add(MenuItem1);
                contextMenu.Items.Add(MenuItem2);
                contextMenu.Items.Add(MenuItemSep);
                contextMenu.Items.Add(MenuItem3);
                notifyIcon.ContextMenuStrip = contextMenu;

                #endregion
                
                #region CONTROL

                // Negative stored intervals show as 0, which the label describes as disabled; the
                // designer caps the spin editor at 999.
                TxtIntervalloMinAgg.Value = (oBFLive.Setting_IntervalloMinAgg > 0 ? oBFLive.Setting_IntervalloMinAgg : 0)  ;
                chkAbilitaLog.Checked = oBFLive.Setting_AbilitaLog;
                chkAbilitaInstallCompAuto.Checked = oBFLive.Setting_AbilitaInstallCompAuto;
                // Always opens on the page with the manual procedure buttons.
                RadPageView.SelectedPage = PageViewLogin;
                #endregion


                if (_isConnessioneAttiva)
                {
                    #region PAGINA 1

                    PageViewLogin.Text = GetMsg("C33139AF-F1BE-460E-BC27-AEACA587D649");

                    radGroupBox1.Text = GetMsg("FCC78300-D817-433D-A40D-1C41F10A1D1E");
                    BtnForzaScaricoUltimoSetup.Text = GetMsg("117D5539-FA61-41AA-861D-A3720C1A6A62");
                    BtnVerificaAggiornamenti.Text = GetMsg("6E3067CE-17D9-4BB2-8109-2965EE80D800");
                    BtnVerificaEnviroment.Text = GetMsg("F7C43065-1747-4A02-93B1-662B3EA8CDFA");
                    BtnVerificaEnviromentOnline.Text = GetMsg("7C7FC6D5-63F5-4878-A650-522C6A3CEA5B");

                    #endregion

                    #region PAGINA 2

                    PageViewParametri.Text = GetMsg("73C58175-D4A0-4259-9920-55C3803B46F2");

                    radLabel4.Text = GetMsg("ED45592A-8C2C-4122-AA46-5788C1BE73C4");

                    chkAbilitaInstallCompAuto.Text = GetMsg("88DBDFCB-6DF1-4462-A96C-82581D030DCA");
                    chkAbilitaLog.Text = GetMsg("2948E357-8522-45B9-AD06-06DAEE58B460");
                    #endregion

                }

              
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Exception, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region METODI

        /// <summary>
        /// Confirms, then checks online with the three-out overload. Only when an online update is
        /// reported does it download the setup and, after a second confirmation, start the master
        /// setup. Parametri_Click enables this button only for a master.
        /// </summary>
        private void BtnForzaScaricoUltimoSetup_Click(object sender, EventArgs e)
        {

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                Utility.DialogResultBF result = FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Specifica), Utility.MessageBoxButtonsBF.YesNo);
                if (result == Utility.DialogResultBF.No)
                {
                    return;
                }

                bool IsAggiornamentiLocali;
                bool IsAggiornamentiOnLine;
                string MsgErr;

                // verifico se ci sono aggiornamenti online
                if (oBFLive.ControllaAggiornamentiOnline(out IsAggiornamentiLocali, out IsAggiornamentiOnLine, out MsgErr))
                {
                    if (IsAggiornamentiOnLine)
                    {
                        // A failed download shows the returned message; a failed online check
                        // falls through silently.
                        if (oBFLive.ScaricaSetupLocale(out MsgErr))
                        {
                            if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi),
                                    Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                            {

                                EseguiAggiornamentiUI(true);
                            }
                        }
                        else
                        {
                            GestException(MsgErr, Utility.enumErrorType.Exception);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Runs the local handshake and reports either a success message or the error text it
        /// returned.
        /// </summary>
        private void BtnVerificaEnviroment_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                string MsgErr;
                if (oBFLive.Handshake(out MsgErr))
                {
                    GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_VerificaAmbiente_OK), Utility.enumErrorType.Message);
                }
                else
                {
                    GestException(MsgErr, Utility.enumErrorType.Exception);
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Same flow as the local check, but against the online handshake.
        /// </summary>
        private void BtnVerificaEnviromentOnline_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                string MsgErr;
                if (oBFLive.HandshakeOnline(out MsgErr))
                {
                    GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_VerificaAmbienteOnline_OK), Utility.enumErrorType.Message);
                }
                else
                {
                    GestException(MsgErr, Utility.enumErrorType.Exception);
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void BtnVerificaAggiornamenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The manual check reads the stored settings from oBFLive, not the edited
                // controls, so it refuses to run while any edit is unsaved.
                if (TestPreSalva() == true)
                {
                    FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_RichiestaControlloManuale_DatiModificati), Utility.MessageBoxButtonsBF.OK);
                    return;
                }

                Utility.DialogResultBF result = FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Specifica), Utility.MessageBoxButtonsBF.YesNo);
                if (result == Utility.DialogResultBF.No)
                {
                    return;
                }

                // Reuses the tray menu's full check flow, including reopening the window.
                Aggiornamenti_Click(this, new EventArgs());
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Only hides the window; the process and its timer keep running.
            this.Hide();
        }
        private void BtnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            
            try
            {
                // Salva reports its own errors and returns false, so only success shows a message
                // here.
                if (Salva() == true)
                {
                    GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Salvataggio_OK), Utility.enumErrorType.Message);
                }
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Refreshes the connection state on every open and opens nothing without it. Otherwise it
        /// marks the window as normal, so later component steps always prompt, and enables the
        /// forced setup download only on a master. Exceptions are swallowed.
        /// </summary>
        void Parametri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                _isConnessioneAttiva = this.IsConnessioneAttiva;
                if (!_isConnessioneAttiva)
                {
                    GestException("Attenzione! Non è stato possibile verificare la connessione al server SQL", Utility.enumErrorType.Exception);
                    return;
                }
                oBFLive.GetWindowStateNormal = true;
                BtnForzaScaricoUltimoSetup.Enabled = oBFLive.IsBFLiveMaster();
                this.Show();
                this.WindowState = FormWindowState.Normal;
                this.Activate();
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
        /// Full manual check. It opens the window, creates the root folders, runs the local check,
        /// then always runs the online check, and finally reports whatever error text MsgErr holds
        /// by the end. MsgErr is shared by every call, so only the last error set survives.
        /// </summary>
        void Aggiornamenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            bool IsAggiornamentiLocali = false;
            bool IsAggiornamentiOnLine = false;
            string MsgErr = null;
            bool ControllaUpdateLocale = false;
            bool ControllaUpdateOnLine = false;
            try
            {
                //visualizzo parametri
                Parametri_Click(this, new EventArgs());
                //verifico 
                if (oBFLive.CreaRootCartelle(out MsgErr))
                {
                    if (oBFLive.ControllaAggiornamentiLocali(ref IsAggiornamentiLocali, ref ControllaUpdateLocale, ref MsgErr))
                    {
                        // Three outcomes of the local check: local updates disabled,
                        // IsAggiornamentiLocali false (offer to run the updater), or true (report
                        // that a local setup version is present).
                        if (ControllaUpdateLocale == false)
                        {
                            GestException("Aggiornamenti Locali Automatici non abilitati", Utility.enumErrorType.Message);
                        }
                        else if (IsAggiornamentiLocali == false)
                        {
                            if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                            {
                                EseguiAggiornamentiUI(false);
                            }
                        }
                        else
                        {
                            GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_VersioneSetupLocalePresente), Utility.enumErrorType.Message);
                        }

                        if (oBFLive.ControllaAggiornamentiOnline(ref IsAggiornamentiLocali, ref IsAggiornamentiOnLine, ref ControllaUpdateOnLine, ref MsgErr))
                        {
                            if (ControllaUpdateOnLine)
                            {
                                // IsAggiornamentiLocali is passed by ref again and may be changed
                                // by the online check. A false value leads to offering to download
                                // the release named by LeggiReleaseSetupFormat, then to running
                                // the master setup.
                                if (IsAggiornamentiLocali == false)
                                {
                                    if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkDownload_Setup_BF, new string[] { oBFLive.LeggiReleaseSetupFormat() }),
                                                Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                                    {
                                        if (oBFLive.ScaricaSetupLocale(out MsgErr) == true)
                                        {
                                            if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                                            {
                                                EseguiAggiornamentiUI(true);
                                            }

                                        }
                                    }
                                }
                                else
                                {
                                    GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_VersioneSetup_OnLine_Installata), Utility.enumErrorType.Message);

                                    // Components are handled only when the setup is installed and
                                    // IsAggiornamentiOnLine is false; otherwise a message says
                                    // components are not installed.
                                    if (IsAggiornamentiOnLine == false)
                                    {
                                        bool toDo = true;
                                        // A prompt appears unless automatic install is enabled and
                                        // the window is hidden. In this method the window has just
                                        // been shown, so normally it prompts.
                                        if (oBFLive.Setting_AbilitaInstallCompAuto == false || oBFLive.GetWindowStateNormal == true)
                                        {
                                            toDo = (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Download_Aggiornamento_Componenti, new string[] { oBFLive.LeggiReleaseCompFormat() }),
                                                  Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes);

                                        }
                                        if (toDo)
                                        {

                                            if (oBFLive.ScaricaSetupComponentiLocale(ref MsgErr) == true)
                                            {
                                                // Same condition again before installing: automatic
                                                // mode with a hidden window installs without asking.
                                                if ((oBFLive.Setting_AbilitaInstallCompAuto == false || oBFLive.GetWindowStateNormal) == true)
                                                {
                                                    toDo = (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkInstalla_Setup_Componenti),
                                                        Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes);

                                                }
                                                if (toDo)
                                                {
                                                    oBFLive.ElaboraAggiornamentoComponenti(ref MsgErr);
                                                }
                                            }
                                        }
                                    }
                                    else
                                    {
                                        GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_ComponentiAioNonInstallati), Utility.enumErrorType.Message);
                                    }
                                }

                            }
                        }
                    }
                }
                // Null or empty means no step reported an error.
                if (MsgErr != null && MsgErr.Length > 0)
                {
                    GestException(MsgErr, Utility.enumErrorType.Exception);
                }
            }
            catch (Exception ex)
            {
                // Shows the inner exception when there is one, otherwise the exception itself.
                GestException((ex.InnerException ?? ex).ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        void Exit_Click(object sender, EventArgs e)
        {
            // Only an explicit Yes quits; any other answer keeps the tray app running.
            Utility.DialogResultBF result = FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Specifica), Utility.MessageBoxButtonsBF.YesNo);
            if (result != Utility.DialogResultBF.Yes)
            {
                return;
            }
            
            // Releases the tray icon, menu, progress form and BFLive before exiting, so the icon
            // does not linger after the process ends.
            contextMenu.Dispose();
            notifyIcon.Dispose();
            oFormProgressBar.Dispose();
            oBFLive.Dispose();
            Application.Exit();
        }

        #region NOTIFY
        void NotifyIcon_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking the tray icon behaves like the settings menu item, including its
            // connection check.
            Parametri_Click(sender, e);
        }
        /// <summary>
        /// Picks its action from the int stored in the icon's Tag by the last NotificaMessaggio
        /// call. LOCAL offers the updater, ONLINE offers the setup download and then the master
        /// setup, and ONLINE_COMP downloads and installs components. NONE matches nothing.
        /// </summary>
        void NotifyIcon_BalloonTipClicked(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The branches are not exclusive in form, but one Tag value matches at most one of
                // them.
                if ((int)((NotifyIcon)sender).Tag == (int)EnumTipoNotifica.LOCAL)
                {

                    if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                    {
                        EseguiAggiornamentiUI(false);
                        
                    }
                }
                if ((int)((NotifyIcon)sender).Tag == (int)EnumTipoNotifica.ONLINE)
                {
                    //visualizzo parametri
                    Parametri_Click(this, new EventArgs());

                    string MsgErr;
                    if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkDownload_Setup_BF, new string[] { oBFLive.LeggiReleaseSetupFormat() }),
                                Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                    {

                        if (oBFLive.ScaricaSetupLocale(out MsgErr) == true)
                        {
                            if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                            {
                                EseguiAggiornamentiUI(true);
                            }
                        }
                        else
                        {
                            GestException(MsgErr, Utility.enumErrorType.Exception);
                        }
                    }
                }
                if ((int)((NotifyIcon)sender).Tag == (int)EnumTipoNotifica.ONLINE_COMP)
                {
                    string MsgErr = null;

                    bool toDo = true;
                    // RunProc_1 enters here directly in automatic mode. With the window hidden and
                    // automatic install enabled, nothing is shown and both prompts are skipped, so
                    // components download and install silently.
                    if (oBFLive.Setting_AbilitaInstallCompAuto == false || oBFLive.GetWindowStateNormal == true)
                    {
                        Parametri_Click(this, new EventArgs());
                        toDo = (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_Download_Aggiornamento_Componenti, new string[] { oBFLive.LeggiReleaseCompFormat() }),
                                Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes);

                    }
                    if (toDo)
                    {
                        if (oBFLive.ScaricaSetupComponentiLocale(ref MsgErr) == true)
                        {
                            if ((oBFLive.Setting_AbilitaInstallCompAuto == false || oBFLive.GetWindowStateNormal) == true)
                            {
                                toDo = (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkInstalla_Setup_Componenti), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes);

                            }
                            if (toDo)
                            {
                                oBFLive.ElaboraAggiornamentoComponenti(ref MsgErr);
                            }
                        }
                        else
                        {
                            // Only a failed component download is reported here; errors from
                            // ElaboraAggiornamentoComponenti stay in MsgErr.
                            GestException(MsgErr, Utility.enumErrorType.Exception);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Utility.enumErrorType.Exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #endregion

        //Gestione Messaggi
        private static Utility.DialogResultBF Show(string messaggio, Utility.MessageBoxButtonsBF tipo)
        {
            // Remembers the wait cursor because the modal dialog may reset it, then restores it
            // after ShowDialog so callers inside a busy section keep it. Returns the button chosen
            // in the custom dialog.
            bool isWaitCursor = (Cursor.Current == Cursors.WaitCursor);
            var f = new Utility.frm_Messaggio_Custom(messaggio, tipo);
            f.ShowDialog();
            Cursor.Current = (isWaitCursor ? Cursors.WaitCursor : Cursors.Default);
            return f.ret;
        }

        //Gestione Applicazione

        //GET
        void GetVersione()
        {
            // Example: a version string "1.2" gives the title "BF LIVE 1.2".
            Text = string.Format(FORM_TITLE, oBFLive.LeggiParametriVersione());
        }
        private bool GetDaemonInstance()
        {
            // The count includes the current process. Two processes with the entry assembly's file
            // name mean another instance is already running, so this one exits.
            if (Process.GetProcessesByName(Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly().Location)).Count() > 1)
            {
                Application.Exit();
                return true;
            }


            // On a Windows Server OS only a master instance may keep running.
            if (Utility.clsUtilitySecurity.IsWindowsServerOS() && oBFLive.IsBFLiveMaster() == false)
            {

                Application.Exit();
                return true;

            }
            return false;
        }

        /// <summary>
        /// Hashes the UTF-16 bytes of the input with SHA-512 and returns lowercase hex. The 64 hash
        /// bytes give a 128-character string.
        /// </summary>
        string ComputeHashSHA2(string input)
        {
            byte[] data = System.Text.UnicodeEncoding.Unicode.GetBytes(input);

            using (SHA512 sha = new SHA512Managed())
            {
                StringBuilder hash = new StringBuilder();
                byte[] crypto = sha.ComputeHash(data);
                foreach (byte bit in crypto)
                {
                    hash.Append(bit.ToString("x2"));
                }
                return hash.ToString();
            }
        }

        /// <summary>
        /// Writes the two checkboxes as "True"/"False" strings on every call. The interval is
        /// written only when the editor has text and its value differs from the stored one, and
        /// only then is the timer restarted. Exceptions are shown and turn into false.
        /// </summary>
        bool Salva()
        {
            bool blnRett;

            try
            {
                // Moves focus to the page view, so an editor that still holds focus leaves its
                // edit before its value is read.
                RadPageView.Focus();
                //salvo
                oBFLive.SetSetting("abilita_log", chkAbilitaLog.Checked.ToString());
                oBFLive.SetSetting("abilita_install_componenti_auto", chkAbilitaInstallCompAuto.Checked.ToString());
                if (TxtIntervalloMinAgg.Text.Length > 0 && TxtIntervalloMinAgg.Value != oBFLive.Setting_IntervalloMinAgg)
                {
                    oBFLive.SetSetting("intervallo_min_aggiornamento", TxtIntervalloMinAgg.Value.ToString());
                    // StartTimer reads the interval back through GetSetting, so it must run after
                    // SetSetting to pick up the new value.
                    StartTimer();
                }
                blnRett = true;
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Utility.enumErrorType.Exception);
                return false;
            }
            return blnRett;
        }

        /// <summary>
        /// True when any of the three editable values differs from what oBFLive holds; it drives
        /// the unsaved-changes refusal in BtnVerificaAggiornamenti_Click.
        /// </summary>
        bool TestPreSalva()
        {
            if (this.TxtIntervalloMinAgg.Value != oBFLive.Setting_IntervalloMinAgg)
            {
                return true;
            }
            if (this.chkAbilitaLog.Checked != oBFLive.Setting_AbilitaLog)
            {
                return true;
            }
            if (this.chkAbilitaInstallCompAuto.Checked != oBFLive.Setting_AbilitaInstallCompAuto)
            {
                return true;
            }

            return false;
        }


        #region NOTIFY

        void NotificaMessaggio(string titolo, string testo, ToolTipIcon icona, EnumTipoNotifica tag)
        {
            // Stored as an int because NotifyIcon_BalloonTipClicked casts Tag to int to choose its
            // branch. A later notification overwrites the kind of an earlier one that was not
            // clicked.
            notifyIcon.Tag = (int)tag;
            notifyIcon.BalloonTipIcon = icona;
            notifyIcon.BalloonTipTitle = titolo;
            notifyIcon.BalloonTipText = testo;
            notifyIcon.ShowBalloonTip(10000);
        }

        #endregion

        /// <summary>
        /// Returns true only if the service exists and is Running. A missing service throws in
        /// ServiceController and gives false, like a stopped one.
        /// </summary>
        bool IsFEGatewaySvcInstalled()
        {
            try
            {
                using (ServiceController svc = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                {
                    if (svc.Status == ServiceControllerStatus.Running)
                    {
                        return true;
                    }
                }
            }
            catch
            {
            }
            return false;
        }



        /// <summary>
        /// Returns true after showing the SQL connection warning when the connection is down, and
        /// false without doing anything otherwise.
        /// </summary>
        private bool GestSqlException(bool isConnessioneAttiva)
        {
            if (isConnessioneAttiva) return false;
            GestException("Attenzione! Non è stato possibile verificare la connessione al server SQL", Utility.enumErrorType.Exception);
            return true;
        }

        /// <summary>
        /// Sets the shared static ClsException options before each message, so every message here
        /// is shown as a warning whatever other code set before.
        /// </summary>
        void GestException(string messaggio, Utility.enumErrorType enumTipoErrore)
        {
            Utility.ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.SOLOWARNING;
            Utility.ClsException.VisualizzaMessaggio = true;
            Utility.ClsException.GestException(messaggio, enumTipoErrore, "GestException");
        }

        /// <summary>
        /// Downloads the UI update, starts either the setup file named by LeggiNomeFileSetup with
        /// the master install argument or the updater with "/live", and quits. The external program
        /// starts from the current directory.
        /// </summary>
        private void EseguiAggiornamentiUI(bool isMaster)
        {
            

            string MsgErr;
            oBFLive.ScaricaAggiornamentoUI(out MsgErr);

            //start processo di update
            ProcessStartInfo proc = new ProcessStartInfo();

            proc.CreateNoWindow = true;
            proc.UseShellExecute = true;
            proc.WorkingDirectory = Environment.CurrentDirectory;
            proc.FileName = (isMaster ? oBFLive.LeggiNomeFileSetup(ref MsgErr) : FILENAME_PROGRAM_EXE);
            if (isMaster)
            {
                proc.Arguments = FILENAME_PROGRAM_SETUP_ARGS;
            }
            else
            {
                proc.Arguments = FILENAME_PROGRAM_EXE_ARGS;
                
            }
            // Application.Exit follows immediately; the started program runs on its own.
            Process.Start(proc);
            Application.Exit();
        }

        #region TIMER

        /// <summary>
        /// Reads the stored interval as an integer, and a missing or non-numeric value parses to 0.
        /// The old timer is always disposed first. A value of 0 or less leaves the automatic check
        /// off until a positive interval is saved.
        /// </summary>
        void StartTimer()
        {
            int IntervalloMinAgg = 0;
            Int32.TryParse(oBFLive.GetSetting("intervallo_min_aggiornamento"), out IntervalloMinAgg);
            int timeInMinute = 0;
            if (_timeExecuteProc_1 != null) { _timeExecuteProc_1.Dispose(); }

            if (IntervalloMinAgg > 0)
            {
                System.Threading.TimerCallback callback = new System.Threading.TimerCallback(RunProc_1);
                // TimeSpan(0, n, 0) is n minutes, so the first check runs after one interval and
                // then repeats every interval.
                _timeExecuteProc_1 = new System.Threading.Timer(callback, null, new TimeSpan(0, IntervalloMinAgg, timeInMinute), new TimeSpan(0, IntervalloMinAgg, 0));
                StartTimerExecute_proc_1(new TimeSpan(0, IntervalloMinAgg, timeInMinute), new TimeSpan(0, IntervalloMinAgg > 0 ? IntervalloMinAgg : 60, 0));
            }
        }

        /// <summary>
        /// Turns the requested start time and period into milliseconds and calls Change only when
        /// they differ from the last applied values. Example: a 5-minute interval gives 300000 ms
        /// for both; timeFromNow is 1, so dueTime is 299999 and Change(299999, 300000) is applied.
        /// </summary>
        void StartTimerExecute_proc_1(TimeSpan scheduledRunTime, TimeSpan timeBetweenEachRun)
        {
            if (scheduledTimeProc_1 != scheduledRunTime.TotalMilliseconds || timeBetweenEachRunProc_1 != timeBetweenEachRun.TotalMilliseconds)
            {
                //Determine how much time until the specified time
                double timeFromNow = 1;
                double scheduledTimeMs = scheduledRunTime.TotalMilliseconds;
                double timeBetweenMs = timeBetweenEachRun.TotalMilliseconds;

                // The first branch applies only if the scheduled time is under 1 ms, which the
                // positive-minute callers never pass.
                double dueTime = (timeFromNow > scheduledTimeMs) ? timeBetweenMs + (timeFromNow - scheduledTimeMs) : scheduledTimeMs - timeFromNow;
                _timeExecuteProc_1.Change(Convert.ToInt32(dueTime), Convert.ToInt32(timeBetweenMs));

                scheduledTimeProc_1 = scheduledTimeMs;
                timeBetweenEachRunProc_1 = timeBetweenMs;
            }
        }

        /// <summary>
        /// Runs on a thread-pool thread for each tick. It disables the manual buttons, runs the
        /// local check and, when local checking is on and IsAggiornamentiLocali is false, stops
        /// there after a prompt or balloon. Otherwise it runs the online check and picks one of
        /// three notifications. Dialogs and the automatic install go through Invoke onto the UI
        /// thread.
        /// </summary>
        void RunProc_1(object state)
        {
            Boolean IsAggiornamentiLocali = false;
            Boolean IsAggiornamentiOnLine = false;
            bool ControllaUpdateLocale = false;
            bool ControllaUpdateOnLine = false;
            string MsgErr = null;

            // Locks on the current timer instance, so a tick that fires while the previous one is
            // still running waits instead of checking twice.
            lock (_timeExecuteProc_1)
            {

                SetUI_RunProc(true);

                if (oBFLive.ControllaAggiornamentiLocali(ref IsAggiornamentiLocali, ref ControllaUpdateLocale, ref MsgErr))
                {
                    if (ControllaUpdateLocale == true && IsAggiornamentiLocali == false)
                    {
                        // A running gateway service leads to an immediate question; without it the
                        // user gets a LOCAL balloon whose click offers the same update.
                        if (IsFEGatewaySvcInstalled())
                        {
                            this.Invoke(new Action(() =>
                            {
                                if (FormParametri.Show(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammi), Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
                                {
                                    EseguiAggiornamentiUI(false);
                                }
                            }));
                        }
                        else
                        {
                            NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkAggiornaProgrammiNoGateway),
                                System.Windows.Forms.ToolTipIcon.Info, EnumTipoNotifica.LOCAL);
                        }

                        // Buttons are re-enabled before the early return, because the online check
                        // below is skipped.
                        SetUI_RunProc(false);
                        return;
                    }

                    if (oBFLive.ControllaAggiornamentiOnline(ref IsAggiornamentiLocali, ref IsAggiornamentiOnLine, ref ControllaUpdateOnLine, ref MsgErr))
                    {
                        // Cases in priority order: setup download pending (ONLINE balloon),
                        // component update without automatic install (ONLINE_COMP balloon), or
                        // component update with automatic install (handled at once).
                        if (ControllaUpdateOnLine == true && IsAggiornamentiLocali == false)
                        {
                            NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkDownload_Setup_BF_Controllo),
                                System.Windows.Forms.ToolTipIcon.Info, EnumTipoNotifica.ONLINE);
                        }
                        else if (ControllaUpdateOnLine == true && IsAggiornamentiOnLine == false
                            && oBFLive.Setting_AbilitaInstallCompAuto == false)
                        {
                            NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Interno_OkDownload_Setup_BF_Aggiornamenti_Componenti),
                                System.Windows.Forms.ToolTipIcon.Info, EnumTipoNotifica.ONLINE_COMP);
                        }
                        else if (ControllaUpdateOnLine == true && IsAggiornamentiOnLine == false
                            && oBFLive.Setting_AbilitaInstallCompAuto == true)
                        {
                            // Sets the tag directly instead of using NotificaMessaggio, so the
                            // click handler takes the component branch without a balloon
                            // appearing.
                            notifyIcon.Tag = EnumTipoNotifica.ONLINE_COMP;
                            this.Invoke(new Action(() => NotifyIcon_BalloonTipClicked(notifyIcon, new EventArgs())));
                        }
                    }
                }

                SetUI_RunProc(false);
            }
        }

        /// <summary>
        /// Enables the four manual buttons when elaborazione is false and disables them when it is
        /// true. Each change is posted with BeginInvoke because this is called from the timer
        /// thread.
        /// </summary>
        void SetUI_RunProc(bool elaborazione)
        {
            BtnVerificaEnviroment.BeginInvoke(new Action(() =>
            {
                BtnVerificaEnviroment.Enabled = elaborazione == false;
            }));

            BtnVerificaEnviromentOnline.BeginInvoke(new Action(() =>
            {
                BtnVerificaEnviromentOnline.Enabled = elaborazione == false;
            }));

            BtnVerificaAggiornamenti.BeginInvoke(new Action(() =>
            {
                BtnVerificaAggiornamenti.Enabled = elaborazione == false;
            }));
            BtnForzaScaricoUltimoSetup.BeginInvoke(new Action(() =>
            {
                BtnForzaScaricoUltimoSetup.Enabled = elaborazione == false;
            }));
        }
        #endregion

        #region FORM_PROGRESS_BAR

        /// <summary>
        /// The handlers below forward BFLive progress events to whichever progress form is current
        /// at the time.
        /// </summary>
        private void BFLive_ProgressBarLabelTitle(string value)
        {
            oFormProgressBar.LabelProgressBar = value;
        }

        private void BFLive_ProgressBarValueMinMaxValue(int min, int max)
        {
            oFormProgressBar.MinProgressBar = min;
            oFormProgressBar.MaxProgressBar = max;
        }

        private void BFLive_ProgressBarVisible(bool value)
        {

            if (value)
            {
                // A new progress form is made for each show request, replacing the reference to
                // the previous one.
                oFormProgressBar = new FormProgressBar();
                oFormProgressBar.Show();
            }
            else
            {
                oFormProgressBar.Close();                
            }

        }

        /// <summary>
        /// Sets the wait cursor on every progress step, so the busy cursor stays while work reports
        /// progress.
        /// </summary>
        private void BFLive_ProgressBarValueChange(int value)
        {
            Cursor.Current = Cursors.WaitCursor;
            oFormProgressBar.SetProgressBarValue(value);
        }

        #endregion


    }
}
