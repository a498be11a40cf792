// The members of MenuBF that its two files use and neither declares (the designer's fields, the
// captions and the state of the elaboration).
using System.Text;
using System.Windows.Forms;
using Microsoft.Office.Interop.Outlook;

namespace IntegrazioneBusinessFile
{
    public partial class MenuBF
    {
        internal Microsoft.Office.Tools.Ribbon.RibbonTab tabBusFile;
        internal Microsoft.Office.Tools.Ribbon.RibbonGroup BusinessFile;
        internal Microsoft.Office.Tools.Ribbon.RibbonButton btnBusFile;

        private const string constCaptionIndicizza = "Indicizza in Business File";
        private const string constCaptionElaborazione = "Elaborazione in corso...";
        private const string constDialogMessage = "Elaborazione dell'e-mail in corso, attendere...";

        // One header line "Nome: valore" (with its folded continuation lines) of the mail's headers.
        private const string HeaderRegex = @"^(?<header_key>[-A-Za-z0-9]+)(?<seperator>:[ \t]*)(?<header_value>([^\r\n]|\r\n[ \t]+)*)(?<terminator>\r\n)";

        private string pathEmail;
        private Form msgForm;
        private StringBuilder sbLog = new StringBuilder();
        private MailItem oMailItemInterna;
    }
}
