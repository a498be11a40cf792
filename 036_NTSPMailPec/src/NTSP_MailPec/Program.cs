/*
 * Starts the program either interactively or as a scheduled batch job, depending on whether
 * command-line arguments are present. With no arguments it shows a login form, checks module and
 * company rights, then opens the settings form. With an XML parameters file it logs in, runs the
 * same kinds of checks, and calls clsArchiviaEmailPec.ReadMailPec, writing every outcome to a text
 * log. The static bFromSchedulazione flag is set in the batch branch and read by the ProcessExit
 * handler, which runs after Main has returned.
 */
using NTSP_MailPec.Properties;
using TelerikWinFormGriglie;
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Xml.Serialization;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using static Lanveren.BusinessObject.Utilities.Utility.clsErrori;
using System.Runtime.Remoting.Messaging;

namespace NTSP_MailPec
{
    static class Program
    {
        #region variabili

        /// <summary>
        /// Stays false unless Main takes the batch branch. CurrentDomain_ProcessExit reads it to
        /// choose the origin of the closing log entry.
        /// </summary>
        static bool bFromSchedulazione = false;

        #endregion

        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // Registered before either branch starts, so the exit handler also runs after the
            // early returns below.
            AppDomain.CurrentDomain.ProcessExit += new System.EventHandler(CurrentDomain_ProcessExit);

            bool Risposta = false;
            string msgErrore = "";
            string msgRisultato = "";
            try
            {
                // Created before branching because both branches later read its UtenteBusinessFile
                // and DittaBusinessFile for the company-permission check.
                Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk oIntegrazione = new Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk();

                // Any argument at all selects the batch branch, and only args[0] is read there.
                if (args == null || args?.Length == 0)
                {
                    // Runs the login form in its own message loop. Nothing below runs unless the
                    // form reports that the program may start.
                    if (!IstanziaFormLogin())
                        return;

                    ClsException.TipoMessaggio = enumMessaggeType.PopUp;

                    using (ClsSecurity oSecurity = new ClsSecurity(null))
                    {
                        // Risposta only carries the second argument of the module checks: true for
                        // the BusinessFile check and false for the ArchiviazionePec check.
                        Risposta = true;
                        if (!(oSecurity.IsUtenteAbilitatoModulo(enumModuli.BusinessFile, Risposta)))
                        {
                            ClsException.GestException(enumErrore.BF_UTENTE_NON_ABILITATO_PROGRAMMA, enumErrorType.Critico);
                            Application.Exit();
                            return;
                        }

                        Risposta = false;
                        if (!(oSecurity.IsUtenteAbilitatoModulo(enumModuli.ArchiviazionePec, Risposta)))
                        {
                            ClsException.GestException(enumErrore.BF_UTENTE_NON_ABILITATO_MODULO, enumErrorType.Critico);
                            Application.Exit();
                            return;
                        }

                        enumPermessi Diritto = ClsSecurity.GetPermessoUtenteVersoDitta(oIntegrazione.UtenteBusinessFile, oIntegrazione.DittaBusinessFile);
                        // Only the two listed permission values let the interactive form open. Any
                        // other value ends Main here.
                        if (Diritto != enumPermessi.LetturaAssociata & Diritto != enumPermessi.ControlloTotale)
                        {
                            ClsException.GestException("\nAttenzione non si hanno i diritti di lettura e scrittura sulla ditta.", enumErrorType.Critico, "Main");
                            return;
                        }

                        Application.Run(new frm_ImpostazionePecMail(false));
                    }
                }
                else //quando viene eseguito da batch
                {
                    // Set first so that even a run that fails validation is logged at exit as a
                    // Schedulazione run.
                    bFromSchedulazione = true;
                    ClsException.TipoMessaggio = enumMessaggeType.Log;
                    ClsException.VisualizzaMessaggio = false;
                    // Starts as a failure header with a timestamp. Each failing step appends its
                    // message and writes the whole text to the log.
                    string strMsgErrori = "";

                    InizializzaLogErroriLancioApplicazione(ref strMsgErrori);

                    if (!File.Exists(args[0]))
                    {
                        strMsgErrori += GetErrorDescription(enumErrore.NO_FILE_PARAMETRI, args[0]);
                        // The parameters have not been read yet, so the empty path makes
                        // ScriviLogErroriStartBatch use the application's default log folder.
                        ScriviLogErroriStartBatch("",  strMsgErrori);
                        return;
                    }

                    // inizializza parametri
                    parametri_mail_pec oMail_Avvio  = (parametri_mail_pec)ClsUtilityXml.DeSerializeFromFile(args[0], typeof(parametri_mail_pec));

                    string strMsgErroreParametriAvvio = "";
                    // Every problem in the parameters is reported in one message, not just the
                    // first one found.
                    if(!ValidaArgomentiBatch(oMail_Avvio, ref strMsgErroreParametriAvvio))
                    {
                        strMsgErrori += strMsgErroreParametriAvvio;
                        ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                        return;
                    }

                    string msgLogin = "";
                    bool bMsgOut = false;
                    bool bValore = false;
                    // Logs in with the company and user named in the parameters file. After this,
                    // oIntegrazione holds the user and company for the checks below.
                    if(!oIntegrazione.LoginBusinessFile(oMail_Avvio.cod_ditta, oMail_Avvio.utente, "", bMsgOut, ref bValore, ref msgLogin, false))
                    {
                        strMsgErrori += GetErrorDescription(enumErrore.ACCESSO_NEGATO);
                        ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                        return;
                    }

                    // The batch branch runs the two module checks and the company-permission
                    // check, as the interactive one does.
                    using (ClsSecurity oSecurity = new ClsSecurity(null))
                    {
                        Risposta = true;
                        if (!(oSecurity.IsUtenteAbilitatoModulo(enumModuli.BusinessFile, Risposta)))
                        {
                            strMsgErrori += GetErrorDescription(enumErrore.BF_UTENTE_NON_ABILITATO_PROGRAMMA);
                            ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                            return;
                        }

                        Risposta = false;
                        if (!(oSecurity.IsUtenteAbilitatoModulo(enumModuli.ArchiviazionePec, Risposta)))
                        {
                            strMsgErrori += GetErrorDescription(enumErrore.BF_UTENTE_NON_ABILITATO_MODULO);
                            ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                            return;
                        }

                        // GetPermessoUtenteVersoDitta answers LETTURA, SCRITTURA or NEGATO.
                        enumPermessi Diritto = ClsSecurity.GetPermessoUtenteVersoDitta(oIntegrazione.UtenteBusinessFile, oIntegrazione.DittaBusinessFile);
                        if (Diritto != enumPermessi.LETTURA & Diritto != enumPermessi.SCRITTURA)
                        {
                            strMsgErrori += "\nAttenzione non si hanno i diritti di lettura e scrittura sulla ditta.";
                            ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                            return;
                        }
                    }
                    // codice per avvio tramite batch
                    if (!clsArchiviaEmailPec.ReadMailPec(oMail_Avvio.cartella_appoggio, oMail_Avvio.mail_esistente, oMail_Avvio.data_inizio_recupero, oMail_Avvio.data_fine_recupero, oMail_Avvio.giornirecupero, null, ref msgRisultato, ref msgErrore))
                    {
                        // The batch error text is followed by ReadMailPec's error text and then
                        // its result text, each on its own line.
                        strMsgErrori = strMsgErrori + Environment.NewLine + msgErrore + Environment.NewLine + msgRisultato;
                        ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                        return;
                    }
                    // On success the failure header is replaced, so the log starts with a success
                    // header, a timestamp and the result text.
                    strMsgErrori = "LOG ELABORAZIONE BATCH " + Environment.NewLine + GetData() + Environment.NewLine + msgRisultato;
                    ScriviLogErroriStartBatch(oMail_Avvio.cartella_log, strMsgErrori);
                }
            }
            catch (Exception ex)
            {
                // The message uses whatever mode was set before the throw: PopUp after the
                // interactive login, or Log with display off in the batch branch.
                ClsException.GestException(ex.ToString(), enumErrorType.Critico, "Main");

            }
        }

        /// <summary>
        /// Calls ClsSecurity.EliminaImpegnoModuliUtente, then writes a closing entry through
        /// ClsGDPR_Log, tagged Frontend or Schedulazione.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsSecurity.EliminaImpegnoModuliUtente();

            if (bFromSchedulazione == false)
                ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.Frontend);
            else
                ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.Schedulazione);
        }

        #region funzioni schedulazione

        #region funzioni schedulazione_new
        /// <summary>
        /// Writes a batch log to a file whose name comes from the current date returned by
        /// ClsHelper.GetDataCompleta.
        /// </summary>
        private static void ScriviLogErroriStartBatch(string pathLog, string logErrori)
        {
            string strErrore = "";
            // A null path also falls back here, because Directory.Exists returns false for null.
            if (pathLog == "" || !Directory.Exists(pathLog))
            {
                pathLog = Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
            }

            // preparo il nome del file
            string strData = "";
            string strOra = "";
            ClsHelper.GetDataCompleta(ref strData, ref strOra);
            // Each slash in the date becomes an underscore and each colon is removed, so the date
            // can be part of a file name. For example, the text "1/2" becomes "1_2".
            strData = strData.Replace(@"/", @"_").Replace(":", "");
            string strFileName = @"ErroriStartBatch_" + strData + ".txt";
            ClsGestoreFiles.ScriviFile(pathLog, strFileName, logErrori, false, ref strErrore);
        }

        /// <summary>
        /// Application.Run blocks until the login form closes, and only then is GetAttivaProgramma
        /// read.
        /// </summary>
        private static bool IstanziaFormLogin()
        {
            Login.FrmLogin frmLogin = new Login.FrmLogin(false);
            Application.Run(frmLogin);
            if (frmLogin.GetAttivaProgramma() == false)
                return false;
            return true;
        }

        /// <summary>
        /// Overwrites any text passed in, so the caller's log always begins with this header.
        /// </summary>
        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori)
        {
            logErrori = @"LOG ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE" + Environment.NewLine;
            logErrori += GetData() + Environment.NewLine;
        }

        /// <summary>
        /// Returns "Data: " followed by the date from GetDataCompleta and two line breaks, which
        /// leaves a blank line before the next text in the log.
        /// </summary>
        private static string GetData()
        {
            StringBuilder sb = new StringBuilder();

            string strData = "";
            string strOra = "";
            ClsHelper.GetDataCompleta(ref strData, ref strOra);
            sb.Append(@"Data: " + strData);
            sb.Append(string.Concat(Enumerable.Repeat(Environment.NewLine, 2)));
            return sb.ToString();
        }

        /// <summary>
        /// Runs every check and appends one line per failure, each starting with a line break. The
        /// result is true only when no check added text.
        /// </summary>
        private static bool ValidaArgomentiBatch(parametri_mail_pec paramAvvio, ref string msgErrore)
        {
            try
            {
                msgErrore = "";
                // cartella_appoggio presente?
                if (!Directory.Exists(paramAvvio.cartella_appoggio))
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.MAIL_PEC_CARTELLA_APPOGGIO_NON_TROVATA, paramAvvio.cartella_appoggio);
                // cartella_log presente
                if (!Directory.Exists(paramAvvio.cartella_log))
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.CARTELLA_NON_ESISTENTE, paramAvvio.cartella_log);

                // mail esistente
                if ((paramAvvio.mail_esistente.ToUpper() != "S" && paramAvvio.mail_esistente.ToUpper() != "I"))
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.RECUPERA_PARAMETRI_AVVIO_ERRATO);
                // date
                if (paramAvvio.data_inizio_recupero > paramAvvio.data_fine_recupero)
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.RECUPERA_PARAMETRI_DATE_AVVIO_ERRATE, paramAvvio.data_inizio_recupero.ToString(), paramAvvio.data_fine_recupero.ToString());


                if (String.IsNullOrEmpty(paramAvvio.utente))
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.ARG_UTENTE_NON_PASSATO);
                if (String.IsNullOrEmpty(paramAvvio.cod_ditta))
                    msgErrore += Environment.NewLine + GetErrorDescription(enumErrore.ARG_DITTA_NON_PASSATA);

                if (msgErrore != "")
                    return false;
                else
                    return true;

            }
            catch (Exception ex)
            {
                // Replaces any messages gathered so far with the exception text, for example when
                // the parameters object is null.
                msgErrore = ex.ToString();
                return false;
            }
        }
        #endregion

        #endregion
    }

}
