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
    // 063's UtilityOutlook, compiled in from 063 until 063 builds).
    public class ElroZoTests
    {
        [Fact]
        public void FileDellaMail_ScrittoDaOutlookLettoDaElrozo()
        {
            UtilityOutlook.OutlookIntegrazione mail = new UtilityOutlook.OutlookIntegrazione
            {
                MsgID = "MSG063", DataCreazione = "14/12/2026 18:00:00", PathFile = "/tmp/MSG063/mail.eml", PathCartellaTmp = "/tmp/MSG063",
                Sender = "mittente@example.it", Receives = new[] { "a@example.it", "b@example.it" }, Oggetto = "Ordine 12", MailBody = "Testo"
            };
            string file = Path.Combine(Path.GetTempPath(), "elrozo_" + Guid.NewGuid().ToString("N") + ".xml");
            using (StreamWriter writer = new StreamWriter(file, false, Encoding.UTF8))
            using (XmlTextWriter x = new XmlTextWriter(writer))
                new XmlSerializer(typeof(UtilityOutlook.OutlookIntegrazione)).Serialize(x, mail);

            ElroZo.UtilityOutlook.OutlookIntegrazione letto = (ElroZo.UtilityOutlook.OutlookIntegrazione)ClsUtilityXml.DeSerializeFromFile(file, typeof(ElroZo.UtilityOutlook.OutlookIntegrazione));
            File.Delete(file);

            Assert.Equal("MSG063", letto.MsgID);
            Assert.Equal("/tmp/MSG063/mail.eml", letto.PathFile);
            Assert.Equal("mittente@example.it", letto.Sender);
            Assert.Equal(new[] { "a@example.it", "b@example.it" }, letto.Receives);
            Assert.Equal("Ordine 12", letto.Oggetto);
            Assert.Null(letto.impostazioni);
        }
    }
}
