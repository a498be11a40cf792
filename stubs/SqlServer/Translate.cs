// Stands in for SQL Server's T-SQL dialect: turns parsed T-SQL (ScriptDom) into SQLite SQL text.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    /// <summary>
    /// Rewrites a parsed T-SQL script as SQLite text. The constructor first fills the apply map,
    /// which must come first because Collector's IsApply test depends on it. It then indexes every
    /// node it rewrites by its first token, and finally records each query's table aliases. Emit
    /// and Range copy tokens as they are until they reach an indexed node, where Handle's
    /// replacement is spliced in instead. The active set stops a node from being handled again
    /// while its own tokens are copied, and each variable the translator meets is added to Vars.
    /// </summary>
    public class Translator
    {
        readonly Engine eng;
        IList<TSqlParserToken> toks;
        readonly Dictionary<int, List<TSqlFragment>> starts = new Dictionary<int, List<TSqlFragment>>();
        readonly HashSet<TSqlFragment> active = new HashSet<TSqlFragment>();
        public readonly HashSet<string> Vars = new HashSet<string>();
        readonly HashSet<ScalarExpression> dates = new HashSet<ScalarExpression>(); // values for date columns (INSERT ... SELECT)
        readonly List<NamedTableReference> tables;
        public Translator(Engine e, TSqlFragment root)
        {
            eng = e; toks = root.ScriptTokenStream; tables = Tables(root).ToList();
            root.Accept(new ApplyCollector(this));
            root.Accept(new Collector(this));
            root.Accept(new ScopeCollector(this));
        }
        // Where one alias names an applied function or subquery in one query and a table in another (a subquery's
        // "F2" beside an applied "F2"), a column x.col belongs to the nearest query whose FROM names x; an unqualified
        // column to a table of the queries around it (not one inside an applied subquery).
        readonly List<(string alias, TableReference r, int from, int to)> scopes = new List<(string, TableReference, int, int)>();
        class ScopeCollector : TSqlFragmentVisitor
        {
            readonly Translator t; public ScopeCollector(Translator t) { this.t = t; }
            public override void Visit(QuerySpecification qs) { if (qs.FromClause != null) foreach (var r in qs.FromClause.TableReferences) Add(r, qs); }
            void Add(TableReference r, QuerySpecification qs)
            {
                switch (r)
                {
                    case JoinTableReference j: Add(j.FirstTableReference, qs); Add(j.SecondTableReference, qs); break;
                    case JoinParenthesisTableReference p: Add(p.Join, qs); break;
                    case NamedTableReference n: t.scopes.Add((n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value, n, qs.FirstTokenIndex, qs.LastTokenIndex)); break;
                    case TableReferenceWithAlias a when a.Alias != null: t.scopes.Add((a.Alias.Value, a, qs.FirstTokenIndex, qs.LastTokenIndex)); break;
                }
            }
        }
        bool AppliedHere(ColumnReferenceExpression cr, string alias)
        {
            var near = scopes.Where(x => x.alias.Equals(alias, StringComparison.OrdinalIgnoreCase) && x.from <= cr.FirstTokenIndex && cr.LastTokenIndex <= x.to).OrderBy(x => x.to - x.from).FirstOrDefault();
            return near.alias == null || !(near.r is NamedTableReference);
        }
        List<NamedTableReference> Visible(ColumnReferenceExpression cr) =>
            scopes.Count == 0 ? tables : scopes.Where(x => x.from <= cr.FirstTokenIndex && cr.LastTokenIndex <= x.to).Select(x => x.r).OfType<NamedTableReference>().ToList();
        class Collector : TSqlFragmentVisitor
        {
            readonly Translator t; public Collector(Translator t) { this.t = t; }
            public override void Visit(TSqlFragment n)
            {
                if (n.FirstTokenIndex < 0 || !(Handled(n) || t.IsApply(n))) return;
                if (!t.starts.TryGetValue(n.FirstTokenIndex, out var l)) t.starts[n.FirstTokenIndex] = l = new List<TSqlFragment>();
                l.Add(n);
            }
        }
        // Table-valued functions run in the engine: tsql_tvf('fn', args) gives all their rows as a JSON array of objects.
        // fn(args) AS x whose arguments are constants becomes a derived table over json_each. Where they name columns of the
        // outer rows (CROSS/OUTER APPLY), it is joined as json_each(...) AS x, which SQLite evaluates for each row, and each
        // x.col (or an unqualified column it returns that no table has) becomes json_extract(x.value, '$."col"'). A
        // subquery under CROSS/OUTER APPLY is turned into such a JSON array too. OUTER APPLY is a LEFT JOIN ... ON 1.
        readonly Dictionary<string, List<string>> applies = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);
        class ApplyCollector : TSqlFragmentVisitor
        {
            readonly Translator t; public ApplyCollector(Translator t) { this.t = t; }
            public override void Visit(SchemaObjectFunctionTableReference sf)
            {
                if (t.IsTvf(sf) && Correlated(sf)) t.applies[Alias(sf)] = t.eng.TableFunctionColumns(sf.SchemaObject.BaseIdentifier.Value);
            }
            public override void Visit(UnqualifiedJoin n)
            {
                if (IsApplyJoin(n) && n.SecondTableReference is QueryDerivedTable qd && qd.QueryExpression is QuerySpecification qs)
                    t.applies[qd.Alias.Value] = qd.Columns.Count > 0 ? qd.Columns.Select(c => c.Value).ToList() : SelectNames(qs);
            }
        }
        static bool IsApplyJoin(UnqualifiedJoin n) => n.UnqualifiedJoinType == UnqualifiedJoinType.CrossApply || n.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply;
        static string Alias(SchemaObjectFunctionTableReference sf) => sf.Alias?.Value ?? sf.SchemaObject.BaseIdentifier.Value;
        static List<string> SelectNames(QuerySpecification qs) => qs.SelectElements.OfType<SelectScalarExpression>().Select(e => e.ColumnName?.Value ?? (e.Expression as ColumnReferenceExpression)?.MultiPartIdentifier.Identifiers.Last().Value).Where(n => n != null).ToList();
        static bool Correlated(SchemaObjectFunctionTableReference sf) { var v = new ColumnFinder(); foreach (var p in sf.Parameters) p.Accept(v); return v.Found; }
        class ColumnFinder : TSqlFragmentVisitor { public bool Found; public override void Visit(ColumnReferenceExpression n) { if (n.ColumnType == ColumnType.Regular) Found = true; } }
        bool IsTvf(SchemaObjectFunctionTableReference sf) => eng.IsUserFunction(sf.SchemaObject.BaseIdentifier.Value);
        string TvfCall(SchemaObjectFunctionTableReference sf) => "tsql_tvf(" + Lit(sf.SchemaObject.BaseIdentifier.Value) + (sf.Parameters.Count > 0 ? ", " + Args(sf.Parameters) : "") + ")";
        static string JsonCol(string alias, string col) => "json_extract(" + (alias == null ? "value" : Q(alias) + ".value") + ", " + Lit("$.\"" + col.Replace("\"", "\\\"") + "\"") + ")";
        string ApplyColumn(ColumnReferenceExpression cr)
        {
            if (applies.Count == 0 || cr.MultiPartIdentifier == null || cr.MultiPartIdentifier.Count > 2) return null;
            var ids = cr.MultiPartIdentifier.Identifiers; string col = ids.Last().Value;
            var hit = ids.Count == 2 ? applies.FirstOrDefault(a => a.Key.Equals(ids[0].Value, StringComparison.OrdinalIgnoreCase))
                : eng.ColumnType(cr, Visible(cr)) != null ? default : applies.FirstOrDefault(a => a.Value.Contains(col, StringComparer.OrdinalIgnoreCase));
            if (hit.Key == null || ids.Count == 2 && !AppliedHere(cr, hit.Key)) return null;
            return JsonCol(hit.Key, hit.Value.FirstOrDefault(c => c.Equals(col, StringComparison.OrdinalIgnoreCase)) ?? col);
        }

        bool IsApply(TSqlFragment n) => n is UnqualifiedJoin uj && IsApplyJoin(uj) || n is SchemaObjectFunctionTableReference sf && IsTvf(sf) || applies.Count > 0 && n is ColumnReferenceExpression;
        static bool Handled(TSqlFragment n) => n is FunctionCall || n is CastCall || n is ConvertCall || n is TryCastCall || n is TryConvertCall
            || n is BinaryExpression b && b.BinaryExpressionType == BinaryExpressionType.Add || n is GlobalVariableExpression || n is NamedTableReference
            || n is QuerySpecification || n is SelectScalarExpression || n is InsertSpecification || n is DeleteSpecification || n is AssignmentSetClause
            || n is ColumnReferenceExpression c && c.MultiPartIdentifier != null && c.MultiPartIdentifier.Count > 2 || n is ParameterlessCall
            || n is IIfCall || n is VariableTableReference || n is QualifiedJoin qj && qj.SecondTableReference is JoinTableReference || n is BooleanComparisonExpression || n is QueryDerivedTable q && q.Columns.Count > 0 || n is BooleanTernaryExpression || n is SelectSetVariable || n is LeftFunctionCall || n is RightFunctionCall || n is TopRowFilter || n is TableHint || n is UpdateSpecification;

        public string Emit(TSqlFragment f)
        {
            if (f == null) return "";
            if (!active.Contains(f) && (Handled(f) || IsApply(f)))
            {
                active.Add(f);
                try { var s = Handle(f); if (s != null) return s; } finally { active.Remove(f); }
            }
            active.Add(f);
            try { return Range(f.FirstTokenIndex, f.LastTokenIndex, null); } finally { active.Remove(f); }
        }

        public string Range(int a, int b, Dictionary<TSqlFragment, string> repl)
        {
            var sb = new StringBuilder();
            for (int i = a; i <= b; i++)
            {
                TSqlFragment hit = null;
                if (repl != null) hit = repl.Keys.FirstOrDefault(k => k != null && k.FirstTokenIndex == i && k.LastTokenIndex <= b);
                if (hit != null) { sb.Append(' ').Append(repl[hit]).Append(' '); i = hit.LastTokenIndex; continue; }
                if (starts.TryGetValue(i, out var l))
                {
                    hit = l.Where(n => !active.Contains(n) && n.LastTokenIndex <= b).OrderByDescending(n => n.LastTokenIndex).FirstOrDefault();
                    if (hit != null) { sb.Append(' ').Append(Emit(hit)).Append(' '); i = hit.LastTokenIndex; continue; }
                }
                sb.Append(Token(i));
            }
            return sb.ToString();
        }

        string Token(int i)
        {
            var t = toks[i];
            switch (t.TokenType)
            {
                case TSqlTokenType.SingleLineComment: case TSqlTokenType.MultilineComment: return " ";
                case TSqlTokenType.QuotedIdentifier: return Q(t.Text.StartsWith("[") ? t.Text.Substring(1, t.Text.Length - 2).Replace("]]", "]") : t.Text.Substring(1, t.Text.Length - 2).Replace("\"\"", "\""));
                case TSqlTokenType.UnicodeStringLiteral: return t.Text.Substring(1);
                case TSqlTokenType.Variable: { var n = t.Text.ToLowerInvariant(); Vars.Add(n); return n; }
                case TSqlTokenType.Identifier:
                    if (t.Text.StartsWith("#")) return Q(t.Text);
                    if (PrevIs(i, TSqlTokenType.Collate)) return t.Text.IndexOf("_CS", StringComparison.OrdinalIgnoreCase) >= 0 ? "BINARY" : "NOCASE";
                    return t.Text;
                default: return t.Text;
            }
        }
        bool PrevIs(int i, TSqlTokenType tt) { for (int j = i - 1; j >= 0; j--) { if (toks[j].TokenType == TSqlTokenType.WhiteSpace) continue; return toks[j].TokenType == tt; } return false; }
        public static string Q(string name) => "\"" + name.TrimEnd(' ').Replace("\"", "\"\"") + "\""; // SQL Server drops an identifier's trailing blanks
        public string Text(TSqlFragment f) { var sb = new StringBuilder(); for (int i = f.FirstTokenIndex; i <= f.LastTokenIndex; i++) sb.Append(toks[i].Text); return sb.ToString(); }

        /// <summary>The SQLite name of a table, view or catalog view.</summary>
        public static string TableName(SchemaObjectName so)
        {
            string b = so.BaseIdentifier.Value, s = so.SchemaIdentifier?.Value;
            if (s != null && (s.Equals("sys", StringComparison.OrdinalIgnoreCase) || s.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)))
                return Q((s.Equals("sys", StringComparison.OrdinalIgnoreCase) ? "sys." : "INFORMATION_SCHEMA.") + b.ToLowerInvariant());
            if (b.StartsWith("#")) return Q(b);
            return Q(b);
        }

        string Args(IList<ScalarExpression> ps, int from = 0) => string.Join(", ", ps.Skip(from).Select(Emit));
        static string Lit(string s) => "'" + (s ?? "").Replace("'", "''") + "'";
        string Part(ScalarExpression e) => Lit(e is ColumnReferenceExpression c ? c.MultiPartIdentifier.Identifiers.Last().Value : Text(e).Trim('\''));

        string Handle(TSqlFragment f)
        {
            switch (f)
            {
                case FunctionCall fc: return Function(fc);
                case CastCall cc: return "tsql_cast(" + Lit(Text(cc.DataType)) + ", " + Emit(cc.Parameter) + ", NULL)";
                case TryCastCall cc: return "tsql_trycast(" + Lit(Text(cc.DataType)) + ", " + Emit(cc.Parameter) + ", NULL)";
                case ConvertCall cv: return "tsql_cast(" + Lit(Text(cv.DataType)) + ", " + Emit(cv.Parameter) + ", " + (cv.Style == null ? "NULL" : Emit(cv.Style)) + ")";
                case TryConvertCall cv: return "tsql_trycast(" + Lit(Text(cv.DataType)) + ", " + Emit(cv.Parameter) + ", " + (cv.Style == null ? "NULL" : Emit(cv.Style)) + ")";
                case BinaryExpression be:
                    {
                        string a = Emit(be.FirstExpression), b = Emit(be.SecondExpression);
                        if (IsStringy(be.FirstExpression) || IsStringy(be.SecondExpression)) return "(" + a + " || " + b + ")";
                        return "tsql_add(" + a + ", " + b + ")";
                    }
                case GlobalVariableExpression g:
                    switch (g.Name.ToUpperInvariant())
                    {
                        // @@IDENTITY here shares @__ident with SCOPE_IDENTITY, unlike SQL Server,
                        // where SCOPE_IDENTITY leaves out identities inserted by triggers and
                        // @@IDENTITY does not.
                        case "@@IDENTITY": Vars.Add("@__ident"); return "@__ident";
                        case "@@ROWCOUNT": Vars.Add("@__rowcount"); return "@__rowcount";
                        case "@@TRANCOUNT": Vars.Add("@__trancount"); return "@__trancount";
                        case "@@ERROR": Vars.Add("@__error"); return "@__error";
                        // Always -1 in this stub, unlike SQL Server, where @@FETCH_STATUS is 0
                        // after a successful FETCH.
                        case "@@FETCH_STATUS": return "-1";
                        // A fixed 51 in this stub, whereas SQL Server returns the current
                        // session's id.
                        case "@@SPID": return "51";
                        case "@@VERSION": return "'Microsoft SQL Server 2016 (SQLite stand-in)'";
                        case "@@SERVERNAME": case "@@SERVICENAME": return "'STANDIN'";
                        case "@@LANGID": return "0";
                        case "@@LANGUAGE": return "'us_english'";
                        // Fixed in this stub, whereas in SQL Server SET DATEFIRST and SET LANGUAGE
                        // change @@DATEFIRST, @@LANGUAGE and @@LANGID.
                        case "@@DATEFIRST": return "7";
                        // Any other global variable gives NULL in this stub, whereas SQL Server
                        // gives its real value.
                        default: return "NULL";
                    }
                case ParameterlessCall pc:
                    // USER, SESSION_USER, SYSTEM_USER and CURRENT_USER all give 'dbo' in this
                    // stub, whereas SQL Server returns the current user or login name.
                    return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "tsql_getdate()" : "'dbo'";
                case IIfCall ii: return "(CASE WHEN " + Emit(ii.Predicate) + " THEN " + Emit(ii.ThenExpression) + " ELSE " + Emit(ii.ElseExpression) + " END)";
                case LeftFunctionCall lf: return "tsql_left(" + Args(lf.Parameters) + ")";
                case RightFunctionCall rf: return "tsql_right(" + Args(rf.Parameters) + ")";
                case UnqualifiedJoin uj:
                    {
                        if (!IsApplyJoin(uj)) return null;
                        bool outer = uj.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply; string right;
                        if (uj.SecondTableReference is QueryDerivedTable qd && applies.TryGetValue(qd.Alias.Value, out var cols))
                        {
                            var inner = qd.Columns.Count > 0 ? SelectNames((QuerySpecification)qd.QueryExpression) : cols;
                            right = "json_each((SELECT json_group_array(json_object(" + string.Join(", ", cols.Select((c, i) => Lit(c) + ", " + Q(inner[i]))) + ")) FROM (" + Emit(qd.QueryExpression) + "))) AS " + Q(qd.Alias.Value);
                        }
                        else right = Emit(uj.SecondTableReference);
                        return Emit(uj.FirstTableReference) + (outer ? " LEFT JOIN " : " JOIN ") + right + (outer ? " ON 1" : "");
                    }
                case SchemaObjectFunctionTableReference sf:
                    {
                        string alias = Alias(sf);
                        if (applies.ContainsKey(alias)) return "json_each(" + TvfCall(sf) + ") AS " + Q(alias);
                        return "(SELECT " + string.Join(", ", eng.TableFunctionColumns(sf.SchemaObject.BaseIdentifier.Value).Select(c => JsonCol(null, c) + " AS " + Q(c))) + " FROM json_each(" + TvfCall(sf) + ")) AS " + Q(alias);
                    }
                case ColumnReferenceExpression cr:
                    if (ApplyColumn(cr) is string ac) return ac;
                    if (cr.MultiPartIdentifier == null || cr.MultiPartIdentifier.Count <= 2) return null;
                    return string.Join(".", cr.MultiPartIdentifier.Identifiers.Skip(cr.MultiPartIdentifier.Count - 2).Select(i => Q(i.Value)));
                case NamedTableReference nt:
                    {
                        var so = nt.SchemaObject; string s = TableName(so);
                        return s + (nt.Alias != null ? " AS " + Q(nt.Alias.Value) : "");
                    }
                case TopRowFilter _: return "";
                case BooleanComparisonExpression bc:
                    {
                        // dates are kept as 'yyyy-MM-dd HH:mm:ss.fff' text: a value compared with a date column is brought to that form
                        if (IsDate(bc.FirstExpression) && !(bc.SecondExpression is ColumnReferenceExpression)) return Range(bc.FirstTokenIndex, bc.LastTokenIndex, new Dictionary<TSqlFragment, string> { [bc.SecondExpression] = AsDate(bc.SecondExpression) });
                        if (IsDate(bc.SecondExpression) && !(bc.FirstExpression is ColumnReferenceExpression)) return Range(bc.FirstTokenIndex, bc.LastTokenIndex, new Dictionary<TSqlFragment, string> { [bc.FirstExpression] = AsDate(bc.FirstExpression) });
                        // text compares ignore case, as with SQL Server's default collation
                        bool num(ScalarExpression x) => x is IntegerLiteral || x is NumericLiteral || x is NullLiteral;
                        if (num(bc.FirstExpression) || num(bc.SecondExpression) || bc.FirstExpression is ColumnReferenceExpression && bc.SecondExpression is ColumnReferenceExpression) return null;
                        return Range(bc.FirstTokenIndex, bc.LastTokenIndex, new Dictionary<TSqlFragment, string> { [bc.SecondExpression] = "(" + Emit(bc.SecondExpression) + ") COLLATE NOCASE" });
                    }
                case QualifiedJoin qj2: // A JOIN B JOIN C ON .. ON .. (or A JOIN B CROSS APPLY C ON ..): SQLite needs the inner join in parentheses
                    return Range(qj2.FirstTokenIndex, qj2.LastTokenIndex, new Dictionary<TSqlFragment, string> { [qj2.SecondTableReference] = "(" + Emit(qj2.SecondTableReference) + ")" });
                case VariableTableReference vt: return "temp." + Q(eng.TableVarName(vt.Variable.Name)) + (vt.Alias != null ? " AS " + Q(vt.Alias.Value) : "");
                case QueryDerivedTable qd:
                    {
                        // (query) AS u(a, b): SQLite names no columns there, so the query is wrapped and its columns renamed
                        string inner = Emit(qd.QueryExpression); var names = eng.Describe(inner, Vars);
                        return "(SELECT " + string.Join(", ", names.Select((n, i) => Q(n.Item1) + (i < qd.Columns.Count ? " AS " + Q(qd.Columns[i].Value) : ""))) + " FROM (" + inner + ")) AS " + Q(qd.Alias.Value);
                    }
                case BooleanTernaryExpression te:
                    if (!IsDate(te.FirstExpression)) return Range(te.FirstTokenIndex, te.LastTokenIndex, new Dictionary<TSqlFragment, string> { [te.FirstExpression] = "(" + Emit(te.FirstExpression) + ") COLLATE NOCASE" });
                    return Range(te.FirstTokenIndex, te.LastTokenIndex, new Dictionary<TSqlFragment, string> { [te.SecondExpression] = AsDate(te.SecondExpression), [te.ThirdExpression] = AsDate(te.ThirdExpression) });
                case SelectSetVariable sv: return Emit(sv.Expression);
                // Table hints such as NOLOCK are dropped in this stub, so they have no locking
                // effect, unlike in SQL Server.
                case TableHint _: return "";
                case SelectScalarExpression se:
                    return (dates.Contains(se.Expression) ? AsDate(se.Expression) : Emit(se.Expression)) + (se.ColumnName != null ? " AS " + Q(se.ColumnName.Value ?? Text(se.ColumnName).Trim('\'', '[', ']'))
                        : se.Expression is ColumnReferenceExpression cr2 && ApplyColumn(cr2) != null ? " AS " + Q(cr2.MultiPartIdentifier.Identifiers.Last().Value) : "");
                case QuerySpecification qs: return Query(qs);
                case InsertSpecification ins:
                    // The stub throws on OUTPUT, whereas SQL Server returns or stores the inserted
                    // rows.
                    if (ins.OutputClause != null || ins.OutputIntoClause != null) throw new SqlError(40000, "OUTPUT clause is not supported by the stand-in.");
                    {
                        string src = null;
                        if (ins.InsertSource is ValuesInsertSource vs && ins.Target is NamedTableReference tt && !vs.IsDefaultValues)
                        {
                            var cols = eng.TableColumns(tt.SchemaObject.BaseIdentifier.Value);
                            var names = ins.Columns.Count > 0 ? ins.Columns.Select(c => c.MultiPartIdentifier.Identifiers.Last().Value).ToList() : cols.Select(c => c.Item1).ToList();
                            var repl = new Dictionary<TSqlFragment, string>();
                            foreach (var row in vs.RowValues)
                                for (int i = 0; i < row.ColumnValues.Count && i < names.Count; i++)
                                    if (IsDateColumn(cols, names[i])) repl[row.ColumnValues[i]] = AsDate(row.ColumnValues[i]);
                            if (repl.Count > 0) src = Range(vs.FirstTokenIndex, vs.LastTokenIndex, repl);
                        }
                        else if (ins.InsertSource is SelectInsertSource sis && sis.Select is QuerySpecification iq && ins.Target is NamedTableReference tt2 && ins.Columns.Count > 0)
                        {
                            // INSERT ... SELECT 'yyyyMMdd': a value for a date column is brought to the stored form too
                            var cols = eng.TableColumns(tt2.SchemaObject.BaseIdentifier.Value);
                            for (int i = 0; i < iq.SelectElements.Count && i < ins.Columns.Count; i++)
                                if (IsDateColumn(cols, ins.Columns[i].MultiPartIdentifier.Identifiers.Last().Value) && iq.SelectElements[i] is SelectScalarExpression de && !(de.Expression is ColumnReferenceExpression)) dates.Add(de.Expression);
                        }
                        return "INSERT INTO " + Emit(ins.Target) + (ins.Columns.Count > 0 ? " (" + string.Join(", ", ins.Columns.Select(c => Q(c.MultiPartIdentifier.Identifiers.Last().Value))) + ") " : " ") + (src ?? Emit(ins.InsertSource));
                    }
                case DeleteSpecification del:
                    if (del.FromClause != null)
                    {
                        string alias = TargetAlias(del.Target, del.FromClause), real = RealTable(del.Target, del.FromClause);
                        return "DELETE FROM " + real + " WHERE rowid IN (SELECT " + alias + ".rowid " + Emit(del.FromClause) + " " + Emit(del.WhereClause) + ")";
                    }
                    return "DELETE FROM " + Emit(del.Target) + " " + Emit(del.WhereClause);
                case UpdateSpecification up:
                    if (up.FromClause != null && !InFrom(up.Target, up.FromClause))
                        return null; // target not among the FROM tables: SQLite's own UPDATE ... FROM does it
                    if (up.FromClause != null)
                    {
                        // UPDATE x SET ... FROM t x JOIN ...: each new value is a subquery on the target row's rowid
                        string alias = TargetAlias(up.Target, up.FromClause), real = RealTable(up.Target, up.FromClause);
                        string from = Emit(up.FromClause) + " " + (up.WhereClause != null ? Emit(up.WhereClause) + " AND " : " WHERE ");
                        var sets = up.SetClauses.OfType<AssignmentSetClause>().Select(sc => Q(sc.Column.MultiPartIdentifier.Identifiers.Last().Value) + " = (SELECT " + Emit(sc.NewValue) + " " + from + alias + ".rowid = __u.rowid)");
                        return "UPDATE " + real + " AS __u SET " + string.Join(", ", sets) + " WHERE __u.rowid IN (SELECT " + alias + ".rowid " + Emit(up.FromClause) + " " + Emit(up.WhereClause) + ")";
                    }
                    return null;
                case AssignmentSetClause sc:
                    // The stub throws on SET @v = column in UPDATE, whereas SQL Server allows it.
                    if (sc.Variable != null) throw new SqlError(40000, "SET @variable = column in UPDATE is not supported by the stand-in.");
                    return Q(sc.Column.MultiPartIdentifier.Identifiers.Last().Value) + " = " + (IsDate(sc.Column) ? AsDate(sc.NewValue) : Emit(sc.NewValue));
            }
            return null;
        }
        bool IsDate(ScalarExpression e) => e is ColumnReferenceExpression c && c.ColumnType == ColumnType.Regular && eng.ColumnType(c, tables)?.IsDate == true;
        static bool IsDateColumn(List<(string, string)> cols, string name)
        {
            var decl = cols.FirstOrDefault(c => c.Item1.Equals(name, StringComparison.OrdinalIgnoreCase)).Item2;
            return decl != null && SqlType.Parse(decl).IsDate;
        }
        string AsDate(ScalarExpression e) => e is NullLiteral ? "NULL" : "tsql_cast('datetime', " + Emit(e) + ", NULL)";

        /// <summary>SELECT @v = f(@v, x): the expression reads the variable it sets.</summary>
        public static bool IsAcc(SelectSetVariable sv)
        {
            for (int i = sv.Expression.FirstTokenIndex; i <= sv.Expression.LastTokenIndex; i++)
                if (sv.ScriptTokenStream[i].TokenType == TSqlTokenType.Variable && sv.ScriptTokenStream[i].Text.Equals(sv.Variable.Name, StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }
        static bool InFrom(TableReference target, FromClause from)
        {
            string n = (target as NamedTableReference)?.SchemaObject.BaseIdentifier.Value;
            return n != null && Tables(from).Any(t => n.Equals(t.Alias?.Value, StringComparison.OrdinalIgnoreCase) || t.Alias == null && n.Equals(t.SchemaObject.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase));
        }
        static string TargetAlias(TableReference target, FromClause from) => target is NamedTableReference nt ? Q(nt.SchemaObject.BaseIdentifier.Value) : "x";
        static string RealTable(TableReference target, FromClause from)
        {
            string n = ((NamedTableReference)target).SchemaObject.BaseIdentifier.Value;
            foreach (var t in Tables(from)) if (t.Alias != null && t.Alias.Value.Equals(n, StringComparison.OrdinalIgnoreCase)) return TableName(t.SchemaObject);
            return Q(n);
        }
        public static IEnumerable<NamedTableReference> Tables(TSqlFragment f)
        {
            var l = new List<NamedTableReference>(); if (f != null) f.Accept(new TableVisitor(l)); return l;
        }
        class TableVisitor : TSqlFragmentVisitor { readonly List<NamedTableReference> l; public TableVisitor(List<NamedTableReference> l) { this.l = l; } public override void Visit(NamedTableReference n) => l.Add(n); }

        bool IsStringy(ScalarExpression e)
        {
            switch (e)
            {
                case StringLiteral _: return true;
                case ParenthesisExpression p: return IsStringy(p.Expression);
                case BinaryExpression b when b.BinaryExpressionType == BinaryExpressionType.Add: return IsStringy(b.FirstExpression) || IsStringy(b.SecondExpression);
                case CastCall c: return SqlType.IsText(SqlType.Parse(Text(c.DataType)).Name);
                case ConvertCall c: return SqlType.IsText(SqlType.Parse(Text(c.DataType)).Name);
                case LeftFunctionCall _: case RightFunctionCall _: return true;
                case FunctionCall f:
                    var n = f.FunctionName.Value.ToUpperInvariant();
                    return n == "SUBSTRING" || n == "UPPER" || n == "LOWER" || n == "LTRIM" || n == "RTRIM" || n == "REPLACE" || n == "STR" || n == "REPLICATE" || n == "TRIM" || n == "CONCAT";
                case VariableReference v: { var t = eng.VarType(v.Name); return t != null && SqlType.IsText(t.Name); }
            }
            return false;
        }

        string Function(FunctionCall fc)
        {
            string n = fc.FunctionName.Value.ToUpperInvariant(); var p = fc.Parameters;
            string over = fc.OverClause != null ? " " + Emit(fc.OverClause) : "";
            if (fc.CallTarget != null && eng.IsUserFunction(fc.FunctionName.Value))
                return "tsql_udf(" + Lit(fc.FunctionName.Value) + (p.Count > 0 ? ", " + Args(p) : "") + ")";
            switch (n)
            {
                case "ISNULL": return "ifnull(" + Args(p) + ")";
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": return "tsql_getdate()";
                case "GETUTCDATE": case "SYSUTCDATETIME": return "tsql_getutcdate()";
                case "LEN": return "tsql_len(" + Args(p) + ")";
                case "DATALENGTH": return "tsql_datalength(" + Args(p) + ")";
                case "SUBSTRING": return "substr(" + Args(p) + ")";
                case "CHARINDEX": return "tsql_charindex(" + Args(p) + ")";
                case "PATINDEX": return "tsql_patindex(" + Args(p) + ")";
                case "REPLACE": return "tsql_replace(" + Args(p) + ")";
                case "ISNUMERIC": return "tsql_isnumeric(" + Args(p) + ")";
                case "YEAR": case "MONTH": case "DAY": return "tsql_datepart('" + n + "', " + Args(p) + ")";
                case "DATEPART": return "tsql_datepart(" + Part(p[0]) + ", " + Args(p, 1) + ")";
                case "DATENAME": return "tsql_datename(" + Part(p[0]) + ", " + Args(p, 1) + ")";
                case "DATEADD": return "tsql_dateadd(" + Part(p[0]) + ", " + Args(p, 1) + ")";
                case "DATEDIFF": return "tsql_datediff(" + Part(p[0]) + ", " + Args(p, 1) + ")";
                case "EOMONTH": return "tsql_eomonth(" + Args(p) + ")";
                case "DATEFROMPARTS": return "tsql_datefromparts(" + Args(p) + ")";
                case "NEWID": return "tsql_newid()";
                case "SCOPE_IDENTITY": Vars.Add("@__ident"); return "@__ident";
                case "IDENT_CURRENT": return "(SELECT seq FROM sqlite_sequence WHERE name = tsql_objname(" + Args(p) + ") COLLATE NOCASE)";
                case "OBJECT_ID": return "(SELECT id FROM sysobjects WHERE name = tsql_objname(" + Emit(p[0]) + ") COLLATE NOCASE" + (p.Count > 1 ? " AND rtrim(xtype) = " + Emit(p[1]) + " COLLATE NOCASE" : "") + ")";
                case "OBJECT_NAME": return "(SELECT name FROM sysobjects WHERE id = " + Emit(p[0]) + ")";
                case "DB_NAME": return p.Count == 0 ? Lit(eng.Database) : "(SELECT name FROM \"sys.databases\" WHERE database_id = " + Emit(p[0]) + ")";
                case "DB_ID": return p.Count == 0 ? "(SELECT database_id FROM \"sys.databases\" WHERE name = " + Lit(eng.Database) + " COLLATE NOCASE)" : "(SELECT database_id FROM \"sys.databases\" WHERE name = " + Emit(p[0]) + " COLLATE NOCASE)";
                case "COL_LENGTH": return "tsql_collength(" + Args(p) + ")";
                case "COLUMNPROPERTY": return "tsql_columnproperty(" + Args(p) + ")";
                // Always NULL in this stub, whereas SQL Server returns the requested property of
                // the object.
                case "OBJECTPROPERTY": return "NULL";
                case "OBJECT_SCHEMA_NAME": return "(CASE WHEN " + Emit(p[0]) + " IS NULL THEN NULL ELSE 'dbo' END)";
                // SCHEMA_NAME gives 'dbo' and SCHEMA_ID gives 1 here whatever their argument,
                // whereas SQL Server looks up the schema it is given.
                case "SCHEMA_NAME": return "'dbo'";
                case "SCHEMA_ID": return "1";
                case "TYPE_NAME": return "(SELECT name FROM systypes WHERE xtype = " + Emit(p[0]) + ")";
                case "SUSER_SNAME": case "SUSER_NAME": case "USER_NAME": case "CURRENT_USER": case "SYSTEM_USER": case "ORIGINAL_LOGIN": return Lit(eng.User);
                // A fixed 'localhost' and an empty APP_NAME in this stub, whereas SQL Server
                // reports the client's workstation and application name.
                case "HOST_NAME": return "'localhost'";
                case "APP_NAME": return "''";
                case "SERVERPROPERTY": return "tsql_serverproperty(" + Args(p) + ")";
                case "ERROR_MESSAGE": Vars.Add("@__errmsg"); return "@__errmsg";
                case "ERROR_NUMBER": Vars.Add("@__error"); return "@__error";
                // Severity, state and line are fixed in this stub, whereas SQL Server reports
                // those of the caught error, and NULL outside a CATCH block.
                case "ERROR_SEVERITY": return "16";
                case "ERROR_STATE": return "1";
                case "ERROR_LINE": return "1";
                case "ERROR_PROCEDURE": return "NULL";
                case "STR": return "tsql_str(" + Args(p) + ")";
                case "SPACE": return "tsql_replicate(' ', " + Args(p) + ")";
                case "REPLICATE": return "tsql_replicate(" + Args(p) + ")";
                case "CEILING": return "tsql_ceiling(" + Args(p) + ")";
                case "FLOOR": return "tsql_floor(" + Args(p) + ")";
                case "POWER": return "tsql_power(" + Args(p) + ")";
                case "SQRT": return "tsql_power(" + Args(p) + ", 0.5)";
                case "ROUND": return "tsql_round(" + Args(p) + ")";
                case "CONCAT": return "(" + string.Join(" || ", p.Select(x => "ifnull(" + Emit(x) + ", '')")) + ")";
                case "FORMAT": return "tsql_format(" + Args(p) + ")";
                case "ASCII": return "unicode(" + Args(p) + ")";
                case "CHAR": case "NCHAR": return "char(" + Args(p) + ")";
                case "REVERSE": return "tsql_reverse(" + Args(p) + ")";
                case "STUFF": return "tsql_stuff(" + Args(p) + ")";
                // The stub does not double a ']' inside the name and ignores a second
                // quote-character argument, whereas SQL Server does both.
                case "QUOTENAME": return "('[' || " + Emit(p[0]) + " || ']')";
                // The stub ignores a seed argument, whereas in SQL Server RAND(seed) gives a
                // repeatable value.
                case "RAND": return "(abs(random()) / 9223372036854775807.0)";
                case "COUNT_BIG": return "count(" + (p.Count == 0 ? "*" : Args(p)) + ")" + over;
                case "SIGN": case "ABS": case "UPPER": case "LOWER": case "LTRIM": case "RTRIM": case "COALESCE": case "NULLIF":
                    return n.ToLowerInvariant() + "(" + Args(p) + ")";
                case "TRIM": return "trim(" + Args(p) + ")";
            }
            return null;
        }

        /// <summary>A query specification: TOP becomes LIMIT, FOR XML builds the XML text.</summary>
        string Query(QuerySpecification qs)
        {
            var repl = new Dictionary<TSqlFragment, string>();
            if (qs.TopRowFilter != null) repl[qs.TopRowFilter] = "";
            if (qs.OffsetClause != null) repl[qs.OffsetClause] = "";
            // the FOR clause's own tokens ("FOR XML ...") are within the spec; drop the FOR keyword too
            int end = qs.LastTokenIndex;
            if (qs.ForClause != null)
            {
                end = qs.ForClause.FirstTokenIndex - 1;
                while (end > qs.FirstTokenIndex && (toks[end].TokenType == TSqlTokenType.WhiteSpace || toks[end].TokenType == TSqlTokenType.For || toks[end].Text.Equals("XML", StringComparison.OrdinalIgnoreCase))) end--;
            }
            string body = Range(qs.FirstTokenIndex, end, repl);
            // TOP n PERCENT adds no LIMIT here, so every row is returned, whereas SQL Server
            // returns that share of the rows. WITH TIES is also dropped.
            if (qs.TopRowFilter != null && !qs.TopRowFilter.Percent) body += " LIMIT " + Emit(qs.TopRowFilter.Expression);
            if (qs.OffsetClause != null) body += (qs.TopRowFilter == null ? " LIMIT " + (qs.OffsetClause.FetchExpression != null ? Emit(qs.OffsetClause.FetchExpression) : "-1") : "") + " OFFSET " + Emit(qs.OffsetClause.OffsetExpression);
            if (qs.ForClause is XmlForClause xml) return ForXml(qs, xml, body);
            // The stub throws on FOR JSON, whereas SQL Server supports it.
            if (qs.ForClause != null && !(qs.ForClause is BrowseForClause) && !(qs.ForClause is ReadOnlyForClause)) throw new SqlError(40000, "This FOR clause is not supported by the stand-in.");
            return body;
        }

        string ForXml(QuerySpecification qs, XmlForClause xml, string inner)
        {
            var kind = xml.Options.First(); bool elements = xml.Options.Any(o => o.OptionKind == XmlForClauseOptions.Elements || o.OptionKind == XmlForClauseOptions.ElementsXsiNil || o.OptionKind == XmlForClauseOptions.ElementsAbsent);
            string tag = kind.Value?.Value ?? "row";
            List<(string, string)> cols;
            // a correlated subquery can't be described on its own: its names then come from the select list (PATH)
            try { cols = eng.Describe(inner, Vars); } catch (Exception) { cols = qs.SelectElements.Select(se => ((string)null, "")).ToList(); }
            var parts = new List<string>();
            if (kind.OptionKind == XmlForClauseOptions.Path)
            {
                elements = true;
                var names = qs.SelectElements.Select(se => se is SelectScalarExpression s ? (s.ColumnName != null ? s.ColumnName.Value : s.Expression is ColumnReferenceExpression c ? c.MultiPartIdentifier.Identifiers.Last().Value : null) : "*").ToList();
                if (names.Count == cols.Count) for (int i = 0; i < cols.Count; i++) cols[i] = (names[i], cols[i].Item2);
            }
            for (int i = 0; i < cols.Count; i++)
            {
                string name = cols[i].Item1;
                if (kind.OptionKind == XmlForClauseOptions.Path && (name == null || name == "text()" || name.StartsWith("(") || name.Contains(" ") || name.Contains("'") || name.Contains("+")))
                    parts.Add("ifnull(tsql_xmltext(" + Q("c" + i) + ", " + Lit(cols[i].Item2) + "), '')");
                else if (elements) parts.Add("ifnull('<" + name + ">' || tsql_xmltext(" + Q("c" + i) + ", " + Lit(cols[i].Item2) + ") || '</" + name + ">', '')");
                else parts.Add("ifnull(' " + name + "=\"' || tsql_xmltext(" + Q("c" + i) + ", " + Lit(cols[i].Item2) + ") || '\"', '')");
            }
            string cells = parts.Count == 0 ? "''" : string.Join(" || ", parts);
            string row = tag == "" ? cells : elements ? "'<" + tag + ">' || " + cells + " || '</" + tag + ">'" : "'<" + tag + "' || " + cells + " || '/>'";
            string colList = string.Join(", ", cols.Select((c, i) => Q("c" + i)));
            return "WITH __x(" + colList + ") AS (" + inner + ") SELECT group_concat(" + row + ", '') FROM __x";
        }
    }
}
