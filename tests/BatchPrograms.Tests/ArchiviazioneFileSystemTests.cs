using System;
using System.IO;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Xunit;

namespace BatchPrograms.Tests
{
    // 035 ArchiviazioneFileSystem: the folder archiving that the settings file starts, behind the login
    // (a new database holds no licence): the formal checks on a folder and a mapping file the test makes.
    public class ArchiviazioneFileSystemTests : IClassFixture<TestDatabase>
    {
        public ArchiviazioneFileSystemTests(TestDatabase db) { }

        // The user and company of a session, as a successful sign-in leaves them.
        internal static void Utente(string login, string ditta)
        {
            typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, login);
            ClsFramework.gCodiceDitta = ditta;
        }

        [Fact]
        public void ArchiviazioneMassiva_ScriveNelLogIControlliDellaCartella()
        {
            Utente("Admin", "DEFAULT");
            string cartella = Path.Combine(Path.GetTempPath(), "arch035_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(cartella);
            File.WriteAllText(Path.Combine(cartella, "0001_Rossi.zz9"), "contenuto");
            string mappa = Path.Combine(Path.GetTempPath(), "mappa035_" + Guid.NewGuid().ToString("N") + ".xml");
            File.WriteAllText(mappa, "<?xml version=\"1.0\"?><CATEGORIA_ELAB><CODCAT>7</CODCAT><SEPARATORE>_</SEPARATORE><SCHESICNUMCAMPOFIDEA>0</SCHESICNUMCAMPOFIDEA><ITEMS /></CATEGORIA_ELAB>");

            string log;
            Assert.False(ClsArchiviazioneMassiva.ArchiviazioneMassiva(cartella, mappa, 8, false, false, true, out log));

            string testo = File.ReadAllText(Path.Combine(cartella, ClsArchiviazioneMassiva.C_NomeFileLog));
            Assert.Contains("0001_Rossi.zz9#Esito:ERRORE# estensione non ammessa", testo);
            Assert.Contains("il codice categoria del file delle mappature e la categoria impostata non coincidono", testo);
            Assert.True(File.Exists(Path.Combine(cartella, "0001_Rossi.zz9")));
        }

        [Fact]
        public void ArchiviazioneMassiva_SecondaElaborazioneNelLogDellaCartella()
        {
            Utente("Admin", "DEFAULT");
            string cartella = Path.Combine(Path.GetTempPath(), "arch035_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(cartella);
            string mappa = Path.Combine(Path.GetTempPath(), "mappa035_" + Guid.NewGuid().ToString("N") + ".xml");
            File.WriteAllText(mappa, "<?xml version=\"1.0\"?><CATEGORIA_ELAB><CODCAT>7</CODCAT><SEPARATORE>_</SEPARATORE><SCHESICNUMCAMPOFIDEA>0</SCHESICNUMCAMPOFIDEA><ITEMS /></CATEGORIA_ELAB>");

            // The log name is the same for every run when the daily reset is off: a second run finds it there.
            string log;
            File.WriteAllText(Path.Combine(cartella, "0001_Rossi.zz9"), "contenuto");
            ClsArchiviazioneMassiva.ArchiviazioneMassiva(cartella, mappa, 8, false, false, true, out log);
            File.WriteAllText(Path.Combine(cartella, "0002_Bianchi.zz9"), "contenuto");
            ClsArchiviazioneMassiva.ArchiviazioneMassiva(cartella, mappa, 8, false, false, true, out log);

            Assert.Equal(Path.Combine(cartella, ClsArchiviazioneMassiva.C_NomeFileLog), log);
            Assert.Contains("0002_Bianchi.zz9#Esito:ERRORE# estensione non ammessa", File.ReadAllText(log));
        }
    }
}
