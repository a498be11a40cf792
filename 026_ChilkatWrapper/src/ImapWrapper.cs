using System;

namespace ChilkatWrapper
{
    /// <summary>
    /// Wraps Imap. The order is UnlockComponent, Ssl/StartTls and Port, Connect, Login, then
    /// SelectMailbox before searching, fetching or moving messages.
    /// </summary>
    public class ImapWrapper : ChilkatBaseWrapper
    {
        public ImapWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Imap");

        }//END ImapWrapper

        public bool UnlockComponent()
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                // Same choice as in MailManWrapper.UnlockComponent, with the Imap key in the
                // second branch.
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    param[0] = KeyChilkatDotNet4_old_Imap;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        public bool Ssl
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Ssl", value);
                }
            }
        }//END Ssl

        public bool StartTls
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "StartTls", value);
                }
            }
        }//END StartTls

        public int Port
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Port", value);
                }
            }
        }//END Port

        /// <summary>
        /// With true, fetched messages keep their \Seen flag unchanged on the server.
        /// </summary>
        public bool PeekMode
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "PeekMode", value);
                }
            }
        }//END PeekMode

        /// <summary>
        /// The hierarchy separator of the server's mailbox names, "" before Login.
        /// </summary>
        public string SeparatorChar
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "SeparatorChar");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
        }//END SeparatorChar

        public bool Connect(String domainName)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { domainName };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Connect", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END Connect

        public bool Login(String login, String password)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { login, password };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Login", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END Login

        public bool SelectMailbox(String mailbox)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { mailbox };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SelectMailbox", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SelectMailbox

        public bool CreateMailbox(String mailbox)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { mailbox };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "CreateMailbox", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END CreateMailbox

        public bool Disconnect()
        {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Disconnect", null);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END Disconnect

        /// <summary>
        /// Searches the selected mailbox with an IMAP search criteria and downloads the messages
        /// found. bUid asks for UIDs instead of sequence numbers. On failure errore holds the
        /// component's error text and bundle stays as it was.
        /// </summary>
        public bool SearchFetchBundle(String criteria, bool bUid, ref EmailBundleWrapper bundle, ref String errore)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { criteria, bUid };
                object messageSet = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Search", param);
                if (messageSet == null)
                {
                    errore = LastErrorText;
                    return false;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "FetchBundle", new object[1] { messageSet });
                if (result == null)
                {
                    errore = LastErrorText;
                    return false;
                }
                bundle = new EmailBundleWrapper(result, _pathAssemblyChilkat);
                return true;
            }
            else
            {
                errore = LastErrorText;
                return false;
            }
        }//END SearchFetchBundle

        /// <summary>
        /// Moves the messages of the set from the selected mailbox into destFolder.
        /// </summary>
        public bool MoveMessages(MessageSetWrapper messageSet, String destFolder)
        {
            if (_classDinamicInvoc != null && messageSet._classDinamicInvoc != null)
            {
                object[] param = new object[2] { messageSet._classDinamicInvoc.ClassObject, destFolder };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "MoveMessages", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END MoveMessages

        /// <summary>
        /// The server's answer to CAPABILITY.
        /// </summary>
        public string Capability()
        {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Capability", null);
                return (string)result;
            }
            else
            {
                return "";
            }
        }//END Capability

        /// <summary>
        /// True when the CAPABILITY answer given names the QUOTA extension, the one GetQuota needs.
        /// </summary>
        public bool HasCapability(String capabilityResponse)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { "QUOTA", capabilityResponse };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "HasCapability", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END HasCapability

        /// <summary>
        /// The quota of quotaRoot as JSON, {"QUOTA":{"used":..,"max":..}} in units of 1024 octets.
        /// </summary>
        public string GetQuota(String quotaRoot)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { quotaRoot };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetQuota", param);
                return (string)result;
            }
            else
            {
                return "";
            }
        }//END GetQuota

        public BFMailboxes ListMailboxes(String reference, String wildcardedMailbox)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { reference, wildcardedMailbox };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "ListMailboxes", param);
                return new BFMailboxes(result, _pathAssemblyChilkat);
            }
            else
            {
                return null;
            }
        }//END ListMailboxes

    }//END class

    /// <summary>
    /// Wraps the EmailBundle that SearchFetchBundle receives. Emails are indexed from 0 to
    /// MessageCount - 1.
    /// </summary>
    public class EmailBundleWrapper : ChilkatBaseWrapper
    {
        public EmailBundleWrapper(object obj, String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "EmailBundle");
            if (_classDinamicInvoc != null)
                _classDinamicInvoc.ClassObject = obj;

        }//END EmailBundleWrapper

        public Int32 MessageCount
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "MessageCount");
                    return (Int32)result;
                }
                else
                {
                    return 0;
                }
            }
        }//END MessageCount

        public EmailWrapper GetEmail(int index)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetEmail", param);
                return new EmailWrapper(result, _pathAssemblyChilkat);
            }
            else
            {
                return null;
            }
        }//END GetEmail

    }//END class

    /// <summary>
    /// Wraps a MessageSet of message UIDs, for MoveMessages.
    /// </summary>
    public class MessageSetWrapper : ChilkatBaseWrapper
    {
        public MessageSetWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "MessageSet");

        }//END MessageSetWrapper

        /// <summary>
        /// Adds the ids of a compact list such as "5,7:9" to the set.
        /// </summary>
        public bool FromCompactString(String compactIds)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { compactIds };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "FromCompactString", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END FromCompactString

    }//END class

    /// <summary>
    /// Wraps Zip. UnlockComponent first; then NewZip, the Append calls and WriteZipAndClose to
    /// write an archive, or OpenZip and Extract/UnzipInto to read one.
    /// </summary>
    public class ZipWrapper : ChilkatBaseWrapper
    {
        public ZipWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Zip");

        }//END ZipWrapper

        public bool UnlockComponent()
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                // Same choice as in MailManWrapper.UnlockComponent, with the Zip key in the
                // second branch.
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    param[0] = KeyChilkatDotNet4_old_Zip;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        public string Comment
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Comment", value);
                }
            }
        }//END Comment

        /// <summary>
        /// Folder put in front of the names of the files appended after it is set.
        /// </summary>
        public string PathPrefix
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "PathPrefix", value);
                }
            }
        }//END PathPrefix

        public string EncryptPassword
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "EncryptPassword", value);
                }
            }
        }//END EncryptPassword

        public bool PasswordProtect
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "PasswordProtect", value);
                }
            }
        }//END PasswordProtect

        public void SetCompressionLevel(int level)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { level };
                DynaInvoke.InvokeMethod(_classDinamicInvoc, "SetCompressionLevel", param);
            }
        }//END SetCompressionLevel

        public bool NewZip(String zipPath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { zipPath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "NewZip", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END NewZip

        public bool OpenZip(String zipPath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { zipPath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "OpenZip", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END OpenZip

        /// <summary>
        /// filePattern is a file or a pattern such as "folder\*"; with recurse the subfolders
        /// are appended too.
        /// </summary>
        public bool AppendFiles(String filePattern, bool recurse)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { filePattern, recurse };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AppendFiles", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END AppendFiles

        public void AppendNewDir(String dirName)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { dirName };
                DynaInvoke.InvokeMethod(_classDinamicInvoc, "AppendNewDir", param);
            }
        }//END AppendNewDir

        public bool WriteZipAndClose()
        {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "WriteZipAndClose", null);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END WriteZipAndClose

        public bool Extract(String dirPath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { dirPath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Extract", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END Extract

        /// <summary>
        /// Like Extract but every file lands directly in dirPath, without its folders.
        /// </summary>
        public bool UnzipInto(String dirPath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { dirPath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnzipInto", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnzipInto

        public void CloseZip()
        {
            if (_classDinamicInvoc != null)
            {
                DynaInvoke.InvokeMethod(_classDinamicInvoc, "CloseZip", null);
            }
        }//END CloseZip

    }//END class
}//END ChilkatWrapper
