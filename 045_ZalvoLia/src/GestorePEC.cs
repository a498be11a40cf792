/*
 * Sends an invoice file as a certified-mail attachment over SMTP, reads PEC and SDI receipts back
 * from an IMAP mailbox or from a single local .eml file, and writes the XML reply that accepts or
 * rejects a received invoice. Reading flows from LetturaNotifiche through RetrieveMailByImap to
 * AnalizzaMail for each certification attachment. AnalizzaMail sorts the receipt into PEC or SDI;
 * for SDI it continues through CercaAllegatoNotificaSDI and AnalizzaNotificaSdi to a per-type
 * method that deserializes with CastingNotificaSdi. The Message-ID built at sending carries the
 * INTESTAZIONE_UID_FATTEL prefix, and AnalizzaMail looks for that prefix to recognise PEC
 * receipts. Every Chilkat wrapper is built with the path from FindChilkatAssemblyPath, so
 * PathChilkatAssembly has to be set before the first call when the default location does not
 * apply.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Xml;
using System.Globalization;
using System.Xml.Serialization;
using ChilkatWrapper;
using Notifiche;
using Notifiche_Privati;

namespace ZalvoLia
{
    /// <summary>
    /// The only instance state is the optional assembly path, so one object can serve repeated
    /// calls; each public method creates its own mail, IMAP and zip wrappers for that call.
    /// </summary>
    public class GestorePEC
    {
        #region Var

        /// <summary>
        /// InvioASdi puts this prefix in front of every Message-ID it generates, and AnalizzaMail
        /// treats a daticert whose msgid contains it as a PEC receipt. Changing the value stops
        /// receipts for messages sent under the old value from being classified as PEC.
        /// </summary>
        const string INTESTAZIONE_UID_FATTEL = "VELTADEX_FEL_";

        /// <summary>
        /// Empty by default, which makes FindChilkatAssemblyPath fall back to the DLL next to this
        /// assembly.
        /// </summary>
        private string _pathChilkatAssembly = string.Empty;
        public string PathChilkatAssembly
        {
            set { _pathChilkatAssembly = value; }
            get { return _pathChilkatAssembly; }
        }

        /// <summary>
        /// Exclusive bound for Random.Next when naming copies and folders, so the numbers run from
        /// 0 to 999998.
        /// </summary>
        const int UPPER_VALUE_RANDOM = 999999;
        /// <summary>
        /// Exclusive bound for the number in the committente message id, giving values from 0 to
        /// 99999998.
        /// </summary>
        const int UPPER_VALUE_RANDOM_MSGID_COMMIT = 99999999;

        #endregion

        #region Public methods

        #region INVIO FATTURE

        /// <summary>
        /// Validates the file and both addresses, configures the SMTP client, builds one message
        /// with the file attached and a generated Message-ID, and sends it. It returns true only
        /// after SendEmail succeeds. On every false return strErrori holds the reason.
        /// uniqueMessageId is assigned just before sending, so it can already be filled when the
        /// send itself fails.
        /// </summary>
        public bool InvioASdi(string pathFileDaInviare, string indirizzoPecSdi, string userNamePec, string passwordPec, int portaPec, string smtpServer,
                              string indirizzoMittente, string oggetto, string body, int maxDimInBytes, enumProtServerSmtp protSmtp,
                              ref string uniqueMessageId, ref string strErrori)
        {
            MailManWrapper m = null;
            try
            {
                #region Validazioni
                // All four checks run before any library object is created, so bad input never
                // opens a connection.
                if (!File.Exists(pathFileDaInviare))
                {
                    strErrori = "Il file da inviare: " + pathFileDaInviare + " non esiste";
                    return false;
                }
                FileInfo fi = new FileInfo(pathFileDaInviare);
                // The limit is inclusive. With maxDimInBytes 5000000, a file of exactly 5000000
                // bytes passes and one of 5000001 bytes is rejected.
                if (fi.Length > maxDimInBytes)
                {
                    strErrori = "Il file da allegare: " + pathFileDaInviare + " supera la lunghezza massima consentita di " + maxDimInBytes.ToString() + " bytes";
                    return false;
                }
                // This is only a syntax check through System.Net.Mail.MailAddress; it says nothing
                // about whether the mailbox exists.
                if (!IsValidMailAddress(indirizzoPecSdi))
                {
                    strErrori = "L'indirizzo PEC del destinatario: " + indirizzoPecSdi + " non è un indirizzo email valido";
                    return false;
                }
                if (!IsValidMailAddress(indirizzoMittente))
                {
                    strErrori = "L'indirizzo PEC del mittente: " + indirizzoMittente + " non è un indirizzo email valido";
                    return false;
                }
                #endregion

                // The component has to be unlocked before any property or send call; if unlocking
                // fails, the wrapper's own error text is returned.
                m = new MailManWrapper(FindChilkatAssemblyPath());
                if (!m.UnlockComponent())
                {
                    strErrori = m.LastErrorText;
                    return false;
                }

                m.SmtpHost = smtpServer;
                m.SmtpUsername = userNamePec;
                m.SmtpPassword = passwordPec;
                m.SmtpPort = portaPec;
                // START_TLS sets only StartTLS and SSL sets only SmtpSsl. NESSUNO leaves both off,
                // so the connection stays in plain SMTP on the given port.
                if (protSmtp == enumProtServerSmtp.START_TLS)
                    m.StartTLS = true;
                else if (protSmtp == enumProtServerSmtp.SSL)
                    m.SmtpSsl = true;
                // Turned off so that the library does not generate its own Message-ID in place of
                // the one added below.
                m.AutoGenMessageId = false;
                EmailWrapper ewo = new EmailWrapper(FindChilkatAssemblyPath());

                // Prepare the email for sending...
                ewo.From = indirizzoMittente;

                // The recipient is added with the display name "SDI"; if AddTo fails, the error
                // text is read from the mail client object, not from the email object.
                if (!ewo.AddTo("SDI", indirizzoPecSdi))
                {
                    strErrori = m.LastErrorText;
                    return false;
                }
                ewo.Subject = oggetto;
                ewo.Body = body;
                // X-Priority 1 is the highest priority level of that header.
                ewo.AddHeaderField("X-Priority", "1");

                //Add anallegato e le intestazioni obbligatorie
                ewo.AddFileAttachment(pathFileDaInviare);

                // The id is the constant prefix followed by a 36-character GUID string. It goes
                // back to the caller so it can later be compared with
                // uniqueMessageId_EmailFattura, which AnalizzaMail fills from the PEC receipt with
                // the angle brackets removed.
                uniqueMessageId = INTESTAZIONE_UID_FATTEL + Guid.NewGuid().ToString();
                ewo.AddHeaderField("Message-ID", uniqueMessageId);

                // Send the email.
                if (!m.SendEmail(ewo))
                {
                    strErrori = m.LastErrorText;
                    return false;
                }

                return true;
            }
            catch (Exception eSendMail)
            {
                // ToString keeps the exception type and stack trace as well as the message.
                strErrori = eSendMail.ToString();
                return false;
            }
            finally
            {
                // This runs on every exit path. When validation fails m is still null, and the
                // empty catch absorbs the exception that the close call then raises, as well as
                // any error from closing a real connection.
                try
                {
                    m.CloseSmtpConnection();
                }
                catch { }
            }
        }

        #endregion

        #region LETTURA NOTIFICHE

        /// <summary>
        /// Convenience overload that passes a null sender list. The full overload replaces it with
        /// a new list, so the senders it collects never reach this caller.
        /// </summary>
        public bool LetturaNotifiche(bool bAttive, string imapAddress, int imapPort, string userNamePec, string passwordPec, string mailbox, DateTime daData, DateTime aData,
                                     string filtroRicercaNotificheSdi_AttachmentName, string nomeXMLAllegatoCertificazione, string indirizzoPecDestinatario,
                                     string cartellaLavoro, string cartellaCopiaFileNotifiche, string ownCodDestinatario, string testoPreavvisoIsNonConsegna,
                                     bool bLoggaNotificaSdiNonCorretta, out DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, ref string msgErrore)
        {
            List<string> dummyUnused = null;
            return LetturaNotifiche(bAttive, imapAddress, imapPort, userNamePec, passwordPec, mailbox, daData, aData, filtroRicercaNotificheSdi_AttachmentName, nomeXMLAllegatoCertificazione,
                                    indirizzoPecDestinatario, cartellaLavoro, cartellaCopiaFileNotifiche, ownCodDestinatario, testoPreavvisoIsNonConsegna, bLoggaNotificaSdiNonCorretta,
                                    out notifiche, ref mailNonCorrettamenteTrattate, ref msgErrore, ref dummyUnused);
        }

        /// <summary>
        /// Fetches the mails in the sent-date range and analyses every attachment whose name equals
        /// nomeXMLAllegatoCertificazione. It returns false only on setup, validation or connection
        /// failure, or on an unexpected exception. Mails that fail analysis are appended to
        /// mailNonCorrettamenteTrattate and the loop goes on. mittenti gathers distinct trimmed
        /// From values in fetch order; a list passed in is extended, not cleared.
        /// </summary>
        public bool LetturaNotifiche(bool bAttive, string imapAddress, int imapPort, string userNamePec, string passwordPec, string mailbox, DateTime daData, DateTime aData,
                                     string filtroRicercaNotificheSdi_AttachmentName, string nomeXMLAllegatoCertificazione, string indirizzoPecDestinatario,
                                     string cartellaLavoro, string cartellaCopiaFileNotifiche, string ownCodDestinatario, string testoPreavvisoIsNonConsegna,
                                     bool bLoggaNotificaSdiNonCorretta, out DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, ref string msgErrore,
                                     ref List<string> mittenti)
        {
            // Both outputs are reset first, so even an early false return leaves the caller an
            // empty DatiNotifiche and an empty report.
            notifiche = new DatiNotifiche();
            mailNonCorrettamenteTrattate = "";
            // Declared outside the try so the catch can still delete the last daticert saved to
            // disk.
            string fileXmlCertificazione = null; 
            ImapWrapper imap = null;
            try
            {
                // The zip component is unlocked before anything else because AnalizzaMail hands it
                // down to unpack zipped attestation notifications.
                ZipWrapper objZip = new ZipWrapper(FindChilkatAssemblyPath());
                if (!objZip.UnlockComponent())
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }

                #region Validazioni

                if (!Directory.Exists(cartellaLavoro))
                {
                    msgErrore = "La cartella di lavoro " + cartellaLavoro + " non è esistente/raggiungibile";
                    return false;
                }
                // The copy folder is optional; when it is empty, AnalizzaMail skips saving the
                // .eml and XML copies.
                if (!string.IsNullOrEmpty(cartellaCopiaFileNotifiche) && !Directory.Exists(cartellaCopiaFileNotifiche))
                {
                    msgErrore = "La cartella per la copia file notifiche " + cartellaCopiaFileNotifiche + " non è esistente/raggiungibile"; 
                    return false;
                }
                if (!IsValidMailAddress(indirizzoPecDestinatario))
                {
                    msgErrore = "L'indirizzo PEC del mittente notifiche: " + indirizzoPecDestinatario + " non è un indirizzo email valido";
                    return false;
                }

                #endregion

                #region Estrazione carattere separazione nome utente dal suo dominio
                // This keeps the '@' and everything after it. For a 20-character address with '@'
                // at index 7, Substring(7, 13) returns the last 13 characters starting with '@',
                // and AnalizzaMail matches that text against the sender in daticert.
                int pos = indirizzoPecDestinatario.IndexOf('@');
                string dominioMittenteNotificheSdi = indirizzoPecDestinatario.Substring(pos, indirizzoPecDestinatario.Length - pos);
                #endregion

                if (mittenti == null)
                    mittenti = new List<string>();

                EmailBundleWrapper bundle = null;
                // The IMAP wrapper comes back through the out parameter so that this method's
                // finally can disconnect and dispose it, including after a failed login or search.
                if (!RetrieveMailByImap(imapPort, imapAddress, userNamePec, passwordPec, mailbox, daData, aData, out imap, out bundle, ref msgErrore))
                {
                    return false;
                }

                #region Ciclo delle mail
                // A null bundle means nothing was fetched; the method then skips the loop and
                // returns true with empty results.
                if (bundle != null)
                    for (int i = 0, count = bundle.MessageCount; i < count; i++)
                    {
                        // count is read once before the loop, so the number of mails processed is
                        // fixed at the start.
                        EmailWrapper em = bundle.GetEmail(i);
                        string em_subject = em.Subject;
                        DateTime em_Localdate = em.LocalDate;
                        //Per restituire l'elenco dei mittenti alla fine
                        if (!string.IsNullOrEmpty(em.From) && !mittenti.Contains(em.From.Trim()))
                            mittenti.Add(em.From.Trim());
                        //Per ogni email analizzo gli allegati
                        for (int j = 0; j < em.NumAttachments; j++)
                        {
                            // Names are compared case-insensitively. Every attachment with that
                            // name is processed, so a mail carrying two of them is analysed twice.
                            if (em.GetAttachmentFilename(j).ToLower() == nomeXMLAllegatoCertificazione.ToLower())
                            {
                                // The attachment is saved under its own file name, which is why
                                // the path built below combines the working folder with
                                // GetAttachmentFilename.
                                em.SaveAttachedFile(j, cartellaLavoro);
                                TipoNotifica tipoNotifica = TipoNotifica.NESSUNO;
                                object datiMail;
                                string erroriDaMailNonCorrettamenteTrattata = "";
                                fileXmlCertificazione = Path.Combine(cartellaLavoro, em.GetAttachmentFilename(j));

                                // A true return with tipoNotifica still NESSUNO means the mail was
                                // read but is not a receipt the caller counts; it is neither added
                                // nor reported.
                                if (!AnalizzaMail(bAttive, fileXmlCertificazione, dominioMittenteNotificheSdi, filtroRicercaNotificheSdi_AttachmentName, ownCodDestinatario,
                                                  em, objZip, cartellaLavoro, cartellaCopiaFileNotifiche, testoPreavvisoIsNonConsegna, bLoggaNotificaSdiNonCorretta,
                                                  ref tipoNotifica, out datiMail, ref erroriDaMailNonCorrettamenteTrattata))
                                {
                                    // Each failed mail adds a line with its subject and local date
                                    // in dd/MM/yyyy form, followed directly by the error text,
                                    // which may be empty.
                                    mailNonCorrettamenteTrattate += "\r\n--- Mail con oggetto: " + em_subject + " e data: " + em_Localdate.ToString("dd/MM/yyyy") +
                                                                    erroriDaMailNonCorrettamenteTrattata;
                                }
                                else
                                {
                                    // The cast follows the classification AnalizzaMail made: PEC
                                    // always comes with a DatiNotificaPec and SDI always with a
                                    // DatiNotificheSdi.
                                    if (tipoNotifica == TipoNotifica.PEC)
                                        notifiche.notifichePec.Add((DatiNotificaPec)datiMail);
                                    if (tipoNotifica == TipoNotifica.SDI)
                                        notifiche.notificheSdi.Add((DatiNotificheSdi)datiMail);
                                }

                                // The saved daticert is deleted after each analysis, whether or
                                // not it succeeded, so the working folder does not fill up with
                                // them.
                                CancellazioneFile(fileXmlCertificazione);
                            }
                        }

                        // Each mail is disposed as soon as its attachments are done, instead of
                        // all of them after the loop.
                        if (em != null)
                            em.Dispose();
                    }

                #endregion
                // Reached only when the loop completes; on an exception the catch returns without
                // disposing the zip wrapper.
                if (objZip != null)
                    objZip.Dispose();

                return true;
            }
            catch (Exception eEsecuzione)
            {
                // The last daticert path is deleted here as well, because the exception may have
                // interrupted the loop before that delete ran.
                msgErrore = eEsecuzione.ToString();
                CancellazioneFile(fileXmlCertificazione);
                return false;
            }
            finally
            {
                // Disconnect and dispose run on every exit; any exception they raise is ignored so
                // it cannot replace the method's result.
                try
                {
                    imap.Disconnect();
                    if (imap != null)
                        imap.Dispose();
                }
                catch { }
            }
        }

        #endregion

        #region ESITO COMMITTENTE

        /// <summary>
        /// Builds a committente outcome for one received invoice, gives it a random
        /// MessageIdCommittente, serializes it and writes it to cartellaLavoro under
        /// nomePerXmlNotifica. A file already there with that name is overwritten. The path and the
        /// message id are returned so the caller can send the file and later match an SE scarto
        /// through messageIdCommittente.
        /// </summary>
        public bool GeneraEsitoFatturaPassiva(string idSdi, bool bAddRiferimentoFattura, string numRiferimFattura, string annoRiferimFattura, string posizRiferimFattura,
                                              TipoEsitoFatturaPassiva tipoEsito, string motiviRifiuto, string nomePerXmlNotifica, string cartellaLavoro,
                                              ref string pathXmlNotifica, ref string msgIdCommittente, ref string strErrori)
        {
            try
            {
                NotificaEsitoCommittente_Type objNotifica = new NotificaEsitoCommittente_Type();
                objNotifica.IdentificativoSdI = idSdi;

                // ACCETTATA maps to EC01 and RIFIUTATA to EC02; AnalizzaNotificaSdi reads EC01
                // back as accepted and any other value as rejected.
                switch (tipoEsito)
                {
                    case TipoEsitoFatturaPassiva.ACCETTATA:
                        objNotifica.Esito = EsitoCommittente_Type.EC01;
                        break;
                    case TipoEsitoFatturaPassiva.RIFIUTATA:
                        objNotifica.Esito = EsitoCommittente_Type.EC02;
                        break;
                }

                // Descrizione stays null when no reasons are given, and XmlSerializer then leaves
                // the element out. This applies to acceptances as well as rejections.
                if (!string.IsNullOrEmpty(motiviRifiuto))
                    objNotifica.Descrizione = motiviRifiuto;

                // The invoice reference block is created only on request; without it the
                // serializer writes no RiferimentoFattura element.
                if (bAddRiferimentoFattura)
                {
                    objNotifica.RiferimentoFattura = new RiferimentoFattura_Type();
                    objNotifica.RiferimentoFattura.NumeroFattura = numRiferimFattura;
                    objNotifica.RiferimentoFattura.AnnoFattura = annoRiferimFattura;
                    objNotifica.RiferimentoFattura.PosizioneFattura = posizRiferimFattura;
                }

                // If Next returns 4217, the id is the fixed prefix followed by "4217". There is no
                // zero padding, so ids differ in length.
                Random rnd = new Random();
                msgIdCommittente = "VELTADEX_" + rnd.Next(UPPER_VALUE_RANDOM_MSGID_COMMIT).ToString();
                objNotifica.MessageIdCommittente = msgIdCommittente;

                string strXmlNotifica = SerializeXmlToString(objNotifica, typeof(NotificaEsitoCommittente_Type));
                pathXmlNotifica = Path.Combine(cartellaLavoro, nomePerXmlNotifica);
                // Encoding.UTF8 writes a byte-order mark at the start of the file, matching the
                // utf-8 declaration written by the serializer.
                File.WriteAllText(pathXmlNotifica, strXmlNotifica, Encoding.UTF8);

                return true;
            }
            catch (Exception eGenFatAttPassEsi)
            {
                strErrori = eGenFatAttPassEsi.ToString();
                return false;
            }
        }

        #endregion

        #endregion

        #region Private methods

        #region Funzioni principali LETTURA notifiche

        /// <summary>
        /// Connects over SSL, logs in, selects the mailbox and fetches every message whose sent
        /// date falls in the range into bundle. imap is created before the try, so it is always
        /// non-null when the method returns normally. Each failure step returns false with the
        /// wrapper's error text.
        /// </summary>
        public bool RetrieveMailByImap(int imapPort, string imapAddress, string userName, string password, string mailbox,
                                       DateTime daData, DateTime aData, out ImapWrapper imap, out EmailBundleWrapper bundle,
                                       ref string msgErrore)
        {
            bundle = null;
            imap = new ImapWrapper(FindChilkatAssemblyPath());
            try
            {
                if (!imap.UnlockComponent())
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                // SSL is switched on whatever port is passed, so imapPort has to be an SSL port.
                imap.Ssl = true;
                imap.Port = imapPort;

                if (!imap.Connect(imapAddress))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                if (!imap.Login(userName, password))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }
                if (!imap.SelectMailbox(mailbox))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                imap.PeekMode = true;
                CultureInfo c = new System.Globalization.CultureInfo("en-US");
                // IMAP requires English month abbreviations, which is why the en-US culture is
                // used. SENTSINCE includes its day and SENTBEFORE excludes its day, and the time
                // of day is ignored. So daData on day D and aData on day D+1 select only mails
                // sent on day D.
                string searchCriteria = "SENTSINCE " + daData.ToString("dd-MMM-yyyy", c) + " SENTBEFORE " + aData.ToString("dd-MMM-yyyy", c);
                string bundleXml = "";
                // On failure, the text the wrapper returns through bundleXml is used as the error
                // message.
                if (!imap.SearchFetchBundle(searchCriteria, true, ref bundle, ref bundleXml))
                {
                    msgErrore = bundleXml;
                    return false;
                }
                return true;
            }
            catch (Exception eConnImap)
            {
                msgErrore = eConnImap.ToString();
                return false;
            }
            finally
            {
                // Disconnects on every path, success included; the caller still holds the wrapper
                // and disconnects and disposes it again in its own finally.
                try
                {
                    imap.Disconnect();
                }
                catch { }
            }
        }

        /// <summary>
        /// Classifies one saved daticert as SDI, PEC or neither, and for PEC and SDI builds the
        /// matching data object. It returns true with NESSUNO when the file is valid but not a
        /// counted receipt. For SDI it extracts the notification from the attached message and
        /// hands it to AnalizzaNotificaSdi. Copies go to cartellaCopiaFileNotifiche when that
        /// folder is given. Temporary files are removed in the finally.
        /// </summary>
        public bool AnalizzaMail(bool bAttive, string fileXml, string dominioMittenteNotificheSdi, string filtroRicercaNotificheSdi_AttachmentName_Attive,
                                 string ownCodDestinatario, EmailWrapper em, ZipWrapper objZip, string cartellaLavoro, string cartellaCopiaFileNotifiche,
                                 string testoPreavvisoIsNonConsegna, bool bLoggaNotificaSdiNonCorretta, ref TipoNotifica tipoNotifica, out object datiNotifica, ref string strErrori)
        {
            #region Funzioni iniziali
            datiNotifica = null;
            tipoNotifica = TipoNotifica.NESSUNO;
            string fileXmlNotifica = null;
            string pathExtractZip = string.Empty;

            // One generator per call is shared by all copy names drawn below.
            Random rnd = new Random();
            #endregion

            try
            {
                #region Validazioni

                if (!File.Exists(fileXml))
                {
                    strErrori = "File " + fileXml + " non esistente/raggiungibile";
                    return false;
                }
                #endregion

                #region Analisi driver per il riconoscimento del tipo di notifica
                // The certification XML loads as a whole; a malformed file throws, and the catch
                // reports it as a failed mail.
                XmlDocument doc = new XmlDocument();
                doc.Load(fileXml);

                //SDI - Se il domino mittente è uguale a quello preimpostato allora è una notifica SDI
                XmlNode node = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/mittente");
                // A sender containing the configured SDI domain marks the mail as SDI. With an
                // empty domain, Contains("") is true, so any daticert that has a mittente node is
                // classified as SDI at this point.
                if (node != null && node.InnerText.ToLower().Contains(dominioMittenteNotificheSdi.ToLower()))
                {
                    tipoNotifica = TipoNotifica.SDI;
                }

                //PEC - Se ho trovato l'UUID all'interno della fatturasenza '<' '>' allora è una notifica PEC
                if (tipoNotifica == TipoNotifica.NESSUNO || string.IsNullOrEmpty(dominioMittenteNotificheSdi))
                {
                    // This runs when nothing matched above or when the domain is empty. With an
                    // empty domain, a msgid carrying the prefix turns an SDI classification into
                    // PEC.
                    node = doc.DocumentElement.SelectSingleNode("/postacert/dati/msgid");
                    if (node != null && node.InnerText.Contains(INTESTAZIONE_UID_FATTEL))
                        tipoNotifica = TipoNotifica.PEC;
                }
                #endregion

                #region Trattamento tipi notifiche PEC
                //PEC
                if (tipoNotifica == TipoNotifica.PEC)
                {
                    DatiNotificaPec dati = new DatiNotificaPec();
                    XmlNode nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert");
                    if (nodeInterno != null)
                    {
                        // The attribute value is lowercased before the switch, so its case in the
                        // file does not matter.
                        string tipoDaTrattare = nodeInterno.Attributes["tipo"].InnerText.ToLower();

                        switch (tipoDaTrattare)
                        {
                            case "accettazione":
                                dati.tipo = DatiNotificaPec.TipoAvviso.ACCETTAZIONE;
                                break;

                            case "non-accettazione":
                                dati.tipo = DatiNotificaPec.TipoAvviso.NON_ACCETTAZIONE;
                                break;

                            case "avvenuta-consegna":
                                dati.tipo = DatiNotificaPec.TipoAvviso.CONSEGNA;
                                break;

                            case "errore-consegna":
                                dati.tipo = DatiNotificaPec.TipoAvviso.NON_CONSEGNA;
                                break;

                            case "preavviso-errore-consegna":
                                //In questo caso potrebbe essere una mancata consegna SDI quindi devo ricercare il contenuto del preavviso
                                tipoNotifica = TipoNotifica.NESSUNO;
                                // GetXmlNode searches the whole subtree under postacert, ignoring
                                // case, and returns the first match.
                                XmlNode node_prevConsInesitata = GetXmlNode(nodeInterno, "errore-esteso");
                                // Newlines are replaced by spaces so that the configured phrase
                                // still matches when the text wraps across lines. An empty
                                // testoPreavvisoIsNonConsegna matches any text, so every preavviso
                                // that has this node becomes NON_CONSEGNA.
                                if (node_prevConsInesitata != null && node_prevConsInesitata.InnerText.Replace("\n", " ").ToLower().Contains(testoPreavvisoIsNonConsegna.ToLower()))
                                {
                                    tipoNotifica = TipoNotifica.PEC;
                                    dati.tipo = DatiNotificaPec.TipoAvviso.NON_CONSEGNA;
                                }
                                // A preavviso without the phrase returns true as NESSUNO, so the
                                // caller drops it silently instead of reporting it.
                                if (tipoNotifica == TipoNotifica.NESSUNO)
                                    return true;

                                break;

                            // Any other tipo value fails the mail with its name in the report.
                            default:
                                strErrori = "Tipo notifica PEC non gestita: " + tipoDaTrattare;
                                return false;
                        }
                    }
                    nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/mittente");
                    if (nodeInterno != null)
                        dati.mittente = nodeInterno.InnerText;

                    nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/destinatari");
                    if (nodeInterno != null)
                        dati.destinatario = nodeInterno.InnerText;

                    nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/oggetto");
                    if (nodeInterno != null)
                        dati.oggetto = nodeInterno.InnerText;

                    // The angle brackets are stripped so the value equals the id InvioASdi
                    // returned, which has none.
                    nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert/dati/msgid");
                    if (nodeInterno != null)
                        dati.uniqueMessageId_EmailFattura = nodeInterno.InnerText.Replace("<", "").Replace(">", "");

                    nodeInterno = doc.DocumentElement.SelectSingleNode("/postacert/dati/identificativo");
                    if (nodeInterno != null)
                        dati.uniqueMessageId_EmailNotifica = nodeInterno.InnerText;

                    dati.dataArrivoMail = em.LocalDate;

                    #region Copia eventuali file e EML notifiche
                    if (!string.IsNullOrEmpty(cartellaCopiaFileNotifiche))
                    {
                        // The name is "PEC_" plus a number from 0 to 999998, for example
                        // "PEC_4217.eml". If the name exists, one new number is drawn and the
                        // second name is used without checking it again.
                        string copiaPathEml = Path.Combine(cartellaCopiaFileNotifiche, "PEC_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        if (File.Exists(copiaPathEml))
                        {
                            System.Threading.Thread.Sleep(50);
                            copiaPathEml = Path.Combine(cartellaCopiaFileNotifiche, "PEC_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        }
                        em.SaveEml(copiaPathEml);
                        dati.pathFileEml = copiaPathEml;

                        // The XML copy is named with a number, an underscore and the daticert file
                        // name, for example "4217_daticert.xml".
                        string copiaPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + (Path.GetFileName(fileXml)));
                        if (File.Exists(copiaPathXml))
                        {
                            System.Threading.Thread.Sleep(50);
                            copiaPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + (Path.GetFileName(fileXml)));
                        }
                        // File.Copy without the overwrite flag throws if the target exists; the
                        // catch then fails the whole mail.
                        File.Copy(fileXml, copiaPathXml);
                        dati.pathFileXml = copiaPathXml;
                    }
                    #endregion

                    datiNotifica = dati;
                }
                #endregion

                #region Trattamento tipi notifiche SDI
                //NOTIFICA SDI
                if (tipoNotifica == TipoNotifica.SDI)
                {
                    // From here on fileXmlNotifica and pathExtractZip point to files this call
                    // created, and the finally removes them.
                    DatiNotificheSdi dati = new DatiNotificheSdi();

                    #region Estrazione allegato notifica e analisi di tipo
                    string nomeFileAllegatoAttive;

                    // The attachment search saves files into the working folder and reports which
                    // one is the notification; a false return means an exception occurred during
                    // the search.
                    if (!CercaAllegatoNotificaSDI(bAttive, filtroRicercaNotificheSdi_AttachmentName_Attive, em, cartellaLavoro, out nomeFileAllegatoAttive, ref fileXmlNotifica, ref strErrori))
                        return false;

                    // A null path means no attachment matched. The method returns false in both
                    // cases, but the explanation is set only when logging is enabled, so otherwise
                    // the report line for this mail carries no error text.
                    if (string.IsNullOrEmpty(fileXmlNotifica))
                    {
                        if (bLoggaNotificaSdiNonCorretta)
                            strErrori = "La mail risulta essere una notifica SDI ma non è stato trovato l'allegato della notifica (potrebbe essere una notifica per un'altra ditta che utilizza la medesima casella di PEC)";
                        return false;
                    }

                    // Automatic mode, so the kinds of notification accepted depend on bAttive. The
                    // copy folder is also where MT and OT analysis moves the referenced invoice or
                    // order file.
                    if (!AnalizzaNotificaSdi(false, bAttive, ownCodDestinatario, objZip, cartellaLavoro, cartellaCopiaFileNotifiche, ref strErrori, ref fileXmlNotifica, ref pathExtractZip, ref dati))
                        return false;
                    #endregion

                    #region Copy dei file notifica
                    if (!string.IsNullOrEmpty(cartellaCopiaFileNotifiche))
                    {
                        string copiaPathEml = Path.Combine(cartellaCopiaFileNotifiche, "SDI_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");

                        if (File.Exists(copiaPathEml))
                        {
                            System.Threading.Thread.Sleep(50);
                            copiaPathEml = Path.Combine(cartellaCopiaFileNotifiche, "SDI_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        }
                        em.SaveEml(copiaPathEml);
                        dati.pathFileEml = copiaPathEml;

                        // fileXmlNotifica may have been replaced during analysis. For a zipped
                        // attestation, this copies the XML extracted from the zip, not the zip
                        // itself.
                        string copiaPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + (Path.GetFileName(fileXmlNotifica)));
                        if (File.Exists(copiaPathXml))
                        {
                            System.Threading.Thread.Sleep(50);
                            copiaPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + (Path.GetFileName(fileXmlNotifica)));
                        }
                        File.Copy(fileXmlNotifica, copiaPathXml);
                        dati.pathFileXml = copiaPathXml;
                    }
                    #endregion

                    // The identificativo comes from the certification envelope, not from the SDI
                    // notification file.
                    XmlNode identNode = doc.DocumentElement.SelectSingleNode("/postacert/dati/identificativo");
                    if (identNode != null)
                    {
                        dati.uniqueMessageId_EmailNotifica = identNode.InnerText;
                    }
                    dati.dataArrivoMail = em.LocalDate;
                    // The name of the attachment that was found is kept so callers can see which
                    // file produced these data.
                    dati.nomeFileAllegato = nomeFileAllegatoAttive;

                    datiNotifica = dati;
                }
                #endregion

                return true;
            }
            catch (Exception eEsecuzAnMail)
            {
                strErrori = eEsecuzAnMail.ToString();
                return false;
            }
            finally
            {
                // Eliminazioni file/cartelle temporanee
                CancellazioneFile(fileXmlNotifica);
                // The extraction folder exists only after a zipped attestation was unpacked. For
                // PEC receipts fileXmlNotifica is null, and CancellazioneFile swallows the
                // exception that causes.
                if (!string.IsNullOrEmpty(pathExtractZip))
                    CancellazioneDrectory(pathExtractZip);
            }
        }

        /// <summary>
        /// Extracts SDI data from a notification file already on disk, without a mail around it.
        /// Manual mode enables every notification kind and skips the recipient-code check. The
        /// working folder serves both as the extraction area and as the destination for invoice
        /// files moved by MT and OT analysis. The notification file itself is not deleted; only an
        /// extraction folder is removed at the end.
        /// </summary>
        public bool EstraiDatiDaNotificaSdiManuale(string pathFileNotifica, string cartellaLavoro, out DatiNotificheSdi dati, ref string strErrori)
        {
            #region Funzioni iniziali 
            dati = new DatiNotificheSdi();
            string pathExtractZip = string.Empty;
            #endregion

            try
            {
                #region Validazioni e case di esecuzione
                if (!File.Exists(pathFileNotifica))
                {
                    strErrori = "Il file notifica da trattare: '" + pathFileNotifica + "' non è esistente/raggiungibile";
                    return false;
                }
                if (!Directory.Exists(cartellaLavoro))
                {
                    strErrori = "La cartella di lavoro per estrarre i dati della notifica SDI manuale '" + cartellaLavoro + "' non è esistente/raggiungibile";
                    return false;
                }
                // Created after validation so that a missing file or folder returns before the
                // component is unlocked.
                ZipWrapper objZip = new ZipWrapper(FindChilkatAssemblyPath());
                if (!objZip.UnlockComponent())
                {
                    strErrori = objZip.LastErrorText;
                    return false;
                }
                #endregion

                #region Analizza notifica
                if (!AnalizzaNotificaSdi(true, true, string.Empty, objZip, cartellaLavoro, cartellaLavoro, ref strErrori,
                                         ref pathFileNotifica, ref pathExtractZip, ref dati))
                    return false;
                #endregion

                return true;
            }
            catch (Exception eEstrDat)
            {
                strErrori = eEstrDat.ToString();
                return false;
            }
            finally
            {
                if (!string.IsNullOrEmpty(pathExtractZip))
                    CancellazioneDrectory(pathExtractZip);
            }
        }


        /// <summary>
        /// Chooses the analysis by testing the upper-cased path string for a marker such as "_NS_".
        /// The first marker found wins, in the order NS, RC, MC, AT, NE, EC, DT, SE, MT, OT. NS,
        /// RC, MC, AT and NE need bAttive or manual mode. EC needs manual mode, DT is always
        /// accepted, and SE, MT and OT need passive or manual mode. fileXmlNotifica and
        /// pathExtractZip are passed by ref so the caller sees the extracted file and folder.
        /// </summary>
        private bool AnalizzaNotificaSdi(bool bNotificaManuale, bool bAttive, string ownCodDestinatario, ZipWrapper objZip, string cartellaLavoro, string cartellaNotifiche, ref string strErrori,
                                         ref string fileXmlNotifica, ref string pathExtractZip, ref DatiNotificheSdi dati)
        {
            #region Analisi tipo allegato notifica
            #region NS - Notifica di scarto - Ricevuta scarto
            // The single | on booleans gives the same result as ||; it only evaluates both sides.
            if (fileXmlNotifica.ToUpper().Contains("_NS_") && (bAttive | bNotificaManuale))
            {
                if (!AnalizzaNotificaScarto(fileXmlNotifica, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            #region RC - Ricevuta di consegna
            else if (fileXmlNotifica.ToUpper().Contains("_RC_") && (bAttive | bNotificaManuale))
            {
                if (!AnalizzaNotificaConsegna(fileXmlNotifica, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            #region MC - Ricevuta MANCATA di consegna
            else if (fileXmlNotifica.ToUpper().Contains("_MC_") && (bAttive | bNotificaManuale))
            {
                if (!AnalizzaNotificaMancataConsegna(fileXmlNotifica, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            #region AT - Attestazione impossibilità recapito
            else if (fileXmlNotifica.ToUpper().Contains("_AT_") && (bAttive | bNotificaManuale))
            {
                // A zipped attestation is unpacked into a subfolder of the working folder named
                // after the zip without its extension. For example, X_AT_001.zip goes into
                // cartellaLavoro\X_AT_001, and exactly one *_AT_* file must be found inside, at
                // any depth.
                if (Path.GetExtension(fileXmlNotifica).ToLower() == ".zip")
                {
                    pathExtractZip = Path.Combine(cartellaLavoro, Path.GetFileNameWithoutExtension(fileXmlNotifica));
                    if (!ExtractZip(objZip, fileXmlNotifica, pathExtractZip, ref strErrori))
                        return false;

                    string[] files = Directory.GetFiles(pathExtractZip, "*_AT_*", SearchOption.AllDirectories);
                    if (files.Length == 0)
                    {
                        strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA ma la procedura non è riuscita a trovare la notifica nello zip in cui essa è contenuta";
                        return false;
                    }
                    if (files.Length > 1)
                    {
                        strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA ma la procedura non è riuscita ad identificare univocamente la notifica nello zip in cui essa è contenuta";
                        return false;
                    }

                    // The path is swapped for the extracted XML, and through ref the caller then
                    // copies and deletes that file.
                    fileXmlNotifica = files[0];
                }
                if (!AnalizzaNotificaAttestazioneMancataConsegna(fileXmlNotifica, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            #region NE - NOTIFICA ESITO - PA
            else if (fileXmlNotifica.ToUpper().Contains("_NE_") && (bAttive | bNotificaManuale))
            {
                NotificaEsito_Type objNotificaEP = (NotificaEsito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaEsito_Type));
                if (objNotificaEP == null)
                {
                    strErrori = "La mail risulta essere una notifica PA di esito ma la procedura non è riuscita a deserializzarla";
                    return false;
                }

                // EC01 maps to accepted; any other esito is recorded as rejected.
                dati.tipo = objNotificaEP.EsitoCommittente.Esito == EsitoCommittente_Type.EC01 ? DatiNotificheSdi.TipoNotifica.ESITO_PA_ACCETTATA : DatiNotificheSdi.TipoNotifica.ESITO_PA_RIFIUTATA;
                dati.idSdi = objNotificaEP.EsitoCommittente.IdentificativoSdI;
                dati.descrizione = objNotificaEP.EsitoCommittente.Descrizione;
                dati.nomeFileFattura = objNotificaEP.NomeFile;
            }
            #endregion
            #region EC - Esito committente
            else if (fileXmlNotifica.ToUpper().Contains("_EC_") & bNotificaManuale)
            {
                // An esito committente file is recognised only in manual mode; in automatic mode
                // such a name falls through to the later checks.
                NotificaEsitoCommittente_Type objNotificaEP = (NotificaEsitoCommittente_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaEsitoCommittente_Type));
                if (objNotificaEP == null)
                {
                    strErrori = "La mail risulta essere una notifica SDI di notifica esito committente ma la procedura non è riuscita a deserializzarla";
                    return false;
                }

                dati.tipo = objNotificaEP.Esito == EsitoCommittente_Type.EC01 ? DatiNotificheSdi.TipoNotifica.ESITO_PA_ACCETTATA : DatiNotificheSdi.TipoNotifica.ESITO_PA_RIFIUTATA;
                dati.idSdi = objNotificaEP.IdentificativoSdI;
                dati.descrizione = objNotificaEP.Descrizione;
                // The invoice name is the file name up to the marker. For ABC_00001_EC_001.xml,
                // IndexOf finds "_EC_" at index 9 and Substring gives "ABC_00001".
                dati.nomeFileFattura = Path.GetFileName(fileXmlNotifica).Substring(0, Path.GetFileName(fileXmlNotifica).ToUpper().IndexOf("_EC_"));
            }
            #endregion
            #region DT - Decorrenza termini
            else if (fileXmlNotifica.ToUpper().Contains("_DT_"))
            {
                // Decorrenza termini is handled in every mode, active or passive.
                NotificaDecorrenzaTermini_Type objNotificaDT = (NotificaDecorrenzaTermini_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaDecorrenzaTermini_Type));
                if (objNotificaDT == null)
                {
                    strErrori = "La mail risulta essere una notifica SDI di decorrenza termini massimi per risposta della PA ma la procedura non è riuscita a deserializzarla";
                    return false;
                }

                dati.tipo = DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI;
                dati.idSdi = objNotificaDT.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaDT.NomeFile;
                dati.descrizione = objNotificaDT.Descrizione;
                // The flag tells callers whether the three reference fields below were filled.
                dati.bRiferimentiFattura = objNotificaDT.RiferimentoFattura != null;
                if (dati.bRiferimentiFattura)
                {
                    dati.numeroRiferimFattura = objNotificaDT.RiferimentoFattura.NumeroFattura;
                    dati.annoRiferimFattura = objNotificaDT.RiferimentoFattura.AnnoFattura;
                    dati.posizRiferimFattura = objNotificaDT.RiferimentoFattura.PosizioneFattura;
                }
            }
            #endregion
            #region SE - Scarto esito committente
            else if (fileXmlNotifica.ToUpper().Contains("_SE_") && (!bAttive | bNotificaManuale))
            {
                // The scarto message id can be matched with the one GeneraEsitoFatturaPassiva
                // returned.
                ScartoEsitoCommittente_Type objNotificaSE = (ScartoEsitoCommittente_Type)CastingNotificaSdi(fileXmlNotifica, typeof(ScartoEsitoCommittente_Type));
                if (objNotificaSE == null)
                {
                    strErrori = "La mail risulta essere una notifica SDI di scarto esito committente ma la procedura non è riuscita a deserializzarla";
                    return false;
                }

                dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_ESITO_COMMITTENTE;
                dati.idSdi = objNotificaSE.IdentificativoSdI;
                dati.messageIdCommittente = objNotificaSE.MessageIdCommittente;
                dati.tipoScartoEsitoCommittente = objNotificaSE.Scarto;
            }
            #endregion
            #region MT - Metadati
            else if (fileXmlNotifica.ToUpper().Contains("_MT_") && (!bAttive | bNotificaManuale))
            {
                // The recipient-code check and the invoice-file move happen inside; see
                // AnalizzaNotificaMetadatiFattura.
                if (!AnalizzaNotificaMetadatiFattura(fileXmlNotifica, bNotificaManuale, ownCodDestinatario, cartellaLavoro, cartellaNotifiche, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            #region OT - Metadati
            else if (fileXmlNotifica.ToUpper().Contains("_OT_") && (!bAttive | bNotificaManuale))
            {
                // Orders go through the same file-moving path as invoices.
                if (!AnalizzaNotificaMetadatiOrdiniNso(fileXmlNotifica, bNotificaManuale, ownCodDestinatario, cartellaLavoro, cartellaNotifiche, ref dati, ref strErrori))
                    return false;
            }
            #endregion
            else
            {
                // Also reached when a marker is present but not allowed in the current mode, for
                // example _MT_ with bAttive true outside manual mode.
                strErrori = "La mail risulta essere una notifica SDI ma la procedura non è riuscita a determinarne il tipo";
                return false;
            }
            #endregion
            return true;
        }



        /// <summary>
        /// Tries the PA schema first and falls back to the private-recipient schema. XmlSerializer
        /// throws when the root element does not match the type, and that exception selects the
        /// fallback.
        /// </summary>
        private bool AnalizzaNotificaMancataConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool bNonPrivato = false;
            NotificaMancataConsegna_Type objNotificaMC = null;
            RicevutaImpossibilitaRecapito_Type objNotificaRIR = null;
            try
            {
                // If the fallback deserialization throws too, the exception leaves this method and
                // is reported by the caller's catch.
                objNotificaMC = (NotificaMancataConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaMancataConsegna_Type));
                bNonPrivato = true;
            }
            catch
            {
                objNotificaRIR = (RicevutaImpossibilitaRecapito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(RicevutaImpossibilitaRecapito_Type));
                bNonPrivato = false;
            }

            // Reached with both null only if a deserializer returned null without throwing.
            if (objNotificaMC == null && objNotificaRIR == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di mancata consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            if (bNonPrivato)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA;
                dati.idSdi = objNotificaMC.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaMC.NomeFile;
                dati.descrizione = objNotificaMC.Descrizione;
            }
            else
            {
                // The private-recipient receipt also carries a Hash, copied below.
                dati.tipo = DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA;
                dati.idSdi = objNotificaRIR.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRIR.NomeFile;
                dati.descrizione = objNotificaRIR.Descrizione;
                dati.hash = objNotificaRIR.Hash;
            }
            return true;
        }

        /// <summary>
        /// Same PA-first, private-fallback pattern as the other receipt readers. Each error becomes
        /// "Codice - Descrizione", so code C1 with description D gives "C1 - D". errori stays unset
        /// when the file lists no errors.
        /// </summary>
        private bool AnalizzaNotificaScarto(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool bNonPrivato = false;
            NotificaScarto_Type objNotificaRSPA = null;
            RicevutaScarto_Type objNotificaRSP = null;
            try
            {
                objNotificaRSPA = (NotificaScarto_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaScarto_Type));
                bNonPrivato = true;
            }
            catch
            {
                objNotificaRSP = (RicevutaScarto_Type)CastingNotificaSdi(fileXmlNotifica, typeof(RicevutaScarto_Type));
                bNonPrivato = false;
            }

            if (objNotificaRSPA == null && objNotificaRSP == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di scarto ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            if (bNonPrivato)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_SDI;
                dati.idSdi = objNotificaRSPA.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRSPA.NomeFile;
                if (objNotificaRSPA.ListaErrori != null)
                {
                    // The list is created only when errors are present, so callers can test it for
                    // null.
                    dati.errori = new List<string>();
                    foreach (Notifiche.Errore_Type err in objNotificaRSPA.ListaErrori)
                        dati.errori.Add(err.Codice + " - " + err.Descrizione);
                }
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_SDI;
                dati.idSdi = objNotificaRSP.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRSP.NomeFile;
                dati.hash = objNotificaRSP.Hash;
                if (objNotificaRSP.ListaErrori != null)
                {
                    dati.errori = new List<string>();
                    foreach (Notifiche_Privati.Errore_Type err in objNotificaRSP.ListaErrori)
                        dati.errori.Add(err.Codice + " - " + err.Descrizione);
                }
            }
            return true;
        }

        /// <summary>
        /// Reads a delivery receipt with the same schema fallback and copies the delivery date and
        /// time from it.
        /// </summary>
        private bool AnalizzaNotificaConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool bNonPrivato = false;
            Notifiche.RicevutaConsegna_Type objNotificaRCPA = null;
            Notifiche_Privati.RicevutaConsegna_Type objNotificaRCP = null;
            try
            {
                objNotificaRCPA = (Notifiche.RicevutaConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche.RicevutaConsegna_Type));
                bNonPrivato = true;
            }
            catch
            {
                objNotificaRCP = (Notifiche_Privati.RicevutaConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.RicevutaConsegna_Type));
                bNonPrivato = false;
            }

            if (objNotificaRCPA == null && objNotificaRCP == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            if (bNonPrivato)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.CONSEGNA_PA;
                dati.idSdi = objNotificaRCPA.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRCPA.NomeFile;
                dati.dataConsegna = objNotificaRCPA.DataOraConsegna;
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.CONSEGNA_PA;
                dati.idSdi = objNotificaRCP.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRCP.NomeFile;
                dati.dataConsegna = objNotificaRCP.DataOraConsegna;
                dati.hash = objNotificaRCP.Hash;
            }
            return true;
        }

        /// <summary>
        /// Reads invoice metadata with the schema fallback. For PA metadata in automatic mode it
        /// rejects a recipient code other than the company's. It then moves the invoice named in
        /// the metadata out of the notification's folder into cartellaNotifiche and registers it
        /// with AddFatturaPassiva. Private metadata and manual runs skip the code check.
        /// </summary>
        private bool AnalizzaNotificaMetadatiFattura(string fileXmlNotifica, bool bNotificaManuale, string ownCodDestinatario, string cartellaLavoro, string cartellaNotifiche,
                                                     ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool bNonPrivato = false;
            MetadatiInvioFile_Type objNotificaMetaFat = null;
            FileMetadati_Type objNotificaMetaFatPriv = null;
            try
            {
                objNotificaMetaFat = (MetadatiInvioFile_Type)CastingNotificaSdi(fileXmlNotifica, typeof(MetadatiInvioFile_Type));
                bNonPrivato = true;
            }
            catch
            {
                objNotificaMetaFatPriv = (FileMetadati_Type)CastingNotificaSdi(fileXmlNotifica, typeof(FileMetadati_Type));
                bNonPrivato = false;
            }

            if (objNotificaMetaFat == null && objNotificaMetaFatPriv == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di metadati fattura passiva ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            string codDestinatario = string.Empty;
            string nomeFileFatturaDaCercare = string.Empty;
            if (bNonPrivato)
            {
                codDestinatario = objNotificaMetaFat.CodiceDestinatario;
                nomeFileFatturaDaCercare = objNotificaMetaFat.NomeFile;
            }
            else
            {
                codDestinatario = objNotificaMetaFatPriv.CodiceDestinatario;
                nomeFileFatturaDaCercare = objNotificaMetaFatPriv.NomeFile;
            }

            if (bNonPrivato && !bNotificaManuale)
            {
                // The comparison ignores case, so ABC123 and abc123 match.
                if (ownCodDestinatario.ToUpper() != codDestinatario.ToUpper())
                {
                    strErrori = "La mail risulta destinata ad un codice ufficio " + codDestinatario + " diverso da quello aziendale (" + ownCodDestinatario + ")";
                    return false;
                }
            }

            string pathFileFattura = string.Empty;
            // The invoice is looked for next to the notification. For mail this is the working
            // folder, where CercaAllegatoNotificaSDI saved every attachment of the attached
            // message.
            string cartellaDiRicerca = Path.GetDirectoryName(fileXmlNotifica);
            string soloNomeFileNotifica = Path.GetFileNameWithoutExtension(fileXmlNotifica);

            #region Copia fattura nella cartella di lavoro
            if (!CercaFileFattura(cartellaDiRicerca, nomeFileFatturaDaCercare, cartellaNotifiche, out pathFileFattura, ref strErrori))
                return false;

            // An empty path with a true return means no file matched; this is an error only for
            // the metadata case.
            if (string.IsNullOrEmpty(pathFileFattura))
            {
                strErrori = "Non è stata trovata la fattura corrispondente alla notifica dei metadati: " + soloNomeFileNotifica;
                return false;
            }
            #endregion

            if (bNonPrivato)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.METADATI_FATTURA;
                dati.idSdi = objNotificaMetaFat.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaMetaFat.NomeFile;
                // The path passed is the one the invoice was moved to, not the path where it was
                // found.
                dati.AddFatturaPassiva(pathFileFattura, objNotificaMetaFat.Formato, objNotificaMetaFat.Note, cartellaLavoro);
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.METADATI_FATTURA;
                dati.idSdi = objNotificaMetaFatPriv.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaMetaFatPriv.NomeFile;
                dati.hash = objNotificaMetaFatPriv.Hash;

                dati.AddFatturaPassiva(pathFileFattura, objNotificaMetaFatPriv.Formato, objNotificaMetaFatPriv.Note, cartellaLavoro);
            }
            return true;
        }

        /// <summary>
        /// Reads an attestation of failed delivery with the schema fallback. Its Note field goes
        /// into descrizione.
        /// </summary>
        private bool AnalizzaNotificaAttestazioneMancataConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool bNonPrivato = false;
            AttestazioneTrasmissioneFattura_Type objNotificaATF = null;
            RicevutaImpossibilitaRecapito_Type objNotificaRIR = null;
            try
            {
                objNotificaATF = (AttestazioneTrasmissioneFattura_Type)CastingNotificaSdi(fileXmlNotifica, typeof(AttestazioneTrasmissioneFattura_Type));
                bNonPrivato = true;
            }
            catch
            {
                objNotificaRIR = (RicevutaImpossibilitaRecapito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(RicevutaImpossibilitaRecapito_Type));
                bNonPrivato = false;
            }

            if (objNotificaATF == null && objNotificaRIR == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            if (bNonPrivato)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA;
                dati.idSdi = objNotificaATF.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaATF.NomeFile;
                dati.descrizione = objNotificaATF.Note;
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA;
                dati.idSdi = objNotificaRIR.IdentificativoSdI;
                dati.nomeFileFattura = objNotificaRIR.NomeFile;
                dati.descrizione = objNotificaRIR.Note;
                dati.hash = objNotificaRIR.Hash;
            }
            return true;
        }

        /// <summary>
        /// Reads order metadata with a single schema. Any deserialization exception is discarded,
        /// so a file that cannot be read ends in the message below. The order file is then moved
        /// the same way as invoices.
        /// </summary>
        private bool AnalizzaNotificaMetadatiOrdiniNso(string fileXmlNotifica, bool bNotificaManuale, string ownCodDestinatario, string cartellaLavoro, string cartellaNotifiche,
                                                       ref DatiNotificheSdi dati, ref string strErrori)
        {
            NotificheNso.MetadatiInvioFile_Type objNotificaMeta = null;
            try
            {
                objNotificaMeta = (NotificheNso.MetadatiInvioFile_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificheNso.MetadatiInvioFile_Type));
            }
            catch { }

            if (objNotificaMeta == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di metadati fattura passiva ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            string nomeFileOrdNso = objNotificaMeta.NomeFile;

            string pathFileFattura = string.Empty;
            string cartellaDiRicerca = Path.GetDirectoryName(fileXmlNotifica);
            string soloNomeFileNotifica = Path.GetFileNameWithoutExtension(fileXmlNotifica);

            #region Copia fattura nella cartella di lavoro
            if (!CercaFileFattura(cartellaDiRicerca, nomeFileOrdNso, cartellaNotifiche, out pathFileFattura, ref strErrori))
                return false;

            if (string.IsNullOrEmpty(pathFileFattura))
            {
                strErrori = "Non è stato trovato l'ordine NSO corrispondente alla notifica dei metadati: " + soloNomeFileNotifica;
                return false;
            }
            #endregion

            dati.tipo = DatiNotificheSdi.TipoNotifica.METADATI_ORDINE;
            // Order metadata names its id Identificativo, not IdentificativoSdI.
            dati.idSdi = objNotificaMeta.Identificativo;
            dati.nomeFileFattura = objNotificaMeta.NomeFile;

            dati.AddOrdineNso(pathFileFattura, objNotificaMeta.Formato, objNotificaMeta.Note, cartellaLavoro);

            return true;
        }

        /// <summary>
        /// Cerca l'allegato delle notifiche SDI
        /// </summary>
        /// <param name="bAttive">Indica se la ricerca riguarda le notifiche delle fatture attive o di quelle passive</param>
        /// <param name="filtroRicercaNotificheSdi_AttachmentName_Attive">Il filtro di ricerca per le mail attive</param>
        /// <param name="em">Email estratta</param>
        /// <param name="cartellaLavoro">Il folder di lavoro su cui salvare l'allegato</param>
        /// <param name="nomeFileAllegatoAttive">Il nome del file di allegato</param>
        /// <param name="fileXmlNotifica">Il file dell'allegato</param>
        /// <param name="strErrori">Descrizione dell'errore</param>
        private bool CercaAllegatoNotificaSDI(bool bAttive, string filtroRicercaNotificheSdi_AttachmentName_Attive, EmailWrapper em, string cartellaLavoro,
                                              out string nomeFileAllegatoAttive, ref string fileXmlNotifica, ref string strErrori)
        {
            // Both outputs start as null, so a true return without a match leaves fileXmlNotifica
            // null, and the caller tests for that.
            fileXmlNotifica = null;
            nomeFileAllegatoAttive = null;
            try
            {
                // Only messages attached to the mail are searched; the outer mail's own
                // attachments are never looked at here.
                for (int i = 0; i < em.NumAttachedMessages; i++)
                {
                    EmailWrapper emAllegata = em.GetAttachedMessage(i);
                    for (int j = 0; j < emAllegata.NumAttachments; j++)
                    {
                        string nomeAllegatoPerUSo = emAllegata.GetAttachmentFilename(j);
                        string nomeAllegato = emAllegata.GetAttachmentFilename(j).ToLower();

                        // In active mode the first attachment whose lowercase name contains the
                        // filter is taken, if it is an .xml file or a zip with "_AT_" in its name.
                        // It is saved and the method returns at once. An empty filter matches
                        // every name.
                        if (bAttive)
                        {
                            #region Se l'allegato corrisponde al filtro di estrazione
                            if (nomeAllegato.Contains(filtroRicercaNotificheSdi_AttachmentName_Attive.ToLower()))
                            {
                                // The extension is taken from the lowercased name, so .XML and
                                // .Zip are accepted too.
                                if (Path.GetExtension(nomeAllegato) == ".xml" ||
                                   (Path.GetExtension(nomeAllegato) == ".zip" && nomeAllegato.ToUpper().Contains("_AT_")))
                                {
                                    emAllegata.SaveAttachedFile(j, cartellaLavoro);
                                    fileXmlNotifica = Path.Combine(cartellaLavoro, nomeAllegatoPerUSo);
                                    nomeFileAllegatoAttive = nomeAllegatoPerUSo;

                                    return true;
                                }
                            }
                            #endregion
                            // Skips the save below, so in active mode only the chosen file is
                            // written to disk.
                            continue;
                        }
                        else
                        {
                            #region Casistiche successive
                            // In passive mode the last .xml carrying one of these markers becomes
                            // the notification. Every attachment is still saved below, so the
                            // invoice named by MT metadata is on disk for CercaFileFattura.
                            if (nomeAllegato.ToUpper().Contains("_MT_") || nomeAllegato.ToUpper().Contains("_DT_") || nomeAllegato.ToUpper().Contains("_SE_"))
                            {
                                if (Path.GetExtension(nomeAllegato) == ".xml")
                                    fileXmlNotifica = Path.Combine(cartellaLavoro, nomeAllegatoPerUSo);
                            }
                            if (nomeAllegato.ToUpper().Contains("_OT_"))
                            {
                                if (Path.GetExtension(nomeAllegato) == ".xml")
                                    fileXmlNotifica = Path.Combine(cartellaLavoro, nomeAllegatoPerUSo);
                            }
                            #endregion
                        }
                        emAllegata.SaveAttachedFile(j, cartellaLavoro);
                    }
                    if (emAllegata != null)
                        emAllegata.Dispose();
                }
                // True means no exception occurred, whether or not a notification was found.
                return true;
            }
            catch (Exception eExtrAll)
            {
                strErrori = eExtrAll.ToString();
                return false;
            }
        }

        /// <summary>
        /// Cerca il file cui fa riferimento l'interno attributo "NomeFile" della notifica SDI
        /// </summary>
        private bool CercaFileFattura(string cartellaDiRicerca, string nomeFileFatturaDaCercare, string cartellaBaseDestinazione, out string pathFileFattura, ref string strErrori)
        {
            // Stays empty when no file matches; callers treat that as "not found".
            pathFileFattura = string.Empty;

            Random rnd = new Random();

            // Rejects names that carry a folder part. For sub\fattura.xml, GetFileName returns
            // fattura.xml, which differs from the input.
            if (Path.GetFileName(nomeFileFatturaDaCercare) != nomeFileFatturaDaCercare)
            {
                strErrori = "Il nome file " + nomeFileFatturaDaCercare + " indicato nella notifica non è un nome di file valido";
                return false;
            }

            // The name is used as a search pattern, so wildcard characters in it can match several
            // files and trigger the error below.
            string[] files = Directory.GetFiles(cartellaDiRicerca, nomeFileFatturaDaCercare);
            if (files.Length > 1)
            {
                strErrori = "Nella cartella " + cartellaDiRicerca + " è stato trovato più di un file che soddisfa la stringa " + nomeFileFatturaDaCercare;
                return false;
            }
            if (files.Length == 1)
            {
                string pathFileTrovato = files[0];

                // The file goes into a numbered subfolder such as base\4217. An existing folder
                // with that number is reused, not replaced.
                string cartellaDestinazioneFile = Path.Combine(cartellaBaseDestinazione, rnd.Next(UPPER_VALUE_RANDOM).ToString());
                if (!Directory.Exists(cartellaDestinazioneFile))
                    Directory.CreateDirectory(cartellaDestinazioneFile);

                pathFileFattura = Path.Combine(cartellaDestinazioneFile, Path.GetFileName(pathFileTrovato));
                // File.Move throws if the destination file already exists; the callers' catch then
                // reports the failure.
                File.Move(pathFileTrovato, pathFileFattura);
                CancellazioneFile(pathFileTrovato);
                if (!File.Exists(pathFileFattura))
                {
                    strErrori = "Il sistema non è riuscito a copiare il file fattura nel percorso " + pathFileFattura + " possibili problemi di diritti scrittura in cartella";
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Depth-first search that checks the node itself before its children and compares names
        /// without regard to case. It returns the first match or null.
        /// </summary>
        private XmlNode GetXmlNode(XmlNode node, string tagDaCercare)
        {
            if (String.Compare(node.Name, tagDaCercare, true) == 0)
                return node;

            foreach (XmlNode subnode in node.ChildNodes)
            {
                XmlNode esitoFatturanode = GetXmlNode(subnode, tagDaCercare);
                if (esitoFatturanode != null)
                {
                    return esitoFatturanode;
                }
            }
            return null;
        }

        /// <summary>
        /// Deserializes the whole document into the given type. When the root element does not
        /// match that type, XmlSerializer throws InvalidOperationException, which the analysis
        /// methods use to try their second schema.
        /// </summary>
        private object CastingNotificaSdi(string fileXml, Type tipoNotifica)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(fileXml);
            XmlNodeReader nodeReader = new XmlNodeReader(doc.DocumentElement);
            XmlSerializer serializer = new XmlSerializer(tipoNotifica);
            return serializer.Deserialize(nodeReader);
        }

        /// <summary>
        /// Effettua la serializzazione di un oggetto tipizzato e restituisce l'XML in formato stringa
        /// </summary>
        private string SerializeXmlToString(object obj, Type tipo)
        {
            // Writes the XML as UTF-8 into memory and reads it back as a string for
            // GeneraEsitoFatturaPassiva to save.
            MemoryStream stream = new MemoryStream();
            StreamWriter writer = new StreamWriter(stream, Encoding.UTF8);
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(tipo);
            serializer.Serialize(writer, obj);
            // Rewinds to the start; without this the reader would begin at the end of the stream
            // and return an empty string.
            stream.Seek(0, System.IO.SeekOrigin.Begin);
            StreamReader reader = new StreamReader(stream);
            return reader.ReadToEnd();
        }

        /// <summary>
        /// La libreria chilkat ha dei problemi nel trovare automaticamente il proprio file assembly dll
        /// per ovviare a questo problema viene precisata la directory in cui essa risiede.
        /// </summary>
        private string FindChilkatAssemblyPath()
        {
            //Se è stato precedentemente settato
            if (!string.IsNullOrEmpty(PathChilkatAssembly))
                return PathChilkatAssembly;
            // Without an explicit setting, the DLL is expected in the same folder as this
            // assembly.
            return Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "ChilkatDotNet2.dll");
        }

        /// <summary>
        /// Cancella un file
        /// </summary>
        /// <param name="file">Path del file da cancellare</param>
        private void CancellazioneFile(string file)
        {
            // Every exception is swallowed, including those for a null path or a missing file, so
            // callers can run it without checking first.
            try
            {
                File.Delete(file);
            }
            catch { }
        }

        /// <summary>
        /// Cancella una directory e tutto il suo contenuto
        /// </summary>
        /// <param name="directory">Path della directory da cancellare</param>
        private void CancellazioneDrectory(string directory)
        {
            try
            {
                Directory.Delete(directory, true);
            }
            catch { }
        }

        /// <summary>
        /// Verifica se il file email passato è corretto nel suo formato
        /// </summary>
        /// <param name="eMailAddress">Indirizzo mittente od indirizzo destinatario</param>
        /// <returns>True se è corretto</returns>
        private bool IsValidMailAddress(string eMailAddress)
        {
            // Only FormatException is caught; any other exception from the MailAddress constructor
            // goes to the caller.
            try
            {
                new System.Net.Mail.MailAddress(eMailAddress);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
        }

        /// <summary>
        /// Estrae il file passato in input nella cartella desiderata
        /// </summary>
        /// <param name="pathZip">Il file zip da estrarre</param>
        /// <param name="folderDest">Il folder in cui collocare il file zip estratto</param>
        /// <returns>True se la procedura è andata a buon fine</returns>
        private bool ExtractZip(ZipWrapper objZip, string pathZip, string folderDest, ref string strErrori)
        {
            // Unpacks one archive into an empty folder and returns false with the library's error
            // text if the archive cannot be opened.
            try
            {
                //Attenzione che CancellazioneDrectory non effettua il check su directory esistente
                if (Directory.Exists(folderDest))
                    CancellazioneDrectory(folderDest);
                // The folder is recreated empty so the *_AT_* search after extraction sees only
                // this archive's files, and leftovers cannot make the match ambiguous.
                Directory.CreateDirectory(folderDest);

                if (!objZip.OpenZip(pathZip))
                {
                    strErrori = objZip.LastErrorText;
                    return false;
                }

                objZip.UnzipInto(folderDest);
                // Closing releases the archive so the zip file can be deleted or reopened later.
                objZip.CloseZip();

                return true;
            }
            catch (Exception ee)
            {
                strErrori = ee.ToString();
                return false;
            }
        }

        #endregion


        #region Funzioni principali lettura notifiche - Implementazioni locali

        /// <summary>
        /// Analyses one .eml file on disk with the same AnalizzaMail used for IMAP mails. A missing
        /// file is not an error: the method returns true with empty results. Per-mail failures are
        /// appended to mailNonTrattate, which, unlike the IMAP report, is not cleared first.
        /// </summary>
        public bool LetturaNotificheLocali(string pathFileEml, string cartellaLavoro, string cartellaCopiaFileNotifiche, ref string mailNonTrattate,
                                                                        out DatiNotifiche notifiche, ref string msgErrore)
        {
            // Reset first, so a false return still leaves an empty container.
            notifiche = new DatiNotifiche();
            string fileXmlCertificazione = null;
            try
            {
                ZipWrapper objZip = new ZipWrapper(FindChilkatAssemblyPath());
                if (!objZip.UnlockComponent())
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }

                #region Validazioni

                if (!Directory.Exists(cartellaLavoro))
                {
                    msgErrore = "La cartella di lavoro " + cartellaLavoro + " non è esistente/raggiungibile";
                    return false;
                }
                if (!string.IsNullOrEmpty(cartellaCopiaFileNotifiche) && !Directory.Exists(cartellaCopiaFileNotifiche))
                {
                    msgErrore = "La cartella per la copia file notifiche " + cartellaCopiaFileNotifiche + " non è esistente/raggiungibile";
                    return false;
                }

                #endregion

                EmailWrapper em = new EmailWrapper(FindChilkatAssemblyPath());
                if (File.Exists(pathFileEml))
                {
                    em.LoadEml(pathFileEml);

                    EmailWrapper emSingola = em;
                    string em_subject = emSingola.Subject;
                    DateTime em_Localdate = emSingola.LocalDate;
                    for (int j = 0; j < emSingola.NumAttachments; j++)
                    {
                        string nomeDaConfront = emSingola.GetAttachmentFilename(j).ToLower();
                        // The certification attachment name is fixed here instead of coming from a
                        // parameter.
                        if (nomeDaConfront == "daticert.xml")
                        {
                            emSingola.SaveAttachedFile(j, cartellaLavoro);
                            TipoNotifica tipoNotifica = TipoNotifica.NESSUNO;
                            object datiMail;
                            string erroriDaMailNonCorrettamenteTrattata = "";
                            fileXmlCertificazione = Path.Combine(cartellaLavoro, emSingola.GetAttachmentFilename(j));

                            // Empty domain, filter, recipient code and preavviso text change the
                            // checks. Any daticert with a sender counts as SDI unless its msgid
                            // carries the prefix. The first .xml or _AT_ zip in an attached
                            // message is taken as the notification. Every preavviso becomes
                            // NON_CONSEGNA. Active mode skips SE, MT and OT files.
                            if (!AnalizzaMail(true, fileXmlCertificazione, "", "", "",
                                              emSingola, objZip, cartellaLavoro, cartellaCopiaFileNotifiche, "", true,
                                              ref tipoNotifica, out datiMail, ref erroriDaMailNonCorrettamenteTrattata))
                            {
                                mailNonTrattate += "\r\n--- Mail con oggetto: " + em_subject + " e data: " + em_Localdate.ToString("dd/MM/yyyy") +
                                                                erroriDaMailNonCorrettamenteTrattata;
                            }
                            else
                            {
                                if (tipoNotifica == TipoNotifica.PEC)
                                    notifiche.notifichePec.Add((DatiNotificaPec)datiMail);
                                if (tipoNotifica == TipoNotifica.SDI)
                                    notifiche.notificheSdi.Add((DatiNotificheSdi)datiMail);
                            }

                            CancellazioneFile(fileXmlCertificazione);
                        }
                    }
                    // Disposed only when the file existed; when it does not, the wrapper created
                    // above is left to the garbage collector.
                    if (emSingola != null)
                        emSingola.Dispose();

                    if (objZip != null)
                        objZip.Dispose();
                }
                return true;
            }
            catch (Exception eEsecuzione)
            {
                msgErrore = eEsecuzione.ToString();
                CancellazioneFile(fileXmlCertificazione);
                return false;
            }
        }
        
        #endregion

        #endregion

        #region Enumeratori

        /// <summary>
        /// Selects how InvioASdi secures the SMTP connection; NESSUNO sets neither flag.
        /// </summary>
        public enum enumProtServerSmtp
        {
            SSL,
            START_TLS,
            NESSUNO
        }

        /// <summary>
        /// Accept or reject choice for GeneraEsitoFatturaPassiva, mapped to EC01 and EC02.
        /// </summary>
        public enum TipoEsitoFatturaPassiva
        {
            ACCETTATA,
            RIFIUTATA
        }

        /// <summary>
        /// Result of AnalizzaMail. NESSUNO means the file was read but is not a counted receipt, so
        /// the callers add nothing for it.
        /// </summary>
        public enum TipoNotifica
        {
            NESSUNO,
            PEC,
            SDI
        }

        #endregion
    }
}
