using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using IntegrazioneBusinessFile;
using Microsoft.Office.Interop.Outlook;
using Xunit;

// The add-in keeps its folder in a static (BFAddIn.PathDllIntegrazione): its tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Office.Tests
{
    // The add-in's button pressed with Business File's folder holding the real elrozo.exe (063's build, copied with
    // its database connection): elrozo is started with the mail's XML, logs in as the Windows user's Business File
    // user and ends at its module check (no licence), so the add-in's wait ends.
    public class ElrozoAvviatoTests : IDisposable
    {
        private const string Server = "127.0.0.1,14330", Utente = "sa", Password = "BusinessFile!2026";
        private readonly string dir = Path.Combine(Path.GetTempPath(), "bf063-" + Guid.NewGuid().ToString("N"));
        private readonly string db = "OfficeElrozo_" + Guid.NewGuid().ToString("N").Substring(0, 12);

        public void Dispose()
        {
            try { Directory.Delete(dir, true); } catch (IOException) { }
        }

        [Fact]
        public void Press_StartsElrozoWithTheMailXml()
        {
            Assert.True(Environment.GetEnvironmentVariable("MONO_IOMAP") == "all", "run with MONO_IOMAP=all: the add-in builds its paths with backslashes");
            string bin = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../063_ElroZo/src/bin/Debug"));
            Assert.True(File.Exists(Path.Combine(bin, "elrozo.exe")), "build 063 (the solution) first: " + bin);
            foreach (string f in Directory.GetFiles(bin, "*", SearchOption.AllDirectories).Where(f => !f.Contains("LOG_EMAIL")))
            {
                string to = Path.Combine(dir, f.Substring(bin.Length).TrimStart('/'));
                Directory.CreateDirectory(Path.GetDirectoryName(to));
                File.Copy(f, to);
            }
            // The Business File database as the database program makes it, its connection saved by the core library
            // (AccessoDb.ini, written beside the running program and moved beside elrozo).
            Type securityDb = Assembly.LoadFrom(Path.Combine(dir, "Lanveren.BusinessFile.Accessodb.dll")).GetType("Lanveren.BusinessObject.Utilities.Utility.ClsSecurityDB");
            object[] crea = { Server, db, Utente, Password, "SQLSERVER", true, null };
            Assert.True((bool)securityDb.GetMethod("CreaNuovoDatabase").Invoke(null, crea), (string)crea[6]);
            object[] script = { Server, db, Utente, Password, "SQLSERVER", Path.Combine(dir, "Crea database BusinessFile9_1_0.SQL"), true, null };
            Assert.True((bool)securityDb.GetMethod("EseguiScriptSuDatabase").Invoke(null, script), (string)script[7]);
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AccessoDb.ini"), Path.Combine(dir, "AccessoDb.ini"), true);
            File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AccessoDb.ini"));
            Sql("UPDATE Utenti SET WindowsUser = @w WHERE Login = 'Admin'", Environment.UserName);

            string eml = Path.Combine(dir, "mail.eml");
            File.WriteAllText(eml, "From: Mario Rossi <mario.rossi@example.com>\r\nTo: acquisti@example.org\r\nSubject: Ordine 7\r\n" +
                                   "Date: Tue, 10 Nov 2026 09:30:00 +0100\r\nMessage-ID: <o7@example.com>\r\n\r\nTesto.\r\n");
            Application outlook = new Application();
            BFAddIn addIn = new BFAddIn();
            addIn.Startup(outlook);
            BFAddIn.PathDllIntegrazione = dir;
            BFAddIn.ArchiviaEmail = true;
            outlook.ActiveExplorer().AddToSelection(outlook.Session.OpenSharedItem(eml));

            // The started program's command line, read while the add-in waits for it (its button is disabled till then).
            string avviato = null;
            Microsoft.Office.Tools.Ribbon.RibbonButton button = addIn.CreateRibbonObjects()[0].Buttons.Single();
            Thread ui = new Thread(() => button.PerformClick()) { IsBackground = true };
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            DateTime fine = DateTime.Now.AddSeconds(60);
            while ((ui.IsAlive || !button.Enabled) && DateTime.Now < fine)
            {
                foreach (string p in Directory.GetDirectories("/proc").Where(p => char.IsDigit(Path.GetFileName(p)[0])))
                {
                    string[] cmd;
                    try { cmd = File.ReadAllText(Path.Combine(p, "cmdline")).Split('\0'); } catch (System.Exception) { continue; }
                    int i = Array.FindIndex(cmd, a => a == Path.Combine(dir, "elrozo.exe"));
                    if (i >= 0 && i + 1 < cmd.Length) avviato = cmd[i + 1];
                }
                Thread.Sleep(10);
            }
            Assert.True(button.Enabled && !ui.IsAlive, "the add-in did not finish (elrozo did not end, or a message box is open)");

            string[] xml = Directory.GetFiles(Path.Combine(dir, "LOG_EMAIL"), "*.xml");
            Assert.Single(xml);
            Assert.Equal(xml[0], avviato?.Replace('\\', '/'));
            Assert.NotEqual(DBNull.Value, Sql("SELECT DataUltimoLogin FROM Utenti WHERE Login = 'Admin'"));
        }

        private object Sql(string sql, params object[] valori)
        {
            using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + db + ";User ID=" + Utente + ";Password=" + Password))
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                if (valori.Length > 0) cmd.Parameters.AddWithValue("@w", valori[0]);
                cn.Open();
                return cmd.ExecuteScalar();
            }
        }
    }
}
