// Stands in for SQL Server's wire protocol (TDS 7.4): packet framing, tokens and data types.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>A T-SQL data type: name (lower case), length (-1 = max), precision and scale.</summary>
    public class SqlType
    {
        public string Name = "nvarchar"; public int Length = 4000; public byte Precision = 18, Scale;
        public SqlType() { }
        public SqlType(string name, int len = 0, int prec = 18, int scale = 0) { Name = name; Length = len; Precision = (byte)prec; Scale = (byte)scale; }
        public static SqlType Parse(string decl)
        {
            if (string.IsNullOrWhiteSpace(decl)) return null;
            string d = decl.Trim().Trim('[', ']', '"').ToLowerInvariant();
            int p = d.IndexOf('(');
            string n = (p < 0 ? d : d.Substring(0, p)).Replace("[", "").Replace("]", "").Trim();
            var t = new SqlType(n);
            if (p >= 0)
            {
                var args = d.Substring(p + 1).TrimEnd(')', ' ').Split(',');
                if (args[0].Trim() == "max") t.Length = -1;
                else if (int.TryParse(args[0].Trim(), out int a))
                {
                    t.Length = a; t.Precision = (byte)Math.Min(38, a);
                    if (args.Length > 1 && int.TryParse(args[1].Trim(), out int b)) t.Scale = (byte)b;
                }
            }
            else if (IsText(n) || IsBinary(n)) t.Length = n == "text" || n == "ntext" || n == "image" || n == "xml" ? -1 : (IsText(n) ? 4000 : 8000);
            if (n == "money") { t.Precision = 19; t.Scale = 4; }
            if (n == "smallmoney") { t.Precision = 10; t.Scale = 4; }
            if (n == "integer") t.Name = "int";
            if (n == "real" && decl.Trim() == "REAL") t.Name = "float";
            return t;
        }
        public static bool IsText(string n) => n.Contains("char") || n == "text" || n == "ntext" || n == "xml" || n == "sysname" || n == "sql_variant";
        public static bool IsBinary(string n) => n.Contains("binary") || n == "image" || n == "timestamp" || n == "rowversion" || n == "blob";
        public bool IsDate => Name.StartsWith("date") || Name == "smalldatetime" || Name == "time";
        public bool IsInt => Name == "int" || Name == "bigint" || Name == "smallint" || Name == "tinyint";
        public bool IsDecimal => Name == "decimal" || Name == "numeric" || Name == "money" || Name == "smallmoney";
        public bool IsFloat => Name == "float" || Name == "real" || Name == "double";
        public override string ToString() => Name + (IsText(Name) || IsBinary(Name) ? "(" + (Length < 0 ? "max" : Length.ToString()) + ")" : IsDecimal ? "(" + Precision + "," + Scale + ")" : "");
    }

    public static class Values
    {
        public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly string[] dateFormats = { "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyyMMdd HH:mm", "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.f" };
        public static bool TryDate(object v, out DateTime d)
        {
            d = default;
            if (v is DateTime dt) { d = dt; return true; }
            if (v is string s)
            {
                s = s.Trim();
                if (DateTime.TryParseExact(s, dateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return true;
                if (DateTime.TryParseExact(s, new[] { "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy", "d/M/yyyy H:mm:ss", "dd/MM/yyyy HH:mm", "dd-MM-yyyy", "dd.MM.yyyy" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return true;
                return DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d);
            }
            if (v is long l) { d = new DateTime(1900, 1, 1).AddDays(l); return true; }
            if (v is double f) { d = new DateTime(1900, 1, 1).AddDays(f); return true; }
            return false;
        }
        /// <summary>The value as SQLite stores it (dates as sortable text, bools as 0/1, guids as text).</summary>
        public static object ToDb(object v)
        {
            switch (v)
            {
                case null: return DBNull.Value;
                case DBNull _: return v;
                case DateTime d: return d.ToString(DateFormat, CultureInfo.InvariantCulture);
                case DateTimeOffset o: return o.DateTime.ToString(DateFormat, CultureInfo.InvariantCulture);
                case TimeSpan t: return t.ToString();
                case bool b: return b ? 1L : 0L;
                case Guid g: return g.ToString("D").ToUpperInvariant();
                case decimal m: return m == Math.Truncate(m) && Math.Abs(m) < long.MaxValue ? (object)(long)m : (double)m;
                case int i: return (long)i;
                case short s: return (long)s;
                case byte y: return (long)y;
                case float f: return (double)f;
                default: return v;
            }
        }
        /// <summary>Converts a SQLite value to the CLR value of a T-SQL type.</summary>
        public static object Convert(object v, SqlType t)
        {
            if (v == null || v is DBNull) return null;
            var ci = CultureInfo.InvariantCulture;
            try
            {
                if (t.IsInt)
                {
                    long l = v is string s0 ? (long)decimal.Parse(s0.Trim(), NumberStyles.Float, ci) : v is bool b0 ? (b0 ? 1 : 0) : System.Convert.ToInt64(v is double d0 ? Math.Truncate(d0) : v is decimal m0 ? Math.Truncate(m0) : v, ci);
                    return t.Name == "bigint" ? l : t.Name == "smallint" ? (short)l : t.Name == "tinyint" ? (object)(byte)l : (int)l;
                }
                if (t.Name == "bit") return v is string s1 ? (s1.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || (double.TryParse(s1, NumberStyles.Float, ci, out double x) && x != 0)) : System.Convert.ToDouble(v, ci) != 0;
                if (t.IsFloat) return v is string s2 ? double.Parse(s2.Trim(), NumberStyles.Float, ci) : System.Convert.ToDouble(v, ci);
                if (t.IsDecimal) return Math.Round(v is string s3 ? decimal.Parse(s3.Trim(), NumberStyles.Float, ci) : v is double d3 ? (decimal)d3 : System.Convert.ToDecimal(v, ci), t.Scale, MidpointRounding.AwayFromZero);
                if (t.IsDate) { if (TryDate(v, out DateTime d)) return t.Name == "date" ? d.Date : d; throw new FormatException(); }
                if (t.Name == "uniqueidentifier") return v is byte[] g ? new Guid(g) : Guid.Parse(v.ToString());
                if (IsBin(t)) return v is byte[] ? v : v is string s4 ? Encoding.Unicode.GetBytes(s4) : BitConverter.GetBytes(System.Convert.ToInt64(v, ci));
                return Text(v);
            }
            catch (Exception) { throw new SqlError(245, "Conversion failed when converting the value '" + Text(v) + "' to data type " + t.Name + "."); }
        }
        static bool IsBin(SqlType t) => SqlType.IsBinary(t.Name);
        public static string Text(object v)
        {
            switch (v)
            {
                case null: return null;
                case double d: return d.ToString("R", CultureInfo.InvariantCulture);
                case DateTime dt: return dt.ToString(DateFormat, CultureInfo.InvariantCulture);
                case bool b: return b ? "1" : "0";
                case byte[] a: return Encoding.Unicode.GetString(a);
                case IFormattable f: return f.ToString(null, CultureInfo.InvariantCulture);
                default: return v.ToString();
            }
        }
        /// <summary>The T-SQL type that fits a CLR value (for values that carry no declared type).</summary>
        public static SqlType TypeOf(object v)
        {
            switch (v)
            {
                case long l: return new SqlType(l >= int.MinValue && l <= int.MaxValue ? "int" : "bigint");
                case int _: return new SqlType("int");
                case double _: return new SqlType("float");
                case decimal _: return new SqlType("decimal", 0, 38, 10);
                case bool _: return new SqlType("bit");
                case DateTime _: return new SqlType("datetime");
                case Guid _: return new SqlType("uniqueidentifier");
                case byte[] _: return new SqlType("varbinary", -1);
                default: return new SqlType("nvarchar", -1);
            }
        }
    }

    /// <summary>An error sent back to the client as an ERROR token.</summary>
    public class SqlError : Exception
    {
        public int Number; public byte Class;
        public SqlError(int number, string msg, byte cls = 16) : base(msg) { Number = number; Class = cls; }
    }

    /// <summary>Reads the payload of one request (all its packets joined).</summary>
    public class TdsIn
    {
        public byte[] B; public int P;
        public bool InRow;
        public TdsIn(byte[] b) { B = b; }
        public bool Eof => P >= B.Length;
        public byte U8() => B[P++];
        public ushort U16() { var v = BitConverter.ToUInt16(B, P); P += 2; return v; }
        public int I32() { var v = BitConverter.ToInt32(B, P); P += 4; return v; }
        public uint U32() { var v = BitConverter.ToUInt32(B, P); P += 4; return v; }
        public long I64() { var v = BitConverter.ToInt64(B, P); P += 8; return v; }
        public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(B, P, r, 0, n); P += n; return r; }
        public string Ucs(int chars) { var s = Encoding.Unicode.GetString(B, P, chars * 2); P += chars * 2; return s; }
        public string BVar() => Ucs(U8());
        public void SkipAllHeaders() { if (B.Length >= 4) { int n = BitConverter.ToInt32(B, 0); if (n >= 4 && n < B.Length) P = n; } }

        /// <summary>Reads TYPE_INFO and the value of an RPC parameter.</summary>
        public object Param(out SqlType t) { var ti = TypeInfo(); t = ti.T; return Value(ti); }

        /// <summary>A TYPE_INFO as read: the type byte, its length (0xFFFF for PLP) and the T-SQL type.</summary>
        public class TI { public byte Ty; public int Len; public SqlType T = new SqlType(); }

        public TI TypeInfo()
        {
            var ti = new TI { Ty = U8() }; var t = ti.T;
            switch (ti.Ty)
            {
                case 0x26: ti.Len = U8(); t.Name = ti.Len == 1 ? "tinyint" : ti.Len == 2 ? "smallint" : ti.Len == 4 ? "int" : "bigint"; break;
                case 0x30: t.Name = "tinyint"; break;
                case 0x34: t.Name = "smallint"; break;
                case 0x38: t.Name = "int"; break;
                case 0x7F: t.Name = "bigint"; break;
                case 0x32: case 0x68: if (ti.Ty == 0x68) U8(); t.Name = "bit"; break;
                case 0x6D: ti.Len = U8(); t.Name = "float"; break;
                case 0x3E: t.Name = "float"; break;
                case 0x3B: t.Name = "real"; break;
                case 0x6A: case 0x6C: case 0x37: case 0x3F: U8(); t.Name = "decimal"; t.Precision = U8(); t.Scale = U8(); break;
                case 0x6E: ti.Len = U8(); t.Name = "money"; t.Precision = 19; t.Scale = 4; break;
                case 0x3C: case 0x7A: t.Name = "money"; t.Precision = 19; t.Scale = 4; break;
                case 0x6F: ti.Len = U8(); t.Name = "datetime"; break;
                case 0x3D: case 0x3A: t.Name = "datetime"; break;
                case 0x28: t.Name = "date"; break;
                case 0x29: case 0x2A: case 0x2B: t.Scale = U8(); t.Name = ti.Ty == 0x29 ? "time" : "datetime2"; break;
                case 0x24: U8(); t.Name = "uniqueidentifier"; break;
                case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                    {
                        ti.Len = U16(); Bytes(5); bool uni = ti.Ty == 0xE7 || ti.Ty == 0xEF;
                        t.Name = uni ? "nvarchar" : "varchar"; t.Length = ti.Len == 0xFFFF ? -1 : uni ? ti.Len / 2 : ti.Len; break;
                    }
                case 0xA5: case 0xAD: ti.Len = U16(); t.Name = "varbinary"; t.Length = ti.Len == 0xFFFF ? -1 : ti.Len; break;
                case 0x23: case 0x63: case 0x22: I32(); if (ti.Ty != 0x22) Bytes(5); t.Name = ti.Ty == 0x63 ? "ntext" : ti.Ty == 0x23 ? "text" : "image"; t.Length = -1; break;
                case 0xF1: { byte schema = U8(); if (schema != 0) { BVar(); BVar(); Ucs(U16()); } t.Name = "xml"; t.Length = -1; ti.Len = 0xFFFF; break; }
                case 0x62: I32(); t.Name = "sql_variant"; break;
                default: throw new SqlError(8016, "Unsupported parameter type 0x" + ti.Ty.ToString("X2") + ".");
            }
            return ti;
        }

        /// <summary>Reads one value of the given TYPE_INFO.</summary>
        public object Value(TI ti)
        {
            var t = ti.T; int len;
            switch (ti.Ty)
            {
                case 0x26: return FixedInt(U8());
                case 0x30: return (long)U8();
                case 0x34: return FixedInt(2);
                case 0x38: return FixedInt(4);
                case 0x7F: return FixedInt(8);
                case 0x32: return U8() != 0;
                case 0x68: len = U8(); return len == 0 ? null : (object)(U8() != 0);
                case 0x6D: len = U8(); return len == 0 ? null : len == 4 ? (object)(double)BitConverter.ToSingle(Bytes(4), 0) : BitConverter.ToDouble(Bytes(8), 0);
                case 0x3E: return BitConverter.ToDouble(Bytes(8), 0);
                case 0x3B: return (double)BitConverter.ToSingle(Bytes(4), 0);
                case 0x6A: case 0x6C: case 0x37: case 0x3F:
                    {
                        len = U8(); if (len == 0) return null;
                        bool pos = U8() == 1; var big = new System.Numerics.BigInteger(Bytes(len - 1).Concat0());
                        decimal m = (decimal)big; for (int i = 0; i < t.Scale; i++) m /= 10; return pos ? m : -m;
                    }
                case 0x6E: case 0x3C: case 0x7A:
                    {
                        len = ti.Ty == 0x6E ? U8() : ti.Ty == 0x3C ? 8 : 4; if (len == 0) return null;
                        long raw = len == 4 ? I32() : ((long)I32() << 32) | U32(); return raw / 10000m;
                    }
                case 0x6F: case 0x3D: case 0x3A:
                    {
                        len = ti.Ty == 0x6F ? U8() : ti.Ty == 0x3D ? 8 : 4; if (len == 0) return null;
                        if (len == 4) { int days = U16(), mins = U16(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
                        int dd = I32(); uint tk = U32(); return new DateTime(1900, 1, 1).AddDays(dd).AddMilliseconds(Math.Round(tk * 10.0 / 3.0));
                    }
                case 0x28: len = U8(); return len == 0 ? null : (object)DateN();
                case 0x29: case 0x2A: case 0x2B:
                    {
                        len = U8(); if (len == 0) return null; int scale = t.Scale;
                        int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5; var tb = Bytes(tl); long ticks = 0;
                        for (int i = tl - 1; i >= 0; i--) ticks = ticks * 256 + tb[i];
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        if (ti.Ty == 0x29) return new DateTime(1900, 1, 1).AddTicks(ticks);
                        // TDS carries datetimeoffset as UTC time plus an offset. Here the offset
                        // is added to the time and then dropped, so the result is a plain
                        // DateTime, while SQL Server keeps the offset.
                        var d = DateN().AddTicks(ticks); if (ti.Ty == 0x2B) { short off = (short)U16(); d = d.AddMinutes(off); }
                        return d;
                    }
                case 0x24: len = U8(); return len == 0 ? null : (object)new Guid(Bytes(16));
                case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                    {
                        bool uni = ti.Ty == 0xE7 || ti.Ty == 0xEF;
                        var raw = ti.Len == 0xFFFF ? Plp() : ShortBytes(); return raw == null ? null : uni ? Encoding.Unicode.GetString(raw) : Encoding.Latin1.GetString(raw);
                    }
                case 0xA5: case 0xAD: return ti.Len == 0xFFFF ? Plp() : ShortBytes();
                case 0x23: case 0x63: case 0x22:
                    {
                        if (InRow) { len = U8(); if (len == 0) return null; Bytes(len + 8); } // in a row: text pointer and timestamp first
                        len = I32(); if (len == -1) return null; var raw = Bytes(len);
                        return ti.Ty == 0x22 ? raw : ti.Ty == 0x63 ? Encoding.Unicode.GetString(raw) : (object)Encoding.Latin1.GetString(raw);
                    }
                case 0xF1: { var raw = Plp(); return raw == null ? null : Encoding.Unicode.GetString(raw); }
                case 0x62:
                    {
                        // sql_variant: base type, its properties, then the bare value
                        len = I32(); if (len == 0) return null;
                        byte bt = U8(); int np = U8(); var props = Bytes(np); var raw = Bytes(len - 2 - np); var ci = CultureInfo.InvariantCulture;
                        switch (bt)
                        {
                            case 0x30: return (long)raw[0];
                            case 0x34: return (long)BitConverter.ToInt16(raw, 0);
                            case 0x38: return (long)BitConverter.ToInt32(raw, 0);
                            case 0x7F: return BitConverter.ToInt64(raw, 0);
                            case 0x32: return raw[0] != 0;
                            case 0x3E: return BitConverter.ToDouble(raw, 0);
                            case 0x3B: return (double)BitConverter.ToSingle(raw, 0);
                            case 0x24: return new Guid(raw);
                            case 0x3D: return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) * 10.0 / 3.0));
                            case 0xE7: case 0xEF: return Encoding.Unicode.GetString(raw);
                            case 0xA7: case 0xAF: return Encoding.Latin1.GetString(raw);
                            case 0x6A: case 0x6C: { decimal m = (decimal)new System.Numerics.BigInteger(raw.Skip(1).ToArray().Concat0()); for (int i = 0; i < props[1]; i++) m /= 10; return raw[0] == 1 ? m : -m; }
                            default: return raw;
                        }
                    }
                default: throw new SqlError(8016, "Unsupported parameter type 0x" + ti.Ty.ToString("X2") + ".");
            }
        }
        object FixedInt(int n, bool _ = false)
        {
            switch (n) { case 0: return null; case 1: return (long)U8(); case 2: return (long)(short)U16(); case 4: return (long)I32(); default: return I64(); }
        }
        DateTime DateN() { int d = B[P] | B[P + 1] << 8 | B[P + 2] << 16; P += 3; return new DateTime(1, 1, 1).AddDays(d); }
        byte[] ShortBytes() { int n = U16(); return n == 0xFFFF ? null : Bytes(n); }
        byte[] Plp()
        {
            ulong total = BitConverter.ToUInt64(B, P); P += 8; if (total == ulong.MaxValue) return null;
            var ms = new MemoryStream(); for (uint c; (c = U32()) != 0;) ms.Write(Bytes((int)c), 0, (int)c); return ms.ToArray();
        }
    }

    static class Ext { public static byte[] Concat0(this byte[] b) { var r = new byte[b.Length + 1]; Array.Copy(b, r, b.Length); return r; } }

    /// <summary>Builds a response and sends it in packets of the agreed size.</summary>
    public class TdsOut
    {
        public MemoryStream M = new MemoryStream();
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        public void U8(int v) => M.WriteByte((byte)v);
        public void U16(int v) { U8(v); U8(v >> 8); }
        public void I32(int v) => M.Write(BitConverter.GetBytes(v), 0, 4);
        public void I64(long v) => M.Write(BitConverter.GetBytes(v), 0, 8);
        public void Raw(byte[] b) => M.Write(b, 0, b.Length);
        public void BVar(string s) { s = s ?? ""; U8(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
        public void USVar(string s) { s = s ?? ""; U16(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }

        public void Send(Stream s, int packetSize, byte type = 4)
        {
            var data = M.ToArray(); int max = packetSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off); var h = new byte[8 + n];
                // Every packet from every connection carries SPID 51 in bytes 4 and 5, and its
                // window byte stays 0, while SQL Server gives each session its own SPID.
                h[0] = type; h[1] = (byte)(off + n >= data.Length ? 1 : 0); h[2] = (byte)((n + 8) >> 8); h[3] = (byte)(n + 8); h[5] = 51; h[6] = id++;
                Array.Copy(data, off, h, 8, n); s.Write(h, 0, h.Length); off += n;
            } while (off < data.Length);
            s.Flush(); M.SetLength(0);
        }

        public void Done(int token, int status, long rows, int curCmd = 0xC1) { U8(token); U16(status); U16(curCmd); I64(rows); }
        public void Error(SqlError e, bool info = false)
        {
            // Every message gives server name STANDIN, an empty procedure name and line number 1,
            // while SQL Server reports its own name and the procedure and line where the message
            // arose.
            var t = new TdsOut(); t.I32(e.Number); t.U8(1); t.U8(info ? 0 : e.Class); t.USVar(e.Message); t.BVar("STANDIN"); t.BVar(""); t.I32(1);
            U8(info ? 0xAB : 0xAA); U16((int)t.M.Length); Raw(t.M.ToArray());
        }
        public void EnvChange(int type, string nv, string ov)
        {
            var t = new TdsOut(); t.U8(type); t.BVar(nv); t.BVar(ov); U8(0xE3); U16((int)t.M.Length); Raw(t.M.ToArray());
        }
        public void EnvChangeBytes(int type, byte[] nv, byte[] ov)
        {
            var t = new TdsOut(); t.U8(type); t.U8(nv.Length); t.Raw(nv); t.U8(ov.Length); t.Raw(ov); U8(0xE3); U16((int)t.M.Length); Raw(t.M.ToArray());
        }

        /// <summary>TYPE_INFO for a column or return value of the given type.</summary>
        public void TypeInfo(SqlType t, bool isMax)
        {
            string n = t.Name;
            // SQL Server sends each type's own TDS type here; this stub narrows them to a few. All
            // integers go out as INTN, and real goes as an 8-byte float. Money becomes a 17-byte
            // decimal. Date, time and datetime2 all become 8-byte datetime. Text, ntext, xml,
            // sql_variant and varchar all become nvarchar.
            if (t.IsInt) { U8(0x26); U8(n == "bigint" ? 8 : n == "int" ? 4 : n == "smallint" ? 2 : 1); }
            else if (n == "bit") { U8(0x68); U8(1); }
            else if (t.IsFloat) { U8(0x6D); U8(8); }
            else if (t.IsDecimal) { U8(0x6A); U8(17); U8(Math.Max((int)t.Precision, 1)); U8(t.Scale); }
            else if (t.IsDate) { U8(0x6F); U8(8); }
            else if (n == "uniqueidentifier") { U8(0x24); U8(16); }
            else if (SqlType.IsBinary(n)) { U8(0xA5); U16(isMax ? 0xFFFF : t.Length > 0 && t.Length < 8000 ? t.Length : 8000); }
            else { U8(0xE7); U16(isMax ? 0xFFFF : t.Length > 0 && t.Length < 4000 ? t.Length * 2 : 8000); Raw(Collation); }
        }
        public static bool NeedsMax(SqlType t, IEnumerable<object> vals)
        {
            if (t.IsInt || t.Name == "bit" || t.IsFloat || t.IsDecimal || t.IsDate || t.Name == "uniqueidentifier") return false;
            bool bin = SqlType.IsBinary(t.Name);
            if (t.Length < 0 || t.Length > (bin ? 8000 : 4000)) return true;
            foreach (var v in vals) if (v is string s && s.Length > 4000 || v is byte[] b && b.Length > 8000) return true;
            return false;
        }
        /// <summary>A value in the form TYPE_INFO announced (v already converted by Values.Convert).</summary>
        public void Value(SqlType t, bool isMax, object v)
        {
            string n = t.Name;
            if (t.IsInt)
            {
                if (v == null) { U8(0); return; }
                long l = System.Convert.ToInt64(v);
                if (n == "bigint") { U8(8); I64(l); } else if (n == "int") { U8(4); I32((int)l); } else if (n == "smallint") { U8(2); U16((int)l); } else { U8(1); U8((int)l); }
            }
            else if (n == "bit") { if (v == null) U8(0); else { U8(1); U8((bool)v ? 1 : 0); } }
            else if (t.IsFloat) { if (v == null) U8(0); else { U8(8); Raw(BitConverter.GetBytes(System.Convert.ToDouble(v))); } }
            else if (t.IsDecimal)
            {
                if (v == null) { U8(0); return; }
                decimal m = (decimal)v; U8(17); U8(m < 0 ? 0 : 1); m = Math.Abs(m);
                for (int i = 0; i < t.Scale; i++) m *= 10;
                var big = new System.Numerics.BigInteger(Math.Round(m)); var b = big.ToByteArray(); var r = new byte[16]; Array.Copy(b, r, Math.Min(16, b.Length)); Raw(r);
            }
            else if (t.IsDate)
            {
                if (v == null) { U8(0); return; }
                // Since every date type is sent as datetime, earlier dates are raised to the first
                // day datetime can hold. Fractions of a second are rounded to datetime's
                // 1/300-second steps, so date and datetime2 values lose range and precision that
                // SQL Server would keep.
                var d = (DateTime)v; if (d < new DateTime(1753, 1, 1)) d = new DateTime(1753, 1, 1);
                U8(8); var b = new DateTime(1900, 1, 1); int days = (int)(d.Date - b).TotalDays; I32(days);
                I32((int)Math.Round((d - d.Date).TotalMilliseconds * 0.3));
            }
            else if (n == "uniqueidentifier") { if (v == null) U8(0); else { U8(16); Raw(((Guid)v).ToByteArray()); } }
            else
            {
                byte[] b = v == null ? null : v is byte[] a ? a : Encoding.Unicode.GetBytes((string)v);
                if (isMax)
                {
                    if (b == null) { I64(-1); return; }
                    I64(b.Length); if (b.Length > 0) { I32(b.Length); Raw(b); } I32(0);
                }
                else if (b == null) U16(0xFFFF); else { U16(b.Length); Raw(b); }
            }
        }
    }
}
