/*
 * Sends electronic invoices to the exchange system by certified mail (PEC), then reads the
 * notifications that come back and moves each invoice's consolle record through its states.
 * InvioSdi downloads each invoice file and mails it, then calls SetStatoInviatoSDI to mark the
 * record "INV" and keep the sent message id, which AggiornaNotificaPec later uses to find the
 * record again. LetturaNotifiche reads one mailbox per company, and AggiornaNotifica passes each
 * parsed notification to AggiornaNotificaSdi or AggiornaNotificaPec. Those two find the record,
 * skip final or already seen cases, store the mail file through InsertFileNotifica and insert a
 * notification row. bAggiornaConsolle holds the state transitions used by both the automatic
 * import and the manual one (ValorizzaNotificaManuale), several methods create and clear the same
 * work folder under the application path, and StampaHtml renders an invoice XML to HTML with a
 * stylesheet chosen by format version.
 */
using System;
using System.Linq;
using System.Xml.Xsl;
using System.Xml.XPath;
using System.Xml;
using System.Text;
using System.Collections.Generic;
using ZalvoLia;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Lanveren.BusinessObject.GestoreFiles;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Static helpers only, with no fields. State is shared through database records, the work
    /// folder and the log file path passed between methods.
    /// </summary>
    public class Cls_FE_GestioneNotifiche
    {
        /// <summary>
        /// Fills dictSDI with every value of the SDI notification type enum, keyed by its integer
        /// value; for example, a member with value 2 maps 2 to its name. ToDictionary throws if two
        /// members share a value, and the catch then returns false with the full exception text,
        /// leaving dictSDI as it was.
        /// </summary>
        public static bool GetValuesTipoNotificaSDI(ref Dictionary<int, string> dictSDI, ref string strError)
        {
            try
            {
                dictSDI = Enum.GetValues(typeof(DatiNotificheSdi.TipoNotifica)).Cast<DatiNotificheSdi.TipoNotifica>().ToDictionary(t => (int)t, t => t.ToString());
                return true;
            }
            catch (Exception exc)
            {
                strError = exc.ToString();
                return false;
            }
        }
        /// <summary>
        /// Same as GetValuesTipoNotificaSDI, but for the PEC notice type enum, with the same
        /// failure behaviour.
        /// </summary>
        public static bool GetValuesTipoNotificaPec(ref Dictionary<int, string> dictPec, ref string strError)
        {
            try
            {
                dictPec = Enum.GetValues(typeof(DatiNotificaPec.TipoAvviso)).Cast<DatiNotificaPec.TipoAvviso>().ToDictionary(t => (int)t, t => t.ToString());
                return true;
            }
            catch (Exception exc)
            {
                strError = exc.ToString();
                return false;
            }
        }
        /// <summary>
        /// Mails each invoice in ltRet to its company's SDI address and counts successful sends in
        /// numeroFattureInviate, which is reset to zero first. Per-item failures are appended to
        /// strError and the loop goes on. The result is true only if strError is empty at the end,
        /// so callers must pass it in empty. An exception replaces strError with its message and
        /// returns false, keeping the count reached so far.
        /// </summary>
        public static bool InvioSdi(List<DocumentoFE> ltRet, ref int numeroFattureInviate, ref string strError)
        {
            numeroFattureInviate = 0;
            // Delay applied before every send. It stays 0 (no wait) when the parameter is missing,
            // blank or not an integer.
            int iAttesa = 0;
            try
            {
                ClsFE_Parametri fe_parametri = null;
                //----------------------------- per un problema di sovraccarico o altro, la pec 
                //--------------------------- dell' agenzia delle entrate in questi giorni ha problemi di ricezione delle mail, ho inserito la possibilità di impostare 
                // un tempo di attesa (anche lunghino) all'invio di ogni fattura(ogni invio è un nuovo collegamneto al servizio di posta nt)
                string times;
                // The setting is read per company code and login; a false result from GetValore
                // leaves iAttesa at 0.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.MilliSecondiDiAttesaInvioFattElettr, ClsFramework.CodiceDitta, ClsFramework.Login, out times))
                {
                    if ((times != null) && (times.Trim().Length > 0))
                    {
                        int time;
                        if (Int32.TryParse(times, out time))
                        {
                            // The configured number is multiplied by 1000 to give the Thread.Sleep
                            // argument in milliseconds, so a value of "5" gives 5000.
                            time = (Convert.ToInt32(time) * 1000);
                            iAttesa = time;
                        }
                    }
                }
                //---------------------------------------------------------------
                foreach (DocumentoFE item in ltRet)
                {
                    // Parameters are reloaded only when the company code differs from the previous
                    // item's, so a list grouped by company makes one lookup per group. After a
                    // failed lookup fe_parametri is null, so the next item tries again.
                    if ((fe_parametri == null) || (fe_parametri.DittaZalveNix != item.codiceDittaInformatica))
                    {
                        fe_parametri = ClsFE_Parametri.GetByPk(item.codiceDittaInformatica);
                    }
                    if (fe_parametri != null)
                    {
                        // Loaded by category and document id to reach the stored file that will be
                        // mailed.
                        ClsDocumento documento = ClsDocumento.GetDocumentoById(item.idCategoria, item.idDocumento, false);
                        string PathTemp = string.Empty;
                        string UniqueMessageIdEmailFattura = "";
                        string strErroreDaNotifica = "";
                        // uniqueFileName is the name the file is downloaded as into PathTemp.
                        string uniqueFileName = item.NomeFileOriginario;
                        string estensione = "";
                        bool bResult = false;

                        // estensione is only used to decide whether a signed file's name already
                        // carries a signature extension.
                        ClsGestoreFiles.TrovaEstensione(uniqueFileName, out estensione);//trovo l'estensione
                        if (documento.IsFirmato)
                        {
                            // A signed document must be sent under a name ending in .p7m or .tsd.
                            // "Fatt_01.xml" becomes "Fatt_01.xml.p7m", while "Fatt_01.xml.p7m"
                            // stays as it is. The comparison is exact, so the extension must come
                            // back in this lower-case form.
                            if (!estensione.Equals(".p7m")  && !estensione.Equals(".tsd"))
                                uniqueFileName += ".p7m"; //è estratto il file firmato originale(cioè non sostituito  con quello modificato dai connettori (es.coinv))
                            bResult = documento.DowloadFileFirmatoAs(uniqueFileName, ref PathTemp);
                        }
                        else
                            bResult = documento.DowloadFileAs(uniqueFileName, ref PathTemp);
                        // bResult false means the file could not be copied out to a temp path. The
                        // item is then logged as not sent and nothing else happens for it.
                        if (bResult)
                        {
                            int port = 0;
                            // A non-numeric port leaves 0, which is passed on as it is.
                            Int32.TryParse(fe_parametri.portaPec, out port);
                            int iSizeMax = 0;
                            // A null maximum size becomes 0 for InvioASdi.
                            if (fe_parametri.maxDimInBytes != null)
                                iSizeMax = (int)fe_parametri.maxDimInBytes;

                            //--------------------------------
                            if (iAttesa > 0)
                            {
                                // The wait happens before each send, the first one included, so n
                                // invoices take at least n times the delay.
                                System.Threading.Thread.Sleep(iAttesa);
                            }


                            // A new mail helper is built for each invoice, so each send is a
                            // separate connection.
                            GestorePEC pec = new GestorePEC
                            {
                                PathChilkatAssembly = UtilityBF.PathChilkat()
                            };
                            // On success InvioASdi fills UniqueMessageIdEmailFattura with the id
                            // of the sent mail. That id is what AggiornaNotificaPec later matches
                            // a PEC receipt against.
                            if (pec.InvioASdi(PathTemp, fe_parametri.indirizzoPecSdi, fe_parametri.userNamePec, fe_parametri.passwordPec, port, fe_parametri.smtpServer, fe_parametri.indirizzoMittente, "Fattura elettronica", "", iSizeMax, (GestorePEC.enumProtServerSmtp)fe_parametri.ProtSMTP, ref UniqueMessageIdEmailFattura, ref strErroreDaNotifica))
                            {

                                // The count is raised before the state is saved, so it includes an
                                // invoice whose consolle update then fails.
                                numeroFattureInviate = (numeroFattureInviate + 1);
                                // If the record cannot be marked as sent, the whole batch stops
                                // here with false and later items are not sent.
                                if (!SetStatoInviatoSDI(item.IdRecord,UniqueMessageIdEmailFattura, ref strError))
                                    return false;
                            }
                            else
                                strError += " FATTURA NON INVIATA errore nell'invio della fattura  documento cod categoria: " + item.idCategoria.ToString() + " documento idCampo:" + item.idDocumento.ToString() + " record consolle idrecord:" + item.IdRecord.ToString() + " Errore: " + strErroreDaNotifica + System.Environment.NewLine;
                            // The temp copy is deleted whether or not the send worked.
                            ClsGestoreFiles.DeleteFile(PathTemp, false);
                        }
                        else
                            strError += " FATTURA NON INVIATA errore nella copia del file firmato  documento cod categoria: " + item.idCategoria.ToString() + " documento idCampo:" + item.idDocumento.ToString() + " record consolle idrecord:" + item.IdRecord.ToString() + System.Environment.NewLine;
                    }
                    else
                        strError += " FATTURA NON INVIATA Attenzione non è stata trovata la ditta informatica: " + item.codiceDittaInformatica + "associata al documento cod categoria: " + item.idCategoria.ToString() + " documento idCampo:" + item.idDocumento.ToString() + " record consolle idrecord:" + item.IdRecord.ToString() + System.Environment.NewLine;
                }
                // Any text accumulated in strError, including text present on entry, turns the
                // result into false.
                return (String.IsNullOrEmpty(strError));
            }
            catch (Exception exc)
            {
                strError = "Errore nella procedura di invio. Err:" + exc.Message;
                return false;
            }
        }
        /// <summary>
        /// Loads the consolle record and marks it as sent. The code, PA and SDI states all become
        /// "INV", the starting state that bAggiornaConsolle expects, and the send date is set to
        /// now. Update errors are appended to strError with the record keys and return false.
        /// </summary>
        public static bool SetStatoInviatoSDI(int idrecord, string U_MsgIdPec, ref string strError)
        {
            try
            {
                ClsFE_Consolle consolle = new ClsFE_Consolle();
                // A missing record makes the next assignment throw; the catch appends the
                // exception text and returns false.
                consolle = consolle.GetByPk(idrecord);
                consolle.U_MsgIdPec = U_MsgIdPec;
                consolle.StatoCodice = "INV";
                consolle.DataInvioSdi = DateTime.Now;
                consolle.StatoPA = "INV";
                consolle.StatoSDI = "INV";
                string strFatal = "";
                if (!consolle.Update(ref strFatal))
                {
                    strError += " FATTURA INVIATA errore nel salvataggio dei dati in consolle. Id categoria:" + consolle.CodiceCategoria.ToString() +" documento idCampo:" + consolle.ChiaveRecordCategoria.ToString() + " record consolle idrecord:" + idrecord.ToString() + " Errore: " + strFatal + System.Environment.NewLine;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strError += exc.ToString();
                return false;
            }
        }
        /// <summary>
        /// Imports one notification file chosen by hand for a known consolle record. The steps run
        /// in this order: check the file exists, prepare the work folder, parse the file, make sure
        /// it refers to this record's invoice, store the file as a document, apply the state change
        /// and insert the notification row. Any failure sets Errore and returns false.
        /// </summary>
        public static bool ValorizzaNotificaManuale(ClsFE_Consolle fe_consolle, string PathFileXmlNotifiche, bool bMantienifileOriginale, ref string Errore)
        {
            if (!ClsGestoreFiles.EsistenzaFile(PathFileXmlNotifiche, false))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' non trovato o non raggiungibile.";
                return false;
            }
            // The raw file text is kept so it can be archived in the notification row's FileXml.
            string fattura = ClsGestoreFiles.GetContentFromFile(PathFileXmlNotifiche);
            string strErroreDaNotifica = string.Empty;

            // The work folder is App\cartella Lavoro FE under the application path, created if
            // missing. LetturaNotifiche and LetturaNotificheLocaliEml build the same layout.
            string pathFolderApp = ClsFramework.PATH_APPLICAZIONE + "\\App";
            if (!ClsGestoreFiles.EsistenzaCartella(pathFolderApp, false))
                ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
            string pathFolderLavoro = pathFolderApp + "\\cartella Lavoro FE";
            if (!ClsGestoreFiles.EsistenzaCartella(pathFolderLavoro, false))
                ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderApp, "cartella Lavoro FE", false);
            // The work folder is emptied before parsing, so files left from an earlier run are
            // removed.
            ClsGestoreFiles.clearFolder(pathFolderLavoro);

            string msg = "";
            DatiNotificheSdi nSDI = new DatiNotificheSdi();
            // Parsing goes through the mail helper, which works under pathFolderApp and returns
            // the data in nSDI; on failure msg carries the reason.
            if (!new GestorePEC() { PathChilkatAssembly = UtilityBF.PathChilkat() }.EstraiDatiDaNotificaSdiManuale(PathFileXmlNotifiche, pathFolderApp, out nSDI, ref msg))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' errore nell'estrazione dei dati della notifica. " + Environment.NewLine + msg;
                return false;
            }
            //--------------------------  controllo che il nome del file sia lo stesso di quello della fattura associata.
            string nomeFileDaNotifica = nSDI.nomeFileFattura; //  ATTENZIONE  se la fattura elettronica fosse un file firmato il nomde scl d estrato contiente due volte l'estensione:  Fattura.zip.ass.p7m (per cui si estrae prima l'ultima estensione e poi anche la penultima).
            // The notification's name has its extension cut twice, the record's name once.
            // Notification "Fatt_01.xml.p7m" gives "Fatt_01", and record "Fatt_01.xml" gives
            // "Fatt_01", so they match by the first test. Record "Fatt_01.xml.p7m" gives
            // "Fatt_01.xml", which matches by the second test as "Fatt_01" + ".xml". Case and
            // surrounding spaces are ignored.
            nomeFileDaNotifica = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileDaNotifica);
            nomeFileDaNotifica = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileDaNotifica);
            string nomeFileFatturaRif = fe_consolle.NomeFileOriginale;
            nomeFileFatturaRif = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileFatturaRif);
            if ((nomeFileDaNotifica.Trim().ToLower() != nomeFileFatturaRif.Trim().ToLower())
                && (nomeFileDaNotifica.Trim().ToLower() + ".xml" != nomeFileFatturaRif.Trim().ToLower()))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' non associata a fattura corrente: '" + fe_consolle.NomeFileOriginale + "'.";
                return false;
            }
            //-------------------------- fine controllo 
            int idCategoria = 0;
            int idDocumento = 0;

            // The enum's integer value is what gets stored as the notification's SDI type.
            int _tipo = Convert.ToInt32(nSDI.tipo);
            // The notification file itself is saved as a document in the notifications category,
            // and its two ids go into the notification row.
            if (!InsertFileNotifica(PathFileXmlNotifiche, ref idCategoria, ref idDocumento, bMantienifileOriginale, ref msg))
            {
                Errore = "Errore in salvataggio notifica nella categoria delle notifiche: " + msg;
                return false;
            }
            string msgStat = "";
            string nomeFileXmlAlleg = "";
            bool bAggConsolle = false;
            // Changes the record's state in memory according to the notification type.
            // bAggConsolle reports whether anything changed and is passed on to ArchivioNotifica.
            bAggiornaConsolle(nSDI, ref msgStat, fe_consolle, ref bAggConsolle);
            // The arrival date is the import time, since a file picked by hand has no mail arrival
            // date.
            nSDI.dataArrivoMail = DateTime.Now;
            string uniqueMsgIdNotif = Guid.NewGuid().ToString();  //Se non c'è un identificativo documento della notifica mi ci invento un guid, in modo né più, né meno che nelle procedure con insert automatico  senza identificativo documento. 
            if (uniqueMsgIdNotif.Length >= 100) //gestisco la lunghezza di 100 caratteri perchè se no in inserimento in tabella va in errore
                uniqueMsgIdNotif = uniqueMsgIdNotif.Substring(0, 99);
            // A fresh GUID is made for each import, so two imports of the same file get different
            // ids.
            nSDI.uniqueMessageId_EmailNotifica = uniqueMsgIdNotif;

            // fe_consolle is passed together with bAggConsolle so the Insert inside
            // ArchivioNotifica receives the state change.
            if (!ArchivioNotifica(nSDI, ref msgStat, fe_consolle, (int)fe_consolle.ID_Record, _tipo, 
                fattura, nomeFileXmlAlleg, bAggConsolle, idCategoria, idDocumento, ref msg))
            {
                Errore = "Errore in salvataggio notifica: " + msg;
                return false;
            }

            return true;
        }
        /// <summary>
        /// Reads notifications from dtInizio through the end of today, because dtFine is set to
        /// tomorrow at midnight.
        /// </summary>
        public static bool LetturaNotifiche(List<string> collDitteImprInf, DateTime dtInizio, ref string strError, bool bMantieniFile)
        {
            DateTime dtFine = DateTime.Today.AddDays(1);

            return Cls_FE_GestioneNotifiche.LetturaNotifiche(collDitteImprInf, dtInizio, dtFine, ref strError, bMantieniFile);
        }
        /// <summary>
        /// For each company code, loads its mail parameters, reads notifications from its mailbox
        /// between the two dates and applies them, writing everything to a log in the work folder.
        /// Problems with a single company go only to the log. The method returns false only when an
        /// exception escapes, with strError set, and true otherwise, even if every mailbox read
        /// failed.
        /// </summary>
        public static bool LetturaNotifiche(List<string> collDitteImprInf, DateTime dtInizio, DateTime dtFine, ref string strError, bool bMantieniFile)
        {
            string pathFolderLavoro = string.Empty;
            try
            {
                string pathFolderApp = ClsFramework.PATH_APPLICAZIONE + "\\App";
                if (!ClsGestoreFiles.EsistenzaCartella(pathFolderApp, false))
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
                pathFolderLavoro = pathFolderApp + "\\cartella Lavoro FE";
                if (!ClsGestoreFiles.EsistenzaCartella(pathFolderLavoro, false))
                    ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderApp, "cartella Lavoro FE", false);
                // The folder is cleared before the log is created, so each run starts with an
                // empty work folder.
                ClsGestoreFiles.clearFolder(pathFolderLavoro);
                // Parsed notification files go into this subfolder of the work folder.
                string pathFileNotifiche = pathFolderLavoro + "\\File Notifiche FE";
                if (!ClsGestoreFiles.EsistenzaCartella(pathFileNotifiche, false))
                    ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderLavoro, "File Notifiche FE", false);

                // The log file lives in the work folder itself.
                string pathLog = System.IO.Path.Combine(pathFolderLavoro, "LogNotificheFattElettr.txt");
                string testo = "\r\n" +
                     "========================================================================================================================================\r\n" +
                     "                                        LOG LETTURA NOTIFICHE FATT. ELETTR. TRAMITE PEC   \r\n" +
                     "Da data: " + dtInizio.ToString("dd/MM/yyyy") + " - a data: " + dtFine.ToString("dd/MM/yyyy") + "\r\n" +
                     "========================================================================================================================================\r\n" +
                     "                            ";
                // WriteAllText replaces any earlier log; every later step only appends to it.
                System.IO.File.WriteAllText(pathLog, testo, System.Text.Encoding.UTF8);

                ClsFE_Parametri fe_parametri = null;
                foreach (string codDittaImprInf in collDitteImprInf)
                {
                    // A code with no parameters is skipped without a log entry.
                    fe_parametri = ClsFE_Parametri.GetByPk(codDittaImprInf);
                    if (fe_parametri != null)
                    {
                        // The sender code is the country id followed by the code. With "_"
                        // appended it becomes the prefix that valid attachment names must start
                        // with, as the log text below says.
                        string codTrasmittente = fe_parametri.Tramisttente_IdPaese + fe_parametri.Tramisttente_IdCodice;
                        int port = 0;
                        // A non-numeric IMAP port leaves 0, which is passed on to the reader.
                        Int32.TryParse(fe_parametri.imapPort, out port);

                        testo = "\r\n\r\n" +
                            "#########################################################################################################################################\r\n" +
                            "#########################################################################################################################################\r\n" +
                            "DITTA IMPRONTA INFORMATICA Codice: " + codDittaImprInf + " - Descrizione: " + fe_parametri.DittaZalveNix;
                        ClsGestoreFiles.FileAppendAllText(pathLog, testo, false);

                        // The IMAP address, user name, mailbox and SDI address are all required;
                        // if any one is empty the company is only logged and skipped.
                        if (String.IsNullOrEmpty(fe_parametri.imapAddress) || String.IsNullOrEmpty(fe_parametri.userNamePec) || String.IsNullOrEmpty(fe_parametri.mailbox) || String.IsNullOrEmpty(fe_parametri.indirizzoPecSdi))
                            ClsGestoreFiles.FileAppendAllText(pathLog, System.Environment.NewLine + "Attenzione valorizzare correttamente i parametri della ditta impronta informatica per il controllo delle notifiche" + System.Environment.NewLine + "Un parametro tra idirizzo IMAP, Username PEC, Mailbox, Indirizzo PEC SDI non è stato valorizzato", false);
                        else
                        {
                            testo = string.Format("\r\nIndirizzo Imap: {0}  \r\n" +
                                 "Malibox: {1}  \r\n" +
                                 "Indirizzo SDI (saranno analizzate le sole mail che provengono dallo stesso dominio): {2}\r\n" +
                                 "Codice trasmittente (saranno ritenute valide le sole mail che hanno un allegato xml o p7m il cui nome inizia con questo codice): {3}  \r\n" +
                                 "                                   ", fe_parametri.imapAddress, fe_parametri.mailbox, fe_parametri.indirizzoPecSdi, codTrasmittente);
                            ClsGestoreFiles.FileAppendAllText(pathLog, testo, false);

                            DatiNotifiche objNotifiche = null;
                            string strNotificheNonTrattate = "";
                            string msgErrore = "";
                            GestorePEC pec = new GestorePEC
                            {
                                PathChilkatAssembly = UtilityBF.PathChilkat()
                            };
                            //----------------------- se il codice destinatario è un codice ufficio PA non si marcano come lette le notifiche sulla PEC
                            bool PecMarkSeenDisabled = IsCodUffPa(fe_parametri.Passive_CodDest);
                            //-------------------------------------
                            if (!pec.LetturaNotifiche(true, fe_parametri.imapAddress, port, fe_parametri.userNamePec, fe_parametri.passwordPec, fe_parametri.mailbox, dtInizio, dtFine, codTrasmittente + "_", fe_parametri.nomeXMLAllegatoCertificazione, fe_parametri.indirizzoPecSdi, pathFolderLavoro, pathFileNotifiche, "", fe_parametri.testoPreavvisoIsNonConsegna, PecMarkSeenDisabled, out objNotifiche, ref strNotificheNonTrattate, ref msgErrore))
                            {
                                ClsGestoreFiles.FileAppendAllText(pathLog, System.Environment.NewLine + "Errore in fase di lettura notifiche:" + System.Environment.NewLine + msgErrore + System.Environment.NewLine, false);

                            }
                            else
                            {
                                // The list of notifications not handled is logged only when
                                // applying the others succeeded.
                                if (!AggiornaNotifica(objNotifiche, bMantieniFile, pathLog, ref msgErrore))
                                    ClsGestoreFiles.FileAppendAllText(pathLog, System.Environment.NewLine + msgErrore, false);
                                else
                                {
                                    if (!String.IsNullOrEmpty(strNotificheNonTrattate))
                                    {
                                        string strNonTrattate = System.Environment.NewLine + System.Environment.NewLine + "ELENCO NOTIFICHE SDI NON TRATTATE (perché, ad esempio, riferite ad un codice trasmissione di un'altra ditta impronta informatica)" + System.Environment.NewLine + strNotificheNonTrattate;
                                        ClsGestoreFiles.FileAppendAllText(pathLog, strNonTrattate, false);
                                    }
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception exc)
            {
                strError = "Errore nella procedura di Lettura Notifiche" + System.Environment.NewLine + exc.ToString();
                return false;
            }
            finally
            {
                // When files are not kept, the work folder is emptied on every exit, with or
                // without an error.
                if (!bMantieniFile)//devo gestire questo perché con la marcatura seen dei messaggi la procedura di lettura notifiche deve anche rileggerle per segnlare a pom che ho letto una notifca
                    ClsGestoreFiles.clearFolder(pathFolderLavoro);
            }
        }
        /// <summary>
        /// Parses a single local .eml file and returns, through nomeFileAllegato, the attachment
        /// name of the first SDI notification found, or null when there is none. The method always
        /// returns true; a failed parse shows up only as a null name.
        /// </summary>
        public static bool LetturaNotificheLocaliEml(string pathFileEml, out string nomeFileAllegato)
        {
            nomeFileAllegato = null;
            GestorePEC gestore = new GestorePEC
            {
                PathChilkatAssembly = UtilityBF.PathChilkat()
            };
            string pathFolderApp = ClsFramework.PATH_APPLICAZIONE + "\\App";
            if (!ClsGestoreFiles.EsistenzaCartella(pathFolderApp, false))
                ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
            string pathFolderLavoro = pathFolderApp + "\\cartella Lavoro FE";
            if (!ClsGestoreFiles.EsistenzaCartella(pathFolderLavoro, false))
                ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderApp, "cartella Lavoro FE", false);
            // Clears the same work folder that LetturaNotifiche and ValorizzaNotificaManuale use.
            ClsGestoreFiles.clearFolder(pathFolderLavoro);
            string pathFileNotifiche = pathFolderLavoro + "\\File Notifiche FE";
            if (!ClsGestoreFiles.EsistenzaCartella(pathFileNotifiche, false))
                ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderLavoro, "File Notifiche FE", false);

            DatiNotifiche objNotifiche = new DatiNotifiche();
            string htmlFatt = null;
            string msg = null;
            gestore.LetturaNotificheLocali(
                    pathFileEml, pathFolderLavoro, pathFileNotifiche,
                    ref htmlFatt, out objNotifiche, ref msg);

            // The null-conditional check treats a null list like an empty one.
            if (objNotifiche.notificheSdi?.Count > 0)
            {
                nomeFileAllegato = objNotifiche.notificheSdi[0].nomeFileAllegato;
            }

            return true;
        }

        /// <summary>
        /// Picks the stylesheet name from the invoice format version read from the XML file; for
        /// example, version 1.2.1 gives "fatturapa_v1.2.1.xsl". A version that cannot be read, or
        /// one not listed, gives an empty string.
        /// </summary>
        public static string GetNomeFileXSL(string pathFileXml)
        {
            Utility.ClsVersione.VersioneFatturaElettronica ver;
            String nomeFileXML = string.Empty;
            if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathFileXml, out ver))
                return "";
            switch (ver)
            {
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_0:
                    nomeFileXML = "fatturapa_v1.0.xslt";
                    break;
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_1:
                    nomeFileXML = "fatturapa_v1.1.xslt";
                    break;
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2_1:
                    nomeFileXML = "fatturapa_v1.2.1.xsl";
                    break;
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2_2:
                    nomeFileXML = "FoglioStileMinisteriale_semplificato.xsl";
                    break;
            }
            return nomeFileXML;
        }
        /// <summary>
        /// Returns the same layout sheet for every file; the path argument is not read.
        /// </summary>
        public static string GetNomeFileXSLLayoutDoc(string pathFileXml)
        {
            return "fatturapa_layoutdoc.xsl";
        }

        /// <summary>
        /// Shorthand for the overload below with newLayout false, which uses the version-specific
        /// sheet.
        /// </summary>
        public static bool StampaHtml(string PathXmlfile,string nomeFileXmlOriginale, ref string PathOutHtml, ref string Error, bool bImpersonator, int idCategoria, int idCampo) //bImpersonator serve per verificare e aspettare che la share del wrapper entrin efunzionante, se lasciamo false nnaspettte.
        {
            return StampaHtml(PathXmlfile, nomeFileXmlOriginale, ref PathOutHtml, ref Error, bImpersonator, idCategoria, idCampo, false);
        }

        /// <summary>
        /// Transforms the invoice XML with its XSL sheet into an HTML file and returns that file's
        /// path in PathOutHtml. On entry PathOutHtml is a folder, or blank to use the temp folder;
        /// on success it holds the full file path. Failures set Error and return false, except a
        /// missing temp folder, which returns false with Error unchanged.
        /// </summary>
        public static bool StampaHtml(string PathXmlfile, string nomeFileXmlOriginale, ref string PathOutHtml, ref string Error, bool bImpersonator, int idCategoria, int idCampo,bool newLayout) //bImpersonator serve per verificare e aspettare che la share del wrapper entrin efunzionante, se lasciamo false nnaspettte.
        {

            try
            {
                if (!ClsGestoreFiles.EsistenzaFile(PathXmlfile, bImpersonator))//attenzione il path del file da creare viene gesrito nella dll stessa
                {
                    Error = "Attenzione file xsl non trovato in: " + PathXmlfile;
                    return false;
                }
                string strErr = "";
                string pathtemp = ClsGestoreFiles.GetPath_Appoggio(ref strErr);
                if (String.IsNullOrEmpty(pathtemp))
                    return false;

                Error = "";
                
                string pathoLayout = GetPathXslt(PathXmlfile, newLayout);
                // The HTML name comes from nomeFileXmlOriginale: "Fatt_01.xml" gives
                // "Fatt_01.html" inside the chosen folder.
                string NomeFileXsl = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileXmlOriginale) + ".html";//non posso usare il filexml della dll perché spesso è già stato differenziato (es filetempo.xml)
                // PathOutHtml must not be null; Trim on null throws, and the catch turns that into
                // a false result.
                if (PathOutHtml.Trim() == string.Empty)
                    PathOutHtml = System.IO.Path.Combine(pathtemp, NomeFileXsl);
                else
                    PathOutHtml = System.IO.Path.Combine(PathOutHtml, NomeFileXsl);

                if (!ClsGestoreFiles.EsistenzaFile(pathoLayout, false))
                {
                    Error = "Attenzione file xsl non trovato in: " + pathoLayout;
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(PathXmlfile, bImpersonator))
                {
                    Error = "Attenzione file xsl non trovato in: " + PathXmlfile;
                    return false;
                }

                // The XML is loaded only after both files have been found.
                XPathDocument myXPathDoc = new XPathDocument(PathXmlfile);

                XslCompiledTransform myXslTrans = new XslCompiledTransform();
                // Load the XSLT style sheet.
                myXslTrans.Load(pathoLayout);

                // Create an XmlTextWriter, which wr instances of the XmlWriter class.
                using (XmlTextWriter myWriter = new XmlTextWriter(PathOutHtml, System.Text.Encoding.UTF8))
                {
                    // Transform the file and write the output to the html file.
                    myXslTrans.Transform(myXPathDoc, null, myWriter);
                }

                //Log Evento				
                if (idCampo > 0)
                    ClsGDPR_Log.InsertLogEvento(enumEventoLog.VistaFileXSL_FatturaElettronica, idCategoria, idCampo, enumEventoLogNote.DettaglioDocumento);

                return true;
            }
            catch (Exception ex)
            {
                Error = Error + " Errore nella stampa del file. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Shorthand that always uses the version-based sheet.
        /// </summary>
        public static String GetPathXslt(string pathFileXml)
        {
            return GetPathXslt(pathFileXml, false);
        }
        /// <summary>
        /// Builds PathApplicazione\XSL\&lt;sheet&gt;; newLayout swaps the version-based sheet for
        /// the single layout sheet. When no version sheet is found the name is empty and the result
        /// is just the XSL folder.
        /// </summary>
        public static String GetPathXslt(string pathFileXml, bool newLayout)
        {
            String nomeFileXSL = Cls_FE_GestioneNotifiche.GetNomeFileXSL(pathFileXml);
            if (newLayout)
            {
                nomeFileXSL = Cls_FE_GestioneNotifiche.GetNomeFileXSLLayoutDoc(pathFileXml);
            }
            return System.IO.Path.Combine(ClsFramework.PathApplicazione, System.IO.Path.Combine("XSL", nomeFileXSL));
        }

        #region private method
        /// <summary>
        /// Applies every PEC notification first, then every SDI one. Each handler logs its own
        /// outcome and reports nothing back, so this returns true unless an exception escapes, such
        /// as a null list in a foreach.
        /// </summary>
        private static bool AggiornaNotifica(DatiNotifiche objNotifiche, bool bMantieniFile, string pathLog, ref string msgErrore)
        {
            try
            {
                foreach (DatiNotificaPec notPec in objNotifiche.notifichePec)
                    AggiornaNotificaPec(notPec, bMantieniFile, pathLog);
                foreach (DatiNotificheSdi notSDI in objNotifiche.notificheSdi)
                    AggiornaNotificaSdi(notSDI, bMantieniFile, pathLog);

                return true;
            }
            catch (Exception exc)
            {
                msgErrore = "Errore nella procedura di aggiornamento notifiche" + System.Environment.NewLine + exc.ToString();
                return false;
            }
        }
        /// <summary>
        /// Matches one SDI notification to a consolle record by invoice file name. It goes on only
        /// if the record is found exactly once, belongs to the current company, is not in a final
        /// state and has not seen this notification before; then it stores the mail and archives
        /// the notification with any state change. Every path, early returns included, ends in the
        /// finally, which appends the heading and strMessaggioRisultato to the log.
        /// </summary>
        private static void AggiornaNotificaSdi(DatiNotificheSdi nSDI, bool bMantieniFile, string pathLog)
        {
            string strMessaggioRisultato = string.Empty;
            string testo = "\r\n-----------------------------------------------\r\n" +
                "Notifica SDI\r\nTipo notifica: " + nSDI.tipo.ToString() + "\r\nFattura di riferimento: " + System.IO.Path.GetFileNameWithoutExtension(nSDI.nomeFileFattura)
                + "\r\nId SDI: " + nSDI.idSdi
                + "\r\nPath file EML: " + nSDI.pathFileEml
                + "\r\nPath file XML: " + nSDI.pathFileXml;
            try
            {
                // By default the name loses its last extension, but a name with exactly one dot is
                // used whole. So "Fatt_01.xml" is looked up as "Fatt_01.xml", while
                // "Fatt_01.xml.p7m" becomes "Fatt_01.xml".
                string nomeFileFattura = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nSDI.nomeFileFattura);
                if (!String.IsNullOrEmpty(nSDI.nomeFileFattura))
                {
                    if (nSDI.nomeFileFattura.Count(x => x == '.') == 1) //capita che il nome del file non sia preciso, con vari puntini e composto inteso con pec e quindi viene tagliato male.
                        nomeFileFattura = nSDI.nomeFileFattura;
                }
                // The lookup is limited to the current company code.
                ClsFE_Consolle_Collection collFE_Cons = ClsFE_Consolle.GetByNomeFile(nomeFileFattura, ClsFramework.CodiceDitta);
                if (collFE_Cons == null || collFE_Cons.Count == 0)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Nel sistema non è stata trovata nessuna fattura con nome = " + nomeFileFattura;
                    return;
                }
                // Duplicates are not resolved; the notification is skipped and only logged.
                if (collFE_Cons.Count > 1)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Nel sistema è stata trovata più di una fattura con nome = " + nomeFileFattura;
                    return;
                }
                ClsFE_Consolle fe_consolle = collFE_Cons[0];

                if (ClsFramework.CodiceDitta.Trim().ToUpper() != fe_consolle.CodiceDitta.Trim().ToUpper())
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è legata ad una fattura di un'altra ditta BusinessFile";
                    return;
                }

                int idFattura = (int)fe_consolle.ID_Record;
                // ACC, ADT, RIF and SCA are final states. No notification changes them, and none
                // is archived for such a record.
                if (fe_consolle.StatoCodice == "ACC" || fe_consolle.StatoCodice == "ADT" || fe_consolle.StatoCodice == "RIF" || fe_consolle.StatoCodice == "SCA")
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è legata alla fattura con id record console: " + idFattura.ToString() + " che si trova già in uno stato finale";
                    return;
                }

                int _tipo = Convert.ToInt32(nSDI.tipo);
                //verifico se via Id di invio non mi arrivano notifiche che ho già archiviato sul BF;
                ClsFE_Consolle_Notifiche_Collection colNotif = ClsFE_Consolle_Notifiche.GetNotificheSDI_ByIdRecordTipoU_IdNotifica(idFattura, _tipo, nSDI.uniqueMessageId_EmailNotifica);
                if (colNotif != null && colNotif.Count > 0)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato SDI della fattura con id record console: " + idFattura.ToString();
                    return;
                }

                string fattura = "";
                // A missing XML file leaves FileXml empty instead of failing.
                if (ClsGestoreFiles.EsistenzaFile(nSDI.pathFileXml, false))
                {
                    fattura = ClsGestoreFiles.GetContentFromFile(nSDI.pathFileXml);
                }
                string strErroreDaNotifica = string.Empty;
                // Non-empty error lines are joined, one per line, for the notification row.
                if ((nSDI.errori != null))
                {
                    foreach (string err in nSDI.errori)
                    {
                        if (!String.IsNullOrEmpty(err))
                            strErroreDaNotifica += err + System.Environment.NewLine;
                    }
                }
                bool bAggConsolle = false;
                // An unsupported type stops here, before anything is stored. A known type that
                // does not move the state still goes on, with bAggConsolle false.
                if (!bAggiornaConsolle(nSDI, ref strMessaggioRisultato, fe_consolle, ref bAggConsolle))
                    return;

                int idCategoria = 0;
                int idDocumento = 0;
                string msg = "";
                // The whole .eml is stored here, whereas the manual import stores the file it was
                // given.
                if (!InsertFileNotifica(nSDI.pathFileEml, ref idCategoria, ref idDocumento, bMantieniFile, ref msg))
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + msg;
                    return;
                }

                // On failure ArchivioNotifica has already set the log message.
                if (!ArchivioNotifica(nSDI, ref strMessaggioRisultato, fe_consolle, idFattura, _tipo, fattura, strErroreDaNotifica, bAggConsolle, idCategoria, idDocumento, ref msg))
                    return;
                strMessaggioRisultato = System.Environment.NewLine + "La procedura di aggiornamento da notifica SDI è andata a buon fine.";
                if (bAggConsolle)
                    strMessaggioRisultato = strMessaggioRisultato + System.Environment.NewLine + "AGGIORNATO CORRETTAMENTE lo stato SDI della fattura con id record console: " + idFattura.ToString();
                else
                    strMessaggioRisultato = strMessaggioRisultato + System.Environment.NewLine + "Tuttavia la procedura non ha aggiornato lo stato SDI della fattura con id record console: " + idFattura.ToString() + " perché già si trova in uno stato successivo rispetto a quello della notifica; stato SDI fattura=" + fe_consolle.StatoSDI;
                return;
            }
            catch (Exception exc)
            {
                strMessaggioRisultato = exc.ToString();
                return;
            }
            finally
            {
                string readText = testo + strMessaggioRisultato + System.Environment.NewLine;
                ClsGestoreFiles.FileAppendAllText(pathLog, readText, false);

            }
        }
        /// <summary>
        /// Applies the state transition for the notification type to fe_consolle in memory and sets
        /// bAggConsolle to true when it changes something. It never sets the flag back to false, so
        /// callers start with false. Each type moves only from the listed states: CONSEGNA_PA moves
        /// INV or MAN to CON and records the delivery date, but on a record already in ADT it does
        /// nothing and still returns true. Only a type that is not listed returns false, with msg
        /// set.
        /// </summary>
        private static bool bAggiornaConsolle(DatiNotificheSdi nSDI, ref string msg, ClsFE_Consolle fe_consolle, ref bool bAggConsolle)
        {
            switch (nSDI.tipo)
            {
                // A rejection by the system is applied only right after sending, when the state is
                // INV.
                case DatiNotificheSdi.TipoNotifica.SCARTO_SDI:
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "SCA";
                        fe_consolle.StatoCodice = "SCA";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.CONSEGNA_PA: //CON
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "CON";
                        fe_consolle.StatoCodice = "CON";
                        fe_consolle.DataPresaInCaricoPA = nSDI.dataConsegna;
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA: // MAN
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "MAN";
                        fe_consolle.StatoCodice = "MAN";
                        bAggConsolle = true;
                    }
                    break;
                // Both PA outcome types write StatoPA and the code, leaving StatoSDI as it was.
                case DatiNotificheSdi.TipoNotifica.ESITO_PA_ACCETTATA: // Aggiorno stato committente (se è stata consegnata o meno)
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN") //aggiungo il test sullo stato sdi per tenere conto dei giri strani  (sulle notifiche esito committente  che è una mia integrazione sulle notifiche adottate dal sito, devo tenere con to dei vari casin in ricezione e invio della notifica (perchè la notifioca di decorrenza potrebbe arrivare dopo faccio e cambiare lo stato.)
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "ACC";
                        fe_consolle.StatoCodice = "ACC";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.ESITO_PA_RIFIUTATA: // Aggiorno stato committente (NON è stata accettata)
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "RIF";
                        fe_consolle.StatoCodice = "RIF";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI: // Aggiorno stato decorrenza termini
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "ADT";
                        fe_consolle.StatoCodice = "ADT";
                        bAggConsolle = true;
                    }
                    break;
                // Moves INV or MAN to AMC, the state the code's own note calls acceptance with
                // reservation.
                case DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA: // Aggiorno stato accettazione con riserva
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "AMC";//accettazione con riserva
                        fe_consolle.StatoCodice = "AMC";
                        bAggConsolle = true;
                    }
                    break;
                default:
                    msg = System.Environment.NewLine + "La notifica contiene un codice tipo notifica: " + nSDI.tipo.ToString() + " che non è gestito dalla procedura";
                    return false;
            }
            return true;
        }
        /// <summary>
        /// Builds the notification row of kind "S" from the parsed data and the stored document
        /// ids, then inserts it. The consolle record and bAggConsolle go to the same Insert call;
        /// nothing else in this file saves the state change made by bAggiornaConsolle. On failure
        /// both msg and error carry the reason.
        /// </summary>
        private static bool ArchivioNotifica(DatiNotificheSdi nSDI, ref string msg, ClsFE_Consolle fe_consolle, int idFattura, int iSDI,
            string strXml, string erroriDaNotifica, bool bAggConsolle, int idCat, int idDoc, ref string error)
        {
            //---------------------- archivio la notifica in tabella 
            ClsFE_Consolle_Notifiche fe_consolleNotifiche = new ClsFE_Consolle_Notifiche()
            {
                ID_Record = idFattura,
                Tipo = "S",
                DataArrivoMail = nSDI.dataArrivoMail,
                FileXml = strXml,
                TipoSDI = (short)iSDI,
                Errori = erroriDaNotifica,
                Descrizione = nSDI.descrizione,
                U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica,
                CodiceCategoria = idCat,
                ChiaveRecordCategoria = idDoc,
                NomeFileOriginale = nSDI.nomeFileAllegato,
            };
            if (!fe_consolleNotifiche.Insert(fe_consolle, bAggConsolle, ref error))
            {
                msg = System.Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + error;
                return false;
            }
            return true;
        }
        /// <summary>
        /// PEC counterpart of AggiornaNotificaSdi. The record is found by the id of the sent
        /// invoice mail, which SetStatoInviatoSDI stored, and the same company, final-state and
        /// duplicate checks apply, but no consolle state is changed. The finally always appends the
        /// result to the log.
        /// </summary>
        private static void AggiornaNotificaPec(DatiNotificaPec nPec, bool bMantieniFile, string pathLog)
        {
            string strMessaggioRisultato = string.Empty;
            string testo = "\r\n-----------------------------------------------\r\n" +
                "Notifica PEC\r\nUID fattura di riferimento: " + nPec.uniqueMessageId_EmailFattura
                + "\r\nPath file EML: " + nPec.pathFileEml
                + "\r\nPath file XML: " + nPec.pathFileXml;
            try
            {
                ClsFE_Consolle_Collection collFE_Cons = ClsFE_Consolle.GetByU_MsgIdPec(nPec.uniqueMessageId_EmailFattura, ClsFramework.CodiceDitta);
                if (collFE_Cons == null || collFE_Cons.Count == 0)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Nel sistema non è stata trovata nessuna fattura con id messaggio  = " + nPec.uniqueMessageId_EmailFattura;
                    return;
                }
                if (collFE_Cons.Count > 1)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Nel sistema è stata trovata più di una fattura con id messaggio = " + nPec.uniqueMessageId_EmailFattura;
                    return;
                }
                ClsFE_Consolle fe_consolle = collFE_Cons[0];
                if (ClsFramework.CodiceDitta.Trim().ToUpper() != fe_consolle.CodiceDitta.Trim().ToUpper())
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è legata ad una fattura di un'altra ditta BusinessFile";
                    return;
                }

                int idFattura = (int)fe_consolle.ID_Record;
                if (fe_consolle.StatoCodice == "ACC" || fe_consolle.StatoCodice == "ADT" || fe_consolle.StatoCodice == "RIF" || fe_consolle.StatoCodice == "SCA")
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è legata alla fattura con id record console: " + idFattura.ToString() + " che si trova già in uno stato finale";
                    return;
                }

                // The PEC type number is used for the duplicate lookup and stored as TipoPec.
                int _tipo = Convert.ToInt16(nPec.tipo);
                //verifico se via Id di invio non mi arrivano notifiche che ho già archiviato sul BF;
                ClsFE_Consolle_Notifiche_Collection colNotif = ClsFE_Consolle_Notifiche.GetnotifichePAByIdRecordTipoU_IdNotifica(idFattura, _tipo, nPec.uniqueMessageId_EmailNotifica);
                if (colNotif != null && colNotif.Count > 0)
                {
                    strMessaggioRisultato = System.Environment.NewLine + "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato PEC della fattura con id record console: " + idFattura.ToString();
                    return;
                }
                string fattura = "";
                if (ClsGestoreFiles.EsistenzaFile(nPec.pathFileXml, false))
                {
                    fattura = ClsGestoreFiles.GetContentFromFile(nPec.pathFileXml);
                }
                int idCategoria = 0;
                int idDocumento = 0;
                string msg = "";
                if (!InsertFileNotifica(nPec.pathFileEml, ref idCategoria, ref idDocumento, bMantieniFile, ref msg))
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + msg;
                    return;
                }

                //---------------------- archivio la notifica in tabella 
                ClsFE_Consolle_Notifiche fe_consolleNotifiche = new ClsFE_Consolle_Notifiche()
                {
                    ID_Record = idFattura,
                    Tipo = "P",
                    DataArrivoMail = nPec.dataArrivoMail,
                    FileXml = fattura,
                    TipoPec = (short)_tipo,
                    Errori = "",
                    Oggetto = nPec.oggetto,
                    U_IdNotifica = nPec.uniqueMessageId_EmailNotifica,
                    CodiceCategoria = idCategoria,
                    ChiaveRecordCategoria = idDocumento,
                };
                // With a null consolle and false, only the notification row is written.
                if (!fe_consolleNotifiche.Insert(null, false, ref msg))
                {
                    strMessaggioRisultato = System.Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + msg;
                    return;
                }

                strMessaggioRisultato = System.Environment.NewLine + "La notifica ha AGGIORNATO CORRETTAMENTE lo stato PEC della fattura con id record console: " + idFattura.ToString();
                return;
            }
            catch (Exception exc)
            {
                strMessaggioRisultato = exc.ToString();
                return;
            }
            finally
            {
                string readText = testo + strMessaggioRisultato + System.Environment.NewLine;
                ClsGestoreFiles.FileAppendAllText(pathLog, readText, false);

            }
        }
        /// <summary>
        /// Saves the file at pathFile as a new document in the notifications category and returns
        /// the category id and the new document id. A category id of 0 means none is configured:
        /// both ids are 0 and false is returned. Save errors are collected from ClsException's
        /// message list and appended to strErrori.
        /// </summary>
        private static bool InsertFileNotifica(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {
                idCategoria = ClsParametri.getIdCategoriaNotifiche();
                if (idCategoria == 0)
                {
                    idDocumento = 0;
                    strErrori = "Categorie notifiche non associata.";
                    return false;
                }
                // Id 0 asks for a new, empty document of the category.
                ClsDocumento d = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                d.LoadStreamFromfile(pathFile, false);
                d.PathCompletoFile = pathFile;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                d.SetNomeFile(nomeFile);
                d.MantieniFileOriginale = bMantieniFile;
                // Find returns null if the category has no "Modo_Formazione_BF" field; the
                // assignment then throws and the catch returns false.
                d.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF")).Valore = "b";
                // The message mode is switched and the list cleared so that errors raised by
                // SalvaDocumento are collected in the list. The previous mode is restored on both
                // return paths below.
                enumMessaggeType messaggiPrecedenti = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = enumMessaggeType.JavaScript;
                ClsException.AzzeraListaMessaggiErrore();
                if (d.SalvaDocumento() == false)
                {
                    List<ClsErrore> errori = ClsException.GetListaMessaggiErrore();
                    if (errori != null)
                    {
                        foreach (ClsErrore err in errori)
                        {
                            strErrori += err.Descrizione + System.Environment.NewLine;
                        }
                    }
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = messaggiPrecedenti;
                    return false;
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = messaggiPrecedenti;
                // The document id exists only after a successful save.
                idDocumento = (int)d.IdDocumento;
                return true;
            }
            catch(Exception exc)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + exc.Message;
                return false;
            }
        }

        /// <summary>
        /// True for a non-null code of exactly six characters: "ABC123" gives true, a
        /// seven-character code gives false. LetturaNotifiche uses it to leave PEC messages
        /// unmarked.
        /// </summary>
        public static bool IsCodUffPa(string coddest)
        {
            if (!String.IsNullOrEmpty(coddest) && coddest.Length == 6)
                return true;
            return false;
        }
        #endregion
    }
}
