// Stands in for the host ERP's entity base classes CLE__BASN and CLE__BASE: the Init life cycle that
// loads the data class by name (strNomeDal, e.g. BDHHBUSF -> CLDHHBUSF), events to the form
// (RemoteEvent), and for CLE__BASN the shared DataSet with column events, Nuovo/Salva/Ripristina.
using System;
using System.Data;

namespace SytaVan
{
    public class CLE__BASN : IDisposable
    {
        public CLE__APP oApp;
        public INT__SCRIPT oScript;
        public object oCleComm;
        public CLD__BASE ocldBase;
        public string strNomeDal = "BD__BASE";
        public string strDittaCorrente = "";
        public string strTabella = "";
        public object FormChiamante;
        public DataSet dsShared;
        public bool bHasChanges;
        public bool RecordIsChanged { get { return bHasChanges; } set { bHasChanges = value; } }
        public CLU__CLIE.Enum_ModoClasse nEditMode;
        public string strPrevCelValue = "";
        public event NTSEventHandler RemoteEvent;

        public string strNomeTabella { get { return strTabella; } set { strTabella = value; } }
        public string strActLog = "", strActLogProg = "", strActLogNomOggLog = "", strActLogDesLog = "";
        public string LogFileName = "";
        public bool LogError;
        public bool bInit;

        public bool Init(CLE__APP App, INT__SCRIPT oScriptEngine, object oCleLbmenu) { return Init(ref App, ref oScriptEngine, ref oCleLbmenu, "", false, "", ""); }
        public bool Init(CLE__APP App, INT__SCRIPT oScriptEngine, object oCleLbmenu, string strTabella, bool bRemoting = false) { return Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bRemoting, "", ""); }

        public virtual bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort)
        {
            oApp = App;
            oScript = oScriptEngine;
            oCleComm = oCleLbmenu;
            this.strTabella = strTabella ?? "";
            strDittaCorrente = App?.Ditta ?? "";
            if (!string.IsNullOrEmpty(strNomeDal) && strNomeDal != "BD__BASE")
                ocldBase = (CLD__BASE)CLN__STD.CreateByName(strNomeDal, "CL" + strNomeDal.Substring(1), App?.NetDir, App?.ServerDir);
            else ocldBase = new CLD__BASE();
            ocldBase.Init(App);
            return true;
        }

        public virtual void BeforeColUpdate(object sender, DataColumnChangeEventArgs e) { }
        public virtual void AfterColUpdate(object sender, DataColumnChangeEventArgs e) { }
        public virtual void SetDefaultValue(ref DataSet ds) { }
        public virtual string ChiediAChild(string strAsk, string strParams) { return ""; }
        public virtual void GestisciEventiEntity(object sender, ref NTSEventArgs e) { ThrowRemoteEvent(ref e); }

        public virtual bool NTSGetDataAutocompletamento(string strTabName, string strDescr, bool IsCrmUser, ref DataSet dsOut)
        {
            dsOut = new DataSet();
            return false;
        }

        // Script hook that may veto an action: no scripts are installed, so nothing is vetoed.
        public virtual bool Eval(string action) { return true; }

        public string GestError(object ex, object sender, string strExtra = "", object infoError = null, string strLogFile = "", bool bThrow = false)
        {
            return CLN__STD.GestError(ex, sender, strExtra, infoError ?? oApp?.InfoError, string.IsNullOrEmpty(strLogFile) ? oApp?.ErrorLogFile : strLogFile, bThrow);
        }

        // Errors are passed on to the caller (the host rethrows them as NTSException).
        public virtual bool GestErrorCallThrow() { return true; }

        // Module masks of the company: from the host's settings (REGPROP <profile>\ActKey, per
        // company); nothing is active without them. No key is made here.
        long Mask(string key, string ditta) { return oApp?.oMenu == null ? 0 : CLN__STD.NTSCLng(oApp.oMenu.GetSettingBus("Business", oApp.Profilo + "\\ActKey", ".", key, "0", ditta, "0")); }
        public virtual long ModuliDittaDitt(string ditta) { return Mask("ModuliDitta", ditta); }
        public virtual long ModuliExtDittaDitt(string ditta) { return Mask("ModuliExtDitta", ditta); }
        public virtual long ModuliSupDittaDitt(string ditta) { return Mask("ModuliSupDitta", ditta); }

        public virtual void ThrowRemoteEvent(ref NTSEventArgs e)
        {
            if (RemoteEvent != null) RemoteEvent(this, ref e);
            else if (e != null && !string.IsNullOrEmpty(e.Message) && oApp != null)
            {
                if (e.TipoEvento.StartsWith("MSG_YESNO", StringComparison.OrdinalIgnoreCase))
                    e.RetValue = oApp.MsgBoxInfoYesNo_DefNo(e.Message) == System.Windows.Forms.DialogResult.Yes ? "Y" : "N";
                else oApp.MsgBoxInfo(e.Message);
            }
        }

        public virtual void LogWrite(string text, bool bErr = false) { if (bErr) LogError = true; CLN__STD.WriteLog(string.IsNullOrEmpty(LogFileName) ? oApp?.ErrorLogFile : LogFileName, text); }
        public virtual void LogStart(string prog, string text = "", bool bFiller = false) { LogWrite(prog + " start " + text); }
        public virtual void LogStop() { LogWrite("stop"); }

        public string NomeTabellaPrincipale = "";

        public virtual bool Apri(string strDitta, ref DataSet ds)
        {
            strDittaCorrente = strDitta;
            dsShared = ds;
            AttachColumnEvents();
            bHasChanges = false;
            return true;
        }

        // Wires the shared tables' column events to BeforeColUpdate/AfterColUpdate.
        protected internal void AttachColumnEvents()
        {
            if (dsShared == null) return;
            foreach (DataTable t in dsShared.Tables)
            {
                t.ColumnChanging -= OnColumnChanging;
                t.ColumnChanging += OnColumnChanging;
                t.ColumnChanged -= OnColumnChanged;
                t.ColumnChanged += OnColumnChanged;
            }
        }

        void OnColumnChanging(object sender, DataColumnChangeEventArgs e) { BeforeColUpdate(sender, e); }
        void OnColumnChanged(object sender, DataColumnChangeEventArgs e) { bHasChanges = true; AfterColUpdate(sender, e); }

        public virtual bool TestPreSalva() { return true; }

        public virtual bool Nuovo()
        {
            if (dsShared == null) return false;
            foreach (DataTable t in dsShared.Tables) t.Clear();
            SetDefaultValue(ref dsShared);
            bHasChanges = false;
            return true;
        }

        // Commits the pending changes of the shared DataSet (the derived class writes them).
        public virtual bool Salva(bool bDelete)
        {
            if (!bDelete && !TestPreSalva()) return false;
            dsShared?.AcceptChanges();
            bHasChanges = false;
            return true;
        }

        public bool Salva() { return Salva(false); }

        // Undoes the pending changes of the shared DataSet.
        public virtual bool Ripristina(int nRow, string strFilter)
        {
            dsShared?.RejectChanges();
            bHasChanges = false;
            return true;
        }

        public virtual void Dispose() { ocldBase?.Dispose(); }
    }

    // Entities of both kinds share one base: CLE__BASE is a CLE__BASN (code casts either way up).
    public class CLE__BASE : CLE__BASN
    {
    }
}
