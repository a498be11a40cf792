/*
 * Entry point of a database update tool that either shows the update form interactively (no
 * arguments, or "/p" alone) or, with "/s", runs the update silently. In silent mode the form is
 * created but never shown; it only carries exitCode, which the update result, the collected error
 * messages, the database version and the progress counters adjust in that order. Exit codes -3,
 * -2, -1 and 0 each write a message to the console, and the code is returned as the process exit
 * code.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using Lanveren.BusinessObject.GestoreFramework;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace AggiornaDataBaseBF
{
    static class Program
    {
        [STAThread]
        static Int32 Main(String[] args)
        {
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(false);
            // Registered before either mode runs, so the closing log entry is written whichever
            // path ends the process.
            AppDomain.CurrentDomain.ProcessExit += CurrentDomain_ProcessExit;

            String strErrorMessage = null;
            // "/p" counts only when it is the sole argument, in any letter case.
            var installazionePersonalizzata = args != null && args.Length == 1 && args[0].ToLower() == "/p";
            var form = new Frm_AggiornaDB();
            if ((args != null && args.Length == 0) || installazionePersonalizzata)
            {
                form.InstallazionePersonalizzata = installazionePersonalizzata;
                System.Windows.Forms.Application.Run(form);
            }
            else if (args[0].ToLower() == "/s")
            {
                Boolean ins_id_log = false;
                Boolean cryptaPassword = false;
                Boolean aggiorna = true;
                Decimal Prog_Corrente = 0;
                Decimal Prog_Finale = 0;

                ClsException.TipoMessaggio = enumMessaggeType.ControlloValore;
                ClsException.AzzeraListaMessaggiErrore();
                using (var gestione = new ClsGestioneDB())
                {
                    // A false result marks -1, which the later checks may still replace.
                    if (!gestione.AggiornaDatabase(aggiorna, cryptaPassword, "", "", "", "", "", out Prog_Finale, out Prog_Corrente,enumTipoProvenienzaLog.Install, ref ins_id_log))
                        form.exitCode = -1;

                    var listaErrori = ClsException.GetListaMessaggiErrore();
                    if (listaErrori != null)
                    {
                        foreach (ClsErrore errore in listaErrori)
                        {
                            strErrorMessage += errore.Descrizione + Environment.NewLine;
                        }

                        // strErrorMessage stays null when no description was appended, so the
                        // version check runs only after at least one error.
                        if (strErrorMessage != null)
                        {
                            Double dDB = 0;
                            ClsFramework.TrovaVersioneDatabase(out dDB);

                            if (form.exitCode == -1)
                            {
                                // A failure against a database already at or above the framework
                                // version becomes -2, e.g. dDB 3.5 against 3.5.
                                if (dDB > ClsFramework.Versione_Double() || dDB == ClsFramework.Versione_Double())
                                    form.exitCode = -2;
                            }
                        }
                    }

                    // Checked last, so unfinished progress turns any earlier code into -3.
                    if (Prog_Corrente < Prog_Finale)
                        form.exitCode = -3;
                }
            }

            // Codes outside these cases print nothing.
            switch (form.exitCode)
            {
                case -3:
                    ScriviOutExe("Registrazione.exe");
                    break;

                case -1:
                case -2:
                    ScriviOutExe(strErrorMessage);
                    break;

                case 0:
                    ScriviOutExe("Operazione annullata da Utente");
                    break;

                default:
                    break;
            }

            return form.exitCode;
        }

        /// <summary>
        /// Esegue determinate operazioni quandoil processo si chiude
        /// </summary>
        private static void CurrentDomain_ProcessExit(Object sender, EventArgs e)
        {
            ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.Install);
        }

        static void ScriviOutExe(String errorDescription)
        {
            if (!String.IsNullOrEmpty(errorDescription))
            {
                // Null or empty text prints nothing; otherwise the text is written with "$$" on
                // both sides.
                errorDescription = "$$" + errorDescription + "$$";
                Console.WriteLine(errorDescription);
            }
        }

    }
}
