// Stands in for the host ERP's data-access base class CLD__BASE: SQL on the ERP database through
// System.Data.SqlClient (OpenRecordset, Execute, ApriDB) and validation of codes in the host's tables.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;

namespace SytaVan
{
    public partial class CLD__BASE : IDisposable
    {
        public CLE__APP oApp;
        public string strDittaCorrente = "";

        public virtual bool Init(CLE__APP App) { oApp = App; if (App != null) strDittaCorrente = App.Ditta; return true; }

        public virtual DbConnection ApriDB(CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI) { return oApp.OpenConnection(tipo); }

        // ---- transactions: ApriTrans opens the connection (when needed) and begins one ----
        public DbTransaction traDb;
        public virtual bool ApriTrans(ref DbConnection dbConn)
        {
            if (dbConn == null) dbConn = ApriDB();
            if (dbConn.State != ConnectionState.Open) dbConn.Open();
            traDb = dbConn.BeginTransaction();
            return true;
        }
        public virtual bool ApriTrans() { DbConnection c = null; return ApriTrans(ref c); }
        public virtual bool IsInTrans() { return traDb != null; }
        public virtual bool ChiudiTrans() { if (traDb == null) return false; traDb.Commit(); traDb = null; return true; }
        public virtual bool AnnullaTrans() { if (traDb == null) return false; try { traDb.Rollback(); } finally { traDb = null; } return true; }

        public virtual DbProviderFactory GetFactory(CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI) { return SqlClientFactory.Instance; }

        public virtual DbParameter CreateParam(DbProviderFactory factory, string name, DbType type, int size, object value)
        {
            var p = (factory ?? SqlClientFactory.Instance).CreateParameter();
            p.ParameterName = name;
            p.DbType = type;
            if (size > 0) p.Size = size;
            p.Value = value ?? DBNull.Value;
            return p;
        }

        // Runs a prepared command (stored procedure or text) on the given or a new connection.
        public virtual int ExecuteSP(DbCommand cmd, CLE__APP.DBTIPO tipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
        {
            bool own = dbConn == null && cmd.Connection == null;
            if (dbConn != null) cmd.Connection = dbConn;
            else if (cmd.Connection == null) cmd.Connection = ApriDB(tipo);
            if (cmd.Connection.State != ConnectionState.Open) cmd.Connection.Open();
            if (traDb != null && traDb.Connection == cmd.Connection) cmd.Transaction = traDb;
            try { return cmd.ExecuteNonQuery(); }
            finally { if (own) cmd.Connection.Dispose(); }
        }

        SqlCommand Command(string sql, DbConnection conn, DbTransaction tr)
        {
            var cmd = new SqlCommand(sql, (SqlConnection)conn) { CommandTimeout = 0 };
            if (tr == null && traDb != null && traDb.Connection == conn) tr = traDb;
            if (tr != null) cmd.Transaction = (SqlTransaction)tr;
            return cmd;
        }

        // ---- document numbering (table tabnuma: type, series, year -> last number) ----
        // The last number; with bFiller (the callers' "next number" flag) the next one.
        public virtual int LegNuma(string ditta, string tipo, string serie = " ", int anno = 0, bool bFiller = false, DbConnection dbConn = null)
        {
            var t = OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE codditt = " + CLN__STD.CStrSQL(ditta) + " AND tb_numtipo = " + CLN__STD.CStrSQL(tipo) +
                " AND tb_numserie = " + CLN__STD.CStrSQL(serie) + " AND tb_numcodl = " + anno, CLE__APP.DBTIPO.DBAZI, dbConn);
            return (t.Rows.Count == 0 ? 0 : CLN__STD.NTSCInt(t.Rows[0][0])) + (bFiller ? 1 : 0);
        }

        // Writes numero as the last number and returns it.
        public virtual int AggNuma(string ditta, string tipo, string serie, int anno, int numero, bool bFiller1 = false, bool bFiller2 = false, string strFiller = "", DbConnection dbConn = null)
        {
            string where = " WHERE codditt = " + CLN__STD.CStrSQL(ditta) + " AND tb_numtipo = " + CLN__STD.CStrSQL(tipo) + " AND tb_numserie = " + CLN__STD.CStrSQL(serie) + " AND tb_numcodl = " + anno;
            if (Execute("UPDATE tabnuma SET tb_numprog = " + numero + where, CLE__APP.DBTIPO.DBAZI, dbConn) == 0)
                Execute("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (" + CLN__STD.CStrSQL(ditta) + ", " + CLN__STD.CStrSQL(tipo) + ", " +
                    CLN__STD.CStrSQL(serie) + ", " + anno + ", " + numero + ")", CLE__APP.DBTIPO.DBAZI, dbConn);
            return numero;
        }

        // ---- general numbering, not per company (table tabnumg: type, series, year -> last number) ----
        // Returns the next number; with bAggiorna it is taken (written back as the last one).
        public virtual int LegNumg(string tipo, string serie = " ", int anno = 0, bool bAggiorna = false, DbConnection dbConn = null)
        {
            const string where = " WHERE tb_numtipo = @tipo AND tb_numserie = @serie AND tb_numcodl = @anno";
            bool own = dbConn == null;
            var conn = dbConn ?? ApriDB();
            try
            {
                if (conn.State != ConnectionState.Open) conn.Open();
                Func<string, SqlCommand> cmd = sql =>
                {
                    var c = Command(sql, conn, null);
                    c.Parameters.AddWithValue("@tipo", tipo);
                    c.Parameters.AddWithValue("@serie", serie);
                    c.Parameters.AddWithValue("@anno", anno);
                    return c;
                };
                object v;
                using (var c = cmd("SELECT tb_numprog FROM tabnumg" + where)) v = c.ExecuteScalar();
                int prossimo = CLN__STD.NTSCInt(v) + 1;
                if (bAggiorna)
                {
                    string sql = v == null || v is DBNull
                        ? "INSERT INTO tabnumg (tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (@tipo, @serie, @anno, @prog)"
                        : "UPDATE tabnumg SET tb_numprog = @prog" + where;
                    using (var c = cmd(sql)) { c.Parameters.AddWithValue("@prog", prossimo); c.ExecuteNonQuery(); }
                }
                return prossimo;
            }
            finally { if (own) conn.Dispose(); }
        }

        // Reads the rows of a company's table (with an optional further condition and order) into table strTabella of ds.
        public virtual bool LeggiTabellaSemplice(string ditta, string strTabella, ref DataSet ds, bool bFiller = false, string strWhere = "", string strOrderBy = "")
        {
            string sql = "SELECT * FROM " + strTabella + " WHERE codditt = @ditta" +
                (string.IsNullOrWhiteSpace(strWhere) ? "" : " AND (" + strWhere + ")") +
                (string.IsNullOrWhiteSpace(strOrderBy) ? "" : " ORDER BY " + strOrderBy);
            var t = new DataTable(strTabella);
            using (var c = ApriDB())
            using (var cmd = Command(sql, c, null))
            {
                cmd.Parameters.AddWithValue("@ditta", ditta);
                new SqlDataAdapter(cmd).Fill(t);
            }
            if (ds == null) ds = new DataSet();
            if (ds.Tables.Contains(strTabella)) ds.Tables.Remove(strTabella);
            ds.Tables.Add(t);
            return true;
        }

        // ---- SQL text from a DataTable's columns (those starting with prefix) ----
        static string Literal(object v)
        {
            if (v == null || v is DBNull) return "NULL";
            if (v is DateTime d) return CLN__STD.CDataOraSQL(d);
            if (v is bool b) return b ? "1" : "0";
            if (v is string || v is char || v is Guid) return CLN__STD.CStrSQL(v);
            return CLN__STD.CDblSQL(v);
        }
        static IEnumerable<DataColumn> Cols(DataTable t, string prefix)
        {
            foreach (DataColumn c in t.Columns) if (string.IsNullOrEmpty(prefix) || c.ColumnName.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) || c.ColumnName == "codditt") yield return c;
        }
        public virtual string GetQueryInsertField(DataTable dtt, string prefix, string strFiller = "")
        {
            var l = new List<string>();
            foreach (var c in Cols(dtt, prefix)) l.Add(c.ColumnName);
            return "(" + string.Join(", ", l) + ")";
        }
        public virtual string GetQueryInsertValue(DataTable dtt, DataRow row, string prefix, string strFiller = "")
        {
            var l = new List<string>();
            foreach (var c in Cols(dtt, prefix)) l.Add(Literal(row[c]));
            return "(" + string.Join(", ", l) + ")";
        }
        public virtual string GetQueryUpdate(DataTable dtt, DataRow row, string prefix, string strFiller = "")
        {
            var l = new List<string>();
            foreach (var c in Cols(dtt, prefix)) l.Add(c.ColumnName + " = " + Literal(row[c]));
            return string.Join(", ", l);
        }

        public virtual int TrovaNdec(object n) { return oApp?.oMenu?.TrovaNdec(oApp.FormatImporti) ?? 2; }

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

        // (sql, , table): the rows as table tableName of a new DataSet. tableName is typed Object so that
        // the (sql, type, connection) form stays the more specific one when the third argument is Nothing.
        public virtual DataSet OpenRecordset(string strSQL, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(CLE__APP.DBTIPO.DBAZI)] CLE__APP.DBTIPO tipo, object tableName)
        {
            DataSet ds = null;
            return OpenRecordset(strSQL, tipo, Convert.ToString(tableName), ref ds, null);
        }

        // Fills (or replaces) the table tableName of ds with the query's rows.
        public virtual DataSet OpenRecordset(string strSQL, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(CLE__APP.DBTIPO.DBAZI)] CLE__APP.DBTIPO tipo, string tableName, ref DataSet ds, DbConnection dbConn)
        {
            var t = OpenRecordset(strSQL, tipo, dbConn);
            t.TableName = tableName;
            if (ds == null) ds = new DataSet();
            if (ds.Tables.Contains(tableName)) ds.Tables.Remove(tableName);
            ds.Tables.Add(t);
            return ds;
        }

        // The columns of a table, with no rows.
        public virtual bool GetTableStructure(string tableName, bool bFiller, ref DataTable dtt, DbConnection dbConn = null)
        {
            dtt = OpenRecordset("SELECT * FROM " + tableName + " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
            dtt.TableName = tableName;
            new DataSet().Tables.Add(dtt); // as the host's: the table comes in a DataSet (callers merge dtt.DataSet)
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

        public virtual bool SaveSettingBus(string prog, string section, string sub, string key, string value, string ditta, bool bUser = false, bool bFiller = false, bool bFiller2 = false)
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

        public virtual bool ValCodiceDb(string codice, string ditta, string tabella, string tipo, ref string descr, ref object dtt, string p1 = "", string p2 = "", string p3 = "", DbConnection dbConn = null)
        {
            // p1 narrows the lookup when it is a condition ("Opinuso='S'"); a plain value (015 passes the field's
            // current code there) is no condition.
            return ValCodice(oApp, codice, ditta, tabella, tipo, ref descr, ref dtt, p1 != null && p1.IndexOfAny(new[] { '=', '<', '>' }) >= 0 ? p1 : "");
        }

        // Key and description column of the host's code tables; TABxxxx tables follow tb_codxxxx/tb_desxxxx.
        static readonly Dictionary<string, string[]> Keys = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase)
        {
            { "ANAGRA", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGRAS", new[] { "an_conto", "an_descr1", "1", "anagra" } },
            { "ANAGRAF", new[] { "an_conto", "an_descr1", "1", "anagra" } },
            { "ANAGEN", new[] { "an_conto", "an_descr1", "1" } },
            { "ANAGCA", new[] { "ac_conto", "ac_descr1", "1" } },
            { "ARTICO", new[] { "ar_codart", "ar_descr", "1" } },
            { "TABMAST", new[] { "tb_codmast", "tb_desmast", "1" } },
            { "COMMESS", new[] { "co_comme", "co_descr1", "1" } },
            { "DESTDIV", new[] { "dd_coddest", "dd_nomdest", "1" } },
            { "OPERAT", new[] { "opnome", "opdescr", "0" } },
            { "TABANAZ", new[] { "codditt", "tb_azrags", "0" } },
            { "TABINSG", new[] { "tb_codinsg", "tb_desinsg", "0" } },
            { "ANADITAC", new[] { "codditt", "tb_azrags", "0" } },
        };

        // Looks the code up in the table; descr gets its description, dtt the row(s) found.
        internal static void KeyOf(string tabella, out string key, out string descr, out bool perDitta)
        {
            string t = tabella.ToUpperInvariant();
            string[] k;
            if (!Keys.TryGetValue(t, out k))
            {
                string s = t.StartsWith("TAB") ? t.Substring(3).ToLowerInvariant() : t.ToLowerInvariant();
                k = new[] { "tb_cod" + s, "tb_des" + s, "1" };
            }
            key = k[0]; descr = k[1]; perDitta = k[2] == "1";
        }

        // extraWhere: a further condition written by the caller (e.g. "Opinuso='S'").
        internal static bool ValCodice(CLE__APP app, string codice, string ditta, string tabella, string tipo, ref string descr, ref object dtt, string extraWhere = "")
        {
            string key, dcol;
            bool perDitta;
            KeyOf(tabella, out key, out dcol, out perDitta);
            var k = new[] { key, dcol };
            perDitta = perDitta && !string.IsNullOrEmpty(ditta);
            string[] t;   // ANAGRAS/ANAGRAF are the accounts of anagra
            string sql = "SELECT * FROM " + (Keys.TryGetValue(tabella, out t) && t.Length > 3 ? t[3] : tabella) + " WHERE " + k[0] + " = @code" + (perDitta ? " AND codditt = @ditta" : "") +
                (string.IsNullOrWhiteSpace(extraWhere) ? "" : " AND (" + extraWhere + ")");
            var result = new DataTable(tabella);
            using (var c = app.OpenConnection())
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

        // Sets the default value of each column of ds.Tables(table) from the database column's default.
        public virtual bool SetTableDefaultValueFromDB(string table, ref DataSet ds)
        {
            if (ds == null || !ds.Tables.Contains(table)) return false;
            var t = ds.Tables[table];
            var defs = OpenRecordset("SELECT COLUMN_NAME, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = " + CLN__STD.CStrSQL(table));
            foreach (DataRow r in defs.Rows)
            {
                string col = CLN__STD.NTSCStr(r[0]);
                if (!t.Columns.Contains(col) || r[1] is DBNull) continue;
                string d = CLN__STD.NTSCStr(r[1]).Trim();
                while (d.StartsWith("(") && d.EndsWith(")")) d = d.Substring(1, d.Length - 2).Trim();
                if (d.StartsWith("N'")) d = d.Substring(1);
                if (d.StartsWith("'") && d.EndsWith("'") && d.Length >= 2) d = d.Substring(1, d.Length - 2).Replace("''", "'");
                var c = t.Columns[col];
                try
                {
                    if (d.Equals("getdate()", StringComparison.OrdinalIgnoreCase)) c.DefaultValue = DateTime.Now;
                    else if (c.DataType == typeof(DateTime)) c.DefaultValue = CLN__STD.NTSCDate(d);
                    else c.DefaultValue = Convert.ChangeType(d, c.DataType, System.Globalization.CultureInfo.InvariantCulture);
                }
                catch (Exception) { }
            }
            return true;
        }

        public virtual void Dispose() { }
    }
}
