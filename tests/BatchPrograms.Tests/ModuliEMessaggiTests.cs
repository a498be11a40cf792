using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Xunit;

namespace BatchPrograms.Tests
{
    // The batch programs' module names are the licence's modules; 001's batch logs in; 033's batch and 010's
    // settings window write or show their messages. All stop at the licence check of a new database.
    public class ModuliEMessaggiTests : IClassFixture<TestDatabase>
    {
        public ModuliEMessaggiTests(TestDatabase db) { }

        // 034's barcode module is Modulo Base (BF01): its check reaches the licence read.
        [Fact]
        public void ModuloDelProgramma_ELoModuloDellaLicenza()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            ClsException.SetMessaggiArray(true);
            try
            {
                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    Assert.Equal("BF01", sec.GetNomeModuloFromId(ClsStrutture.enumModuli.ArchBarcode));
                    Assert.False(sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ArchBarcode, false));
                }
                Assert.DoesNotContain(ClsException.GetListaMessaggiErrore(), m => m.Descrizione == "Id Modulo non valido.");
                Assert.Contains(ClsException.GetListaMessaggiErrore(), m => m.Descrizione.StartsWith("Errore lettura dati licenza"));
            }
            finally
            {
                ClsException.GetListaMessaggiErrore(true);
            }
        }

        // 001's command-line batch (ProgramSetup, no session) connects and logs in as the file's user: the licence refuses.
        [Fact]
        public void AggiornaAttributi_BatchArrivaAlLogin()
        {
            ArchiviazioneFileSystemTests.Utente("", "");
            string cartella = Path.Combine(Path.GetTempPath(), "attr001b_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(cartella, "input"));
            File.WriteAllText(Path.Combine(cartella, "vuoto.pdf"), "%PDF-1.4");
            File.WriteAllText(Path.Combine(cartella, "profilo.xml"), "<PARAMETRI_PROFILO><CODCATEGORIA>42</CODCATEGORIA><SEPARATORE>;</SEPARATORE><RIGAINIZIO>1</RIGAINIZIO>" +
                "<LISTA_ATTRIBUTI><ITEM><ATTRIBUTO>1</ATTRIBUTO><COLONNA>A</COLONNA><PK>S</PK></ITEM></LISTA_ATTRIBUTI></PARAMETRI_PROFILO>");
            string parametri = Path.Combine(cartella, "parametri.xml");
            File.WriteAllText(parametri, "<PARAMETRI><CODICEDITTA>DEFAULT</CODICEDITTA><UTENTE>Admin</UTENTE><CARTELLAINPUT>" + Path.Combine(cartella, "input") +
                "</CARTELLAINPUT><CARTELLALOG>" + cartella + "</CARTELLALOG><FILEPROFILO>" + Path.Combine(cartella, "profilo.xml") + "</FILEPROFILO><FILEFITTIZIO>" +
                Path.Combine(cartella, "vuoto.pdf") + "</FILEFITTIZIO><RECORDMANCANTI>S</RECORDMANCANTI><RECORDMULTIPLI>S</RECORDMULTIPLI></PARAMETRI>");
            ClsException.SetMessaggiArray(true);
            try
            {
                ClsAggiornaAttributiFileSystem job = new ClsAggiornaAttributiFileSystem();
                Assert.False(job.ElaboraParametriInputAggiornaAttributiFS(new[] { parametri }, ClsStrutture.enumTipoProvenienzaLog.ProgramSetup));
                string log = File.ReadAllText(job.FileLogGenerato);
                Assert.Contains("Utente non abilitato.", log);
                Assert.DoesNotContain("ditta corrente", log);
                Assert.Contains(ClsException.GetListaMessaggiErrore(), m => m.Descrizione == "Dati di licenza mancanti nel database");
            }
            finally
            {
                ClsException.GetListaMessaggiErrore(true);
                Directory.Delete(cartella, true);
            }
        }

        // 033 "AggiornaTabelleBase.exe Admin DEFAULT": past the login, the module check's licence refusal is written to the program's log.
        [Fact]
        public void AggiornaTabelleBase_BatchScriveIlRifiutoNelLog()
        {
            string cartella = AppDomain.CurrentDomain.BaseDirectory;
            Directory.CreateDirectory(Path.Combine(cartella, "Log"));
            ProcessStartInfo psi = new ProcessStartInfo("mono", "AggiornaTabelleBase.exe Admin DEFAULT")
            {
                WorkingDirectory = cartella, UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true
            };
            using (Process p = Process.Start(psi))
            {
                string output = p.StandardOutput.ReadToEnd() + p.StandardError.ReadToEnd();
                Assert.True(p.WaitForExit(120000), output);
            }
            string testo = File.ReadAllText(Path.Combine(cartella, "Log", ClsAlimentaTabelleBaseMassiva.C_NomeFileLog));
            Assert.Contains("Dati di licenza mancanti nel database", testo);
            Assert.EndsWith(clsErrori.GetErrorDescription(enumErrore.E_1211), testo);
        }

        // 010 FEGateway.exe: "Verifica credenziali" with empty fields shows its message (run in a domain of its own).
        [Fact]
        public void FEGateway_VerificaCredenzialiSenzaCampiMostraIlMessaggio()
        {
            Assert.Equal("Tutti i campi sono obbligatori", FEGatewayTests.Esegui("FEGateway.exe", AllAvvioVerifica, null, "messaggio"));
        }

        private static void AllAvvioVerifica()
        {
            PremiOkSuiMessaggi();
            EventHandler verifica = null;
            verifica = (s, e) =>
            {
                Lanveren.UI.FormParametri form = Application.OpenForms.OfType<Lanveren.UI.FormParametri>().FirstOrDefault();
                if (form == null || DentroIlLoad) return;
                Application.Idle -= verifica;
                foreach (string campo in new[] { "TxtUsername", "TxtPassword", "TxtDittaBusinessFile" })
                    ((RadTextBox)typeof(Lanveren.UI.FormParametri).GetField(campo, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form)).Text = "";
                typeof(Lanveren.UI.FormParametri).GetMethod("BtnVerificaCredenziali_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, EventArgs.Empty });
                Application.Exit();
            };
            Application.Idle += verifica;
        }

        // Idle inside a message window that the window's Load opened (the service's state): the Load goes on after its OK.
        internal static bool DentroIlLoad { get { return new StackTrace().GetFrames().Any(f => f.GetMethod().Name == "OnLoad"); } }

        // Presses OK on each message window the program shows; its text is kept in the domain's "messaggio".
        internal static void PremiOkSuiMessaggi()
        {
            Application.Idle += (s, e) =>
            {
                frm_Messaggio_Custom dlg = Application.OpenForms.OfType<frm_Messaggio_Custom>().FirstOrDefault(f => f.Visible);
                if (dlg == null) return;
                AppDomain.CurrentDomain.SetData("messaggio", ((TextBox)typeof(frm_Messaggio_Custom).GetField("txtMessaggio", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(dlg)).Text);
                ((Button)dlg.AcceptButton).PerformClick();
            };
        }
    }
}
