/*
 * Handles the ribbon button for a mail being read. On click, the selected mail goes into a field,
 * a borderless wait dialog is shown modally, and a BackgroundWorker runs bw_Elabora. That worker
 * gathers the sender, receivers, headers and body, and has SalvaEmailAllegati save the mail under
 * LOG_EMAIL, either as a PDF plus attachments or as a .msg depending on BFAddIn.ArchiviaEmail. It
 * then serializes an OutlookIntegrazione record to XML and starts elrozo.exe with that XML path,
 * waiting for it to exit. bw_ElaboraCompleted closes the dialog, and the fields pathEmail,
 * oMailItemInterna, msgForm and sbLog carry state between these steps.
 */
using System;
using System.CodeDom;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using IntegrazioneBusinessFile.Properties;
using Microsoft.Office.Interop.Outlook;
using Microsoft.Office.Tools.Ribbon;
using UtilityOutlook;
using MSOutlook = Microsoft.Office.Interop.Outlook;

namespace IntegrazioneBusinessFile
{
    public partial class MenuBF
    {

        /// <summary>
        /// Load handler wired up in InitializeComponent; it does no work.
        /// </summary>
        private void MenuBF_Load(object sender, RibbonUIEventArgs e)
        {
        
        }

        /// <summary>
        /// Returns false if any step throws. In PDF mode it returns the PDF conversion result, and
        /// in archive mode it returns true once the .msg is saved. pathEmailPdf receives the saved
        /// file's path, which is a .msg path in archive mode despite its name.
        /// </summary>
        private bool SalvaEmailAllegati(MailItem mailItem, string strMsgID, ref string pathEmailPdf, ref string err)
        {
            try {
                // Stored in the pathEmail field because bw_Elabora later passes it on as
                // PathCartellaTmp.
                pathEmail = Path.Combine(BFAddIn.PathDllIntegrazione, "LOG_EMAIL");
                if (!Directory.Exists(pathEmail))
                    Directory.CreateDirectory(pathEmail);

                string pathEmailMSG = Path.Combine(pathEmail, strMsgID);
                // Deleting and recreating the per-message folder means a repeated run for the same
                // strMsgID starts from an empty folder.
                if (Directory.Exists(pathEmailMSG))
                    Directory.Delete(pathEmailMSG, true);

                Directory.CreateDirectory(pathEmailMSG);
                string pathHTML;
                bool retCreaPDF = true;
                if (!BFAddIn.ArchiviaEmail)
                {
                    string pathAllegati = pathEmailMSG;

                    //salvo gli allegati
                    foreach(MSOutlook.Attachment att in mailItem.Attachments)
                    {
                        // GetFileName drops any directory part of the attachment name, and the
                        // check below skips a file whose resolved folder is not pathAllegati
                        // itself. For example, a name of ".." resolves to the parent folder, so it
                        // is skipped.
                        string path = System.IO.Path.GetFullPath(System.IO.Path.Combine(pathAllegati, System.IO.Path.GetFileName(att.FileName)));
                        if (!string.Equals(System.IO.Path.GetDirectoryName(path), System.IO.Path.GetFullPath(pathAllegati), StringComparison.OrdinalIgnoreCase))
                            continue;
                        att.SaveAsFile(path);    
                    }

                    pathEmailPdf = System.IO.Path.Combine(pathEmailMSG, strMsgID + ".pdf");
                    pathHTML = System.IO.Path.Combine(pathEmailMSG, strMsgID + ".html");
                    ((Microsoft.Office.Interop.Outlook._MailItem)mailItem).SaveAs(pathHTML, MSOutlook.OlSaveAsType.olHTML);
                    retCreaPDF = ClsUtility.GeneraPdFromHtml(pathHTML, pathEmailPdf, ref err);
                    try
                    {
                        // The intermediate HTML is removed whatever the conversion result, and a
                        // failed delete is ignored so it cannot change the return value.
                        System.IO.File.Delete(pathHTML);
                    }
                    catch {}
                }
                else
                {
                    string nomeFileMsg = strMsgID;

                    // Each character that is invalid in a file name or path is removed from the
                    // name. For example, "a:b" becomes "ab". The foreach walks the original string
                    // even though nomeFileMsg is reassigned inside the loop.
                    string sInvalidChars = new string(Path.GetInvalidFileNameChars()) + new string(Path.GetInvalidPathChars());
                    foreach (char invalChar in nomeFileMsg)
                        if (sInvalidChars.Contains(invalChar))
                            nomeFileMsg = nomeFileMsg.Replace(invalChar.ToString(), "");

                    pathEmailPdf = System.IO.Path.Combine(pathEmailMSG, nomeFileMsg + ".msg");
                    ((Microsoft.Office.Interop.Outlook._MailItem)mailItem).SaveAs(pathEmailPdf, System.Reflection.Missing.Value);
                }
                return retCreaPDF;

            }
            catch
            {
                return false;
            }

        }

    
        /// <summary>
        /// Reads the file line by line and rebuilds it with Environment.NewLine endings. It
        /// rewrites only the first "&lt;hr" on a line, for the reason in the comment below, and the
        /// match is case-insensitive because the line is lowered.
        /// </summary>
        private static string GetHtmlString(string PathFile)
        {
            StringBuilder lines = new StringBuilder();
            StreamReader sr = new StreamReader(PathFile);
            string line;
            while ((line = sr.ReadLine()) != null)
            {
                //leggo l'HTML problema con <hr... se c'è non viene formattato nel PDF

                if (line.ToLower().Contains(@"<hr"))
                {
                    int pos1 = line.ToLower().IndexOf(@"<hr");
                    int pos2 = line.ToLower().IndexOf(@">", pos1);
                    string s = "";
                    if (pos1 > 0)
                        s = line.Substring(0, pos1 - 1);
                    if(pos2 != line.Length)
                        s += line.Substring(pos2);
                    line = s;
                }
                lines.Append( line + Environment.NewLine);
            }
            sr.Close();
            return lines.ToString();
        }


        /// <summary>
        /// The mail is copied into a field before the worker starts, so the worker uses this
        /// snapshot rather than reading BFAddIn again. RunWorkerAsync must come before ShowDialog,
        /// because ShowDialog blocks this thread until bw_ElaboraCompleted closes the form.
        /// </summary>
        private void btnBusFile_Click(object sender, RibbonControlEventArgs e)
        {
            oMailItemInterna = BFAddIn.ObjMailItem;
            SetDialogMessage();
            BackgroundWorker bw = new BackgroundWorker();

            bw.DoWork += new DoWorkEventHandler(bw_Elabora);
            bw.RunWorkerCompleted += new RunWorkerCompletedEventHandler(bw_ElaboraCompleted);

            try
            {
                bw.RunWorkerAsync();
                msgForm.ShowDialog();
                
            }
            catch (System.Exception ex)
            {
                MessageBox.Show(ex.ToString(), "Business File Outlook add -in");
            }
        }

        /// <summary>
        /// Runs on the BackgroundWorker thread. Each early exit calls bw_ElaboraCompleted directly
        /// before showing its MessageBox, so the TopMost wait dialog is already closing when the
        /// message appears. The RunWorkerCompleted event calls it again once this method returns.
        /// </summary>
        private void bw_Elabora(object sender, DoWorkEventArgs e)
        {
            // Caption and Enabled are restored in the finally block, which covers every path that
            // enters the try.
            Cursor.Current = Cursors.WaitCursor;
            btnBusFile.Label = constCaptionElaborazione;
            btnBusFile.Enabled = false;
            if(string.IsNullOrEmpty(BFAddIn.PathDllIntegrazione))
            {
                bw_ElaboraCompleted(this, new RunWorkerCompletedEventArgs(null, null, false));
                MessageBox.Show("PathDllIntegrazione non trovato!", "Business File Outlook add -in");
                return;
            }


            // A local copy of the field, cleared in the finally block.
            MailItem oMail = oMailItemInterna;
            try
            {
                string strMsgID = "";
                if (oMail== null)
                {
                    bw_ElaboraCompleted(this, new RunWorkerCompletedEventArgs(null, null, false));
                    MessageBox.Show("Messaggio di Posta elettronica non selezionato!", "Business File Outlook add -in");
                    return;
                    
                }
                //Recupero il mittente
                string sEmailSender = BFAddIn.GetSenderSMTPAddress(oMail);
                if (string.IsNullOrEmpty(sEmailSender))
                {
                    sEmailSender = oMail.SenderEmailAddress;
                }
                if (string.IsNullOrEmpty(sEmailSender))
                {
                    sEmailSender = "";
                }
                // Recupero destinatarii
                List<string> lstReceivers = BFAddIn.GetSMTPAddressForRecipients(oMail);
                if (lstReceivers == null || lstReceivers.Count == 0)
                {
                    if (!string.IsNullOrEmpty(oMail.ReceivedByName))
                    {
                        lstReceivers = new List<string>();
                        lstReceivers.Add(oMail.ReceivedByName);
                    }

                }
                if (lstReceivers == null || lstReceivers.Count == 0)
                {
                    if (!string.IsNullOrEmpty(oMail.To))
                    {
                        lstReceivers = new List<string>();
                        lstReceivers.Add(oMail.To);
                    }

                }


                string receiver = "";
                if (lstReceivers != null && lstReceivers.Count > 0)
                    receiver = lstReceivers[0];
                // The ID is built as receiver-sender-time, using the first receiver only. "hhmmtt"
                // is a 12-hour clock with an AM/PM designator, so 14:05 gives "0205PM" where that
                // designator is "PM". The replacements below remove apostrophes, slashes, commas
                // and spaces, so "Sales, Team" becomes "SalesTeam".
                strMsgID = receiver + "-" + sEmailSender + "-" + (oMail.CreationTime.ToString("yyyyMMddhhmmtt"));
                strMsgID = strMsgID.Replace("'", "");
                strMsgID = strMsgID.Replace("/", "");
                strMsgID = strMsgID.Replace(",", "");
                strMsgID = strMsgID.Replace(" ", "").Trim();
                

                string pathMessage = "";

                string body = oMail.Body;
              
                
                var errmessage = "";

                // The return here skips the explicit close, and the dialog is closed by
                // RunWorkerCompleted once this method ends.
                if (!SalvaEmailAllegati(oMail, strMsgID, ref pathMessage, ref errmessage))
                {
                    MessageBox.Show(String.Format("Non è statpo possibile generare il file pdf dall'email. Err: '{0}'", errmessage), "Business File Outlook add -in");
                    return;
                }

                string pathExeGestione = Path.Combine(BFAddIn.PathDllIntegrazione, "elrozo.exe");
                if (!System.IO.File.Exists(pathExeGestione))
                {
                    bw_ElaboraCompleted(this, new RunWorkerCompletedEventArgs(null, null, false));
                    MessageBox.Show(String.Format("Business File non risulta completamente installato. File mancante: '{0}'", pathExeGestione), "Business File Outlook add -in");
                    return;

                }

                // A missing or empty subject is sent as "-", and apostrophes are stripped from any
                // other subject.
                string subject = "-";
                if (!String.IsNullOrEmpty(oMail.Subject))
                {
                    subject = oMail.Subject.Replace("'", "").Replace("''", "");
                }

                OutlookIntegrazione iMail = new OutlookIntegrazione();

                /* Id email */
                iMail.MsgID = String.Format(strMsgID);
                /* Data Creazione */
                iMail.DataCreazione = DateTime.Now.ToString();
                /* Path della mail */
                iMail.PathFile = pathMessage;
                /* Path della cartella temporanea */
                iMail.PathCartellaTmp = pathEmail;
                /* Sender email */
                iMail.Sender = sEmailSender; 
                /* Lista dei destinantari */
                sbLog.Append(String.Format("\"{0}\"", lstReceivers));
                sbLog.Append(" ");
                iMail.Receives = lstReceivers.ToArray();
                // Recupero altri dati dalla mail
                iMail.MailCreationTime = (oMail.CreationTime.ToString("dd MM yyyy HH:mm:ss")); 
                iMail.MailSenderReceived = BFAddIn.ObjMailItemSenderReceived;
                iMail.X_Riferimento_Message_ID = ""; 

                // Recupero property della mail
                PropertyAccessor oMailProperties = oMail.PropertyAccessor;
                // MAPI property 0x007D001E holds the transport message headers as one string. It
                // is taken as empty when the property is null, so the header searches below simply
                // find nothing.
                string headers = (string)oMailProperties.GetProperty("http://schemas.microsoft.com/mapi/proptag/0x007D001E");
                if (headers == null)
                    headers = "";
                int iFoundPosition = -1;
                string headerslower = headers.ToLower();
                // Recupero l'X-Riferimento-Message-ID (Se presente gestione Posta certificata)
                if (headerslower.Contains("X-Riferimento-Message-ID".ToLower()))
                {
                  
                    // Positions are found in the lowered copy and then applied to the original
                    // string. The value is the text between the first "<" after the header name
                    // and the next ">", with the brackets removed. If no "<" follows, IndexOf
                    // returns -1 and the next call throws into the outer catch.
                    iFoundPosition = headerslower.IndexOf("X-Riferimento-Message-ID:".ToLower());

                    int startPosition = headers.IndexOf("<", iFoundPosition);
                    int endPosition = headers.IndexOf(">", startPosition);
                    string idsmtp = headers.Substring(startPosition, endPosition - startPosition + 1);
                    iMail.X_Riferimento_Message_ID =  idsmtp.Replace("<", "").Replace(">", "");
                    
                }

                // Recupro l'X-Ricetta per ricevuta Zimbra 
                iMail.X_Ricevuta = "";
                if (headerslower.Contains("X-Ricevuta".ToLower()))
                {
                    // HeaderLookup is used here instead of a bracket search, so the header's whole
                    // value is kept.
                    iMail.X_Ricevuta = HeaderLookup(headers, "X-Ricevuta");
                }


                //Recupero il MessageId
                iMail.MailEntryID = oMail.EntryID;

                if (headerslower.Contains("message-id".ToLower()))
                {
                    // The Message-ID line is preferred at the start of the headers or right after
                    // a newline. A plain search for "message-id:" would also match inside
                    // "X-Riferimento-Message-ID:", and it is used only when neither form is found.
                    iFoundPosition = headerslower.StartsWith("message-id:") ? 0 : headerslower.IndexOf("\nmessage-id:");
                    if (iFoundPosition < 0)
                        iFoundPosition = headerslower.IndexOf("message-id:".ToLower());
                    int startPosition = headers.IndexOf("<", iFoundPosition);
                    int endPosition = headers.IndexOf(">", startPosition);
                    string idsmtp = headers.Substring(startPosition, endPosition - startPosition + 1);

                    iMail.MailEntryID = idsmtp.Replace("<", "").Replace(">", "");
                }

                /* Memorizzo subject della mail */
                iMail.Oggetto = subject;
                /* Memorizzo body della mail */
                iMail.MailBody = oMail.Body.Replace("'", "").Replace("''", "").Replace("”", "").Replace("“", "").Replace("\"", "").Replace("<", "").Replace(">", "");
                /* Creo l'XML */
                string xmlMsg = BFAddIn.PathDllIntegrazione + @"\LOG_EMAIL\" + strMsgID + ".xml";
                // The XML sits directly in LOG_EMAIL beside the per-message folder, and an
                // existing file is replaced.
                if (File.Exists(xmlMsg))
                    File.Delete(xmlMsg);

                XmlSerializer serializer = new XmlSerializer(typeof(OutlookIntegrazione));
               
                using (StreamWriter writer = new StreamWriter(xmlMsg, false, Encoding.UTF8))
                {
                    using (XmlTextWriter x = new XmlTextWriter(writer))
                    {
                        serializer.Serialize(x, iMail);
                    }
                }
                sbLog.Clear();


                // Richiama la Gestione (Fullclient ....)
                Process proc = new Process();
                ProcessStartInfo procInfo = new ProcessStartInfo();
                procInfo.FileName = pathExeGestione;
                procInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(pathExeGestione);
                // The XML path is quoted so a path with spaces reaches elrozo.exe as one argument.
                procInfo.Arguments = String.Format("\"{0}\"", xmlMsg);
                proc.StartInfo = procInfo;
                // The dialog is closed as soon as the process starts. WaitForExit then holds this
                // worker thread, so the button stays disabled until elrozo.exe exits.
                if(proc.Start())
                    bw_ElaboraCompleted(this, new RunWorkerCompletedEventArgs(null, null, false));

                proc.WaitForExit();
                if (proc != null)
                    proc.Close();
        
                return;

                
            }
            catch (System.Exception ex)
            {
                bw_ElaboraCompleted(this, new RunWorkerCompletedEventArgs(null, null, false));
                MessageBox.Show(ex.ToString(), "Business File Outlook add -in");
                return;
            }
            finally
            {
                oMail = null;
                btnBusFile.Label = constCaptionIndicizza;
                btnBusFile.Enabled = true;
                Cursor.Current = Cursors.Default;
             
            }
        }

        /// <summary>
        /// Matches every header with HeaderRegex, line by line, and groups the values by the
        /// header_key capture. A value is returned only when the name matches exactly once, with
        /// the key comparison case-sensitive; a missing or repeated header gives "".
        /// </summary>
        public static string HeaderLookup(string headerString, string name)
        {
            var headerMatches = Regex.Matches(headerString, HeaderRegex, RegexOptions.Multiline).Cast<Match>();
            var headerLookup = headerMatches.ToLookup(h => h.Groups["header_key"].Value, h => h.Groups["header_value"].Value);
            if (headerLookup.Contains(name))
            {
                string[] values = headerLookup[name].ToArray();
                if (values.Length == 1)
                {
                    return values[0];
                }
            }

            return "";
        }


        /// <summary>
        /// May run more than once per click: directly from the worker and again through
        /// RunWorkerCompleted. When called off the UI thread it posts Close through BeginInvoke
        /// instead of closing the form directly.
        /// </summary>
        private void bw_ElaboraCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
           Form form = msgForm;
           if (form != null)
           {
               if (form.InvokeRequired)
                   form.BeginInvoke(new MethodInvoker(form.Close));
               else
                   form.Close();
           }
    
        }


        /// <summary>
        /// Builds a new form on each click: 300 by 100, borderless, TopMost and centred on screen,
        /// with one centred label showing constDialogMessage. It is not shown here;
        /// btnBusFile_Click shows it modally.
        /// </summary>
        private void SetDialogMessage()
        {
            this.msgForm = new Form();
            this.msgForm.Width = 300;
            this.msgForm.Height = 100;
            this.msgForm.TopMost = true;
            this.msgForm.FormBorderStyle = FormBorderStyle.None;

            System.Windows.Forms.Label oLabel = new System.Windows.Forms.Label();
            oLabel.Text = constDialogMessage;
            oLabel.Width = 280;
            oLabel.Left = 10;
            oLabel.Top = 40;
            oLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.msgForm.Controls.Add(oLabel);



            this.msgForm.MaximizeBox = false;
            this.msgForm.MinimizeBox = false;
            this.msgForm.ShowIcon = false;
            this.msgForm.StartPosition = FormStartPosition.CenterScreen;
        }
    }
}
