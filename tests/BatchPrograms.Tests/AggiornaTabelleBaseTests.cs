using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

namespace BatchPrograms.Tests
{
    // 033 AggiornaTabelleBase: select/deselect all in the settings window; the feeding of the base tables that "<user> <company> [cycle...]" runs after
    // the login and module checks; on a new database no base table is visible to the company.
    public class AggiornaTabelleBaseTests : IClassFixture<TestDatabase>
    {
        public AggiornaTabelleBaseTests(TestDatabase db) { }

        [Fact]
        public void AlimentaMassiva_SenzaTabelleDiBaseVisibili()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            string errore;
            // The batch run shows no message box (a test before may have turned showing on).
            ClsException.VisualizzaMessaggio = false;
            try
            {
                Assert.False(ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(null, out errore));
            }
            finally
            {
                ClsException.VisualizzaMessaggio = true;
            }
            Assert.Equal("Tabelle di base non trovate", errore);
        }

        [Fact]
        public void Impostazioni_SelezionaEDeselezionaTutte()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            using (AggiornaTabelleBase.frmImpostazioni form = new AggiornaTabelleBase.frmImpostazioni())
            {
                TestaTabellaBase_Collection tabelle = new TestaTabellaBase_Collection { new TestaTabellaBase(), new TestaTabellaBase() };
                typeof(AggiornaTabelleBase.frmImpostazioni).GetField("tb_coll", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(form, tabelle);
                MethodInfo seleziona = typeof(AggiornaTabelleBase.frmImpostazioni).GetMethod("btnSeleziona_Click", BindingFlags.Instance | BindingFlags.NonPublic);
                MethodInfo deseleziona = typeof(AggiornaTabelleBase.frmImpostazioni).GetMethod("btnDeseleziona_Click", BindingFlags.Instance | BindingFlags.NonPublic);

                seleziona.Invoke(form, new object[] { null, System.EventArgs.Empty });
                Assert.All(tabelle, t => Assert.True(t.Selected));
                deseleziona.Invoke(form, new object[] { null, System.EventArgs.Empty });
                Assert.All(tabelle, t => Assert.False(t.Selected));
            }
        }
    }
}
