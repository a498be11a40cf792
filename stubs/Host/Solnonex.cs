// Stands in for the host ERP's controls and helpers under their second name (SOLNONEX*): the same
// controls as the NTS* ones (subclasses adding only the SOLNONEX-named members some files call).
using System;
using System.Windows.Forms;

namespace SytaVan
{
    /// <summary>
    /// Gives the host's controls, exception and event-argument types a second, SOLNONEX-prefixed
    /// name as thin subclasses, whose SOLNONEXDbField properties read and write the inherited
    /// NTSDbField, and adds SOLNONEX-named form methods that pass each call to their NTS
    /// counterparts.
    /// </summary>
    public class SOLNONEXLabel : NTSLabel
    {
        public enum SOLNONEXBorderStyle { Default, None, Simple, Flat, Inscrivi_stile, OutLine }
        public SOLNONEXBorderStyle SOLNONEXBordeStyle { get; set; }
        public string SOLNONEXDbField { get { return NTSDbField; } set { NTSDbField = value; } }
        public void SOLNONEXSetToolTip() { }
    }
    public class SOLNONEXButton : NTSButton { public void SOLNONEXSetToolTip() { } }
    public class SOLNONEXTextBoxStr : NTSTextBoxStr { }
    public class SOLNONEXTextBoxNum : NTSTextBoxNum { }
    public class SOLNONEXTextBoxData : NTSTextBoxData { }
    public class SOLNONEXMemoBox : NTSMemoBox { public string SOLNONEXDbField { get { return NTSDbField; } set { NTSDbField = value; } } }
    public class SOLNONEXComboBox : NTSComboBox { public string SOLNONEXDbField { get { return NTSDbField; } set { NTSDbField = value; } } }
    public class SOLNONEXCheckBox : NTSCheckBox { }
    public class SOLNONEXPanel : NTSPanel { }
    public class SOLNONEXGroupBox : NTSGroupBox { }
    public class SOLNONEXFlowLayoutPanel : NTSFlowLayoutPanel { }
    public class SOLNONEXSplitter : NTSSplitter { }
    public class SOLNONEXTabControl : NTSTabControl { }
    public class SOLNONEXTabPage : NTSTabPage { }
    public class SOLNONEXWebBrowser : NTSWebBrowser { }
    public class SOLNONEXGrid : NTSGrid { }
    public class SOLNONEXGridView : NTSGridView { }
    public class SOLNONEXGridColumn : NTSGridColumn { }
    public class SOLNONEXBarButtonItem : NTSBarButtonItem { }
    public class SOLNONEXBarMenuItem : NTSBarMenuItem { }
    public class SOLNONEXBarSubItem : NTSBarSubItem { }
    public class SOLNONEXException : NTSException
    {
        public SOLNONEXException() { }
        public SOLNONEXException(string message) : base(message) { }
        public SOLNONEXException(string message, Exception inner) : base(message, inner) { }
    }
    public class SOLNONEXEventArgs : NTSEventArgs
    {
        public SOLNONEXEventArgs() { }
        public SOLNONEXEventArgs(string tipoEvento, string message) : base(tipoEvento, message) { }
    }

    public partial class FRM__CHIL
    {
        public object SOLNONEXScriptExec(string name, object sender, object args = null) { return NTSScriptExec(name, sender, args); }
        public void SOLNONEXCallStandardZoom() { NTSCallStandardZoom(); }
        public void SOLNONEXCorreggiTabIndex(Control root) { NTSCorreggiTabIndex(root); }
        public DialogResult SOLNONEXChiediSalva(object sender = null, bool bChanged = true, bool bCancel = true, string strMsg = "") { return NTSChiediSalva(sender, bChanged, bCancel, strMsg); }
        public Control SOLNONEXFindControlFocused(Control root) { return NTSFindControlFocused(root); }
        public Control NTSFindControlFocused(Control root)
        {
            var c = root is ContainerControl cc ? cc.ActiveControl : null;
            while (c is ContainerControl inner && inner.ActiveControl != null) c = inner.ActiveControl;
            return c;
        }
    }
}
