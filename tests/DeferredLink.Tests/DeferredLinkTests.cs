/*
 * Tests of the deferred-link log, copying field mappings between ERP companies, both engine
 * directions and the console scheduler, against a database that SuiteDb creates once per test
 * class. The log test writes a run through begin, append and commit, then reads it back through
 * the list queries by company and outcome. The engine tests read back the newest run's outcome
 * codes in row order through EsitiUltimaElaborazione. That helper takes the highest Id_Elab as the
 * run just written, which holds only while no other test writes to DIFF_log at the same time, so
 * parallel runs are turned off.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using VelnoZo;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DeferredLink.Tests
{
    // A suite database of the tests' own on the SQL Server stand-in, made by the creation job and saved
    // as the programs' connection (AccessoDb.ini beside the tests, where LinkDifferitoConsole.exe is too).
    public class SuiteDb
    {
        public const string Server = "127.0.0.1,14330";
        /// <summary>
        /// The first 12 hex digits of a GUID give each suite run its own database name.
        /// </summary>
        public readonly string Nome = "DeferredLinkT_" + Guid.NewGuid().ToString("N").Substring(0, 12);
        public readonly bool Creato;
        public readonly string Messaggi;

        /// <summary>
        /// Built once for the class; creation failure is not thrown but kept in Creato and
        /// Messaggi, and each test checks it in its constructor.
        /// </summary>
        public SuiteDb()
        {
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            ClsException.AzzeraListaMessaggiErrore();
            using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                Creato = gestione.CreaNuovoDatabase(Server, Nome, "sa", "BusinessFile!2026", "SQLSERVER", false, true);
            Messaggi = ClsException.GetListaMessaggiErrore(true);
        }

        public object Valore(string sql, params SqlParameter[] parametri)
        {
            // Opens a new connection per call and returns the first column of the first row, or
            // null when there is none.
            using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + Nome + ";User ID=sa;Password=BusinessFile!2026"))
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parametri);
                cn.Open();
                return cmd.ExecuteScalar();
            }
        }
    }

    public class DeferredLinkTests : IClassFixture<SuiteDb>
    {
        private readonly SuiteDb db;

        public DeferredLinkTests(SuiteDb db)
        {
            this.db = db;
            // If creation failed, every test stops here with the creation messages instead of
            // failing later on a missing table.
            Assert.True(db.Creato, db.Messaggi);
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
        }

        [Fact]
        public void RunLog_RigheDelLogEFiltriPerEsito()
        {
            // One run: begin, one warning, one error with category 7, then commit.
            clsGestione_Diff_Log log = new clsGestione_Diff_Log();
            log.begin("LOGDITTA", "Admin", 0, "M");
            log.appendW(clsGestione_Diff_Log.W20, "LOGDITTA", "Admin", 0, "M");
            log.appendE(clsGestione_Diff_Log.E2, "LOGDITTA", "Admin", 7, "M", "x");
            Assert.True(log.commit("LOGDITTA", "Admin", 0, "M"));

            // the log browser's lists: the run in the run list, all rows, and by outcome (I%, W%, E%)
            Assert.Contains(clsDiff_log.GetByDataElabDistinct("LOGDITTA"), r => r.Id_Elab == log.Id_Elab);
            // The expected 4 rows are the two information rows from begin and commit, plus the
            // warning and the error; the I% filter accordingly finds 2.
            Assert.Equal(4, clsDiff_log.GetByPk("LOGDITTA", log.Id_Elab).Count);
            Assert.Equal(2, clsDiff_log.GetByPkEsito("LOGDITTA", log.Id_Elab, "I%").Count);
            Assert.Single(clsDiff_log.GetByPkEsito("LOGDITTA", log.Id_Elab, "W%"));
            clsDiff_log errore = Assert.Single(clsDiff_log.GetByPkEsito("LOGDITTA", log.Id_Elab, "E%"));
            Assert.Equal(7, errore.CodCategoria);
            // The rows are scoped by company: the same run id under another company returns
            // nothing.
            Assert.Empty(clsDiff_log.GetByPk("ALTRADITTA", log.Id_Elab));
            // The warning code written above must also be among the keys of the alert table.
            Assert.Contains(clsGestione_Diff_Log.W20, new clsGestione_Diff_Log().get_Alert().Keys);
        }

        // Impostazioni > Link differito, Duplica between ERP companies (011 frm_DiffAssociaCategorieLink): the field
        // mappings come over with their object type.
        [Fact]
        public void DuplicaAssociazioneTraAziende_LeMappatureTengonoLaTipologia()
        {
            // One mapping for the source company with object type FA; the copy must carry FA to
            // the target company, not only the field names.
            db.Valore("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) VALUES ('DUPORIG', 'FATT', 'FA', 1, 'tm_numdoc', 5, '*', '*')");
            Assert.True(ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioneTraAziende("DUPORIG", "DUPDEST"));
            Assert.Equal("FA", db.Valore("SELECT TipologiaOggetto FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = 'DUPDEST'"));
        }

        // The rows of the newest run, in order: its outcome codes.
        private string EsitiUltimaElaborazione()
        {
            // The newest run is taken as the one the test just wrote.
            int id = Convert.ToInt32(db.Valore("SELECT MAX(Id_Elab) FROM DIFF_log"));
            System.Collections.Generic.List<string> esiti = new System.Collections.Generic.List<string>();
            using (SqlConnection cn = new SqlConnection("Data Source=" + SuiteDb.Server + ";Initial Catalog=" + db.Nome + ";User ID=sa;Password=BusinessFile!2026"))
            using (SqlCommand cmd = new SqlCommand("SELECT Esito FROM DIFF_log WHERE Id_Elab = @id ORDER BY NRiga", cn))
            {
                cmd.Parameters.AddWithValue("@id", id);
                cn.Open();
                using (SqlDataReader r = cmd.ExecuteReader())
                    while (r.Read()) esiti.Add(r.GetString(0));
            }
            // Codes joined in row order, e.g. "I1,E10,I33": start, error 10 for the company, end.
            return string.Join(",", esiti);
        }

        [Fact]
        public void CD_Engine_DittaSenzaDittaGestionale_RegistraE10()
        {
            // The company is passed with an empty second value; the engine still returns true, and
            // the run logs E10 between its start and end rows.
            clsLD_Engine engine = new clsLD_Engine { tipoElaborazione = "A" };
            ClsBusOggetti oggetto = new ClsBusOggetti { Codice = "ANAGRAFE_CLIENTI" };
            Assert.True(engine.CD_Engine(new System.Collections.Generic.List<ClsDitte> { new ClsDitte("NOLINK", "") }, oggetto,
                new System.Collections.Generic.List<object>(), "1", "9", true));
            Assert.Equal("I1,E10,I33", EsitiUltimaElaborazione());
        }

        [Fact]
        public void CD_EngineBFToBus_DittaSenzaDittaGestionale_RegistraE10()
        {
            clsLD_Engine engine = new clsLD_Engine { tipoElaborazione = "A" };
            ClsBusOggetti oggetto = new ClsBusOggetti { Codice = "ANAGRAFE_CLIENTI" };
            // The same case in the other direction, with the extra numeric argument this method
            // takes.
            Assert.True(engine.CD_EngineBFToBus(new System.Collections.Generic.List<ClsDitte> { new ClsDitte("NOLINK", "") }, oggetto,
                new System.Collections.Generic.List<object>(), "1", "9", true, 30));
            Assert.Equal("I1,E10,I33", EsitiUltimaElaborazione());
        }

        [Fact]
        public void Console_CodiceSchedulazioneInesistente_NessunaElaborazione()
        {
            // The log count taken before the run; a schedule code that doesn't exist must leave it
            // unchanged and still exit with 0.
            int prima = Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM DIFF_log"));
            ProcessStartInfo psi = new ProcessStartInfo("mono", "LinkDifferitoConsole.exe 987654")
            {
                WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory,
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            using (Process p = Process.Start(psi))
            {
                // Both streams are kept so that a non-zero exit shows the program's output in the
                // assert.
                string output = p.StandardOutput.ReadToEnd() + p.StandardError.ReadToEnd();
                // The child process gets up to 120000 ms, two minutes, to finish.
                Assert.True(p.WaitForExit(120000));
                Assert.True(p.ExitCode == 0, output);
            }
            Assert.Equal(prima, Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM DIFF_log")));
        }
    }
}
