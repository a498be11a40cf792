/*
 * Starts a Windows Forms application that signs the user in, either directly when the first
 * argument is "/d" or through a login form, and then runs frmAssociaDitte. While that form runs,
 * ExitApplication stores a code in the shared exitCode field, writes any error text to the console
 * between "$$" markers, and ends the message loop. Main then returns that code. A failed sign-in
 * returns -1, and an exception that reaches Main returns 1.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;


namespace QuateRa
{
    internal static class Program
    {
        /// <summary>
        /// Stays 0 unless ExitApplication runs before the main form's message loop ends.
        /// </summary>
        private static int exitCode;
    

        /// <summary>
		/// Punto di ingresso principale dell'applicazione.
		/// </summary>
		[STAThread]
        private static int Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            try
            {
                // Only the first argument is checked, and the check ignores case, so "/D" also
                // skips the login form.
                if (args != null && args.Length > 0 && args[0].ToString().ToLower() == "/d")
                {
                    // Direct access: No Security
                    bool bAlternativeConfigFile = false;
                    if (!ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.TipoEXE, ref bAlternativeConfigFile))
                    {
                        ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.UtenteNonValido);
                        Console.WriteLine(clsErrori.GetErrorDescription(enumErrore.UtenteNonValido));
                        return -1;
                    }
                }
                else
                {
                    // The login form runs its own message loop first, and sign-in counts as failed
                    // when ClsFramework.Login is blank after that loop.
                    if(!IstanziaFormLogin())
                    {
                        Console.WriteLine(clsErrori.GetErrorDescription(enumErrore.UtenteNonValido));
                        return -1;
                    }
                }

                Application.Run(new frmAssociaDitte());
                return exitCode;
            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Forced, "Main");
            }

            // Reached only after an exception has been passed to ClsException.
            return 1;
        }

        private static void ScriviOutExe(string ErrorDescription)
        {
            if (!string.IsNullOrEmpty(ErrorDescription))
            {
                ErrorDescription = "$$" + ErrorDescription + "$$";
                Console.WriteLine(ErrorDescription);
            }
        }

        private static bool IstanziaFormLogin()
        {
            Application.Run(new global::Login.FrmLogin(true));
            if (ClsFramework.Login.Trim() == "")
            {
                return false;
            }

            return true;
        }

        #region "Metodi Pubblici"

        public static void ExitApplication(int exitCode, string ErrorDescription)
        {
            Program.exitCode = exitCode;
            ScriviOutExe(ErrorDescription);
            // This ends Application.Run in Main, which then returns the exitCode stored above.
            Application.Exit();
        }

        #endregion
    }
}
