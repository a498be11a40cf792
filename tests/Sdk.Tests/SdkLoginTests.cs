using System;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using Xunit;

namespace Sdk.Tests
{
    public class SdkLoginTests
    {
        // A database of the test's own, made by the creation job and saved as the programs' connection.
        private static readonly string Nome = "SdkTests_" + Guid.NewGuid().ToString("N").Substring(0, 12);

        [Fact]
        public void LoginBusinessFile_SenzaLicenza_RifiutaERaccoglieLErrore()
        {
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            ClsException.AzzeraListaMessaggiErrore();
            using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                Assert.True(gestione.CreaNuovoDatabase("127.0.0.1,14330", Nome, "sa", "BusinessFile!2026", "SQLSERVER", false, true), ClsException.GetListaMessaggiErrore(true));

            // The SDK validates the login with its messages collected (not shown), then puts the caller's mode back.
            ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.FILE;
            ClsException.AzzeraListaMessaggiErrore();
            bool noPermessi = false;
            string descrDitta = "";
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();

            // No licence is stored in the new database: the login stays refused.
            Assert.False(sdk.LoginBusinessFile("DEFAULT", "Admin", "", false, ref noPermessi, ref descrDitta, true));
            Assert.Equal(ClsStrutture.enumMessaggeType.FILE, ClsIntegrazioneSdk.TipoMessaggio);
            Assert.Contains(clsErrori.GetErrorDescription(enumErrore.clsSecurity_ErrDatiLicenzaMancantiDataBase), ClsException.GetListaMessaggiErrore(true));
        }
    }
}
