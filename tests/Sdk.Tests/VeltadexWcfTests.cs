using System;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using VELTADEX;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Sdk.Tests
{
    // 049 VELTADEX: the WCF service class BFileWcf called as its host calls it, on a database of the test's own
    // (the programs' connection): the handshake that checks the service reaches the archive, and the login that
    // every other operation starts with, refused by the SDK's licence check.
    public class VeltadexWcfTests : IClassFixture<VeltadexWcfTests.Database>
    {
        public class Database
        {
            private readonly string Nome = "VeltadexTests_" + Guid.NewGuid().ToString("N").Substring(0, 12);

            public Database()
            {
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
                ClsException.AzzeraListaMessaggiErrore();
                using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                    Assert.True(gestione.CreaNuovoDatabase("127.0.0.1,14330", Nome, "sa", "BusinessFile!2026", "SQLSERVER", false, true), ClsException.GetListaMessaggiErrore(true));
            }
        }

        public VeltadexWcfTests(Database db) { }

        [Fact]
        public void Handshake_TrovaLeDitteDellArchivio()
        {
            string risposta = new BFileWcf().SDK_Handshake();
            Assert.Contains("\"status\": \"success\"", risposta);
            Assert.Contains("\"checksum\": true", risposta);
        }

        [Fact]
        public void StatusQuota_SenzaLicenzaIlLoginRifiuta()
        {
            string risposta = new BFileWcf().SDK_StatusQuota("Admin", "x", "DEFAULT", "it-IT", 1024);
            Assert.Contains("\"status\": \"failed\"", risposta);
            Assert.Contains("Licenza", risposta);
        }
    }
}
