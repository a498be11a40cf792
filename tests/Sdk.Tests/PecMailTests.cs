/*
 * Exercises GestorePEC and the Chilkat wrappers loaded from ChilkatDotNet46.dll in the test output
 * folder. One test expects InvioASdi to refuse its unlock. One runs only when the local SMTP and
 * IMAPS ports answer: it repeats the send and fetch steps by hand and finds the fetched message by
 * its Message-ID. One reads a stored .eml through AnalizzaMail, first with a wrong expected code
 * and then with the right one. Each instance gets its own temp folder for the saved files.
 */
using System;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using ChilkatWrapper;
using Xunit;
using ZalvoLia;

namespace Sdk.Tests
{
    /// <summary>Runs only when the PEC mail servers that .ci/mail/start.sh starts listen (SMTP 2525, IMAPS 1993).</summary>
    public sealed class MailServerFactAttribute : FactAttribute
    {
        /// <summary>
        /// Probes each port with a TCP connect when the attribute is built, and a refused connect
        /// sets Skip. If both ports fail, the second port's message overwrites the first's.
        /// </summary>
        public MailServerFactAttribute()
        {
            foreach (int porta in new[] { PecMailTests.PortaSmtp, PecMailTests.PortaImap })
                try { using (new TcpClient("127.0.0.1", porta)) { } }
                catch (SocketException) { Skip = "no mail server on 127.0.0.1:" + porta + " (.ci/mail/start.sh starts it)"; }
        }
    }

    // 045 GestorePEC over 026's wrappers and the component stand-in: the invoice sent to the SdI by PEC and read
    // back from the mailbox, the SdI notification of a received invoice read from its PEC, and the refused unlock.
    public class PecMailTests : IDisposable
    {
        /// <summary>
        /// These are the ports the attribute above probes; they are internal so that it can read
        /// them.
        /// </summary>
        internal const int PortaSmtp = 2525, PortaImap = 1993;
        private const string Casella = "pec@pec.test", Password = "PecTest2026";
        /// <summary>
        /// Resolved against the test output folder rather than the working directory.
        /// </summary>
        private static readonly string Component = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChilkatDotNet46.dll");
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "pecmail_" + Guid.NewGuid().ToString("N"));

        public PecMailTests() { Directory.CreateDirectory(_dir); }

        public void Dispose() { try { Directory.Delete(_dir, true); } catch { } }

        [Fact]
        public void InvioASdiStopsAtTheRefusedUnlock()
        {
            string fattura = Path.Combine(_dir, "IT01234567890_00A1A.xml");
            File.WriteAllText(fattura, "<FatturaElettronica/>");
            string id = "", err = "";
            // The refused unlock makes the call return false and leaves the reason in err.
            Assert.False(new GestorePEC() { PathChilkatAssembly = Component }.InvioASdi(fattura, Casella, Casella, Password, PortaSmtp, "127.0.0.1", Casella,
                "Fattura", "", 5000000, GestorePEC.enumProtServerSmtp.NESSUNO, ref id, ref err));
            Assert.Contains("refused", err);
        }

        [MailServerFact]
        public void InvoiceSentBySmtpIsReadBackByImap()
        {
            // GestorePEC.InvioASdi past its unlock check (protocol NESSUNO)
            string fattura = Path.Combine(_dir, "IT01234567890_00A1A.xml");
            File.WriteAllText(fattura, "<FatturaElettronica/>");
            MailManWrapper m = new MailManWrapper(Component) { SmtpHost = "127.0.0.1", SmtpUsername = Casella, SmtpPassword = Password, SmtpPort = PortaSmtp };
            // Automatic Message-ID generation is off, so the header set below is the one the
            // server keeps, letting the fetch pick this message out of the mailbox.
            m.AutoGenMessageId = false;
            EmailWrapper ewo = new EmailWrapper(Component);
            ewo.From = Casella;
            Assert.True(ewo.AddTo("SDI", Casella));
            ewo.Subject = "Fattura elettronica";
            ewo.Body = "";
            ewo.AddHeaderField("X-Priority", "1");
            ewo.AddFileAttachment(fattura);
            // The GUID makes the id unique per run, so mail left in the mailbox by earlier runs
            // cannot match.
            string uniqueMessageId = "VELTADEX_FEL_" + Guid.NewGuid().ToString();
            ewo.AddHeaderField("Message-ID", uniqueMessageId);
            Assert.True(m.SendEmail(ewo), m.LastErrorText);
            m.CloseSmtpConnection();

            // GestorePEC.RetrieveMailByImap past its unlock check; delivery may take a moment
            CultureInfo c = new CultureInfo("en-US");
            // IMAP search dates use three-letter English month names in dd-MMM-yyyy, hence the
            // en-US culture. The window runs from yesterday up to, but not including, the day
            // after tomorrow.
            string criteria = "SENTSINCE " + DateTime.Today.AddDays(-1).ToString("dd-MMM-yyyy", c) + " SENTBEFORE " + DateTime.Today.AddDays(2).ToString("dd-MMM-yyyy", c);
            EmailWrapper letta = null;
            // Up to 20 passes 500 ms apart, about ten seconds in all, each with a fresh
            // connection; the loop stops at the first pass that finds the message.
            for (int prova = 0; letta == null && prova < 20; prova++, System.Threading.Thread.Sleep(500))
            {
                ImapWrapper imap = new ImapWrapper(Component) { Ssl = true, Port = PortaImap };
                Assert.True(imap.Connect("127.0.0.1"), imap.LastErrorText);
                Assert.True(imap.Login(Casella, Password), imap.LastErrorText);
                Assert.True(imap.SelectMailbox("INBOX"), imap.LastErrorText);
                // PeekMode fetches without setting the seen flag, so the messages stay unread.
                imap.PeekMode = true;
                EmailBundleWrapper bundle = null;
                string err = "";
                Assert.True(imap.SearchFetchBundle(criteria, true, ref bundle, ref err), err);
                imap.Disconnect();
                // If several messages carry the same id, the last one found is kept.
                for (int i = 0; i < bundle.MessageCount; i++)
                    if (bundle.GetEmail(i).GetHeaderFieldMessageID == uniqueMessageId)
                        letta = bundle.GetEmail(i);
            }

            Assert.NotNull(letta);
            Assert.Equal("Fattura elettronica", letta.Subject);
            Assert.Equal("1", letta.GetHeaderField("X-Priority"));
            // The fetch adds a ckx-imap-uid header holding the server's UID; the test checks only
            // that it is not empty.
            Assert.NotEqual("", letta.GetHeaderField("ckx-imap-uid"));
            Assert.Equal("IT01234567890_00A1A.xml", letta.GetAttachmentFilename(0));
            // The attachment is written into the letta subfolder under its own file name.
            Assert.True(letta.SaveAttachedFile(0, Path.Combine(_dir, "letta")));
            Assert.Equal("<FatturaElettronica/>", File.ReadAllText(Path.Combine(_dir, "letta", "IT01234567890_00A1A.xml")));
        }

        [Fact]
        public void SdiMetadataNotificationBringsTheReceivedInvoice()
        {
            // GestorePEC.LetturaNotifiche's loop over a mail (passive invoices), past its unlock check
            EmailWrapper em = new EmailWrapper(Component);
            // The .eml is read from the test output folder, and its first attachment is the
            // daticert.xml file passed to AnalizzaMail.
            Assert.True(em.LoadEml(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PecSdiMetadati.eml")), em.LastErrorText);
            Assert.Equal("daticert.xml", em.GetAttachmentFilename(0));
            Assert.True(em.SaveAttachedFile(0, _dir));
            string daticert = Path.Combine(_dir, "daticert.xml"), copia = Path.Combine(_dir, "notifiche");
            Directory.CreateDirectory(copia);
            GestorePEC pec = new GestorePEC() { PathChilkatAssembly = Component };
            GestorePEC.TipoNotifica tipo = GestorePEC.TipoNotifica.NESSUNO;
            object dati;
            string err = "";

            // With ALTRO01 as the expected code, the call returns false and reports a code
            // different from the company's.
            Assert.False(pec.AnalizzaMail(false, daticert, "@pec.fatturapa.it", "", "ALTRO01", em, new ZipWrapper(Component), _dir, copia, "", true, ref tipo, out dati, ref err));
            Assert.Contains("diverso da quello aziendale", err);

            err = "";
            // The same mail with the code UFE5RT passes, and this call fills tipo and dati.
            Assert.True(pec.AnalizzaMail(false, daticert, "@pec.fatturapa.it", "", "UFE5RT", em, new ZipWrapper(Component), _dir, copia, "", true, ref tipo, out dati, ref err), err);
            Assert.Equal(GestorePEC.TipoNotifica.SDI, tipo);
            // dati is typed object; for an SdI notification it holds a DatiNotificheSdi.
            DatiNotificheSdi sdi = (DatiNotificheSdi)dati;
            Assert.Equal(DatiNotificheSdi.TipoNotifica.METADATI_FATTURA, sdi.tipo);
            Assert.Equal("4711", sdi.idSdi);
            Assert.Equal("opec.4711@pec.example.it", sdi.uniqueMessageId_EmailNotifica);
            Assert.Equal("FPA12", sdi.fatturaPassiva.formato);
            Assert.Equal("IT01234567890_00A1B", sdi.fatturaPassiva.nomeFileNoExt);
            // The received invoice is saved to disk with its FPA12 version intact.
            Assert.Contains("versione=\"FPA12\"", File.ReadAllText(sdi.fatturaPassiva.pathFile));
            Assert.True(File.Exists(sdi.pathFileEml));
        }
    }
}
