using System;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

namespace BatchPrograms.Tests
{
    // 001 AggiornaAttributiFileSystem: the parameters file and its profile (PARAMETRI, PARAMETRI_PROFILO) read
    // and checked in a session of the file's company (behind the login); the category's attributes are
    // checked against the profile and the result written to the run's log.
    public class AggiornaAttributiFileSystemTests : IClassFixture<TestDatabase>
    {
        private readonly TestDatabase db;
        public AggiornaAttributiFileSystemTests(TestDatabase db) { this.db = db; }

        [Fact]
        public void ElaboraParametri_LeggeIFileEScriveIlLog()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            // a category 42 without fields
            db.Valore("IF NOT EXISTS (SELECT 1 FROM TestataProspettiva WHERE Codice = @c) INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (@c, 'Fatture')", new System.Data.SqlClient.SqlParameter("@c", 42));
            string cartella = Path.Combine(Path.GetTempPath(), "attr001_" + Guid.NewGuid().ToString("N"));
            string input = Path.Combine(cartella, "input"), log = Path.Combine(cartella, "log");
            Directory.CreateDirectory(input);
            Directory.CreateDirectory(log);
            File.WriteAllText(Path.Combine(input, "righe.csv"), "CODICE;NOME\r\n0001;Rossi\r\n");
            File.WriteAllText(Path.Combine(cartella, "vuoto.pdf"), "%PDF-1.4");
            File.WriteAllText(Path.Combine(cartella, "profilo.xml"),
                "<PARAMETRI_PROFILO><CODCATEGORIA>42</CODCATEGORIA><SEPARATORE>;</SEPARATORE><RIGAINIZIO>1</RIGAINIZIO>" +
                "<LISTA_ATTRIBUTI><ITEM><ATTRIBUTO>1</ATTRIBUTO><COLONNA>A</COLONNA><PK>S</PK></ITEM></LISTA_ATTRIBUTI></PARAMETRI_PROFILO>");
            string parametri = Path.Combine(cartella, "parametri.xml");
            File.WriteAllText(parametri, "<PARAMETRI><CODICEDITTA>DEFAULT</CODICEDITTA><UTENTE>Admin</UTENTE>" +
                "<CARTELLAINPUT>" + input + "</CARTELLAINPUT><CARTELLALOG>" + log + "</CARTELLALOG>" +
                "<FILEPROFILO>" + Path.Combine(cartella, "profilo.xml") + "</FILEPROFILO><FILEFITTIZIO>" + Path.Combine(cartella, "vuoto.pdf") + "</FILEFITTIZIO>" +
                "<RECORDMANCANTI>S</RECORDMANCANTI><RECORDMULTIPLI>S</RECORDMULTIPLI></PARAMETRI>");

            ClsAggiornaAttributiFileSystem job = new ClsAggiornaAttributiFileSystem();
            Assert.False(job.ElaboraParametriInputAggiornaAttributiFS(new[] { parametri }, ClsStrutture.enumTipoProvenienzaLog.FromCommandLine));

            // the files were read and checked; the category 42 of the profile has no field 1
            Assert.StartsWith(log, job.FileLogGenerato);
            Assert.Contains("codice attributo '1' non valido", File.ReadAllText(job.FileLogGenerato));
            Directory.Delete(cartella, true);
        }
    }
}
