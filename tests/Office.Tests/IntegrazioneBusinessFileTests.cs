/*
 * The tests press the add-in's ribbon button on a mail loaded from an .eml file, with elrozo.exe
 * replaced by a shell script that records its first argument. PremiBusinessFile sets the add-in
 * up, presses the button on an STA thread and waits for the script's note. It then checks that
 * exactly one XML was written under LOG_EMAIL and that it was the argument, and deserializes that
 * XML for the tests to inspect. The two tests differ only in ArchiviaEmail, which decides whether
 * the mail is kept as a PDF or as a .msg.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml.Serialization;
using IntegrazioneBusinessFile;
using Microsoft.Office.Interop.Outlook;
using UtilityOutlook;
using Xunit;

namespace Office.Tests
{
    // The add-in's button pressed on a received mail: LOG_EMAIL\<id>.xml holds the mail's data and
    // elrozo.exe is started with that file.
    public class IntegrazioneBusinessFileTests : IDisposable
    {
        /// <summary>
        /// A multipart mail with a plain body holding an apostrophe and angle brackets, one text
        /// attachment and two X- headers; the first test expects the body back as "In allegato
        /// lordine urgente.", with those characters removed.
        /// </summary>
        private const string Eml =
            "From: Mario Rossi <mario.rossi@example.com>\r\n" +
            "To: Ufficio Acquisti <acquisti@example.org>, luca@example.org\r\n" +
            "Subject: Ordine n. 123\r\n" +
            "Date: Tue, 10 Nov 2026 09:30:00 +0100\r\n" +
            "Message-ID: <ordine123@example.com>\r\n" +
            "X-Riferimento-Message-ID: <originale456@pec.example.com>\r\n" +
            "X-Ricevuta: avvenuta-consegna\r\n" +
            "MIME-Version: 1.0\r\n" +
            "Content-Type: multipart/mixed; boundary=\"b1\"\r\n\r\n" +
            "--b1\r\nContent-Type: text/plain; charset=utf-8\r\n\r\nIn allegato l'ordine <urgente>.\r\n" +
            "--b1\r\nContent-Type: text/plain; name=\"ordine.txt\"\r\nContent-Disposition: attachment; filename=\"ordine.txt\"\r\n\r\nriga 1\r\n" +
            "--b1--\r\n";

        private readonly string dir = Path.Combine(Path.GetTempPath(), "bf043-" + Guid.NewGuid().ToString("N"));

        public IntegrazioneBusinessFileTests()
        {
            // On .NET the Mono.Runtime type is absent and the check passes; on Mono, backslash
            // paths resolve only with MONO_IOMAP=all.
            Assert.True(Type.GetType("Mono.Runtime") == null || Environment.GetEnvironmentVariable("MONO_IOMAP") == "all",
                "run with MONO_IOMAP=all: the add-in builds its paths with backslashes");
            Directory.CreateDirectory(dir);
            // elrozo.exe stands here as a script that notes the arguments it was started with.
            string exe = Path.Combine(dir, "elrozo.exe");
            // The script prints its first argument with printf '%s', with no trailing newline,
            // into avviato.txt beside itself; the chmod below makes it executable.
            File.WriteAllText(exe, "#!/bin/sh\nprintf '%s' \"$1\" > \"$(dirname \"$0\")/avviato.txt\"\n");
            Process.Start("chmod", "+x \"" + exe + "\"").WaitForExit();
        }

        public void Dispose()
        {
            try { Directory.Delete(dir, true); } catch (IOException) { }
        }

        private OutlookIntegrazione PremiBusinessFile(bool archiviaEmail)
        {
            string eml = Path.Combine(dir, "mail.eml");
            File.WriteAllText(eml, Eml);
            Application outlook = new Application();
            BFAddIn addIn = new BFAddIn();
            addIn.Startup(outlook);
            // The folder is set after Startup, on the static shared by all tests of this assembly.
            BFAddIn.PathDllIntegrazione = dir;
            BFAddIn.ArchiviaEmail = archiviaEmail;
            outlook.ActiveExplorer().AddToSelection(outlook.Session.OpenSharedItem(eml));

            // The click runs on a background STA thread so that a stuck message box fails the Join
            // after 60 seconds instead of hanging the test run.
            Thread ui = new Thread(() => addIn.CreateRibbonObjects()[0].Buttons.Single().PerformClick()) { IsBackground = true };
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            Assert.True(ui.Join(TimeSpan.FromSeconds(60)), "the add-in did not finish (a message box is open?)");

            // The dialog closes once elrozo.exe has started; it may not have written its note yet.
            string avviato = Path.Combine(dir, "avviato.txt");
            // Polls up to 300 times at 100 ms, which is at most 30 seconds, for the script's note.
            for (int i = 0; i < 300 && !File.Exists(avviato); i++) Thread.Sleep(100);
            string[] xml = Directory.GetFiles(Path.Combine(dir, "LOG_EMAIL"), "*.xml");
            Assert.Single(xml);
            // The argument is compared after turning backslashes into slashes, the form the
            // directory listing returns.
            Assert.Equal(xml[0], File.ReadAllText(avviato).Replace('\\', '/'));
            using (FileStream fs = File.OpenRead(xml[0]))
                return (OutlookIntegrazione)new XmlSerializer(typeof(OutlookIntegrazione)).Deserialize(fs);
        }

        [Fact]
        public void Press_WritesTheMailDataAndAPdfWithTheAttachments()
        {
            OutlookIntegrazione mail = PremiBusinessFile(false);

            Assert.Equal("mario.rossi@example.com", mail.Sender);
            Assert.Equal(new[] { "acquisti@example.org", "luca@example.org" }, mail.Receives);
            Assert.Equal("Ordine n. 123", mail.Oggetto);
            Assert.Equal("In allegato lordine urgente.", mail.MailBody.Trim());
            Assert.Equal("R", mail.MailSenderReceived);
            Assert.Equal("ordine123@example.com", mail.MailEntryID);
            Assert.Equal("originale456@pec.example.com", mail.X_Riferimento_Message_ID);
            Assert.Equal("avvenuta-consegna", mail.X_Ricevuta);
            // The Date header at +01:00 is expected in local time in the "dd MM yyyy HH:mm:ss"
            // format, so the result depends on the machine's time zone.
            Assert.Equal(new DateTimeOffset(2026, 11, 10, 9, 30, 0, TimeSpan.FromHours(1)).LocalDateTime.ToString("dd MM yyyy HH:mm:ss"), mail.MailCreationTime);
            // MsgID begins with recipient-sender- and is followed by a part that this check does
            // not fix.
            Assert.StartsWith("acquisti@example.org-mario.rossi@example.com-", mail.MsgID);
            Assert.EndsWith(".pdf", mail.PathFile);
            Assert.StartsWith("%PDF", File.ReadAllText(mail.PathFile));
            // The attachment is saved in the same folder as the PDF, under its own file name.
            Assert.Equal("riga 1", File.ReadAllText(Path.Combine(Path.GetDirectoryName(mail.PathFile), "ordine.txt")).Trim());
        }

        [Fact]
        public void Press_WhenArchivingTheMailAsItIs_PointsAtTheSavedMessage()
        {
            OutlookIntegrazione mail = PremiBusinessFile(true);

            // With archiving on, the path points to a .msg that holds the raw Subject header.
            Assert.EndsWith(".msg", mail.PathFile);
            Assert.Contains("Subject: Ordine n. 123", File.ReadAllText(mail.PathFile));
            Assert.Equal("Ordine n. 123", mail.Oggetto);
        }
    }
}
