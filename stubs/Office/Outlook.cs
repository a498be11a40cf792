// Stands in for Microsoft.Office.Interop.Outlook (Outlook driven through COM, not to be had here):
// the mail-item members the suite and the 043 add-in call. A mail item is kept as a MIME message
// (MimeKit). Outlook's window is not to be had: Display() and Save() write the draft as an .eml file
// into the drafts folder (DraftsFolder, under the temp folder) and Display() says where on the console.
// Session.OpenSharedItem reads an .eml file; SaveAs writes MIME for olMSG (an .eml, not Outlook's
// binary .msg), HTML for olHTML and text for olTXT.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;
using MimeKit;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3, olJournalItem = 4, olNoteItem = 5, olPostItem = 6, olDistributionListItem = 7 }

    public enum OlAttachmentType { olByValue = 1, olByReference = 4, olEmbeddeditem = 5, olOLE = 6 }

    public enum OlSaveAsType { olTXT = 0, olRTF = 1, olTemplate = 2, olMSG = 3, olDoc = 4, olHTML = 5, olVCard = 6, olVCal = 7, olICal = 8, olMSGUnicode = 9, olMHTML = 10 }

    public enum OlMailRecipientType { olOriginator = 0, olTo = 1, olCC = 2, olBCC = 3 }

    /// <summary>Outlook itself: found by CreateObject("Outlook.Application") or its class id.</summary>
    [ComVisible(true)]
    [ProgId("Outlook.Application")]
    [Guid("0006F03A-0000-0000-C000-000000000046")]
    public class Application : _Application
    {
    }

    public class _Application
    {
        private Explorer explorer;

        /// <summary>Where Display() and Save() write drafts.</summary>
        public static string DraftsFolder = Path.Combine(Path.GetTempPath(), "Outlook", "Drafts");

        public NameSpace Session { get { return new NameSpace(); } }

        /// <summary>
        /// The Type argument is ignored here and every call gives a new NameSpace, while Outlook
        /// supports only "MAPI" as the namespace type.
        /// </summary>
        public NameSpace GetNamespace(string Type) { return Session; }

        public object CreateItem(OlItemType ItemType)
        {
            // Outlook creates appointments, contacts, tasks and the other item types too; this
            // stub throws a COMException for anything but a mail item.
            if (ItemType != OlItemType.olMailItem) throw new COMException("Only mail items are available here.");
            return new MailItem();
        }

        public Explorer ActiveExplorer() { return explorer ?? (explorer = new Explorer()); }

        /// <summary>
        /// The body is empty: Outlook closes the application, while nothing happens here.
        /// </summary>
        public void Quit() { }
    }

    public class NameSpace
    {
        /// <summary>Opens a mail saved as a file (MIME, .eml).</summary>
        public object OpenSharedItem(string Path)
        {
            var mail = new MailItem();
            mail.Load(MimeMessage.Load(Path));
            return mail;
        }
    }

    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();

    /// <summary>The main window: the items selected in it.</summary>
    public class Explorer
    {
        public Selection Selection { get; } = new Selection();

        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;

        public void AddToSelection(object Item)
        {
            Selection.Items.Add(Item);
            SelectionChange?.Invoke();
        }

        public void ClearSelection()
        {
            Selection.Items.Clear();
            SelectionChange?.Invoke();
        }
    }

    public class Selection : IEnumerable
    {
        internal readonly List<object> Items = new List<object>();

        public int Count { get { return Items.Count; } }

        public object this[object Index] { get { return Items[Convert.ToInt32(Index) - 1]; } }

        public IEnumerator GetEnumerator() { return Items.ToArray().GetEnumerator(); }
    }

    public class Inspector
    {
        public object CurrentItem { get; internal set; }
    }

    public class MailItem : _MailItem
    {
    }

    public class _MailItem
    {
        private string headers;
        private string messageId;

        public _MailItem()
        {
            Attachments = new Attachments();
            Recipients = new Recipients();
            CreationTime = DateTime.Now;
            PropertyAccessor = new PropertyAccessor(name => name.StartsWith(PropertyAccessor.PR_TRANSPORT_MESSAGE_HEADERS, StringComparison.OrdinalIgnoreCase) ? headers : null);
        }

        public string Subject { get; set; }

        public string Body { get; set; }

        public string HTMLBody { get; set; }

        public string SenderName { get; set; }

        public string SenderEmailAddress { get; set; }

        public string SenderEmailType { get; set; } = "SMTP";

        public string ReceivedByName { get; set; }

        public DateTime CreationTime { get; private set; }

        public DateTime ReceivedTime { get; private set; }

        public DateTime SentOn { get; private set; }

        public bool Sent { get; private set; }

        public bool Saved { get; private set; }

        public string EntryID { get; private set; }

        public Attachments Attachments { get; }

        public Recipients Recipients { get; }

        public PropertyAccessor PropertyAccessor { get; }

        public string To { get { return Recipients.Names(OlMailRecipientType.olTo); } set { Recipients.Set(OlMailRecipientType.olTo, value); } }

        public string CC { get { return Recipients.Names(OlMailRecipientType.olCC); } set { Recipients.Set(OlMailRecipientType.olCC, value); } }

        public string BCC { get { return Recipients.Names(OlMailRecipientType.olBCC); } set { Recipients.Set(OlMailRecipientType.olBCC, value); } }

        internal void Load(MimeMessage m)
        {
            Subject = m.Subject;
            HTMLBody = m.HtmlBody;
            Body = m.TextBody ?? (m.HtmlBody != null ? WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(m.HtmlBody, "<[^>]*>", "")) : "");
            MailboxAddress from = m.From.Mailboxes.FirstOrDefault();
            SenderName = from?.Name;
            SenderEmailAddress = from?.Address;
            foreach (MailboxAddress a in m.To.Mailboxes) Recipients.Add(a, OlMailRecipientType.olTo);
            foreach (MailboxAddress a in m.Cc.Mailboxes) Recipients.Add(a, OlMailRecipientType.olCC);
            foreach (MailboxAddress a in m.Bcc.Mailboxes) Recipients.Add(a, OlMailRecipientType.olBCC);
            MailboxAddress to = m.To.Mailboxes.FirstOrDefault();
            ReceivedByName = string.IsNullOrEmpty(to?.Name) ? to?.Address : to.Name;
            CreationTime = ReceivedTime = SentOn = m.Date == DateTimeOffset.MinValue ? DateTime.Now : m.Date.LocalDateTime;
            Sent = true;
            Saved = true;
            messageId = m.MessageId;
            EntryID = "";
            var sb = new StringBuilder();
            foreach (Header h in m.Headers) sb.Append(h.Field).Append(": ").Append(h.Value).Append("\r\n");
            headers = sb.ToString();
            foreach (MimeEntity e in m.Attachments)
            {
                var ms = new MemoryStream();
                if (e is MimePart part) part.Content.DecodeTo(ms);
                else if (e is MessagePart msg) msg.Message.WriteTo(ms);
                string name = e.ContentDisposition?.FileName ?? e.ContentType.Name ?? "allegato";
                Attachments.Add(new Attachment(name, ms.ToArray(), Attachments.Count + 1));
            }
        }

        internal MimeMessage ToMime()
        {
            var m = new MimeMessage();
            if (!string.IsNullOrEmpty(SenderEmailAddress)) m.From.Add(new MailboxAddress(SenderName ?? "", SenderEmailAddress));
            foreach (Recipient r in Recipients)
            {
                var a = new MailboxAddress(r.Name == r.Address ? "" : r.Name ?? "", r.Address ?? r.Name);
                if (r.Type == (int)OlMailRecipientType.olCC) m.Cc.Add(a);
                else if (r.Type == (int)OlMailRecipientType.olBCC) m.Bcc.Add(a);
                else m.To.Add(a);
            }
            m.Subject = Subject ?? "";
            m.Date = CreationTime;
            if (messageId != null) m.MessageId = messageId;
            var b = new BodyBuilder { TextBody = Body ?? "", HtmlBody = HTMLBody };
            foreach (Attachment a in Attachments) b.Attachments.Add(a.FileName, a.Content);
            m.Body = b.ToMessageBody();
            if (!Sent) m.Headers.Add("X-Unsent", "1");
            return m;
        }

        private string DraftPath()
        {
            if (string.IsNullOrEmpty(EntryID)) EntryID = Guid.NewGuid().ToString("N").ToUpperInvariant();
            Directory.CreateDirectory(_Application.DraftsFolder);
            return Path.Combine(_Application.DraftsFolder, EntryID + ".eml");
        }

        /// <summary>Writes the item into the drafts folder.</summary>
        public void Save()
        {
            ToMime().WriteTo(DraftPath());
            Saved = true;
        }

        /// <summary>Outlook would open the item's window: the draft is written as an .eml file instead.</summary>
        public void Display(object Modal = null)
        {
            string path = DraftPath();
            ToMime().WriteTo(path);
            Console.WriteLine("Outlook (stand-in): the message has been written as a draft to " + path);
        }

        public void SaveAs(string Path, object Type = null)
        {
            OlSaveAsType type = Type == null || Type is System.Reflection.Missing ? OlSaveAsType.olMSG : (OlSaveAsType)Convert.ToInt32(Type);
            switch (type)
            {
                case OlSaveAsType.olHTML:
                    File.WriteAllText(Path, HTMLBody ?? "<html><body><pre>" + WebUtility.HtmlEncode(Body ?? "") + "</pre></body></html>", Encoding.UTF8);
                    break;
                case OlSaveAsType.olTXT:
                    File.WriteAllText(Path, "Da: " + SenderEmailAddress + "\r\nA: " + To + "\r\nOggetto: " + Subject + "\r\n\r\n" + Body, Encoding.UTF8);
                    break;
                default:
                    ToMime().WriteTo(Path);
                    break;
            }
        }
    }

    public class Attachments : IEnumerable
    {
        private readonly List<Attachment> list = new List<Attachment>();

        public int Count { get { return list.Count; } }

        public Attachment this[object Index] { get { return list[Convert.ToInt32(Index) - 1]; } }

        internal void Add(Attachment a) { list.Add(a); }

        /// <summary>Attaches a copy of the file Source (as Outlook does: the item keeps the content).</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            string path = (string)Source;
            var a = new Attachment(System.IO.Path.GetFileName(path), File.ReadAllBytes(path), list.Count + 1);
            if (DisplayName is string name) a.DisplayName = name;
            list.Add(a);
            return a;
        }

        public void Remove(int Index) { list.RemoveAt(Index - 1); }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }
    }

    public class Attachment
    {
        internal readonly byte[] Content;

        internal Attachment(string fileName, byte[] content, int index)
        {
            FileName = fileName;
            DisplayName = fileName;
            Content = content;
            Index = index;
        }

        public string FileName { get; }

        public string DisplayName { get; set; }

        public int Index { get; }

        public int Size { get { return Content.Length; } }

        public void SaveAsFile(string Path) { File.WriteAllBytes(Path, Content); }
    }

    public class Recipients : IEnumerable
    {
        private readonly List<Recipient> list = new List<Recipient>();

        public int Count { get { return list.Count; } }

        public Recipient this[object Index] { get { return list[Convert.ToInt32(Index) - 1]; } }

        public Recipient Add(string Name)
        {
            var r = Parse(Name, OlMailRecipientType.olTo);
            list.Add(r);
            return r;
        }

        public void Remove(int Index) { list.RemoveAt(Index - 1); }

        internal void Add(MailboxAddress a, OlMailRecipientType type)
        {
            list.Add(new Recipient(string.IsNullOrEmpty(a.Name) ? a.Address : a.Name, a.Address, type));
        }

        internal string Names(OlMailRecipientType type)
        {
            return string.Join("; ", list.Where(r => r.Type == (int)type).Select(r => r.Name));
        }

        internal void Set(OlMailRecipientType type, string value)
        {
            list.RemoveAll(r => r.Type == (int)type);
            foreach (string s in (value ?? "").Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries))
                if (s.Trim().Length > 0) list.Add(Parse(s.Trim(), type));
        }

        private static Recipient Parse(string s, OlMailRecipientType type)
        {
            MailboxAddress a;
            return MailboxAddress.TryParse(s, out a) ? new Recipient(string.IsNullOrEmpty(a.Name) ? a.Address : a.Name, a.Address, type) : new Recipient(s, s, type);
        }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }
    }

    public class Recipient
    {
        internal Recipient(string name, string address, OlMailRecipientType type)
        {
            Name = name;
            Address = address;
            Type = (int)type;
            PropertyAccessor = new PropertyAccessor(p => p.StartsWith(PropertyAccessor.PR_SMTP_ADDRESS, StringComparison.OrdinalIgnoreCase) ? Address : null);
        }

        public string Name { get; }

        public string Address { get; }

        public int Type { get; set; }

        public bool Resolved { get { return Address != null && Address.Contains("@"); } }

        public PropertyAccessor PropertyAccessor { get; }

        /// <summary>
        /// Outlook resolves the name against its address books; this stub only reports whether
        /// Address contains an "@", so a bare display name never resolves.
        /// </summary>
        public bool Resolve() { return Resolved; }
    }

    /// <summary>MAPI properties by their schema name; the ones the items here keep.</summary>
    public class PropertyAccessor
    {
        internal const string PR_TRANSPORT_MESSAGE_HEADERS = "http://schemas.microsoft.com/mapi/proptag/0x007D";
        internal const string PR_SMTP_ADDRESS = "http://schemas.microsoft.com/mapi/proptag/0x39FE";

        private readonly Func<string, object> get;

        internal PropertyAccessor(Func<string, object> get) { this.get = get; }

        /// <summary>
        /// Only the transport-headers property of a mail item and the SMTP-address property of a
        /// recipient give a value here; any other schema name throws, even where Outlook would
        /// return the property.
        /// </summary>
        public object GetProperty(string SchemaName)
        {
            object value = get(SchemaName);
            if (value == null) throw new COMException("The property \"" + SchemaName + "\" is unknown or cannot be found.");
            return value;
        }
    }
}
