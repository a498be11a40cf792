/*
 * Matches mail on per-company IMAP mailboxes against notification records in the database, one
 * company at a time. Each public entry point starts by reading the company parameters through
 * LeggiParametriDitteImpInf. When no single company is requested, it logs in as the system user
 * for each company. It then opens an IMAP session through InizializzaImap and either compares each
 * notification's mail with its archived copy (ElaboraRecord and ElaboraPec), or downloads
 * notifications that have no record yet and stores their parsed data (ScaricaNotifica). The move
 * and delete flags, the working folders and the quota figures are instance state shared by these
 * methods, so IsSpostaEmail and IsEliminaEmail must be set before an entry point runs. Progress
 * goes to the static OnProgressUpdate event, and every step writes to a daily text log.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using ChilkatWrapper;
using ZalvoLia;
using Newtonsoft.Json.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Derives from Cls_Base, which receives the sender object in the constructor. Each instance
    /// gets its own timestamped notification folder, so separate runs do not mix their output
    /// files.
    /// </summary>
    public class ClsSyncPec : Cls_Base
    {
        #region Constant
        /// <summary>
        /// These credentials go to ClsSecurity.ImpostaDatiLogin when an entry point walks every
        /// company, so each company is processed under this login.
        /// </summary>
        private const string SYSTEM_USER = "admin";
        private const string SYSTEM_PASSWORD = "";
        #endregion
        #region Delegate
        public delegate void ProgressUpdate(string messaggio);
        #endregion
        #region ProgressEvent
        /// <summary>
        /// The event is static, so every instance shares the same subscribers, and a handler
        /// attached once receives progress text from all ClsSyncPec objects.
        /// </summary>
        public static event ProgressUpdate OnProgressUpdate;
        #endregion
        #region PrivateField
        /// <summary>
        /// Both folders sit under ClsFramework.PATH_APPLICAZIONE. The working folder receives
        /// temporary .eml and attachment files, which are deleted right after they are read or
        /// hashed.
        /// </summary>
        private readonly string CARTELLA_LOG = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "Log");
        private readonly string CARTELLA_LAVORO = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
        /// <summary>
        /// Set once per instance in the constructor. GestorePEC.AnalizzaMail writes notification
        /// output here, and ElaboraArchiviazioneFePassive empties it in its finally block.
        /// </summary>
        private string CARTELLA_LAVORO_NOTIFICHE;
        #endregion
        #region PublicProperties
        /// <summary>
        /// IsSpostaEmail moves a matched message into the archive subfolder, and IsEliminaEmail
        /// moves it into Inbox/Trash. ElaboraPec writes SyncroPec only when at least one of them is
        /// set, so with both false, the constructor default, a run only compares and logs.
        /// </summary>
        public bool IsEliminaEmail { get; set; }
        public bool IsSpostaEmail { get; set; }
        /// <summary>
        /// Chooses which table ElaboraPec updates: true for active notifications, false for passive
        /// ones. Each entry point overwrites it on entry.
        /// </summary>
        public bool IsElaborazioneNotificheAttive { get; set; }
        /// <summary>
        /// GetQuotaMailbox fills these with the server values divided by 1024. MailBoxSaved instead
        /// sums the sizes of the messages that ScaricaPec saves, and only the constructor resets
        /// it, so it grows across companies and across calls on the same instance.
        /// </summary>
        private long MailBoxMax { get; set; }
        private long MailBoxUsed { get; set; }
        private decimal MailBoxSaved { get; set; }
        #endregion
        #region PublicContructor
        /// <summary>
        /// The defaults leave moving and deleting off, so a fresh instance compares mail without
        /// changing the mailbox.
        /// </summary>
        public ClsSyncPec(object senderPerGestore)
            : base(senderPerGestore)
        {
            IsEliminaEmail = false;
            IsSpostaEmail = false;
            IsElaborazioneNotificheAttive = true;
            MailBoxSaved = 0;
            // The folder name embeds day, month, year, hour, minute and second separated by
            // underscores, so two instances built within the same second share one folder.
            CARTELLA_LAVORO_NOTIFICHE = Path.Combine(CARTELLA_LAVORO, string.Format("Notifiche_{0}", DateTime.Now.ToString("dd_MM_yyyy_HH_mm_ss")));
        }
        #endregion
        public static void UpdateLabel(string messaggio)
        {
            // With no subscriber the message is simply dropped, which lets the parameterless entry
            // points run without a user interface.
            if (OnProgressUpdate != null)
            {
                OnProgressUpdate(messaggio);
            }
        }
        /// <summary>
        /// A null company code makes the full overload process every company and log in for each
        /// one. Worker and e are null, so no cancellation check runs.
        /// </summary>
        public bool ElaboraNotificheAttive(out string err)
        {
            string codiceDitta = null;
            return ElaboraNotificheAttive(codiceDitta, null, null, out err);
        }
        /// <summary>
        /// For each company returned by LeggiParametriDitteImpInf, this logs in when no code was
        /// given; a given code keeps check true and reuses the current login. It then requires the
        /// archive mailbox when moving is on, loads the company's active notifications, and hands
        /// them to ElaboraRecord with a session built from the active IMAP parameters. A company
        /// whose login fails is skipped.
        /// </summary>
        public bool ElaboraNotificheAttive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            IsElaborazioneNotificheAttive = true;
            bool logSecuritySave = false;
            bool check = true;


            List<ClsFE_Parametri> listFE_Parametri;
            if (LeggiParametriDitteImpInf(codiceDitta, out listFE_Parametri, out err))
            {
                foreach (ClsFE_Parametri par in listFE_Parametri)
                {
                    if (string.IsNullOrEmpty(codiceDitta))
                    {
                        check = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, SYSTEM_PASSWORD, par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Framework, ref logSecuritySave, true);
                    }
                    if (check)
                    {
                        string BusinessFileCode = par.DittaBfCod;
                        ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + BusinessFileCode);
                        // A blank mailbox with moving enabled stops the whole run at once, so
                        // companies later in the list are not processed.
                        if (IsSpostaEmail && par.mailbox.Trim() == string.Empty)
                        {
                            err = "Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: " + BusinessFileCode + Environment.NewLine +
                                "Impostare i dati (Cartella Mailbox copia Notifiche) o selezionare un'altra ditta di Business File";
                            return false;
                        }
                        FE_Consolle_Notifiche_Collection CollNotifiche = new FE_Consolle_Notifiche_Collection();
                        // When the load fails, err holds the exception text and the company is
                        // skipped. The next company's load resets err to null.
                        if (LeggiNotificheAttive(BusinessFileCode, out CollNotifiche, out err))
                        {
                            ClsImpInf oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.imapAddress.Trim(),
                                Porta = Convert.ToInt32(par.imapPort),
                                Mailbox = par.mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.mailboxArchivio) ? string.Empty : par.mailboxArchivio.Trim(),
                                UserName = par.userNamePec.Trim(),
                                Password = par.passwordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.nomeXMLAllegatoCertificazione,
                            };
                            // ElaboraRecord reports back to this loop only through err.
                            if (CollNotifiche.Count > 0)
                            {
                                ElaboraRecord(oImpInf, CollNotifiche, null, worker, e, out err);
                            }
                            else
                            {
                                // An empty list is shown to the user as an information message
                                // box, not treated as an error.
                                GestException("Non ci sono record da elaborare", enumErrorType.INFORMAZIONE);
                            }
                        }
                    }
                }
            }
            // Each company's steps overwrite err, so the result reflects err as left by the last
            // company reached. Errors from earlier companies do not affect it.
            return string.IsNullOrEmpty(err);
        }
        /// <summary>
        /// Processes every company's passive notifications, without a background worker.
        /// </summary>
        public bool ElaboraNotifichePassive(out string err)
        {
            string codiceDitta = null;
            return ElaboraNotifichePassive(codiceDitta, null, null, out err);
        }
        /// <summary>
        /// Runs the same loop as the active path but builds the session from the Passive_*
        /// parameters. These also supply the SDI PEC address, the non-delivery notice text, the
        /// recipient code and the transmitter code, which is the country id followed by the code
        /// (IT plus 01234567890 gives IT01234567890). Setting IsElaborazioneNotificheAttive to
        /// false makes ElaboraPec update passive records.
        /// </summary>
        public bool ElaboraNotifichePassive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            IsElaborazioneNotificheAttive = false;
            bool logSecuritySave = false;
            bool check = true;

            List<ClsFE_Parametri> listFE_Parametri;
            if (LeggiParametriDitteImpInf(codiceDitta, out listFE_Parametri, out err))
            {
                foreach (ClsFE_Parametri par in listFE_Parametri)
                {
                    if (string.IsNullOrEmpty(codiceDitta))
                    {
                        check = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, SYSTEM_PASSWORD, par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Framework, ref logSecuritySave, true);
                    }
                    if (check)
                    {
                        string BusinessFileCode = par.DittaBfCod;
                        ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + BusinessFileCode);
                        if (IsSpostaEmail && par.Passive_Mailbox.Trim() == string.Empty)
                        {
                            err = "Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: " + BusinessFileCode + Environment.NewLine +
                                "Impostare i dati (Cartella Mailbox copia Notifiche) o selezionare un'altra ditta di Business File";
                            return false;
                        }
                        FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive = new FE_Consolle_Notifiche_Passive_Collection();
                        if (LeggiNotifichePassive(BusinessFileCode, out CollNotifichePassive, out err))
                        {
                            ClsImpInf oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.Passive_ImapAddress.Trim(),
                                Porta = Convert.ToInt32(par.Passive_ImapPort),
                                Mailbox = par.Passive_Mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.Passive_MailboxArchivio) ? string.Empty : par.Passive_MailboxArchivio.Trim(),
                                UserName = par.Passive_UsernamePec.Trim(),
                                Password = par.Passive_PasswordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.Passive_NomeAllegatoCert.Trim(),
                                IndirizzoPecSdi = par.Passive_IndirizzoPecSdi.Trim(),
                                CodiceTrasmittente = par.Tramisttente_IdPaese.Trim() + par.Tramisttente_IdCodice.Trim(),
                                TestoPreavvisoNonConsegna = string.IsNullOrEmpty(par.Passive_PreavvisoIsNonConsegna) ? ""
                                                            : par.Passive_PreavvisoIsNonConsegna.Trim(),
                                PassiveCodDest = par.Passive_CodDest.Trim()
                            };
                            if (CollNotifichePassive.Count > 0)
                            {
                                ElaboraRecord(oImpInf, null, CollNotifichePassive, worker, e, out err);
                            }
                            else
                            {
                                GestException("Non ci sono record da elaborare", enumErrorType.INFORMAZIONE);
                            }
                        }
                    }
                }
            }
            return string.IsNullOrEmpty(err);
        }
        /// <summary>
        /// Builds one parameter object per company that has a preferred associated record in
        /// ClsASZalveNixAnagrafiDitte and a configuration row in ClsFE_Parametri, stamping each
        /// with the company's code and description. A null filter takes every company; any other
        /// value, including an empty string, keeps only companies whose code equals it exactly.
        /// Companies lacking either record are skipped. A missing configuration leaves its message
        /// in err, yet the method still returns true.
        /// </summary>
        public bool LeggiParametriDitteImpInf(string filtroCodiceDitta, out List<ClsFE_Parametri> ListParametri, out string err)
        {
            err = string.Empty;
            ListParametri = new List<ClsFE_Parametri>();
            ClsDitte oDitte = new ClsDitte();
            ClsFE_Parametri oParametri = new ClsFE_Parametri();
            try
            {
                ClsDitte.Ditte_Collection CollDitte = oDitte.GetAllCollection();
                if (filtroCodiceDitta == null)
                {
                    foreach (ClsDitte ditta in CollDitte)
                    {
                        // The associated record is disposed at the end of each iteration, since
                        // only its Codice is needed to look up the parameters.
                        using (ClsASZalveNixAnagrafiDitte impInf = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(ditta.Codice))
                        {
                            if (impInf != null)
                            {
                                // GetParametri replaces oParametri through ref with a newly loaded
                                // object, so each list entry is a distinct instance even though
                                // the variable is reused.
                                if (GetParametri(impInf.Codice, ref oParametri, ref err))
                                {
                                    oParametri.DittaBfCod = ditta.Codice;
                                    oParametri.DittaBfDescr = ditta.Descrizione;
                                    ListParametri.Add(oParametri);
                                }
                            }
                        }
                    }
                }
                else
                {
                    foreach (ClsDitte ditta in CollDitte)
                    {
                        if (ditta.Codice == filtroCodiceDitta)
                        {
                            using (ClsASZalveNixAnagrafiDitte impInf = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(ditta.Codice))
                            {
                                if (impInf != null)
                                {
                                    if (GetParametri(impInf.Codice, ref oParametri, ref err))
                                    {
                                        oParametri.DittaBfCod = ditta.Codice;
                                        oParametri.DittaBfDescr = ditta.Descrizione;
                                        ListParametri.Add(oParametri);
                                    }
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                err = "LeggiParametriDitteImpInf(). Errore: " + Ex.Message;
            }
            finally
            {
                // Disposes the object left in oParametri only when it never reached the list, for
                // example the empty instance created up front when no company matched. Objects in
                // the list belong to the caller.
                if (oParametri != null && !ListParametri.Contains(oParametri)) { oParametri.Dispose(true); }
                oDitte.Dispose(true);
            }
            return false;
        }
        /// <summary>
        /// Tests the connection, login, mailbox selection and archive folder creation together by
        /// running the full InizializzaImap sequence and then disconnecting.
        /// </summary>
        public bool VerificaCollegamentoImap(ClsImpInf oImpInf, out string err)
        {
            ImapWrapper imapWrapper = null;
            if (!InizializzaImap(oImpInf, out imapWrapper, out err)) { return false; }
            imapWrapper.Disconnect();
            return true;
        }

        /// <summary>
        /// Archives for every company. nessunRecordTrovato reports whether any Business row still
        /// lacked a stored notification.
        /// </summary>
        public bool ElaboraArchiviazioneFePassive(out bool nessunRecordTrovato, out string err)
        {
            string codiceDitta = null;
            return ElaboraArchiviazioneFePassive(codiceDitta, null, null, out nessunRecordTrovato, out err);
        }
        /// <summary>
        /// For each company, reads the passive notification rows from Business and skips rows
        /// already stored, matched by invoice name and SDI id. The remaining rows are downloaded
        /// and stored through ScaricaNotifica over one IMAP session per company.
        /// nessunRecordTrovato starts true and turns false at the first row that needs downloading,
        /// even if that download then fails. A failed download is only logged, while a failed
        /// lookup ends the method with false.
        /// </summary>
        public bool ElaboraArchiviazioneFePassive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out bool nessunRecordTrovato, out string err)
        {
            err = null;
            nessunRecordTrovato = true;
            IsElaborazioneNotificheAttive = false;
            DataTable dt = new DataTable();
            ClsImpInf oImpInf = new ClsImpInf();
            ImapWrapper imapWrapper = null;
            bool logSecuritySave = false;
            bool check = true;
            try
            {
                List<ClsFE_Parametri> listFE_Parametri;
                if (LeggiParametriDitteImpInf(codiceDitta, out listFE_Parametri, out err))
                {
                    foreach (ClsFE_Parametri par in listFE_Parametri)
                    {
                        if (string.IsNullOrEmpty(codiceDitta))
                        {
                            check = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, SYSTEM_PASSWORD, par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Framework, ref logSecuritySave, true);
                        }
                        if (check)
                        {
                            string BusinessFileCode = par.DittaBfCod;
                            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + BusinessFileCode);
                            // oImpInf is rebuilt for each company from the passive parameters,
                            // with the same mapping ElaboraNotifichePassive uses.
                            oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.Passive_ImapAddress.Trim(),
                                Porta = Convert.ToInt32(par.Passive_ImapPort),
                                Mailbox = par.Passive_Mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.Passive_MailboxArchivio) ? string.Empty : par.Passive_MailboxArchivio.Trim(),
                                UserName = par.Passive_UsernamePec.Trim(),
                                Password = par.Passive_PasswordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.Passive_NomeAllegatoCert.Trim(),
                                IndirizzoPecSdi = par.Passive_IndirizzoPecSdi.Trim(),
                                CodiceTrasmittente = par.Tramisttente_IdPaese.Trim() + par.Tramisttente_IdCodice.Trim(),
                                TestoPreavvisoNonConsegna = string.IsNullOrEmpty(par.Passive_PreavvisoIsNonConsegna) ? ""
                                                            : par.Passive_PreavvisoIsNonConsegna.Trim(),
                                PassiveCodDest = par.Passive_CodDest.Trim()
                            };
                            if (LeggiNotificheBusiness(BusinessFileCode, out dt, out err))
                            {
                                // The session opens only after the Business rows were read. A
                                // failed read or connection skips the company, with the reason
                                // left in err.
                                if (InizializzaImap(oImpInf, out imapWrapper, out err))
                                {
                                    // cont starts at 1 and is post-incremented inside the message,
                                    // so the first row shows 1 of N and the last shows N of N.
                                    int cont = 1;
                                    foreach (DataRow dr in dt.Rows)
                                    {
                                        // Cancellation breaks out of this company's rows only, and
                                        // the outer loop then continues with the next company.
                                        // When worker is set, e must not be null.
                                        if (worker != null) { if (worker.CancellationPending) { e.Cancel = true; break; } }
                                        // The columns are read through ToString, so a DBNull value
                                        // becomes an empty string.
                                        string nomeFattura = dr["fnp_nome_fattura"].ToString();
                                        string idSdi = dr["fnp_idSdi"].ToString();
                                        string uIdNotifica = dr["fnp_uIdNotifica"].ToString();
                                        UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", cont++, dt.Rows.Count));
                                        bool isEsiste;
                                        if (!CercaNotificaFePassiva(nomeFattura, idSdi, out isEsiste, out err))
                                        {
                                            return false;
                                        }
                                        if (isEsiste == true)
                                        {
                                            continue;
                                        }
                                        else
                                        {
                                            nessunRecordTrovato = false;
                                            // A failed download is logged, and the loop continues
                                            // with the next row.
                                            if (!ScaricaNotifica(uIdNotifica, imapWrapper, oImpInf, out err))
                                            {
                                                ScriviLog("--> KO. La notifica con uIdNotifica:" + uIdNotifica + " ha generato un errore nello scarico. Err: " + err);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception Ex) { err = Ex.ToString(); }
            finally
            {
                // The finally block also runs on the early return. It disconnects the current
                // session, empties this instance's notification folder and releases the table.
                if (imapWrapper != null) { imapWrapper.Disconnect(); }
                ClsGestoreFiles.clearFolder(CARTELLA_LAVORO_NOTIFICHE);
                dt.Dispose();
                oImpInf = null;
            }
            return string.IsNullOrEmpty(err);
        }
        #region PrivateMethods
        /// <summary>
        /// Opens one IMAP session and logs the quota read during login. It then runs ElaboraPec on
        /// each active and then each passive notification, reads the quota again and logs it. The
        /// first ElaboraPec failure ends the method with false and leaves the remaining
        /// notifications unprocessed. Mail that is merely not found or does not match still counts
        /// as success. Callers pass one collection and null for the other.
        /// </summary>
        private bool ElaboraRecord(ClsImpInf oImpInf, FE_Consolle_Notifiche_Collection CollNotificheAttive, FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            ImapWrapper imapWrapper = null;
            try
            {
                // A connection failure returns false, and the finally block still disposes the
                // wrapper.
                if (!InizializzaImap(oImpInf, out imapWrapper, out err)) { return false; }

                // Both values stay 0 when the server gives no usable quota data, and the line is
                // then skipped.
                if (MailBoxMax != 0 && MailBoxUsed != 0)
                {
                    ScriviLog("--> Quota Max: " + MailBoxMax.ToString() + "Mb, Quota Usata: " + MailBoxUsed.ToString() + "Mb, Quota Recuperata: " + MailBoxSaved.ToString() + "Mb");
                }

                if (CollNotificheAttive != null && CollNotificheAttive.Count > 0)
                {
                    int cont = 1;
                    foreach (FE_Consolle_Notifiche oNotifica in CollNotificheAttive)
                    {
                        // Cancellation ends this list only; the method still reads the quota and
                        // returns true.
                        if (worker != null) { if (worker.CancellationPending) { e.Cancel = true; break; } }
                        UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", cont++, CollNotificheAttive.Count));
                        if (!ElaboraPec(oImpInf, imapWrapper, oNotifica.NN_Id_Notifica, oNotifica.U_IdNotifica, oNotifica.NN_CodiceCategoria, oNotifica.NN_ChiaveRecordCategoria, out err))
                        {
                            return false;
                        }
                    }
                }

                if (CollNotifichePassive != null && CollNotifichePassive.Count > 0)
                {
                    int cont = 1;
                    foreach (FE_Consolle_Notifiche_Passive oNotifica in CollNotifichePassive)
                    {
                        if (worker != null) { if (worker.CancellationPending) { e.Cancel = true; break; } }
                        UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", cont++, CollNotifichePassive.Count));
                        if (!ElaboraPec(oImpInf, imapWrapper, oNotifica.NN_Id_Notifica, oNotifica.U_IdNotifica, oNotifica.NN_CodiceCategoria, oNotifica.NN_ChiaveRecordCategoria, out err))
                        {
                            return false;
                        }
                    }
                }

                // The quota is read again after moves and deletions, so the second log line shows
                // the mailbox after processing. MailBoxSaved includes the messages downloaded in
                // this run.
                GetQuotaMailbox(imapWrapper);

                if (MailBoxMax != 0 && MailBoxUsed != 0)
                {
                    ScriviLog("--> Quota Max: " + MailBoxMax.ToString() + "Mb, Quota Usata: " + MailBoxUsed.ToString() + "Mb, Quota Recuperata: " + MailBoxSaved.ToString() + "Mb");
                }
                imapWrapper.Disconnect();
                return true;
            }
            catch (Exception Ex) { err = Ex.ToString(); }
            finally
            {
                // Dispose runs on every path, including a failed InizializzaImap that had already
                // created the wrapper.
                if (imapWrapper != null) { imapWrapper.Dispose(); }
            }
            return false;
        }
        /// <summary>
        /// Searches message bodies for IdNotificaPec to find the server copies of one notification,
        /// and loads the archived copy from the document store by category and record key. It
        /// accepts the first server copy whose subject, local date, attached message count,
        /// attachment count, sender, Message-ID and attachment hashes all agree. Only that copy is
        /// moved to the archive folder and/or Trash, and the notification row gets SyncroPec set to
        /// true. A missing or mismatching mail is logged and still returns true; only download,
        /// move or update errors return false.
        /// </summary>
        private bool ElaboraPec(ClsImpInf oImpInf, ImapWrapper imapWrapper, int IdNotifica, string IdNotificaPec, int codiceCategoria, int chiaveRecordCategoria, out string err)
        {
            err = null;
            // trovata starts true, and any failed check sets it to false. A match breaks out of
            // the loop with trovata still true, and its value after the loop decides whether
            // anything is moved.
            bool trovata = true;
            MessageSetWrapper mSetWrapper = new MessageSetWrapper(UtilityBF.PathChilkat());
            List<ClsEmail> ListEmailOk = new List<ClsEmail>();
            try
            {
                /* 
                 * 1. Leggo dal server IMAP le email da spostare o elminare
                 * 2. Leggo da Business File il documento archiviato in base alle chiavi della categoria di collegamento
                 * 3. Confronto le entità email
                 * 4. Se trovo corrispondenza passo alla fase archiviazione e cancellazione
                 */
                List<ClsEmail> ListaEmailFound;
                // A false result from either download stops ElaboraRecord for all remaining
                // notifications.
                if (!ScaricaPec(IdNotificaPec, imapWrapper, out ListaEmailFound, oImpInf.NomeXMLAllegatoCertificazione, out err)) { return false; }

                ClsEmail EmailOut;
                if (!ScaricaDocumento(codiceCategoria, chiaveRecordCategoria, out EmailOut, oImpInf.NomeXMLAllegatoCertificazione, out err)) { return false; }

                if (ListaEmailFound.Count == 0)
                {
                    ScriviLog("--> KO. L'email non è stata trovata nel server Imap. Verificare se è già stata elaborata o spostata in altre cartelle." +
                                Environment.NewLine + "PEC scaricata:  U_IdNotifica: " + IdNotificaPec + Environment.NewLine +
                                "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria);
                    trovata = false;
                }
                else if (trovata == true && EmailOut.EmailObject == null)
                {
                    ScriviLog("--> KO. L'email non è stata trovata in Business File. Controllare il percorso di Archiviazione nei parametri generali" +
                        Environment.NewLine + "PEC scaricata:  U_IdNotifica: " + IdNotificaPec + Environment.NewLine +
                        "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria);
                    trovata = false;
                }
                else if (ListaEmailFound.Count > 0)
                {
                    foreach (ClsEmail EmailInput in ListaEmailFound)
                    {
                        trovata = true;
                        ScriviLog("----------------------------------------------------------------------------" + Environment.NewLine +
                                "PEC scaricata: U_IdNotifica: " + IdNotificaPec + " Data: " + EmailInput.EmailObject.LocalDate.ToString("dd/MM/yyyy HH:mm:ss") + " Oggetto: " + EmailInput.EmailObject.Subject +
                                Environment.NewLine +
                                "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Data: " + EmailOut.EmailObject.LocalDate.ToString("dd/MM/yyyy HH:mm:ss") + " Oggetto: " + EmailOut.EmailObject.Subject
                                );
                        // Each later check runs only while trovata is still true, so only the
                        // first differing field is logged for a candidate.
                        if (EmailInput != null && EmailInput.EmailObject != null)
                        {
                            if (EmailInput.EmailObject.Subject != EmailOut.EmailObject.Subject)
                            {
                                ScriviLog("--> KO. Il valore Subject dei file non corrisponde");
                                trovata = false;
                            }
                            if (trovata == true)
                            {
                                if (EmailInput.EmailObject.LocalDate != EmailOut.EmailObject.LocalDate)
                                {
                                    ScriviLog("--> KO. Il valore LocalDate dei file non corrisponde");
                                    trovata = false;
                                }
                            }
                            if (trovata == true)
                            {
                                if (EmailInput.EmailObject.NumAttachedMessages != EmailOut.EmailObject.NumAttachedMessages)
                                {
                                    ScriviLog("--> KO. Il valore NumAttachedMessages dei file non corrisponde");
                                    trovata = false;
                                }
                            }
                            if (trovata == true)
                            {
                                if (EmailInput.EmailObject.NumAttachments != EmailOut.EmailObject.NumAttachments)
                                {
                                    ScriviLog("--> KO. Il valore NumAttachments dei file non corrisponde");
                                    trovata = false;
                                }
                            }
                            if (trovata == true)
                            {
                                if (EmailInput.EmailObject.FromAddress != EmailOut.EmailObject.FromAddress)
                                {
                                    ScriviLog("-- > KO. Il valore FromAddress dei file non corrisponde");
                                    trovata = false;
                                }
                            }
                            if (trovata == true)
                            {
                                if (EmailInput.EmailObject.GetHeaderFieldMessageID != EmailOut.EmailObject.GetHeaderFieldMessageID)
                                {
                                    ScriviLog("--> KO. Il valore GetHeaderFieldMessageID dei file non corrisponde");
                                    trovata = false;
                                }
                            }
                            if (trovata == true)
                            {
                                // The hash check runs only when the archived copy has hashed
                                // attachments.
                                if (EmailOut.AllegatiObject.Count > 0)
                                {
                                    // tempKeys holds the server copy's hashes, and Add returns
                                    // true only for a hash not already present. totDuplicated
                                    // therefore counts archived hashes that are missing from the
                                    // server copy. Example: server {a, b} with archived {a} gives
                                    // 0, a match; archived {a, c} gives 1 because c is new, and
                                    // the candidate is rejected.
                                    HashSet<string> tempKeys = new HashSet<string>(EmailInput.AllegatiObject.Select(x => x.Md5));
                                    int totDuplicated = EmailOut.AllegatiObject.Where(x => tempKeys.Add(x.Md5)).Count();
                                    if (totDuplicated == 0)
                                    {
                                        // The candidate's UID, read from its ckx-imap-uid header,
                                        // goes into the set that MoveMessages uses. break stops
                                        // later candidates from being compared.
                                        mSetWrapper.FromCompactString(EmailInput.UID);
                                        ListEmailOk.Add(EmailInput);
                                        ScriviLog("--> OK. Il file scaricato coincide con quello archiviato");
                                        break;
                                    }
                                    else
                                    {
                                        ScriviLog("-- > KO. Il valore MD5 degli allegati non corrisponde");
                                        trovata = false;
                                    }
                                }
                            }
                        }
                        else
                        {
                            ScriviLog("--> KO. Impossibile elaborare oggetto clsEmail della ListaEmailFound");
                            trovata = false;
                        }
                        if (trovata == false) { ScriviLog("----------------------------------------------------------------------------" + Environment.NewLine); }
                    }
                }

                if (trovata == true)
                {
                    // The archive folder path is the selected mailbox, the server's separator and
                    // MailboxArchivio: INBOX and Archivio with separator '.' give INBOX.Archivio.
                    // InizializzaImap has already created it when MailboxArchivio is set.
                    if (IsSpostaEmail && mSetWrapper != null)
                    {
                        string folderToMove = oImpInf.Mailbox.Trim() + imapWrapper.SeparatorChar + oImpInf.MailboxArchivio.Trim();
                        trovata = imapWrapper.MoveMessages(mSetWrapper, folderToMove);
                        if (!trovata) { err = imapWrapper.LastErrorText; return false; }
                        ScriviLog("--> Spostata in " + folderToMove);
                    }
                    // When both flags are set, the message is first moved to the archive folder,
                    // and then a second MoveMessages with the same UID set targets Inbox/Trash.
                    if (IsEliminaEmail && mSetWrapper != null)
                    {
                        // The Trash path is fixed to Inbox, the server separator and Trash,
                        // whatever mailbox is configured.
                        string folderToMove = "Inbox" + imapWrapper.SeparatorChar + "Trash";
                        trovata = imapWrapper.MoveMessages(mSetWrapper, folderToMove);
                        if (!trovata) { err = imapWrapper.LastErrorText; return false; }
                        ScriviLog("--> Spostata in " + folderToMove);
                    }
                    if (trovata == true)
                    {
                        // SyncroPec is written only when a move was requested and succeeded, so a
                        // compare-only run leaves the database untouched. IdNotifica is the key in
                        // the active or passive table, depending on IsElaborazioneNotificheAttive.
                        if (IsSpostaEmail == true || IsEliminaEmail == true)
                        {
                            if (IsElaborazioneNotificheAttive)
                            {
                                using (ClsFE_Consolle_Notifiche oNotifica = ClsFE_Consolle_Notifiche.GetByPk(IdNotifica))
                                {
                                    oNotifica.SyncroPec = true;
                                    if (!oNotifica.Update(ref err))
                                    {
                                        return false;
                                    }
                                }
                            }
                            else
                            {
                                //UPDATE NELLA NOTIFICA PASSIVA
                                using (ClsFE_Consolle_Notifiche_Passive oNotifica = ClsFE_Consolle_Notifiche_Passive.GetByPk(IdNotifica))
                                {
                                    oNotifica.SyncroPec = true;
                                    if (!oNotifica.Update(ref err))
                                    {
                                        return false;
                                    }
                                }
                            }

                        }
                    }
                }
                // This point is also reached when nothing matched, so the caller moves on to the
                // next notification.
                ScriviLog("----------------------------------------------------------------------------" + Environment.NewLine);
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// The out collection is created before the query, so on an exception the caller gets an
        /// empty collection rather than null, with the exception text in err.
        /// </summary>
        private bool LeggiNotificheAttive(string codiceDitta, out FE_Consolle_Notifiche_Collection CollNotificheAttive, out string err)
        {
            err = null;
            CollNotificheAttive = new FE_Consolle_Notifiche_Collection();
            try
            {
                CollNotificheAttive = FE_Consolle_Notifiche.GetNotificheByCodiceDitta(codiceDitta);
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Same contract as LeggiNotificheAttive, but for the passive notification table.
        /// </summary>
        private bool LeggiNotifichePassive(string codiceDitta, out FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive, out string err)
        {
            err = null;
            CollNotifichePassive = new FE_Consolle_Notifiche_Passive_Collection();
            try
            {
                CollNotifichePassive = FE_Consolle_Notifiche_Passive.GetBy___CodiceDitta(codiceDitta);
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Finds the Business company for the given code through ClsBusDitte.GetByDittaBed and
        /// pairs it with the global ClsFramework.AziendaBusiness to read the passive notification
        /// rows. ElaboraArchiviazioneFePassive reads fnp_nome_fattura, fnp_idSdi and
        /// fnp_uIdNotifica from the returned table. Any exception, including one from the lookup,
        /// gives false with its text in err.
        /// </summary>
        private bool LeggiNotificheBusiness(string codiceDitta, out DataTable DtNotifiche, out string err)
        {
            err = null;
            DtNotifiche = new DataTable();
            try
            {
                string AziendaBusiness = ClsFramework.AziendaBusiness;
                string DittaBusiness = ClsBusDitte.GetByDittaBed(codiceDitta).DittaBusiness;
                DtNotifiche = FE_Consolle_Notifiche_Passive.LeggiNotifichePassiveBusiness(AziendaBusiness, DittaBusiness);
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// isEsiste is true when at least one passive notification row matches both the invoice
        /// name and the SDI id. The return value only reports whether the query ran.
        /// </summary>
        private bool CercaNotificaFePassiva(string nomeFattura, string idSdi, out bool isEsiste, out string err)
        {
            err = null;
            isEsiste = false;
            try
            {
                FE_Consolle_Notifiche_Passive_Collection coll = FE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(nomeFattura, idSdi);
                if (coll != null && coll.Count > 0)
                {
                    isEsiste = true;
                }
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Runs a search for messages whose body contains u_IdNotifica and turns each hit into a
        /// ClsEmail holding attachment hashes, UID, wrapper and MIME text. Each message is briefly
        /// saved as an .eml in the working folder so its size can be added to MailBoxSaved, then
        /// deleted. A failed or empty search still returns true with an empty list, which
        /// ElaboraPec reports as not found.
        /// </summary>
        private bool ScaricaPec(string u_IdNotifica, ImapWrapper imap, out List<ClsEmail> ListEmailOut, string nomeXMLAllegatoCertificazione, out string err)
        {
            err = null;
            ListEmailOut = new List<ClsEmail>();
            EmailBundleWrapper bundle = null;
            try
            {
                bool bUid = true;
                // The id is wrapped in double quotes inside the IMAP BODY criterion, so id 12345
                // gives BODY "12345".
                string CRITERIA = string.Format("BODY \"{0}\"", u_IdNotifica);
                if (imap.SearchFetchBundle(CRITERIA, bUid, ref bundle, ref err))
                {
                    if (bundle != null)
                    {
                        int nMessages = bundle.MessageCount;
                        for (int i = 0; i < nMessages; i++)
                        {
                            ClsEmail ClsEmailScarica;
                            EmailWrapper email = bundle.GetEmail(i);
                            // The name joins the sanitised Message-ID with the current time to the
                            // second, so two messages with the same Message-ID saved within one
                            // second map to one file name.
                            string nomeEml = string.Format("PEC_{0}_{1}.eml", NomeFileLocale(email.GetHeaderFieldMessageID), DateTime.Now.ToString("yyyyMMdd-HHmmss"));
                            string percorsoEml = Path.Combine(CARTELLA_LAVORO, nomeEml);
                            if (email.SaveEml(percorsoEml))
                            {
                                using (FileStream file = File.OpenRead(percorsoEml))
                                {
                                    // Divides the byte count by 1000024, rounds to three decimals
                                    // through the n3 format string and adds the result. Example: a
                                    // 500012-byte file adds 0.500.
                                    MailBoxSaved = MailBoxSaved + Convert.ToDecimal((Convert.ToDecimal(file.Length) / 1000024).ToString("n3"));
                                    ClsEmailScarica = new ClsEmail();
                                    // SetMd5Allegati creates the ClsEmail through its out
                                    // parameter, replacing the instance built on the previous
                                    // line.
                                    SetMd5Allegati(email, out ClsEmailScarica, nomeXMLAllegatoCertificazione);
                                    ClsEmailScarica.UID = email.GetHeaderField("ckx-imap-uid");
                                    ClsEmailScarica.EmailObject = email;
                                    ClsEmailScarica.EmailMime = email.GetMime();
                                    ListEmailOut.Add(ClsEmailScarica);
                                }
                                CancellazioneFile(percorsoEml);
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Loads the archived copy of a message. It finds the document by category and record key,
        /// takes its NomeFileOriginale body value as the file name and downloads the file as that
        /// name plus .eml into the working folder. It then loads the file and builds the ClsEmail
        /// the same way ScaricaPec does. When the document is missing or the file cannot be
        /// downloaded or loaded, emailOut keeps a null EmailObject and the method still returns
        /// true.
        /// </summary>
        private bool ScaricaDocumento(int codiceCategoria, int chiaveRecordCategoria, out ClsEmail emailOut, string nomeXMLAllegatoCertificazione, out string err)
        {
            err = string.Empty;
            emailOut = new ClsEmail();
            string errorDocumentale = null;
            string errorUnivoco = null;

            //--> Salvo dati precendenti in memroia
            ClsStrutture.enumMessaggeType tipoMessaggio = ClsException.TipoMessaggio;
            // The shared ClsException state is switched to INFO and its message list emptied, so
            // only errors raised while fetching this document are collected below. The finally
            // block empties the list again and restores the previous type, which also undoes the
            // MessageBox type set by GestException.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.INFO;
            ClsException.AzzeraListaMessaggiErrore();

            try
            {
                using (ClsDocumento documento = ClsDocumento.GetDocumentoById(codiceCategoria, chiaveRecordCategoria, false))
                {
                    if (documento != null)
                    {
                        ValoriCorpoDocumento AlberoPath = documento.ValoriCorpo.Find(
                            delegate (ValoriCorpoDocumento c) { return c.CorpoCat.Nome.Equals("NomeFileOriginale"); }
                            );
                        string nomeEml = string.Format("{0}.eml", AlberoPath.Valore);
                        string percorsoEml = Path.Combine(CARTELLA_LAVORO, nomeEml);
                        // The file is deleted after loading, whether or not the load succeeded.
                        if (documento.DowloadFile(percorsoEml, false))
                        {
                            EmailWrapper email = new EmailWrapper(UtilityBF.PathChilkat());
                            if (email.LoadEml(percorsoEml))
                            {
                                SetMd5Allegati(email, out emailOut, nomeXMLAllegatoCertificazione);
                                emailOut.UID = email.GetHeaderField("ckx-imap-uid");
                                emailOut.EmailObject = email;
                                emailOut.EmailMime = email.GetMime();
                            }
                            CancellazioneFile(percorsoEml);
                        }
                    }
                    // Each collected error is appended to both strings without a separator. The
                    // log gets the prefixed version and the user gets a message box with the
                    // other. These errors do not change the return value.
                    List<ClsErrore> ListaErrori = ClsException.GetListaMessaggiErrore();
                    if (ListaErrori.Count > 0)
                    {
                        foreach (ClsErrore dettaglioErrore in ListaErrori)
                        {
                            errorUnivoco = errorUnivoco + "--> KO. Errore nel recupero del documento da Business File. CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Err:" + dettaglioErrore.Descrizione;
                            errorDocumentale = errorDocumentale + "Errore nel recupero del documento da Business File. CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Err:" + dettaglioErrore.Descrizione;
                        }
                        ScriviLog(errorUnivoco);
                        GestException(errorDocumentale, enumErrorType.ERRORE);
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            finally
            {
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipoMessaggio;
            }
            return false;
        }
        /// <summary>
        /// Takes the first message whose body contains u_IdNotifica and saves each attachment whose
        /// name matches the certification XML, ignoring case, into the working folder.
        /// GestorePEC.AnalizzaMail parses it, and the first SDI notification is written through
        /// ClsFE_Consolle_Notifiche_Passive.AggiornaNotifica. Search, parse and update problems are
        /// only logged, so the method returns true unless an exception escapes.
        /// </summary>
        private bool ScaricaNotifica(string u_IdNotifica, ImapWrapper imap, ClsImpInf zalveNixormatica, out string err)
        {
            err = null;
            EmailBundleWrapper bundle = null;
            ZipWrapper zip = new ZipWrapper(UtilityBF.PathChilkat());
            try
            {
                bool bUid = true;
                string CRITERIA = string.Format("BODY \"{0}\"", u_IdNotifica);
                // isCodiceUffPa is true for a recipient code of exactly six characters; see
                // IsCodUffPa.
                bool isCodiceUffPa = IsCodUffPa(zalveNixormatica.PassiveCodDest);
                if (imap.SearchFetchBundle(CRITERIA, bUid, ref bundle, ref err))
                {
                    if (bundle != null)
                    {
                        if (bundle.MessageCount > 0)
                        {
                            // Only the first message of the search result is processed, and any
                            // further matches are ignored.
                            EmailWrapper email = bundle.GetEmail(0);
                            for (int currEmail = 0; currEmail < email.NumAttachments; currEmail++)
                            {
                                if (email.GetAttachmentFilename(currEmail).ToLower() == zalveNixormatica.NomeXMLAllegatoCertificazione.ToLower())
                                {
                                    email.SaveAttachedFile(currEmail, CARTELLA_LAVORO);
                                    GestorePEC objGestorePec = new GestorePEC();
                                    GestorePEC.TipoNotifica tipoNotifica = GestorePEC.TipoNotifica.NESSUNO;
                                    DatiNotifiche notificheRicevute = new DatiNotifiche();
                                    object notifica = null;
                                    string pathFile = Path.Combine(CARTELLA_LAVORO, zalveNixormatica.NomeXMLAllegatoCertificazione);
                                    int indiceDelSimbolo = zalveNixormatica.IndirizzoPecSdi.IndexOf('@');
                                    string dominioPEC = zalveNixormatica.IndirizzoPecSdi.Substring(indiceDelSimbolo, zalveNixormatica.IndirizzoPecSdi.Length - indiceDelSimbolo);
                                    // The name passed to AnalizzaMail is the transmitter code, an
                                    // underscore and the certification file name.
                                    if (!objGestorePec.AnalizzaMail(false, pathFile, dominioPEC, zalveNixormatica.CodiceTrasmittente + "_" + zalveNixormatica.NomeXMLAllegatoCertificazione, "", email, zip, CARTELLA_LAVORO, CARTELLA_LAVORO_NOTIFICHE,
                                        zalveNixormatica.TestoPreavvisoNonConsegna, isCodiceUffPa, ref tipoNotifica, out notifica, ref err))
                                    {
                                        ScriviLog("--> KO. Errore nel recupero dei dati dalla e-mail scaricata con notifica uIdNotifica: " + u_IdNotifica + " da server Imap. Err: " + err);
                                        // continue moves on to the next attachment of the same
                                        // message, and no notification is updated for this one.
                                        continue;
                                    }

                                    // The parsed object is cast to the list type matching
                                    // tipoNotifica, and a NESSUNO result adds nothing.
                                    if (tipoNotifica == GestorePEC.TipoNotifica.PEC) { notificheRicevute.notifichePec.Add((DatiNotificaPec)notifica); }
                                    if (tipoNotifica == GestorePEC.TipoNotifica.SDI) { notificheRicevute.notificheSdi.Add((DatiNotificheSdi)notifica); }

                                    if (!ClsFE_Consolle_Notifiche_Passive.AggiornaNotifica(notificheRicevute.notificheSdi[0], ref err))
                                    {
                                        ScriviLog("--> KO. Aggiornamento della notifica uIdNotifica: " + u_IdNotifica + " in Business File ha generato un errore in fase di archiviazione. Err: " + err);
                                    }
                                    else
                                    {
                                        ScriviLog("--> OK. Aggiornamento della notifica uIdNotifica: " + u_IdNotifica + " completata con successo");
                                    }
                                    CancellazioneFile(pathFile);
                                }
                            }
                        }
                        else
                        {
                            ScriviLog("--> KO. Impossibile trovare la notifica uIdNotifica: " + u_IdNotifica + " nel server di posta");
                        }
                    }
                }
                else
                {
                    ScriviLog("--> KO. Errore nella procedura di ricerca nel server di posta. Err: " + err);
                }
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Example: ABC123 gives true, while null, an empty string or a seven-character code gives
        /// false.
        /// </summary>
        public static bool IsCodUffPa(string coddest)
        {
            if (!string.IsNullOrEmpty(coddest) && coddest.Length == 6) { return true; }
            return false;
        }
        /// <summary>
        /// Reassigns par through ref. A missing row leaves par null and puts the
        /// ZALVENIX_NO_CONFIG_FE description, with the code filled in, into err.
        /// </summary>
        private bool GetParametri(string dittaZalveNix, ref ClsFE_Parametri par, ref string err)
        {
            par = ClsFE_Parametri.GetByPk(dittaZalveNix);
            if (par == null)
            {
                err = clsErrori.GetErrorDescription(enumErrore.ZALVENIX_NO_CONFIG_FE, new string[] { dittaZalveNix });
                return false;
            }
            return true;
        }
        /// <summary>
        /// Asks the server for its capability string. When HasCapability accepts it, reads the root
        /// quota ("") as JSON and stores QUOTA.max and QUOTA.used divided by 1024, so used 2097152
        /// gives 2048. Both values are reset to 0 first, and any parsing exception is swallowed, so
        /// a value not yet assigned stays 0. When the capability check fails, the previous values
        /// are kept.
        /// </summary>
        private void GetQuotaMailbox(ImapWrapper imapWrapper)
        {
            string Capability = imapWrapper.Capability();
            if (imapWrapper.LastMethodSuccess && imapWrapper.HasCapability(Capability))
            {
                MailBoxMax = 0;
                MailBoxUsed = 0;
                string quotaRecords = imapWrapper.GetQuota("");
                if (imapWrapper.LastMethodSuccess)
                {
                    try
                    {
                        JObject jo = JObject.Parse(quotaRecords);
                        if (jo != null)
                        {
                            MailBoxMax = string.IsNullOrEmpty(jo["QUOTA"]["max"].ToString()) ? 0 : Convert.ToInt64(jo["QUOTA"]["max"].ToString()) / 1024;
                            MailBoxUsed = string.IsNullOrEmpty(jo["QUOTA"]["used"].ToString()) ? 0 : Convert.ToInt64(jo["QUOTA"]["used"].ToString()) / 1024;
                        }
                    }
                    catch { }
                }
            }
        }
        /// <summary>
        /// Builds a new ClsEmail whose AllegatiObject holds an MD5 for each top-level attachment
        /// named like the certification XML and for each attachment of each attached message. Each
        /// file is saved to the working folder, hashed and deleted. The hash is the lowercase hex
        /// digest without dashes, so bytes 9E 10 give 9e10. The return value is always true.
        /// </summary>
        private bool SetMd5Allegati(EmailWrapper email, out ClsEmail emailOut, string nomeXMLAllegatoCertificazione)
        {
            emailOut = new ClsEmail();
            emailOut.AllegatiObject = new List<ClsAllegati>();
            for (int i = 0; i < email.NumAttachments; i++)
            {
                string file = email.GetAttachmentFilename(i).ToLower();
                // Both names are lowercased before comparison, so Fattura.XML matches fattura.xml.
                if (file == nomeXMLAllegatoCertificazione.ToLower()) //--> Prendiamo gli allegati di tipo xml
                {
                    email.SaveAttachedFile(i, CARTELLA_LAVORO);
                    string path = Path.Combine(CARTELLA_LAVORO, file);
                    using (var md5 = MD5.Create())
                    {
                        using (var stream = File.OpenRead(path))
                        {
                            string hash = BitConverter.ToString(md5.ComputeHash(stream)).Replace("-", "").ToLowerInvariant();
                            emailOut.AllegatiObject.Add(new ClsAllegati() { Oggetto = email.Subject, Md5 = hash });
                        }
                    }
                    CancellazioneFile(path);
                }
            }
            if (email.NumAttachedMessages > 0)
            {
                for (int i = 0; i < email.NumAttachedMessages; i++)
                {
                    EmailWrapper email2ndLevel = email.GetAttachedMessage(i);
                    for (int j = 0; j < email2ndLevel.NumAttachments; j++)
                    {
                        // Each inner attachment is renamed to the sanitised Message-ID of its
                        // message before saving, so the path built next is known. Attachments of
                        // the same inner message reuse that name, and each one is hashed and
                        // deleted before the next is saved.
                        string file = NomeFileLocale(email2ndLevel.GetHeaderFieldMessageID);
                        if (email2ndLevel.SetAttachmentFilename(j, file))
                        {
                            email2ndLevel.SaveAttachedFile(j, CARTELLA_LAVORO);
                        }
                        string path = Path.Combine(CARTELLA_LAVORO, file);
                        using (var md5 = MD5.Create())
                        {
                            using (var stream = File.OpenRead(path))
                            {
                                string hash = BitConverter.ToString(md5.ComputeHash(stream)).Replace("-", "").ToLowerInvariant();
                                emailOut.AllegatiObject.Add(new ClsAllegati() { Oggetto = email2ndLevel.Subject, Md5 = hash });
                            }
                        }
                        CancellazioneFile(path);
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Creates a wrapper and runs, in order: unlock, SSL on the configured port, connect,
        /// login, quota read and selection of Mailbox. The first failing step returns false with
        /// the wrapper's LastErrorText. The wrapper is handed out even on failure, so the caller's
        /// cleanup still reaches it.
        /// </summary>
        private bool InizializzaImap(ClsImpInf oImpInf, out ImapWrapper imapWrapper, out string err)
        {
            err = null;
            imapWrapper = null;
            try
            {
                imapWrapper = new ImapWrapper(UtilityBF.PathChilkat());
                // A refused unlock ends setup before any network activity.
                if (!imapWrapper.UnlockComponent())
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }
                imapWrapper.Ssl = true;
                imapWrapper.Port = Convert.ToInt32(oImpInf.Porta);
                if (!imapWrapper.Connect(oImpInf.Indirizzo))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }
                if (!imapWrapper.Login(oImpInf.UserName, oImpInf.Password))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }

                GetQuotaMailbox(imapWrapper);

                if (!imapWrapper.SelectMailbox(oImpInf.Mailbox.Trim()))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }
                // When an archive folder is configured, it is created if selecting it fails.
                // Mailbox is then selected again, because IMAP searches and moves act on the
                // currently selected folder.
                if (!string.IsNullOrEmpty(oImpInf.MailboxArchivio))
                {
                    string newFolder = oImpInf.Mailbox.Trim() + imapWrapper.SeparatorChar + oImpInf.MailboxArchivio.Trim();
                    if (!imapWrapper.SelectMailbox(newFolder))
                    {
                        if (!imapWrapper.CreateMailbox(newFolder))
                        {
                            err = imapWrapper.LastErrorText;
                            return false;
                        }
                    }
                    imapWrapper.SelectMailbox(oImpInf.Mailbox.Trim());
                }
                imapWrapper.PeekMode = true;
                return true;
            }
            catch (Exception Ex)
            {
                err = Ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Discards the error text returned by the full overload.
        /// </summary>
        public bool ScriviLog(string testo)
        {
            string err = null;
            return ScriviLog(testo, out err);
        }
        /// <summary>
        /// Appends one line per call to VELTADEX_SyncPec_ followed by day_month_year and .txt under
        /// the log folder, so a new file starts each calendar day. Day, month and hour are not
        /// zero-padded, while minutes and seconds are padded to two digits by the 00.## format, so
        /// minute 7 prints 07.
        /// </summary>
        public bool ScriviLog(string testo, out string err)
        {
            err = null;
            string LogFile = "VELTADEX_SyncPec_" + DateTime.Now.Day + "_" + DateTime.Now.Month + "_" + DateTime.Now.Year;
            string TestoDaScrivere = DateTime.Now.Day + "/" + DateTime.Now.Month + "/" + DateTime.Now.Year + " " + DateTime.Now.Hour + ":" + DateTime.Now.Minute.ToString("00.##") + ":" + DateTime.Now.Second.ToString("00.##");
            string cartellaLog = CARTELLA_LOG;
            TestoDaScrivere += "\t" + testo + Environment.NewLine;
            // The console gets only the text, without the timestamp written to the file.
            Console.WriteLine(testo);
            if (ClsGestoreFiles.ScriviFile(cartellaLog, LogFile + ".txt", TestoDaScrivere, false, false, ref err))
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Rebuilds the same daily file name as ScriviLog, so the two must change together, and
        /// opens the file in Notepad without checking that it exists.
        /// </summary>
        public bool LeggiLog(out string err)
        {
            err = null;
            string LogFile = "VELTADEX_SyncPec_" + DateTime.Now.Day + "_" + DateTime.Now.Month + "_" + DateTime.Now.Year;
            string file = Path.Combine(CARTELLA_LOG, LogFile + ".txt");
            Process.Start("notepad.exe", file);
            return true;
        }
        /// <summary>
        /// Replaces each character invalid in file names with an underscore by splitting on those
        /// characters and joining with '_': on Windows, &lt;a1@b&gt; gives _a1@b_. Null, empty, or
        /// a result made only of dots and spaces becomes _.
        /// </summary>
        private static string NomeFileLocale(string nome)
        {
            string risultato = string.Join("_", (nome ?? string.Empty).Split(Path.GetInvalidFileNameChars()));
            return risultato.Trim('.', ' ').Length == 0 ? "_" : risultato;
        }
        /// <summary>
        /// Deletion errors are swallowed, so a locked or already removed temporary file never
        /// aborts processing.
        /// </summary>
        private void CancellazioneFile(string file)
        {
            try { File.Delete(file); }
            catch { }
        }
        /// <summary>
        /// Switches the shared ClsException settings to message-box display before raising the
        /// message. The change persists for later callers unless they restore it, as
        /// ScaricaDocumento does.
        /// </summary>
        private void GestException(string messaggio, enumErrorType enumTipoErrore)
        {
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
            ClsException.VisualizzaMessaggio = true;
            ClsException.GestException(messaggio, enumTipoErrore, "GestException");
        }
        #endregion
    }
}
