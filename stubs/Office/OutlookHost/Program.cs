// Plays Outlook's part for the 043 add-in (Outlook can't be had here): starts the add-in, shows its
// ribbon, opens a mail saved as an .eml file, selects it and presses the add-in's button. The add-in
// then writes LOG_EMAIL\<id>.xml in the Business File folder and starts elrozo.exe from there.
// Usage: mono OutlookHost.exe mail.eml [Business File folder, else the add-in's setting]
using System;
using System.IO;
using IntegrazioneBusinessFile;
using Microsoft.Office.Interop.Outlook;
using Microsoft.Office.Tools.Ribbon;

namespace OutlookHost
{
    internal static class Program
    {
        [STAThread]
        private static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("Usage: OutlookHost.exe mail.eml [Business File folder]");
                return 2;
            }

            Application outlook = new Application();
            BFAddIn addIn = new BFAddIn();
            addIn.Startup(outlook);
            if (args.Length > 1)
                BFAddIn.PathDllIntegrazione = Path.GetFullPath(args[1]);

            MailItem mail = (MailItem)outlook.Session.OpenSharedItem(Path.GetFullPath(args[0]));
            outlook.ActiveExplorer().AddToSelection(mail);

            foreach (MenuBF ribbon in addIn.CreateRibbonObjects())
            {
                ribbon.PerformLoad();
                foreach (RibbonButton button in ribbon.Buttons)
                {
                    Console.WriteLine("Outlook (stand-in): pressing \"" + button.Label + "\" on \"" + mail.Subject + "\"");
                    button.PerformClick();
                    // Outlook keeps running while the add-in's work (which waits for elrozo.exe) ends: the button is enabled again.
                    while (!button.Enabled) System.Threading.Thread.Sleep(100);
                }
            }
            return 0;
        }
    }
}
