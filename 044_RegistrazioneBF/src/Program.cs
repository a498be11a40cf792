/*
 * Entry point. It runs the registration form and returns the form's exitCode as the process exit
 * code. When that code is 0 (the user closed the window), it prints a cancellation message to
 * standard output. A ProcessExit handler writes a closing log entry when the process ends.
 */
using System;
using System.Windows.Forms;
using VELTADEX_Utility = Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace RegistrazioneBF
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static int Main()
        {
                    
            #region Inizializzazioni varie

            Application.EnableVisualStyles();            
            Application.SetCompatibleTextRenderingDefault(false);
            // Subscribed before the form runs, so the closing log entry is written however the
            // process terminates normally.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            #endregion

            Frm_Registrazione frm = new RegistrazioneBF.Frm_Registrazione();
            Application.Run(frm);
            if (frm.exitCode == -2 || frm.exitCode == -1)
            {
                ScriviOutExe(string.Empty);
            }
            else if (frm.exitCode == 0)//annulla
            {
                // exitCode 0 comes only from the user closing the window, so this message marks a
                // cancelled registration.
                ScriviOutExe("Operazione annullata da Utente");
            }
            return frm.exitCode;
        }
        static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {            
            ClsGDPR_Log.InsertLogChiudi(VELTADEX_Utility.ClsStrutture.enumTipoProvenienzaLog.LogFile);            
        }

        #region Gestione errori (da cui stacco eseguibili di avvio)

        /// <summary>
        /// Wraps the text in $$ delimiters, e.g. "$$Operazione annullata da Utente$$", so a calling
        /// process can pick it out of the console output. A null or empty description prints
        /// nothing.
        /// </summary>
        private static void ScriviOutExe(string errorDescription)
        {
            if (string.IsNullOrEmpty(errorDescription) == false)
            {
                errorDescription = "$$" + errorDescription + "$$";
                Console.WriteLine(errorDescription);
            }
        }
    }
    #endregion
}
