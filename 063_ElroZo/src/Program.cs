/*
 * Runs as a batch program that takes exactly one XML settings file for a mail and logs into the
 * framework as the user and company named in it, or as the ones mapped to the current Windows
 * user. It then checks the licences and optionally writes a log entry for the mail. Next it runs
 * the archiving form, either visibly or hidden. After the form closes, DeleteMessage removes the
 * mail's temporary folder and the settings file, relying on the static fields Main fills
 * beforehand. A process-exit handler releases the user's module reservations and writes a closing
 * access log on every way out of Main.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System.IO;
using System.Reflection;
using static System.Environment;

namespace ElroZo
{
    static class Program
    {
        /// <summary>
        /// Filled from MsgID in Main; while it is empty, DeleteMessage returns at once and neither
        /// the mail folder nor the settings file is removed.
        /// </summary>
        static string Id_MsgOutlook = "";
        /// <summary>
        /// Parent folder of the mail's folder; when empty, DeleteMessage falls back to LOG_EMAIL
        /// under the application path.
        /// </summary>
        static string PathBase = "";
        /// <summary>
        /// Set only after the settings file has been read successfully, so only a readable file is
        /// deleted at the end.
        /// </summary>
        static string PathXML = "";
        /// <summary>
        /// Stays null until just before Application.Run; DeleteMessage reads positions 0, 1, 2, 4,
        /// 9 and 10 of it.
        /// </summary>
        private static string[] _args = null;

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk Sdk = new Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk();
            // Registered before any check, so the exit handler also runs after each early return
            // below, including failures before login.
            AppDomain.CurrentDomain.ProcessExit += CurrentDomain_ProcessExit;
            ClsSecurity aux = new ClsSecurity(null);
            bool bControlloModuloVendite = false;


            // Selects the console message type before the first error can be reported by the
            // argument checks below.
            Lanveren.BusinessObject.Utilities.Utility.ClsException.TipoMessaggio = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.enMsgConsolle;
            if ((args == null) || (args.Length == 0))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("La procedura deve essere eseguita in modalità batch (riga di comando)", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                Application.Exit();
                return;
            }
            UtilityOutlook.OutlookIntegrazione ParametriPath = null;
            string UtenteBF = string.Empty;
            string CodDittaBF = string.Empty;
            string UtenteWindows = string.Empty;
            string MsgErr = string.Empty;

            // Only a single argument is accepted; two or more fall to the else branch and end the
            // program.
            if (args.Length == 1)
            {
                try
                {
                    // A missing file gets its own message, separate from the parse failure caught
                    // below.
                    if (!File.Exists(args[0]))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione file delle impostazione di Outlook non esistente o non è raggiungibile. " + NewLine + " File non trovato: '" + args[0] + "'", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                        Application.Exit();
                        return;
                    }
                    // Any exception while deserializing, such as malformed XML, lands in the catch
                    // and ends the program.
                    ParametriPath = (UtilityOutlook.OutlookIntegrazione)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(args[0], typeof(UtilityOutlook.OutlookIntegrazione));
                }
                catch (Exception ex)
                {

                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione file delle impostazione di Outlook non è formattato correttamente. " + NewLine + " File non trovato: '" + args[0] + "'" + NewLine + "ERR: '" + ex.ToString() + "'", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                    Application.Exit();
                    return;
                }
                PathXML = args[0];
                // Values are trimmed after the null-or-empty test, so a user of "  " becomes ""
                // and still triggers the Windows-user fallback below.
                if (ParametriPath.impostazioni != null)
                {
                    if (!string.IsNullOrEmpty(ParametriPath.impostazioni.utente))
                    { UtenteBF = ParametriPath.impostazioni.utente.Trim(); }
                    if (!string.IsNullOrEmpty(ParametriPath.impostazioni.ditta))
                    { CodDittaBF = ParametriPath.impostazioni.ditta.Trim(); }
                }

            }
            else
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("La procedura deve essere eseguita indicando un solo parametro (file delle impostazioni di Outlook)", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                Application.Exit();
                return;
            }
            string Ruolo = Assembly.GetExecutingAssembly().Location;

            // If either value is missing, both are replaced, because the lookup below overwrites
            // user and company together.
            if (string.IsNullOrEmpty(UtenteBF) || string.IsNullOrEmpty(CodDittaBF))
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                // Returns an empty string when the identity cannot be read, which is treated as an
                // error here.
                UtenteWindows = GetWindowsUsername();
                if (string.IsNullOrEmpty(UtenteWindows))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione, errore nel recupero dell'utente di Windows. Contattare l'amministratore di sistema",
                                                                                       Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION,
                                                                                       "Main");
                    Application.Exit();
                    return;
                }
                // Maps the Windows account to a framework user and company through the out
                // parameters; a false result ends the program.
                if (!ClsSecurity.GetBFUserByWindowsUserName(UtenteWindows, out UtenteBF, out CodDittaBF))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Attenzione, l'utente '" + UtenteWindows + "' non è correttamente configurato nella gestione Utenti di Business File per Outlook Add-in",
                                                                                       Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION,
                                                                                       "Main");
                    Application.Exit();
                    return;
                }
            }
            string DittaCodBF = ""; //non utilizzato in questo contesto
            bool valido = false;
            bool loginValido = false;
            // Logs in with an empty password; only the boolean result decides whether to go on,
            // and DittaCodBF is not used afterwards.
            if (!Sdk.LoginBusinessFile(CodDittaBF, UtenteBF, "", valido, ref loginValido, ref DittaCodBF, false))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_LOGIN_FAILED), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                Application.Exit();
                return;
            }

            // A separate security instance, disposed at the end of the block, runs two licence
            // checks in order: the suite with the flag false, then the sales module with the flag
            // true. Each failure reports and exits.
            using (Lanveren.BusinessObject.GestoreFramework.ClsSecurity ClsSecurity = new Lanveren.BusinessObject.GestoreFramework.ClsSecurity(null))
            {
                bControlloModuloVendite = false;
                if (!ClsSecurity.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.ENTERPRISE_SUITE, bControlloModuloVendite))
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_CANNOT_ACCESS_NOT_IN_LICENSE),
                                              enumErrorType.ERROR_EXCEPTION,
                                              "Main");
                    Application.Exit();
                    return;
                }
                bControlloModuloVendite = true;
                if (!ClsSecurity.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.VENDITE, bControlloModuloVendite))
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_MODULO_ACQUISTI_NOT_IN_LICENSE),
                                              enumErrorType.ERROR_EXCEPTION,
                                              "Main");
                    Application.Exit();
                    return;
                }
            }

            bool VariazioneAlias = false;
            // Main reads ClsFramework.Login and ClsFramework.CodiceDitta only after this
            // initialisation.
            ClsSecurity.InizializzaDatiAvvio(UtenteBF, "", CodDittaBF, false, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.Enterprice_Suite_Desktop, ref VariazioneAlias);

            // An empty MsgID leaves Id_MsgOutlook empty, which makes DeleteMessage skip all
            // clean-up, including deletion of the settings file.
            if (!string.IsNullOrEmpty(ParametriPath.MsgID))
            {
                Id_MsgOutlook = ParametriPath.MsgID;
            }

            if (!string.IsNullOrEmpty(ParametriPath.PathCartellaTmp))
            {
                PathBase = ParametriPath.PathCartellaTmp;
            }

            // A failure while logging is reported but does not stop the program; the form is still
            // shown.
            try
            {
                string strVal = "";
                // Logging happens only when the parameter exists and equals "S" after trimming and
                // upper-casing, so " s " also qualifies.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LOG_OUTLOOK_ADDIN, ClsFramework.CodiceDitta, ClsFramework.Login, out strVal))
                {
                    if (strVal.Trim().ToUpper() == "S")
                    {
                        DateTime dataMail = DateTime.Now;
                        if (!string.IsNullOrEmpty(ParametriPath.DataCreazione))
                        {
                            // If parsing fails, TryParse sets dataMail to DateTime.MinValue rather
                            // than keeping the current time.
                            DateTime.TryParse(ParametriPath.DataCreazione, out dataMail);
                        }
                        string percorsofile = "";
                        if (!string.IsNullOrEmpty(ParametriPath.PathFile))
                        {
                            percorsofile = ParametriPath.PathFile;
                        }
                        string msgsender = "";
                        if (!string.IsNullOrEmpty(ParametriPath.Sender))
                        {
                            msgsender = ParametriPath.Sender;
                        }
                        UtilityBF.LogOutlook(Id_MsgOutlook, ClsFramework.Login, ClsFramework.CodiceDitta, dataMail, PathBase, "", "", percorsofile, msgsender, false);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                                                  enumErrorType.ERROR_EXCEPTION,
                                                  "Main");
            }

            // The constructor reports problems through MsgErr; a non-empty message ends Main
            // without running the form or DeleteMessage, though the exit handler still runs.
            Frm_ImpostazioniArchiviazioni frm_Outlook = new Frm_ImpostazioniArchiviazioni(ParametriPath, ref MsgErr);
            if (!string.IsNullOrEmpty(MsgErr))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(MsgErr, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERROR_EXCEPTION, "Main");
                return;
            }
            if (ParametriPath.impostazioni != null)
            {
                //Valori normali per la visualizzazione, Impostazioni di default
                string VisualizzaScelte = "S";
                string SalvataggioAutomatico = "N";
                if (!string.IsNullOrEmpty(ParametriPath.impostazioni.VisualizzaScelte))
                { VisualizzaScelte = ParametriPath.impostazioni.VisualizzaScelte; }
                if (!string.IsNullOrEmpty(ParametriPath.impostazioni.SalvataggioAutomatico))
                { SalvataggioAutomatico = ParametriPath.impostazioni.SalvataggioAutomatico; }

                // The comparison is case-insensitive but not trimmed: "n" hides the form, while "
                // N " does not. When hidden, the form runs with zero opacity, off the taskbar, and
                // is flagged for non-visible processing.
                if (VisualizzaScelte.Trim().ToLower() == "N".ToLower())
                {
                    frm_Outlook.Opacity = 0;
                    frm_Outlook.ShowInTaskbar = false;
                    frm_Outlook.ElaborazioneNonVisibile = true;
                }
            }
            // The mail's values at the places of the old command line (0 id, 1 date, 2 file, 3 temporary folder,
            // 4 sender, 9 user, 10 company) that the clean-up's log reads.
            _args = new string[] { ParametriPath.MsgID, ParametriPath.DataCreazione, ParametriPath.PathFile, ParametriPath.PathCartellaTmp, ParametriPath.Sender,
                                   "", "", "", "", ClsFramework.Login, ClsFramework.CodiceDitta };
            // Blocks until the form closes; the clean-up below runs only after that.
            Application.Run(frm_Outlook);

            DeleteMessage();

            ParametriPath = null;
            frm_Outlook.Dispose();
        }

        /// <summary>
        /// Runs at process exit on every path once registered, whether or not login succeeded.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {

            ClsSecurity.EliminaImpegnoModuliUtente();
            //Log Accesso-Uscita                
            ClsGDPR_Log.InsertLogChiudi(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.Enterprice_Suite_Desktop);
        }
        /// <summary>
        /// Deletes the mail's folder, logs the deletion when the log parameter is "S", and then
        /// deletes the settings file. With PathBase "tmp" and MsgID "abc" it removes "tmp\abc" and
        /// everything inside it; with PathBase empty it removes "abc" under LOG_EMAIL in the
        /// application path. Every exception is swallowed.
        /// </summary>
        private static void DeleteMessage()
        {
            try
            {
                if (Id_MsgOutlook == string.Empty)
                {
                    return;
                }

                string path = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");

                if (PathBase != string.Empty)
                {
                    path = PathBase;
                }

                path = Path.Combine(path, Id_MsgOutlook);
                if (Directory.Exists(path))
                {
                    // Deleting recursively removes files and subfolders too; the log entry is
                    // written only when the folder existed and was deleted.
                    Directory.Delete(path, true);

                    string strVal = "";
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LOG_OUTLOOK_ADDIN, ClsFramework.CodiceDitta, ClsFramework.Login, out strVal))
                    {
                        if (strVal.Trim().ToUpper() == "S")
                        {
                            // Uses the copies in _args. If the date, file or sender is null, or
                            // the date cannot be converted, this throws. The empty catch absorbs
                            // the exception, and the settings file below is then left in place.
                            UtilityBF.LogOutlook(_args[0].ToString(), _args[9].ToString(),
                            _args[10].ToString(), Convert.ToDateTime(_args[1].ToString()),
                            "delete : " + path,
                            "",
                            "", _args[2].ToString(), _args[4].ToString(), false);
                        }
                    }
                }
                // The settings file is removed last, so any exception above leaves it on disk.
                if (PathXML != string.Empty)
                {
                    if (File.Exists(PathXML))
                    {
                        File.Delete(PathXML);
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Returns the part after the first backslash of the Windows identity, for example "X\Y"
        /// gives "Y". A name without a backslash is kept whole, and any exception yields an empty
        /// string.
        /// </summary>
        private static string GetWindowsUsername()
        {
            string nomeUtente = string.Empty;
            try
            {
                nomeUtente = System.Security.Principal.WindowsIdentity.GetCurrent().Name;
                string[] parti = nomeUtente.Split('\\');
                if (parti.Length > 1)
                {
                    nomeUtente = parti[1];
                }
            }
            catch
            {
            }
            return nomeUtente;
        }
    }
}
