/*
 * Runs an update dialog that compares a numeric update level in a server update folder with the
 * one in the local working folder, then copies the server folder's files over the local
 * installation. When shown, it may restart itself elevated if the gateway service is running and
 * the user lacks the Administrators role. Otherwise it starts a check-only pass on a
 * BackgroundWorker while KillProcess, on the UI thread, stops BF Live, FE Gateway and the gateway
 * service. The Aggiorna button reruns the same worker with gbSoloControlli cleared, so
 * EseguiAggiornamenti goes on to lock checks and CopiaFile. The worker touches controls only
 * through the *_DaThread wrappers, and FormClosing uses the flags KillProcess set to restart what
 * it stopped.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.ServiceProcess;
using System.Threading;
using System.Windows.Forms;

namespace DraraNex
{
    public partial class frmAggiornamenti : Form
    {
        /// <summary>
        /// Set by KillProcess after it kills BF Live, so that a user close starts it again. Shown
        /// also forwards it as /live when it relaunches the program elevated.
        /// </summary>
        public bool forzaLancioBFLive = false;
        /// <summary>
        /// When true, KillProcess stops the programs and the service without asking. Shown forwards
        /// it as /force on the elevated relaunch.
        /// </summary>
        public bool forzaSetup = false;
        /// <summary>
        /// Set by KillProcess after killing FE Gateway. FormClosing reads it to start the program
        /// again.
        /// </summary>
        public bool gatewayLive = false;
        /// <summary>
        /// Set by KillProcess after stopping the gateway service. FormClosing reads it to start the
        /// service and send it the worker commands.
        /// </summary>
        public bool gatewayScvLive = false;

        // Servizio FEGatewaySvc
        public enum ServiceCustomCommands
        {
            // Custom commands always start at 128 as 1-127 are reserved by .NET
            StopWorker = 128,
            RestartWorker = 129,
            CheckWorker = 130
        }

        /// <summary>
        /// File whose first line holds the integer update level. It is read both in the server
        /// update folder and in the local working folder, and the two values are compared.
        /// </summary>
        private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
        /// <summary>
        /// File kept beside the executing assembly. Its first trimmed line is the path of the
        /// server update folder.
        /// </summary>
        private const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";
        private const string NOME_FILE_BFLIVE = "BFLive.exe"; // VELTADEX_UI_Sessione
        private const string NOME_FILE_FEGATEWAY = "FEGateway.exe";
        /// <summary>
        /// Windows service name used by every ServiceController in this form, not a file name.
        /// </summary>
        private const string NOME_FILE_FEGATEWAY_SVC = "FEGateway Servizio";


        // Base path
        protected const string FOLDER_ROOT = "VELTADEX_FE_Gateway";

        // E' input/output da/verso il lavoro del gateway per inviare o alterare i paramentri in elaborazione MA come esito dell'operazione attuale
        protected const string SEMAFORO_BLOCCO_BF_ACQUISTI = "BLOCCO_BF_A.txt";

        // lato invio 
        protected const string SEMAFORO_BLOCCO_BF_VENDITE = "BLOCCO_BF_V.txt";

        /// <summary>
        /// Shared between the UI thread and the worker. Shown sets it true for a check-only pass,
        /// and the Aggiorna button sets it false before a full run. LancioEsecuzione reads it both
        /// when calling EseguiAggiornamenti and when deciding whether to show a summary.
        /// </summary>
        private bool gbSoloControlli;

        /// <summary>
        /// Delegate types that match the On* handlers, so the *_DaThread wrappers can hand them to
        /// Control.Invoke.
        /// </summary>
        private delegate void SettaLabelStati(string testo);
        private delegate void SettaStatoControlli(bool bBlocca);
        private delegate void SettaLabelAggNumber(string pServer, string pLocal);
        private delegate void InizializzaProgressBar(int min, int max);
        private delegate void IncrementaProgressBar();
        private delegate void IncrementaProgressBarFinoAMax();
        private delegate void AzzeraProgressBar();

        private const string NomeClasse = "frmAggiornamenti";


        #region Metodi

        public frmAggiornamenti()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Empties the placeholder text the designer puts in the two level labels, until a check
        /// fills them with real values.
        /// </summary>
        private void frmAggiornamenti_Load(object sender, EventArgs e)
        {
            this.lblServer.Text = "";
            this.lblClient.Text = "";
        }

        /// <summary>
        /// Decides whether to relaunch elevated, then starts the initial check and stops the
        /// programs that hold the installation files. Elevation is requested only when
        /// IsFEGatewaySvcInstalled reports the service as running.
        /// </summary>
        private void frmAggiornamenti_Shown(object sender, EventArgs e)
        {
            if (this.IsFEGatewaySvcInstalled())  // Solo con il Servizio abbiamo problemi relativo ai permessi del programma
            {
                if (!IsAdministrator())
                {
                    MessageBox.Show("Il suo utente non ha i permessi necessari per eseguire alcune operazioni sui Servizi Locali del PC es. il riavvio di FEGateway Servizio." + Environment.NewLine + Environment.NewLine + "Dopo la conferma, il programma sarà eseguito con privilegi amministrativi. Al termine della procedura sarà possibile aggiornare Business File", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Warning);

                    #region Passo le forzerure per riprocessare le forzature in fase di admin se gia fatte senza admin
                    // args starts null, and string concatenation treats null as empty. With both
                    // flags the arguments become "/live /force", with only forzaSetup " /force",
                    // and with neither they stay null.
                    string args = null;

                    if (this.forzaLancioBFLive)
                    {
                        args += "/live";
                    }
                    if (this.forzaSetup)
                    {
                        args += " /force";
                    }
                    #endregion

                    // The runas verb applies only through shell execution, so UseShellExecute is
                    // true. This asks Windows to start a new elevated copy of the same executable
                    // in the same working folder.
                    var startInfo = new ProcessStartInfo()
                    {
                        //'RUnas fa lapartire il programma in  AS Admin
                        // SHELL e sconsigliato su showWindow
                        CreateNoWindow = true,
                        UseShellExecute = true,
                        WorkingDirectory = Environment.CurrentDirectory,
                        FileName = Application.ExecutablePath,
                        Arguments = args,
                        Verb = "runas"
                    };
                    // If the start throws, for example because the elevation prompt is declined,
                    // the method returns. The non-elevated form then stays open without running
                    // the checks or stopping anything.
                    try
                    {
                        Process.Start(startInfo); // Start with new parameters
                    }
                    catch
                    {
                        return;
                    }

                    // The current instance exits only after the elevated copy has started.
                    Application.Exit(); // Quit itself       
                    return;
                }
                else
                {
                    this.Text = "INSTALLAZIONE AGGIORNAMENTI (Amministratore)";
                }
            }

            // Must be set before Aggiorna, because the worker reads it to decide whether to stop
            // after reading and comparing the update levels.
            this.gbSoloControlli = true;

            // Aggiorna returns at once, so the check runs on the worker while KillProcess below
            // runs on this thread. Their message boxes can therefore appear side by side.
            this.Aggiorna();

            // KillProcess returns false when the user declines to stop a program or the service is
            // processing data. This Close counts as a user close, so FormClosing restarts anything
            // KillProcess had already stopped.
            if (!KillProcess())
            {
                MessageBox.Show("Attenzione! Se non si arrestano i programmi e/o servizi obbligatori, non è possibile procedere con l'aggiornamento di Business File. Per rieseguire la procedura di aggiornamento, occorre avviare Business File", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                this.Close();
            }
        }

        /// <summary>
        /// Restarts programs and the service stopped by KillProcess. Both Form.Close and the title
        /// bar report UserClosing, but the Application.Exit in Shown reports a different reason, so
        /// the elevation relaunch restarts nothing here.
        /// </summary>
        private void frmAggiornamenti_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Riavviare programmi sospesi con pulsante "Annulla"
            if (e.CloseReason == CloseReason.UserClosing)
            {
                if (this.forzaLancioBFLive)
                {
                    // BF Live is started by file name from the working folder without the shell,
                    // while FE Gateway below goes through the shell.
                    System.Diagnostics.Process.Start(new ProcessStartInfo()
                    {
                        CreateNoWindow = true,
                        UseShellExecute = false,
                        WorkingDirectory = System.Environment.CurrentDirectory,
                        FileName = NOME_FILE_BFLIVE
                    });
                }

                if (this.gatewayLive)
                {
                    System.Diagnostics.Process.Start(new ProcessStartInfo()
                    {
                        CreateNoWindow = true,
                        UseShellExecute = true,
                        WorkingDirectory = System.Environment.CurrentDirectory,
                        FileName = NOME_FILE_FEGATEWAY
                    });
                }

                // Any failure, including a service that does not exist, is swallowed so closing
                // always continues. Only a service found Stopped is started.
                if (this.gatewayScvLive)
                {
                    try
                    {
                        using (ServiceController service = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                        {
                            if (service.Status == ServiceControllerStatus.Stopped)
                            {
                                service.Start();

                                // Polls once a second until the service is past Stopped and
                                // StartPending. There is no timeout, so a service that never starts
                                // hangs the closing form.
                                while (service.Status == ServiceControllerStatus.Stopped ||
                                       service.Status == ServiceControllerStatus.StartPending)
                                {
                                    Thread.Sleep(1000);
                                    service.Refresh();
                                }

                                // Sent only after polling has moved past Stopped and StartPending.
                                // StopWorker (128) goes first and RestartWorker (129) second.
                                service.ExecuteCommand((int)ServiceCustomCommands.StopWorker);
                                service.ExecuteCommand((int)ServiceCustomCommands.RestartWorker);
                            }
                        }
                    }
                    catch { }
                }
            }
        }

        private void cmdAggiorna_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            // Cleared so the worker's run goes past the checks to the lock test and the copy.
            gbSoloControlli = false;
            cmdAggiorna.Enabled = false;

            // pausa per far riassorbire l'eventuale eccezione di processi bloccati 
            System.Threading.Thread.Sleep(5000);

            // Aggiorna only starts the worker, so the two lines below run right away. The worker
            // disables both buttons itself through SettaStatoControlli_DaThread and enables them
            // again in its finally block.
            this.Aggiorna();

            cmdAggiorna.Enabled = true;
            Cursor.Current = Cursors.Default;

        }

        private void cmdEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The On* handlers change controls directly, so they must run on the UI thread; they are
        /// reached only through the Invoke calls in the *_DaThread wrappers.
        /// </summary>
        private void OnSettaLabelStati(string testo)
        {
            lbStato.Text = testo;
        }

        private void OnSettaLabelAggNumber(string pServer, string pLocal)
        {
            lblServer.Text = pServer;
            lblClient.Text = pLocal;
        }

        private void OnInizializzaProgressBar(int min, int max)
        {
            pbProgresso.Minimum = min;
            pbProgresso.Maximum = max;
        }

        private void OnIncrementaProgressBar()
        {
            pbProgresso.Increment(1);
        }

        /// <summary>
        /// Used by OperazioneTerminata to show completion even when the per-file increments did not
        /// reach Maximum.
        /// </summary>
        private void OnIncrementaProgressBarFinoAMax()
        {
            pbProgresso.Value = pbProgresso.Maximum;
        }

        private void OnAzzeraProgressBar()
        {
            pbProgresso.Value = pbProgresso.Minimum;
        }

        /// <summary>
        /// bBlocca true disables both Aggiorna and Annulla while the worker runs, so the user
        /// cannot close the form or start a second run.
        /// </summary>
        private void OnSettaStatoControlli(bool bBlocca)
        {
            cmdAggiorna.Enabled = !bBlocca;
            cmdEsci.Enabled = !bBlocca;
        }

        /// <summary>
        /// Invoke is synchronous, so the worker waits until the UI thread has applied the change.
        /// This keeps the labels and the progress bar in step with the copy, file by file.
        /// </summary>
        private void ValorizzaLabelStati_DaThread(string testo)
        {
            Invoke(new SettaLabelStati(OnSettaLabelStati), new object[] { testo });
        }

        private void ValorizzaLabelAggNumber_DaThread(string pServer, string pLocal)
        {
            Invoke(new SettaLabelAggNumber(OnSettaLabelAggNumber), new object[] { pServer, pLocal });
        }

        private void InizializzaProgressBar_DaThread(int min, int max)
        {
            Invoke(new InizializzaProgressBar(OnInizializzaProgressBar),
                   new object[] { min, max });
        }

        private void IncrementaProgressBar_DaThread()
        {
            Invoke(new IncrementaProgressBar(OnIncrementaProgressBar));
        }

        private void IncrementaProgressBarFinoAMax_DaThread()
        {
            Invoke(new IncrementaProgressBarFinoAMax(OnIncrementaProgressBarFinoAMax));
        }

        private void AzzeraProgressBar_DaThread()
        {
            Invoke(new AzzeraProgressBar(OnAzzeraProgressBar));
        }

        private void SettaStatoControlli_DaThread(bool bBlocca)
        {
            Invoke(new SettaStatoControlli(OnSettaStatoControlli), new object[] { bBlocca });
        }

        /// <summary>
        /// Each call creates a new BackgroundWorker with only a DoWork handler, so nothing runs on
        /// completion. Errors are caught and shown inside LancioEsecuzione itself.
        /// </summary>
        private void Aggiorna()
        {
            BackgroundWorker bgLancioEsecuzione = new BackgroundWorker();
            bgLancioEsecuzione.DoWork += new DoWorkEventHandler(LancioEsecuzione);
            bgLancioEsecuzione.RunWorkerAsync(this);
        }

        /// <summary>
        /// Strips the last path segment from the assembly location and keeps the trailing
        /// separator. For example, C:\App\DraraNex.exe becomes C:\App\.
        /// </summary>
        private string GetPathApplicazione()
        {
            string sPathApp = Assembly.GetExecutingAssembly().Location;
            string[] PathSplit = sPathApp.Split(Path.DirectorySeparatorChar);
            string sNomeExe = PathSplit[PathSplit.Count() - 1];
            sPathApp = sPathApp.Substring(0, sPathApp.Length - sNomeExe.Length);
            return sPathApp;
        }

        /// <summary>
        /// Worker body. It resets the progress UI, locks the buttons, and runs EseguiAggiornamenti,
        /// always with bLetturaIniziale false. After a full run it reports the outcome.
        /// </summary>
        private void LancioEsecuzione(object sender, DoWorkEventArgs e)
        {
            try
            {
                OperazioneAvviata();

                bool bFileNonCopiati = false;
                bool bInterrotto = false;
                bool bErroriBloccanti = false;

                /////////////////////////
                #region [*** Verifico cartelle, aggiorno label e propongo aggiornamento */
                Cursor.Current = Cursors.WaitCursor;

                // Buttons are locked around EseguiAggiornamenti. The finally block unlocks them
                // again, even when the check-only pass returns early.
                SettaStatoControlli_DaThread(true);

                // Metodo che verifica e può gestire la copia dei file.
                // false ha valore solo se non indica interruzione da parte dell'utente.
                bErroriBloccanti = !this.EseguiAggiornamenti(gbSoloControlli,
                                                            false,
                                                             ref bFileNonCopiati,
                                                             ref bInterrotto);
                SettaStatoControlli_DaThread(false);
                Cursor.Current = Cursors.Default;
                #endregion

                // Solo controlli iniziali terminati
                if (gbSoloControlli)
                    return;

                // Aggiornamento terminato
                OperazioneTerminata();

                // bErroriBloccanti is true when EseguiAggiornamenti returned false. That path has
                // normally already shown its own message, so no summary is shown.
                if (!bErroriBloccanti)
                {
                    string stMsg = "";
                    // bInterrotto is set only after bFileNonCopiati, so an interruption always
                    // comes with the not-copied line. In that case the message reads: some files
                    // not updated, interrupted by the user, update not completely done.
                    if (!bFileNonCopiati && !bInterrotto)
                    {
                        stMsg = "Aggiornamento correttamente eseguito";
                    }
                    else
                    {
                        if (bFileNonCopiati)
                            stMsg = "Alcuni file non sono stati aggiornati\n";

                        if (bInterrotto)
                            stMsg += "Operazione interrotta dall'utente\n";

                        stMsg += "L'aggiornamento NON è stato completamente eseguito";
                    }
                    MessageBox.Show(stMsg, "Business File", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex)
            {
                // Shows the full exception text, including the stack trace, from the worker
                // thread.
                MessageBox.Show(ex.ToString(), "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {

                // Runs also on the early return of the check-only pass, so the buttons are
                // re-enabled after the initial check.
                SettaStatoControlli_DaThread(false);
                Cursor.Current = Cursors.Default;
            }
        }

        private void OperazioneTerminata()
        {
            // Sets the final status text and pushes the bar to Maximum.
            ValorizzaLabelStati_DaThread("Procedura terminata");
            IncrementaProgressBarFinoAMax_DaThread();
        }

        private void OperazioneAvviata()
        {
            ValorizzaLabelStati_DaThread("");
            // A 0..1 range with the value at 0 clears any bar left from an earlier run. CopiaFile
            // later sets the real range.
            InizializzaProgressBar_DaThread(0, 1);
            AzzeraProgressBar_DaThread();
        }
        /// <param name="bSoloControlli">true imposta modalita solo controlli</param>
        /// <param name="bLetturaIniziale">true scrive solo nella lebel senza uscire</param>
        /// <param name="bFileNonCopiati">true sono stati sovrascritti i file</param>
        /// <param name="bInterrotto">true per interruzione caricamento Aggiornamento</param>
        private bool EseguiAggiornamenti(bool bSoloControlli, bool bLetturaIniziale, ref bool bFileNonCopiati, ref bool bInterrotto)
        {
            // Checks run in a fixed order: path file, update folder, install folder, server level,
            // local level. Each failure returns false, and most failures show a message only when
            // bLetturaIniziale is false. In check-only mode it stops after filling the level
            // labels; otherwise it compares levels, tests for locked files and calls CopiaFile.
            string[] aFile;
            string[] aLinee;
            int valoreAggNumberServer = 0;
            int valoreAggNumberLocale = 0;
            string sPathApp = null;
            try
            {
                if (!bLetturaIniziale)
                {
                    ValorizzaLabelStati_DaThread("Validazioni in corso...");
                }

                // Path Cartella corrente
                sPathApp = GetPathApplicazione();

                #region [*** Verifico il file col percorso degli aggiornamenti */
                // verifica alla ricerca di file Path aggiornamenti presenti nella cartella Applicazione
                aFile = Directory.GetFiles(sPathApp, NOME_FILE_PATHAGGIORNAMENTI);


                // The exact file name is used as the search pattern, and exactly one match is
                // required.
                if (aFile.Length == 0)
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Nella cartella " + sPathApp + " non è stato trovato il file VELTADEXPathAggiornamenti.txt");
                    }
                    return false;
                }

                if (aFile.Length > 1)
                {
                    MessageBox.Show("Nella cartella " + sPathApp + " è stato trovato più di un file che corrisponde al pattern VELTADEXPathAggiornamenti.txt");
                    return false;
                }
                // La procedura è tollerante su più righe di testo, abbaiamo  predisposto la possibilità di coolegarci più directory in rete.
                aLinee = File.ReadAllLines(aFile[0]);
                // An empty path file is rejected. Only its first line is used even if it has more.
                if (aLinee.Length == 0)
                {
                    MessageBox.Show("Nel file VELTADEXPathAggiornamenti.txt non risulta che ci siano righe");
                    return false;
                }

                // In questa versioneo proviamo la prima riga
                string sCartellaAggiornamenti = aLinee[0].Trim();

                // The first line is trimmed, so "  \\srv\agg  " becomes "\\srv\agg". A blank first
                // line is rejected.
                if (sCartellaAggiornamenti == "")
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Cartella degli aggiornamenti non valorizzata");
                    }
                    return false;
                }

                if (!System.IO.Directory.Exists(sCartellaAggiornamenti))
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Cartella degli aggiornamenti " + sCartellaAggiornamenti + " non esistente/raggiungibile");
                    }
                    return false;
                }

                #endregion

                #region [*** Verifico cartella installazione locale */
                // The installation folder is the process working directory, not the assembly
                // folder from GetPathApplicazione. The two differ when the program is started from
                // another folder.
                object cartellaLocale = Environment.CurrentDirectory;
                if (cartellaLocale == null)
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Cartella d'installazione non identificata in questa macchina");
                    }
                    return false;
                }

                string cartellaInstallazione = cartellaLocale.ToString();
                if (cartellaInstallazione.Trim() == "")
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Cartella d'installazione non valorizzata in questa macchina");
                    }
                    return false;
                }

                if (!Directory.Exists(cartellaInstallazione))
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Cartella d'installazione " + cartellaInstallazione + " non esistente/raggiungibile");
                    }
                    return false;
                }
                #endregion

                #region [*** Verifico e leggo il file con gli aggiornamenti dal server */
                // The server level file must sit directly in the update folder, with exactly one
                // match.
                aFile = Directory.GetFiles(sCartellaAggiornamenti, NOME_FILE_AGGIORNAMENTI);

                if (aFile.Length == 0)
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Nella cartella " + sCartellaAggiornamenti + " non è stato trovato il file VELTADEXAggNumber.txt");
                    }
                    return false;
                }

                if (aFile.Length > 1)
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Nella cartella " + sCartellaAggiornamenti + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt");
                    }
                    return false;
                }

                #region Server
                // Reads the server level. A missing line or a non-numeric first line ends the
                // check here.
                if (!GetValoreFileDegliAggiornamenti(bLetturaIniziale, aFile[0], ref valoreAggNumberServer))
                    return false;

                #endregion

                #region PC
                // The local level file is looked up in the working folder, with the same one-match
                // rule.
                aFile = Directory.GetFiles(cartellaInstallazione, NOME_FILE_AGGIORNAMENTI);

                if (aFile.Length == 0)
                {
                    if (!bLetturaIniziale)
                    {
                        System.Windows.Forms.MessageBox.Show("Nella cartella " + cartellaInstallazione + " non è stato trovato il file VELTADEXAggNumber.txt");
                    }
                    return false;
                }

                if (aFile.Length > 1)
                {
                    if (!bLetturaIniziale)
                    {
                        MessageBox.Show("Nella cartella " + cartellaInstallazione + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt");
                    }
                    return false;
                }

                if (!GetValoreFileDegliAggiornamenti(bLetturaIniziale, aFile[0], ref valoreAggNumberLocale))
                    return false;
                #endregion

                #endregion

                // se mi riarriva fin qui significa che sono tutti numerici e quindi assegna i valori alle label
                ValorizzaLabelAggNumber_DaThread(valoreAggNumberServer.ToString(), valoreAggNumberLocale.ToString());

                // Clears the status label once both levels have been read successfully.
                if (!bLetturaIniziale)
                {
                    ValorizzaLabelStati_DaThread("");
                }

                //<- UX Mode Report control
                if (bSoloControlli)
                {
                    // Check-only mode ends here, with the level labels filled and nothing copied.
                    return true;
                }
                #region Se non è la lettura iniziale, eseguo le operazioni di controllo

                if (!bLetturaIniziale)
                {
                    // The force prompt appears only when the local level is at or above the server
                    // level. For example, local 120 and server 120 asks; local 120 and server 121
                    // goes straight on.
                    if ((valoreAggNumberLocale >= valoreAggNumberServer) &&
                       MessageBox.Show("Il PC risulta già aggiornato all'ultima versione. Forzare l'aggiornamento?", "Business File", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No
                       )
                    {
                        // Returns true with both ref flags still false, and LancioEsecuzione
                        // reports that outcome as a correct update.
                        return true;
                    }

                    #region Verifica file in uso.

                    // verifico se i files da scaricare dal percorso di download siano lockati al momento 
                    //  così da evitare una forzatura di sovrascrittura  richiedendo automaticamente  la chiusura dei programmi interessati.
                    DirectoryInfo dirSource = new DirectoryInfo(sCartellaAggiornamenti);
                    // Only files directly in the update folder are tested; files in its subfolders
                    // are not.
                    foreach (FileInfo fi in dirSource.GetFiles("*.*"))
                    {
                        // DirectoryInfo formats as the path it was created from, so this is the
                        // update folder path, a backslash and the file name.
                        string filePath = string.Format(@"{0}\{1}", dirSource, fi.Name);

                        if (IsFileLocked(filePath))
                        {
                            MessageBox.Show(string.Format("Il file e/o componente {0} risulta bloccato da un'altro applicativo nel percorso di Aggiornamento. Chiudere la procedura interessata ed effettuare nuovamente l'aggiornamento", fi.Name), "Business File");
                            return false;
                        }
                    }

                    #region Verifica file in uso cartella locale

                    DirectoryInfo dirDest = new DirectoryInfo(cartellaInstallazione);
                    var aPathFileDest = dirDest.GetFiles("*.*", SearchOption.AllDirectories);
                    // Takes the names of the update folder's top-level files and tests the same
                    // names in the install folder, i.e. the local files the copy will overwrite.
                    // IsFileLocked treats missing files as free.
                    FileInfo[] filesDest = dirSource.GetFiles("*.*");
                    for (int i = 0; i < filesDest.Length; i++)
                    {
                        string filePath = string.Format(@"{0}\{1}", dirDest, filesDest[i].Name);

                        if (IsFileLocked(filePath))
                        {
                            MessageBox.Show(string.Format("Il file e/o componente {0} risulta bloccato da un'altro applicativo nel percorso Locale. Chiudere la procedura interessata ed effettuare nuovamente l'aggiornamento", filesDest[i].Name), "Business File");
                            return false;
                        }
                    }
                    #endregion


                    #endregion


                    // CopiaFile always returns true here. Its outcome arrives only through
                    // bFileNonCopiati and bInterrotto.
                    if (!CopiaFile(new DirectoryInfo(sCartellaAggiornamenti),
                                    cartellaInstallazione,
                                    // Out
                                    ref bFileNonCopiati,
                                    ref bInterrotto))
                        return false;
                }

                #endregion
                return true;
            }
            catch (Exception ex)
            {
                // Any exception from the checks or the copy ends here, including copy failures
                // that are not IOException. The method then returns false.
                MessageBox.Show(ex.ToString());
                return false;
            }
            finally
            {
                // Clears the local arrays on every exit path, including the early returns.
                aFile = null;
                aLinee = null;
            }
        }

        /// <summary>
        /// Mirrors the update folder into the install folder down to three levels of subfolders.
        /// Each level's destination path, returned through pathOut, becomes the next level's base.
        /// </summary>
        private bool CopiaFile(DirectoryInfo pathAggiornamenti,
                               string pathInstallazione,
                               // Out
                               ref bool bFileNonCopiati,
                               ref bool bInterrotto)
        {
            // The total counts files at every depth, including the excluded updater executable.
            // Files below the third level are counted but never visited, and OperazioneTerminata
            // fills the bar at the end.
            int iTotaleFile = pathAggiornamenti.GetFiles("*.*", SearchOption.AllDirectories).Length;

            InizializzaProgressBar_DaThread(0, iTotaleFile);

            string _stPathOut = "";

            #region Cartelle TOP LEVEL
            // 1. path aggiornamenti RIGHE CHE NON SONO in sottocartelle 
            CopiaFileDaCartella(
                                   pathAggiornamenti,
                                   pathAggiornamenti,
                                   pathInstallazione,
                                   // Out
                                   ref bFileNonCopiati,
                                   ref bInterrotto,
                                   ref _stPathOut);

            // Each top-level subfolder is copied to the install folder plus its own name. That
            // path then serves as the base for its children.
            foreach (DirectoryInfo topLevel in pathAggiornamenti.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
            {

                string _stPathOut_Livello1 = "";

                CopiaFileDaCartella(
                                    pathAggiornamenti,                      // stringa con la cartella principale aggiornamento
                                    topLevel,                              // cartella LIVELLO 1
                                    pathInstallazione,                      // cartella installazione
                                    // Out
                                    ref bFileNonCopiati,
                                    ref bInterrotto,
                                    ref _stPathOut_Livello1);


                #region Cartelle LIVELLO 2
                // A level-2 folder goes under the level-1 destination. For example, Agg\A\B goes
                // to C:\BF\A\B.
                foreach (DirectoryInfo livello2 in topLevel.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
                {
                   string _stPathOut_Livello2 = "";
                   CopiaFileDaCartella(
         pathAggiornamenti,                      // stringa con la cartella principale aggiornamento
         livello2,                              // cartella LIVELLO 2
         _stPathOut_Livello1,                      // cartella di destinazione LIVELLO 1
         // Out
         ref bFileNonCopiati,
         ref bInterrotto,
         ref _stPathOut_Livello2);



                    #region Cartelle LIVELLO 3
                    // Level 3 is the deepest level visited. Its returned path is not used any
                    // further.
                    foreach (DirectoryInfo livello3 in livello2.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
                    {
                        string _stPathOut_Livello3 = "";
                        CopiaFileDaCartella(
              pathAggiornamenti,                      // stringa con la cartella principale aggiornamento
              livello3,                              // cartella LIVELLO 3
              _stPathOut_Livello2,                      // cartella di destinazione LIVELLO 2
              // Out
              ref bFileNonCopiati,
              ref bInterrotto,
              ref _stPathOut_Livello3);
                    }
                    #endregion
                }
                #endregion
            }
            #endregion

            // Always returns true. The bInterrotto flag is not checked between folders, so copying
            // continues in the remaining folders.
            return true;
        }


        /// <summary>
        /// Copies the top-level files of pathDaCuiCopiare into pathInstallazione plus that folder's
        /// own name. The name is added only when the folder's last segment differs, ignoring case,
        /// from the update root's last segment. With root \\srv\agg, current \\srv\agg\Report and
        /// base C:\BF, the target is C:\BF\Report; for the root itself the name is empty and
        /// Path.Combine returns C:\BF.
        /// </summary>
        private void CopiaFileDaCartella(DirectoryInfo pathAggiornamento,
                                         DirectoryInfo pathDaCuiCopiare,
                                         string pathInstallazione,
                                        // Out
                                        ref bool bFileNonCopiati,
                                        ref bool bInterrotto,
                                        ref string pathOut)
        {
            // Reset first, so pathOut always reflects this call even if a later step throws.
            pathOut = "";



            string pathFile = "";
            string _pathNewPathDest = "";
            string NewPathDest = "";

            // Dir principale
            string[] arrpathAggSoruceMain = pathAggiornamento.FullName.Split(Path.DirectorySeparatorChar);
            // Dir corrente
            string[] arrpathAggSoruceCurrent = pathDaCuiCopiare.FullName.Split(Path.DirectorySeparatorChar);

            string pathAggDest = "";

            // Differenza di cartelle
            if (arrpathAggSoruceMain[arrpathAggSoruceMain.Length - 1].ToLower() !=
                arrpathAggSoruceCurrent[arrpathAggSoruceCurrent.Length - 1].ToLower())
            {
                // Only the last segment is taken, because the caller passes as base the
                // destination already built for the parent folder.
                _pathNewPathDest = arrpathAggSoruceCurrent[arrpathAggSoruceCurrent.Length - 1];
            }


            //Directory di destinazione
            NewPathDest = System.IO.Path.Combine(pathInstallazione, _pathNewPathDest);



            // Returned to the caller before copying starts, so nested levels get the destination
            // path even if a copy is interrupted.
            pathOut = NewPathDest;
            #region Controllo esistenza cartella
            // Creates the destination folder, with any missing parents, before copying into it.
            if (!System.IO.Directory.Exists(NewPathDest))
                System.IO.Directory.CreateDirectory(NewPathDest);
            #endregion

            // Only this folder's own files are copied; subfolders are handled by the caller's
            // loops.
            FileInfo[] files = pathDaCuiCopiare.GetFiles("*.*", SearchOption.TopDirectoryOnly);
            foreach (FileInfo fiSource in files)
            {
                pathFile = System.IO.Path.Combine(NewPathDest, fiSource.Name);

                ValorizzaLabelStati_DaThread("Aggiornamento file " + pathFile);

                // Advances before the exclusion check, so the skipped updater executable still
                // moves the bar by one.
                IncrementaProgressBar_DaThread();

                // The updater executable is skipped, compared ignoring case. Every other file
                // overwrites its target.
                try
                {
                    //Esclusione eseguibile di aggiornamento dal download
                    if (fiSource.Name.ToLower() == "_AggiornaProgrammi.exe".ToLower())
                        continue;
                    else
                        fiSource.CopyTo(pathFile, true);
                }
                catch (IOException err)
                {
                    // Only IOException is handled here; any other exception, such as denied
                    // access, propagates out to the catch in EseguiAggiornamenti.
                    bFileNonCopiati = true;
                    if (MessageBox.Show(" Non è possibile aggiornare il file " + pathFile + " a causa del seguente motivo\n\n " +
                                        err.Message + " \n\nSi desidera proseguire con l'aggiornamento degli altri file?",
                                        "Messaggio", MessageBoxButtons.YesNo) == DialogResult.No)
                    {
                        bInterrotto = true;
                        // Answering No stops only this folder's loop. The caller keeps copying the
                        // other folders.
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Reads the first line of a level file into valoreAggNumber. Messages are suppressed when
        /// bLetturaIniziale is true.
        /// </summary>
        private bool GetValoreFileDegliAggiornamenti(bool bLetturaIniziale, string pathAggNumber, ref int valoreAggNumber)
        {
            string[] aLinee = File.ReadAllLines(pathAggNumber);
            if (aLinee.Length == 0)
            {
                if (!bLetturaIniziale)
                {
                    System.Windows.Forms.MessageBox.Show("Nel file VELTADEXAggNumber.txt  non risulta che ci siano righe");
                }
                return false;
            }

            // int.TryParse with its default style accepts surrounding spaces and a sign. For
            // example, "120" and " 120 " parse, while "1.2" and "120a" fail.
            if (!int.TryParse(aLinee[0], out valoreAggNumber))
            {
                if (!bLetturaIniziale)
                {
                    MessageBox.Show("Nel file VELTADEXAggNumber.txt la prima riga non ha un valore numerico valido");
                }
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns true only if the file exists and cannot be opened exclusively for one of the
        /// matched error codes. A missing file counts as not locked.
        /// </summary>
        private bool IsFileLocked(string path)
        {
            try
            {
                if (File.Exists(path))
                {
                    // Opening with FileMode.Open, read access and no sharing asks for exclusive
                    // access, so any other open handle makes this throw. The handle is closed at
                    // once, and a missing file is never reported as locked.
                    using (File.Open(path, FileMode.Open, FileAccess.Read, FileShare.None)) { }
                }

            }
            catch (IOException exSh) //the file is unavailable because it is: Exception: “The process cannot access the file because it is being used by another process.” ( Still being written to or being processed by another thread Or Locked by another process.)
            {
                // Keeps the low 16 bits of the HRESULT, which hold the Win32 error code. For
                // example, 0x80070020 & 0xFFFF is 32 (sharing violation), and 33 is a lock
                // violation.
                int errorCode = Marshal.GetHRForException(exSh) & ((1 << 16) - 1);
                return errorCode == 32 || errorCode == 33;
            }

            catch (Exception Ex) //Others
            {
                // For other exceptions, only Win32 code 5 (access denied), e.g. from
                // UnauthorizedAccessException with HRESULT 0x80070005, counts as locked.
                int errorCode = Marshal.GetHRForException(Ex) & ((1 << 16) - 1);
                return (errorCode == 5);
            }

            //file is not locked
            return false;
        }

        /// <summary>
        /// Stops BF Live, then FE Gateway, then the gateway service, and sets a flag for each one
        /// so FormClosing can restart it. It returns false only when the user declines a stop or
        /// the service is processing. Any exception, including a service that does not exist, is
        /// swallowed and the method returns true.
        /// </summary>
        private bool KillProcess()
        {
            try
            {
                #region BFLive
                var cptBF = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(NOME_FILE_BFLIVE));

                // Only the first matching process is killed. With forzaSetup the user is not
                // asked.
                if (cptBF.Length > 0 && cptBF[0].ProcessName != null)
                {
                    // forza setup lanciato da command line
                    if (forzaSetup)
                    {
                        // viene killato il processo senza poter riprendere l'esecuzione dell'eseguibile
                        cptBF[0].Kill();
                        // viene forzato l'avvio di BFLive 
                        this.forzaLancioBFLive = true;
                    }
                    else if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere BF Live nella barra applicazioni di Windows. Procedo con la chiusura?",
                                        "Business File",
                                        MessageBoxButtons.OKCancel,
                                        MessageBoxIcon.Question) == DialogResult.OK)
                    {
                        cptBF[0].Kill();
                        // viene forzato l'avvio di BFLive 
                        this.forzaLancioBFLive = true;
                    }
                    else
                    {
                        return false;
                    }
                }
                #endregion

                #region FEGATEWAY
                // Same pattern as for BF Live: only the first FE Gateway process is killed, and
                // gatewayLive records it for restart.
                var cptGtw = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(NOME_FILE_FEGATEWAY));

                if (cptGtw.Length > 0 && cptGtw[0].ProcessName != null)
                {
                    // forza setup lanciato da command line
                    if (forzaSetup)
                    {
                        // viene killato il processo senza poter riprendere l'esecuzione dell'eseguibile
                        cptGtw[0].Kill();
                        // viene forzato l'avvio di FE Gateway 
                        this.gatewayLive = true;
                    }
                    else if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere FE Gateway nella barra applicazioni di Windows. Procedo con la chiusura?",
                                        "Business File",
                                        MessageBoxButtons.OKCancel,
                                        MessageBoxIcon.Question) == DialogResult.OK)
                    {
                        cptGtw[0].Kill();
                        // viene forzato l'avvio di FE Gateway 
                        this.gatewayLive = true;
                    }
                    else
                    {
                        return false;
                    }
                }
                #endregion

                #region FE GATEWAY SVC

                // Controllo sel servizio è in running
                using (ServiceController service = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                {
                    // Only a Running service is handled. Reading Status for a service that does
                    // not exist throws, which the outer catch turns into a true result.
                    if (service.Status == ServiceControllerStatus.Running)
                    {
                        // forza setup lanciato da command line
                        if (forzaSetup)
                        {
                            bool pIsElaborazione;
                            // When the semaphore check itself fails, neither branch runs. The
                            // service stays running and the method goes on to return true.
                            if (IsFEGatewaySvcInElaborazione(out pIsElaborazione))
                            {
                                if (pIsElaborazione)
                                    return false;
                                else
                                {
                                    service.Stop();
                                    // viene forzato l'avvio di FE GATEWAY SVC 
                                    this.gatewayScvLive = true;

                                    // Polling ends as soon as the status leaves Running, which can
                                    // be StopPending rather than Stopped.
                                    while (service.Status == ServiceControllerStatus.Running)
                                    {
                                        Thread.Sleep(1000);
                                        service.Refresh();
                                    }
                                }
                            }
                        }
                        else if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere il servizio locale 'FEGateway Servizio' di Windows. Procedo con la chiusura?",
                                        "Business File",
                                        MessageBoxButtons.OKCancel,
                                        MessageBoxIcon.Question) == DialogResult.OK)
                        {
                            bool pIsElaborazione;
                            // Same semaphore check and stop as the forzaSetup branch, reached
                            // after the user confirms.
                            if (IsFEGatewaySvcInElaborazione(out pIsElaborazione))
                            {
                                if (pIsElaborazione)
                                    return false;
                                else
                                {
                                    service.Stop();
                                    // viene forzato l'avvio di FE GATEWAY SVC 
                                    this.gatewayScvLive = true;

                                    while (service.Status == ServiceControllerStatus.Running)
                                    {
                                        Thread.Sleep(1000);
                                        service.Refresh();
                                    }
                                }
                            }
                        }
                        else
                        {
                            return false;
                        }
                    }

                }
                #endregion
            }
            catch { }
            return true;
        }

        /// <summary>
        /// Checks membership of the built-in Administrators role for the current process token. Any
        /// exception counts as not an administrator.
        /// </summary>
        private bool IsAdministrator()
        {
            try
            {
                WindowsIdentity identity = WindowsIdentity.GetCurrent();
                if (identity != null)
                {
                    WindowsPrincipal principal = new WindowsPrincipal(identity);

                    return principal.IsInRole(WindowsBuiltInRole.Administrator);
                }
            }
            catch
            {
            }

            return false;
        }

        /// <summary>
        /// The return value tells whether the check completed, and isElaborazione tells whether the
        /// service is processing. The service counts as processing when either semaphore file
        /// exists under the working folder's VELTADEX_FE_Gateway subfolder. In that case the method
        /// also shows its own error message.
        /// </summary>
        private bool IsFEGatewaySvcInElaborazione(out bool isElaborazione)
        {
            isElaborazione = false;
            try
            {
                string workFolder = Path.Combine(System.Environment.CurrentDirectory, FOLDER_ROOT);
                string pathSemaforoA = Path.Combine(workFolder, SEMAFORO_BLOCCO_BF_ACQUISTI);
                string pathSemaforoV = Path.Combine(workFolder, SEMAFORO_BLOCCO_BF_VENDITE);

                if (File.Exists(pathSemaforoA) || File.Exists(pathSemaforoV))
                {
                    MessageBox.Show("Attenzione! Non è possibile in questo momento arrestare il servizio FE Gateway perchè in elaborazione di un flusso dati. Riprovare quando il servizio ha terminato", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    isElaborazione = true;
                }

                // Returns true whether or not a semaphore was found; the caller reads
                // isElaborazione to tell the two apart.
                return true;
            }
            catch (Exception Ex)
            {
                MessageBox.Show("Errore nella procedura di controllo del file semaforo per il servizio FE Gateway Svc. Err: " + Ex.ToString(), "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return false;
        }

        /// <summary>
        /// Returns true only when the service exists and is Running. A stopped service gives false,
        /// and a missing one makes Status throw, which is also caught as false.
        /// </summary>
        private bool IsFEGatewaySvcInstalled()
        {
            try
            {
                using (ServiceController service = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                {
                    if (service.Status == ServiceControllerStatus.Running)
                    {
                        return true;
                    }
                }

            }
            catch { }
            return false;
        }
        #endregion
    }
}
