/*
 * Runs the file-system attribute update either from command-line arguments or interactively. With
 * arguments, a lone help switch shows a usage message box and exits. Otherwise the process
 * attaches to the parent console and passes every argument to the processing class under Italian
 * culture. Without arguments, a login form runs first, and the main form opens only if login and
 * company code are both non-blank.
 */
using System;
using System.Globalization;
using System.Resources;
using System.Runtime.InteropServices;
using System.Runtime.Remoting;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Login;
using TelerikWinFormGriglie;

namespace AggiornaAttributiFileSystem
{
    internal class Program
    {
        /// <summary>
        ///  The main entry point for the application.
        /// </summary>
        [STAThread]
        private static void Main(string[] args)
        {
            // Any argument selects the non-interactive path; null or empty args open the GUI.
            if ((args != null) && args.Length > 0)
            {
                // Help is checked only for exactly one argument, so "-h extra" goes to processing
                // instead.
                if (args.Length == 1)
                    if (VisualizzaAiutoParametriInput(args[0]))
                    {
                        MessageBox.Show($"Business File - AggiornaAttributiFileSystem{Environment.NewLine}Example Software Srl{Environment.NewLine}{Environment.NewLine}file XML con i parametri di utilizzo del programma{Environment.NewLine}percorso file di configurazione{Environment.NewLine}", "Comandi", MessageBoxButtons.OK, MessageBoxIcon.Information);

                        return;
                    }

                // AttachConsole(-1) binds to the launching process's console so output appears in
                // that shell.
                if (Environment.OSVersion.Platform == PlatformID.Win32NT) // kernel32 is Windows' own
                    Helper.AttachConsole(-1);

                ClsAggiornaAttributiFileSystem aggiornaAttributi = new ClsAggiornaAttributiFileSystem();

                // Set before processing so parsing and formatting use Italian conventions.
                Application.CurrentCulture = new CultureInfo("it-IT");
                aggiornaAttributi.ElaboraParametriInputAggiornaAttributiFS(args, ClsStrutture.enumTipoProvenienzaLog.ProgramSetup);
            }
            else
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                using (FrmLogin f = new FrmLogin(true))
                {
                    Application.Run(f);

                    // Blank values after the login window closes mean no valid login, so the main
                    // form is never shown.
                    if (ClsFramework.Login.Trim() == "" || ClsFramework.CodiceDitta.Trim() == "")
                    {
                        ClsException.GestException(enumErrore.WI_GENERICO_CONFERMA_O_ANNULLA, enumErrorType.Error);
                        return;
                    }
                }

                Application.Run(new frm_AggiornaAttributiFS());
            }
        }


        public static class Helper
        {

            [DllImport("kernel32.dll")]
            public static extern bool FreeConsole();

            [DllImport("kernel32.dll")]
            public static extern Boolean AttachConsole(int input);
        }

        /// <summary>
        /// Matching is exact and case-sensitive, so "-H" or "/help" fall through to processing.
        /// </summary>
        private static Boolean VisualizzaAiutoParametriInput(String param)
        {
            return (param == "-h") || (param == "--help") || (param == "/?");
        }
    }
}
