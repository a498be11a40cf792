// Stands in for the host ERP's controls (NTS*): the DevExpress stand-in controls plus the host's
// NTSSetParam* set-up (description, format, length, range, check values, combo lists), validation on
// leaving a field (ValidatedAndChanged), data binding by NTSDbField and the grid view's row events.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace SytaVan
{
    /// <summary>
    /// Controls of the host ERP, built on DevExpress and WinForms editors and limited to the
    /// members the plug-ins call. Text boxes record their text on entering. When the field is left
    /// they run Check, which cancels and shows a message on an error; numeric and date boxes also
    /// rewrite the text to their format. They raise ValidatedAndChanged only when the text then
    /// differs from the recorded value, and zoom fields open a zoom window through NTSZOOM. The
    /// grid view turns ValidateRow and focus changes into NTSBeforeRowUpdate, NTSFocusedRowChanged
    /// and NTSRowColChange, and NTSGroupBy hands off to the GroupBy helper below.
    /// </summary>
    public enum NTSTextBoxTypeTabe { CODICE = 4, TABTPBF = 283, TABCENA = 97, INDDEST = 80, COMMESS = 90 }

    public class NTSLabel : Label, INTSBindable
    {
        public enum NTSBorderStyle { Default, None, Simple, Flat, HotFlat, Style3D, BAS, Bold, Bordered, Bugna, FixedSingle, GrigioScuro, GrigioScuro3D, Incassato, Incasso, LineExt, NESSUNO, NTSStd, No_Border, RIDOTTO, RoundBox, StileCella, StileNone, StileRect, Sunken, Tag, Triangle, inset, light_out }
        public NTSBorderStyle NTSBordeStyle { get; set; }
        public string NTSDbField { get; set; } = "";
        public string BindingProperty { get { return "Text"; } }
        public string Tooltip { get; set; }
        public void NTSSetParam(CLE__MENU menu, string descr) { AccessibleDescription = descr; }
        public void NTSSetToolTip() { }

        // Mono's label draws no line taller than the space left for it (its text format's LineLimit), so a caption whose font is
        // taller than the label stays blank: it is drawn clipped, as on Windows.
        public NTSLabel() { if (typeof(Label).GetField("string_format", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)?.GetValue(this) is StringFormat f) f.FormatFlags &= ~StringFormatFlags.LineLimit; }
    }

    public class NTSButton : SimpleButton
    {
        public string ImageText { get; set; } = "";
        public bool ReadOnly { get; set; }
        public ContextMenuStrip NTSContextMenu { get; set; }
        public void NTSSetParam(CLE__MENU menu, string descr) { AccessibleDescription = descr; }
        public void NTSSetToolTip() { }
    }

    // Text box base: the description and rules set by NTSSetParam*, the old value, and the
    // ValidatedAndChanged event raised when the field is left with a changed value.
    public class NTSTextBox : ButtonEdit, INTSBindable, INTSZoomable
    {
        public string NTSDbField { get; set; } = "";
        public virtual string BindingProperty { get { return "Text"; } }
        public bool NTSForzaVisZoom { get; set; }
        public string NTSOldValue { get; set; } = "";
        public string NTSDescr { get; protected set; } = "";
        public bool NTSAllowEmpty { get; protected set; } = true;
        public bool NTSRichiesto { get; protected set; }
        public int NTSZoomTable { get; protected set; }
        public string NTSZoomName { get; protected set; } = "";
        public CLE__MENU NTSMenu { get; protected set; }
        public event EventHandler ValidatedAndChanged;
        public event EventHandler NTSZoomClick;

        public NTSTextBox()
        {
            ButtonClick += (s, e) => NTSZoom();
        }

        public string NTSTextDB { get { return Text; } set { Text = value; NTSOldValue = value ?? ""; } }
        public bool ReadOnly { get { return Properties.ReadOnly; } set { Properties.ReadOnly = value; } }
        public bool SOLNONEXForzaVisZoom { get { return NTSForzaVisZoom; } set { NTSForzaVisZoom = value; } }
        public string SOLNONEXOldValue { get { return NTSOldValue; } set { NTSOldValue = value; } }
        public string SOLNONEXDbField { get { return NTSDbField; } set { NTSDbField = value; } }
        public void SOLNONEXSetToolTip() { }
        public string NTSText { get { return Text; } set { Text = value; } }

        // The host's zoom tables by number (as the plug-ins pass them to NTSSetParam*Tabe).
        static readonly System.Collections.Generic.Dictionary<int, string> ZoomTables = new System.Collections.Generic.Dictionary<int, string>
        {
            { 1, "ZOOMARTICO" }, { 3, "ZOOMANAGRA" }, { 4, "ZOOMANAGRA" }, { 5, "ZOOMANAGRAF" }, { 6, "ZOOMANAGRA" }, { 10, "ZOOMCOMMESS" },
            { 12, "ZOOMANAGRA" }, { 57, "ZOOMTABAPPR" }, { 86, "ZOOMTABCAUC" }, { 97, "ZOOMTABCENA" }, { 99, "ZOOMTABCFAM" }, { 110, "ZOOMTABCIVA" },
            { 170, "ZOOMTABESCO" }, { 200, "ZOOMTABMAGA" }, { 215, "ZOOMTABPAGA" }, { 283, "ZOOMTABTPBF" },
        };

        // F5 or the editor button: the plug-in's own handler, else the zoom window of the field's table.
        public virtual void NTSZoom()
        {
            if (NTSZoomClick != null) { NTSZoomClick(this, EventArgs.Empty); return; }
            string zoom = NTSZoomName;
            if (zoom.Length == 0 && !ZoomTables.TryGetValue(NTSZoomTable, out zoom)) return;
            var f = FindForm() as FRM__CHIL;
            var p = new CLE__CLDP();
            NTSZOOM.strIn = Text;
            if (NTSZOOM.ZoomStrIn(zoom, f?.DittaCorrente ?? CLE__APP.Current?.Ditta ?? "", ref p) && NTSZOOM.strIn != Text)
            {
                Text = NTSZOOM.strIn;
                Validate();
            }
        }
        // Only zoom fields show the editor button.
        protected override bool ShowButton { get { return NTSForzaVisZoom || ZoomTables.ContainsKey(NTSZoomTable) || NTSZoomName.Length > 0 || NTSZoomClick != null; } }
        public void NTSSetParamZoom(string zoomName) { NTSZoomName = zoomName ?? ""; }
        public void NTSSetRichiesto() { NTSRichiesto = true; NTSAllowEmpty = false; }
        public void NTSSetToolTip() { }

        protected override void OnEnter(EventArgs e) { NTSOldValue = Text; base.OnEnter(e); }

        protected override void OnValidating(CancelEventArgs e)
        {
            string err = Check(Text);
            if (err != null)
            {
                e.Cancel = true;
                if (NTSMenu?.App != null) NTSMenu.App.MsgBoxExclamation(err); else MessageBox.Show(err);
            }
            base.OnValidating(e);
        }

        protected override void OnValidated(EventArgs e)
        {
            base.OnValidated(e);
            if (Text != NTSOldValue)
            {
                ValidatedAndChanged?.Invoke(this, EventArgs.Empty);
                NTSOldValue = Text;
            }
        }

        // The value's error message, or null when it is valid.
        protected virtual string Check(string text)
        {
            if (!NTSAllowEmpty && string.IsNullOrWhiteSpace(text)) return "Il campo '" + NTSDescr + "' è obbligatorio";
            return null;
        }
    }

    public class NTSTextBoxStr : NTSTextBox
    {
        public int nMaxLen { get { return Properties.MaxLength; } set { Properties.MaxLength = value; } }
        public void SOLNONEXSetParam(CLE__MENU menu, string descr, int maxLen = 0, bool allowEmpty = true) { NTSSetParam(menu, descr, maxLen, allowEmpty); }
        public void NTSSetParam(CLE__MENU menu, string descr, int maxLen = 0, bool allowEmpty = true)
        {
            NTSMenu = menu; NTSDescr = descr ?? ""; Properties.MaxLength = maxLen; NTSAllowEmpty = allowEmpty;
        }
        public void NTSSetParamSTR(CLE__MENU menu, string descr, int maxLen, bool allowEmpty = true, bool bFiller = false) { NTSSetParam(menu, descr, maxLen, allowEmpty); }
        public void NTSSetParamSTRTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParam(menu, descr, 0, allowEmpty); NTSZoomTable = zoomTable; }
        public void NTSSetParamTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParamSTRTabe(menu, descr, zoomTable, allowEmpty); }
    }

    public class NTSTextBoxNum : NTSTextBox
    {
        public string NTSFormat { get; private set; } = "0";
        public int NTSDecimals { get; private set; }
        public decimal NTSMin { get; private set; } = decimal.MinValue;
        public decimal NTSMax { get; private set; } = decimal.MaxValue;

        public NTSTextBoxNum() { Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far; }
        // The customer field a destination field belongs to.
        public Control CliePerDestdiv { get; set; }

        public void NTSSetParam(CLE__MENU menu, string descr, string format, int maxLen = 0, decimal min = decimal.MinValue, decimal max = decimal.MaxValue)
        {
            NTSMenu = menu; NTSDescr = descr ?? ""; NTSFormat = string.IsNullOrEmpty(format) ? "0" : format;
            int dot = NTSFormat.IndexOf('.'); NTSDecimals = dot < 0 ? 0 : NTSFormat.Length - dot - 1;
            if (maxLen > 0) Properties.MaxLength = maxLen + (NTSDecimals > 0 ? NTSDecimals + 1 : 0) + 1;
            NTSMin = min; NTSMax = max;
        }
        public void NTSSetParam(CLE__MENU menu, string descr) { NTSSetParam(menu, descr, "0"); }
        public void NTSSetParamNUM(CLE__MENU menu, string descr, string format, int maxLen = 0, decimal min = decimal.MinValue, decimal max = decimal.MaxValue) { NTSSetParam(menu, descr, format, maxLen, min, max); }
        public void NTSSetParamTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParam(menu, descr, "0"); NTSZoomTable = zoomTable; }
        public void NTSSetParamNUMTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParamTabe(menu, descr, zoomTable, allowEmpty); }

        public decimal Value { get { return CLN__STD.NTSCDec(Text); } set { Text = value.ToString(NTSFormat, CultureInfo.CurrentCulture); } }
        public int TextInt { get { return CLN__STD.NTSCInt(Text); } set { Value = value; NTSOldValue = Text; } }
        public decimal TextDec { get { return CLN__STD.NTSCDec(Text); } set { Value = value; NTSOldValue = Text; } }
        public void SOLNONEXSetParam(CLE__MENU menu, string descr, string format, int maxLen = 0, decimal min = decimal.MinValue, decimal max = decimal.MaxValue) { NTSSetParam(menu, descr, format, maxLen, min, max); }

        protected override string Check(string text)
        {
            if (string.IsNullOrWhiteSpace(text)) { Text = 0m.ToString(NTSFormat, CultureInfo.CurrentCulture); return null; }
            decimal d;
            if (!decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out d)) return "Valore non numerico nel campo '" + NTSDescr + "'";
            if (d < NTSMin || d > NTSMax) return "Valore fuori dai limiti nel campo '" + NTSDescr + "'";
            Text = Math.Round(d, NTSDecimals).ToString(NTSFormat, CultureInfo.CurrentCulture);
            return null;
        }
    }

    public class NTSTextBoxData : NTSTextBox
    {
        public void NTSSetParam(CLE__MENU menu, string descr, bool allowEmpty = true) { NTSMenu = menu; NTSDescr = descr ?? ""; NTSAllowEmpty = allowEmpty; }
        public void NTSSetParamDATA(CLE__MENU menu, string descr, bool allowEmpty = true) { NTSSetParam(menu, descr, allowEmpty); }

        public DateTime Value { get { return CLN__STD.NTSCDate(Text); } set { Text = value.ToShortDateString(); } }
        public DateTime TextData { get { return CLN__STD.NTSCDate(Text); } set { Text = value.ToShortDateString(); NTSOldValue = Text; } }
        public void SOLNONEXSetParam(CLE__MENU menu, string descr, bool allowEmpty = true) { NTSSetParam(menu, descr, allowEmpty); }

        protected override string Check(string text)
        {
            var err = base.Check(text);
            if (err != null || string.IsNullOrWhiteSpace(text)) return err;
            DateTime d = CLN__STD.NTSCDate(text);
            if (d == CLN__STD.NullDate && !text.Contains("1900")) return "Data non valida nel campo '" + NTSDescr + "'";
            Text = d.ToShortDateString();
            return null;
        }
    }

    public class NTSMemoBox : MemoEdit, INTSBindable
    {
        public string NTSDbField { get; set; } = "";
        public string BindingProperty { get { return "Text"; } }
        public string NTSOldValue { get; set; } = "";
        public bool ReadOnly { get { return Properties.ReadOnly; } set { Properties.ReadOnly = value; } }
        public void NTSSetParam(CLE__MENU menu, string descr, int maxLen = 0, bool allowEmpty = true) { AccessibleDescription = descr; if (maxLen > 0) Properties.MaxLength = maxLen; }
        public void SOLNONEXSetParam(CLE__MENU menu, string descr, int maxLen = 0, bool allowEmpty = true) { NTSSetParam(menu, descr, maxLen, allowEmpty); }
        public void NTSSetToolTip() { }
    }

    public class NTSComboBox : ComboBoxEdit, INTSBindable
    {
        public string NTSDbField { get; set; } = "";
        public string BindingProperty { get { return "SelectedValue"; } }
        public NTSComboBox() { combo.SelectedValueChanged += (s, e) => SelectedValueChanged?.Invoke(this, e); }
        public event EventHandler SelectedValueChanged;
        public object DataSource { get { return combo.DataSource; } set { combo.DataSource = value; } }
        // A bound list raises its change event once its value member is set (the code reads SelectedValue in it).
        protected override void OnSelectedIndexChanged(EventArgs e) { if (combo.DataSource != null && string.IsNullOrEmpty(combo.ValueMember)) return; base.OnSelectedIndexChanged(e); }
        public string DisplayMember { get { return combo.DisplayMember; } set { combo.DisplayMember = value; } }
        public string ValueMember { get { return combo.ValueMember; } set { combo.ValueMember = value; } }
        public object SelectedValue { get { return combo.SelectedValue; } set { combo.SelectedValue = value ?? DBNull.Value; } }
        public override object EditValue { get { return combo.DataSource != null ? combo.SelectedValue : combo.SelectedItem; } set { if (combo.DataSource != null) combo.SelectedValue = value; else combo.SelectedItem = value; } }
        public void NTSSetParam(CLE__MENU menu, string descr) { AccessibleDescription = descr; }
        public void NTSSetParam(string descr) { AccessibleDescription = descr; }
        public void NTSSetParamCMB(CLE__MENU menu, string descr, DataTable dt, string display, string value)
        {
            AccessibleDescription = descr;
            combo.DisplayMember = display; combo.ValueMember = value; combo.DataSource = dt;
        }
        public void NTSSetToolTip() { }
    }

    public class NTSCheckBox : CheckEdit, INTSBindable
    {
        string picChecked = "", picUnchecked = "";
        public enum NTSBorderStyle { Default, None, Simple, Flat, HotFlat, Style3D, BAS, Bold, Bordered, Bugna, FixedSingle, GrigioScuro, GrigioScuro3D, Incassato, Incasso, LineExt, NESSUNO, NTSStd, No_Border, RIDOTTO, RoundBox, StileCella, StileNone, StileRect, Sunken, Tag, Triangle, inset, light_out }
        // The host's check box keeps its data binding on an inner text part.
        readonly NTSTextBox textPart = new NTSTextBox();
        public NTSTextBox NTSText { get { return textPart; } }
        public string SOLNONEXDbField { get { return NTSDbField; } set { NTSDbField = value; } }
        public string NTSDbField { get { return textPart.NTSDbField; } set { textPart.NTSDbField = value; } }
        public string BindingProperty { get { return "EditValue"; } }
        public NTSLabel.NTSBorderStyle NTSBordeStyle { get; set; }
        public string NTSCheckValue { get { return Convert.ToString(Properties.ValueChecked); } set { Properties.ValueChecked = value; } }
        public string NTSUnCheckValue { get { return Convert.ToString(Properties.ValueUnchecked); } set { Properties.ValueUnchecked = value; } }
        public string NTSPictureChecked { get { return picChecked; } set { picChecked = value ?? ""; Properties.PictureChecked = Glyphs.Load(picChecked); } }
        public string NTSPictureUnchecked { get { return picUnchecked; } set { picUnchecked = value ?? ""; Properties.PictureUnchecked = Glyphs.Load(picUnchecked); } }
        public void NTSSetParam(CLE__MENU menu, string descr, string checkValue, string uncheckValue)
        {
            AccessibleDescription = descr; NTSCheckValue = checkValue; NTSUnCheckValue = uncheckValue;
        }
        public void NTSSetParam(CLE__MENU menu, string descr) { NTSSetParam(menu, descr, "S", "N"); }
        public void NTSSetParam(CLE__MENU menu, string descr, string checkValue) { NTSSetParam(menu, descr, checkValue, ""); }
        public void NTSSetParamCHK(CLE__MENU menu, string descr, string checkValue, string uncheckValue) { NTSSetParam(menu, descr, checkValue, uncheckValue); }
        public void NTSSetToolTip() { }
    }

    public class NTSRadioButton : NTSCheckBox
    {
        public NTSRadioButton() { Properties.CheckStyle = CheckStyles.Radio; CheckedChanged += (s, e) => UncheckSiblings(); }
        void UncheckSiblings()
        {
            if (!Checked || Parent == null) return;
            foreach (Control c in Parent.Controls) if (c != this && c is NTSRadioButton r) r.Checked = false;
        }
    }

    public class NTSGroupBox : GroupControl
    {
        public DevExpress.Utils.GroupElementLocation CaptionImageLocation { get; set; }
        public int Tile { get; set; }
        public int TileIndex { get; set; }
    }

    public class NTSPanel : PanelControl
    {
        public bool FreeLayout { get; set; }
        public object Manager { get; set; }
        public bool NTSActiveTrasparency { get; set; }
        public bool NTSAutoScroll { get { return AutoScroll; } set { AutoScroll = value; } }
    }

    public class NTSFlowLayoutPanel : FlowLayoutPanel
    {
        public void NTSSetParam(CLE__MENU menu, string descr) { AccessibleDescription = descr; }
    }

    public class NTSSplitter : SplitterControl { }

    public class NTSListBox : ListBoxControl
    {
        public void NTSSetParam(string descr) { AccessibleDescription = descr; }
        public void NTSSetParam(CLE__MENU menu, string descr) { AccessibleDescription = descr; }
    }

    public class NTSPictureBox : PictureEdit
    {
        public bool NTSEdit { get; set; }
    }

    public class NTSProgressBar : ProgressBarControl { }

    public class NTSTabControl : DevExpress.XtraTab.XtraTabControl { }

    public class NTSTabPage : DevExpress.XtraTab.XtraTabPage
    {
        public bool Enable { get { return Enabled; } set { Enabled = value; } }
    }

    // WinForms' WebBrowser needs a browser engine that Mono lacks here: the page's text is shown in
    // a read-only text box (HTML tags removed); Navigating/DocumentCompleted are raised as usual.
    public class NTSWebBrowser : Panel
    {
        readonly TextBox view = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both };
        string html = "";
        public NTSWebBrowser() { Controls.Add(view); }
        public event WebBrowserNavigatingEventHandler Navigating;
        public event WebBrowserDocumentCompletedEventHandler DocumentCompleted;
        /// <summary>
        /// WinForms' WebBrowser has a public Url setter that starts a navigation; here Url can only
        /// be set through Navigate.
        /// </summary>
        public Uri Url { get; private set; }
        public string DocumentHtml { get { return DocumentText; } set { DocumentText = value; } }
        /// <summary>
        /// These four browser settings are only stored and nothing here reads them, whereas
        /// WebBrowser applies them to its hosted engine.
        /// </summary>
        public bool ScriptErrorsSuppressed { get; set; }
        public bool IsWebBrowserContextMenuEnabled { get; set; }
        public bool WebBrowserShortcutsEnabled { get; set; }
        public bool AllowWebBrowserDrop { get; set; }
        public string DocumentText
        {
            get { return html; }
            // WebBrowser loads DocumentText asynchronously and raises DocumentCompleted later from
            // the message loop. Here the page is reduced to plain text and the event fires inside
            // the setter, before it returns. Its Url is that of the last Navigate call, or null if
            // Navigate was never called.
            set { html = value ?? ""; view.Text = DevExpress.Internal.Html.ToText(html); DocumentCompleted?.Invoke(this, new WebBrowserDocumentCompletedEventArgs(Url)); }
        }
        public void Navigate(string url)
        {
            Uri u;
            if (!Uri.TryCreate(url, UriKind.Absolute, out u)) u = new Uri(System.IO.Path.GetFullPath(url));
            var e = new WebBrowserNavigatingEventArgs(u, "");
            Navigating?.Invoke(this, e);
            if (e.Cancel) return;
            Url = u;
            // Only a local file that exists is read; an http or https address, or a missing file,
            // gives an empty page, where WebBrowser would fetch the address.
            DocumentText = u.IsFile && System.IO.File.Exists(u.LocalPath) ? System.IO.File.ReadAllText(u.LocalPath) : "";
        }
        public void Navigate(Uri url) { Navigate(url.ToString()); }
        public void Refresh_() { }
        /// <summary>
        /// WebBrowser.Document gives the loaded page's HtmlDocument; here it is always null, so any
        /// access to the page through it fails.
        /// </summary>
        public object Document { get { return null; } }
        /// <summary>
        /// WebBrowser opens its print dialog here and its print preview in the next method; both
        /// are empty in this stub and print nothing.
        /// </summary>
        public void ShowPrintDialog() { }
        public void ShowPrintPreviewDialog() { }
    }

    public class NTSOpenFileDialog : Component
    {
        public CLE__MENU oMenu { get; set; }
        readonly OpenFileDialog d = new OpenFileDialog();
        public string FileName { get { return d.FileName; } set { d.FileName = value; } }
        public string[] FileNames { get { return d.FileNames; } }
        public string Filter { get { return d.Filter; } set { d.Filter = value; } }
        public string InitialDirectory { get { return d.InitialDirectory; } set { d.InitialDirectory = value; } }
        public string Title { get { return d.Title; } set { d.Title = value; } }
        public bool Multiselect { get { return d.Multiselect; } set { d.Multiselect = value; } }
        public int FilterIndex { get { return d.FilterIndex; } set { d.FilterIndex = value; } }
        public DialogResult ShowDialog() { return d.ShowDialog(); }
        public DialogResult ShowDialog(IWin32Window owner) { return d.ShowDialog(owner); }
    }

    // ---- bars ----
    public class NTSBarManager : DevExpress.XtraBars.BarManager
    {
        public NTSBarManager() { }
        public NTSBarManager(IContainer c) : base(c) { }
    }
    public partial class NTSBar : DevExpress.XtraBars.Bar
    {
        public Size FloatSize { get; set; }
        public void NTSSetToolTip() { }
    }
    static class Glyphs
    {
        // The image file of a bar item (host paths use backslashes).
        internal static Image Load(string path)
        {
            if (string.IsNullOrEmpty(path)) return null;
            var p = System.IO.File.Exists(path) ? path : path.Replace('\\', System.IO.Path.DirectorySeparatorChar);
            return System.IO.File.Exists(p) ? Image.FromFile(p) : null;
        }
    }
    public class NTSBarButtonItem : DevExpress.XtraBars.BarButtonItem
    {
        string glyphPath;
        public string GlyphPath { get { return glyphPath; } set { glyphPath = value; var i = Glyphs.Load(value); if (i != null) Glyph = i; } }
    }
    public class NTSBarMenuItem : DevExpress.XtraBars.BarButtonItem
    {
        string glyphPath;
        public string GlyphPath { get { return glyphPath; } set { glyphPath = value; var i = Glyphs.Load(value); if (i != null) Glyph = i; } }
        bool isCheck;
        public bool NTSIsCheckBox { get { return isCheck; } set { isCheck = value; ButtonStyle = value ? DevExpress.XtraBars.BarButtonStyle.Check : DevExpress.XtraBars.BarButtonStyle.Default; } }
        public bool Checked { get { return Down; } set { Down = value; } }
        public event DevExpress.XtraBars.ItemClickEventHandler CheckedChanged { add { DownChanged += value; } remove { DownChanged -= value; } }
    }
    public class NTSBarSubItem : DevExpress.XtraBars.BarSubItem
    {
        string glyphPath;
        public string GlyphPath { get { return glyphPath; } set { glyphPath = value; var i = Glyphs.Load(value); if (i != null) Glyph = i; } }
    }

    // ---- grid ----
    public class NTSGrid : DevExpress.XtraGrid.GridControl
    {
        public bool IsFocused { get { return ContainsFocus; } }
        public object MenuManager { get; set; }
    }

    public class NTSRowColChangeEventArgs : EventArgs
    {
        public NTSRowColChangeEventArgs(int oldRow, int newRow, string prevCol, string newCol) { OldRow = oldRow; NewRow = newRow; PrevCol = prevCol; NewCol = newCol; }
        public int OldRow { get; }
        public int NewRow { get; }
        public string PrevCol { get; }
        public string NewCol { get; }
        public bool Cancel { get; set; }
    }
    public delegate void NTSRowColChangeEventHandler(object sender, ref NTSRowColChangeEventArgs e);

    public class NTSGridColumn : DevExpress.XtraGrid.Columns.GridColumn
    {
        public bool Enabled { get { return OptionsColumn.AllowEdit; } set { OptionsColumn.AllowEdit = value; } }
        // The designers set these to Nothing; the host makes them again when the column is set up.
        RepositoryItemComboBox rCmb; RepositoryItemCheckEdit rChk; RepositoryItemMemoEdit rMemo; RepositoryItemTextEdit rTxt;
        public RepositoryItemComboBox NTSRepositoryComboBox { get { return rCmb ??= new RepositoryItemComboBox(); } set { rCmb = value; } }
        public RepositoryItemCheckEdit NTSRepositoryItemCheck { get { return rChk ??= new RepositoryItemCheckEdit(); } set { rChk = value; } }
        public RepositoryItemMemoEdit NTSRepositoryItemMemo { get { return rMemo ??= new RepositoryItemMemoEdit(); } set { rMemo = value; } }
        public RepositoryItemTextEdit NTSRepositoryItemText { get { return rTxt ??= new RepositoryItemTextEdit(); } set { rTxt = value; } }
        public string NTSTipoColonna { get; set; } = "";
        public bool NTSForzaVisZoom { get; set; }
        public bool NTSSmartArt { get; set; }
        // The item column a phase column belongs to.
        public DevExpress.XtraGrid.Columns.GridColumn ArtiPerFase { get; set; }
        public bool NTSRichiesto { get; private set; }
        public void NTSSetRichiesto() { NTSRichiesto = true; }
        public bool SOLNONEXForzaVisZoom { get { return NTSForzaVisZoom; } set { NTSForzaVisZoom = value; } }
        public string NTSDescr { get; private set; } = "";

        // The host binds a column named after its field when the designer gives no FieldName.
        void Describe(string descr) { NTSDescr = descr ?? ""; if (string.IsNullOrEmpty(Caption)) Caption = descr; if (string.IsNullOrEmpty(FieldName)) FieldName = Name; }

        public void NTSSetParam(CLE__MENU menu, string descr) { Describe(descr); }
        public void NTSSetParam(CLE__MENU menu, string descr, object p1, object p2 = null, object p3 = null, object p4 = null) { Describe(descr); }
        public void NTSSetParamSTR(CLE__MENU menu, string descr, int maxLen = 0, bool allowEmpty = true, bool bFiller = false)
        {
            Describe(descr); NTSTipoColonna = "STR"; NTSRepositoryItemText.MaxLength = maxLen; ColumnEdit = NTSRepositoryItemText;
        }
        public void NTSSetParamNUM(CLE__MENU menu, string descr, string format, int maxLen = 0, decimal min = decimal.MinValue, decimal max = decimal.MaxValue)
        {
            Describe(descr); NTSTipoColonna = "NUM"; DisplayFormat.FormatString = format; DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far; ColumnEdit = NTSRepositoryItemText;
        }
        public void NTSSetParamDATA(CLE__MENU menu, string descr, bool allowEmpty = true)
        {
            Describe(descr); NTSTipoColonna = "DATA"; DisplayFormat.FormatString = "d"; DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime; ColumnEdit = NTSRepositoryItemText;
        }
        public void NTSSetParamCHK(CLE__MENU menu, string descr, string checkValue, string uncheckValue)
        {
            Describe(descr); NTSTipoColonna = "CHK"; NTSRepositoryItemCheck.ValueChecked = checkValue; NTSRepositoryItemCheck.ValueUnchecked = uncheckValue; ColumnEdit = NTSRepositoryItemCheck;
        }
        public void NTSSetParamCMB(CLE__MENU menu, string descr, DataTable dt, string display, string value)
        {
            Describe(descr); NTSTipoColonna = "CMB";
            ColumnEdit = new RepositoryItemLookUpEdit { DataSource = dt, DisplayMember = display, ValueMember = value };
        }
        public void NTSSetParamMEMO(CLE__MENU menu, string descr, int maxLen = 0) { Describe(descr); NTSTipoColonna = "MEMO"; ColumnEdit = NTSRepositoryItemMemo; }
        public void NTSSetParamTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParamNUM(menu, descr, "0"); }
        public void NTSSetParamNUMTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParamNUM(menu, descr, "0"); }
        public void NTSSetParamSTRTabe(CLE__MENU menu, string descr, int zoomTable, bool allowEmpty = true) { NTSSetParamSTR(menu, descr, 0, allowEmpty); }
        public void NTSSetParamZoom(string zoomName) { }
        public void NTSSetToolTip() { }
    }

    // Grid view with the host's row protocol: NTSBeforeRowUpdate before leaving a changed row,
    // NTSFocusedRowChanged / NTSRowColChange after moving, and the NTS row helpers.
    public class NTSGridView : DevExpress.XtraGrid.Views.Grid.GridView
    {
        public bool NTSAllowDelete { get; set; } = true;
        // Rows allowed by the program: inserting gives the new-item row, inserting or updating makes the grid editable.
        bool allowInsert = true, allowUpdate = true;
        public bool NTSAllowInsert { get { return allowInsert; } set { allowInsert = value; if (value) { OptionsBehavior.Editable = true; if (OptionsView.NewItemRowPosition == DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None) OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom; } } }
        public bool NTSAllowUpdate { get { return allowUpdate; } set { allowUpdate = value; if (value) OptionsBehavior.Editable = true; } }
        public bool NTSForceShowGroupPanel { get; set; }
        public object NTSMenuContext { get; set; }
        public string NTSPictureChecked { get; set; } = "";
        public string NTSPictureUnchecked { get; set; } = "";
        public string NTSDescr { get; private set; } = "";
        public CLE__MENU NTSMenu { get; private set; }

        public event RowAllowEventHandler NTSBeforeRowUpdate;
        public event FocusedRowChangedEventHandler NTSFocusedRowChanged;
        public event CellValueChangedEventHandler NTSCellValueChanged;
        public event NTSRowColChangeEventHandler NTSRowColChange;
        public event FocusedRowChangedEventHandler SOLNONEXFocusedRowChanged { add { NTSFocusedRowChanged += value; } remove { NTSFocusedRowChanged -= value; } }
        public DevExpress.XtraGrid.Views.Grid.GridViewAppearances AppearancePrint { get; } = new DevExpress.XtraGrid.Views.Grid.GridViewAppearances();
        public int ColumnPanelRowHeight { get; set; } = -1;
        public int DetailHeight { get; set; } = 350;
        public bool Focused { get { return IsFocusedView; } }
        public string RowFilter { get { return ActiveFilterString; } set { ActiveFilterString = value; } }
        public System.Collections.Generic.List<DevExpress.XtraGrid.Columns.GridColumn> SortedColumns { get { return Columns.Where(c => c.SortOrder != DevExpress.Data.ColumnSortOrder.None).ToList(); } }
        public void DisableColumnSortFilter() { foreach (var c in Columns) { c.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False; c.OptionsFilter.AllowFilter = false; } }
        public void EnableColumnSortFilter() { foreach (var c in Columns) { c.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True; c.OptionsFilter.AllowFilter = true; } }
        public void NTSHideMenuSx() { }
        public DataRow SOLNONEXGetCurrentDataRow() { return NTSGetCurrentDataRow(); }
        string lastCol = "";

        public NTSGridView()
        {
            CellValueChanged += (s, e) => NTSCellValueChanged?.Invoke(this, e);
            ValidateRow += (s, e) =>
            {
                if (NTSBeforeRowUpdate == null) return;
                var a = new RowAllowEventArgs(e.RowHandle, true);
                NTSBeforeRowUpdate(this, a);
                e.Valid = a.Allow;
            };
        }

        protected override void OnFocusedRowChanged(FocusedRowChangedEventArgs e)
        {
            base.OnFocusedRowChanged(e);
            NTSFocusedRowChanged?.Invoke(this, e);
            string col = FocusedColumn?.Name ?? "";
            var a = new NTSRowColChangeEventArgs(e.PrevFocusedRowHandle, e.FocusedRowHandle, lastCol, col);
            lastCol = col;
            NTSRowColChange?.Invoke(this, ref a);
        }

        // With neither updates nor inserts only the check boxes the program leaves enabled can be changed: the selection
        // flags a user ticks (014's multi-selection zoom, 006's import results, 024's order headers).
        public override bool Editable { get { return base.Editable && (NTSAllowUpdate || NTSAllowInsert || Columns.Any(IsCheck)); } }
        protected override bool CanEdit(int rowHandle, DevExpress.XtraGrid.Columns.GridColumn column) { return base.CanEdit(rowHandle, column) && (NTSAllowUpdate || NTSAllowInsert || IsCheck(column)); }
        static bool IsCheck(DevExpress.XtraGrid.Columns.GridColumn c) { return c?.ColumnEdit is RepositoryItemCheckEdit; }
        protected override bool AllowNewItemRow { get { return base.AllowNewItemRow && NTSAllowInsert; } }

        public void NTSSetParam(CLE__MENU menu, string descr) { NTSMenu = menu; NTSDescr = descr ?? ""; }

        public DataRow NTSGetCurrentDataRow() { return GetFocusedDataRow(); }

        public void NTSMoveFirstRowColunn() { MoveFirst(); }
        public void NTSMoveLastRow() { MoveLast(); }
        public void NTSMoveNextColunn() { var g = Dgv; if (g?.CurrentCell != null && g.CurrentCell.ColumnIndex + 1 < g.ColumnCount) g.CurrentCell = g.Rows[g.CurrentCell.RowIndex].Cells[g.CurrentCell.ColumnIndex + 1]; }

        // Adds a new row to the bound source (when inserts are allowed) and focuses it.
        public bool NTSNuovo(string filler = "")
        {
            if (!NTSAllowInsert) return false;
            AddNewRow();
            return true;
        }

        // Ends the focused row's edit; Yes tells the caller to save the changes, None that there are none.
        public DialogResult NTSSalvaRigaCorrente(BindingSource bs, bool changed, bool bFiller)
        {
            CloseEditor();
            bs?.EndEdit();
            return changed ? DialogResult.Yes : DialogResult.None;
        }

        public bool NTSSalvaCella() { return PostEditor(); }

        public bool NTSDeleteRigaCorrente(BindingSource bs, bool bAsk = false, object filler = null)
        {
            if (!NTSAllowDelete || bs == null || bs.Current == null) return false;
            if (bAsk && NTSMenu?.App != null && NTSMenu.App.MsgBoxInfoYesNo_DefNo("Cancellare la riga corrente?") != DialogResult.Yes) return false;
            bs.RemoveCurrent();
            return true;
        }

        // Undoes the focused row's pending changes: Before cancels the edit, After refreshes the view.
        public bool NTSRipristinaRigaCorrenteBefore(BindingSource bs, bool bAsk = false)
        {
            CloseEditor();
            bs?.CancelEdit();
            if (bs?.Current is DataRowView drv && drv.Row.RowState != DataRowState.Unchanged)
            {
                if (drv.Row.RowState == DataRowState.Added) drv.Row.Delete(); else drv.Row.RejectChanges();
            }
            return true;
        }

        public void NTSRipristinaRigaCorrenteAfter() { RefreshData(); }

        public bool NTSGroupBy(DataTable dtIn, ref DataTable dtOut, string select, string filter, string groupBy) { return GroupBy.Run(dtIn, ref dtOut, select, filter, groupBy); }
    }
}

namespace SytaVan
{
    // GROUP BY over a DataTable: select items "col [AS alias]" or "SUM|COUNT|MIN|MAX|AVG(col) [AS alias]",
    // rows filtered by a DataColumn expression, one output row per distinct value of the groupBy columns.
    static class GroupBy
    {
        static System.Collections.Generic.List<string> Split(string list)
        {
            var r = new System.Collections.Generic.List<string>();
            int depth = 0, start = 0;
            for (int i = 0; i < list.Length; i++)
            {
                if (list[i] == '(') depth++;
                else if (list[i] == ')') depth--;
                else if (list[i] == ',' && depth == 0) { r.Add(list.Substring(start, i - start).Trim()); start = i + 1; }
            }
            if (list.Trim().Length > 0) r.Add(list.Substring(start).Trim());
            return r;
        }

        internal static bool Run(DataTable dtIn, ref DataTable dtOut, string select, string filter, string groupBy)
        {
            var items = Split(select ?? "").Select(it =>
            {
                var m = System.Text.RegularExpressions.Regex.Match(it, @"^(?:(\w+)\s*\(\s*([\w*]+)\s*\)|([\w]+))(?:\s+AS\s+(\w+))?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                if (!m.Success) throw new ArgumentException("Select item not understood: " + it);
                string agg = m.Groups[1].Success ? m.Groups[1].Value.ToUpperInvariant() : "";
                string col = m.Groups[2].Success ? m.Groups[2].Value : m.Groups[3].Value;
                string alias = m.Groups[4].Success ? m.Groups[4].Value : col;
                return new { agg, col, alias };
            }).ToList();
            var keys = Split(groupBy ?? "");
            var outT = new DataTable(dtIn.TableName);
            foreach (var it in items)
            {
                Type t = it.agg == "COUNT" ? typeof(int) : it.agg == "SUM" || it.agg == "AVG" ? typeof(decimal) : dtIn.Columns.Contains(it.col) ? dtIn.Columns[it.col].DataType : typeof(object);
                outT.Columns.Add(it.alias, t);
            }
            var groups = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<DataRow>>();
            var order = new System.Collections.Generic.List<string>();
            foreach (var r in dtIn.Select(string.IsNullOrWhiteSpace(filter) ? null : filter))
            {
                string k = string.Join("\u0001", keys.Select(c => Convert.ToString(r[c])));
                System.Collections.Generic.List<DataRow> g;
                if (!groups.TryGetValue(k, out g)) { groups[k] = g = new System.Collections.Generic.List<DataRow>(); order.Add(k); }
                g.Add(r);
            }
            foreach (var k in order)
            {
                var g = groups[k];
                var row = outT.NewRow();
                foreach (var it in items)
                {
                    var vals = it.col == "*" ? g.Select(r => (object)1) : g.Select(r => r[it.col]).Where(v => !(v is DBNull));
                    object v;
                    switch (it.agg)
                    {
                        case "SUM": v = vals.Sum(x => CLN__STD.NTSCDec(x)); break;
                        case "AVG": v = vals.Any() ? vals.Average(x => CLN__STD.NTSCDec(x)) : 0m; break;
                        case "COUNT": v = vals.Count(); break;
                        case "MIN": v = vals.Any() ? vals.Min() : DBNull.Value; break;
                        case "MAX": v = vals.Any() ? vals.Max() : DBNull.Value; break;
                        default: v = g[0][it.col]; break;
                    }
                    row[it.alias] = v ?? DBNull.Value;
                }
                outT.Rows.Add(row);
            }
            outT.AcceptChanges();
            dtOut = outT;
            return true;
        }
    }
}

namespace DevExpress.Internal
{
    internal static class Html
    {
        internal static string ToText(string html)
        {
            html = System.Text.RegularExpressions.Regex.Replace(html ?? "", @"<(script|style|head)[^>]*>.*?</\1\s*>", "", System.Text.RegularExpressions.RegexOptions.Singleline | System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            html = System.Text.RegularExpressions.Regex.Replace(html, @"<(br|/p|/div|/tr|/h\d|/li)[^>]*>", "\r\n", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            html = System.Text.RegularExpressions.Regex.Replace(html, @"<[^>]+>", "");
            return System.Net.WebUtility.HtmlDecode(html);
        }
    }
}
