// The add-in as Outlook loads it (what Visual Studio names ThisAddIn): its settings, the mail selected
// in Outlook's window, and that mail's addresses.
using System.Collections.Generic;
using IntegrazioneBusinessFile.Properties;
using Microsoft.Office.Interop.Outlook;

namespace IntegrazioneBusinessFile
{
    public partial class BFAddIn
    {
        private const string PR_SMTP_ADDRESS = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E";

        public static string PathDllIntegrazione;
        public static bool ArchiviaEmail;
        public static MailItem ObjMailItem;
        public static string ObjMailItemSenderReceived;

        private Explorer explorer;

        /// <summary>Outlook starts the add-in.</summary>
        public void Startup(Application application)
        {
            PathDllIntegrazione = Settings.Default.PathDllIntegrazione;
            ArchiviaEmail = Settings.Default.ArchiviaEmail;
            explorer = application.ActiveExplorer();
            explorer.SelectionChange += Explorer_SelectionChange;
        }

        /// <summary>The ribbons the add-in adds to Outlook.</summary>
        public MenuBF[] CreateRibbonObjects()
        {
            return new[] { new MenuBF() };
        }

        private void Explorer_SelectionChange()
        {
            ObjMailItem = null;
            ObjMailItemSenderReceived = "";
            if (explorer.Selection.Count > 0 && explorer.Selection[1] is MailItem mail)
            {
                ObjMailItem = mail;
                // A mail that reached a mailbox was received ("R"); the others were sent ("S").
                ObjMailItemSenderReceived = string.IsNullOrEmpty(mail.ReceivedByName) ? "S" : "R";
            }
        }

        public static string GetSenderSMTPAddress(MailItem mail)
        {
            return mail.SenderEmailType == "SMTP" ? mail.SenderEmailAddress : null;
        }

        public static List<string> GetSMTPAddressForRecipients(MailItem mail)
        {
            List<string> addresses = new List<string>();
            foreach (Recipient recip in mail.Recipients)
                addresses.Add((string)recip.PropertyAccessor.GetProperty(PR_SMTP_ADDRESS));
            return addresses;
        }
    }
}
