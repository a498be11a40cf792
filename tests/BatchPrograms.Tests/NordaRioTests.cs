/*
 * Inserts e-invoice parameters for company T038 with an IMAP server at the loopback address. It
 * then reads that company's notifications for the last fifteen days and checks the notifications
 * log, which must name the company, the IMAP address and a read error.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Xunit;

namespace BatchPrograms.Tests
{
    // 038 FEControllaNotificheConsole: after the login and the company's rights (Main), the reading of the
    // PEC notifications for the company's e-invoice parameters; it stops behind the mail component's unlock.
    public class NordaRioTests : IClassFixture<TestDatabase>
    {
        private readonly TestDatabase db;
        public NordaRioTests(TestDatabase db) { this.db = db; }

        [Fact]
        public void LetturaNotifiche_ScriveIlLogDellaDittaEFermaAlloSblocco()
        {
            db.Valore("INSERT INTO FE_Parametri (DittaZalveNix, Tramisttente_IdPaese, Tramisttente_IdCodice, imapAddress, imapPort, userNamePec, passwordPec, mailbox, indirizzoPecSdi) VALUES (@d, 'IT', '01234567890', '127.0.0.1', '1143', @u, 'x', 'INBOX', @s)",
                new SqlParameter("@d", "T038"), new SqlParameter("@u", "pec@example.it"), new SqlParameter("@s", "sdi@pec.fatturapa.it"));
            string errore = "";
            // The call itself returns true even though the read fails, and the failure shows only
            // in the log file.
            Assert.True(Cls_FE_GestioneNotifiche.LetturaNotifiche(new List<string> { "T038" }, DateTime.Today.AddDays(-15), ref errore, true), errore);

            // The log sits under the application path, in App/cartella Lavoro FE.
            string log = File.ReadAllText(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App", "cartella Lavoro FE", "LogNotificheFattElettr.txt"));
            Assert.Contains("DITTA IMPRONTA INFORMATICA Codice: T038", log);
            Assert.Contains("Indirizzo Imap: 127.0.0.1", log);
            Assert.Contains("Errore in fase di lettura notifiche", log);
        }
    }
}
