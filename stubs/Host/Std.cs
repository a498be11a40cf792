// Stands in for the host ERP's standard helper module CLN__STD (conversions, SQL literals, loading
// the business classes of a plug-in by name, error handling) and its small shared types
// (NTSException, NTSEventArgs, CLE__CLDP, CLE__EVNT, INT__SCRIPT, CLA__DBAS).
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
    [StandardModule]
    public static partial class CLN__STD
    {
        static readonly CultureInfo It = CultureInfo.CurrentCulture;

        static bool IsNull(object o) { return o == null || o is DBNull; }

        public static string NTSCStr(object o) { return IsNull(o) ? "" : (o is DateTime d ? d.ToString(It) : Convert.ToString(o, It)); }
        public static string NTSCStr(object o, int length) { var s = NTSCStr(o); return s.Length > length ? s.Substring(0, length) : s; }

        static decimal Num(object o)
        {
            if (IsNull(o)) return 0;
            if (o is bool b) return b ? -1 : 0;
            if (o is string s)
            {
                s = s.Trim();
                if (s.Length == 0) return 0;
                decimal d;
                if (decimal.TryParse(s, NumberStyles.Any, It, out d)) return d;
                if (decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return d;
                return 0;
            }
            try { return Convert.ToDecimal(o, It); } catch (Exception) { return 0; }
        }

        public static int NTSCInt(object o) { return (int)Math.Round(Num(o), MidpointRounding.ToEven); }
        public static long NTSCLng(object o) { return (long)Math.Round(Num(o), MidpointRounding.ToEven); }
        public static decimal NTSCDec(object o) { return Num(o); }
        public static double NTSCDbl(object o) { return (double)Num(o); }
        public static bool NTSCBool(object o)
        {
            if (IsNull(o)) return false;
            if (o is bool b) return b;
            var s = Convert.ToString(o, It).Trim();
            if (s.Equals("S", StringComparison.OrdinalIgnoreCase) || s.Equals("True", StringComparison.OrdinalIgnoreCase)) return true;
            return Num(o) != 0;
        }

        // An empty or invalid date is the host's null date 01/01/1900.
        public static readonly DateTime NullDate = new DateTime(1900, 1, 1);
        public static DateTime NTSCDate(object o)
        {
            if (IsNull(o)) return NullDate;
            if (o is DateTime d) return d;
            DateTime r;
            var s = Convert.ToString(o, It).Trim();
            if (DateTime.TryParse(s, It, DateTimeStyles.None, out r)) return r;
            if (DateTime.TryParseExact(s, new[] { "yyyyMMdd", "ddMMyyyy", "ddMMyy", "yyyy-MM-dd" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out r)) return r;
            return NullDate;
        }

        public static string CStrSQL(object o) { return "'" + NTSCStr(o).Replace("'", "''") + "'"; }
        public static string CStrSQL(object o, int length) { return "'" + NTSCStr(o, length).Replace("'", "''") + "'"; }
        public static string CDataSQL(object o) { return "'" + NTSCDate(o).ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "'"; }
        public static string CDataOraSQL(object o) { return "'" + NTSCDate(o).ToString("yyyyMMdd HH:mm:ss", CultureInfo.InvariantCulture) + "'"; }
        public static string CDblSQL(object o) { return NTSCDec(o).ToString(CultureInfo.InvariantCulture); }
        public static string CDecSQL(object o) { return CDblSQL(o); }
        public static string CIntSQL(object o) { return NTSCInt(o).ToString(CultureInfo.InvariantCulture); }

        // Loads the business class of a plug-in by name: the assembly named beName (beName.dll beside
        // the program, or in netDir/serverDir) and in it the class SytaVan.CL + the name without its
        // "B" prefix (BEQQZNSO -> CLEQQZNSO, BDHHBUSF -> CLDHHBUSF). bnName names the form's assembly and
        // is not needed to make the class ("***" when there is none).
        public static bool NTSIstanziaDll(string serverDir, string netDir, string bnName, string beName, ref object retVal, ref string strErr)
        {
            return NTSIstanziaDll(serverDir, netDir, bnName, beName, ref retVal, ref strErr, false, "", "");
        }

        public static bool NTSIstanziaDll(string serverDir, string netDir, string bnName, string beName, ref object retVal, ref string strErr, bool bRemoting, string strRemoteServer, string strRemotePort)
        {
            try
            {
                retVal = CreateByName(beName, "CL" + beName.Substring(1), serverDir, netDir);
                return true;
            }
            catch (Exception ex)
            {
                strErr = (ex is TargetInvocationException && ex.InnerException != null ? ex.InnerException : ex).Message;
                retVal = null;
                return false;
            }
        }

        internal static Assembly LoadAssembly(string name, params string[] dirs)
        {
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
                if (string.Equals(a.GetName().Name, name, StringComparison.OrdinalIgnoreCase)) return a;
            var tried = new List<string> { AppDomain.CurrentDomain.BaseDirectory };
            tried.AddRange(dirs);
            foreach (var d in tried)
            {
                if (string.IsNullOrEmpty(d)) continue;
                var p = Path.Combine(d, name + ".dll");
                if (File.Exists(p)) return Assembly.LoadFrom(p);
            }
            return Assembly.Load(name);
        }

        internal static object CreateByName(string assemblyName, string className, params string[] dirs)
        {
            var asm = LoadAssembly(assemblyName, dirs);
            var t = asm.GetType("SytaVan." + className, false, true) ?? asm.GetType(className, false, true);
            if (t == null)
                foreach (var x in asm.GetTypes()) if (string.Equals(x.Name, className, StringComparison.OrdinalIgnoreCase)) { t = x; break; }
            if (t == null) throw new TypeLoadException("Class " + className + " not found in " + assemblyName);
            return Activator.CreateInstance(t);
        }

        // Writes the error to the log file and returns its text; rethrows when bThrow says so.
        public static string GestError(object ex, object sender) { return GestError(ex, sender, "", null, "", false); }
        public static string GestError(object ex, object sender, string strExtra) { return GestError(ex, sender, strExtra, null, "", false); }
        public static string GestError(object ex, object sender, string strExtra, object infoError) { return GestError(ex, sender, strExtra, infoError, "", false); }
        public static string GestError(object ex, object sender, string strExtra, object infoError, string strLogFile) { return GestError(ex, sender, strExtra, infoError, strLogFile, false); }
        public static string GestError(object ex, object sender, string strExtra, object infoError, string strLogFile, bool bThrow)
        {
            string msg;
            if (ex is Exception e) msg = e.Message;
            else if (ex is Microsoft.VisualBasic.ErrObject eo) msg = eo.Description;
            else msg = Convert.ToString(ex);
            string where = sender == null ? "" : sender.GetType().Name;
            string text = msg + (string.IsNullOrEmpty(strExtra) ? "" : " " + strExtra);
            WriteLog(strLogFile, where + ": " + text + Environment.NewLine + (ex as Exception)?.StackTrace);
            return text;
        }

        internal static void WriteLog(string file, string text)
        {
            try
            {
                if (string.IsNullOrEmpty(file)) file = Path.Combine(Path.GetTempPath(), "SytaVanHost.log");
                File.AppendAllText(file, DateTime.Now.ToString("s") + " " + text + Environment.NewLine);
            }
            catch (Exception) { }
        }

        public static void GestErr(object ex, object sender) { GestErr(ex, sender, ""); }
        public static void GestErr(object ex, object sender, string strExtra)
        {
            var text = GestError(ex, sender, strExtra);
            if (CLE__APP.Current == null || !CLE__APP.Current.Batch) MessageBox.Show(text, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        // Host settings kept in the ERP database (table REGEDIT) when connected, else in memory.
        public static string GetSettingReg(string appName, string section, string key, string strDefault)
        {
            var m = CLE__APP.Current?.oMenu;
            if (m != null) return m.GetSettingBus(appName, section, ".", key, strDefault, " ", strDefault);
            return strDefault;
        }

        public static void SaveSettingReg(string appName, string section, string key, string value)
        {
            CLE__APP.Current?.oMenu?.SaveSettingBus(appName, section, ".", key, value, " ", false, false);
        }
    }

    public class NTSException : Exception
    {
        public NTSException() { }
        public NTSException(string message) : base(message) { }
        public NTSException(string message, Exception inner) : base(message, inner) { }
    }

    public class NTSEventArgs : EventArgs
    {
        public NTSEventArgs() { }
        public NTSEventArgs(string tipoEvento, string message) { TipoEvento = tipoEvento; Message = message; }
        public string TipoEvento { get; set; } = "";
        public string Message { get; set; } = "";
        public string RetValue { get; set; } = "";
        public object Tag { get; set; }
    }

    public delegate void NTSEventHandler(object sender, ref NTSEventArgs e);

    // Parameters passed between the host and a child form (CLE__CLDP).
    public class CLE__CLDP
    {
        public string strNomProg = "", strPar1 = "", strPar2 = "", strPar3 = "", strPar4 = "", strPar5 = "", strDitta = "", strTipo = "", strAlfpar = "";
        public int nPar1, nPar2, nPar3, nPar4, nPar5, nAnno, nNumero, nRiga;
        public int lContoCF, lPar1, lPar2, lPar3, lPar4, lPar5;
        public decimal dPar1, dPar2, dPar3, dPar4, dPar5;
        public DateTime dtPar1, dtPar2;
        public bool bPar1, bPar2, bPar3, bPar4, bPar5;
        public object ctlPar1, ctlPar2, ctlPar3, ctlPar4, ctlPar5;
        public object oParam;
        public DataSet dsPar;
    }

    // Controls shared between forms of one session.
    public class CLE__EVNT
    {
        public Dictionary<string, object> Items { get; } = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        public event NTSEventHandler RemoteEvent;
        public void ThrowRemoteEvent(object sender, ref NTSEventArgs e) { RemoteEvent?.Invoke(sender, ref e); }
    }

    // The host's script engine: the plug-ins call it at fixed points; no scripts are installed here.
    public class INT__SCRIPT
    {
        public object Exec(string name, object sender) { return null; }
        public object ExecScript(string name, params object[] args) { return null; }
    }

    // Describes one database of the host: name, server, the company (ditta) it serves.
    public class CLA__DBAS
    {
        public string Nome { get; set; } = "";
        public string Server { get; set; } = "";
        public string Ditta { get; set; } = "";
        public string ConnectionString { get; set; } = "";
        public string User { get; set; } = "";
        public string Password { get; set; } = "";
    }

    public class CLA__USER
    {
        public string Nome { get; set; } = "";
        public string Descr { get; set; } = "";
        public int Gruppo { get; set; }
        public bool Admin { get; set; }
        public string Lingua { get; set; } = "ITA";
    }
}
