// Stands in for SQL Server's query processor: runs T-SQL batches, procedures and DDL on a SQLite database.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    public class Var { public SqlType Type; public object Value; public Var(SqlType t, object v) { Type = t; Value = v; } }
    public class Column { public string Name; public SqlType Type; public Column(string n, SqlType t) { Name = n; Type = t; } }
    public interface ISink
    {
        void Rows(List<Column> cols, List<object[]> rows);
        void Done(long? count);
        void Info(string msg);
    }
    class ReturnEx : Exception { public object Value; public ReturnEx(object v) { Value = v; } }
    class BreakEx : Exception { public bool Continue; }

    public class Engine
    {
        public string DataDir, Database, User;
        public SqliteConnection Conn;
        public ISink Out;
        public Dictionary<string, Var> Frame = new Dictionary<string, Var>();
        public (string table, bool keepIdentity)? Bulk; // INSERT BULK waiting for its rows
        public object Identity; public long RowCount; public int TranCount; public bool NoCount, FmtOnly;
        int errNum; string errMsg;
        static readonly Dictionary<string, TSqlFragment> parsed = new Dictionary<string, TSqlFragment>();

        public static bool Log;
        public Engine(string dataDir, string user) { DataDir = dataDir; User = user; }
        public static string DbPath(string dir, string db)
        {
            // Database names are matched case-insensitively against the *.db files in the data
            // folder; a name with no file maps to a new path, which DbExists then reports as
            // missing.
            foreach (var f in Directory.GetFiles(dir, "*.db")) if (Path.GetFileNameWithoutExtension(f).Equals(db, StringComparison.OrdinalIgnoreCase)) return f;
            return Path.Combine(dir, db + ".db");
        }
        public static bool DbExists(string dir, string db) => File.Exists(DbPath(dir, db));

        public void Use(string db)
        {
            if (!DbExists(DataDir, db)) throw new SqlError(911, "Database '" + db + "' does not exist. Make sure that the name is entered correctly.");
            if (TranCount > 0) Exec("ROLLBACK");
            TranCount = 0;
            Conn?.Dispose();
            Conn = new SqliteConnection("Data Source=" + DbPath(DataDir, db) + ";Pooling=False");
            Conn.Open();
            Database = Path.GetFileNameWithoutExtension(DbPath(DataDir, db));
            Exec("PRAGMA busy_timeout=15000; PRAGMA journal_mode=WAL; PRAGMA synchronous=NORMAL; PRAGMA case_sensitive_like=OFF");
            Functions.Register(this);
            Catalog.Create(this);
        }

        public int Exec(string sql, Dictionary<string, object> ps = null)
        {
            using (var c = Conn.CreateCommand()) { c.CommandText = sql; if (ps != null) foreach (var p in ps) c.Parameters.AddWithValue(p.Key, p.Value ?? DBNull.Value); return c.ExecuteNonQuery(); }
        }
        public object Scalar(string sql, Dictionary<string, object> ps = null)
        {
            using (var c = Conn.CreateCommand()) { c.CommandText = sql; if (ps != null) foreach (var p in ps) c.Parameters.AddWithValue(p.Key, p.Value ?? DBNull.Value); var v = c.ExecuteScalar(); return v is DBNull ? null : v; }
        }

        // ---------------------------------------------------------------- batches
        public static TSqlFragment Parse(string sql)
        {
            lock (parsed) if (parsed.TryGetValue(sql, out var f)) return f;
            var parser = new TSql160Parser(true);
            var frag = parser.Parse(new StringReader(sql), out IList<ParseError> errs);
            if (errs.Count > 0) throw new SqlError(102, "Incorrect syntax near '" + NearText(sql, errs[0]) + "'. (" + errs[0].Message + ")", 15);
            // The parse cache is emptied once it holds more than 2000 batches, so a long session
            // re-parses text it has seen before.
            lock (parsed) { if (parsed.Count > 2000) parsed.Clear(); parsed[sql] = frag; }
            return frag;
        }
        static string NearText(string sql, ParseError e) { int o = Math.Min(Math.Max(0, e.Offset), sql.Length); return sql.Substring(o, Math.Min(20, sql.Length - o)).Split('\n')[0].Trim(); }

        public void ExecBatch(string sql)
        {
            var script = (TSqlScript)Parse(sql);
            foreach (var b in script.Batches) foreach (var st in b.Statements) Run(st);
        }

        public void RunList(IEnumerable<TSqlStatement> sts) { foreach (var s in sts) Run(s); }

        public void Run(TSqlStatement st)
        {
            try { RunCore(st); }
            catch (SqliteException e) { throw Map(e); }
        }

        SqlError Map(SqliteException e)
        {
            string m = e.Message;
            if (m.Contains("Conversion failed")) return new SqlError(245, Tail(m));
            if (m.Contains("UNIQUE constraint failed")) return new SqlError(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object. (" + Tail(m) + ")", 14);
            if (m.Contains("NOT NULL constraint failed")) return new SqlError(515, "Cannot insert the value NULL into column '" + Tail(m).Split('.').Last() + "'; column does not allow nulls. INSERT fails.");
            if (m.Contains("no such table")) return new SqlError(208, "Invalid object name '" + Tail(m).Replace("main.", "") + "'.");
            if (m.Contains("no such column")) return new SqlError(207, "Invalid column name '" + Tail(m) + "'.");
            if (m.Contains("already exists")) return new SqlError(2714, "There is already an object named '" + System.Text.RegularExpressions.Regex.Match(m, "\"([^\"]+)\"").Groups[1].Value + "' in the database.");
            // Any SQLite "locked" or "busy" failure is reported as deadlock error 1205, whether or
            // not a deadlock occurred, after the 15-second busy_timeout set in Use has run out.
            if (m.Contains("locked") || m.Contains("busy")) return new SqlError(1205, "Transaction was deadlocked on lock resources (" + Tail(m) + ").", 13);
            return new SqlError(50000, "SQLite: " + Tail(m));
        }
        static string Tail(string m) { m = m.Trim().TrimEnd('.').Trim('\''); int i = m.LastIndexOf(": "); return (i >= 0 ? m.Substring(i + 2) : m).Trim('\''); }

        void RunCore(TSqlStatement st)
        {
            switch (st)
            {
                case SelectStatement ss: Select(ss); return;
                case InsertStatement _: case UpdateStatement _: case DeleteStatement _: Dml(st); return;
                case DeclareVariableStatement dv:
                    foreach (var d in dv.Declarations)
                    {
                        var t = SqlType.Parse(TypeText(d.DataType));
                        Frame[d.VariableName.Value.ToLowerInvariant()] = new Var(t, null);
                        if (d.Value != null) Frame[d.VariableName.Value.ToLowerInvariant()].Value = Values.Convert(Eval(d.Value), t);
                    }
                    return;
                case DeclareTableVariableStatement dt:
                    {
                        string n = dt.Body.VariableName.Value.ToLowerInvariant();
                        Exec("DROP TABLE IF EXISTS temp." + Translator.Q(n)); Exec(CreateTableSql(n, dt.Body.Definition, true, new Translator(this, dt)));
                        return;
                    }
                case SetVariableStatement sv:
                    {
                        var v = GetVar(sv.Variable.Name); object val = Eval(sv.Expression);
                        if (sv.AssignmentKind == AssignmentKind.AddEquals) val = Functions.Add(Values.ToDb(v.Value), val);
                        else if (sv.AssignmentKind != AssignmentKind.Equals) throw new SqlError(40000, "Compound assignment not supported.");
                        v.Value = Values.Convert(val, v.Type); return;
                    }
                case IfStatement ifs:
                    if (EvalBool(ifs.Predicate)) Run(ifs.ThenStatement); else if (ifs.ElseStatement != null) Run(ifs.ElseStatement);
                    return;
                case WhileStatement ws:
                    while (EvalBool(ws.Predicate))
                    {
                        try { Run(ws.Statement); } catch (BreakEx b) { if (!b.Continue) break; }
                    }
                    return;
                case BreakStatement _: throw new BreakEx();
                case ContinueStatement _: throw new BreakEx { Continue = true };
                case BeginEndBlockStatement be: RunList(be.StatementList.Statements); return;
                case ReturnStatement rs: throw new ReturnEx(rs.Expression == null ? null : Eval(rs.Expression));
                case PrintStatement ps: Out.Info(Values.Text(Eval(ps.Expression)) ?? ""); return;
                case RaiseErrorStatement re:
                    {
                        string msg = Values.Text(Eval(re.FirstParameter)); int sev = Convert.ToInt32(Eval(re.SecondParameter) ?? 16L);
                        var args = re.OptionalParameters.Select(Eval).ToList(); int ai = 0;
                        // Each printf-style placeholder is replaced by the text of the next
                        // argument, and width and flags are dropped; a placeholder left with no
                        // argument stays as written, e.g. "%s of %d" with one argument 'a' gives
                        // "a of %d".
                        msg = System.Text.RegularExpressions.Regex.Replace(msg ?? "", "%[-+ 0#]*[0-9]*[dsiuxX]", m => ai < args.Count ? Values.Text(args[ai++]) : m.Value);
                        if (sev <= 10) { Out.Info(msg); return; }
                        throw new SqlError(50000, msg, (byte)sev);
                    }
                case ThrowStatement th:
                    // A THROW with no arguments reuses the number and message saved by the last
                    // CATCH in this engine; 50000 is used when none was saved.
                    if (th.ErrorNumber == null) throw new SqlError(errNum == 0 ? 50000 : errNum, errMsg ?? "");
                    throw new SqlError(Convert.ToInt32(Eval(th.ErrorNumber)), Values.Text(Eval(th.Message)));
                case TryCatchStatement tc:
                    try { RunList(tc.TryStatements.Statements); }
                    catch (SqlError e) { errNum = e.Number; errMsg = e.Message; RunList(tc.CatchStatements.Statements); }
                    return;
                // Nesting is only counted: the outer BEGIN opens one SQLite transaction, and only
                // the COMMIT that brings the count back to zero writes.
                case BeginTransactionStatement _: if (TranCount++ == 0) Exec("BEGIN IMMEDIATE"); return;
                case CommitTransactionStatement _: if (TranCount > 0 && --TranCount == 0) Exec("COMMIT"); return;
                case RollbackTransactionStatement _: if (TranCount > 0) { TranCount = 0; Exec("ROLLBACK"); } return;
                // SAVE TRANSACTION makes no savepoint here, so a later ROLLBACK always undoes the
                // whole transaction, unlike SQL Server, where ROLLBACK to a savepoint name undoes
                // only the work after it.
                case SaveTransactionStatement _: return;
                case ExecuteStatement es: Execute(es.ExecuteSpecification); return;
                case CreateTableStatement ct:
                    {
                        string n = ct.SchemaObjectName.BaseIdentifier.Value;
                        Exec(CreateTableSql(n, ct.Definition, n.StartsWith("#"), new Translator(this, ct)));
                        foreach (var c in ct.Definition.ColumnDefinitions.Where(c => c.DefaultConstraint?.ConstraintIdentifier != null))
                            Constraint(n, c.DefaultConstraint.ConstraintIdentifier.Value, "D", c.ColumnIdentifier.Value);
                        foreach (var c in ct.Definition.TableConstraints.OfType<UniqueConstraintDefinition>().Where(c => c.ConstraintIdentifier != null))
                            Constraint(n, c.ConstraintIdentifier.Value, c.IsPrimaryKey ? "PK" : "UQ", c.Columns.First().Column.MultiPartIdentifier.Identifiers.Last().Value);
                        Done(null); return;
                    }
                case AlterTableStatement at: Ddl.Alter(this, at); Done(null); return;
                case DropTableStatement dt:
                    foreach (var o in dt.Objects)
                    {
                        string n = o.BaseIdentifier.Value;
                        if (!dt.IsIfExists && Scalar("SELECT 1 FROM sqlite_master WHERE type='table' AND name=@n UNION SELECT 1 FROM sqlite_temp_master WHERE type='table' AND name=@n", P("@n", n)) == null)
                            throw new SqlError(3701, "Cannot drop the table '" + n + "', because it does not exist or you do not have permission.", 11);
                        Exec("DROP TABLE IF EXISTS " + Translator.Q(n)); Exec("DELETE FROM __constraints WHERE tbl = @n", P("@n", n));
                    }
                    Done(null); return;
                case DropViewStatement dv2: foreach (var o in dv2.Objects) Exec("DROP VIEW IF EXISTS " + Translator.Q(o.BaseIdentifier.Value)); Done(null); return;
                case DropProcedureStatement dp: foreach (var o in dp.Objects) Exec("DELETE FROM __procs WHERE name = @n", P("@n", o.BaseIdentifier.Value)); Done(null); return;
                case DropFunctionStatement df: foreach (var o in df.Objects) Exec("DELETE FROM __procs WHERE name = @n", P("@n", o.BaseIdentifier.Value)); Done(null); return;
                // Triggers are accepted and dropped without being stored, so, unlike SQL Server,
                // no trigger ever fires on INSERT, UPDATE or DELETE.
                case DropTriggerStatement _: Done(null); return;
                case CreateIndexStatement ci:
                    {
                        string t = ci.OnName.BaseIdentifier.Value;
                        // The index name is prefixed with the table name (e.g. "T.IX_A") because
                        // SQLite index names are database-wide, while SQL Server's need only be
                        // unique within a table.
                        Exec("CREATE " + (ci.Unique ? "UNIQUE " : "") + "INDEX IF NOT EXISTS " + Translator.Q(t + "." + ci.Name.Value) + " ON " + Translator.Q(t) + " (" + string.Join(", ", ci.Columns.Select(c => Translator.Q(c.Column.MultiPartIdentifier.Identifiers.Last().Value))) + ")");
                        Done(null); return;
                    }
                case DropIndexStatement di:
                    foreach (var c in di.DropIndexClauses)
                    {
                        if (c is DropIndexClause d) Exec("DROP INDEX IF EXISTS " + Translator.Q(d.Object.BaseIdentifier.Value + "." + d.Index.Value));
                        else if (c is BackwardsCompatibleDropIndexClause bc) Exec("DROP INDEX IF EXISTS " + Translator.Q(bc.Index.BaseIdentifier.Value + "." + bc.Index.ChildIdentifier.Value));
                    }
                    Done(null); return;
                case ViewStatementBody vb:
                    {
                        string n = vb.SchemaObjectName.BaseIdentifier.Value;
                        if (!(vb is CreateViewStatement)) Exec("DROP VIEW IF EXISTS " + Translator.Q(n));
                        var tr = new Translator(this, vb.SelectStatement);
                        Exec("CREATE VIEW " + Translator.Q(n) + (vb.Columns.Count > 0 ? "(" + string.Join(", ", vb.Columns.Select(c => Translator.Q(c.Value))) + ")" : "") + " AS " + tr.Emit(vb.SelectStatement).TrimEnd().TrimEnd(';'));
                        Done(null); return;
                    }
                case ProcedureStatementBody pb: StoreProc(pb.ProcedureReference.Name.BaseIdentifier.Value, "P", pb, pb is CreateProcedureStatement); return;
                case FunctionStatementBody fb: StoreProc(fb.Name.BaseIdentifier.Value, fb.ReturnType is ScalarFunctionReturnType ? "FN" : fb.ReturnType is SelectFunctionReturnType ? "IF" : "TF", fb, fb is CreateFunctionStatement); return;
                case CreateTriggerStatement _: case AlterTriggerStatement _: Done(null); return;
                case CreateDatabaseStatement cd:
                    {
                        string n = cd.DatabaseName.Value;
                        if (DbExists(DataDir, n)) throw new SqlError(1801, "Database '" + n + "' already exists. Choose a different database name.");
                        using (var c = new SqliteConnection("Data Source=" + DbPath(DataDir, n) + ";Pooling=False")) { c.Open(); using (var k = c.CreateCommand()) { k.CommandText = "PRAGMA journal_mode=WAL"; k.ExecuteNonQuery(); } }
                        Done(null); return;
                    }
                case DropDatabaseStatement dd:
                    foreach (var d in dd.Databases)
                    {
                        string p = DbPath(DataDir, d.Value);
                        if (!File.Exists(p)) { if (dd.IsIfExists) continue; throw new SqlError(3701, "Cannot drop the database '" + d.Value + "', because it does not exist or you do not have permission.", 11); }
                        SqliteConnection.ClearAllPools(); foreach (var f in new[] { p, p + "-wal", p + "-shm" }) if (File.Exists(f)) File.Delete(f);
                    }
                    Done(null); return;
                case UseStatement us: Use(us.DatabaseName.Value); Out.Info("\u0001db:" + Database); return;
                case PredicateSetStatement pss:
                    if ((pss.Options & SetOptions.NoCount) != 0) NoCount = pss.IsOn;
                    if ((pss.Options & SetOptions.FmtOnly) != 0) FmtOnly = pss.IsOn;
                    return;
                // These SET, security, maintenance and WAITFOR statements are accepted and have no
                // effect; WAITFOR returns at once instead of waiting.
                case SetIdentityInsertStatement _: case SetTransactionIsolationLevelStatement _: case SetRowCountStatement _: case SetCommandStatement _:
                case SetStatisticsStatement _: case SetOnOffStatement _: case AlterDatabaseStatement _: case CheckpointStatement _: case DbccStatement _:
                case GrantStatement _: case DenyStatement _: case RevokeStatement _: case CreateUserStatement _: case CreateLoginStatement _: case AlterLoginStatement _: case CreateSchemaStatement _:
                case WaitForStatement _: case DeallocateCursorStatement _: case ReconfigureStatement _:
                    return;
                case BackupDatabaseStatement bk:
                    {
                        // BACKUP DATABASE x TO DISK = 'file': a copy of the SQLite file (VACUUM INTO)
                        string db = bk.DatabaseName.Identifier?.Value ?? Values.Text(Eval(bk.DatabaseName.ValueExpression));
                        if (!DbExists(DataDir, db)) throw new SqlError(911, "Database '" + db + "' does not exist. Make sure that the name is entered correctly.");
                        string file = Values.Text(Eval(bk.Devices[0].PhysicalDevice)).Replace('\\', '/');
                        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
                        if (File.Exists(file)) File.Delete(file);
                        using (var c = new SqliteConnection("Data Source=" + DbPath(DataDir, db) + ";Pooling=False")) { c.Open(); using (var k = c.CreateCommand()) { k.CommandText = "VACUUM INTO @f"; k.Parameters.AddWithValue("@f", file); k.ExecuteNonQuery(); } }
                        Out.Info("BACKUP DATABASE successfully processed.");
                        return;
                    }
                case InsertBulkStatement ib:
                    Bulk = (ib.To.BaseIdentifier.Value, ib.Options.Any(o => o.OptionKind == BulkInsertOptionKind.KeepIdentity));
                    Done(null); return;
                case TruncateTableStatement tt: Exec("DELETE FROM " + Translator.Q(tt.TableName.BaseIdentifier.Value)); Done(null); return;
                // GOTO and labels are ignored: execution goes on with the next statement, and no
                // jump takes place.
                case GoToStatement _: case LabelStatement _: return;
                default: throw new SqlError(40000, "Statement " + st.GetType().Name + " is not supported by the SQL Server stand-in.");
            }
        }

        void Done(long? count) { if (count.HasValue) RowCount = count.Value; Out.Done(NoCount ? null : count); }
        public static Dictionary<string, object> P(params object[] kv) { var d = new Dictionary<string, object>(); for (int i = 0; i < kv.Length; i += 2) d[(string)kv[i]] = kv[i + 1]; return d; }
        public void Constraint(string tbl, string name, string type, string col)
        {
            Exec("DELETE FROM __constraints WHERE name = @n; INSERT INTO __constraints(tbl, name, type, col) VALUES (@t, @n, @y, @c)", P("@t", tbl, "@n", name, "@y", type, "@c", col));
        }

        public static string TypeText(DataTypeReference d)
        {
            var sb = new StringBuilder(); for (int i = d.FirstTokenIndex; i <= d.LastTokenIndex; i++) sb.Append(d.ScriptTokenStream[i].Text);
            // (max) becomes (-1): SQLite type names take numbers only
            return System.Text.RegularExpressions.Regex.Replace(sb.ToString().Replace("[", "").Replace("]", "").Replace("dbo.", ""), @"\(\s*max\s*\)", "(-1)", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        }

        public string CreateTableSql(string name, TableDefinition def, bool temp, Translator tr)
        {
            var parts = new List<string>(); string identity = null;
            foreach (var c in def.ColumnDefinitions)
            {
                string cn = c.ColumnIdentifier.Value;
                if (c.ComputedColumnExpression != null) { parts.Add(Translator.Q(cn) + " AS (" + tr.Emit(c.ComputedColumnExpression) + ")"); continue; }
                var sb = new StringBuilder(Translator.Q(cn) + " ");
                var t = SqlType.Parse(TypeText(c.DataType));
                // An IDENTITY column becomes SQLite's rowid alias; its seed and increment are not
                // used, so values start at 1 and go up by 1.
                if (c.IdentityOptions != null) { identity = cn; sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT"); }
                else
                {
                    sb.Append(TypeText(c.DataType));
                    // Text and uniqueidentifier columns compare case-insensitively, like SQL
                    // Server's default _CI_ collations.
                    if (SqlType.IsText(t.Name) || t.Name == "uniqueidentifier") sb.Append(" COLLATE NOCASE");
                }
                foreach (var k in c.Constraints)
                {
                    if (k is NullableConstraintDefinition nc && !nc.Nullable) sb.Append(" NOT NULL");
                    if (k is UniqueConstraintDefinition u && c.IdentityOptions == null) sb.Append(u.IsPrimaryKey ? " PRIMARY KEY" : " UNIQUE");
                }
                if (c.DefaultConstraint != null) sb.Append(" DEFAULT (" + tr.Emit(c.DefaultConstraint.Expression) + ")");
                parts.Add(sb.ToString());
            }
            foreach (var k in def.TableConstraints.OfType<UniqueConstraintDefinition>())
            {
                var cols = k.Columns.Select(c => c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                if (identity != null && k.IsPrimaryKey && cols.Count == 1 && cols[0].Equals(identity, StringComparison.OrdinalIgnoreCase)) continue;
                parts.Add((k.IsPrimaryKey && identity == null ? "PRIMARY KEY" : "UNIQUE") + " (" + string.Join(", ", cols.Select(Translator.Q)) + ")");
            }
            return "CREATE " + (temp ? "TEMP " : "") + "TABLE " + Translator.Q(name) + " (" + string.Join(", ", parts) + ")";
        }

        void StoreProc(string name, string type, TSqlFragment body, bool create)
        {
            var sb = new StringBuilder(); for (int i = body.FirstTokenIndex; i <= body.LastTokenIndex; i++) sb.Append(body.ScriptTokenStream[i].Text);
            if (create && Scalar("SELECT 1 FROM __procs WHERE name = @n", P("@n", name)) != null) throw new SqlError(2714, "There is already an object named '" + name + "' in the database.");
            Exec("INSERT OR REPLACE INTO __procs(name, type, sql) VALUES (@n, @t, @s)", P("@n", name, "@t", type, "@s", sb.ToString()));
            Done(null);
        }

        public bool IsUserFunction(string name) => Scalar("SELECT 1 FROM __procs WHERE name = @n AND type <> 'P'", P("@n", name)) != null;

        // ---------------------------------------------------------------- variables and expressions
        public Var GetVar(string name)
        {
            if (Frame.TryGetValue(name.ToLowerInvariant(), out var v)) return v;
            throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".", 15);
        }
        public SqlType VarType(string name) => Frame.TryGetValue(name.ToLowerInvariant(), out var v) ? v.Type : null;

        public SqliteCommand Command(string sql, IEnumerable<string> vars)
        {
            var c = Conn.CreateCommand(); c.CommandText = sql;
            if (Log) Console.WriteLine("  sqlite: " + sql);
            foreach (var n in vars.Distinct())
            {
                object v;
                switch (n)
                {
                    case "@__ident": v = Identity; break;
                    case "@__rowcount": v = RowCount; break;
                    case "@__trancount": v = (long)TranCount; break;
                    case "@__error": v = (long)errNum; break;
                    case "@__errmsg": v = errMsg; break;
                    default: v = GetVar(n).Value; break;
                }
                c.Parameters.AddWithValue(n, Values.ToDb(v));
            }
            return c;
        }

        public object Eval(ScalarExpression e)
        {
            if (e is VariableReference vr) return GetVar(vr.Name).Value;
            if (e is NullLiteral) return null;
            if (e is StringLiteral sl) return sl.Value;
            if (e is IntegerLiteral il && long.TryParse(il.Value, out long l)) return l;
            var tr = new Translator(this, e);
            using (var c = Command("SELECT " + tr.Emit(e), tr.Vars)) { var v = c.ExecuteScalar(); return v is DBNull ? null : v; }
        }
        bool EvalBool(BooleanExpression b)
        {
            var tr = new Translator(this, b);
            string cond = tr.Emit(b);
            if (b is ExistsPredicate) cond = "EXISTS " + cond; // the predicate's tokens leave out the EXISTS keyword
            using (var c = Command("SELECT CASE WHEN " + cond + " THEN 1 ELSE 0 END", tr.Vars)) return Convert.ToInt64(c.ExecuteScalar()) == 1;
        }

        /// <summary>Column names and declared types of a query (for FOR XML).</summary>
        public List<(string, string)> Describe(string sql, IEnumerable<string> vars)
        {
            using (var c = Command("SELECT * FROM (" + sql + ") LIMIT 0", vars))
            using (var r = c.ExecuteReader())
                return Enumerable.Range(0, r.FieldCount).Select(i => (r.GetName(i), DeclType(r, i) ?? "")).ToList();
        }
        static string DeclType(SqliteDataReader r, int i) { try { return r.GetDataTypeName(i); } catch { return null; } }

        // ---------------------------------------------------------------- queries
        void Select(SelectStatement ss)
        {
            // SELECT ... INTO, which creates a table in SQL Server, is refused here with error
            // 40000.
            if (ss.Into != null) throw new SqlError(40000, "SELECT ... INTO is not supported by the stand-in.");
            var tr = new Translator(this, ss);
            var qs = ss.QueryExpression as QuerySpecification;
            if (qs != null && qs.SelectElements.Count > 0 && qs.SelectElements.All(e => e is SelectSetVariable))
            {
                var sets = qs.SelectElements.Cast<SelectSetVariable>().ToList();
                string sql = tr.Emit(ss);
                // @v = @v + x, COALESCE(@v + ',', '') + x... over the rows: the assignment is worked out row by row, so each row
                // is read by a query of its own (LIMIT 1 OFFSET n) that sees @v as the rows before left it
                bool acc = sets.Any(Translator.IsAcc);
                long n = 0;
                for (bool more = true; more; )
                    using (var c = Command(acc ? "SELECT * FROM (" + sql + ") LIMIT 1 OFFSET " + n : sql, tr.Vars)) using (var r = c.ExecuteReader())
                    {
                        more = false;
                        while (r.Read())
                        {
                            n++; more = acc;
                            for (int i = 0; i < sets.Count; i++)
                            {
                                var v = GetVar(sets[i].Variable.Name); object x = r.IsDBNull(i) ? null : r.GetValue(i);
                                if (sets[i].AssignmentKind == AssignmentKind.AddEquals) x = Functions.Add(Values.ToDb(v.Value), x);
                                v.Value = Values.Convert(x, v.Type);
                            }
                        }
                    }
                RowCount = n;
                return;
            }
            string text = tr.Emit(ss);
            if (text.Contains("sys.databases") || text.Contains("sysdatabases")) Catalog.RefreshDatabases(this);
            var hints = Hints(qs, tr);
            using (var c = Command(text, tr.Vars)) using (var r = c.ExecuteReader()) ReadResult(r, hints);
        }

        void ReadResult(SqliteDataReader r, List<(string, SqlType)> hints)
        {
            do
            {
                if (r.FieldCount == 0) continue;
                var rows = new List<object[]>();
                while (r.Read()) { var a = new object[r.FieldCount]; r.GetValues(a); for (int i = 0; i < a.Length; i++) if (a[i] is DBNull) a[i] = null; rows.Add(a); }
                var cols = new List<Column>(); DataTable schema = null;
                for (int i = 0; i < r.FieldCount; i++)
                {
                    var h = hints != null && hints.Count == r.FieldCount ? hints[i] : (null, null);
                    string name = h.Item1 ?? r.GetName(i);
                    SqlType t = h.Item2;
                    bool fromDecl = t == null;
                    if (t == null) t = Decl(DeclType(r, i), false);
                    // A decimal result column with no declared precision takes the table column's
                    // full type if it can be found, or else decimal(38,s) with s the largest
                    // number of decimals seen in the rows, e.g. 1.5 and 2.25 give scale 2.
                    if (fromDecl && t != null && t.IsDecimal && t.Name != "money" && t.Name != "smallmoney" && !(DeclType(r, i) ?? "").Contains("(")) t = BaseType(r, i, ref schema) ?? DecimalOf(rows, i);
                    else if (fromDecl && t != null && FmtOnly && (SqlType.IsText(t.Name) || SqlType.IsBinary(t.Name)) && !(DeclType(r, i) ?? "").Contains("(")) t = BaseType(r, i, ref schema) ?? t;
                    if (t == null) t = FromValues(rows, i);
                    cols.Add(new Column(name, t));
                }
                foreach (var row in rows) for (int i = 0; i < cols.Count; i++) row[i] = Values.Convert(row[i], cols[i].Type);
                if (FmtOnly) rows.Clear();
                RowCount = rows.Count;
                Out.Rows(cols, rows);
            } while (r.NextResult());
        }

        /// <summary>A declared column type; SQLite's own type names say nothing (but INTEGER of an identity column).</summary>
        static SqlType Decl(string decl, bool integerIsInt)
        {
            if (string.IsNullOrWhiteSpace(decl)) return null;
            switch (decl.ToUpperInvariant()) { case "INTEGER": return integerIsInt ? new SqlType("int") : null; case "TEXT": case "REAL": case "BLOB": case "NUMERIC": case "ANY": return null; }
            return SqlType.Parse(decl);
        }

        /// <summary>Full declared type (decimal(p,s), nvarchar(n)) of the table column behind a result column: the reader's type name leaves out the numbers.</summary>
        SqlType BaseType(SqliteDataReader r, int i, ref DataTable schema)
        {
            try
            {
                schema = schema ?? r.GetSchemaTable();
                var row = schema.Rows[i]; string t = row["BaseTableName"] as string, c = row["BaseColumnName"] as string;
                if (string.IsNullOrEmpty(t) || string.IsNullOrEmpty(c)) return null;
                var decl = Scalar("SELECT type FROM pragma_table_info(@t) WHERE name = @c", P("@t", t, "@c", c)) as string;
                return decl != null && decl.Contains("(") ? SqlType.Parse(decl) : null;
            }
            catch (Exception) { return null; }
        }
        static SqlType DecimalOf(List<object[]> rows, int i)
        {
            int scale = 0;
            foreach (var row in rows) if (row[i] is double d) { var s = d.ToString("0.##########", System.Globalization.CultureInfo.InvariantCulture); int k = s.IndexOf('.'); if (k >= 0) scale = Math.Max(scale, s.Length - k - 1); }
            return new SqlType("decimal", 0, 38, scale);
        }

        static SqlType FromValues(List<object[]> rows, int i)
        {
            bool anyInt = false, anyReal = false, anyText = false, anyBlob = false, big = false;
            foreach (var row in rows)
                switch (row[i])
                {
                    case long l: anyInt = true; if (l < int.MinValue || l > int.MaxValue) big = true; break;
                    case double _: anyReal = true; break;
                    case string _: anyText = true; break;
                    case byte[] _: anyBlob = true; break;
                }
            // A column whose values are all NULL, or whose rows are empty, is typed nvarchar(max).
            if (anyText || (!anyInt && !anyReal && !anyBlob)) return new SqlType("nvarchar", -1);
            if (anyBlob) return new SqlType("varbinary", -1);
            if (anyReal) return new SqlType("float");
            return new SqlType(big ? "bigint" : "int");
        }

        /// <summary>Names and types of the select list where T-SQL fixes them (CAST, COUNT, variables...).</summary>
        List<(string, SqlType)> Hints(QuerySpecification qs, Translator tr)
        {
            if (qs == null || qs.ForClause != null) return qs?.ForClause != null ? new List<(string, SqlType)> { ("XML_F52E2B61-18A1-11d1-B105-00805F49916B", new SqlType("nvarchar", -1)) } : null;
            if (qs.SelectElements.Any(e => !(e is SelectScalarExpression))) return null;
            var tables = Translator.Tables(qs.FromClause).ToList();
            return qs.SelectElements.Cast<SelectScalarExpression>().Select(e =>
            {
                string name = e.ColumnName != null ? (e.ColumnName.Value ?? tr.Text(e.ColumnName).Trim('\'')) : e.Expression is ColumnReferenceExpression c ? c.MultiPartIdentifier.Identifiers.Last().Value : "";
                return (name, Hint(e.Expression, tables));
            }).ToList();
        }

        SqlType Hint(ScalarExpression e, List<NamedTableReference> tables)
        {
            switch (e)
            {
                case ParenthesisExpression p: return Hint(p.Expression, tables);
                case UnaryExpression u: return Hint(u.Expression, tables);
                case IntegerLiteral il: return new SqlType(long.TryParse(il.Value, out long lv) && (lv > int.MaxValue || lv < int.MinValue) ? "bigint" : "int");
                case NumericLiteral nl: { int k = nl.Value.IndexOf('.'); int sc = k < 0 ? 0 : nl.Value.Length - k - 1; return new SqlType("decimal", 0, Math.Max(nl.Value.Replace(".", "").Length, sc + 1), sc); }
                case RealLiteral _: return new SqlType("float");
                case StringLiteral sl: return new SqlType(sl.IsNational ? "nvarchar" : "varchar", Math.Max(1, sl.Value.Length));
                case BinaryExpression be:
                    {
                        // the type T-SQL gives arithmetic: text for +, then float, decimal, bigint, int
                        SqlType a = Hint(be.FirstExpression, tables), b = Hint(be.SecondExpression, tables);
                        if (a == null || b == null) return null;
                        if (SqlType.IsText(a.Name) || SqlType.IsText(b.Name)) return be.BinaryExpressionType == BinaryExpressionType.Add && SqlType.IsText(a.Name) && SqlType.IsText(b.Name) ? new SqlType("nvarchar", -1) : null;
                        if (a.IsFloat || b.IsFloat) return new SqlType("float");
                        if (a.IsDecimal || b.IsDecimal)
                        {
                            int sa = a.IsDecimal ? a.Scale : 0, sb = b.IsDecimal ? b.Scale : 0;
                            // These scale rules are simpler than SQL Server's: precision is always
                            // 38 and scale is capped at 12. For example, decimal(10,2) *
                            // decimal(10,3) gives scale 5, and a division of the same types gives
                            // max(6, 5) = 6.
                            int sc = be.BinaryExpressionType == BinaryExpressionType.Multiply ? sa + sb : be.BinaryExpressionType == BinaryExpressionType.Divide ? Math.Max(6, sa + sb) : Math.Max(sa, sb);
                            return new SqlType("decimal", 0, 38, Math.Min(sc, 12));
                        }
                        if (a.IsInt && b.IsInt) return new SqlType(a.Name == "bigint" || b.Name == "bigint" ? "bigint" : "int");
                        if (a.IsDate && b.IsInt || a.IsInt && b.IsDate) return new SqlType("datetime");
                        return null;
                    }
                case CastCall c: return SqlType.Parse(TypeText(c.DataType));
                case ConvertCall c: return SqlType.Parse(TypeText(c.DataType));
                case TryCastCall c: return SqlType.Parse(TypeText(c.DataType));
                case TryConvertCall c: return SqlType.Parse(TypeText(c.DataType));
                case VariableReference v: return VarType(v.Name);
                case GlobalVariableExpression g:
                    switch (g.Name.ToUpperInvariant())
                    {
                        case "@@IDENTITY": return new SqlType("numeric", 0, 38, 0);
                        case "@@ROWCOUNT": case "@@TRANCOUNT": case "@@ERROR": case "@@SPID": case "@@FETCH_STATUS": case "@@LANGID": case "@@DATEFIRST": return new SqlType("int");
                        default: return new SqlType("nvarchar", 128);
                    }
                // Every parameterless call is typed datetime here, including CURRENT_USER and
                // SYSTEM_USER, which return a name in SQL Server.
                case ParameterlessCall _: return new SqlType("datetime");
                case CoalesceExpression co: return co.Expressions.Select(x => Hint(x, tables)).FirstOrDefault(x => x != null);
                case SearchedCaseExpression sc: return sc.WhenClauses.Select(w => Hint(w.ThenExpression, tables)).FirstOrDefault(x => x != null) ?? Hint(sc.ElseExpression, tables);
                case SimpleCaseExpression sc: return sc.WhenClauses.Select(w => Hint(w.ThenExpression, tables)).FirstOrDefault(x => x != null) ?? Hint(sc.ElseExpression, tables);
                case ColumnReferenceExpression cr: return ColumnType(cr, tables);
                case IIfCall ii: return Hint(ii.ThenExpression, tables) ?? Hint(ii.ElseExpression, tables);
                case FunctionCall f:
                    switch (f.FunctionName.Value.ToUpperInvariant())
                    {
                        case "COUNT": case "LEN": case "CHARINDEX": case "DATEDIFF": case "DATEPART": case "YEAR": case "MONTH": case "DAY": case "ISNUMERIC": case "ROW_NUMBER": case "RANK": case "DENSE_RANK": case "DATALENGTH": case "PATINDEX": return new SqlType("int");
                        case "COUNT_BIG": return new SqlType("bigint");
                        case "GETDATE": case "DATEADD": case "GETUTCDATE": case "SYSDATETIME": case "EOMONTH": case "DATEFROMPARTS": return new SqlType("datetime");
                        case "NEWID": return new SqlType("uniqueidentifier");
                        case "SCOPE_IDENTITY": case "IDENT_CURRENT": return new SqlType("numeric", 0, 38, 0);
                        case "OBJECT_ID": case "DB_ID": return new SqlType("int");
                        case "ISNULL": case "MAX": case "MIN": case "SUM": case "ABS": case "ROUND": case "CEILING": case "FLOOR":
                            return f.Parameters.Count > 0 ? Hint(f.Parameters[0], tables) ?? (f.Parameters.Count > 1 && f.FunctionName.Value.ToUpperInvariant() == "ISNULL" ? Hint(f.Parameters[1], tables) : null) : null;
                        // AVG is typed float here, whereas in SQL Server AVG of an int column
                        // returns int.
                        case "AVG": return new SqlType("float");
                    }
                    if (IsUserFunction(f.FunctionName.Value))
                    {
                        var body = ProcBody(f.FunctionName.Value) as FunctionStatementBody;
                        if (body?.ReturnType is ScalarFunctionReturnType sr) return SqlType.Parse(TypeText(sr.DataType));
                    }
                    return null;
            }
            return null;
        }

        /// <summary>Names and declared types of a table's columns.</summary>
        public List<(string, string)> TableColumns(string table)
        {
            var l = new List<(string, string)>();
            using (var c = Conn.CreateCommand()) { c.CommandText = "SELECT name, type FROM pragma_table_info(@t)"; c.Parameters.AddWithValue("@t", table.TrimEnd(' ')); using (var r = c.ExecuteReader()) while (r.Read()) l.Add((r.GetString(0), r.GetString(1))); }
            return l;
        }

        public SqlType ColumnType(ColumnReferenceExpression cr, List<NamedTableReference> tables)
        {
            var ids = cr.MultiPartIdentifier?.Identifiers; if (ids == null || ids.Count == 0) return null;
            string col = ids.Last().Value, qual = ids.Count > 1 ? ids[ids.Count - 2].Value : null;
            foreach (var t in tables)
            {
                string tn = t.SchemaObject.BaseIdentifier.Value;
                if (qual != null && !qual.Equals(t.Alias?.Value ?? tn, StringComparison.OrdinalIgnoreCase) && !qual.Equals(tn, StringComparison.OrdinalIgnoreCase)) continue;
                try
                {
                    var decl = Scalar("SELECT type FROM pragma_table_info(@t) WHERE name = @c COLLATE NOCASE", P("@t", Translator.TableName(t.SchemaObject).Trim('"'), "@c", col)) as string;
                    if (decl != null) return Decl(decl, true);
                }
                catch (SqliteException) { }
            }
            return null;
        }

        void Dml(TSqlStatement st)
        {
            // Under FMTONLY no INSERT, UPDATE or DELETE runs, and no Done is sent for it.
            if (FmtOnly) return; // SET FMTONLY ON (CommandBehavior.SchemaOnly): metadata only
            var tr = new Translator(this, st);
            string sql = tr.Emit(st);
            int n; using (var c = Command(sql, tr.Vars)) n = c.ExecuteNonQuery();
            if (st is InsertStatement ins && n > 0 && ins.InsertSpecification.Target is NamedTableReference nt)
            {
                string tsql = Scalar("SELECT sql FROM sqlite_master WHERE name = @n UNION ALL SELECT sql FROM sqlite_temp_master WHERE name = @n", P("@n", nt.SchemaObject.BaseIdentifier.Value)) as string;
                // Identity is updated only after an insert into a table whose SQL contains
                // AUTOINCREMENT; inserts into other tables leave it unchanged.
                if (tsql != null && tsql.Contains("AUTOINCREMENT")) Identity = Scalar("SELECT last_insert_rowid()");
            }
            Done(n);
        }

        /// <summary>The rows of a bulk load (after INSERT BULK) go into the table.</summary>
        public long BulkRows(List<string> names, List<object[]> rows)
        {
            if (Bulk == null) throw new SqlError(4804, "While reading current row from host, a premature end-of-message was encountered.");
            var (table, keepId) = Bulk.Value; Bulk = null;
            string sql = Scalar("SELECT sql FROM sqlite_master WHERE name = @n", P("@n", table)) as string ?? "";
            var idCol = sql.Contains("AUTOINCREMENT") ? TableColumns(table).FirstOrDefault(c => c.Item2 == "INTEGER").Item1 : null;
            var use = names.Select((n, i) => (n, i)).Where(x => keepId || idCol == null || !x.n.Equals(idCol, StringComparison.OrdinalIgnoreCase)).ToList();
            // A bulk load outside a user transaction gets a transaction of its own, so a failing
            // row rolls back all rows of that load.
            bool own = TranCount == 0; if (own) Exec("BEGIN");
            try
            {
                using (var c = Conn.CreateCommand())
                {
                    c.CommandText = "INSERT INTO " + Translator.Q(table) + " (" + string.Join(", ", use.Select(x => Translator.Q(x.n))) + ") VALUES (" + string.Join(", ", use.Select(x => "@p" + x.i)) + ")";
                    foreach (var row in rows) { c.Parameters.Clear(); foreach (var x in use) c.Parameters.AddWithValue("@p" + x.i, Values.ToDb(row[x.i])); c.ExecuteNonQuery(); }
                }
                if (own) Exec("COMMIT");
            }
            catch (SqliteException e) { if (own) Exec("ROLLBACK"); throw Map(e); }
            RowCount = rows.Count; return rows.Count;
        }

        // ---------------------------------------------------------------- procedures
        public TSqlFragment ProcBody(string name)
        {
            var sql = Scalar("SELECT sql FROM __procs WHERE name = @n", P("@n", name)) as string;
            if (sql == null) return null;
            return ((TSqlScript)Parse(sql)).Batches[0].Statements[0];
        }

        public class Arg { public string Name; public SqlType Type; public object Value; public bool Output; }

        void Execute(ExecuteSpecification spec)
        {
            if (spec.ExecutableEntity is ExecutableStringList sl)
            {
                string sql = string.Concat(sl.Strings.Select(s => Values.Text(Eval(s))));
                var save = Frame; Frame = new Dictionary<string, Var>();
                try { ExecBatch(sql); } finally { Frame = save; }
                return;
            }
            var pr = (ExecutableProcedureReference)spec.ExecutableEntity;
            string name = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value;
            var args = pr.Parameters.Select(p => new Arg { Name = p.Variable?.Name, Value = Eval(p.ParameterValue), Output = p.IsOutput, Type = p.ParameterValue is VariableReference v ? VarType(v.Name) : null }).ToList();
            object ret = CallProc(name, args);
            for (int i = 0; i < args.Count; i++)
                if (args[i].Output && pr.Parameters[i].ParameterValue is VariableReference v) { var x = GetVar(v.Name); x.Value = Values.Convert(args[i].Value, x.Type); }
            if (spec.Variable != null) { var x = GetVar(spec.Variable.Name); x.Value = Values.Convert(ret, x.Type); }
        }

        /// <summary>Runs a stored procedure (or a system procedure); output arguments get their new values. Returns the return status.</summary>
        public object CallProc(string name, List<Arg> args)
        {
            switch (name.ToLowerInvariant())
            {
                case "sp_executesql":
                    {
                        var save = Frame; Frame = new Dictionary<string, Var>();
                        try
                        {
                            if (args.Count > 1 && args[1].Value is string decl && decl.Trim().Length > 0)
                            {
                                var dl = ((TSqlScript)Parse("DECLARE " + System.Text.RegularExpressions.Regex.Replace(decl, @"\b(OUTPUT|OUT)\b", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase))).Batches[0].Statements[0] as DeclareVariableStatement;
                                int pos = 2;
                                foreach (var d in dl.Declarations)
                                {
                                    var t = SqlType.Parse(TypeText(d.DataType)); string vn = d.VariableName.Value.ToLowerInvariant();
                                    var a = args.Skip(2).FirstOrDefault(x => x.Name != null && x.Name.Equals(vn, StringComparison.OrdinalIgnoreCase)) ?? (pos < args.Count && args[pos].Name == null ? args[pos] : null);
                                    pos++;
                                    Frame[vn] = new Var(t, a == null ? null : Values.Convert(a.Value, t));
                                }
                            }
                            ExecBatch(Values.Text(args[0].Value));
                            foreach (var a in args.Skip(2).Where(a => a.Output && a.Name != null)) if (Frame.TryGetValue(a.Name.ToLowerInvariant(), out var v)) a.Value = v.Value;
                        }
                        finally { Frame = save; }
                        // sp_executesql always reports status 0 here; a RETURN value inside the
                        // batch is not passed back.
                        return 0;
                    }
                case "sp_rename":
                    {
                        string from = Values.Text(args[0].Value).Replace("[", "").Replace("]", "").Replace("dbo.", ""), to = Values.Text(args[1].Value);
                        string kind = args.Count > 2 ? Values.Text(args[2].Value)?.ToUpperInvariant() : null;
                        if (kind == "COLUMN") { var p = from.Split('.'); Exec("ALTER TABLE " + Translator.Q(p[p.Length - 2]) + " RENAME COLUMN " + Translator.Q(p.Last()) + " TO " + Translator.Q(to)); }
                        else if (kind == "OBJECT" || kind == null) { if (Scalar("SELECT 1 FROM __constraints WHERE name = @n", P("@n", from)) != null) Exec("UPDATE __constraints SET name = @t WHERE name = @n", P("@n", from, "@t", to)); else { Exec("PRAGMA legacy_alter_table=ON"); try { Exec("ALTER TABLE " + Translator.Q(from) + " RENAME TO " + Translator.Q(to)); } finally { Exec("PRAGMA legacy_alter_table=OFF"); } } }
                        Out.Info("Caution: Changing any part of an object name could break scripts and stored procedures.");
                        return 0;
                    }
                case "xp_instance_regread": case "xp_regread":
                    {
                        // the server's backup folder is the data folder's Backup
                        string key = args.Count > 2 ? Values.Text(args[2].Value) : "";
                        var rows = new List<object[]>();
                        // BackupDirectory is answered with a Backup folder under the data folder,
                        // created if missing; other registry keys return an empty result.
                        if (key.Equals("BackupDirectory", StringComparison.OrdinalIgnoreCase)) { string dir = Path.Combine(DataDir, "Backup"); Directory.CreateDirectory(dir); rows.Add(new object[] { key, dir }); }
                        Out.Rows(new List<Column> { new Column("Value", new SqlType("nvarchar", 128)), new Column("Data", new SqlType("nvarchar", 4000)) }, rows);
                        return 0;
                    }
                case "sp_tablecollations_100": case "sp_tablecollations_90": case "sp_tablecollations":
                    {
                        // asked by SqlBulkCopy before it sends INSERT BULK
                        string tn = Values.Text(args[0].Value).Replace("[", "").Replace("]", "").Split('.').Last();
                        var rows = TableColumns(tn).Select((c, i) => new object[] { i + 1, c.Item1, SqlType.IsText(SqlType.Parse(c.Item2 == "INTEGER" ? "int" : c.Item2).Name) ? TdsOut.Collation : null, SqlType.IsText(SqlType.Parse(c.Item2 == "INTEGER" ? "int" : c.Item2).Name) ? "Latin1_General_CI_AS" : null }).ToList();
                        Out.Rows(new List<Column> { new Column("colid", new SqlType("int")), new Column("name", new SqlType("nvarchar", 128)), new Column("tds_collation_100", new SqlType("varbinary", 5)), new Column("collation_name", new SqlType("nvarchar", 128)) }, rows);
                        return 0;
                    }
                // These system procedures do nothing and return status 0.
                case "sp_addextendedproperty": case "sp_dropextendedproperty": case "sp_updatestats": case "sp_configure": case "sp_dboption": case "sp_changedbowner": case "sp_addrolemember": case "sp_grantdbaccess": case "sp_droprolemember": case "sp_recompile": case "sp_refreshview":
                    return 0;
            }
            var body = ProcBody(name) as ProcedureStatementBody;
            if (body == null) throw new SqlError(2812, "Could not find stored procedure '" + name + "'.");
            var frame = new Dictionary<string, Var>();
            for (int i = 0; i < body.Parameters.Count; i++)
            {
                var p = body.Parameters[i]; string pn = p.VariableName.Value.ToLowerInvariant(); var t = SqlType.Parse(TypeText(p.DataType));
                var a = args.FirstOrDefault(x => x.Name != null && x.Name.Equals(pn, StringComparison.OrdinalIgnoreCase)) ?? (i < args.Count && args[i].Name == null ? args[i] : null);
                object v;
                if (a != null) v = a.Value;
                else if (p.Value != null) v = Eval(p.Value);
                else throw new SqlError(201, "Procedure or function '" + name + "' expects parameter '" + p.VariableName.Value + "', which was not supplied.");
                frame[pn] = new Var(t, Values.Convert(v, t));
            }
            var save2 = Frame; Frame = frame; object ret = 0;
            try { RunList(body.StatementList.Statements); }
            catch (ReturnEx r) { ret = r.Value ?? 0; }
            finally { Frame = save2; }
            for (int i = 0; i < body.Parameters.Count; i++)
            {
                var p = body.Parameters[i]; if (p.Modifier != ParameterModifier.Output) continue;
                var a = args.FirstOrDefault(x => x.Name != null && x.Name.Equals(p.VariableName.Value, StringComparison.OrdinalIgnoreCase)) ?? (i < args.Count && args[i].Name == null ? args[i] : null);
                if (a != null) a.Value = frame[p.VariableName.Value.ToLowerInvariant()].Value;
            }
            return Convert.ToInt32(ret);
        }

        /// <summary>The columns a table-valued function returns (inline: its query's, multi-statement: its table's).</summary>
        public List<string> TableFunctionColumns(string name)
        {
            var body = ProcBody(name) as FunctionStatementBody;
            if (body?.ReturnType is TableValuedFunctionReturnType tv) return tv.DeclareTableVariableBody.Definition.ColumnDefinitions.Select(c => c.ColumnIdentifier.Value).ToList();
            if (!(body?.ReturnType is SelectFunctionReturnType rt)) return new List<string>();
            var save = Frame; Frame = FunctionFrame(body, new object[0]);
            try { var tr = new Translator(this, rt.SelectStatement); return Describe(tr.Emit(rt.SelectStatement).TrimEnd().TrimEnd(';'), tr.Vars).Select(c => c.Item1).ToList(); }
            finally { Frame = save; }
        }

        /// <summary>All rows of a table-valued function as a JSON array of objects (through tsql_tvf; the query reads it with json_each).</summary>
        public string CallTableFunction(string name, object[] args)
        {
            var body = ProcBody(name) as FunctionStatementBody;
            if (body == null || !(body.ReturnType is SelectFunctionReturnType || body.ReturnType is TableValuedFunctionReturnType)) throw new SqlError(208, "Invalid object name '" + name + "'.");
            var save = Frame; var saveOut = Out; long saveCount = RowCount; Frame = FunctionFrame(body, args); Out = new NullSink();
            try
            {
                string sql; var vars = new HashSet<string>();
                if (body.ReturnType is SelectFunctionReturnType rt) { var tr = new Translator(this, rt.SelectStatement); sql = "SELECT * FROM (" + tr.Emit(rt.SelectStatement).TrimEnd().TrimEnd(';') + ")"; vars = tr.Vars; }
                else
                {
                    // RETURNS @t TABLE (...): the body fills a temp table of the function's own, emptied at each call
                    var tv = (TableValuedFunctionReturnType)body.ReturnType; string vn = tv.DeclareTableVariableBody.VariableName.Value, real = "tvf:" + name + ":" + vn;
                    Frame[vn.ToLowerInvariant()] = new Var(null, real);
                    // The return table is created the first time and emptied on later calls; its
                    // temp name keeps it apart from ordinary table variables.
                    if (Scalar("SELECT 1 FROM sqlite_temp_master WHERE name = @n", P("@n", real)) == null) Exec(CreateTableSql(real, tv.DeclareTableVariableBody.Definition, true, new Translator(this, tv)));
                    else Exec("DELETE FROM temp." + Translator.Q(real));
                    try { RunList(body.StatementList.Statements); } catch (ReturnEx) { }
                    sql = "SELECT * FROM temp." + Translator.Q(real);
                }
                using (var c = Command(sql, vars)) using (var r = c.ExecuteReader())
                using (var ms = new MemoryStream())
                {
                    using (var w = new System.Text.Json.Utf8JsonWriter(ms))
                    {
                        w.WriteStartArray();
                        while (r.Read())
                        {
                            w.WriteStartObject();
                            for (int i = 0; i < r.FieldCount; i++)
                                switch (r.IsDBNull(i) ? null : r.GetValue(i))
                                {
                                    case null: w.WriteNull(r.GetName(i)); break;
                                    case long l: w.WriteNumber(r.GetName(i), l); break;
                                    case double d: w.WriteNumber(r.GetName(i), d); break;
                                    case byte[] bs: w.WriteBase64String(r.GetName(i), bs); break;
                                    case object o: w.WriteString(r.GetName(i), Values.Text(o)); break;
                                }
                            w.WriteEndObject();
                        }
                        w.WriteEndArray();
                    }
                    return Encoding.UTF8.GetString(ms.ToArray());
                }
            }
            finally { Frame = save; Out = saveOut; RowCount = saveCount; }
        }
        Dictionary<string, Var> FunctionFrame(FunctionStatementBody body, object[] args)
        {
            var frame = new Dictionary<string, Var>();
            for (int i = 0; i < body.Parameters.Count; i++)
            {
                var t = SqlType.Parse(TypeText(body.Parameters[i].DataType));
                frame[body.Parameters[i].VariableName.Value.ToLowerInvariant()] = new Var(t, Values.Convert(i < args.Length ? args[i] : null, t));
            }
            return frame;
        }
        /// <summary>The temp table behind a table variable (a multi-statement function's return table has a name of its own).</summary>
        public string TableVarName(string name) => Frame.TryGetValue(name.ToLowerInvariant(), out var v) && v.Type == null && v.Value is string s ? s : name.ToLowerInvariant();
        class NullSink : ISink { public void Rows(List<Column> cols, List<object[]> rows) { } public void Done(long? count) { } public void Info(string msg) { } }

        /// <summary>A scalar user function called from SQL (through tsql_udf).</summary>
        public object CallFunction(string name, object[] args)
        {
            var body = ProcBody(name) as FunctionStatementBody;
            if (body == null || !(body.ReturnType is ScalarFunctionReturnType rt)) throw new SqlError(4121, "Cannot find either column \"dbo\" or the user-defined function \"" + name + "\".");
            var frame = new Dictionary<string, Var>();
            for (int i = 0; i < body.Parameters.Count; i++)
            {
                var t = SqlType.Parse(TypeText(body.Parameters[i].DataType));
                frame[body.Parameters[i].VariableName.Value.ToLowerInvariant()] = new Var(t, Values.Convert(i < args.Length ? args[i] : null, t));
            }
            var save = Frame; var saveOut = Out; Frame = frame; object ret = null;
            try { RunList(body.StatementList.Statements); }
            catch (ReturnEx r) { ret = r.Value; }
            finally { Frame = save; Out = saveOut; }
            // A scalar function that ends without RETURN gives NULL.
            return Values.ToDb(Values.Convert(ret, SqlType.Parse(TypeText(rt.DataType))));
        }
    }
}
