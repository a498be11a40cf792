// Stand-in for the component's Email and EmailBundle classes: a MIME message held by MimeKit.
// Attachments are the parts with a file name (not the S/MIME signature), attached messages the
// message/rfc822 parts, as the component counts them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using MimeKit;

namespace Chilkat
{
    public class Email : ComponentBase
    {
        internal MimeMessage Msg;

        public Email()
        {
            Msg = new MimeMessage();
        }

        internal Email(MimeMessage msg)
        {
            Msg = msg;
        }

        private List<MimePart> Attachments
        {
            get
            {
                return Msg.BodyParts.OfType<MimePart>()
                    .Where(p => (p.IsAttachment || p.FileName != null) && !p.ContentType.MimeType.ToLowerInvariant().Contains("pkcs7-signature"))
                    .ToList();
            }
        }

        private List<MessagePart> AttachedMessages
        {
            get { return Msg.BodyParts.OfType<MessagePart>().ToList(); }
        }

        public string Subject
        {
            get { return Msg.Subject ?? ""; }
            set { Msg.Subject = value; }
        }

        public string Body
        {
            get { return Msg.TextBody ?? Msg.HtmlBody ?? ""; }
            set
            {
                TextPart text = new TextPart("plain") { Text = value ?? "" };
                Multipart mixed = Msg.Body as Multipart;
                if (mixed == null)
                {
                    Msg.Body = text;
                    return;
                }
                TextPart old = mixed.OfType<TextPart>().FirstOrDefault(t => !t.IsAttachment);
                if (old != null)
                    mixed[mixed.IndexOf(old)] = text;
                else
                    mixed.Insert(0, text);
            }
        }

        public string From
        {
            get { return Msg.From.ToString(); }
            set
            {
                Msg.From.Clear();
                // MimeKit's MailboxAddress.Parse throws ParseException on text it cannot read as
                // an address, and this setter does not go through Run, so the exception reaches
                // the caller; Chilkat does not throw here and reports failures through
                // LastErrorText instead.
                Msg.From.Add(MailboxAddress.Parse(value));
            }
        }

        public string FromAddress
        {
            get { return Msg.From.Mailboxes.Select(m => m.Address).FirstOrDefault() ?? ""; }
        }

        public string Sender
        {
            get { return Msg.Sender != null ? Msg.Sender.Address : FromAddress; }
        }

        public int NumTo
        {
            get { return Msg.To.Mailboxes.Count(); }
        }

        public string GetTo(int index)
        {
            return Run("GetTo", () => Msg.To.Mailboxes.ElementAt(index).ToString(), null);
        }

        public DateTime EmailDate
        {
            get { return Msg.Date.UtcDateTime; }
        }

        public DateTime LocalDate
        {
            get { return Msg.Date.LocalDateTime; }
        }

        public int NumAttachments
        {
            get { return Attachments.Count; }
        }

        public int NumAttachedMessages
        {
            get { return AttachedMessages.Count; }
        }

        public string GetHeaderField(string fieldName)
        {
            return Msg.Headers[fieldName] ?? "";
        }

        public string GetHeaderFieldName(int index)
        {
            return Run("GetHeaderFieldName", () => Msg.Headers[index].Field, null);
        }

        /// <summary>Sets the header field, replacing one of the same name.</summary>
        public void AddHeaderField(string fieldName, string fieldValue)
        {
            Msg.Headers.Replace(fieldName, fieldValue);
        }

        public void RemoveHeaderField(string fieldName)
        {
            Msg.Headers.RemoveAll(fieldName);
        }

        public bool AddTo(string friendlyName, string emailAddress)
        {
            return Run("AddTo", () => Msg.To.Add(new MailboxAddress(friendlyName, emailAddress)));
        }

        public bool AddCC(string friendlyName, string emailAddress)
        {
            return Run("AddCC", () => Msg.Cc.Add(new MailboxAddress(friendlyName, emailAddress)));
        }

        /// <summary>Attaches the file (read now) and returns its content type.</summary>
        public string AddFileAttachment(string fileName)
        {
            return Run("AddFileAttachment", () =>
            {
                MimePart part = new MimePart(MimeTypes.GetMimeType(fileName))
                {
                    Content = new MimeContent(new MemoryStream(File.ReadAllBytes(fileName))),
                    ContentDisposition = new ContentDisposition(ContentDisposition.Attachment),
                    ContentTransferEncoding = ContentEncoding.Base64,
                    FileName = Path.GetFileName(fileName)
                };
                Multipart mixed = Msg.Body as Multipart;
                if (mixed == null || mixed.ContentType.MediaSubtype.ToLowerInvariant() != "mixed")
                {
                    mixed = new Multipart("mixed");
                    if (Msg.Body != null)
                        mixed.Add(Msg.Body);
                    Msg.Body = mixed;
                }
                mixed.Add(part);
                return part.ContentType.MimeType;
            }, null);
        }

        public string GetAttachmentFilename(int index)
        {
            return Run("GetAttachmentFilename", () => Attachments[index].FileName, null);
        }

        public bool SetAttachmentFilename(int index, string filename)
        {
            return Run("SetAttachmentFilename", () => { Attachments[index].FileName = filename; });
        }

        /// <summary>Writes the attachment, decoded, into directory under its own file name.</summary>
        public bool SaveAttachedFile(int index, string directory)
        {
            return Run("SaveAttachedFile", () =>
            {
                MimePart part = Attachments[index];
                Directory.CreateDirectory(directory);
                using (FileStream stream = File.Create(Path.Combine(directory, Path.GetFileName(part.FileName))))
                    part.Content.DecodeTo(stream);
            });
        }

        public Email GetAttachedMessage(int index)
        {
            return Run("GetAttachedMessage", () => new Email(AttachedMessages[index].Message), null);
        }

        public string GetAttachedMessageFilename(int index)
        {
            return Run("GetAttachedMessageFilename", () =>
            {
                MessagePart part = AttachedMessages[index];
                return (part.ContentDisposition != null ? part.ContentDisposition.FileName : null) ?? part.ContentType.Name;
            }, null);
        }

        public bool LoadEml(string mimePath)
        {
            return Run("LoadEml", () => { Msg = MimeMessage.Load(mimePath); });
        }

        public bool SaveEml(string filename)
        {
            return Run("SaveEml", () => Msg.WriteTo(filename));
        }

        public string GetMime()
        {
            return Run("GetMime", () =>
            {
                using (MemoryStream stream = new MemoryStream())
                {
                    Msg.WriteTo(stream);
                    return Encoding.UTF8.GetString(stream.ToArray());
                }
            }, null);
        }
    }

    /// <summary>The emails an Imap FetchBundle downloaded.</summary>
    public class EmailBundle : ComponentBase
    {
        internal readonly List<Email> Emails = new List<Email>();

        public int MessageCount
        {
            get { return Emails.Count; }
        }

        public Email GetEmail(int index)
        {
            return Run("GetEmail", () => Emails[index], null);
        }
    }
}
