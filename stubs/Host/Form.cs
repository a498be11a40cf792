// Stands in for the host ERP's child-form base class FRM__CHIL: the session objects (oApp, oMenu,
// oScript), the current company, error handling, control data binding (NTSDbField) and the hooks the
// host calls (script points, default values, zoom, batch runs).
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace SytaVan
{
    // The host's zoom (search) windows: ZoomStrIn shows the rows of the zoom's table (code and
    // description, filtered as typed) and leaves the chosen code in strIn (unchanged on cancel).
    public class NTSZOOM
    {
        public static string strIn = "";
        public static string GetNomeProgForGest(string zoom) { return zoom; }

        public static bool ZoomStrIn(string zoomName, string ditta, ref CLE__CLDP param)
        {
            var app = CLE__APP.Current;
            if (app == null || app.Batch) return false;
            string table = (zoomName ?? "").ToUpperInvariant();
            if (table.StartsWith("ZOOM")) table = table.Substring(4);
            string tipo = param?.strTipo ?? "";
            if (table == "ANAGRAC" || table == "ANAGRAF") { tipo = table.Substring(6); table = "ANAGRA"; }
            string key, descr;
            bool perDitta;
            CLD__BASE.KeyOf(table, out key, out descr, out perDitta);
            string sql = "SELECT TOP 1000 " + key + " AS codice, " + descr + " AS descrizione FROM " + table + " WHERE 1 = 1" +
                (perDitta ? " AND codditt = @ditta" : "") + (table == "ANAGRA" && tipo.Length == 1 ? " AND an_tipo = @tipo" : "") + " ORDER BY " + key;
            DataTable t;
            try { t = app.oMenu.Query(sql.Replace("@ditta", "@p0").Replace("@tipo", perDitta ? "@p1" : "@p0"), perDitta ? new object[] { ditta, tipo } : new object[] { tipo }); }
            catch (Exception ex) { app.MsgBoxErr(ex.Message); return false; }
            using (var f = new Form { Text = "Zoom " + zoomName, Width = 600, Height = 450, StartPosition = FormStartPosition.CenterParent })
            {
                var filter = new TextBox { Dock = DockStyle.Top };
                var grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, DataSource = t };
                f.Controls.Add(grid);
                f.Controls.Add(filter);
                filter.TextChanged += (s, e) => t.DefaultView.RowFilter = filter.Text.Length == 0 ? "" :
                    "CONVERT(codice, 'System.String') LIKE '%" + filter.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") + "%' OR descrizione LIKE '%" + filter.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") + "%'";
                string chosen = null;
                Action pick = () => { if (grid.CurrentRow != null) { chosen = Convert.ToString(grid.CurrentRow.Cells[0].Value); f.DialogResult = DialogResult.OK; } };
                grid.CellDoubleClick += (s, e) => pick();
                grid.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { e.Handled = true; pick(); } };
                filter.KeyDown += (s, e) =>
                {
                    if (e.KeyCode == Keys.Enter) { e.Handled = true; e.SuppressKeyPress = true; pick(); }
                    else if (e.KeyCode == Keys.Down) { e.Handled = true; grid.Focus(); }
                };
                f.KeyPreview = true;
                f.KeyDown += (s, e) => { if (e.KeyCode == Keys.Escape) f.DialogResult = DialogResult.Cancel; };
                if (f.ShowDialog() == DialogResult.OK && chosen != null) { strIn = chosen; return true; }
            }
            return false;
        }
    }

    public partial class FRM__CHIL : Form
    {
        public CLE__APP oApp;
        public CLE__MENU oMenu;
        public INT__SCRIPT oScript;
        public CLE__EVNT oSharedControls;
        public string DittaCorrente = "";
        public string strComando = "";
        // The program's file name (e.g. "BNVEBOLL"), from which the host names its reports.
        public string strNomeFile = "";
        public string GctlTipoDoc = "";
        public string HelpContext = "";
        public DataTable dttSmartArt = new DataTable();
        public bool bBatch { get { return oApp != null && oApp.Batch; } }

        public bool NTSActiveFirstOccured;
        public NTSZOOM NTSZOOM { get; } = new NTSZOOM();
        public Control NTSLastControlFocussed { get; set; }

        public DialogResult NTSChiediCancella(string strMsg = "")
        {
            if (oApp == null || oApp.Batch) return DialogResult.Yes;
            return MessageBox.Show(string.IsNullOrEmpty(strMsg) ? "Confermi la cancellazione?" : strMsg, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
        }
        public event EventHandler ActivatedFirst;
        public INT__SCRIPT NTSScript { get { return oScript; } set { oScript = value; } }

        public FRM__CHIL() { KeyPreview = true; }

        // ActivatedFirst: the first activation, or the first showing when no activation comes
        // (a display without a window manager).
        protected override void OnActivated(EventArgs e) { base.OnActivated(e); RaiseActivatedFirst(e); }
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            if (IsHandleCreated && !IsDisposed) BeginInvoke((Action)(() => RaiseActivatedFirst(EventArgs.Empty)));
        }
        void RaiseActivatedFirst(EventArgs e)
        {
            if (NTSActiveFirstOccured || IsDisposed) return;
            NTSActiveFirstOccured = true;
            ActivatedFirst?.Invoke(this, e);
        }

        // Creates (without showing) a form of the plug-in by class name, initialised like this one.
        public Form NTSNewFormModal(string className)
        {
            var t = GetType().Assembly.GetTypes().FirstOrDefault(x => string.Equals(x.Name, className, StringComparison.OrdinalIgnoreCase));
            if (t == null) throw new TypeLoadException(className);
            var f = (Form)Activator.CreateInstance(t);
            if (f is FRM__CHIL c) { c.oApp = oApp; c.oMenu = oMenu; c.oScript = oScript; c.DittaCorrente = DittaCorrente; }
            return f;
        }

        // Role-based customisation of controls (GCTL): no role rules are defined in the stand-in, so
        // each call makes the control (a control, toolbar item, grid view or column) visible, enabled, or both.
        public virtual void GctlSetVisible(object ctl, bool bFiller = false) { GctlSet(ctl, "Visible"); }
        public virtual void GctlSetEnable(object ctl, bool bFiller = false) { GctlSet(ctl, "Enabled"); }
        public virtual void GctlSetVisEnab(object ctl, bool bFiller = false) { GctlSet(ctl, "Visible"); GctlSet(ctl, "Enabled"); }
        static void GctlSet(object ctl, string property)
        {
            var p = ctl?.GetType().GetProperties().FirstOrDefault(x => x.Name == property && x.PropertyType == typeof(bool) && x.CanWrite);
            p?.SetValue(ctl, true);
        }
        public virtual bool GctlControllaOutNotEqual() { return true; }

        // The session is not a remote (SBC) client: files are opened locally by the plug-in.
        public virtual bool IS_ShowFileOnSbc(string file, params bool[] flags) { return false; }

        public virtual string ChiediAChild(string strAsk, string strParams) { return ""; }
        public virtual bool NTSGetDataAutocompletamento(string strTabName, string strDescr, bool IsCrmUser, ref DataSet dsOut) { dsOut = new DataSet(); return false; }

        // Tab order follows the controls' position (top to bottom, left to right).
        public void NTSCorreggiTabIndex(Control root)
        {
            int i = 0;
            foreach (Control c in root.Controls.Cast<Control>().OrderBy(c => c.Top).ThenBy(c => c.Left)) { c.TabIndex = i++; NTSCorreggiTabIndex(c); }
        }

        public void NTSFormClearDataBinding(Control root)
        {
            foreach (Control c in root.Controls) { if (c is INTSBindable) c.DataBindings.Clear(); NTSFormClearDataBinding(c); }
        }

        bool enterAsTab = true;
        public void NTSDisableEnterComeTab() { enterAsTab = false; }
        public void NTSKeyDownEnterNotEmulateTabNow() { skipEnterOnce = true; }
        bool skipEnterOnce;
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (keyData == Keys.Enter && enterAsTab && EnterMovesOn())
            {
                if (skipEnterOnce) { skipEnterOnce = false; return base.ProcessDialogKey(keyData); }
                return SelectNextControl(ActiveControl, true, true, true, true);
            }
            return base.ProcessDialogKey(keyData);
        }

        // Closing a form validates the focused field only, as on Windows (Mono's close validates every field, hidden and
        // disabled ones too, so an empty required one would keep the form open).
        public override bool ValidateChildren()
        {
            Control c = FocusedControl();
            if (c == null || c == this || !c.CausesValidation) return true;
            var e = new CancelEventArgs();
            typeof(Control).GetMethod("OnValidating", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(c, new object[] { e });
            if (!e.Cancel) typeof(Control).GetMethod("OnValidated", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(c, new object[] { EventArgs.Empty });
            return !e.Cancel;
        }

        // The control that has the focus, inside nested containers.
        Control FocusedControl()
        {
            Control c = ActiveControl;
            while (c is ContainerControl cc && cc.ActiveControl != null) c = cc.ActiveControl;
            return c;
        }

        // Enter acts as Tab on plain fields: not on buttons, grids or multi-line text.
        bool EnterMovesOn()
        {
            Control c = FocusedControl();
            for (var p = c; p != null && p != this; p = p.Parent)
                if (p is Button || p is DataGridView || p is DevExpress.XtraGrid.GridControl || p is ListBox || (p is TextBoxBase tb && tb.Multiline)) return false;
            return c != null;
        }

        public Control NTSFindControlByName(Control root, string name)
        {
            var found = root.Controls.Find(name, true);
            return found.Length > 0 ? found[0] : null;
        }

        public Control NTSFindControlForZoom()
        {
            var c = FocusedControl();
            for (; c != null; c = c.Parent) if (c is INTSZoomable || c is DevExpress.XtraGrid.GridControl) return c;
            return null;
        }

        // Shows the zoom of the focused field with a starting value.
        public virtual bool SetFastZoom(string value, CLE__CLDP param) { NTSZOOM.strIn = value ?? ""; NTSCallStandardZoom(); return true; }

        // Asks whether to save pending changes; returns the answer (Yes when there is nothing to save).
        public DialogResult NTSChiediSalva(object sender = null, bool bChanged = true, bool bCancel = true, string strMsg = "")
        {
            if (!bChanged) return DialogResult.Yes;
            if (oApp == null || oApp.Batch) return DialogResult.Yes;
            return MessageBox.Show(string.IsNullOrEmpty(strMsg) ? "Salvare le modifiche?" : strMsg, Text, bCancel ? MessageBoxButtons.YesNoCancel : MessageBoxButtons.YesNo, MessageBoxIcon.Question);
        }

        public bool NTSRipristinaNuovoSenzaModifiche(bool bChanged, BindingSource bs)
        {
            if (bChanged || bs?.Current == null) return false;
            if (bs.Current is DataRowView drv && drv.Row.RowState == DataRowState.Added) { bs.CancelEdit(); drv.Row.Delete(); return true; }
            return false;
        }

        public bool TestSerieMaxLen(string serie, bool bMsg)
        {
            if ((serie ?? "").Length <= CLN__STD.SerieMaxLen) return true;
            if (bMsg) oApp?.MsgBoxExclamation("La serie supera la lunghezza massima di " + CLN__STD.SerieMaxLen + " caratteri");
            return false;
        }

        public virtual void GestisciEventiEntity(object sender, ref NTSEventArgs e)
        {
            if (e == null || string.IsNullOrEmpty(e.Message) || oApp == null) return;
            // An event of a type of its own tells the form something (GRIAGG "table§column" changed, 024's SELTUTTO S/N,
            // AGGLBLS progress...): no message. Messages come with no type, MSG_* or ERROR.
            if (e.TipoEvento != "" && !e.TipoEvento.StartsWith("MSG_", StringComparison.OrdinalIgnoreCase) && e.TipoEvento != "ERROR") return;
            if (e.TipoEvento.StartsWith("MSG_YESNO", StringComparison.OrdinalIgnoreCase))
                e.RetValue = oApp.MsgBoxInfoYesNo_DefNo(e.Message) == DialogResult.Yes ? "Y" : "N";
            else if (e.TipoEvento.StartsWith("MSG_ERR", StringComparison.OrdinalIgnoreCase)) oApp.MsgBoxErr(e.Message);
            else oApp.MsgBoxInfo(e.Message);
        }

        public void InitControlsBeginEndInit(Control ctl, bool bEnd)
        {
            foreach (Control c in ctl.Controls)
            {
                if (c is ISupportInitialize si) { if (bEnd) si.EndInit(); else si.BeginInit(); }
                InitControlsBeginEndInit(c, bEnd);
            }
        }

        // Script points of the host: no scripts are installed with the stand-in.
        public virtual object NTSScriptExec(string name, object sender, object args = null) { return oScript?.Exec(name, sender); }

        public virtual void GctlSetRoules() { }
        public virtual void GctlApplicaDefaultValue(bool bFiller = false) { }

        // F5 on a field: raises the field's zoom (its ButtonClick / NTSZoom handler).
        public virtual void NTSCallStandardZoom()
        {
            var c = FocusedControl();
            for (; c != null; c = c.Parent) if (c is INTSZoomable z) { z.NTSZoom(); return; }
        }

        // Commits the pending edit of the focused field (or grid row) to its binding, as leaving it would.
        public virtual bool ValidaLastControl()
        {
            var c = FocusedControl();
            for (; c != null && c != this; c = c.Parent)
            {
                if (c is DevExpress.XtraGrid.GridControl g) (g.MainView as DevExpress.XtraGrid.Views.Base.ColumnView)?.UpdateCurrentRow();
                foreach (Binding b in c.DataBindings) b.WriteValue();
            }
            return true;
        }

        // Binds each control whose NTSDbField names a column of the source to that column.
        public void NTSFormAddDataBinding(BindingSource bs, Control root)
        {
            foreach (Control c in root.Controls)
            {
                if (c is INTSBindable b && !string.IsNullOrEmpty(b.NTSDbField))
                {
                    string col = b.NTSDbField.Contains(".") ? b.NTSDbField.Substring(b.NTSDbField.LastIndexOf('.') + 1) : b.NTSDbField;
                    // Fields of another table (e.g. a search box's "tabella.lista") are not bound to this source.
                    if (bs.GetItemProperties(null).Find(col, true) == null) { NTSFormAddDataBinding(bs, c); continue; }
                    c.DataBindings.Clear();
                    c.DataBindings.Add(b.BindingProperty, bs, col, true, DataSourceUpdateMode.OnValidation);
                }
                NTSFormAddDataBinding(bs, c);
            }
        }

        public string GestErr(object ex, object sender, string strExtra = "") { return CLN__STD.GestErr(ex, ref sender, strExtra); }

        // Report selection formulas: the host's report engine is not available, the formula stays as written.
        public string CrpeResolveFormula(object sender, string formula, string selection = "") { return string.IsNullOrEmpty(selection) ? formula : selection; }

    }

    public interface INTSBindable
    {
        string NTSDbField { get; set; }
        string BindingProperty { get; }
    }

    public interface INTSZoomable { void NTSZoom(); }
}
