/*
 * Downloads messages from IMAP accounts and archives each one as a document. ReadMailPec goes
 * through the mail parameter records and works out a date window for each account. It then calls
 * RetrieveMailByImap, which connects, logs in, selects the mailbox and fetches the matching
 * messages as a bundle. For each message it builds a ClsOutlook record, picks a category and
 * checks ClsDocumento for a document that already has the same message ID. New or updatable
 * messages are written as .eml files in the staging folder and saved through ClsDocumento.
 * ListMailbox uses the same unlock, connect and login sequence to return the mailbox names of an
 * account. Failures are not thrown to the caller; they are collected in the log and error strings
 * and reported through the boolean result.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net.Mail;
using ChilkatWrapper;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe di archiviazione delle mail leggendo da pec gestita con ImapWrapper tramite chilkat dll
    /// </summary>
    public static class clsArchiviaEmailPec
    {
        /// <summary>
        /// Metodo per valutare se stringa è mail valida
        /// </summary>
        /// <param name="eMailAddress"></param>
        /// <returns></returns>
        static private bool IsValidMailAddress(string eMailAddress)
        {
            // Well-formedness is tested by constructing a System.Net.Mail.MailAddress. A null or
            // empty address ends in the ArgumentException branch, since ArgumentNullException
            // derives from ArgumentException.
            try
            {
                // If this fails, the address isn't well-formed
                new MailAddress(eMailAddress);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
            catch (ArgumentException)
            {
                return false;
            }
        }


        /// <summary>
        /// Returns true only when unlock, connect, login, mailbox selection and the search all
        /// succeed. On the first failing step msgErrore receives that step's error text and bundle
        /// stays as null or as left by the search. The imap out parameter is always assigned, and
        /// it has already been through Disconnect by the time the method returns.
        /// </summary>
        public static bool RetrieveMailByImap(int imapPort, string imapAddress, string userName, string password, string mailbox,int ProtocolloSmtp,
            DateTime daData, DateTime aData, out ImapWrapper imap, out EmailBundleWrapper bundle, ref string msgErrore)
        {
            bundle = null;
            // The wrapper is created before the try block, so the finally block always has an
            // instance to disconnect, including on the early returns.
            imap = new ImapWrapper(UtilityBF.PathChilkat());
            try
            {
                if(!imap.UnlockComponent())
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                // A value of 1 selects STARTTLS and 0 selects implicit SSL. Any other value sets
                // neither flag, so both stay at whatever the wrapper has by default.
                if (ProtocolloSmtp == 1)
                    imap.StartTls = true;
                else if (ProtocolloSmtp == 0)
                    imap.Ssl = true;
                imap.Port = imapPort;
                if (!imap.Connect(imapAddress)){
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                if (!imap.Login(userName, password)){
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                if (!imap.SelectMailbox(mailbox))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                // Peek mode is turned on before the fetch, which in IMAP terms is the kind of
                // fetch that leaves the \Seen flag of the messages unchanged.
                imap.PeekMode = true;
                // The en-US culture makes MMM produce English month abbreviations, which is the
                // form IMAP search dates use. Only the day is sent, so any time of day in daData
                // or aData is dropped.
                CultureInfo dtfi = new CultureInfo("en-US");
                // In IMAP, SENTSINCE includes its own date while SENTBEFORE excludes its own date.
                // ReadMailPec therefore passes the day after the last day it wants to include.
                string fromadr = "SENTSINCE " + daData.ToString("dd-MMM-yyyy", dtfi) + " SENTBEFORE " + aData.ToString("dd-MMM-yyyy", dtfi);
                string erroreRicerca = default(string);
                if (!imap.SearchFetchBundle(fromadr, true, ref bundle, ref erroreRicerca))
                {
                    msgErrore = erroreRicerca;
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                // Disconnect has its own try block, so a failure while disconnecting cannot
                // replace the value or error already produced. It runs on every exit path.
                try
                {
                    imap.Disconnect();
                }
                catch{
                }
            }
        }


        /// <summary>
        /// Metodo di acquisizione delle mail in pec
        /// </summary>
        /// <param name="mail_esistente">NN:se true la mail può esistere (va su la duplicata)</param>
        public static bool ReadMailPec(string pathappoggio,string mail_esistente, DateTime? data_inizio_recupero, DateTime? data_fine_recupero, byte giornirecupero, ClsMail_Parametri_Collection mittenti, ref string strLog, ref string Errore)
        {
            try
            {
                // result starts as true and becomes false on any failure for an account or a
                // message, but the loop goes on to the next item. Only a missing staging folder,
                // an empty account list or an exception ends the method early.
                bool result = true;

                // Each message is written here as an .eml file before it is loaded into a
                // document, so the folder has to exist beforehand.
                if (!Directory.Exists(pathappoggio))
                {
                    strLog = clsErrori.GetErrorDescription(enumErrore.PATH_APPOGGIO_NON_ESISTE, pathappoggio);
                    Errore = strLog;
                    return false;
                }
                if (mittenti == null)// se passo la lista devo passare solo le mail del protocolloNOPEC dato che NO PEC non hanno caselle differenti.
                    mittenti = ClsMail_Parametri.GetAllCollectionByDitta();
                // After the null substitution, a list that is still null or has no entries stops
                // the whole run with an error.
                if (mittenti == null || mittenti.Count==0)
                {
                    strLog = clsErrori.GetErrorDescription(enumErrore.MAIL_MITTENTE_NON_TROVATA);
                    Errore = strLog;
                    return false;
                }
                foreach (ClsMail_Parametri m in mittenti)
                {
                    DateTime inizio_data_mail = DateTime.MinValue;
                    // The default end is the day after DataFineAggiornamento because SENTBEFORE
                    // excludes its own date. For example, a last day of the 10th gives SENTBEFORE
                    // the 11th, so mail sent on the 10th is included. MaxValue is kept as it is,
                    // since AddDays(1) on it would throw.
                    DateTime fine_data_mail = m.DataFineAggiornamento == DateTime.MaxValue ? DateTime.MaxValue : m.DataFineAggiornamento.AddDays(1);
                    bool inizio_data_manuale = false;
                    // A start date counts as given only when it is not null, MinValue or MaxValue.
                    // Those three values all mean that no date was supplied.
                    if (data_inizio_recupero != null
                        && data_inizio_recupero != DateTime.MinValue
                        && data_inizio_recupero != DateTime.MaxValue)
                    {
                        inizio_data_mail = data_inizio_recupero.Value;
                        inizio_data_manuale = true;
                    }
                    bool fine_data_manuale = false;
                    if (data_fine_recupero != null
                            && data_fine_recupero != DateTime.MinValue
                            && data_fine_recupero != DateTime.MaxValue)
                    {
                        // One day is added to a manual end date for the same SENTBEFORE reason, so
                        // the chosen last day is itself searched.
                        fine_data_mail = data_fine_recupero.Value.AddDays(1);
                        fine_data_manuale = true;
                    }
                    //finestra temporale di ricerca mail
                    if (!inizio_data_manuale && !fine_data_manuale)
                    {
                        // The automatic window applies only when neither date was given. A
                        // positive giornirecupero takes priority: with 3 days, the start is now +
                        // 1 - 3, which is two days ago.
                        if (giornirecupero > 0)
                        {
                            inizio_data_mail = DateTime.Now.AddDays(1).AddDays(-giornirecupero);
                        }
                        else if (m.NumeroGiorniRecuperoEmail > 0)
                        {
                            // Otherwise the account's own day count is subtracted from
                            // DataFineAggiornamento when that is a real date, or from tomorrow
                            // when it is not. For example, the 20th minus 5 days gives the 15th.
                            // If both day counts are zero, the start stays DateTime.MinValue.
                            inizio_data_mail = DateTime.Now.AddDays(1);
                            if (m.DataFineAggiornamento != DateTime.MinValue && m.DataFineAggiornamento != DateTime.MaxValue)
                                inizio_data_mail = m.DataFineAggiornamento;
                            inizio_data_mail = inizio_data_mail.AddDays(-m.NumeroGiorniRecuperoEmail);
                        }
                    }
                    strLog += String.Format("Indirizzo mail: '{0}'", m.indirizzoMittente) + Environment.NewLine;
                    // An account with a malformed sender address is logged and marked as failed,
                    // and it is skipped without any connection being made.
                    if (!IsValidMailAddress(m.indirizzoMittente))
                    {
                        strLog += clsErrori.GetErrorDescription(enumErrore.EMAIL_NON_CORRETTA, m.indirizzoMittente) + Environment.NewLine;
                        Errore += clsErrori.GetErrorDescription(enumErrore.EMAIL_NON_CORRETTA, m.indirizzoMittente) + Environment.NewLine;
                        result = false;
                        continue;
                    }

                    EmailBundleWrapper ret_bundle=null;
                    ImapWrapper imap=null;
                    string msgErrore = "";
                    int porta = 0;
                    // If the port text does not parse, TryParse leaves porta at 0.
                    int.TryParse(m.imapPort, out porta);
                    // A failed retrieval is logged, but execution still falls through to the
                    // bundle check below, and that check processes nothing when the bundle is
                    // null.
                    if (!RetrieveMailByImap(porta, m.imapAddress, m.userName, m.password,
                        m.mailbox,m.ProtocolloSmtp, inizio_data_mail, fine_data_mail, out imap, out ret_bundle, ref msgErrore))
                    {
                        strLog += clsErrori.GetErrorDescription(enumErrore.ERRORE_RETRIEVE_MAIL, m.indirizzoMittente,msgErrore) + Environment.NewLine;
                        Errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_RETRIEVE_MAIL, m.indirizzoMittente, msgErrore) + Environment.NewLine;
                        result = false;
                    }

                    if (ret_bundle != null)
                    {
                        string msgErr = "";
                        // The last-update timestamp is written as soon as a bundle exists, before
                        // any message is archived. The error text from this Update call is not
                        // inspected.
                        m.DataUltimoAggiornamento = DateTime.Now;
                        m.Update(out msgErr);

                        int count = ret_bundle.MessageCount;
                        strLog += clsErrori.GetErrorDescription(enumErrore.NUM_MAIL_INDIRIZZO, m.indirizzoMittente, m.mailbox, count.ToString()) + Environment.NewLine;
                        for (int i = 0; i < count; i++)
                        {
                            EmailWrapper msg = ret_bundle.GetEmail(i);

                            // The temporary file name joins the parameter id, the account address,
                            // the message index and a UTC timestamp down to milliseconds. This
                            // keeps names distinct between messages and between runs.
                            string path = m.IdMailParametri.ToString() + "_" + m.indirizzoMittente + "_" + i.ToString() + "_" + DateTime.UtcNow.ToString("yyyyMMdd HHmmssfff", CultureInfo.InvariantCulture) + ".eml";
                            bool aggiungiMessageOutlook = true;
                            bool aggiornaMessageOutlook = false;
                            ClsOutlook oMsg = new ClsOutlook();
                            oMsg.Data = msg.LocalDate;
                            oMsg.Testo = msg.Body;
                            oMsg.Oggetto = msg.Subject;
                            oMsg.Mittente = msg.FromAddress;
                            oMsg.IdMsgOutlook = msg.GetHeaderFieldMessageID;

                            // The reference header has its angle brackets removed, so it holds the
                            // bare ID. When the header is absent the value stays an empty string.
                            var tmpMsgID = msg.GetHeaderField("X-Riferimento-Message-ID");
                            oMsg.X_Riferimento_Message_ID = "";
                            if (tmpMsgID != null)
                            {
                                oMsg.X_Riferimento_Message_ID = tmpMsgID.Replace("<", "").Replace(">", "");
                            }
                            // The receipt header is stripped of angle brackets and spaces.
                            // notifica becomes true only when the lower-cased value equals one of
                            // the seven receipt kinds listed below.
                            var tmpVal = msg.GetHeaderField("X-Ricevuta");
                            oMsg.X_Ricevuta = "";
                            bool notifica = false;
                            if (tmpVal != null)
                            {
                                oMsg.X_Ricevuta = tmpVal.Replace("<", "").Replace(">", "").Replace(" ", "");
                                if (oMsg.X_Ricevuta.ToLower() == "accettazione"
                                    || oMsg.X_Ricevuta.ToLower() == "non-accettazione"
                                    || oMsg.X_Ricevuta.ToLower() == "avvenuta-consegna"
                                    || oMsg.X_Ricevuta.ToLower() == "errore-consegna"
                                    || oMsg.X_Ricevuta.ToLower() == "preavviso-errore-consegna"
                                    || oMsg.X_Ricevuta.ToLower() == "presa-in-carico"
                                    || oMsg.X_Ricevuta.ToLower() == "rilevazione-virus")
                                {
                                    notifica = true;
                                }
                            }

                            for (int j = 0; j < msg.NumTo; j++)
                                oMsg.Destinatario += msg.GetTo(j) + ";";
                            // Both the sender and the account address are trimmed and lowered
                            // before they are compared.
                            oMsg.Tipo = oMsg.Mittente.Trim().ToLower() == m.indirizzoMittente.Trim().ToLower() ? "USCITA" : "INGRESSO";

                            // IdOldDocumentoPerModifica stays 0 for a new document and is set to
                            // the matching document id only when an existing document is to be
                            // updated.
                            int IdOldDocumentoPerModifica = 0;
                            int idTipologia = m.CodCategoria;

                            // The notification category replaces the account's own category only
                            // when both headers are non-empty, the receipt kind is recognised and
                            // CodCategoriaNotifiche is positive.
                            if (!string.IsNullOrEmpty(oMsg.X_Riferimento_Message_ID) & !string.IsNullOrEmpty(oMsg.X_Ricevuta) &
                               notifica && m.CodCategoriaNotifiche > 0)
                            {
                                idTipologia = m.CodCategoriaNotifiche;
                            }

                            // The duplicate search uses the chosen category together with the
                            // Message-ID. Because of that, the same Message-ID filed under another
                            // category is not seen as a duplicate.
                            List<int> li = ClsDocumento.FiltroStessaEmailCategoria(idTipologia, oMsg.IdMsgOutlook);
                            if (li != null && li.Count > 0)
                            {
                                aggiungiMessageOutlook = false;//se la mail è già caricata a sistema non va inserita una nuova
                                // The flag is compared to "S" without regard to case. An update
                                // happens only when exactly one document matches; with several
                                // matches, or with any other flag value, the message is only
                                // logged as already archived.
                                if (mail_esistente.ToLower() == "S".ToLower() && li.Count==1)
                                {
                                    aggiornaMessageOutlook = true;
                                    IdOldDocumentoPerModifica = li[0];
                                }
                                else
                                {
                                    strLog += clsErrori.GetErrorDescription(enumErrore.MAIL_GIA_ARCHIVIATA, m.indirizzoMittente, m.mailbox, msg.LocalDate.ToString(), msg.FromAddress, oMsg.IdMsgOutlook) + Environment.NewLine;
                                }
                            }


                            if (aggiornaMessageOutlook || aggiungiMessageOutlook)
                            {
                                // Any existing file at the same path is deleted first, so the .eml
                                // written next holds only this message.
                                path = Path.Combine(pathappoggio, path);
                                if(File.Exists(path))
                                    File.Delete(path);
                                if (msg.SaveEml(path))
                                {

                                    // The call receives 0 for a new message or the matched
                                    // document id for an update. Only in the update case is the
                                    // freshly read ClsOutlook data applied to the document it
                                    // returns.
                                    ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idTipologia, IdOldDocumentoPerModifica, ClsFramework.CodiceDitta, false, oMsg, false);
                                    if (aggiornaMessageOutlook)
                                    {
                                        objDocumento.objOutlook = oMsg;
                                        ClsDocumento.ValorizzaByOutlook(idTipologia, oMsg, objDocumento);
                                    }
                                    objDocumento.LoadStreamFromfile(path, false);
                                    objDocumento.PathCompletoFile = path;
                                    objDocumento.PathCompletoFileDowload = path;
                                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(path);
                                    objDocumento.SetNomeFile(nomefile);
                                    objDocumento.MantieniFileOriginale = false;
                                    // ClsException's message collection is switched on just before
                                    // the save and read right after it. Its text is then appended
                                    // to the log when the save fails.
                                    ClsException.SetMessaggiArray(true);
                                    bool salvato = objDocumento.SalvaDocumento();
                                    string listaErrori = ClsException.GetListaMessaggiErrore(true);
                                    if (salvato)
                                    {
                                        strLog += clsErrori.GetErrorDescription(enumErrore.MAIL_ARCHIVIATA, m.indirizzoMittente, m.mailbox, msg.LocalDate.ToString(), msg.FromAddress) + Environment.NewLine;
                                        // The temporary .eml is deleted only after a successful
                                        // save. When the save fails, the file is left in the
                                        // staging folder.
                                        if (File.Exists(path))
                                            File.Delete(path);
                                    }
                                    else
                                    {
                                        strLog += clsErrori.GetErrorDescription(enumErrore.MAIL_NON_ARCHIVIATA, m.indirizzoMittente, m.mailbox, msg.LocalDate.ToString(), 
                                            msg.FromAddress) + " " + listaErrori + Environment.NewLine;
                                        Errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_RETRIEVE_MAIL, m.indirizzoMittente,msgErrore) + " " + listaErrori + Environment.NewLine;
                                        result = false;
                                    }
                                }
                                else
                                {
                                    string err = "Non è stato possibile salvare l'email in :"+path;
                                    strLog += clsErrori.GetErrorDescription(enumErrore.MAIL_NON_ARCHIVIATA, m.indirizzoMittente, m.mailbox, msg.LocalDate.ToString(), msg.FromAddress) + " " + err + Environment.NewLine;
                                    Errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_RETRIEVE_MAIL, m.indirizzoMittente, msgErrore) + " " + err + Environment.NewLine;
                                    result = false;
                                }
                            }
                        }
                    }
                }
                // The result is true only if every account and every message processed got through
                // without a recorded failure.
                return result;
            }
            catch (Exception ex)
            {
                // The exception text is appended to whatever errors were already collected. Any
                // accounts not yet processed are skipped.
                Errore += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Funzione per recuperare tutte le mailbox relative ad un account.
        /// </summary>
        /// <returns>Elenco dei nomi delle mailbox</returns>
        public static ArrayList ListMailbox(int imapPort,string imapAddress, 
            string userName,string password,int imapProtocol, out string errore)
        {
            // errore stays null on success. On any failure the method returns the list as it was
            // at that point, which is empty for every failure before the listing, and sets errore
            // to the wrapper's error text or the exception.
            errore = null;
            ImapWrapper imap = new ImapWrapper(UtilityBF.PathChilkat());
            ArrayList result = new ArrayList();
            try
            {
                if (!imap.UnlockComponent())
                {
                    errore = imap.LastErrorText;
                    return result;
                }
                if (imapProtocol == 1)
                    imap.StartTls = true;
                else if (imapProtocol == 0)
                    imap.Ssl = true;
                imap.Port = imapPort;
                if (!imap.Connect(imapAddress))
                {
                    errore = imap.LastErrorText;
                    return result;
                }
                if (!imap.Login(userName, password))
                {
                    errore = imap.LastErrorText;
                    return result;
                }
                // An empty reference with the "*" pattern follows IMAP LIST rules and matches
                // every mailbox at every level of the hierarchy.
                BFMailboxes mbxs = imap.ListMailboxes("", "*");
                for (int i = 0; i < mbxs.Count; i++)
                {
                    result.Add(mbxs.GetName(i));
                }
                return result;

            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return result;
            }
            finally
            {
                try
                {
                    // Disconnect runs on every exit path, and any exception it raises is swallowed
                    // so the returned list and error are kept.
                    imap.Disconnect();
                }
                catch
                {
                }
            }
        }
    }
}
