using System;
using System.IO;
using System.Reflection;
using System.ServiceProcess;
using System.Windows.Forms;
using System.Xml;
using Telerik.WinControls.UI;
using Xunit;

namespace BatchPrograms.Tests
{
    // 041 VELTADEX_FEGateway_Cmd (the FE gateway service, run in console mode) and 010 FEGateway.exe (its settings
    // window). Both keep their settings and folders beside the program that runs them, which they find as the
    // process's entry assembly: each program is run here in a domain of its own (the tests' folder, with the
    // tests' database), as from its folder.
    public class FEGatewayTests : IClassFixture<TestDatabase>
    {
        private readonly TestDatabase db;
        public FEGatewayTests(TestDatabase db) { this.db = db; }

        // The SHA-512 hash of the password "segreta", as the settings window stores it.
        private static readonly string Hash = BitConverter.ToString(new System.Security.Cryptography.SHA512Managed().ComputeHash(new System.Text.UnicodeEncoding().GetBytes("segreta"))).Replace("-", "").ToLower();

        private static string Cartella { get { return AppDomain.CurrentDomain.BaseDirectory; } }

        private static string Impostazione(string chiave)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(Path.Combine(Cartella, "FEGateway.xml"));
            return doc.GetElementsByTagName(chiave).Item(0).InnerText;
        }

        // Runs the program in a domain of its own and gives back what it or the callbacks left in the domain's data
        // under the name dato.
        internal static object Esegui(string exe, CrossAppDomainDelegate prima, CrossAppDomainDelegate dopo, string dato = "uscita")
        {
            AppDomain dominio = AppDomain.CreateDomain(exe, null, new AppDomainSetup { ApplicationBase = Cartella });
            try
            {
                if (prima != null) dominio.DoCallBack(prima);
                dominio.ExecuteAssembly(Path.Combine(Cartella, exe), new string[] { });
                if (dopo != null) dominio.DoCallBack(dopo);
                return dominio.GetData(dato);
            }
            finally
            {
                AppDomain.Unload(dominio);
            }
        }

        // 010: the settings entered in the window are saved by its Save button, the password as its SHA-512 hash.
        [Fact]
        public void FEGateway_SalvaLeImpostazioni()
        {
            Esegui("FEGateway.exe", AllAvvioSalva, null);
            Assert.Equal("Admin", Impostazione("username"));
            Assert.Equal("DEFAULT", Impostazione("ditta"));
            Assert.Equal("15", Impostazione("intervallo_min_fatture"));
            Assert.Equal(128, Impostazione("password").Length);
            Assert.DoesNotContain("segreta", File.ReadAllText(Path.Combine(Cartella, "FEGateway.xml")));
        }

        private static void AllAvvioSalva()
        {
            ModuliEMessaggiTests.PremiOkSuiMessaggi();
            EventHandler salva = null;
            salva = (s, e) =>
            {
                Lanveren.UI.FormParametri form = System.Linq.Enumerable.FirstOrDefault(System.Linq.Enumerable.OfType<Lanveren.UI.FormParametri>(Application.OpenForms));
                if (form == null || ModuliEMessaggiTests.DentroIlLoad) return;
                Application.Idle -= salva;
                Campo<RadTextBox>(form, "TxtUsername").Text = "Admin";
                Campo<RadTextBox>(form, "TxtPassword").Text = "segreta";
                Campo<RadTextBox>(form, "TxtDittaBusinessFile").Text = "DEFAULT";
                Campo<RadSpinEditor>(form, "TxtIntervalloMinFattureEme").Value = 15;
                form.GetType().GetMethod("BtnSalva_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, EventArgs.Empty });
                Application.Exit();
            };
            Application.Idle += salva;
        }

        // 041: started from a console (its Main: start, a key, stop) the service makes its folders; then a tick of the
        // issued-invoices timer (interval from FEGateway.xml) runs the job: past the SDK login it stops at the licence check.
        [Fact]
        public void VELTADEX_FEGateway_AvvioEGiroDelleFattureEmesse()
        {
            // The gateway's user Admin with that password, stored as the SDK's login compares it.
            string cifrata = "", errore = "";
            Assert.True(Lanveren.BusinessObject.GestoreFramework.ClsEncryptionSecurity.EncryptDataWcf(Hash, ref cifrata, ref errore), errore);
            db.Valore("UPDATE Utenti SET Password = @p, ObbligoCambioPwd = 'N' WHERE Login = 'Admin'", new System.Data.SqlClient.SqlParameter("@p", cifrata));
            string uscita = (string)Esegui("VELTADEX_FEGateway_Cmd.exe", null, GiroFattureEmesse);
            Assert.Contains("SVC -> Esecuzione SDK_ElaboraFattureEmesse() errore: ", uscita);
            Assert.Contains("Errore lettura dati licenza", uscita);
            Assert.True(Directory.Exists(Path.Combine(Cartella, "VELTADEX_FE_Gateway", "FE Emesse Elaborate")));
        }

        private static void GiroFattureEmesse()
        {
            using (Lanveren.BusinessObject.FEGateway gateway = new Lanveren.BusinessObject.FEGateway())
            {
                gateway.SDK_SetSetting("username", "Admin");
                gateway.SDK_SetSetting("password", Hash);
                gateway.SDK_SetSetting("ditta", "DEFAULT");
                gateway.SDK_SetSetting("intervallo_min_fatture", "60");
                gateway.SDK_SetSetting("intervallo_min_fatture_ricevute", "0");
            }
            VELTADEX.Svc.VELTADEX_FEGateway servizio = new VELTADEX.Svc.VELTADEX_FEGateway();
            StringWriter uscita = new StringWriter();
            typeof(ServiceBase).GetMethod("OnStart", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(servizio, new object[] { new string[] { } });
            try
            {
                Assert.Null(typeof(VELTADEX.Svc.VELTADEX_FEGateway).GetField("_timeExecuteProc_2", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(servizio));
                Console.SetOut(uscita);
                typeof(VELTADEX.Svc.VELTADEX_FEGateway).GetMethod("RunProc_1", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(servizio, new object[] { null });
            }
            finally
            {
                typeof(ServiceBase).GetMethod("OnStop", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(servizio, null);
            }
            AppDomain.CurrentDomain.SetData("uscita", uscita.ToString());
        }

        private static T Campo<T>(object oggetto, string nome)
        {
            return (T)oggetto.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(oggetto);
        }
    }
}
