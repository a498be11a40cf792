// Stands in for the host ERP's child-form base class FRM__CHIL: the session objects (oApp, oMenu,
// oScript), the current company, error handling, control data binding (NTSDbField) and the hooks the
// host calls (script points, default values, zoom, batch runs).
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace SytaVan
{
    public static class NTSZOOM
    {
        // Value handed back by the last zoom (search) window.
        public static string strIn = "";
        public static string ZoomStrIn = "";
        public static string GetNomeProgForGest(string zoom) { return zoom; }
    }

    public class FRM__CHIL : Form
    {
        public CLE__APP oApp;
        public CLE__MENU oMenu;
        public INT__SCRIPT oScript;
        public CLE__EVNT oSharedControls;
        public string DittaCorrente = "";
        public string strComando = "";
        public string GctlTipoDoc = "";
        public DataTable dttSmartArt = new DataTable();
        public bool bBatch { get { return oApp != null && oApp.Batch; } }

        public FRM__CHIL() { KeyPreview = true; }

        public virtual void GestisciEventiEntity(object sender, ref NTSEventArgs e)
        {
            if (e == null || string.IsNullOrEmpty(e.Message) || oApp == null) return;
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
            var c = ActiveControl;
            while (c is ContainerControl cc && cc.ActiveControl != null) c = cc.ActiveControl;
            for (; c != null; c = c.Parent) if (c is INTSZoomable z) { z.NTSZoom(); return; }
        }

        // Validates the control that has the focus, as leaving it would.
        public virtual bool ValidaLastControl() { return Validate(); }

        // Binds each control whose NTSDbField names a column of the source to that column.
        public void NTSFormAddDataBinding(BindingSource bs, Control root)
        {
            foreach (Control c in root.Controls)
            {
                if (c is INTSBindable b && !string.IsNullOrEmpty(b.NTSDbField))
                {
                    string col = b.NTSDbField.Contains(".") ? b.NTSDbField.Substring(b.NTSDbField.LastIndexOf('.') + 1) : b.NTSDbField;
                    c.DataBindings.Clear();
                    c.DataBindings.Add(b.BindingProperty, bs, col, true, DataSourceUpdateMode.OnValidation);
                }
                NTSFormAddDataBinding(bs, c);
            }
        }

        public void GestErr(object ex, object sender, string strExtra = "") { CLN__STD.GestErr(ex, sender, strExtra); }

        // Batch mode: the launcher has set oApp.Batch and oApp.AvvioProgrammaParametri; the form's
        // Load handler reads the parameters and does its work; the form is then closed.
        public virtual void RunBatch()
        {
            CreateControl();
            OnLoad(EventArgs.Empty);
            OnShown(EventArgs.Empty);
            Close();
            Dispose();
        }
    }

    public interface INTSBindable
    {
        string NTSDbField { get; set; }
        string BindingProperty { get; }
    }

    public interface INTSZoomable { void NTSZoom(); }
}
