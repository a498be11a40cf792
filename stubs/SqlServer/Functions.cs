// Stands in for SQL Server's built-in functions, catalog views and ALTER TABLE, on SQLite.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    public static class Functions
    {
        static readonly CultureInfo CI = CultureInfo.InvariantCulture;
        static object N(object o) => o is DBNull ? null : o;
        static string S(object o) => Values.Text(N(o));
        static bool Num(object o, out double d) { d = 0; o = N(o); if (o is long l) { d = l; return true; } if (o is double x) { d = x; return true; } return o is string s && double.TryParse(s.Trim(), NumberStyles.Float, CI, out d); }
        static string D(DateTime d) => d.ToString(Values.DateFormat, CI);
        static DateTime? Dt(object o) => Values.TryDate(N(o), out var d) ? d : (DateTime?)null;

        public static object Add(object a, object b)
        {
            a = N(a); b = N(b); if (a == null || b == null) return null;
            if (a is long x && b is long y) return x + y;
            if ((a is long || a is double) && (b is long || b is double)) return Convert.ToDouble(a) + Convert.ToDouble(b);
            if (a is string sa && b is string sb) return sa + sb;
            if (a is string da && !(b is string) && da.Length >= 10 && da[4] == '-' && Values.TryDate(da, out var dd)) return D(dd.AddDays(Convert.ToDouble(b, CI))); // datetime + days
            if (b is string db && !(a is string) && db.Length >= 10 && db[4] == '-' && Values.TryDate(db, out var de)) return D(de.AddDays(Convert.ToDouble(a, CI)));
            if (a is string s1 && Num(s1, out double p) && !(b is string)) return b is long l2 && p == Math.Floor(p) ? (object)((long)p + l2) : p + Convert.ToDouble(b);
            if (b is string s2 && Num(s2, out double q) && !(a is string)) return a is long l1 && q == Math.Floor(q) ? (object)((long)q + l1) : q + Convert.ToDouble(a);
            return S(a) + S(b);
        }

        static void F(SqliteConnection c, string name, Func<object[], object> f) => c.CreateFunction(name, (object[] a) => { try { return f(a) ?? DBNull.Value; } catch (SqlError) { throw; } catch (Exception e) when (!(e is SqliteException)) { throw new SqliteException(e.Message, 1); } }, false);
        static object A(object[] a, int i) => i < a.Length ? N(a[i]) : null;

        public static void Register(Engine eng)
        {
            var c = eng.Conn;
            // text compares as SQL Server's default collation does: case and trailing spaces ignored ('' = ' ')
            c.CreateCollation("NOCASE", (x, y) => x.AsSpan().TrimEnd(' ').CompareTo(y.AsSpan().TrimEnd(' '), StringComparison.OrdinalIgnoreCase));
            F(c, "tsql_add", a => Add(a[0], a[1]));
            F(c, "tsql_cast", a => Cast(S(a[0]), A(a, 1), A(a, 2), false));
            F(c, "tsql_trycast", a => Cast(S(a[0]), A(a, 1), A(a, 2), true));
            F(c, "tsql_getdate", a => D(DateTime.Now));
            F(c, "tsql_getutcdate", a => D(DateTime.UtcNow));
            F(c, "tsql_len", a => A(a, 0) == null ? null : (object)(long)S(a[0]).TrimEnd(' ').Length);
            // Every string counts as two bytes per character, and every other non-binary value as
            // 8 bytes, in this stub. SQL Server goes by the stored type instead, so
            // DATALENGTH('abc') on a varchar gives 3 and DATALENGTH on an int gives 4.
            F(c, "tsql_datalength", a => A(a, 0) == null ? null : (object)(long)(a[0] is byte[] b ? b.Length : a[0] is string s ? s.Length * 2 : 8));
            F(c, "tsql_charindex", a =>
            {
                string f = S(A(a, 0)), s = S(A(a, 1)); if (f == null || s == null) return null;
                int st = a.Length > 2 && A(a, 2) != null ? Math.Max(1, Convert.ToInt32(a[2])) : 1; if (st > s.Length) return 0L;
                return (long)(s.IndexOf(f, st - 1, StringComparison.OrdinalIgnoreCase) + 1);
            });
            // This stub strips the pattern's leading and trailing % and returns the first match of
            // the rest anywhere in the string, so PATINDEX('abc', 'xabc') gives 2 here. In SQL
            // Server the whole pattern must match the whole string, so the same call gives 0.
            F(c, "tsql_patindex", a =>
            {
                string p = S(A(a, 0)), s = S(A(a, 1)); if (p == null || s == null) return null;
                var rx = "^" + Regex.Escape(p).Replace("%", ".*").Replace("_", ".").Replace(@"\[", "[") + "$";
                var m = Regex.Match(s, rx.TrimStart('^').StartsWith(".*") ? rx.Substring(3) : rx.Substring(1), RegexOptions.IgnoreCase | RegexOptions.Singleline);
                var core = Regex.Escape(p.Trim('%')).Replace("_", ".").Replace(@"\[", "[");
                var m2 = Regex.Match(s, core, RegexOptions.IgnoreCase); return m2.Success ? (long)(m2.Index + 1) : 0L;
            });
            F(c, "tsql_replace", a => { string s = S(A(a, 0)), f = S(A(a, 1)), r = S(A(a, 2)); if (s == null || f == null || r == null) return null; return f.Length == 0 ? s : Regex.Replace(s, Regex.Escape(f), r.Replace("$", "$$"), RegexOptions.IgnoreCase); });
            F(c, "tsql_isnumeric", a => { var v = A(a, 0); return v is long || v is double ? 1L : v is string s && s.Trim().Length > 0 && double.TryParse(s.Trim(), NumberStyles.Any, CI, out _) ? 1L : 0L; });
            F(c, "tsql_datepart", a => { var d = Dt(A(a, 1)); return d == null ? null : (object)(long)Part(S(a[0]), d.Value); });
            // Month and weekday names are always English here, from the invariant culture and
            // DayOfWeek. In SQL Server, DATENAME follows the session's language setting.
            F(c, "tsql_datename", a => { var d = Dt(A(a, 1)); if (d == null) return null; string p = S(a[0]).ToLowerInvariant(); return p.StartsWith("m") && p != "mi" && p != "ms" ? d.Value.ToString("MMMM", CI) : p == "dw" || p == "weekday" ? d.Value.DayOfWeek.ToString() : Part(p, d.Value).ToString(CI); });
            F(c, "tsql_dateadd", a => { var d = Dt(A(a, 2)); if (d == null || A(a, 1) == null) return null; return D(DateAdd(S(a[0]), Convert.ToDouble(a[1], CI), d.Value)); });
            F(c, "tsql_datediff", a => { var x = Dt(A(a, 1)); var y = Dt(A(a, 2)); if (x == null || y == null) return null; return DateDiff(S(a[0]), x.Value, y.Value); });
            F(c, "tsql_eomonth", a => { var d = Dt(A(a, 0)); if (d == null) return null; var e = new DateTime(d.Value.Year, d.Value.Month, 1).AddMonths(1 + (a.Length > 1 ? Convert.ToInt32(a[1]) : 0)).AddDays(-1); return D(e); });
            F(c, "tsql_datefromparts", a => A(a, 0) == null ? null : D(new DateTime(Convert.ToInt32(a[0]), Convert.ToInt32(a[1]), Convert.ToInt32(a[2]))));
            F(c, "tsql_newid", a => Guid.NewGuid().ToString("D").ToUpperInvariant());
            F(c, "tsql_objname", a => { var s = S(A(a, 0)); if (s == null) return null; s = s.Replace("[", "").Replace("]", ""); var p = s.Split('.'); return p.Last(); });
            F(c, "tsql_collength", a => { var t = eng.Scalar("SELECT type FROM pragma_table_info(@t) WHERE name = @c COLLATE NOCASE", Engine.P("@t", S(A(a, 0))?.Split('.').Last().Trim('[', ']'), "@c", S(A(a, 1)))) as string; return t == null ? null : TypeInfo(t, "bytes"); });
            // COLUMNPROPERTY gives 0 for every column and every property in this stub. SQL Server
            // returns the property's actual value, for example 1 for IsIdentity on an identity
            // column, or NULL for a property it does not know.
            F(c, "tsql_columnproperty", a => 0L);
            // SERVERPROPERTY answers only a handful of properties, with fixed values, and gives
            // null for any other name. SQL Server reports the running instance's real values and
            // recognises many more properties.
            F(c, "tsql_serverproperty", a => { switch (S(A(a, 0))?.ToLowerInvariant()) { case "productversion": return "13.0.1601.5"; case "edition": return "Express Edition (64-bit)"; case "productlevel": return "RTM"; case "collation": return "Latin1_General_CI_AS"; case "machinename": case "servername": return "STANDIN"; case "engineedition": return 4L; default: return null; } });
            F(c, "tsql_str", a => { if (!Num(A(a, 0), out double v)) return null; int len = a.Length > 1 ? Convert.ToInt32(a[1]) : 10, dec = a.Length > 2 ? Convert.ToInt32(a[2]) : 0; var s = Math.Round(v, dec, MidpointRounding.AwayFromZero).ToString("F" + dec, CI); return s.Length > len ? new string('*', len) : s.PadLeft(len); });
            F(c, "tsql_replicate", a => A(a, 0) == null || A(a, 1) == null ? null : string.Concat(Enumerable.Repeat(S(a[0]), Math.Max(0, Convert.ToInt32(a[1])))));
            F(c, "tsql_ceiling", a => A(a, 0) is long l ? l : Num(A(a, 0), out double v) ? (object)Math.Ceiling(v) : null);
            F(c, "tsql_floor", a => A(a, 0) is long l ? l : Num(A(a, 0), out double v) ? (object)Math.Floor(v) : null);
            F(c, "tsql_power", a => Num(A(a, 0), out double x) && Num(A(a, 1), out double y) ? (object)Math.Pow(x, y) : null);
            F(c, "tsql_round", a =>
            {
                // An integer argument comes back unchanged here, whatever the length, even a
                // negative one. SQL Server rounds integers when the length is negative, so
                // ROUND(1234, -2) gives 1200 there.
                if (A(a, 0) is long l) return l; if (!Num(A(a, 0), out double v)) return null; int d = Convert.ToInt32(A(a, 1) ?? 0L);
                bool trunc = a.Length > 2 && Convert.ToInt64(A(a, 2) ?? 0L) != 0; double f = Math.Pow(10, d);
                return trunc ? Math.Truncate(v * f) / f : d >= 0 ? Math.Round(v, Math.Min(d, 15), MidpointRounding.AwayFromZero) : Math.Round(v * f, MidpointRounding.AwayFromZero) / f;
            });
            F(c, "tsql_format", a =>
            {
                var v = A(a, 0); string fmt = S(A(a, 1)); if (v == null || fmt == null) return null;
                var cu = a.Length > 2 && A(a, 2) != null ? new CultureInfo(S(a[2])) : CI;
                if (v is string s && Values.TryDate(s, out var d)) return d.ToString(fmt, cu);
                return v is long l ? l.ToString(fmt, cu) : v is double x ? x.ToString(fmt, cu) : S(v);
            });
            F(c, "tsql_reverse", a => A(a, 0) == null ? null : new string(S(a[0]).Reverse().ToArray()));
            F(c, "tsql_stuff", a => { string s = S(A(a, 0)), r = S(A(a, 3)) ?? ""; if (s == null) return null; int st = Convert.ToInt32(a[1]) - 1, n = Convert.ToInt32(a[2]); if (st < 0 || st > s.Length) return null; return s.Substring(0, st) + r + s.Substring(Math.Min(s.Length, st + n)); });
            F(c, "tsql_left", a => { string s = S(A(a, 0)); if (s == null || A(a, 1) == null) return null; int n = Convert.ToInt32(a[1]); return s.Substring(0, Math.Max(0, Math.Min(n, s.Length))); });
            F(c, "tsql_right", a => { string s = S(A(a, 0)); if (s == null || A(a, 1) == null) return null; int n = Math.Max(0, Math.Min(Convert.ToInt32(a[1]), s.Length)); return s.Substring(s.Length - n); });
            F(c, "tsql_xmltext", a => XmlText(A(a, 0), S(A(a, 1))));
            F(c, "tsql_udf", a => eng.CallFunction(S(a[0]), a.Skip(1).Select(N).ToArray()));
            F(c, "tsql_tvf", a => eng.CallTableFunction(S(a[0]), a.Skip(1).Select(N).ToArray()));
            F(c, "tsql_typename", a => SqlType.Parse(S(A(a, 0)) == "INTEGER" ? "int" : S(A(a, 0)))?.Name);
            F(c, "tsql_typeinfo", a => TypeInfo(S(A(a, 0)), S(A(a, 1))));
            F(c, "tsql_typeid", a => { var n = SqlType.Parse(S(A(a, 0)) == "INTEGER" ? "int" : S(A(a, 0)))?.Name; return n != null && Catalog.TypeIds.TryGetValue(n, out int id) ? (object)(long)id : 231L; });
        }

        static object TypeInfo(string decl, string what)
        {
            var t = SqlType.Parse(decl == "INTEGER" ? "int" : decl); if (t == null) return null;
            bool text = SqlType.IsText(t.Name), bin = SqlType.IsBinary(t.Name), uni = t.Name.StartsWith("n");
            switch (what)
            {
                case "chars": return text || bin ? (object)(long)t.Length : null;
                case "octets": return text || bin ? (object)(long)(t.Length < 0 ? -1 : uni ? t.Length * 2 : t.Length) : null;
                case "bytes":
                    if (text || bin) return (long)(t.Length < 0 ? -1 : uni ? t.Length * 2 : t.Length);
                    return (long)(t.Name == "bigint" || t.Name == "float" || t.IsDate || t.Name == "money" ? 8 : t.Name == "int" || t.Name == "real" ? 4 : t.Name == "smallint" ? 2 : t.Name == "tinyint" || t.Name == "bit" ? 1 : t.IsDecimal ? (t.Precision <= 9 ? 5 : t.Precision <= 19 ? 9 : t.Precision <= 28 ? 13 : 17) : t.Name == "uniqueidentifier" ? 16 : 8);
                case "prec": return t.IsDecimal ? t.Precision : t.Name == "int" ? 10 : t.Name == "bigint" ? 19 : t.Name == "smallint" ? 5 : t.Name == "tinyint" ? 3 : t.Name == "float" ? 53 : t.Name == "bit" ? 1 : t.IsDate ? 23 : (object)0L;
                case "nprec": return t.IsDecimal ? t.Precision : t.Name == "int" ? 10 : t.Name == "bigint" ? 19 : t.Name == "smallint" ? 5 : t.Name == "tinyint" ? 3 : t.Name == "float" ? 53 : (object)null;
                case "scale": return t.IsDecimal ? t.Scale : t.IsInt ? 0L : t.IsDate ? 3L : (object)null;
            }
            return null;
        }

        static string XmlText(object v, string decl)
        {
            if (v == null) return null;
            var t = string.IsNullOrEmpty(decl) ? null : SqlType.Parse(decl);
            string s;
            if (t != null && t.IsDate && Values.TryDate(v, out var d)) s = d.ToString(d.Millisecond == 0 ? "yyyy-MM-ddTHH:mm:ss" : "yyyy-MM-ddTHH:mm:ss.fff", CI);
            else if (v is byte[] b) s = Convert.ToBase64String(b);
            else if (t != null && t.IsDecimal && v is double x) s = ((decimal)x).ToString("F" + t.Scale, CI);
            else if (t != null && t.IsDecimal && v is long l) s = ((decimal)l).ToString("F" + t.Scale, CI);
            else s = Values.Text(v);
            return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("\"", "&quot;").Replace("\r", "&#x0D;");
        }

        static object Cast(string type, object v, object style, bool tryOnly)
        {
            if (v == null) return null;
            var t = SqlType.Parse(type); int st = style == null ? -1 : Convert.ToInt32(style);
            try
            {
                if (t.IsDate)
                {
                    DateTime d;
                    if (v is string e && e.Trim().Length == 0) return D(new DateTime(1900, 1, 1));
                    if (v is string s && st >= 0)
                    {
                        string f = Style(st); if (!DateTime.TryParseExact(s.Trim(), new[] { f, f.Split(' ')[0] }, CI, DateTimeStyles.None, out d) && !Values.TryDate(s, out d)) throw new FormatException();
                    }
                    else if (!Values.TryDate(v, out d)) throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
                    return D(t.Name == "date" ? d.Date : d);
                }
                if (SqlType.IsText(t.Name))
                {
                    string r;
                    if (v is string s && st >= 0 && Values.TryDate(s, out var d) && s.Length >= 10) r = d.ToString(Style(st), CI);
                    else if (v is double x) r = x.ToString(st == 2 ? "E16" : "0.#############", CI);
                    else r = Values.Text(v);
                    return t.Length > 0 && r.Length > t.Length ? r.Substring(0, t.Length) : r;
                }
                var cv = Values.Convert(v, t);
                return Values.ToDb(t.IsDecimal ? (object)(double)(decimal)cv : cv);
            }
            catch (Exception) when (tryOnly) { return null; }
        }

        static string Style(int st)
        {
            switch (st % 100)
            {
                case 1: return st >= 100 ? "MM/dd/yyyy" : "MM/dd/yy";
                case 3: return st >= 100 ? "dd/MM/yyyy" : "dd/MM/yy";
                case 4: return st >= 100 ? "dd.MM.yyyy" : "dd.MM.yy";
                case 5: return st >= 100 ? "dd-MM-yyyy" : "dd-MM-yy";
                case 8: return "HH:mm:ss";
                case 10: return "MM-dd-yyyy";
                case 11: return "yyyy/MM/dd";
                case 12: return st >= 100 ? "yyyyMMdd" : "yyMMdd";
                case 20: return "yyyy-MM-dd HH:mm:ss";
                case 21: case 0: return "yyyy-MM-dd HH:mm:ss.fff";
                case 26: return "yyyy-MM-ddTHH:mm:ss.fff";
                case 27: return "yyyy-MM-ddTHH:mm:ss.fff";
                default: return Values.DateFormat;
            }
        }

        static string P(string p)
        {
            switch (p.ToLowerInvariant())
            {
                case "yy": case "yyyy": case "year": return "year";
                case "qq": case "q": case "quarter": return "quarter";
                case "mm": case "m": case "month": return "month";
                case "dy": case "y": case "dayofyear": return "dayofyear";
                case "dd": case "d": case "day": return "day";
                case "wk": case "ww": case "week": return "week";
                case "dw": case "weekday": return "weekday";
                case "hh": case "hour": return "hour";
                case "mi": case "n": case "minute": return "minute";
                case "ss": case "s": case "second": return "second";
                case "ms": case "millisecond": return "millisecond";
            }
            throw new SqlError(155, "'" + p + "' is not a recognized datepart option.", 15);
        }
        static int Part(string p, DateTime d)
        {
            switch (P(p))
            {
                case "year": return d.Year; case "quarter": return (d.Month + 2) / 3; case "month": return d.Month; case "dayofyear": return d.DayOfYear;
                // Weeks always start on Sunday here, and weekday always counts Sunday as 1. SQL
                // Server does the same only under its default DATEFIRST of 7, and otherwise
                // follows SET DATEFIRST.
                case "day": return d.Day; case "week": return CI.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday); case "weekday": return (int)d.DayOfWeek + 1;
                case "hour": return d.Hour; case "minute": return d.Minute; case "second": return d.Second; default: return d.Millisecond;
            }
        }
        static DateTime DateAdd(string p, double n, DateTime d)
        {
            int i = (int)Math.Truncate(n);
            switch (P(p))
            {
                case "year": return d.AddYears(i); case "quarter": return d.AddMonths(3 * i); case "month": return d.AddMonths(i);
                case "week": return d.AddDays(7 * i); case "hour": return d.AddHours(i); case "minute": return d.AddMinutes(i);
                case "second": return d.AddSeconds(i); case "millisecond": return d.AddMilliseconds(i); default: return d.AddDays(i);
            }
        }
        static long DateDiff(string p, DateTime a, DateTime b)
        {
            switch (P(p))
            {
                case "year": return b.Year - a.Year; case "quarter": return (b.Year - a.Year) * 4 + (b.Month + 2) / 3 - (a.Month + 2) / 3;
                case "month": return (b.Year - a.Year) * 12 + b.Month - a.Month;
                case "week": return (long)Math.Floor((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7);
                case "hour": return (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)) / TimeSpan.TicksPerHour;
                case "minute": return (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)) / TimeSpan.TicksPerMinute;
                case "second": return (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)) / TimeSpan.TicksPerSecond;
                case "millisecond": return (long)(b - a).TotalMilliseconds;
                default: return (long)(b.Date - a.Date).TotalDays;
            }
        }
        static long Trunc(DateTime d, long unit) => d.Ticks / unit * unit;
    }

    /// <summary>SQL Server's catalog views, as temporary SQLite views over sqlite_master and the stand-in's own tables.</summary>
    public static class Catalog
    {
        public static readonly Dictionary<string, int> TypeIds = new Dictionary<string, int>
        {
            ["image"] = 34, ["text"] = 35, ["uniqueidentifier"] = 36, ["date"] = 40, ["time"] = 41, ["datetime2"] = 42, ["tinyint"] = 48, ["smallint"] = 52, ["int"] = 56,
            ["smalldatetime"] = 58, ["real"] = 59, ["money"] = 60, ["datetime"] = 61, ["float"] = 62, ["ntext"] = 99, ["bit"] = 104, ["decimal"] = 106, ["numeric"] = 108,
            ["smallmoney"] = 122, ["bigint"] = 127, ["varbinary"] = 165, ["varchar"] = 167, ["binary"] = 173, ["char"] = 175, ["timestamp"] = 189, ["nvarchar"] = 231, ["nchar"] = 239, ["xml"] = 241,
        };
        const string UserTables = "m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND substr(m.name,1,2) <> '__'";

        public static void Create(Engine e)
        {
            e.Exec("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, sql TEXT); CREATE TABLE IF NOT EXISTS __constraints(tbl TEXT COLLATE NOCASE, name TEXT COLLATE NOCASE, type TEXT, col TEXT COLLATE NOCASE)");
            string types = string.Join(" UNION ALL ", TypeIds.Select(t => "SELECT '" + t.Key + "', " + t.Value + ", " + t.Value));
            string db = e.Database.Replace("'", "''");
            // In this stub, sys.foreign_keys and sys.foreign_key_columns always come back empty,
            // and every object shows one fixed creation and modification time. SQL Server lists
            // each foreign key and keeps each object's real times.
            var views = new Dictionary<string, string>
            {
                ["sysobjects"] = "SELECT m.rowid AS id, m.name AS name, CASE m.type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'TR' END AS xtype, CASE m.type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'TR' END AS type, 1 AS uid, 0 AS parent_obj, '2020-01-01 00:00:00.000' AS crdate, 0 AS category, 0 AS status FROM main.sqlite_master m WHERE " + UserTables.Replace("('table','view')", "('table','view','trigger')")
                    + " UNION ALL SELECT 1000000 + rowid, name, type, type, 1, 0, '2020-01-01 00:00:00.000', 0, 0 FROM main.__procs"
                    + " UNION ALL SELECT 2000000 + c.rowid, c.name, c.type, c.type, 1, (SELECT rowid FROM main.sqlite_master WHERE name = c.tbl), '2020-01-01 00:00:00.000', 0, 0 FROM main.__constraints c"
                    + " UNION ALL SELECT -rowid, name, 'U', 'U', 1, 0, '2020-01-01 00:00:00.000', 0, 0 FROM temp.sqlite_master WHERE type = 'table'",
                ["syscolumns"] = "SELECT m.rowid AS id, p.name AS name, p.cid + 1 AS colid, tsql_typeid(p.type) AS xtype, tsql_typeid(p.type) AS xusertype, tsql_typeinfo(p.type, 'bytes') AS length, tsql_typeinfo(p.type, 'prec') AS prec, tsql_typeinfo(p.type, 'scale') AS scale, 1 - p.\"notnull\" AS isnullable, CASE WHEN p.pk = 1 AND p.type = 'INTEGER' AND m.sql LIKE '%AUTOINCREMENT%' THEN 128 ELSE 0 END AS status, CASE WHEN p.pk = 1 AND p.type = 'INTEGER' AND m.sql LIKE '%AUTOINCREMENT%' THEN 1 ELSE 0 END AS colstat, p.cid + 1 AS colorder, 0 AS iscomputed, CASE WHEN p.dflt_value IS NULL THEN 0 ELSE 3000000 + m.rowid * 1000 + p.cid END AS cdefault, 'Latin1_General_CI_AS' AS collation FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE " + UserTables,
                ["systypes"] = "SELECT column1 AS name, column2 AS xtype, column3 AS xusertype, 0 AS status, tsql_typeinfo(column1, 'bytes') AS length, tsql_typeinfo(column1, 'prec') AS prec, tsql_typeinfo(column1, 'scale') AS scale FROM (SELECT '' AS column1, 0 AS column2, 0 AS column3 WHERE 0 UNION ALL " + types + ")",
                ["sys.types"] = "SELECT name, xtype AS system_type_id, xusertype AS user_type_id, length AS max_length, prec AS precision, scale, 1 AS is_nullable, 0 AS is_user_defined, 4 AS schema_id FROM systypes",
                ["sys.objects"] = "SELECT id AS object_id, name, 1 AS schema_id, parent_obj AS parent_object_id, xtype AS type, CASE rtrim(xtype) WHEN 'U' THEN 'USER_TABLE' WHEN 'V' THEN 'VIEW' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'FN' THEN 'SQL_SCALAR_FUNCTION' WHEN 'D' THEN 'DEFAULT_CONSTRAINT' WHEN 'PK' THEN 'PRIMARY_KEY_CONSTRAINT' ELSE 'OTHER' END AS type_desc, crdate AS create_date, crdate AS modify_date, 0 AS is_ms_shipped FROM sysobjects",
                ["sys.all_objects"] = "SELECT * FROM \"sys.objects\"",
                ["sys.tables"] = "SELECT * FROM \"sys.objects\" WHERE rtrim(type) = 'U'",
                ["sys.views"] = "SELECT * FROM \"sys.objects\" WHERE rtrim(type) = 'V'",
                ["sys.procedures"] = "SELECT * FROM \"sys.objects\" WHERE rtrim(type) = 'P'",
                ["sys.schemas"] = "SELECT 'dbo' AS name, 1 AS schema_id, 1 AS principal_id",
                ["sys.columns"] = "SELECT id AS object_id, name, colid AS column_id, xtype AS system_type_id, xusertype AS user_type_id, length AS max_length, prec AS precision, scale, isnullable AS is_nullable, colstat AS is_identity, 0 AS is_computed, cdefault AS default_object_id, collation AS collation_name FROM syscolumns",
                ["sys.all_columns"] = "SELECT * FROM \"sys.columns\"",
                ["sys.identity_columns"] = "SELECT * FROM \"sys.columns\" WHERE is_identity = 1",
                ["sys.default_constraints"] = "SELECT 3000000 + m.rowid * 1000 + p.cid AS object_id, ifnull((SELECT name FROM main.__constraints k WHERE k.tbl = m.name AND k.col = p.name AND k.type = 'D'), 'DF_' || m.name || '_' || p.name) AS name, m.rowid AS parent_object_id, p.cid + 1 AS parent_column_id, '(' || p.dflt_value || ')' AS definition, 'D ' AS type, 1 AS schema_id FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE " + UserTables + " AND p.dflt_value IS NOT NULL",
                ["sys.foreign_keys"] = "SELECT 0 AS object_id, '' AS name, 0 AS parent_object_id, 0 AS referenced_object_id WHERE 0",
                ["sys.foreign_key_columns"] = "SELECT 0 AS constraint_object_id, 0 AS constraint_column_id, 0 AS parent_object_id, 0 AS parent_column_id, 0 AS referenced_object_id, 0 AS referenced_column_id WHERE 0",
                ["sys.indexes"] = "SELECT m.rowid AS object_id, i.name AS name, i.seq AS index_id, i.\"unique\" AS is_unique, CASE i.origin WHEN 'pk' THEN 1 ELSE 0 END AS is_primary_key FROM main.sqlite_master m JOIN pragma_index_list(m.name) i WHERE " + UserTables,
                ["sysdatabases"] = "SELECT name, database_id AS dbid, create_date AS crdate, '' AS filename, 0 AS status, 130 AS cmptlevel FROM \"sys.databases\"",
                ["INFORMATION_SCHEMA.TABLES"] = "SELECT '" + db + "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, CASE m.type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.sqlite_master m WHERE " + UserTables,
                ["INFORMATION_SCHEMA.VIEWS"] = "SELECT '" + db + "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, m.sql AS VIEW_DEFINITION FROM main.sqlite_master m WHERE m.type = 'view'",
                ["INFORMATION_SCHEMA.COLUMNS"] = "SELECT '" + db + "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, CASE WHEN p.dflt_value IS NULL THEN NULL ELSE '(' || p.dflt_value || ')' END AS COLUMN_DEFAULT, CASE p.\"notnull\" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, tsql_typename(p.type) AS DATA_TYPE, tsql_typeinfo(p.type, 'chars') AS CHARACTER_MAXIMUM_LENGTH, tsql_typeinfo(p.type, 'octets') AS CHARACTER_OCTET_LENGTH, tsql_typeinfo(p.type, 'nprec') AS NUMERIC_PRECISION, 10 AS NUMERIC_PRECISION_RADIX, tsql_typeinfo(p.type, 'scale') AS NUMERIC_SCALE, NULL AS DATETIME_PRECISION, CASE WHEN p.type LIKE '%char%' OR p.type LIKE '%text%' THEN 'Latin1_General_CI_AS' END AS COLLATION_NAME FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE " + UserTables,
                ["INFORMATION_SCHEMA.TABLE_CONSTRAINTS"] = "SELECT '" + db + "' AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, ifnull((SELECT name FROM main.__constraints k WHERE k.tbl = m.name AND k.type = 'PK'), 'PK_' || m.name) AS CONSTRAINT_NAME, '" + db + "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, 'PRIMARY KEY' AS CONSTRAINT_TYPE, 'NO' AS IS_DEFERRABLE, 'NO' AS INITIALLY_DEFERRED FROM main.sqlite_master m WHERE " + UserTables + " AND EXISTS (SELECT 1 FROM pragma_table_info(m.name) p WHERE p.pk > 0)",
                ["INFORMATION_SCHEMA.KEY_COLUMN_USAGE"] = "SELECT '" + db + "' AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, ifnull((SELECT name FROM main.__constraints k WHERE k.tbl = m.name AND k.type = 'PK'), 'PK_' || m.name) AS CONSTRAINT_NAME, '" + db + "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.pk AS ORDINAL_POSITION FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE " + UserTables + " AND p.pk > 0",
                ["INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE"] = "SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, CONSTRAINT_CATALOG, CONSTRAINT_SCHEMA, CONSTRAINT_NAME FROM \"INFORMATION_SCHEMA.KEY_COLUMN_USAGE\"",
                ["INFORMATION_SCHEMA.ROUTINES"] = "SELECT '" + db + "' AS SPECIFIC_CATALOG, 'dbo' AS SPECIFIC_SCHEMA, name AS SPECIFIC_NAME, '" + db + "' AS ROUTINE_CATALOG, 'dbo' AS ROUTINE_SCHEMA, name AS ROUTINE_NAME, CASE type WHEN 'P' THEN 'PROCEDURE' ELSE 'FUNCTION' END AS ROUTINE_TYPE, sql AS ROUTINE_DEFINITION FROM main.__procs",
            };
            e.Exec("CREATE TEMP TABLE IF NOT EXISTS \"sys.databases\"(name TEXT COLLATE NOCASE, database_id INT, create_date DATETIME, compatibility_level INT, collation_name TEXT, state INT, state_desc TEXT, recovery_model_desc TEXT, owner_sid BLOB)");
            foreach (var v in views) e.Exec("CREATE TEMP VIEW IF NOT EXISTS " + Translator.Q(v.Key) + " AS " + v.Value);
            RefreshDatabases(e);
        }

        public static void RefreshDatabases(Engine e)
        {
            var names = new List<string> { "master", "tempdb", "model", "msdb" };
            foreach (var f in System.IO.Directory.GetFiles(e.DataDir, "*.db").OrderBy(x => x)) { var n = System.IO.Path.GetFileNameWithoutExtension(f); if (!names.Contains(n)) names.Add(n); }
            e.Exec("DELETE FROM temp.\"sys.databases\"");
            for (int i = 0; i < names.Count; i++)
                e.Exec("INSERT INTO temp.\"sys.databases\" VALUES (@n, @i, '2020-01-01 00:00:00.000', 130, 'Latin1_General_CI_AS', 0, 'ONLINE', 'SIMPLE', X'01')", Engine.P("@n", names[i], "@i", (long)(i + 1)));
        }
    }

    /// <summary>ALTER TABLE: SQLite can't change columns in place, so the table is built again with the change.</summary>
    public static class Ddl
    {
        class Col { public string Name, Type, Default; public bool NotNull, Identity; public int Pk; }

        public static void Alter(Engine e, AlterTableStatement at)
        {
            string table = at.SchemaObjectName.BaseIdentifier.Value; var tr = new Translator(e, at);
            switch (at)
            {
                case AlterTableAddTableElementStatement add:
                    Rebuild(e, table, cols =>
                    {
                        foreach (var c in add.Definition.ColumnDefinitions)
                        {
                            var col = new Col { Name = c.ColumnIdentifier.Value, Type = Engine.TypeText(c.DataType), Identity = c.IdentityOptions != null };
                            col.NotNull = c.Constraints.OfType<NullableConstraintDefinition>().Any(n => !n.Nullable) || c.Constraints.OfType<UniqueConstraintDefinition>().Any(u => u.IsPrimaryKey);
                            if (c.DefaultConstraint != null) { col.Default = "(" + tr.Emit(c.DefaultConstraint.Expression) + ")"; if (c.DefaultConstraint.ConstraintIdentifier != null) e.Constraint(table, c.DefaultConstraint.ConstraintIdentifier.Value, "D", col.Name); }
                            if (c.Constraints.OfType<UniqueConstraintDefinition>().Any(u => u.IsPrimaryKey)) col.Pk = 1;
                            cols.Add(col);
                        }
                        // Apart from defaults and primary keys, table constraints added here are
                        // only recorded by name in __constraints. Unique, foreign-key and check
                        // constraints therefore are never enforced in this stub, whereas SQL
                        // Server enforces them.
                        foreach (var k in add.Definition.TableConstraints)
                        {
                            if (k is DefaultConstraintDefinition d)
                            {
                                var col = cols.FirstOrDefault(x => x.Name.Equals(d.Column.Value, StringComparison.OrdinalIgnoreCase)); if (col == null) throw new SqlError(1752, "Column '" + d.Column.Value + "' in table '" + table + "' is invalid for creating a default constraint.");
                                col.Default = "(" + tr.Emit(d.Expression) + ")"; if (d.ConstraintIdentifier != null) e.Constraint(table, d.ConstraintIdentifier.Value, "D", col.Name);
                            }
                            else if (k is UniqueConstraintDefinition u && u.IsPrimaryKey)
                            {
                                int i = 1; foreach (var c in u.Columns) { var col = cols.First(x => x.Name.Equals(c.Column.MultiPartIdentifier.Identifiers.Last().Value, StringComparison.OrdinalIgnoreCase)); col.Pk = i++; col.NotNull = true; }
                                if (u.ConstraintIdentifier != null) e.Constraint(table, u.ConstraintIdentifier.Value, "PK", u.Columns[0].Column.MultiPartIdentifier.Identifiers.Last().Value);
                            }
                            else if (k.ConstraintIdentifier != null) e.Constraint(table, k.ConstraintIdentifier.Value, k is UniqueConstraintDefinition ? "UQ" : k is ForeignKeyConstraintDefinition ? "F" : "C", null);
                        }
                    });
                    return;
                case AlterTableAlterColumnStatement ac:
                    if (ac.DataType == null) return;
                    Rebuild(e, table, cols =>
                    {
                        var col = cols.FirstOrDefault(x => x.Name.Equals(ac.ColumnIdentifier.Value, StringComparison.OrdinalIgnoreCase)) ?? throw new SqlError(4924, "ALTER TABLE ALTER COLUMN failed because column '" + ac.ColumnIdentifier.Value + "' does not exist in table '" + table + "'.");
                        if (!col.Identity) col.Type = Engine.TypeText(ac.DataType);
                        col.NotNull = ac.AlterTableAlterColumnOption == AlterTableAlterColumnOption.NotNull || (col.Pk > 0 && ac.AlterTableAlterColumnOption != AlterTableAlterColumnOption.Null);
                    });
                    return;
                case AlterTableDropTableElementStatement dr:
                    foreach (var el in dr.AlterTableDropTableElements)
                    {
                        string n = el.Name.Value;
                        if (el.TableElementType == TableElementType.Column)
                        {
                            Rebuild(e, table, cols => { if (cols.RemoveAll(x => x.Name.Equals(n, StringComparison.OrdinalIgnoreCase)) == 0 && !el.IsIfExists) throw new SqlError(4924, "ALTER TABLE DROP COLUMN failed because column '" + n + "' does not exist in table '" + table + "'."); });
                            e.Exec("DELETE FROM __constraints WHERE tbl = @t AND col = @c", Engine.P("@t", table, "@c", n));
                        }
                        else
                        {
                            var k = e.Scalar("SELECT type || '|' || ifnull(col, '') FROM __constraints WHERE name = @n", Engine.P("@n", n)) as string;
                            string col = null, type = null;
                            if (k != null) { type = k.Split('|')[0]; col = k.Split('|')[1]; }
                            else if (n.StartsWith("DF_", StringComparison.OrdinalIgnoreCase)) { type = "D"; col = n.Substring(4 + table.Length - 1).TrimStart('_'); }
                            else if (n.StartsWith("PK", StringComparison.OrdinalIgnoreCase)) type = "PK";
                            if (type == "D") Rebuild(e, table, cols => { foreach (var c in cols.Where(x => x.Name.Equals(col, StringComparison.OrdinalIgnoreCase))) c.Default = null; });
                            else if (type == "PK") Rebuild(e, table, cols => { foreach (var c in cols.Where(x => !x.Identity)) c.Pk = 0; });
                            else if (k == null && !el.IsIfExists) throw new SqlError(3728, "'" + n + "' is not a constraint.");
                            e.Exec("DELETE FROM __constraints WHERE name = @n", Engine.P("@n", n));
                        }
                    }
                    return;
                default: return; // NOCHECK / CHECK CONSTRAINT, SET options: nothing to do here
            }
        }

        static void Rebuild(Engine e, string table, Action<List<Col>> change)
        {
            var sql = e.Scalar("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @t", Engine.P("@t", table)) as string;
            if (sql == null) throw new SqlError(4902, "Cannot find the object \"" + table + "\" because it does not exist or you do not have permissions.");
            string name = e.Scalar("SELECT name FROM sqlite_master WHERE type = 'table' AND name = @t", Engine.P("@t", table)) as string;
            var cols = new List<Col>();
            using (var c = e.Conn.CreateCommand())
            {
                c.CommandText = "SELECT name, type, \"notnull\", dflt_value, pk FROM pragma_table_info(@t)"; c.Parameters.AddWithValue("@t", name);
                using (var r = c.ExecuteReader()) while (r.Read()) cols.Add(new Col { Name = r.GetString(0), Type = r.GetString(1), NotNull = r.GetInt64(2) == 1, Default = r.IsDBNull(3) ? null : r.GetString(3), Pk = (int)r.GetInt64(4) });
            }
            foreach (var c in cols) c.Identity = c.Type == "INTEGER" && c.Pk == 1 && sql.Contains("AUTOINCREMENT");
            var old = cols.Select(c => c.Name).ToList();
            change(cols);
            var indexes = new List<string>();
            using (var c = e.Conn.CreateCommand())
            {
                c.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @t AND sql IS NOT NULL"; c.Parameters.AddWithValue("@t", name);
                using (var r = c.ExecuteReader()) while (r.Read()) indexes.Add(r.GetString(0));
            }
            var defs = cols.Select(c => Translator.Q(c.Name) + " " + (c.Identity ? "INTEGER PRIMARY KEY AUTOINCREMENT" : c.Type + (SqlType.IsText(SqlType.Parse(c.Type).Name) || c.Type.ToLowerInvariant() == "uniqueidentifier" ? " COLLATE NOCASE" : ""))
                + (c.NotNull && !c.Identity ? " NOT NULL" : "") + (c.Default != null ? " DEFAULT " + (c.Default.StartsWith("(") ? c.Default : "(" + c.Default + ")") : "")).ToList();
            var pk = cols.Where(c => c.Pk > 0 && !c.Identity).OrderBy(c => c.Pk).Select(c => Translator.Q(c.Name)).ToList();
            if (pk.Count > 0) defs.Add((cols.Any(c => c.Identity) ? "UNIQUE (" : "PRIMARY KEY (") + string.Join(", ", pk) + ")");
            var common = cols.Where(c => old.Contains(c.Name)).Select(c => Translator.Q(c.Name)).ToList();
            e.Exec("PRAGMA legacy_alter_table=ON");
            try
            {
                e.Exec("DROP TABLE IF EXISTS \"__rebuild\"; CREATE TABLE \"__rebuild\" (" + string.Join(", ", defs) + ")");
                e.Exec("INSERT INTO \"__rebuild\" (" + string.Join(", ", common) + ") SELECT " + string.Join(", ", common) + " FROM " + Translator.Q(name));
                e.Exec("DROP TABLE " + Translator.Q(name) + "; ALTER TABLE \"__rebuild\" RENAME TO " + Translator.Q(name));
                foreach (var ix in indexes) try { e.Exec(ix); } catch (SqliteException) { }
            }
            finally { e.Exec("PRAGMA legacy_alter_table=OFF"); }
        }
    }
}
