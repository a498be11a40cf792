// Stand-in for the component's Imap, MessageSet and Mailboxes classes, handed to MailKit's
// ImapClient. Searches take the IMAP search criteria as written; fetched emails carry their
// UID in the header "ckx-imap-uid", as the component's do. Server certificates are not checked,
// as by the component's default.
using System;
using System.Collections.Generic;
using System.Linq;
using MailKit;
using MailKit.Net.Imap;
using MailKit.Security;

namespace Chilkat
{
    public class Imap : ComponentBase
    {
        private ImapClient _client;
        private IMailFolder _selected;

        public bool Ssl { get; set; }
        public bool StartTls { get; set; }
        public int Port { get; set; } = 143;
        /// <summary>Fetches never set \Seen here (they use BODY.PEEK), whatever its value.</summary>
        public bool PeekMode { get; set; }

        public string SeparatorChar
        {
            get
            {
                if (_client == null || !_client.IsAuthenticated || _client.PersonalNamespaces.Count == 0)
                    return "";
                return _client.PersonalNamespaces[0].DirectorySeparator.ToString();
            }
        }

        public bool Connect(string domainName)
        {
            return Run("Connect", () =>
            {
                _client = new ImapClient();
                _client.ServerCertificateValidationCallback = (s, c, h, e) => true;
                SecureSocketOptions options = Ssl ? SecureSocketOptions.SslOnConnect
                    : StartTls ? SecureSocketOptions.StartTls : SecureSocketOptions.None;
                _client.Connect(domainName, Port, options);
            });
        }

        public bool Login(string login, string password)
        {
            return Run("Login", () => _client.Authenticate(login, password));
        }

        public bool SelectMailbox(string mailbox)
        {
            return Run("SelectMailbox", () =>
            {
                IMailFolder folder = _client.GetFolder(mailbox);
                folder.Open(FolderAccess.ReadWrite);
                _selected = folder;
            });
        }

        public bool CreateMailbox(string mailbox)
        {
            return Run("CreateMailbox", () =>
            {
                FolderNamespace personal = _client.PersonalNamespaces[0];
                int pos = mailbox.LastIndexOf(personal.DirectorySeparator);
                IMailFolder parent = pos < 0 ? _client.GetFolder(personal) : _client.GetFolder(mailbox.Substring(0, pos));
                parent.Create(mailbox.Substring(pos + 1), true);
            });
        }

        /// <summary>The messages of the selected mailbox that meet the criteria, by UID.</summary>
        public MessageSet Search(string criteria, bool bUid)
        {
            // bUid is ignored here: the set is always filled with UIDs and marked HasUids. The
            // component returns sequence numbers when bUid is false.
            return Run("Search", () =>
            {
                MessageSet set = new MessageSet() { HasUids = true };
                foreach (UniqueId uid in ((ImapFolder)_selected).Search(criteria).UniqueIds)
                    set.Ids.Add(uid.Id);
                return set;
            }, null);
        }

        public EmailBundle FetchBundle(MessageSet messageSet)
        {
            return Run("FetchBundle", () =>
            {
                EmailBundle bundle = new EmailBundle();
                foreach (uint id in messageSet.Ids)
                {
                    Email email = new Email(messageSet.HasUids ? _selected.GetMessage(new UniqueId(id)) : _selected.GetMessage((int)id - 1));
                    if (messageSet.HasUids)
                        email.Msg.Headers.Replace("ckx-imap-uid", id.ToString());
                    bundle.Emails.Add(email);
                }
                return bundle;
            }, null);
        }

        public bool MoveMessages(MessageSet messageSet, string destFolder)
        {
            return Run("MoveMessages", () =>
            {
                IMailFolder dest = _client.GetFolder(destFolder);
                if (messageSet.HasUids)
                    _selected.MoveTo(messageSet.Ids.Select(id => new UniqueId(id)).ToList(), dest);
                else
                    _selected.MoveTo(messageSet.Ids.Select(id => (int)id - 1).ToList(), dest);
            });
        }

        /// <summary>The server's capabilities, as a CAPABILITY response.</summary>
        public string Capability()
        {
            // These names come from MailKit's capability flags, not from the server's own reply.
            // Tokens such as AUTH=PLAIN are absent, and LITERAL+ comes out as LITERALPLUS. The
            // component returns the raw CAPABILITY response.
            return Run("Capability", () => "* CAPABILITY " + string.Join(" ", _client.Capabilities.ToString().Split(',').Select(c => c.Trim().ToUpperInvariant())), "");
        }

        public bool HasCapability(string name, string capabilityResponse)
        {
            return (capabilityResponse ?? "").Split(' ').Any(c => string.Equals(c, name, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>The STORAGE quota of the root (of the INBOX when none), in units of 1024 octets, as JSON.</summary>
        public string GetQuota(string quotaRoot)
        {
            return Run("GetQuota", () =>
            {
                IMailFolder folder = string.IsNullOrEmpty(quotaRoot) ? _client.Inbox : _client.GetFolder(quotaRoot);
                FolderQuota quota = folder.GetQuota();
                return "{\"QUOTA\":{\"root\":\"" + (quota.QuotaRoot != null ? quota.QuotaRoot.FullName : "") + "\",\"used\":" + (quota.CurrentStorageSize ?? 0) + ",\"max\":" + (quota.StorageLimit ?? 0) + "}}";
            }, null);
        }

        public Mailboxes ListMailboxes(string reference, string wildcardedMailbox)
        {
            // Both arguments are ignored, so every folder of the first personal namespace is
            // listed. The component sends reference and wildcardedMailbox to the server in its
            // LIST command.
            return Run("ListMailboxes", () =>
            {
                Mailboxes result = new Mailboxes();
                foreach (IMailFolder folder in _client.GetFolders(_client.PersonalNamespaces[0], false))
                    result.Names.Add(folder.FullName);
                return result;
            }, null);
        }

        public bool Disconnect()
        {
            return Run("Disconnect", () =>
            {
                if (_client != null && _client.IsConnected)
                    _client.Disconnect(true);
            });
        }

        public override void Dispose()
        {
            if (_client != null)
                _client.Dispose();
        }
    }

    /// <summary>A set of message UIDs (or sequence numbers when HasUids is false).</summary>
    public class MessageSet : ComponentBase
    {
        internal readonly List<uint> Ids = new List<uint>();

        public bool HasUids { get; set; } = true;

        public int Count
        {
            get { return Ids.Count; }
        }

        /// <summary>Adds the ids of a compact list such as "5,7:9".</summary>
        public bool FromCompactString(string str)
        {
            return Run("FromCompactString", () =>
            {
                foreach (string item in str.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    string[] range = item.Trim().Split(':');
                    uint first = uint.Parse(range[0]);
                    uint last = range.Length > 1 ? uint.Parse(range[1]) : first;
                    for (uint id = first; id <= last; id++)
                        Ids.Add(id);
                }
            });
        }
    }

    /// <summary>The mailbox names ListMailboxes found.</summary>
    public class Mailboxes : ComponentBase
    {
        internal readonly List<string> Names = new List<string>();

        public int Count
        {
            get { return Names.Count; }
        }

        public string GetName(int index)
        {
            return Run("GetName", () => Names[index], null);
        }
    }
}
