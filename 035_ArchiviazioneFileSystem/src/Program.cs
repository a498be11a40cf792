/*
 * Entry point that runs either an interactive session or an unattended batch archiving job, chosen
 * by whether any command-line arguments are given. With no arguments it shows the login form,
 * checks that the user may use the archiving module, and then opens the settings form. With
 * arguments it sets the shared batch flag, prepares a log file and runs the mass archiving batch
 * on the single argument. The process-exit handler reads that same flag to record whether a view
 * session or a batch session is closing.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Login;
using Lanveren.BusinessObject.GestoreFiles;

namespace ArchiviazioneFileSystem
{
    static class Program
    {
        #region Variabili private

        /// <summary>
        /// Set to true only in the argument branch of Main; the exit handler reads it to choose the
        /// log origin, so it must be set before any later return.
        /// </summary>
        private static bool bFromSchedulazione = false;

        #endregion

        #region Metodi

        /// <summary>
        /// Metodo principale, punto di partenza del programma
        /// </summary> 
        /// <returns>
        /// void
        /// </returns>
        /// <param name="Args">Passaggi di variabili</param>
        [STAThread]
        static void Main( string[] Args)
        {
            // Saved so the message mode can be put back after the batch argument-count error or
            // after any caught exception.
            ClsStrutture.enumMessaggeType BackupTipoMessaggio = ClsException.TipoMessaggio;
            // Subscribed before either branch, so the exit handler also runs after an early return
            // such as a failed login.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler( CurrentDomain_ProcessExit); 
            bool blnTestatina = true;
            try
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                if ( Args == null || Args.Length == 0)
                {
                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Interattiva;
                    // The login form runs its own message loop; if it does not activate the
                    // program, Main returns without checking permissions.
                    if (! IstanziaFormLogin())
                        return;
                    using (ClsSecurity _clsSecurity = new ClsSecurity(null))
                    {
                        bool blnUtenteAbilitato =_clsSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, blnTestatina);
                        if(! blnUtenteAbilitato)
                        {
                            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Interattiva;
                            ClsException.GestException(enumErrore.BF_UTENTE_NON_ABILITATO_MODULO, enumErrorType.Interactive);
                            Application.Exit();
                            return;
                        }else
                        {
                            // The settings form opens only when the user is enabled for the
                            // archiving module.
                            Application.Run(new frm_Impostazioni()); 
                        } 
                    }
                }else
                {
                    string  strPathLog = "";
                    bFromSchedulazione = true;
                    //se il primo parametro è un path di un file di impostazioni allora il path di input è anche il path di output
                    if (ClsGestoreFiles.EsistenzaFile(Args[0].ToString(), false))
                    {
                        strPathLog = Path.GetDirectoryName(Args[0].ToString());
                    }else
                    {
                        strPathLog = Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
                    }
                    strPathLog = Path.Combine(strPathLog, "Log Elaborazione Archiviazione Massiva.log");
                    // If the log file cannot be created, the path is cleared and the run
                    // continues.
                    if (! ClsException.CreateFileLog( strPathLog) )
                    {
                        strPathLog = "";
                    }
                    // The argument count is checked only after the log exists, so this error is
                    // written to the file alone before the saved message mode is restored.
                    if ( Args.Length != 1)
                    {
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.LogSoloFile;
                        string strMessaggio = "\nNumero di parametri da riga di comando per esecuzione batch non corretto";
                        ClsException.GestException(strMessaggio, enumErrorType.Interactive, "Main");
                        ClsException.TipoMessaggio = BackupTipoMessaggio;
                        return; 
                    }
                    bool blnEliminaFileElaborati = false;
                    ClsArchiviazioneMassiva.ArchiviazioneMassivaBatch( Args[0].ToString(), false, ClsStrutture.enumTipoProvenienzaLog.Schedulatore, ref blnEliminaFileElaborati); 
                }
            }
            catch (Exception)
            {
                // Every exception ends here; the only step taken is to restore the message mode.
                ClsException.TipoMessaggio = BackupTipoMessaggio;
            }
        }

        /// <summary>
        /// Funzione che inizializza il log errori se si verificano problemi di 
        /// avvio dell'applcazione
        /// </summary>
        /// <param name="logErrori"> Parametro di output stringa di log errori.</param>
        /// <returns>void.</returns>
        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori)
        {
            // Overwrites whatever the ref string held with a header line, then the current local
            // date and time followed by a blank line.
            logErrori = "LOG DELLE CAUSE ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE\n";
            logErrori += "Data: " + System.DateTime.Now.ToString() + "\n\n";
        }

        /// <summary>
        /// Funzione per l'istanziazione del form di login
        /// </summary>
        /// <returns>true in caso di istanziazione corretta del form di login.
        /// altrimenti false.
        /// </returns>
        private static bool IstanziaFormLogin()
        {
            bool nuovoLogin = false;
            FrmLogin frm = new FrmLogin(nuovoLogin);
            Application.Run(frm);
            // The result is read after the login form's message loop has ended.
            if (!frm.GetAttivaProgramma())
                return false;
            else return true;
        }

        /// <summary>
        /// Gestisce l'evento CurrentDomain_ProcessExit. Questo evento viene verificato quando viene chiuso il programma.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            // Module reservations are released first, whichever mode was running, and then the
            // close is logged as a view or a batch origin.
            ClsSecurity.EliminaImpegnoModuliUtente();
            if (! bFromSchedulazione)
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.ProgrammaView);
            else
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.ProgrammaBatch);
        }
        #endregion
    }
}
