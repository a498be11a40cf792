using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Xunit;

namespace BatchPrograms.Tests
{
    // 034 ArchiviazioneBarcode: the batch run that a parameters file starts (as a scheduler starts it), which
    // passes the file's checks and the login and stops at the barcode module's licence check (logged in
    // Log/ErroriStartBatch_<date>.txt beside the program). Behind that check 047's ArchConBarcode stops at once
    // at the barcode reader's registration, which the stand-in refuses.
    public class ArchiviazioneBarcodeTests : IClassFixture<TestDatabase>
    {
        public ArchiviazioneBarcodeTests(TestDatabase db) { }

        [Fact]
        public void BatchDaFileParametri_FermaAlModuloBarcodeSenzaLicenza()
        {
            string cartella = AppDomain.CurrentDomain.BaseDirectory;
            string lavoro = Path.Combine(Path.GetTempPath(), "barcode034_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(lavoro, "input"));
            string parametri = Path.Combine(lavoro, "parametri.xml");
            File.WriteAllText(parametri, "<?xml version=\"1.0\"?><parametri_barcode><utente>Admin</utente><cod_ditta>DEFAULT</cod_ditta>" +
                "<cartella_input>" + Path.Combine(lavoro, "input") + "</cartella_input><barcode_generici>S</barcode_generici><barcode_personalizzati>N</barcode_personalizzati>" +
                "<spezza_file>S</spezza_file><cartella_di_lavoro>" + lavoro + "</cartella_di_lavoro><archivia_file>N</archivia_file>" +
                "<opzione_arch_se_file_presente>NON_ARCHIVIARE</opzione_arch_se_file_presente><salta_pagina_bianca>N</salta_pagina_bianca>" +
                "<invio_email_probl_arch>N</invio_email_probl_arch><associazione_multicategoria>N</associazione_multicategoria></parametri_barcode>");
            Directory.CreateDirectory(Path.Combine(cartella, "Log"));    // the program's log folder, as installed
            DateTime inizio = DateTime.Now.AddSeconds(-1);

            ProcessStartInfo psi = new ProcessStartInfo("mono", "ArchiviazioneBarcode.exe \"" + parametri + "\"")
            {
                WorkingDirectory = cartella, UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true
            };
            using (Process p = Process.Start(psi))
            {
                string output = p.StandardOutput.ReadToEnd() + p.StandardError.ReadToEnd();
                Assert.True(p.WaitForExit(120000), output);
            }

            FileInfo log = new DirectoryInfo(Path.Combine(cartella, "Log")).GetFiles("ErroriStartBatch_*.txt").Where(f => f.LastWriteTime >= inizio).Single();
            Assert.Contains("L'utente Admin non è abilitato all'acquisizione documenti tramite barcode", File.ReadAllText(log.FullName));
            Directory.Delete(lavoro, true);
        }
    }
}
