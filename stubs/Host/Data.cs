// Stands in for the host ERP's data-access base class CLD__BASE: SQL on the ERP database through
// System.Data.SqlClient (OpenRecordset, Execute, ApriDB) and validation of codes in the host's tables.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;

namespace SytaVan
{
    public class CLD__BASE : IDisposable
    {
        public CLE__APP oApp;
        public string strDittaCorrente = "";

        public virtual bool Init(CLE__APP App) { oApp = App; if (App != null) strDittaCorrente = App.Ditta; return true; }
        public virtual bool Init(ref CLE__APP App) { return Init(App); }

        public virtual DbConnection ApriDB(CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI) { return oApp.PrcConnect(tipo); }

        static SqlCommand Command(string sql, DbConnection conn, DbTransaction tr)
        {
            var cmd = new SqlCommand(sql, (SqlConnection)conn) { CommandTimeout = 0 };
            if (tr != null) cmd.Transaction = (SqlTransaction)tr;
            return cmd;
        }

        // Runs a query; on the given connection when one is passed (left open), else on a new one.
        public virtual DataTable OpenRecordset(string strSQL, CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null, DbTransaction dbTrans = null)
        {
            var t = new DataTable();
            if (dbConn != null)
            {
                if (dbConn.State != ConnectionState.Open) dbConn.Open();
                using (var cmd = Command(strSQL, dbConn, dbTrans)) new SqlDataAdapter(cmd).Fill(t);
                return t;
            }
            using (var c = ApriDB(tipo))
            using (var cmd = Command(strSQL, c, null)) new SqlDataAdapter(cmd).Fill(t);
            return t;
        }

        // Fills (or replaces) the table tableName of ds with the query's rows.
        public virtual bool OpenRecordset(string strSQL, CLE__APP.DBTIPO tipo, string tableName, ref DataSet ds, DbConnection dbConn)
        {
            var t = OpenRecordset(strSQL, tipo, dbConn);
            t.TableName = tableName;
            if (ds == null) ds = new DataSet();
            if (ds.Tables.Contains(tableName)) ds.Tables.Remove(tableName);
            ds.Tables.Add(t);
            return true;
        }

        // The columns of a table, with no rows.
        public virtual bool GetTableStructure(string tableName, bool bFiller, ref DataTable dtt)
        {
            dtt = OpenRecordset("SELECT * FROM " + tableName + " WHERE 1 = 0");
            dtt.TableName = tableName;
            return true;
        }

        public virtual string GetSettingBusDitt(string ditta, string prog, string section, string sub, string key, string strDefault, string flag, string strDefault2)
        {
            return oApp.oMenu.GetSettingBusDitt(ditta, prog, section, sub, key, strDefault, flag, strDefault2);
        }

        public virtual string GetSettingBus(string prog, string section, string sub, string key, string strDefault, string ditta, string strDefault2)
        {
            return oApp.oMenu.GetSettingBus(prog, section, sub, key, strDefault, ditta, strDefault2);
        }

        public virtual bool SaveSettingBus(string prog, string section, string sub, string key, string value, string ditta, bool bUser, bool bFiller)
        {
            return oApp.oMenu.SaveSettingBus(prog, section, sub, key, value, ditta, bUser, bFiller);
        }

        public virtual DataSet OpenRecordsetDs(string strSQL, string tableName, CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
        {
            var ds = new DataSet();
            var t = OpenRecordset(strSQL, tipo, dbConn);
            t.TableName = tableName;
            ds.Tables.Add(t);
            return ds;
        }

        public virtual int Execute(string strSQL, CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null, DbTransaction dbTrans = null)
        {
            if (dbConn != null)
            {
                if (dbConn.State != ConnectionState.Open) dbConn.Open();
                using (var cmd = Command(strSQL, dbConn, dbTrans)) return cmd.ExecuteNonQuery();
            }
            using (var c = ApriDB(tipo))
            using (var cmd = Command(strSQL, c, null)) return cmd.ExecuteNonQuery();
        }

        public virtual object ExecuteScalar(string strSQL, CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
        {
            var t = OpenRecordset(strSQL, tipo, dbConn);
            return t.Rows.Count > 0 && t.Columns.Count > 0 ? t.Rows[0][0] : null;
        }

        public virtual bool ValCodiceDb(string codice, string ditta, string tabella, string tipo, ref string descr, ref object dtt, string p1 = "", string p2 = "", string p3 = "")
        {
            return ValCodice(oApp, codice, ditta, tabella, tipo, ref descr, ref dtt);
        }

        public virtual bool ValCodiceDb(string codice, string ditta, string tabella, string tipo, ref string descr)
        {
            object dtt = null;
            return ValCodiceDb(codice, ditta, tabella, tipo, ref descr, ref dtt);
        }

        // Key and description column of the host's code tables; TABxxxx tables follow tb_codxxxx/tb_desxxxx.
        static readonly Dictionary<string, string[]> Keys = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase)
        {
            { "ANAGRA", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGRAS", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGRAF", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGEN", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGCA", new[] { "an_conto", "an_descr1", "1" } },
            { "ARTICO", new[] { "ar_codart", "ar_descr", "1" } },
            { "COMMESS", new[] { "co_comme", "co_descr1", "1" } },
            { "DESTDIV", new[] { "dd_coddest", "dd_nomdest", "1" } },
            { "OPERAT", new[] { "opnome", "opdescr", "0" } },
            { "TABANAZ", new[] { "codditt", "tb_azrags", "0" } },
            { "TABINSG", new[] { "tb_codinsg", "tb_desinsg", "0" } },
            { "ANADITAC", new[] { "codditt", "tb_azrags", "0" } },
        };

        // Looks the code up in the table; descr gets its description, dtt the row(s) found.
        internal static bool ValCodice(CLE__APP app, string codice, string ditta, string tabella, string tipo, ref string descr, ref object dtt)
        {
            string t = tabella.ToUpperInvariant();
            string[] k;
            if (!Keys.TryGetValue(t, out k))
            {
                string s = t.StartsWith("TAB") ? t.Substring(3).ToLowerInvariant() : t.ToLowerInvariant();
                k = new[] { "tb_cod" + s, "tb_des" + s, "1" };
            }
            bool perDitta = k[2] == "1" && !string.IsNullOrEmpty(ditta);
            string sql = "SELECT * FROM " + tabella + " WHERE " + k[0] + " = @code" + (perDitta ? " AND codditt = @ditta" : "");
            var result = new DataTable(tabella);
            using (var c = app.PrcConnect())
            using (var cmd = new SqlCommand(sql, c))
            {
                object code = codice ?? "";
                if (tipo == "N") { code = CLN__STD.NTSCLng(codice); }
                cmd.Parameters.AddWithValue("@code", code);
                if (perDitta) cmd.Parameters.AddWithValue("@ditta", ditta);
                new SqlDataAdapter(cmd).Fill(result);
            }
            if (result.Rows.Count == 0) { descr = ""; dtt = result; return false; }
            descr = result.Columns.Contains(k[1]) ? CLN__STD.NTSCStr(result.Rows[0][k[1]]) : "";
            if (dtt is DataTable given) { given.Clear(); given.Merge(result); } else dtt = result;
            return true;
        }

        public virtual void Dispose() { }
    }
}
