/*
 * Console entry point that takes a user and an sDitta value from the first two arguments and
 * validates the login. It goes on only if that user has ReadWrite or Administrator permission on
 * sDitta and the login data can be set. It then reads notifications for the suffixes returned by
 * GetByDittaInformaticaAttiva, starting a number of days back from today. Every failure is logged
 * through GestException, and a process-exit handler records a closing log entry.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;

namespace NordaRio
{
    class Program
    {
        static void Main(string[] args)
        {
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Notifica;
            // The handler is registered before any early return, so it also runs when Main exits
            // through a return.
            AppDomain.CurrentDomain.ProcessExit += CurrentDomain_ProcessExit;
            ClsException.CreateFileLog(System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog, "VELTADEX_FE_Controlla_Notifiche.log"));
            try
            {
                if (args == null)
                    return;

                bool bLoggato = false;
                // An array with fewer than two elements throws here or on args[1], and the catch
                // below logs that as a failed login.
                string sUtente = args[0];
                string sDitta = args[1];
                bool bLetturaCorretta = false;

                if (ClsSecurity.ValidaLoginBusinessFile(sUtente, "", sDitta, out bLoggato, false, false, ClsStrutture.enumTipoProvenienzaLog.ConsoleExe, ref bLetturaCorretta))
                {
                    ClsStrutture.enumPermessi enumPermessi = ClsSecurity.GetPermessoUtenteVersoDitta(sUtente, sDitta);
                    // Any other permission value logs an error and ends Main without reading
                    // notifications.
                    if (enumPermessi == ClsStrutture.enumPermessi.ReadWrite || enumPermessi == ClsStrutture.enumPermessi.Administrator)
                    {
                        //impostazione ditta
                        if (!ClsSecurity.ImpostaDatiLogin(sUtente, "", sDitta, false, ClsStrutture.enumTipoProvenienzaLog.ConsoleExe, ref bLetturaCorretta))
                        {
                            ClsException.GestException("Attenzione non è stato possibile impostare la ditta.", enumErrorType.ExcessExc, "Main");
                            return;
                        }
                    }
                    else
                    {
                        ClsException.GestException("Attenzione non si hanno i diritti di lettura e scrittura sulla ditta.", enumErrorType.ExcessExc, "Main");
                        return;
                    }

                    List<string> vSuffissoDitta = ClsFE_Consolle.GetByDittaInformaticaAttiva();

                    int nGiorniIndietro = ClsParametri.getNumeroGiorniRecuperoEmail();
                    // A configured value of zero falls back to 15, so the start date becomes today
                    // minus 15 days.
                    if (nGiorniIndietro == 0)
                        nGiorniIndietro = 15;

                    DateTime sDataInteroperabilita = DateTime.Today.AddDays(-nGiorniIndietro);

                    // A null or empty suffix list skips reading entirely.
                    if (vSuffissoDitta != null && vSuffissoDitta.Count > 0)
                    {
                        string sMsgError = "";
                        Cls_FE_GestioneNotifiche.LetturaNotifiche(vSuffissoDitta, sDataInteroperabilita, ref sMsgError, false);
                    }
                }
                else
                {
                    ClsException.GestException("Attenzione login non effettuato.", enumErrorType.ExcessExc, "Main");
                }
            }
            catch
            {
                ClsException.GestException("Attenzione login non effettuato.", enumErrorType.ExcessExc, "Main");
            }
        }

        /// <summary>
        /// Runs when the process exits, however Main ended.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.ConsoleExe);
        }
    }
}
