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
        // True in the host's "Friendly" edition (its own update-server file); this host is the standard edition.
        public static bool FRIENDLY = false;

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
            // The host writes dates day first (dd/MM/yyyy) whatever the machine's culture.
            if (DateTime.TryParse(s, CultureInfo.GetCultureInfo("it-IT"), DateTimeStyles.None, out r)) return r;
            if (DateTime.TryParseExact(s, new[] { "yyyyMMdd", "ddMMyyyy", "ddMMyy", "yyyy-MM-dd" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out r)) return r;
            return NullDate;
        }

        // The stand-in host is not the "Bis" edition of the program.
        public static bool IsBis() { return false; }

        // Customisation hook: no custom classes are installed, so the standard code runs.
        public static bool CheckInvokeCustomFunction(object customClass, object sender, MethodBase method, object[] args, ref string retName) { return false; }

        public static short NTSCShort(object o) { return (short)Math.Max(short.MinValue, Math.Min(short.MaxValue, NTSCInt(o))); }

        // Rounds half away from zero to the given decimals.
        public static decimal ArrDbl(decimal value, int decimals) { return Math.Round(value, Math.Max(0, Math.Min(28, decimals)), MidpointRounding.AwayFromZero); }

        public static DateTime FineMese(DateTime d) { return new DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month)); }
        public static bool EstFineMese(DateTime d) { return d.Day == DateTime.DaysInMonth(d.Year, d.Month); }
        public static DateTime IntSetDate(string s) { return NTSCDate(s); }

        // Equal values: numbers compared as numbers, dates as dates, anything else as trimmed text.
        public static bool ValoriUguali(object a, object b)
        {
            string x = NTSCStr(a).Trim(), y = NTSCStr(b).Trim();
            decimal m, n;
            if (decimal.TryParse(x, NumberStyles.Any, It, out m) && decimal.TryParse(y, NumberStyles.Any, It, out n)) return m == n;
            return string.Equals(x, y, StringComparison.Ordinal);
        }

        // Checks that the proposed value fits the column (text length, Int16 range).
        public static bool CheckCellaShort(ref DataColumnChangeEventArgs e, ref string strErr)
        {
            var c = e.Column;
            var v = e.ProposedValue;
            if (IsNull(v)) return true;
            if (c.DataType == typeof(string) && c.MaxLength > 0 && NTSCStr(v).Length > c.MaxLength)
            { strErr = "Il valore del campo '" + c.ColumnName + "' supera i " + c.MaxLength + " caratteri"; return false; }
            if (c.DataType == typeof(short) && (NTSCDec(v) < short.MinValue || NTSCDec(v) > short.MaxValue))
            { strErr = "Il valore del campo '" + c.ColumnName + "' è fuori dai limiti"; return false; }
            return true;
        }

        // Renames the table and the column prefix of dt (TESTORD/td_ -> TESTA/et_).
        public static bool CambiaPrefissoCampiDatatable(ref DataTable dt, string oldTable, string newTable, string oldPrefix, string newPrefix)
        {
            if (dt == null) return false;
            if (string.Equals(dt.TableName, oldTable, StringComparison.OrdinalIgnoreCase) || string.IsNullOrEmpty(dt.TableName)) dt.TableName = newTable;
            foreach (DataColumn c in dt.Columns)
                if (c.ColumnName.StartsWith(oldPrefix, StringComparison.OrdinalIgnoreCase)) c.ColumnName = newPrefix + c.ColumnName.Substring(oldPrefix.Length);
            return true;
        }

        // A text as a report formula string literal.
        public static string ConvStrRpt(object o) { return "\"" + NTSCStr(o).Replace("\"", "\"\"") + "\""; }

        // Check digit (modulo 10, recursive) of a payment-slip reference number.
        public static string calcolaPVRCheck(string num)
        {
            int[] t = { 0, 9, 4, 6, 8, 2, 7, 1, 3, 5 };
            int carry = 0;
            foreach (char ch in num ?? "") if (char.IsDigit(ch)) carry = t[(carry + ch - '0') % 10];
            return ((10 - carry) % 10).ToString(CultureInfo.InvariantCulture);
        }

        // Maximum length of a document series (tabinsg.tb_seriemaxlen; 1 when not set).
        public static int SerieMaxLen
        {
            get
            {
                try
                {
                    var m = CLE__APP.Current?.oMenu;
                    if (m == null) return 1;
                    var t = m.Query("SELECT TOP 1 tb_seriemaxlen FROM tabinsg");
                    return t.Rows.Count > 0 && NTSCInt(t.Rows[0][0]) > 0 ? NTSCInt(t.Rows[0][0]) : 1;
                }
                catch (Exception) { return 1; }
            }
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
        public static bool NTSIstanziaDll(string serverDir, string netDir, string bnName, string beName, ref object retVal, ref string strErr, bool bRemoting = false, string strRemoteServer = "", string strRemotePort = "")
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
            Type t = null;
            Assembly asm = null;
            try { asm = LoadAssembly(assemblyName, dirs); }
            catch (Exception) { }   // not found (a resolver of a plug-in may throw instead): the host's own programs below
            if (asm != null)
            {
                t = asm.GetType("SytaVan." + className, false, true) ?? asm.GetType(className, false, true);
                if (t == null)
                    foreach (var x in asm.GetTypes()) if (string.Equals(x.Name, className, StringComparison.OrdinalIgnoreCase)) { t = x; break; }
            }
            // The host's own programs (BE__CLIE, BNVEBOLL...) are stood in for inside this assembly.
            if (t == null) t = typeof(CLN__STD).Assembly.GetType("SytaVan." + className, false, true);
            if (t == null) throw new TypeLoadException("Class " + className + " not found in " + assemblyName);
            return Activator.CreateInstance(t);
        }

        // Writes the error to the log file and returns its text.
        public static string GestError(object ex, object sender, string strExtra = "", object infoError = null, string strLogFile = "", bool bThrow = false)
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

        public static void WriteLog(string file, string text)
        {
            try
            {
                if (string.IsNullOrEmpty(file)) file = Path.Combine(Path.GetTempPath(), "SytaVanHost.log");
                File.AppendAllText(file, DateTime.Now.ToString("s") + " " + text + Environment.NewLine);
            }
            catch (Exception) { }
        }

        public static bool SOLNONEXIstanziaDll(string serverDir, string netDir, string bnName, string beName, ref object retVal, ref string strErr, bool bRemoting = false, string strRemoteServer = "", string strRemotePort = "")
        {
            return NTSIstanziaDll(serverDir, netDir, bnName, beName, ref retVal, ref strErr, bRemoting, strRemoteServer, strRemotePort);
        }

        public static string GestErr(object ex, ref object sender, string strExtra = "")
        {
            var text = GestError(ex, sender, strExtra);
            if (CLE__APP.Current == null || !CLE__APP.Current.Batch) MessageBox.Show(text, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
            return text;
        }

        // Host settings kept in the ERP database (table REGPROP) when connected, else in memory.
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

    // The answer part of a host event/message.
    public class CLE__RETX : EventArgs
    {
        public string RetValue { get; set; } = "";
    }

    public class NTSEventArgs : CLE__RETX
    {
        public NTSEventArgs() { }
        public NTSEventArgs(string tipoEvento, string message) { TipoEvento = tipoEvento; Message = message; }
        public string TipoEvento { get; set; } = "";
        public string Message { get; set; } = "";
        public object Tag { get; set; }
    }

    public delegate void NTSEventHandler(object sender, ref NTSEventArgs e);

    // Parameters passed between the host and a child form (CLE__CLDP).
    public class CLE__CLDP
    {
        public string strNomProg = "", strPar1 = "", strPar2 = "", strPar3 = "", strPar4 = "", strPar5 = "", strTipo = "", strAlfpar = "";
        public int nPar1, nPar2, nPar3, nPar4, nPar5, nAnno, nNumero, nRiga;
        public int lContoCF, lPar1, lPar2, lPar3, lPar4, lPar5;
        public decimal dPar1, dPar2, dPar3, dPar4, dPar5;
        public DateTime dtPar1, dtPar2;
        public bool bPar1, bPar2, bPar3, bPar4, bPar5;
        public object ctlPar1, ctlPar2, ctlPar3, ctlPar4, ctlPar5;
        public object oParam;
        public string Ditta = "", strCodPdc = "", strDatreg = "", strDescr = "", strOut = "", strParam = "";
        public bool bFlag1, bTipoProposto, bVisGriglia;
        public int lCommessa, lNumreg, nEscomp, nMastro;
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

    // Describes one database of the host: name, server, the company (ditta) it serves (also named
    // CLS.CLDserver.CLA__DBAS by some callers: the instances are of that subclass).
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

namespace CLS.CLDserver
{
    public class CLA__DBAS : SytaVan.CLA__DBAS { }
}

namespace NTSConvPdf
{
    // The host's HTML to PDF converter: the page's text laid out by the DevExpress stand-in's
    // document preview (text only).
    public class PdfDocument
    {
        public string Url { get; set; } = "";
        public string Html { get; set; } = "";
    }

    public class PdfOutput
    {
        public string OutputFilePath { get; set; } = "";
        public System.IO.Stream OutputStream { get; set; }
    }

    public static class PdfConvert
    {
        public static void ConvertHtmlToPdf(PdfDocument document, PdfOutput output)
        {
            string html = document.Html;
            if (string.IsNullOrEmpty(html) && !string.IsNullOrEmpty(document.Url))
            {
                System.Uri u;
                string path = System.Uri.TryCreate(document.Url, System.UriKind.Absolute, out u) && u.IsFile ? u.LocalPath : document.Url;
                html = System.IO.File.ReadAllText(path);
            }
            using (var server = new DevExpress.XtraRichEdit.RichEditDocumentServer())
            {
                server.LoadDocument(new System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(html ?? "")), DevExpress.XtraRichEdit.DocumentFormat.Html);
                if (output.OutputStream != null) server.ExportToPdf(output.OutputStream, null);
                else using (var fs = System.IO.File.Create(output.OutputFilePath)) server.ExportToPdf(fs, null);
            }
        }
    }
}
