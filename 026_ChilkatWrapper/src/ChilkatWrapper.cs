/*
 * Wraps several classes of the Chilkat library (Email, Mailboxes, MailMan, Crypt2, Ftp2, SFtp,
 * SFtpDir, SFtpFile, ZipEntry) without naming any Chilkat type at compile time: each wrapper gets
 * a class reference from DynaInvoke for an assembly path and a class name, then forwards every
 * property and method by its name as a string. All wrappers share the base-class fields
 * _classDinamicInvoc and _pathAssemblyChilkat, and every member checks the reference first,
 * returning a neutral value ("", null, 0, -1, false or a default DateTime) when it is missing.
 * Objects returned by one call, such as an attached message, a directory listing or a directory
 * entry, are wrapped by replacing the ClassObject of a fresh wrapper's reference. Generated
 * resource and settings classes close the file.
 */
using System;
using System.Reflection;
using System.Configuration;

namespace ChilkatWrapper
{
    /// <summary>
    /// Forwards to a Chilkat Email object. The fallbacks differ by member when the class reference
    /// is null: most string properties give "", several string methods give null, counts give 0,
    /// dates give a default DateTime and the boolean methods give false, so a false or empty result
    /// cannot tell a missing reference from a library result.
    /// </summary>
    public class EmailWrapper : ChilkatBaseWrapper
    {
        /// <summary>
        /// The path is kept so that GetAttachedMessage can build child wrappers from the same
        /// assembly. The reference is looked up under the class name "Email".
        /// </summary>
        public EmailWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Email");


        }//END EmailWrapper


        /// <summary>
        /// Used to wrap an Email object that already exists, as GetAttachedMessage does, so that
        /// the object gets the same member set as a wrapper built from a path alone.
        /// </summary>
        public EmailWrapper(object obj, String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Email");
            // This must follow GetClassReference: it points the reference at obj, so every later
            // call acts on that object. If GetClassReference returned null, this assignment throws
            // NullReferenceException.
            _classDinamicInvoc.ClassObject = obj;


         }//END EmailWrapper


        /// visualizza l ID univoco della PEC
        public string GetHeaderFieldXUniqueId
        {
            // Reads the X-Unique-Id header through the library's GetHeaderField and strips angle
            // brackets, unlike the raw GetHeaderField method further down.
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object[] param = new object[1] {
                    "X-Unique-Id"};

                    // The header name is the only argument. The result is cast to string, so a
                    // non-string result would throw InvalidCastException.
                    object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetHeaderField", param);
                    string s = (string)result;
                    // Replace removes every "<" and ">" in the value, not only the ones that wrap
                    // it: "<A1B2C3>" becomes "A1B2C3". A null value from the library reaches
                    // Replace and throws NullReferenceException.
                    s = s.Replace("<", "");
                    s = s.Replace(">", "");
                    return s;
                }
                else
                {
                    // Returns "" here, while GetHeaderField returns null for the same missing
                    // reference.
                    return "";
                }
            }
    }//END GetHeaderFieldXUniqueId



        /// <summary>
        /// Same bracket stripping as GetHeaderFieldXUniqueId, applied to the Message-ID header:
        /// "&lt;X9Y8&gt;" gives "X9Y8".
        /// </summary>
        public string GetHeaderFieldMessageID
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object[] param = new object[1] {
                    "Message-ID"};

                    object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetHeaderField", param);
                    string s = (string)result;
                    s = s.Replace("<", "");
                    s = s.Replace(">", "");
                    return s;
                }
                else
                {
                    return "";
                }
            }
        }//END GetHeaderFieldMessageID

        /// <summary>
        /// Returns the recipient at the given index. NumTo gives the count to loop against, and the
        /// index is boxed into the argument array as an Int32.
        /// </summary>
        public string GetTo(Int32 index)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] {
                    index};

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetTo", param);

                return (string)result;
            }
            else
            {
                // Returns null, not "", when the reference is missing, so callers that concatenate
                // or compare must allow for null.
                return null;
            }
        }//END GetTo

        /// <summary>
        /// Read-only, while From below can also be set.
        /// </summary>
        public string Sender
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Sender");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
        }//END Sender

        /// <summary>
        /// The getter and the setter both go through the library property named "From". The setter
        /// does nothing at all when the reference is missing.
        /// </summary>
        public string From
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "From");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
            set
            {
                if (_classDinamicInvoc != null)
                {
                    // The value goes to the library as given, with no check here for empty or null
                    // input.
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "From", value);
                }
            }
        }//END From

        /// <summary>
        /// The unboxing cast needs a boxed Int32. A null result throws NullReferenceException, and
        /// any other boxed numeric type throws InvalidCastException.
        /// </summary>
        public Int32 NumTo
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "NumTo");
                    return (Int32)result;
                }
                else
                {
                    return 0;
                }
            }
        }//END getnumto

        /// <summary>
        /// Like From, the getter returns "" and the setter does nothing when the reference is
        /// missing.
        /// </summary>
        public string Subject
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Subject");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Subject", value);
                }
            }
        }//END Subject

        /// <summary>
        /// Body text is read and written through the library property "Body", with the same
        /// fallbacks as Subject.
        /// </summary>
        public string Body
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Body");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Body", value);
                }
            }
        }//END Body

        /// <summary>
        /// Read-only, and a separate library property from From.
        /// </summary>
        public string FromAddress
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "FromAddress");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
        }//END FromAddress

        /// <summary>
        /// The name sent to the library is "GetImapUid", not the wrapper's name. The string alone
        /// decides which member is read, so renaming the wrapper property changes nothing on the
        /// library side.
        /// </summary>
        public string imapUID
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "GetImapUid");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
        }//END getImapUID

        /// <summary>
        /// Read-only pass-through of the library's Uidl property, with "" when there is no
        /// reference.
        /// </summary>
        public string Uidl
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Uidl");
                    return (string)result;
                }
                else
                {
                    return "";
                }
            }
        }//END Uidl

        /// <summary>
        /// Returns the header value exactly as the library gives it, brackets included, so
        /// "Message-ID" read here keeps the "&lt;" and "&gt;" that GetHeaderFieldMessageID strips.
        /// </summary>
        public string GetHeaderField(String fieldName)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { fieldName };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetHeaderField", param);
                return (string)result;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// With no reference this gives new DateTime(), which equals DateTime.MinValue. That value,
        /// not null, marks the missing case.
        /// </summary>
        public DateTime EmailDate
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "EmailDate");
                    return (DateTime)result;
                }
                else
                {
                    return new DateTime();
                }
            }
        }//END EmailDate


        /// <summary>
        /// Same pattern as EmailDate, reading the library's LocalDate.
        /// </summary>
        public DateTime LocalDate
        {            
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "LocalDate");
                    return (DateTime)result;
                }
                else
                {
                    return new DateTime();
                }
            }
        }//END LocalDate

        /// <summary>
        /// This count is the bound for the index taken by GetAttachmentFilename, SaveAttachedFile
        /// and SetAttachmentFilename.
        /// </summary>
        public Int32 NumAttachments
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "NumAttachments");
                    return (Int32)result;
                }
                else
                {
                    return 0;
                }
            }

        }//END Mail.NumAttachments

        /// <summary>
        /// This count is the bound for GetAttachedMessage and GetAttachedMessageFilename, which
        /// index attached messages separately from file attachments.
        /// </summary>
        public Int32 NumAttachedMessages
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "NumAttachedMessages");
                    return (Int32)result;
                }
                else
                {
                    return 0;
                }
            }

        }//END Mail.NumAttachedMessages

        /// <summary>
        /// The boolean comes straight from the library. The false returned for a missing reference
        /// looks the same as a failed save.
        /// </summary>
        public bool SaveEml(String filename)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { filename };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SaveEml", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SaveEml

        /// <summary>
        /// The two arguments go in the order friendly name, then address. The array order must
        /// match the library's AddTo signature, or the values swap.
        /// </summary>
        public bool AddTo(String friendlyName, String emailAddress) {

            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { friendlyName, emailAddress};

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AddTo", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//end


        /// <summary>
        /// Same argument order as AddTo, sent to the library's AddCC.
        /// </summary>
        public bool AddCC(String friendlyName, String emailAddress)
        {

            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { friendlyName, emailAddress };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AddCC", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END

        /// <summary>
        /// The library's result is stored and then ignored, so a caller gets no sign of success or
        /// failure.
        /// </summary>
        public void AddHeaderField(String fieldName, String fieldValue) {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { fieldName, fieldValue };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AddHeaderField", param);

                
            }
        }//END

        /// <summary>
        /// Returns whatever string the library gives for the added file, or "" with no reference.
        /// </summary>
        public String AddFileAttachment(String fileName)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { fileName };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AddFileAttachment", param);

                return (string)result;
            }
            else
            {
                return "";
            }
        }//END

        /// <summary>
        /// The index is zero-or-more up to NumAttachments minus one, as counted by the library; the
        /// value is passed unchecked.
        /// </summary>
        public String GetAttachmentFilename(int index)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };

                    object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetAttachmentFilename", param);

                    return (string)result;
            }
            else
            {
                return "";
            }
        }//END 

        /// <summary>
        /// The returned object is placed in a new EmailWrapper built with this wrapper's assembly
        /// path, so the child exposes the same members as its parent.
        /// </summary>
        public EmailWrapper GetAttachedMessage(int index)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetAttachedMessage", param);
                // The second constructor swaps the child's ClassObject for result. The result is
                // wrapped as it comes, with no null test here.
                EmailWrapper email = new EmailWrapper(result, _pathAssemblyChilkat);

                return email;
            }
            else
            {
                return null;
            }
        }//END GetAttachedMessage

        /// <summary>
        /// The index comes first and the target directory second in the argument array.
        /// </summary>
        public Boolean SaveAttachedFile(int index, String directory)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { index , directory};

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SaveAttachedFile", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SaveAttachedFile

        /// <summary>
        /// Gives the name of the header at a position, which GetHeaderField can then use to read
        /// its value. Returns null with no reference.
        /// </summary>
        public String GetHeaderFieldName(int index)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetHeaderFieldName", param);

                return (string)result;
            }
            else
            {
                return null;
            }
        }//END GetHeaderFieldName

        /// <summary>
        /// As in AddHeaderField, the library's result is discarded.
        /// </summary>
        public void RemoveHeaderField ( String fieldName) {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { fieldName };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "RemoveHeaderField", param);
            }

        }//END

        /// <summary>
        /// Fills the wrapped Email object from the file at mimePath. Returns false both on a
        /// library failure and when there is no reference.
        /// </summary>
        public Boolean LoadEml(String mimePath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { mimePath };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "LoadEml", param);

                return (bool)result;
            }
            else
            {
                return false;
            }

        }//END LoadEml

        /// <summary>
        /// Indexes attached messages, the same list that NumAttachedMessages counts. Returns null
        /// with no reference.
        /// </summary>
        public String GetAttachedMessageFilename(int index) {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetAttachedMessageFilename", param);

                return (string)result;
            }
            else
            {
                return null;
            }

        }//END GetAttachedMessageFilename
        
        /// <summary>
        /// A null argument array is passed for a library method that takes no parameters, as
        /// CloseSmtpConnection, Disconnect, Connect and InitializeSftp also do.
        /// </summary>
        public String GetMime()
        {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetMime", null);

                return (string)result;
            }
            else
            {
                return null;
            }

        }//END GetMime

        /// <summary>
        /// Renames the attachment at index. The arguments go in the order index, then new name.
        /// </summary>
        public Boolean SetAttachmentFilename( int index, String filename) {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { index, filename };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SetAttachmentFilename", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SetAttachmentFilename



    }//END Class

    /// <summary>
    /// Forwards to a Chilkat Mailboxes object. Count and GetName(index) together let a caller list
    /// the mailbox names.
    /// </summary>
    public class BFMailboxes : ChilkatBaseWrapper {

        /// <summary>
        /// Looks up the class reference under the name "Mailboxes" and keeps the path for later
        /// use.
        /// </summary>
        public BFMailboxes(string pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Mailboxes");

        }//END bfmailboxes


        /// <summary>
        /// Wraps an existing Mailboxes object in the same way as the second EmailWrapper
        /// constructor.
        /// </summary>
        public BFMailboxes(object obj, string pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Mailboxes");
            // This must follow GetClassReference. It redirects later calls to obj and throws if
            // the lookup gave null.
            _classDinamicInvoc.ClassObject = obj;


        }//END bfmailboxes

        /// <summary>
        /// The unboxing to int throws if the library gives null or a non-Int32 value. The 0
        /// returned for a missing reference looks the same as an empty list.
        /// </summary>
        public int Count
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Count");

                    return (int)result;

                }
                else
                {
                    return 0;
                }
            }

        }//END Count

        /// <summary>
        /// The index is passed unchecked. Valid values are below Count.
        /// </summary>
        public string GetName(int index) {

            if (_classDinamicInvoc != null)
            {
                object[] param = new object[] { index };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetName", param);
                return (string)result;


            }
            else
            {
                return null;
            }



        }//End GetName


        }//END Class

    /// <summary>
    /// Forwards to a Chilkat MailMan object for sending mail. The SMTP settings are write-only
    /// properties that have to be set before SendEmail, and CloseSmtpConnection ends the session.
    /// </summary>
    public class MailManWrapper : ChilkatBaseWrapper
    {
        public MailManWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            // Looks up the class reference under the name "MailMan". No constructor here takes an
            // existing object.
            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "MailMan");

        }//END MailManWrapper


        /// <summary>
        /// Chooses the unlock argument from the inherited Version value, sends it to the library's
        /// UnlockComponent and returns its boolean result.
        /// </summary>
        public bool UnlockComponent()
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                // The literal code is used only when Version is non-null and equals
                // ChilkatFix_95082. In every other case, including a null Version, the
                // component-specific key is sent.
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    // Each wrapper sends its own key member: the Email key here, then the Crypt2,
                    // Ftp2 and SFtp keys in their wrappers.
                    param[0] = KeyChilkatDotNet4_old_Email;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        /// <summary>
        /// Marked obsolete with error set to true, so any call to this overload fails to compile
        /// and UnlockComponent() is the only usable path. The message in Italian names that
        /// overload as the replacement.
        /// </summary>
        [System.Obsolete("Metodo deprecato, utilizzare UnlockComponent()", true)]
        public bool UnlockComponent(string code)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { code };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;

            }
            else
            {
                return false;
            }

        }//END UnlockComponent


        /// <summary>
        /// Setter only: values sent to the library cannot be read back through this wrapper. The
        /// setter does nothing when there is no reference.
        /// </summary>
        public string SmtpHost
        {
            set {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "SmtpHost", value);

                }

            }
        }//END SmtpHost

        /// <summary>
        /// Write-only, like SmtpHost.
        /// </summary>
        public string SmtpUsername
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "SmtpUsername", value);

                }
            }
        }//END SmtpUsername

        /// <summary>
        /// Write-only. The value goes to the library as given.
        /// </summary>
        public string SmtpPassword
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "SmtpPassword", value);

                }
            }
        }//END SmtpPassword

        /// <summary>
        /// The int is boxed and sent to the library's SmtpPort property.
        /// </summary>
        public int SmtpPort
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "SmtpPort", value);

                }
            }
        }//END SmtpPort

        /// <summary>
        /// Sent to the library's StartTLS property. This wrapper does not check it against SmtpSsl;
        /// how the two combine is left to the library.
        /// </summary>
        public bool StartTLS
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "StartTLS", value);
                }
            }
        }//END StartTLS

        /// <summary>
        /// Write-only boolean for the library's SmtpSsl property.
        /// </summary>
        public bool SmtpSsl
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "SmtpSsl", value);

                }
            }
        }//END SmtpSsl

        /// <summary>
        /// Write-only boolean for the library's AutoGenMessageId property.
        /// </summary>
        public bool AutoGenMessageId
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "AutoGenMessageId", value);

                }
            }
        }//END AutoGenMessageId

        /// <summary>
        /// Passes the underlying Email object, not the wrapper, because the library method expects
        /// its own type.
        /// </summary>
        public bool SendEmail(EmailWrapper email)
        {
            if (_classDinamicInvoc != null)
            {
                // Reading email._classDinamicInvoc.ClassObject throws NullReferenceException if
                // email is null or its reference is missing, before any library call is made.
                object[] param = new object[1] {email._classDinamicInvoc.ClassObject };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SendEmail", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SendEmail

        /// <summary>
        /// Takes no arguments and returns the library's boolean result, or false with no reference.
        /// </summary>
        public bool CloseSmtpConnection() {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "CloseSmtpConnection", null);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END CloseSmtpConnection
    }//END Class

    /// <summary>
    /// Forwards to a Chilkat Crypt2 object. It offers unlocking and P7M verification only.
    /// </summary>
    public class Crypt2Wrapper : ChilkatBaseWrapper
    {
        public Crypt2Wrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Crypt2");

        }//END Crypt2Wrapper


        /// <summary>
        /// Same key choice as MailManWrapper.UnlockComponent, but sends the Crypt2 key when Version
        /// does not match.
        /// </summary>
        public bool UnlockComponent()
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    param[0] = KeyChilkatDotNet4_old_Crypt2;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        /// <summary>
        /// The signed input path comes first and the output path for the extracted content second.
        /// The boolean result comes straight from the library.
        /// </summary>
        public bool VerifyP7M(String pathFileFirmatoInput, String pathFileEstratto)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { pathFileFirmatoInput,
                                                 pathFileEstratto };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "VerifyP7M", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END VerifyP7M


    }//END Crypt2Wrapper

    /// <summary>
    /// Forwards to a Chilkat Ftp2 object. Connect takes no arguments, so host, credentials, port,
    /// passive mode and timeouts have to be set through the write-only setters before it is called.
    /// </summary>
    public class Ftp2Wrapper : ChilkatBaseWrapper
    {
        public Ftp2Wrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "Ftp2");

        }//END 

        /// <summary>
        /// Same key choice as the other UnlockComponent methods, sending the Ftp2 key when Version
        /// does not match.
        /// </summary>
        public bool UnlockComponent()
        {

            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    param[0] = KeyChilkatDotNet4_old_Ftp2;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        /// <summary>
        /// With no reference this returns 0, which looks the same as a zero-length remote file. Any
        /// result that is not a boxed int makes the cast throw.
        /// </summary>
        public int GetSizeByName(string filename)
        {
            if (_classDinamicInvoc != null)
            {                
                object[] param = new object[1] { filename};
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetSizeByName", param);


                    return (int)result;

           }
            else
            {
                return 0;
            }

        }//End GetSizeByName

        /// <summary>
        /// Local path first, remote path second, in the array order sent to the library's PutFile.
        /// </summary>
        public bool PutFile(String localFilePath, String remoteFilePath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { localFilePath, remoteFilePath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "PutFile", param);

                return (bool)result;
            }
            else
            {
                return false;
            }

        }//END PutFile

        /// <summary>
        /// Returns the library's boolean result, or false with no reference.
        /// </summary>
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
        /// Relies entirely on the properties already set on the wrapped object, since no connection
        /// details are passed here.
        /// </summary>
        public bool Connect()
        {
            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Connect", null);

                return (bool)result;
            }
            else
            {
                return false;
            }

        }//END

        /// <summary>
        /// Passes the remote path unchanged to the library's ChangeRemoteDir.
        /// </summary>
        public bool ChangeRemoteDir(String remoteDirPath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { remoteDirPath };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "ChangeRemoteDir", param);

                return (bool)result;
            }
            else
            {
                return false;
            }

        }//END ChangeRemoteDir

        /// <summary>
        /// Write-only. It takes effect on the next Connect.
        /// </summary>
        public string Hostname
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Hostname", value);
                }
            }
        }//END Hostname

        /// <summary>
        /// Write-only FTP login name.
        /// </summary>
        public string Username
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Username", value);
                }
            }
        }//End Username

        /// <summary>
        /// Write-only. The value is sent to the library as given.
        /// </summary>
        public string Password
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Password", value);
                }
            }
        }//End password

        /// <summary>
        /// The int is boxed and sent to the library's Port property.
        /// </summary>
        public int Port
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Port", value);
                }
            }
        }//End Port

        /// <summary>
        /// Write-only boolean for the library's Passive property.
        /// </summary>
        public bool Passive
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "Passive", value);
                }
            }
        }//End Passive

        /// <summary>
        /// The value is sent unchanged. Its unit and valid range are whatever the library accepts.
        /// </summary>
        public Int32 IdleTimeoutMs
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "IdleTimeoutMs", value);
                }
            }
        }//END 

        /// <summary>
        /// Same pass-through as IdleTimeoutMs, for the library's ConnectTimeoutMs.
        /// </summary>
        public Int32 ConnectTimeoutMs
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "ConnectTimeoutMs", value);
                }
            }
        }//END 



    }//END class 

    /// <summary>
    /// Wraps a directory listing returned by SFtpWrapper.ReadDir. Its entries are reached by index
    /// below NumFilesAndDirs.
    /// </summary>
    public class SFtpDirWrapper : ChilkatBaseWrapper
    {
        /// <summary>
        /// Takes no path: the class reference is looked up with _pathAssemblyChilkat as it stands
        /// when the constructor runs, since this constructor never assigns it.
        /// </summary>
        public SFtpDirWrapper()
        {

            _classDinamicInvoc = DynaInvoke.GetClassReference(_pathAssemblyChilkat, "SFtpDir");

        }//END SFtpDirWrapper


        /// Restituisce il numero di file e cartelle presenti  
        public Int32 NumFilesAndDirs
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "NumFilesAndDirs");
                    return (Int32)result;
                }
                else
                {
                    return 0;
                }
            }
        }//END NumFilesAndDirs


        /// <summary>
        /// Returns null both when the library gives null and when there is no reference. Otherwise
        /// the entry's object goes into a new SFtpFileWrapper.
        /// </summary>
        public SFtpFileWrapper GetFileObject(int index) {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { index };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "GetFileObject", param);
                if (result == null) return null;
                // The new wrapper's reference is used right away, so this assignment throws if its
                // constructor could not get one.
                SFtpFileWrapper file = new SFtpFileWrapper();
                file._classDinamicInvoc.ClassObject = result;

                return file;
            }
            else
            {
                return null;
            }

        }//END GetFileObject

        

    }//END class 

    /// <summary>
    /// Wraps one directory entry returned by SFtpDirWrapper.GetFileObject and exposes read-only
    /// name, type and 32-bit size.
    /// </summary>
    public class SFtpFileWrapper : ChilkatBaseWrapper
    {
        /// <summary>
        /// Like SFtpDirWrapper, looks up its reference with the inherited path and takes no path
        /// argument.
        /// </summary>
        public SFtpFileWrapper()
        {

            _classDinamicInvoc = DynaInvoke.GetClassReference(_pathAssemblyChilkat, "SFtpFile");

        }//END SFtpFileWrapper


        /// <summary>
        /// Returns "" with no reference. Otherwise it gives the library's string cast directly.
        /// </summary>
        public String Filename
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Filename");
                    return (String)result;
                }
                else
                {
                    return "";
                }
            }
        }//END Filename

        /// <summary>
        /// The type string is passed through as the library gives it, with no mapping here.
        /// </summary>
        public String FileType
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "FileType");
                    return (String)result;
                }
                else
                {
                    return "";
                }
            }
        }//END FileType

        /// <summary>
        /// Returns -1 with no reference, so that case stays apart from a real zero-byte file.
        /// </summary>
        public Int32 Size32
        {
            get
            {
                if (_classDinamicInvoc != null)
                {
                    object result = DynaInvoke.InvokeGetProperty(_classDinamicInvoc, "Size32");
                    return (Int32)result;
                }
                else
                {
                    return -1;
                }
            }
        }//END Size32

    }//END class 

    /// <summary>
    /// Forwards to a Chilkat SFtp object. The handle strings returned by OpenDir and OpenFile are
    /// the values that ReadDir, DownloadFile, UploadFile and CloseHandle take.
    /// </summary>
    public class SFtpWrapper : ChilkatBaseWrapper
    {
        public SFtpWrapper(String pathAssemblyChilkat)
        {
            _pathAssemblyChilkat = pathAssemblyChilkat;

            _classDinamicInvoc = DynaInvoke.GetClassReference(pathAssemblyChilkat, "SFtp");

        }//END SFtpWrapper

        /// <summary>
        /// Same key choice as the other wrappers, sending the SFtp key when Version does not match.
        /// </summary>
        public bool UnlockComponent()
        {

            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1];
                if (Version != null && Version == ChilkatFix_95082)
                {
                    param[0] = "YOUR-CHILKAT-UNLOCK-CODE";
                }
                else
                {
                    param[0] = KeyChilkatDotNet4_old_SFtp;
                }
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UnlockComponent", param);
                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UnlockComponent

        /// <summary>
        /// Write-only and passed through unchanged, as in Ftp2Wrapper.
        /// </summary>
        public Int32 IdleTimeoutMs
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "IdleTimeoutMs", value);
                }
            }
        }//END IdleTimeoutMs

        /// <summary>
        /// Write-only and passed through unchanged.
        /// </summary>
        public Int32 ConnectTimeoutMs
        {
            set
            {
                if (_classDinamicInvoc != null)
                {
                    DynaInvoke.InvokeSetProperty(_classDinamicInvoc, "ConnectTimeoutMs", value);
                }
            }
        }//END ConnectTimeoutMs

        /// <summary>
        /// Unlike Ftp2Wrapper.Connect, host and port are passed as arguments, with the port boxed
        /// as an Int32.
        /// </summary>
        public Boolean Connect(String domainName, Int32 port)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { domainName, port };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "Connect", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END Connect

        /// <summary>
        /// Passes the remote file name unchanged and returns the library's boolean result.
        /// </summary>
        public bool RemoveFile(String FileName)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { FileName };

                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "RemoveFile", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END RemoveFile

        /// <summary>
        /// Login first, password second, in the array order sent to the library's AuthenticatePw.
        /// </summary>
        public bool AuthenticatePw(String login, String password)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { login, password };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "AuthenticatePw", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END AuthenticatePw

        /// <summary>
        /// Takes no arguments and returns the library's boolean result, or false with no reference.
        /// </summary>
        public Boolean InitializeSftp() {

            if (_classDinamicInvoc != null)
            {
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "InitializeSftp", null);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END InitializeSftp

        /// Salva il file richiesto nel percorso locale indicato   
        public Boolean DownloadFileByName(String remoteFilePath, String localFilePath)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { remoteFilePath, localFilePath };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "DownloadFileByName", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END DownloadFileByName


        /// <summary>
        /// Takes a handle string such as the one from OpenFile, not a path, together with the local
        /// target file name.
        /// </summary>
        public Boolean DownloadFile(String handle, String toFilename)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { handle, toFilename };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "DownloadFile", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END DownloadFile


        /// <summary>
        /// Returns the directory handle string from the library, or "" with no reference. That
        /// value is what ReadDir and CloseHandle take.
        /// </summary>
        public String OpenDir(String path)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { path };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "OpenDir", param);

                return (string)result;
            }
            else
            {
                return "";
            }
        }//END OpenDir
        
        /// <summary>
        /// Wraps the listing in a new SFtpDirWrapper by replacing its ClassObject. A null library
        /// result gives null instead of an empty wrapper.
        /// </summary>
        public SFtpDirWrapper ReadDir(String handle)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { handle };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "ReadDir", param);
                if (result == null) return null;
                SFtpDirWrapper dir = new SFtpDirWrapper();
                // Throws if the new wrapper's constructor could not get a reference, because
                // ClassObject is set on it directly.
                dir._classDinamicInvoc.ClassObject = result;

                return dir;
            }
            else
            {
                return null;
            }
        }//END ReadDir

        /// <summary>
        /// Closes a handle from OpenDir or OpenFile. Returns false with no reference.
        /// </summary>
        public Boolean CloseHandle(String handle)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[1] { handle };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "CloseHandle", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END CloseHandle

        /// <summary>
        /// mode and recurse are boxed and passed unchanged. Their meaning is defined by the
        /// library's SyncTreeDownload.
        /// </summary>
        public Boolean SyncTreeDownload(String remoteRoot, String localRoot, Int32 mode, Boolean recurse)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[] { remoteRoot, localRoot, mode, recurse };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "SyncTreeDownload", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END SyncTreeDownload
        
        /// <summary>
        /// access and createDisposition go to the library as given. The returned handle string is
        /// used by DownloadFile or UploadFile and then closed with CloseHandle.
        /// </summary>
        public String OpenFile(String remotePath, String access, String createDisposition)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[] { remotePath, access, createDisposition };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "OpenFile", param);

                return (string)result;
            }
            else
            {
                return "";
            }
        }//END OpenFile
        
        /// <summary>
        /// The handle comes first and the local source file second in the argument array.
        /// </summary>
        public bool UploadFile(String handle, String fromFilename)
        {
            if (_classDinamicInvoc != null)
            {
                object[] param = new object[2] { handle, fromFilename };
                object result = DynaInvoke.InvokeMethod(_classDinamicInvoc, "UploadFile", param);

                return (bool)result;
            }
            else
            {
                return false;
            }
        }//END UploadFile

    }//END class

    /// <summary>
    /// Only looks up a "ZipEntry" class reference with the inherited path. No members forward calls
    /// yet.
    /// </summary>
    public class ZipEntryWrapper : ChilkatBaseWrapper
    {
       public ZipEntryWrapper()
        {
            _classDinamicInvoc = DynaInvoke.GetClassReference(_pathAssemblyChilkat, "ZipEntry");
        }//END ZipEntryWrapper
    }//END ZipEntryWrapper
}//END ChilkatWrapper

namespace ChilkatWrapper.Properties
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    // This class was auto-generated by the StronglyTypedResourceBuilder
    // class via a tool like ResGen or Visual Studio.
    // To add or remove a member, edit your .ResX file then rerun ResGen
    // with the /str option, or rebuild your VS project.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources
    {

        /// <summary>
        /// Cached by the ResourceManager property after the first read.
        /// </summary>
        private static global::System.Resources.ResourceManager resourceMan;

        /// <summary>
        /// Stays null until Culture is set.
        /// </summary>
        private static global::System.Globalization.CultureInfo resourceCulture;

        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources()
        {
        }

        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            // Builds the manager on first access and returns the cached instance after that. There
            // is no lock, so two threads reading at the same time may each build one, and the last
            // assignment wins.
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    // The base name must match the embedded resource name in this assembly, or
                    // lookups will not find the strings.
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("ChilkatWrapper.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            // The new culture affects lookups through this class only.
            set
            {
                resourceCulture = value;
            }
        }
    }
}
namespace ChilkatWrapper.Properties
{
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.9.0.0")]
    internal sealed class Settings : global::System.Configuration.ApplicationSettingsBase
    {

        /// <summary>
        /// Built once when the class is initialized. ApplicationSettingsBase.Synchronized wraps it
        /// so that access is synchronized across threads.
        /// </summary>
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public Settings()
        {
        }

        /// <summary>
        /// Always returns the same synchronized instance created above.
        /// </summary>
        public static Settings Default
        {
            get
            {
                return defaultInstance;
            }
        }
    }
}
