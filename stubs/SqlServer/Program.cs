// Stands in for SQL Server: a TDS server on 127.0.0.1 for System.Data.SqlClient, storing each database in a SQLite file (see README.md).
//
// Build and start (from the repository root):
//   dotnet run --project stubs/SqlServer -- --port 14330 --data /tmp/sqldata --user sa --password 'BusinessFile!2026'
// It prints "listening on 127.0.0.1:<port>" once ready. Connection string for the programs:
//   Data Source=127.0.0.1,14330;Initial Catalog=BusinessFile;User ID=sa;Password=BusinessFile!2026;Encrypt=false
// Options: --port (default 14330, or env SQLSTANDIN_PORT), --data (folder with one <name>.db per database),
// --user / --password (the one SQL login), --log (print each batch and RPC).
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServerStandIn
{
    public class Options
    {
        public int Port = int.TryParse(Environment.GetEnvironmentVariable("SQLSTANDIN_PORT"), out int p) ? p : 14330;
        public string Data = Path.Combine(Path.GetTempPath(), "sqldata"), User = "sa", Password = "BusinessFile!2026";
        public bool Log;
    }

    class Dump : Microsoft.SqlServer.TransactSql.ScriptDom.TSqlFragmentVisitor
    {
        public override void Visit(Microsoft.SqlServer.TransactSql.ScriptDom.TSqlFragment n)
        {
            var sb = new System.Text.StringBuilder(); for (int i = n.FirstTokenIndex; i <= n.LastTokenIndex && i >= 0; i++) sb.Append(n.ScriptTokenStream[i].Text);
            Console.WriteLine(n.GetType().Name + " [" + n.FirstTokenIndex + ".." + n.LastTokenIndex + "] " + sb);
        }
    }

    public static class Program
    {
        public static int Main(string[] args)
        {
            var opt = new Options();
            for (int i = 0; i < args.Length; i++)
                switch (args[i])
                {
                    case "--port": opt.Port = int.Parse(args[++i]); break;
                    case "--data": opt.Data = args[++i]; break;
                    case "--user": opt.User = args[++i]; break;
                    case "--password": opt.Password = args[++i]; break;
                    case "--explain":
                        {
                            var f = Engine.Parse(args[++i]);
                            f.Accept(new Dump()); return 0;
                        }
                    case "--log": opt.Log = Engine.Log = true; break;
                    default: Console.Error.WriteLine("unknown option " + args[i]); return 2;
                }
            Directory.CreateDirectory(opt.Data);
            SQLitePCL.Batteries_V2.Init();
            foreach (var db in new[] { "master", "tempdb", "model", "msdb" })
                if (!Engine.DbExists(opt.Data, db)) using (var c = new Microsoft.Data.Sqlite.SqliteConnection("Data Source=" + Engine.DbPath(opt.Data, db))) c.Open();
            var l = new TcpListener(IPAddress.Loopback, opt.Port);
            l.Start();
            Console.WriteLine("listening on 127.0.0.1:" + opt.Port + " (data " + opt.Data + ")");
            Console.Out.Flush();
            while (true)
            {
                var c = l.AcceptTcpClient(); c.NoDelay = true;
                new Thread(() => new Session(c.GetStream(), opt).Run()) { IsBackground = true }.Start();
            }
        }
    }
}
