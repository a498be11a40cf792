/*
 * Authenticates the user, then either shows the connection settings form or runs an unattended
 * update, and turns the outcome into the process exit code. With arguments present it logs in
 * without user input; otherwise it falls back to the login form, and a failed login returns -1.
 * The static exitCode is shared with ExitApplication, so a form closed through it decides what
 * Main returns after Application.Run. ScriviOutExe writes messages for the calling process to the
 * console, wrapped in "$$".
 */
using System;
using System.Windows.Forms;

namespace LorneLin
{
    static class Program
    {
        /// <summary>
        /// Returned by Main after the settings form closes; stays 0 unless ExitApplication or the
        /// update branch overwrite it.
        /// </summary>
        private static int exitCode = 0;

        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        public static int Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            try
            {
                bool bLoginEseguito = false;

                if (args != null && args.Length > 0)
                {
                    if (args[0].ToString().ToLower() != "/s" || args[0].ToString().ToLower() != "/d")
                    {
                        bool ForzaCambioPassword = false;
                        // Tramite login x compatiblità con TL DEV
                        if (Lanveren.BusinessObject.GestoreFramework.ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.ExternalEXE, ref ForzaCambioPassword, true))
                        {
                            bLoginEseguito = true;
                        }
                        else
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CredenzialiDB_NOT_FOUND, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Operatore);
                            Console.WriteLine(Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CredenzialiDB_NOT_FOUND));
                            return -1;
                        }
                    
                    }

                }

                // The login form runs only if the argument-driven login did not already succeed.
                if(!bLoginEseguito && !IstanziaFormLogin()) {
                    Console.WriteLine(Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CredenzialiDB_NOT_FOUND));
                    return -1;
                }
                
                bool bAggiornaServer1voltaStd = false;

                if (args != null && args.Length > 0)
                {
                    foreach (string arg in args)
                    {
                        // This is a case-sensitive exact match anywhere in the arguments, unlike
                        // the "/s" check, which lowercases only the first argument; for example,
                        // "/S /script" enables both update mode and the script-only flag.
                        if (arg == "/script")
                            bAggiornaServer1voltaStd = true;
                    }
                }

                //Attraverso la seguente variabile valuto 
                //se il DB di Std è stato configurato correttamente e
                //se è quindi possibile effettuare l'aggiornamento di
                //IntegraBus senza mostrare la maschera di Impostazioni Connessioni.
                bool bStartIntegraDaAggiornaAppl = false;
                
                // The headless update needs "/s" as the first argument and configured databases;
                // otherwise the settings form opens with the script-only flag.
                if (args != null && args.Length > 0 && args[0].ToString().ToLower() == "/s")
                {
                    if (Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni.chekDB_Configurati())
                        bStartIntegraDaAggiornaAppl = true;
                }

                if (!bStartIntegraDaAggiornaAppl)
                {
                    frmImpostazioniConnessioni form = new frmImpostazioniConnessioni();
                    form.AggiornaSoloScript = bAggiornaServer1voltaStd;
                    // Blocks until the form closes, so ExitApplication called from the form sets
                    // what Main returns.
                    Application.Run(form);
                }
                else
                {
                    Lanveren.BusinessObject.GestoreFramework.ClsBusIntegra clsBus = new Lanveren.BusinessObject.GestoreFramework.ClsBusIntegra();

                    string sErrore = "";
                    bool bAvvio_Aggiornamento = false;

                    int nAnno = 0;
                    int nVersione = 0;   
                    
                    // The exit code is 0 only when the call succeeds and reports that the update
                    // started; otherwise it is -1, and sErrore is printed either way.
                    if (clsBus.AggiornaIntegrazionBF(ref bAvvio_Aggiornamento, ref nAnno, ref nVersione, bAggiornaServer1voltaStd, ref sErrore))
                    {
                        if (bAvvio_Aggiornamento)
                        {
                            exitCode = 0;
                            ScriviOutExe(sErrore);
                        }
                        else
                        {
                            exitCode = -1;
                            ScriviOutExe(sErrore);
                        }
                    }
                    else
                    {
                        exitCode = -1;
                        ScriviOutExe(sErrore);
                    }
                }
                return exitCode;
            }
            catch (Exception Err)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Err.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Tecnico,"Main");
            }

            // Reached only after a logged exception, giving 1 to tell it apart from the -1
            // failures.
            return 1;

        }

        static bool IstanziaFormLogin()
        {


            Login.FrmLogin formLogin = new Login.FrmLogin(true);

            
            Application.Run(formLogin);
                 
            // Success depends only on whether a non-blank login name is set once the form has
            // closed, not on how it was closed.
            if (Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login.Trim() == "")
                return false;
        
            return true;
        }

        public static void ExitApplication(int exitCode, string ErrorDescription)
        {
            // Assigned before Application.Exit so that Main returns this code once the message
            // loop ends.
            Program.exitCode = exitCode;
            
            ScriviOutExe(ErrorDescription);
            Application.Exit();

        }

        private static void ScriviOutExe(string ErrorDescription)
        {
            // Empty or null text prints nothing; otherwise it is framed so it can be picked out of
            // other output, e.g. "err" becomes "$$err$$".
            if (!string.IsNullOrEmpty(ErrorDescription))
            {
                //Gestiture errore di estrazione messagio
                ErrorDescription = "$$" + ErrorDescription + "$$";
                System.Console.WriteLine(ErrorDescription);
            }

        }
    }
}
