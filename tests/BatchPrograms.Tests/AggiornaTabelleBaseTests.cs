using Lanveren.BusinessObject.GestoreFramework;
using Xunit;

namespace BatchPrograms.Tests
{
    // 033 AggiornaTabelleBase: the feeding of the base tables that "<user> <company> [cycle...]" runs after
    // the login and module checks; on a new database no base table is visible to the company.
    public class AggiornaTabelleBaseTests : IClassFixture<TestDatabase>
    {
        public AggiornaTabelleBaseTests(TestDatabase db) { }

        [Fact]
        public void AlimentaMassiva_SenzaTabelleDiBaseVisibili()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            string errore;
            Assert.False(ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(null, out errore));
            Assert.Equal("Tabelle di base non trovate", errore);
        }
    }
}
