/*
 * Tests that creating a database writes the version, the Admin user and the saved connection, and
 * that the update routine brings an older version back up. The update is run both in process and
 * through the console program's silent mode and exit codes. Further tests check that a licence
 * file with a mismatching check is refused without writing licence rows, and that a custom install
 * keeps the database-writing tools disabled. Every test shares one database and the static message
 * list, so parallel runs are turned off. The update tests lower the version themselves, so they
 * don't depend on running order.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Database.Tests
{
    // One database of the tests' own on the SQL Server stand-in, made by the creation job (037) and
    // saved as the programs' connection (AccessoDb.ini beside the tests, where AggiornaDatabase.exe is too).
    public class DatabaseFixture
    {
        public const string Server = "127.0.0.1,14330";
        public const string Utente = "sa";
        public const string Password = "BusinessFile!2026";
        /// <summary>
        /// The GUID's 32 hex digits are cut to the first 12, so each run of the suite gets a fresh
        /// database, e.g. "DatabaseTests_" plus 12 hex characters.
        /// </summary>
        public readonly string Nome = "DatabaseTests_" + Guid.NewGuid().ToString("N").Substring(0, 12);
        public readonly bool Creato;
        public readonly string Messaggi;

        /// <summary>
        /// xUnit builds this once for the test class. A failed creation is not thrown: it is kept
        /// in Creato, with the messages gathered since the reset in Messaggi, so the creation test
        /// can report why.
        /// </summary>
        public DatabaseFixture()
        {
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            ClsException.AzzeraListaMessaggiErrore();
            using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                Creato = gestione.CreaNuovoDatabase(Server, Nome, Utente, Password, "SQLSERVER", false, true);
            Messaggi = ClsException.GetListaMessaggiErrore(true);
        }

        /// <summary>
        /// Opens a new connection for each call and returns the first column of the first row, or
        /// null when the statement yields no rows, so the same helper serves queries, updates and
        /// drops.
        /// </summary>
        public object Valore(string sql, params SqlParameter[] parametri)
        {
            using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + Nome + ";User ID=" + Utente + ";Password=" + Password))
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parametri);
                cn.Open();
                return cmd.ExecuteScalar();
            }
        }

        public void ImpostaVersione(int versione)
        {
            // There is no WHERE clause, so every row of Parametri gets the version; the tests
            // lower it to make the database look older than the program.
            Valore("UPDATE Parametri SET Versione = @v", new SqlParameter("@v", versione));
        }
    }

    public class DatabaseTests : IClassFixture<DatabaseFixture>
    {
        private readonly DatabaseFixture db;

        /// <summary>
        /// xUnit makes a new instance for every test while sharing the fixture, so the message list
        /// is cleared before each test and asserts see only that test's messages.
        /// </summary>
        public DatabaseTests(DatabaseFixture db)
        {
            this.db = db;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            ClsException.AzzeraListaMessaggiErrore();
        }

        [Fact]
        public void CreaNuovoDatabase_CreaLeTabelleDelloSchemaESalvaLaConnessione()
        {
            // On failure the creation messages become the assert text.
            Assert.True(db.Creato, db.Messaggi);
            Assert.Equal(90100, Convert.ToInt32(db.Valore("SELECT Versione FROM Parametri")));
            Assert.Equal("Admin", db.Valore("SELECT Login FROM Utenti WHERE Login = @l", new SqlParameter("@l", "Admin")));
            // The update calls below pass empty connection values, so they reach this database
            // through the connection saved in this file.
            Assert.Contains("Database=" + db.Nome, File.ReadAllText(ClsSecurityDB.PathFileParametri));
        }

        [Fact]
        public void AggiornaDatabase_EsegueIlFileDAggiornamento()
        {
            // Lowering the version and dropping a table mimic an older schema; the update must
            // raise the version again and recreate the table, which the count of 0 proves exists
            // and is empty.
            db.ImpostaVersione(90000);
            db.Valore("DROP TABLE XMLGest_MappaturaTagFiltri_Categorie");
            decimal prima, dopo;
            bool cambioPassword = false;
            // The out values and the ref flag are required by the signature but not checked; on
            // failure the assert shows the error list.
            using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                Assert.True(gestione.AggiornaDatabase(true, false, "", "", "", "", "", out prima, out dopo, ClsStrutture.enumTipoProvenienzaLog.Install, ref cambioPassword),
                    ClsException.GetListaMessaggiErrore(true));
            Assert.Equal(90100, Convert.ToInt32(db.Valore("SELECT Versione FROM Parametri")));
            Assert.Equal(0, Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM XMLGest_MappaturaTagFiltri_Categorie")));
        }

        [Fact]
        public void AggiornaDatabaseSilenzioso_CodiciDiUscita()
        {
            db.ImpostaVersione(90000);
            string output;
            // Exit code 1 means the silent run performed the update.
            Assert.Equal(1, Esegui("/s", out output));
            Assert.Equal(90100, Convert.ToInt32(db.Valore("SELECT Versione FROM Parametri")));

            // already at the program's version: -2, with the message between $$
            Assert.Equal(-2, Esegui("/s", out output));
            Assert.Contains("$$Il database è già aggiornato alla versione 9.1.0", output);
        }

        [Fact]
        public void LeggiLicenzaDaFile_RifiutaUnFileIlCuiCheckNonCorrisponde()
        {
            // A unique temporary name keeps runs from colliding, and the finally block deletes the
            // file even when an assert fails.
            string file = Path.Combine(Path.GetTempPath(), "licenza_" + Guid.NewGuid().ToString("N") + ".dat");
            File.WriteAllLines(file, new[] { "RSC:Cliente di prova", "PIC:00000000000", "COC:Comune", "PRC:XX", "RSR:Rivenditore",
                "PIR:00000000000", "COR:Comune", "PRR:XX", "VEP:9.1.0", "LIM:BF00(1)", "DAS:31/12/2099", "KEYCLI:PROVA", "CHECK:0123456789ABCDEF" });
            try
            {
                using (ClsSecurity sicurezza = new ClsSecurity(null))
                    Assert.False(sicurezza.LeggiLicenzaDaFile(file));
                // The refusal must carry this specific error text, and no row may reach the
                // licence table.
                Assert.Contains(clsErrori.GetErrorDescription(enumErrore.clsSecurity_ErrDatiLicenzaNonCorretti), ClsException.GetListaMessaggiErrore(true));
                Assert.Equal(0, Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM KEY_DatiLicenza")));
            }
            finally
            {
                File.Delete(file);
            }
        }

        // 031 with /p (custom install): unchecking Simulazione leaves the tools that write to the database disabled.
        [Fact]
        public void AggiornaDB_InstallazionePersonalizzata_StrumentiRestanoDisabilitati()
        {
            using (AggiornaDataBaseBF.Frm_AggiornaDB form = new AggiornaDataBaseBF.Frm_AggiornaDB { InstallazionePersonalizzata = true })
            {
                form.Show();
                // Controls are private fields read by reflection; setting Checked after Show lets
                // the form's handlers react as they would to a click.
                Campo<Telerik.WinControls.UI.RadCheckBox>(form, "chkSimulazione").Checked = false;
                Assert.False(Campo<Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem>(form, "rdmnuAggiornaCategorie").Enabled);
                Assert.False(Campo<Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem>(form, "rdmnuConvertiNVarchar").Enabled);
            }
        }

        private static T Campo<T>(object oggetto, string nome)
        {
            // GetField returns null for a missing or renamed field, so a wrong name ends in a
            // NullReferenceException rather than a clear message.
            return (T)oggetto.GetType().GetField(nome, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(oggetto);
        }

        private static int Esegui(string argomenti, out string output)
        {
            // The program runs in the test output folder, so it finds the connection file written
            // by the fixture.
            ProcessStartInfo psi = new ProcessStartInfo("mono", "AggiornaDatabase.exe " + argomenti)
            {
                WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory,
                UseShellExecute = false,
                RedirectStandardOutput = true,
            };
            using (Process p = Process.Start(psi))
            {
                // Standard output is read to the end before waiting, so a full pipe can't block
                // the child while the test waits on it.
                output = p.StandardOutput.ReadToEnd();
                // The child gets up to 300000 ms, five minutes, to finish.
                Assert.True(p.WaitForExit(300000));
                // Only the low byte of the exit status survives, so it is reread as signed: an
                // exit of -2 arrives as 254, and (byte)254 cast to sbyte gives -2.
                return (sbyte)(byte)p.ExitCode;
            }
        }
    }
}
