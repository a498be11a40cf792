using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace BatchPrograms.Tests
{
    // 010 FEGateway.exe, run as from its folder (a domain of its own on the tests' folder and database): its settings
    // window shows the captions of its designer, which it reads back by code from the new database's screen texts.
    public class FEGatewayCaptionsTests : IClassFixture<TestDatabase>
    {
        public FEGatewayCaptionsTests(TestDatabase db) { }

        [Fact]
        public void FEGateway_ShowsItsDesignerCaptions()
        {
            Assert.Equal(new[] { "Parametri FE Gateway", "Verifica configurazione Ambiente", "Conf. Fatture Elettroniche Ricevute",
                "'NumCampo' Anno Protocollo", "Stato del servizio : Non avviato", "Avvia il servizio" }, (string[])FEGatewayTests.Esegui("FEGateway.exe", LeggiDidascalie, null, "didascalie"));
        }

        private static void LeggiDidascalie()
        {
            ModuliEMessaggiTests.PremiOkSuiMessaggi();
            EventHandler leggi = null;
            leggi = (s, e) =>
            {
                Form form = Application.OpenForms.OfType<Lanveren.UI.FormParametri>().FirstOrDefault();
                if (form == null || ModuliEMessaggiTests.DentroIlLoad) return;
                Application.Idle -= leggi;
                AppDomain.CurrentDomain.SetData("didascalie", new[] { "PageViewParametri", "BtnVerificaEnviroment", "radGroupBox1", "radLabel10", "LabelStatoServizio", "BtnAvviaServizio" }
                    .Select(n => ((Control)form.GetType().GetField(n, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(form)).Text).ToArray());
                Application.Exit();
            };
            Application.Idle += leggi;
        }
    }
}
