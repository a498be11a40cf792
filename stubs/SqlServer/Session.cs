// Stands in for one SQL Server client connection: pre-login, login, SQL batches, RPC calls and transaction requests.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    public class Session : ISink
    {
        readonly Stream s; readonly Options opt; readonly TdsOut o = new TdsOut();
        int packetSize = 4096; Engine eng; string loginDb; bool inProc; long txnId;
        static long nextTxn;

        public Session(Stream s, Options opt) { this.s = s; this.opt = opt; }

        bool Read(out byte type, out byte status, out byte[] data)
        {
            var ms = new MemoryStream(); type = 0; status = 0; data = null; bool first = true;
            var h = new byte[8];
            while (true)
            {
                if (!Fill(h, 8)) return false;
                int len = h[2] << 8 | h[3];
                var b = new byte[len - 8]; if (!Fill(b, b.Length)) return false;
                if (first) { type = h[0]; status = h[1]; first = false; }
                ms.Write(b, 0, b.Length);
                if ((h[1] & 1) != 0) break;
            }
            data = ms.ToArray(); return true;
        }
        bool Fill(byte[] b, int n) { int off = 0; while (off < n) { int r = s.Read(b, off, n - off); if (r <= 0) return false; off += r; } return true; }

        public void Run()
        {
            try
            {
                while (Read(out byte type, out byte status, out byte[] data))
                {
                    if ((status & 0x18) != 0 && eng != null) Reset();
                    switch (type)
                    {
                        case 18: PreLogin(); break;
                        case 16: if (!Login(data)) return; break;
                        case 1: Batch(data); break;
                        case 3: Rpc(data); break;
                        case 14: Tm(data); break;
                        case 7: BulkLoad(data); break;
                        case 6: o.Done(0xFD, 0x20, 0); o.Send(s, packetSize); break;
                        default: o.Error(new SqlError(40000, "Unsupported request type " + type + ".")); o.Done(0xFD, 2, 0); o.Send(s, packetSize); break;
                    }
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine("session: " + e); }
            finally
            {
                try { if (eng?.TranCount > 0) eng.Exec("ROLLBACK"); } catch { }
                eng?.Conn?.Dispose(); s.Dispose();
            }
        }

        void Reset()
        {
            if (eng.TranCount > 0) { eng.Exec("ROLLBACK"); eng.TranCount = 0; }
            eng.Frame.Clear(); eng.NoCount = false; eng.Identity = null;
            if (!string.Equals(eng.Database, loginDb, StringComparison.OrdinalIgnoreCase)) eng.Use(loginDb);
            foreach (var t in Tables("SELECT name FROM sqlite_temp_master WHERE type = 'table' AND name LIKE '#%'")) eng.Exec("DROP TABLE temp." + Translator.Q(t));
        }
        List<string> Tables(string sql) { var l = new List<string>(); using (var c = eng.Conn.CreateCommand()) { c.CommandText = sql; using (var r = c.ExecuteReader()) while (r.Read()) l.Add(r.GetString(0)); } return l; }

        void PreLogin()
        {
            // VERSION, ENCRYPTION (not supported: no TLS), INSTOPT, THREADID, MARS
            var opts = new (byte tok, byte[] val)[] { (0, new byte[] { 13, 0, 0x06, 0x41, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
            int off = opts.Length * 5 + 1;
            foreach (var x in opts) { o.U8(x.tok); o.U8(off >> 8); o.U8(off); o.U8(x.val.Length >> 8); o.U8(x.val.Length); off += x.val.Length; }
            o.U8(0xFF); foreach (var x in opts) o.Raw(x.val);
            o.Send(s, packetSize);
        }

        bool Login(byte[] d)
        {
            var r = new TdsIn(d);
            int reqSize = BitConverter.ToInt32(d, 8);
            string Str(int at, bool pwd = false)
            {
                int ib = BitConverter.ToUInt16(d, at), cch = BitConverter.ToUInt16(d, at + 2);
                var b = new byte[cch * 2]; Array.Copy(d, ib, b, 0, b.Length);
                if (pwd) for (int i = 0; i < b.Length; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)(((x & 0x0F) << 4) | (x >> 4)); }
                return Encoding.Unicode.GetString(b);
            }
            // Only the user name, password and database are read from the login packet. The
            // requested TDS version, language, host and application names are ignored. The reply
            // always claims TDS 7.4, us_english and one fixed collation, whereas SQL Server
            // answers with the version and language the client asked for.
            string user = Str(40), pwd = Str(44, true), db = Str(68);
            if (!user.Equals(opt.User, StringComparison.OrdinalIgnoreCase) || pwd != opt.Password)
            {
                o.Error(new SqlError(18456, "Login failed for user '" + user + "'.", 14)); o.Done(0xFD, 2, 0); o.Send(s, packetSize); return false;
            }
            if (string.IsNullOrEmpty(db)) db = "master";
            eng = new Engine(opt.Data, user) { Out = this };
            try { eng.Use(db); }
            catch (SqlError)
            {
                o.Error(new SqlError(4060, "Cannot open database \"" + db + "\" requested by the login. The login failed.", 11));
                o.Error(new SqlError(18456, "Login failed for user '" + user + "'.", 14)); o.Done(0xFD, 2, 0); o.Send(s, packetSize); return false;
            }
            loginDb = db;
            o.EnvChange(1, db, "master");
            o.Error(new SqlError(5701, "Changed database context to '" + db + "'.", 0), true);
            o.EnvChangeBytes(7, TdsOut.Collation, new byte[0]);
            o.EnvChange(2, "us_english", "");
            var ack = new TdsOut(); ack.U8(1); ack.Raw(new byte[] { 0x74, 0, 0, 4 }); ack.BVar("Microsoft SQL Server"); ack.Raw(new byte[] { 13, 0, 0x06, 0x41 });
            o.U8(0xAD); o.U16((int)ack.M.Length); o.Raw(ack.M.ToArray());
            int size = reqSize < 512 || reqSize > 32767 ? 4096 : reqSize;
            o.EnvChange(4, size.ToString(), "4096");
            o.Done(0xFD, 0, 0);
            o.Send(s, packetSize); packetSize = size;
            return true;
        }

        void Batch(byte[] d)
        {
            var r = new TdsIn(d); r.SkipAllHeaders();
            string sql = r.Ucs((d.Length - r.P) / 2);
            if (opt.Log) Console.WriteLine("batch: " + sql.Replace("\n", " "));
            bool err = false; inProc = false;
            try { eng.ExecBatch(sql); }
            catch (SqlError e) { o.Error(e); err = true; }
            catch (ReturnEx) { }
            catch (Exception e) when (!(e is IOException))
            { if (opt.Log) Console.WriteLine("  failed: " + e); o.Error(new SqlError(50000, e.Message)); err = true; }
            o.Done(0xFD, err ? 2 : 0, 0);
            o.Send(s, packetSize);
        }

        void Rpc(byte[] d)
        {
            var r = new TdsIn(d); r.SkipAllHeaders();
            while (!r.Eof)
            {
                int nl = r.U16(); string name = nl == 0xFFFF ? ProcName(r.U16()) : r.Ucs(nl);
                r.U16();
                var args = new List<(Engine.Arg a, byte status)>();
                while (!r.Eof && r.B[r.P] != 0x80 && r.B[r.P] != 0xFF && r.B[r.P] != 0xFE)
                {
                    string pn = r.BVar(); byte st = r.U8();
                    var v = r.Param(out SqlType t);
                    args.Add((new Engine.Arg { Name = pn.Length == 0 ? null : pn, Type = t, Value = v, Output = (st & 1) != 0 }, st));
                }
                bool more = !r.Eof; if (more) r.U8();
                // Brackets and every database or schema prefix are dropped, so only the bare
                // procedure name is looked up, while SQL Server resolves the full qualified name.
                name = name.Replace("[", "").Replace("]", ""); name = name.Split('.').Last();
                if (opt.Log) Console.WriteLine("rpc: " + name + " " + string.Join(", ", args.Select(x => x.a.Name + "=" + Values.Text(x.a.Value))));
                bool err = false; object ret = 0; inProc = true;
                try { ret = eng.CallProc(name, args.Select(x => x.a).ToList()); }
                catch (SqlError e) { o.Error(e); err = true; }
                catch (ReturnEx) { }
                catch (Exception e) when (!(e is IOException))
                { if (opt.Log) Console.WriteLine("  failed: " + e); o.Error(new SqlError(50000, e.Message)); err = true; }
                inProc = false;
                if (!err)
                {
                    o.U8(0x79); o.I32(Convert.ToInt32(ret ?? 0));
                    int ord = 0;
                    foreach (var (a, st) in args)
                    {
                        if (a.Output)
                        {
                            var v = Values.Convert(a.Value, a.Type); bool max = TdsOut.NeedsMax(a.Type, new[] { v });
                            o.U8(0xAC); o.U16(ord); o.BVar(a.Name); o.U8(1); o.I32(0); o.U16(1); o.TypeInfo(a.Type, max); o.Value(a.Type, max, v);
                        }
                        ord++;
                    }
                }
                o.Done(0xFE, (err ? 2 : 0) | (more ? 1 : 0), 0);
            }
            o.Send(s, packetSize);
        }
        void BulkLoad(byte[] d)
        {
            var r = new TdsIn(d) { InRow = true }; var names = new List<string>(); var types = new List<TdsIn.TI>(); var rows = new List<object[]>();
            try
            {
                while (!r.Eof)
                {
                    byte tok = r.U8();
                    if (tok == 0x81)
                    {
                        int n = r.U16(); if (n == 0xFFFF) n = 0;
                        for (int i = 0; i < n; i++)
                        {
                            r.U32(); r.U16(); var ti = r.TypeInfo();
                            if (ti.Ty == 0x23 || ti.Ty == 0x63 || ti.Ty == 0x22) { int parts = r.U8(); for (int k = 0; k < parts; k++) r.Ucs(r.U16()); }
                            types.Add(ti); names.Add(r.BVar());
                        }
                    }
                    else if (tok == 0xD1) rows.Add(types.Select(t => r.Value(t)).ToArray());
                    else break; // DONE
                }
                long count = eng.BulkRows(names, rows);
                o.Done(0xFD, 0x10, count, 0xC3);
            }
            catch (SqlError e) { o.Error(e); o.Done(0xFD, 2, 0); }
            catch (Exception e) when (!(e is IOException)) { o.Error(new SqlError(4804, e.Message)); o.Done(0xFD, 2, 0); }
            o.Send(s, packetSize);
        }

        static string ProcName(int id) => id == 10 ? "sp_executesql" : id == 12 ? "sp_prepexec" : id == 13 ? "sp_execute" : id == 11 ? "sp_prepare" : id == 15 ? "sp_unprepare" : "sp_" + id;

        void Tm(byte[] d)
        {
            var r = new TdsIn(d); r.SkipAllHeaders(); int type = r.U16();
            try
            {
                if (type == 5)
                {
                    if (eng.TranCount == 0) eng.Exec("BEGIN IMMEDIATE");
                    eng.TranCount++; txnId = System.Threading.Interlocked.Increment(ref nextTxn);
                    o.EnvChangeBytes(8, BitConverter.GetBytes(txnId), new byte[0]);
                }
                else if (type == 7 || type == 8)
                {
                    if (eng.TranCount > 0) eng.Exec(type == 7 ? "COMMIT" : "ROLLBACK");
                    eng.TranCount = 0;
                    o.EnvChangeBytes(type == 7 ? 9 : 10, new byte[0], BitConverter.GetBytes(txnId));
                }
                o.Done(0xFD, 0, 0);
            }
            catch (Microsoft.Data.Sqlite.SqliteException e) { o.Error(new SqlError(1205, e.Message, 13)); o.Done(0xFD, 2, 0); }
            o.Send(s, packetSize);
        }

        // ---------------------------------------------------------------- ISink
        public void Rows(List<Column> cols, List<object[]> rows)
        {
            for (int i = 0; i < cols.Count; i++)
            {
                // SQLite keeps longer text than a column declares: announce the longest value
                var t = cols[i].Type; if (!(SqlType.IsText(t.Name) || SqlType.IsBinary(t.Name)) || t.Length < 0) continue;
                int longest = rows.Select(x => x[i] is string str ? str.Length : x[i] is byte[] b ? b.Length : 0).DefaultIfEmpty(0).Max();
                if (longest > t.Length) cols[i] = new Column(cols[i].Name, new SqlType(t.Name, longest, t.Precision, t.Scale));
            }
            var max = cols.Select((c, i) => TdsOut.NeedsMax(c.Type, rows.Select(x => x[i]))).ToArray();
            o.U8(0x81); o.U16(cols.Count);
            // Every column goes out with user type 0 and the nullable flag set, whatever its
            // declaration, while SQL Server reports each column's real nullability.
            for (int i = 0; i < cols.Count; i++) { o.I32(0); o.U16(0x0001 | 0x0008); o.TypeInfo(cols[i].Type, max[i]); o.BVar(cols[i].Name); }
            foreach (var row in rows) { o.U8(0xD1); for (int i = 0; i < cols.Count; i++) o.Value(cols[i].Type, max[i], row[i]); }
            o.Done(inProc ? 0xFF : 0xFD, 0x01 | 0x10, rows.Count);
        }
        public void Done(long? count) => o.Done(inProc ? 0xFF : 0xFD, 0x01 | (count.HasValue ? 0x10 : 0), count ?? 0, 0xC3); // not SELECT: the client counts the rows
        public void Info(string msg)
        {
            if (msg.StartsWith("\u0001db:")) { o.EnvChange(1, msg.Substring(4), ""); msg = "Changed database context to '" + msg.Substring(4) + "'."; }
            o.Error(new SqlError(0, msg, 0), true);
        }
    }
}
