/*
 * Tests the wrapper classes over the component assembly in the test output folder, and the PEC
 * reader's handling of SDI notifications. Each test works in its own temporary folder, which the
 * constructor creates and Dispose deletes. UnlockComponent returns false, yet the zip and mail
 * wrappers still work in these tests, while LetturaNotificheLocali fails with the refusal in its
 * error text. The notification tests load a PEC envelope into EmailWrapper and save its
 * daticert.xml attachment. Both go to AnalizzaMail, which reports the kind of notice (SDI or PEC)
 * and returns its parsed data as an object to be cast.
 */
using System;
using System.IO;
using System.Xml.Linq;
using ChilkatWrapper;
using Xunit;
using ZalvoLia;

namespace Libraries.Tests
{
    // 026 over the component stand-in, and 045's SDI notification jobs behind the unlock check.
    public class ChilkatZalvoLiaTests : IDisposable
    {
        /// <summary>
        /// The Guid in "N" format gives 32 hex digits with no dashes, so each test instance gets
        /// its own folder and no two runs share files.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "libtests_" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Every wrapper gets this full path to the component assembly, resolved from the folder
        /// the tests run from.
        /// </summary>
        private static readonly string Component = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChilkatDotNet46.dll");

        public ChilkatZalvoLiaTests() { Directory.CreateDirectory(_dir); }

        /// <summary>
        /// A failed delete is swallowed, so a file still held open cannot fail a test after its
        /// assertions have passed.
        /// </summary>
        public void Dispose() { try { Directory.Delete(_dir, true); } catch { } }

        [Fact]
        public void UnlockIsRefusedAndTheMailJobStopsBehindIt()
        {
            ZipWrapper zip = new ZipWrapper(Component);
            // The refusal shows in two places: the return value is false and LastErrorText
            // contains "refused".
            Assert.False(zip.UnlockComponent());
            Assert.Contains("refused", zip.LastErrorText);

            string err = "";
            string nonTrattate = "";
            DatiNotifiche notifiche;
            GestorePEC pec = new GestorePEC() { PathChilkatAssembly = Component };
            // none.eml is never created in _dir. The assertion requires err to carry the refusal
            // text, so that text is what reaches the caller, together with a false result.
            Assert.False(pec.LetturaNotificheLocali(Path.Combine(_dir, "none.eml"), _dir, "", ref nonTrattate, out notifiche, ref err));
            Assert.Contains("refused", err);
        }

        [Fact]
        public void ZipWritesAndExtractsBehindTheCheck()
        {
            // A nested folder makes the extraction check prove that subfolders are kept:
            // in\sub\a.txt must come out as x\sub\a.txt.
            Directory.CreateDirectory(Path.Combine(_dir, "in", "sub"));
            File.WriteAllText(Path.Combine(_dir, "in", "sub", "a.txt"), "alpha");
            ZipWrapper zip = new ZipWrapper(Component);
            string zipPath = Path.Combine(_dir, "out.zip");
            Assert.True(zip.NewZip(zipPath));
            // The pattern is the folder followed by a backslash wildcard, with true as the second
            // argument. The extracted path below shows that entries are stored relative to "in",
            // keeping "sub".
            Assert.True(zip.AppendFiles(Path.Combine(_dir, "in") + "\\*", true));
            // LastErrorText is the assertion message, so a failed write reports the component's
            // own explanation.
            Assert.True(zip.WriteZipAndClose(), zip.LastErrorText);
            Assert.True(zip.OpenZip(zipPath));
            Assert.True(zip.Extract(Path.Combine(_dir, "x")));
            Assert.Equal("alpha", File.ReadAllText(Path.Combine(_dir, "x", "sub", "a.txt")));
        }

        /// <summary>
        /// The template is an outer multipart (boundary b1) holding a text part, a daticert.xml
        /// attachment and an attached rfc822 message. That message's own multipart (b2) carries one
        /// attachment: string.Format fills its file name from {0} and its body from {1}. The
        /// template must hold no other braces, or string.Format would throw.
        /// </summary>
        private const string Eml =
"From: posta-certificata@pec.fatturapa.it\r\nTo: azienda@pec.example.it\r\nSubject: CONSEGNA: notifica\r\nDate: Mon, 14 Dec 2026 10:00:00 +0100\r\nMIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"b1\"\r\n\r\n" +
"--b1\r\nContent-Type: text/plain\r\n\r\nMessaggio di posta certificata\r\n" +
"--b1\r\nContent-Type: application/xml; name=\"daticert.xml\"\r\nContent-Disposition: attachment; filename=\"daticert.xml\"\r\n\r\n" +
"<postacert tipo=\"posta-certificata\" errore=\"nessuno\"><intestazione><mittente>sdi01@pec.fatturapa.it</mittente><destinatari>azienda@pec.example.it</destinatari><oggetto>notifica</oggetto></intestazione><dati><identificativo>opec.42</identificativo><msgid>&lt;x@pec&gt;</msgid></dati></postacert>\r\n" +
"--b1\r\nContent-Type: message/rfc822; name=\"postacert.eml\"\r\nContent-Disposition: attachment; filename=\"postacert.eml\"\r\n\r\n" +
"From: sdi01@pec.fatturapa.it\r\nTo: azienda@pec.example.it\r\nSubject: notifica\r\nMIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"b2\"\r\n\r\n" +
"--b2\r\nContent-Type: text/plain\r\n\r\nnotifica\r\n" +
"--b2\r\nContent-Type: application/xml; name=\"{0}\"\r\nContent-Disposition: attachment; filename=\"{0}\"\r\n\r\n{1}\r\n--b2--\r\n\r\n--b1--\r\n";

        /// <summary>
        /// The first case is a delivery receipt and the second a rejection, whose root uses a
        /// different namespace. A null last argument means the delivery time is checked; otherwise
        /// it is the single expected error, written as "code - description".
        /// </summary>
        [Theory]
        [InlineData("IT01234567890_00001_RC_001.xml", "<t:RicevutaConsegna xmlns:t=\"http://www.fatturapa.gov.it/sdi/messaggi/v1.0\" versione=\"1.0\"><IdentificativoSdI>111</IdentificativoSdI><NomeFile>IT01234567890_00001.xml</NomeFile><DataOraRicezione>2026-12-14T09:00:00</DataOraRicezione><DataOraConsegna>2026-12-14T09:30:00</DataOraConsegna><MessageId>9</MessageId></t:RicevutaConsegna>", DatiNotificheSdi.TipoNotifica.CONSEGNA_PA, null)]
        [InlineData("IT01234567890_00002_NS_001.xml", "<t:RicevutaScarto xmlns:t=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0\" versione=\"1.0\"><IdentificativoSdI>111</IdentificativoSdI><NomeFile>IT01234567890_00002.xml</NomeFile><Hash>ab12</Hash><ListaErrori><Errore><Codice>00404</Codice><Descrizione>Fattura duplicata</Descrizione></Errore></ListaErrori></t:RicevutaScarto>", DatiNotificheSdi.TipoNotifica.SCARTO_SDI, "00404 - Fattura duplicata")]
        public void SdiNotificationIsReadFromThePecMail(string nomeAllegato, string xml, DatiNotificheSdi.TipoNotifica atteso, string errore)
        {
            string emlPath = Path.Combine(_dir, "pec.eml");
            File.WriteAllText(emlPath, string.Format(Eml, nomeAllegato, xml));
            EmailWrapper em = new EmailWrapper(Component);
            Assert.True(em.LoadEml(emlPath));
            // daticert.xml counts as the one attachment, while the rfc822 part is counted
            // separately as an attached message.
            Assert.Equal(1, em.NumAttachments);
            Assert.Equal(1, em.NumAttachedMessages);
            // Attachment 0 is daticert.xml, saved into _dir, which is where AnalizzaMail's second
            // argument points.
            Assert.True(em.SaveAttachedFile(0, _dir));

            GestorePEC.TipoNotifica tipo = GestorePEC.TipoNotifica.NESSUNO;
            object dati;
            string err = "";
            // The mail, a ZipWrapper and _dir go in together. The notice kind comes back through
            // tipo, starting from NESSUNO, and the parsed data through dati.
            bool ok = new GestorePEC() { PathChilkatAssembly = Component }.AnalizzaMail(true, Path.Combine(_dir, "daticert.xml"), "@pec.fatturapa.it", "IT01234567890", "",
                em, new ZipWrapper(Component), _dir, "", "", true, ref tipo, out dati, ref err);

            Assert.True(ok, err);
            Assert.Equal(GestorePEC.TipoNotifica.SDI, tipo);
            DatiNotificheSdi sdi = (DatiNotificheSdi)dati;
            Assert.Equal(atteso, sdi.tipo);
            Assert.Equal("111", sdi.idSdi);
            // The invoice name is the first 19 characters plus ".xml". For example,
            // "IT01234567890_00001_RC_001.xml" gives "IT01234567890_00001" (13 + 1 + 5
            // characters), so the result is "IT01234567890_00001.xml", the NomeFile in the
            // receipt.
            Assert.Equal(nomeAllegato.Substring(0, 19) + ".xml", sdi.nomeFileFattura);
            // The message id comes from daticert's identificativo element ("opec.42"), not from
            // its msgid.
            Assert.Equal("opec.42", sdi.uniqueMessageId_EmailNotifica);
            Assert.Equal(nomeAllegato, sdi.nomeFileAllegato);
            // For a delivery, dataConsegna is taken from DataOraConsegna (9:30), not
            // DataOraRicezione (9:00). For a rejection, errori holds each Errore as "Codice -
            // Descrizione".
            if (errore == null)
                Assert.Equal(new DateTime(2026, 12, 14, 9, 30, 0), sdi.dataConsegna);
            else
                Assert.Equal(new[] { errore }, sdi.errori);
        }

        // The mails read from a file carry no SDI sender domain: a PEC receipt of one of the company's invoices is still a PEC notice.
        [Fact]
        public void PecReceiptIsRecognisedWithoutTheSdiDomain()
        {
            string emlPath = Path.Combine(_dir, "pec.eml");
            // The inner attachment is plain text, not an SDI message, so nothing in the mail
            // itself marks it as an SDI notice.
            File.WriteAllText(emlPath, string.Format(Eml, "nota.txt", "nota"));
            EmailWrapper em = new EmailWrapper(Component);
            Assert.True(em.LoadEml(emlPath));
            // This daticert.xml is written directly rather than saved from the mail. It is a
            // delivery receipt ("avvenuta-consegna") whose sender is the company's own address and
            // whose recipient is the SDI address.
            File.WriteAllText(Path.Combine(_dir, "daticert.xml"), "<postacert tipo=\"avvenuta-consegna\" errore=\"nessuno\"><intestazione><mittente>azienda@pec.example.it</mittente>" +
                "<destinatari>sdi01@pec.fatturapa.it</destinatari><oggetto>CONSEGNA: fattura</oggetto></intestazione><dati><identificativo>opec.43</identificativo><msgid>&lt;VELTADEX_FEL_42@pec.example.it&gt;</msgid></dati></postacert>");

            GestorePEC.TipoNotifica tipo = GestorePEC.TipoNotifica.NESSUNO;
            object dati;
            string err = "";
            // The domain and VAT arguments are empty, and the assertions show the receipt is still
            // classed as a PEC notice with a delivery notice type.
            Assert.True(new GestorePEC() { PathChilkatAssembly = Component }.AnalizzaMail(true, Path.Combine(_dir, "daticert.xml"), "", "", "",
                em, new ZipWrapper(Component), _dir, "", "", true, ref tipo, out dati, ref err), err);
            Assert.Equal(GestorePEC.TipoNotifica.PEC, tipo);
            Assert.Equal(DatiNotificaPec.TipoAvviso.CONSEGNA, ((DatiNotificaPec)dati).tipo);
        }

        [Fact]
        public void EsitoCommittenteIsWrittenInTheSdiSchema()
        {
            string path = "", msgId = "", err = "";
            // The generated file's path and message id are written back through path and msgId.
            Assert.True(new GestorePEC().GeneraEsitoFatturaPassiva("4711", true, "12", "2026", "1", GestorePEC.TipoEsitoFatturaPassiva.RIFIUTATA, "prezzi errati",
                "IT01234567890_00001_EC_001.xml", _dir, ref path, ref msgId, ref err), err);

            XElement root = XDocument.Load(path).Root;
            XNamespace ns = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0";
            // The root is in the SDI messages namespace, while its children are read without a
            // namespace, so they are unqualified.
            Assert.Equal(ns + "NotificaEsitoCommittente", root.Name);
            Assert.Equal("4711", (string)root.Element("IdentificativoSdI"));
            Assert.Equal("12", (string)root.Element("RiferimentoFattura").Element("NumeroFattura"));
            // RIFIUTATA is written as the code EC02.
            Assert.Equal("EC02", (string)root.Element("Esito"));
            // The message id returned by the call is the one written into the file.
            Assert.Equal(msgId, (string)root.Element("MessageIdCommittente"));
        }
    }
}
