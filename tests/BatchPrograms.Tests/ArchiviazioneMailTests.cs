/*
 * Inserts one company's mail parameters into the fixture database, then runs the PEC mail
 * archiving into a new temporary folder and checks that it fails, with the mailbox address named
 * in both the log and the error text.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Xunit;

namespace BatchPrograms.Tests
{
    // 036 ArchiviazioneMail: the archiving of the company's mailboxes that the parameters file starts, behind
    // the login and module checks; the IMAP read stops behind the mail component's unlock.
    public class ArchiviazioneMailTests : IClassFixture<TestDatabase>
    {
        private readonly TestDatabase db;
        public ArchiviazioneMailTests(TestDatabase db) { this.db = db; }

        [Fact]
        public void ReadMailPec_LeggeLeCaselleDellaDittaEFermaAlloSblocco()
        {
            // Uses the file-system tests' helper with user Admin and company DEFAULT, the same
            // company code the inserted row carries.
            ArchiviazioneFileSystemTests.Utente("Admin", "DEFAULT");
            // The row points IMAP at the loopback address on port 1143, and gives the same address
            // as user name and sender, which is the text the assertions below look for.
            db.Valore("INSERT INTO Mail_Parametri (IdMailParametri, userName, password, Converita, indirizzoMittente, imapAddress, imapPort, mailbox, NumeroGiorniRecuperoEmail, CodCategoria, CodCategoriaNotifiche, DataUltimoAggiornamento, CodiceDitta, ProtocolloSmtp) VALUES (36, @u, 'x', 0, @u, '127.0.0.1', '1143', 'INBOX', 3, 1, 1, @d, 'DEFAULT', 0)",
                new SqlParameter("@u", "archivio@example.it"), new SqlParameter("@d", DateTime.Today));
            string appoggio = Path.Combine(Path.GetTempPath(), "mail036_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(appoggio);
            string log = "", errore = "";

            // The call must return false, and the log and error texts come back through the two
            // ref arguments.
            Assert.False(clsArchiviaEmailPec.ReadMailPec(appoggio, "S", null, null, 3, null, ref log, ref errore));
            Assert.Contains("Indirizzo mail: 'archivio@example.it'", log);
            Assert.Contains("archivio@example.it", errore);
            Directory.Delete(appoggio, true);
        }
    }
}
