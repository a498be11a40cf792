/*
 * Entry point that runs either interactively or as a scheduled batch, chosen by whether any
 * command-line arguments are present. Without arguments it shows a login form, checks module
 * permissions for the logged user and for the business user, then opens a settings dialog. With
 * arguments it logs in using the first two (user and company key), runs the same module checks
 * plus a read/write check on the company, and then feeds the base tables for every cycle or only
 * for the numeric cycle keys listed after them. All messages go through ClsException, whose
 * message mode each path changes and the finally block restores. A process-exit handler releases
 * module reservations and writes a closing log entry tagged with the mode recorded in a shared
 * static flag.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Login;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;

namespace AggiornaTabelleBase
{
    static class Program
    {
        /// <summary>
        /// Set only on the batch path; the ProcessExit handler reads it to tag the closing log
        /// entry as batch or gui.
        /// </summary>
        private static bool bFromSchedulazione = false;

        [STAThread]
        static void Main(string[] args)
        {
            // Registered before anything else so the exit handler also runs when Main returns
            // early after a failed check.
            AppDomain.CurrentDomain.ProcessExit += CurrentDomain_ProcessExit;

            // Saved so that finally can restore the message mode that either path changes.
            ClsStrutture.enumMessaggeType enmPrec = ClsException.TipoMessaggio;
            string strError = "";
            bool bLoginCorretto = false;

            try
            {
                ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();

                ClsException.AzzeraListaMessaggiErrore();

                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                // The log file is created before the mode branch, so both paths write to it.
                string strFileLog = System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
                ClsException.CreateFileLog(System.IO.Path.Combine(strFileLog, "Log Elaborazione Archiviazione Tabella di base.log"));
                if(args==null || args.Length==0)
                {
                    // Returns when the login form closes without enabling the program; finally
                    // still restores the message mode.
                    if (!IstanziaFormLogin()) return;

                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Gui;

                    bLoginCorretto = true;
                    if(!sdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.SistemAteco, null, bLoginCorretto))
                    {
                        ClsException.GestException(enumErrore.E_1211);
                        return;
                    }

                    bLoginCorretto = false; //in questo caso fa riferimento all' utente business
                    if (!sdk.IsUtenteAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli.CompensiINAIL,sdk.UtenteBusiness, bLoginCorretto))
                    {
                        ClsException.GestException(enumErrore.E_1456);
                        return;
                    }

                    frmImpostazioni FrmImpostazioni = new frmImpostazioni();
                    FrmImpostazioni.ShowDialog();
                    FrmImpostazioni.Dispose();
                }
                else
                {
                    // Any argument at all selects batch mode, where messages become text and are
                    // not displayed.
                    bFromSchedulazione = true;
                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Testuale;
                    ClsException.VisualizzaMessaggio = false;

                    // Example: a single argument "user" gives Length 1 and stops here; "user
                    // company" runs all cycles; "user company 3 7" runs cycles 3 and 7.
                    if (args.Length < 2)
                    {
                        strError = "\nNumero di parametri da riga di comando per esecuzione batch non corretto";
                        ClsException.GestException(strError);
                        return;
                    }

                    string strUtenteWorkFile =args[0];
                    string strDittaKey = args[1];

                    string strDittaNTSNutente = "";
                    bool bReadOnly = false;
                    bool bDenyAccesso = false;
                    // On failure, bDenyAccesso separates a user with no rights on the company from
                    // a generic login validation error. The first message uses the company name
                    // returned in strDittaNTSNutente.
                    if (!sdk.LoginBusinessFile(strDittaKey, strUtenteWorkFile, "", bReadOnly, ref bDenyAccesso, ref strDittaNTSNutente, false))
                    {
                        if (bDenyAccesso)
                            strError = "\nL'utente " + strUtenteWorkFile + " non ha diritti d'accesso nella ditta " + strDittaNTSNutente;
                        else
                            strError = "\nErrore in fase di validazione login per l'utente: [" + strUtenteWorkFile + "] ditta: [" + strDittaKey + "]";

                        ClsException.GestException(strError);
                        return;
                    }

                    bLoginCorretto = true;
                    if (!sdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.SistemAteco, null, bLoginCorretto))
                    {
                        ClsException.GestException(enumErrore.E_1211);
                        return;
                    }

                    bLoginCorretto = false;//verifica modulo business
                    if (!sdk.IsUtenteAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli.CompensiINAIL, sdk.UtenteBusiness, bLoginCorretto))
                    {
                        ClsException.GestException(enumErrore.E_1456);
                        return;
                    }

                    // Only ReadWrite or FullControl let the batch continue; any other permission
                    // stops it before any table is touched.
                    ClsStrutture.enumPermessi enmPermesso = ClsSecurity.GetPermessoUtenteVersoDitta(strUtenteWorkFile,strDittaKey);
                    if (enmPermesso != ClsStrutture.enumPermessi.ReadWrite && enmPermesso!=ClsStrutture.enumPermessi.FullControl)
                    {
                        ClsException.GestException("\nAttenzione non si hanno i diritti di lettura e scrittura sulla ditta.");
                        return;
                    }

                    string strMessagge = "";
                    bool bRet = false;
                    if (args.Length == 2) //esecuzione di tutti i cicli
                    {
                        // Passes null rather than an empty list to request every cycle.
                        bRet = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(null, out strMessagge);
                    }
                    else //esecuzione di uno o più cicli alla volta
                    {
                        List<int> lstCicli = new List<int>();
                        // Keys are read from the third argument onward. The first non-integer ends
                        // the run with nothing processed, even if earlier keys parsed; for example
                        // "3 x 7" reports "x" and runs no cycle.
                        for (int iRow = 2; iRow < args.Length; iRow++)
                        {
                            int iKeyCiclo = 0;
                            if (int.TryParse(args[iRow], out iKeyCiclo))
                                lstCicli.Add(iKeyCiclo);
                            else
                            {
                                ClsException.GestException("\nElaborazione non effettuata. Attenzione parametro non valido:" + args[iRow]);
                                return;
                            }
                        }

                        bRet = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(lstCicli, out strMessagge);
                    }

                    // The returned message is appended only on failure; success reports a fixed
                    // completion text.
                    if (!bRet)
                        ClsException.GestException("\nAttenzione errore nell'elaborazione delle tabelle di base." + Environment.NewLine + strMessagge);
                    else
                        ClsException.GestException("\nElaborazione terminata.");
                }
            }
            catch (Exception ex)
            {
                // The full exception text is logged instead of rethrown, so the process ends
                // normally and the exit handler still runs.
                ClsException.GestException("\n" + ex.ToString());
                return;
            }
            finally
            {
                ClsException.TipoMessaggio = enmPrec;
            }
        }

        /// <summary>
        /// Application.Run blocks until the login form closes; the result is whatever
        /// GetAttivaProgramma reports afterwards.
        /// </summary>
        private static bool IstanziaFormLogin()
        {
            FrmLogin frmLogin = new FrmLogin(false);

            Application.Run(frmLogin);

            if (!frmLogin.GetAttivaProgramma())
                return false;
            else
                return true;
        }

        /// <summary>
        /// Runs at process exit on both paths, including every early return from Main.
        /// </summary>
        static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsSecurity.EliminaImpegnoModuliUtente();

            // Relies on bFromSchedulazione, which stays false when the interactive path is taken.
            if (!bFromSchedulazione)
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.gui);
            else
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.batch);
        }
    }
}
