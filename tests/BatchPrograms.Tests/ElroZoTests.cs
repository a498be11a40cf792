/*
 * Checks two steps of the mail filing program. First, a mail description serialized with
 * XmlSerializer from one OutlookIntegrazione type is read back with ClsUtilityXml into ElroZo's
 * own type, and its fields are checked. Then a hidden settings window built from such a
 * description files an incoming mail. Finding no principal category, it records an error and
 * leaves the .eml file where it is.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

namespace BatchPrograms.Tests
{
    // 063 elrozo.exe reads the mail file that the Outlook add-in (043) writes: written here as the add-in
    // writes it (XmlSerializer of its OutlookIntegrazione) and read as 063's Main reads it (ClsUtilityXml into
    // 063's UtilityOutlook); then the silent archiving that Main starts behind the login and module checks.
    public class ElroZoTests : IClassFixture<TestDatabase>
    {
        public ElroZoTests(TestDatabase db) { }

        [Fact]
        public void FileDellaMail_ScrittoDaOutlookLettoDaElrozo()
        {
            // This is the writer's type, and impostazioni is left unset here.
            UtilityOutlook.OutlookIntegrazione mail = new UtilityOutlook.OutlookIntegrazione
            {
                MsgID = "MSG063", DataCreazione = "14/12/2026 18:00:00", PathFile = "/tmp/MSG063/mail.eml", PathCartellaTmp = "/tmp/MSG063",
                Sender = "mittente@example.it", Receives = new[] { "a@example.it", "b@example.it" }, Oggetto = "Ordine 12", MailBody = "Testo"
            };
            string file = Path.Combine(Path.GetTempPath(), "elrozo_" + Guid.NewGuid().ToString("N") + ".xml");
            // The file name is made unique with a GUID, and the XmlTextWriter is disposed before
            // the StreamWriter under it.
            using (StreamWriter writer = new StreamWriter(file, false, Encoding.UTF8))
            using (XmlTextWriter x = new XmlTextWriter(writer))
                new XmlSerializer(typeof(UtilityOutlook.OutlookIntegrazione)).Serialize(x, mail);

            // The file is read into a different type, ElroZo's OutlookIntegrazione, so this holds
            // only while the two types use the same XML element names.
            ElroZo.UtilityOutlook.OutlookIntegrazione letto = (ElroZo.UtilityOutlook.OutlookIntegrazione)ClsUtilityXml.DeSerializeFromFile(file, typeof(ElroZo.UtilityOutlook.OutlookIntegrazione));
            File.Delete(file);

            Assert.Equal("MSG063", letto.MsgID);
            Assert.Equal("/tmp/MSG063/mail.eml", letto.PathFile);
            Assert.Equal("mittente@example.it", letto.Sender);
            Assert.Equal(new[] { "a@example.it", "b@example.it" }, letto.Receives);
            Assert.Equal("Ordine 12", letto.Oggetto);
            // impostazioni was never set on the written object, so it reads back as null.
            Assert.Null(letto.impostazioni);
        }

        [Fact]
        public void ArchiviazioneSilenziosaPerCategoria_SenzaCategoriaDellaPostaInIngresso()
        {
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            string cartella = Path.Combine(Path.GetTempPath(), "elrozo_" + Guid.NewGuid().ToString("N"));
            string eml = Path.Combine(cartella, "MSG063", "mail.eml");
            Directory.CreateDirectory(Path.GetDirectoryName(eml));
            // A minimal message with one Subject header, a blank line, then the body.
            File.WriteAllText(eml, "Subject: Ordine 12\r\n\r\nTesto");
            // Receives has an empty entry between the two addresses, and MailSenderReceived "R"
            // leads the form to a Tipo of INGRESSO, as asserted below.
            ElroZo.UtilityOutlook.OutlookIntegrazione mail = new ElroZo.UtilityOutlook.OutlookIntegrazione
            {
                MsgID = "MSG063", PathCartellaTmp = cartella, PathFile = eml, Sender = "mittente@example.it", Receives = new[] { "a@example.it", "", "b@example.it" },
                MailSenderReceived = "R", Oggetto = "Ordine 12",
                impostazioni = new ElroZo.UtilityOutlook.OutlookIntegrazioneImpostazioni { VisualizzaScelte = "N", SalvataggioAutomatico = "S", ArchiviazioneByCategoria = "S" }
            };
            // Hides message windows and empties the error list, so the Contains check below sees
            // only this run's errors. The finally block turns display back on.
            ClsException.VisualizzaMessaggio = false;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                string errore = "";
                // As Main does for VisualizzaScelte = N: the window stays hidden and its Load files the mail at once.
                using (ElroZo.Frm_ImpostazioniArchiviazioni form = new ElroZo.Frm_ImpostazioniArchiviazioni(mail, ref errore) { Opacity = 0, ShowInTaskbar = false, ElaborazioneNonVisibile = true })
                {
                    // Show raises the form's Load, which files the mail.
                    form.Show();
                    Assert.Equal("", errore);
                    Assert.Equal("INGRESSO", form.objOutlook.Tipo);
                    // The empty recipient is dropped and each kept address is followed by a
                    // semicolon.
                    Assert.Equal("a@example.it;b@example.it;", form.objOutlook.Destinatario);
                }
                Assert.Contains(ClsException.GetListaMessaggiErrore(), e => e.Descrizione.Contains("nessuna Categoria principale per il parametro della Posta in ingresso"));
                // The filing failed, so the source mail file is still in place.
                Assert.True(File.Exists(eml));
            }
            finally
            {
                ClsException.VisualizzaMessaggio = true;
                // Removes the whole temporary folder, the mail file included.
                Directory.Delete(cartella, true);
            }
        }
    }
}
