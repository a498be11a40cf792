// Stands in for the host ERP's application object CLE__APP (oApp: session, directories, number
// formats, message boxes, database connections) and its menu object CLE__MENU (oMenu: opening
// child programs by name, settings and recent values kept in the ERP database, code validation).
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

namespace SytaVan
{
    public class CLE__APP
    {
        public enum DBTIPO { DBAZI, BD, DBGEN, DBPRC, DB_PC, MASTER, GESCOM, ADO, BACKEND, IMPORT_RICERCA, stringa_di_connessione }
        public enum APP_ERR_LEVEL { Nessuno, Info, Warning, Errore }

        public static CLE__APP Current { get; private set; }
        public CLE__APP() { Current = this; }

        // The ERP database connection (set by the launcher from its settings).
        public string ConnectionString { get; set; } = "";
        public CLA__DBAS Db { get; set; } = new CLS.CLDserver.CLA__DBAS();
        public CLA__DBAS DbAp { get; set; } = new CLS.CLDserver.CLA__DBAS();
        public CLA__USER User { get; set; } = new CLA__USER();
        public CLE__MENU oMenu { get; set; }
        public string Ditta { get; set; } = "";
        public string Profilo { get; set; } = "Business";
        public bool Batch { get; set; }
        public string AvvioProgrammaParametri { get; set; } = "";
        public string AscDir { get; set; } = Path.GetTempPath();
        public string NetDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string ServerDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string ChildImageDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string RptDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string ErrorLogFile { get; set; } = Path.Combine(Path.GetTempPath(), "SytaVanHost.log");
        public object InfoError { get; set; }
        public string FormatImporti { get; set; } = "#,##0.00";
        public string FormatImpVal { get; set; } = "#,##0.00";
        public string FormatQta { get; set; } = "#,##0.000";
        public string FormatPrzUn { get; set; } = "#,##0.00000";
        public string FormatSconti { get; set; } = "#,##0.00";
        public int ValutaCorrente { get; set; }
        public bool bSuonoMsgBox { get; set; }
        public string BUSNET_VERSION { get; set; } = "";
        public string BUSNET_SERVICERELEASE { get; set; } = "";
        CLA__ACTKEY actKey;
        public CLA__ACTKEY ActKey { get { return actKey ?? (actKey = new CLA__ACTKEY(this)); } }

        // The host's process connection string.
        public string PrcConnect { get { return ConnectionString; } }

        public SqlConnection OpenConnection(DBTIPO tipo = DBTIPO.DBAZI)
        {
            var c = new SqlConnection(ConnectionFor(tipo));
            c.Open();
            return c;
        }

        // Every kind of database is the ERP database here: the host's MASTER database holds the suite's objects too
        // (the e-invoice storage asks it for the new general-data id).
        public string ConnectionFor(DBTIPO tipo) { return ConnectionString; }

        // Translation hook: texts are shown as written.
        public string Tr(ref object sender, long id, string text) { return text; }

        // Whether the activity log is written (off unless the launcher's settings say so).
        public bool ScriviActlogD { get; set; }

        DialogResult Box(string text, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton def, DialogResult batchAnswer)
        {
            if (Batch) { CLN__STD.WriteLog(ErrorLogFile, text); return batchAnswer; }
            return MessageBox.Show(text, Application.ProductName, buttons, icon, def);
        }

        public void MsgBoxInfo(string text) { Box(text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, DialogResult.OK); }
        public void MsgBoxErr(string text) { Box(text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, DialogResult.OK); }
        public void MsgBoxExclamation(string text) { Box(text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, DialogResult.OK); }
        public DialogResult MsgBoxInfoYesNo_DefNo(string text) { return Box(text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.No); }
        public DialogResult MsgBoxInfoYesNo_DefYes(string text) { return Box(text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, DialogResult.Yes); }
        public DialogResult MsgBoxInfoYesNoCancel_DefNo(string text) { return Box(text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.No); }
        public DialogResult MsgBoxInfoOkCancel_DefOk(string text) { return Box(text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, DialogResult.OK); }
        public DialogResult MsgBoxInfoOkCancel_DefCancel(string text) { return Box(text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.Cancel); }
    }

    // Activation data of the host: read from the host's own settings (REGPROP, section
    // <profile>\ActKey); without them nothing is active. No key is made here.
    public class CLA__ACTKEY
    {
        readonly CLE__APP app;
        internal CLA__ACTKEY(CLE__APP app) { this.app = app; }
        string Read(string key, string def) { return app.oMenu == null ? def : app.oMenu.GetSettingBus("Business", app.Profilo + "\\ActKey", ".", key, def, " ", def); }
        public string MultiKey { get { return Read("MultiKey", "N"); } }
        public long ModuliExtAzienda { get { return CLN__STD.NTSCLng(Read("ModuliExtAzienda", "0")); } }
        public long Moduli { get { return CLN__STD.NTSCLng(Read("Moduli", "0")); } }
    }

    public class CLE__MENU
    {
        public CLE__MENU() { }
        public CLE__MENU(CLE__APP app) { App = app; app.oMenu = this; }
        public CLE__APP App { get; set; }
        public object oCleComm { get; set; }
        public object oCrpe { get; set; }
        public Form MdiParent { get; set; }
        public List<Form> OpenChildren { get; } = new List<Form>();

        // ---- database helpers ----
        public DataTable Query(string sql, params object[] args)
        {
            using (var c = App.OpenConnection())
            using (var cmd = new SqlCommand(sql, c))
            {
                for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
                var t = new DataTable();
                new SqlDataAdapter(cmd).Fill(t);
                return t;
            }
        }

        internal int Exec(string sql, params object[] args)
        {
            using (var c = App.OpenConnection())
            using (var cmd = new SqlCommand(sql, c))
            {
                for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
                return cmd.ExecuteNonQuery();
            }
        }

        // ---- settings and recent values (table REGPROP: program, section, sub-section, key, user, company) ----
        public string GetSettingBus(string prog, string section, string sub, string key, string strDefault, string ditta = " ", string strDefault2 = "")
        {
            try
            {
                // The user's own value first, then the one for all users; within each, the company's, then all companies'.
                var t = Query("SELECT rp_valprop FROM REGPROP WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3 AND rp_idut IN (@p4, '') AND rp_idaz IN (@p5, '') ORDER BY rp_idut DESC, rp_idaz DESC",
                    prog, section, sub, key, App.User.Nome, (ditta ?? "").Trim());
                // A "." or empty first default is a placeholder: the value then defaults to the last argument.
                return t.Rows.Count > 0 ? CLN__STD.NTSCStr(t.Rows[0][0]) : (strDefault == "." || strDefault == "") && !string.IsNullOrEmpty(strDefault2) ? strDefault2 : strDefault;
            }
            catch (Exception ex)
            {
                CLN__STD.WriteLog(App.ErrorLogFile, "GetSettingBus: " + ex.Message);
                return strDefault;
            }
        }


        public string GetSettingBusDitt(string ditta, string prog, string section, string sub, string key, string strDefault, string flag, string strDefault2)
        {
            return GetSettingBus(prog, section, sub, key, strDefault, ditta, strDefault2);
        }

        // bUser: the value belongs to the current user (else to all users).
        public bool SaveSettingBus(string prog, string section, string sub, string key, string value, string ditta, bool bUser = false, bool bFiller = false, bool bFiller2 = false)
        {
            try
            {
                string user = bUser ? App.User.Nome : "";
                string d = (ditta ?? "").Trim();
                if (Exec("UPDATE REGPROP SET rp_valprop = @p6 WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3 AND rp_idut = @p4 AND rp_idaz = @p5",
                        prog, section, sub, key, user, d, value ?? "") == 0)
                    Exec("INSERT INTO REGPROP (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_idut, rp_idaz, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                        prog, section, sub, key, user, d, value ?? "");
                return true;
            }
            catch (Exception ex)
            {
                CLN__STD.WriteLog(App.ErrorLogFile, "SaveSettingBus: " + ex.Message);
                return false;
            }
        }


        // ---- code validation against the host's tables ----
        public bool ValCodiceDb(string codice, string ditta, string tabella, string tipo, ref string descr, ref object dtt, string p1 = "", string p2 = "", string p3 = "")
        {
            return CLD__BASE.ValCodice(App, codice, ditta, tabella, tipo, ref descr, ref dtt, p1);
        }

        public int TrovaNdec(string format) { int i = (format ?? "").IndexOf('.'); return i < 0 ? 0 : format.Length - i - 1; }

        // ---- child programs ----
        // Opens the child form className from assembly assemblyName (the class's own name when that
        // is empty), calls its Init(menu, param, ditta) and shows it (modal when bModal).
        public object RunChild(string nameSpace, string className, string title, string ditta, string filler, string assemblyName,
            object param, string strComando, bool bModal, bool bNewInstance)
        {
            int posi = 0;
            object panel = null;
            return RunChild(nameSpace, className, title, ditta, filler, assemblyName, param, strComando, bModal, bNewInstance, ref posi, panel);
        }

        public object RunChild(string nameSpace, string className, string title, string ditta, string filler, string assemblyName,
            object param, string strComando, bool bModal, bool bNewInstance, ref int posi, object panel)
        {
            var frm = NTSNewForm(nameSpace, className, assemblyName, param, ditta);
            if (frm == null) return null;
            if (!string.IsNullOrEmpty(title)) frm.Text = title;
            if (frm is FRM__CHIL ch) ch.strComando = strComando ?? "";
            if (bModal) frm.ShowDialog(MdiParent);
            else
            {
                if (MdiParent != null && MdiParent.IsMdiContainer) frm.MdiParent = MdiParent;
                OpenChildren.Add(frm);
                frm.FormClosed += (s, e) => OpenChildren.Remove(frm);
                frm.Show();
            }
            return frm;
        }

        public Form NTSNewForm(string nameSpace, string className, string assemblyName, object param, string ditta)
        {
            string asm = string.IsNullOrEmpty(assemblyName) ? "BN" + className.Substring(Math.Min(3, className.Length)) : assemblyName;
            // A program's class (RunChild("BSVEBOLL", "CLSVEBOLL", ...)) opens that program's form FRMxxxx.
            if (className.StartsWith("CLS", StringComparison.OrdinalIgnoreCase)) className = "FRM" + className.Substring(3);
            var o = CLN__STD.CreateByName(asm, className, App.NetDir, App.ServerDir);
            var frm = o as Form;
            if (frm == null) throw new InvalidOperationException(className + " is not a form");
            var init = o.GetType().GetMethods().FirstOrDefaultInit();
            if (init != null)
            {
                var ps = init.GetParameters();
                var args = new object[ps.Length];
                args[0] = this;
                for (int i = 1; i < ps.Length; i++)
                {
                    var pt = ps[i].ParameterType.GetElementTypeOrSelf();
                    if (pt == typeof(CLE__CLDP) && (param == null || param is CLE__CLDP)) args[i] = param;
                    else if (pt == typeof(string)) args[i] = ps[i].Name.Equals("Ditta", StringComparison.OrdinalIgnoreCase) ? ditta : (ps[i].HasDefaultValue ? ps[i].DefaultValue : "");
                    else if (ps[i].HasDefaultValue) args[i] = ps[i].DefaultValue;
                    else args[i] = param != null && pt.IsInstanceOfType(param) ? param : null;
                }
                var ok = init.Invoke(o, args);
                if (ok is bool b && !b) { frm.Dispose(); return null; }
            }
            return frm;
        }

        public Form NTSNewFormModal(string className, string assemblyName, CLE__CLDP param, string ditta)
        {
            var f = NTSNewForm("SytaVan", className, assemblyName, param, ditta);
            f?.ShowDialog(MdiParent);
            return f;
        }

        // ---- reports: the host's report engine is not available here ----
        public int ReportPEInit(params object[] args) { return Unavailable("ReportPEInit"); }
        public int ReportPEVai(params object[] args) { return Unavailable("ReportPEVai"); }
        public int ReportPEVaiPDF(params object[] args) { return Unavailable("ReportPEVaiPDF"); }
        public int ReportPEClosePDF(params object[] args) { return 0; }
        public int ReportPDF(params object[] args) { return Unavailable("ReportPDF"); }
        public bool ReportbPDF { get; set; }
        public bool PESetFormula(params object[] args) { return false; }
        public bool PESetSelectionFormula(params object[] args) { return false; }

        int Unavailable(string what)
        {
            CLN__STD.WriteLog(App.ErrorLogFile, what + ": the report engine of the host is not available.");
            return 0;
        }
    }

    static class InitFinder
    {
        // The child form's Init whose first parameter is the menu object.
        internal static MethodInfo FirstOrDefaultInit(this MethodInfo[] ms)
        {
            MethodInfo best = null;
            foreach (var m in ms)
            {
                if (m.Name != "Init") continue;
                var ps = m.GetParameters();
                if (ps.Length == 0 || !ps[0].ParameterType.GetElementTypeOrSelf().IsAssignableFrom(typeof(CLE__MENU))) continue;
                if (best == null || ps.Length < best.GetParameters().Length) best = m;
            }
            return best;
        }

        internal static Type GetElementTypeOrSelf(this Type t) { return t.IsByRef ? t.GetElementType() : t; }
    }

    // The host's versions, as the main version number that CLE__APP.BUSNET_VERSION holds.
    public enum eVersion
    {
        e_22_R2 = 22,
    }
}
