/*
 * Calls the doceasy client's private methods by reflection against a local web API process started
 * for each test on port 14348. Each test seeds the database with the API address, the company's
 * FE_Parametri row and its VAT number. It then calls LoadConfiguration for that company before
 * LoginApiDocEasy, whose first out value is the token the later calls take. The first test uploads
 * an invoice and reads it back; the second gets its token from a cached key file.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;
using Lanveren.BusinessObject.GestoreFramework;
using SelmeNix;
using WelreNia.Json;
using Xunit;

namespace Sdk.Tests
{
    // 050 SelmeNix doceasy against the DocEasy web API stand-in on 127.0.0.1: the company's settings read from
    // the database, the login (with the client's VAT number), the upload of an invoice and the read of its status,
    // the steps DocEasy_InvioFatture and DocEasy_CheckStatoFattureDocEasy take once their archived document is found.
    public class DocEasyTests : IDisposable
    {
        /// <summary>
        /// Fixed, and different from the port in ProviderArchivaTests, so the servers of both
        /// classes can run at the same time.
        /// </summary>
        private const int Porta = 14348;
        private readonly string _dati = Path.Combine(Path.GetTempPath(), "sdkdoceasy_" + Guid.NewGuid().ToString("N"));
        private readonly Process _server;

        public DocEasyTests()
        {
            // The first test's FE_Parametri row carries this same user and password, which is what
            // lets its login pass.
            _server = SdkDatabase.DocEasyArchiva(Porta, _dati, "--user utente.api:Segreta_1");
        }

        public void Dispose()
        {
            // WaitForExit follows Kill so the process has released its data folder before the
            // folder is deleted.
            try { _server.Kill(); _server.WaitForExit(); } catch { }
            try { Directory.Delete(_dati, true); } catch { }
        }

        /// <summary>
        /// Finds the method by name alone; Invoke writes out and ref results back into the same
        /// argument array, which is how the tests read tokens, ids and error texts.
        /// </summary>
        private static object Chiama(doceasy client, string metodo, object[] argomenti)
        {
            return typeof(doceasy).GetMethod(metodo, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(client, argomenti);
        }

        [Fact]
        public void FatturaInviataEStatoLetto()
        {
            string db = SdkDatabase.Crea("SdkDocEasy");
            SdkDatabase.Utente("Admin", "DEFAULT");
            try
            {
                SdkDatabase.Valore(db, "UPDATE Parametri SET urlWsDocEasyApi = @u", new SqlParameter("@u", "http://127.0.0.1:" + Porta));
                SdkDatabase.Valore(db, "INSERT INTO FE_Parametri (DittaZalveNix, UtenteDocEasyApi, PasswordDocEasyApi) VALUES (@d, @u, @p)",
                    new SqlParameter("@d", "AZ1"), new SqlParameter("@u", "utente.api"), new SqlParameter("@p", "Segreta_1"));
                SdkDatabase.Valore(db, "INSERT INTO AS_ZalveNix_AnagrafiDitte (Codice, TitContab_PartitaIva) VALUES (@d, @p)",
                    new SqlParameter("@d", "AZ1"), new SqlParameter("@p", "01234567890"));
                // The fixed API-key hosts stay out: the setting turns the API-key login off.
                SdkDatabase.Valore(db, "INSERT INTO ElencoParametriValori (IdParametriValori, Utente, Ditta, IdParametro, ValoreParametro) VALUES (1, '*', '*', 57, 'S')");

                doceasy client = new doceasy();
                Chiama(client, "LoadConfiguration", new object[] { "AZ1" });
                // Slot 0 receives the token and slot 1 the error text, which Assert.True shows if
                // the login fails.
                object[] login = { null, null };
                Assert.True((bool)Chiama(client, "LoginApiDocEasy", login), (string)login[1]);

                string xml = "<FatturaElettronica><Numero>FT/42</Numero><Data>2026-12-14</Data></FatturaElettronica>";
                // The arguments are the token, the file name, the invoice XML in base64 and a flag
                // left false, followed by out slots for the new document id and the error text.
                object[] invio = { login[0], "IT01234567890_00001.xml", Convert.ToBase64String(Encoding.UTF8.GetBytes(xml)), false, null, null };
                Assert.True((bool)Chiama(client, "UploadDocumentoAttivo", invio), (string)invio[5]);
                string id = (string)invio[4];
                Assert.False(string.IsNullOrEmpty(id));

                // The model placed in slot 2 is filled by the call and read back from that same
                // slot.
                object[] lettura = { login[0], id, new DocumentoAttivoApiModel(), null, null };
                Assert.True((bool)Chiama(client, "LeggiDocumentoAttivoApiDocEasy", lettura), (string)lettura[4]);
                DocumentoAttivoApiModel documento = (DocumentoAttivoApiModel)lettura[2];
                Assert.Equal("DaInviare", documento.StatoDocumento);
                Assert.Equal("FT/42", documento.Numero);
                // The server stores the upload as documentoattivo/<id>.file, decoded from base64
                // back to the original XML text.
                Assert.Equal(xml, File.ReadAllText(Path.Combine(_dati, "documentoattivo", id + ".file")));
            }
            finally
            {
                SdkDatabase.Utente(string.Empty, null);
            }
        }

        // The API key cached for a company (its file named by the MD5 of the company code) is the one the login hands on.
        [Fact]
        public void ChiaveApiLettaDalFileDellaDitta()
        {
            string db = SdkDatabase.Crea("SdkDocEasy");
            SdkDatabase.Utente("Admin", "DEFAULT");
            // The key file sits under the local user folder and is named by the MD5 of the company
            // code; finally deletes it so later runs do not find it.
            string file = Path.Combine(ClsFramework.PATH_LOCAL_USER, ClsSecurity.CreateMD5("AZ2") + "_ApiKey.txt");
            try
            {
                SdkDatabase.Valore(db, "UPDATE Parametri SET urlWsDocEasyApi = @u", new SqlParameter("@u", "http://127.0.0.1:" + Porta));
                // This row holds no user or password for AZ2, which leaves the key file as the
                // credential under test.
                SdkDatabase.Valore(db, "INSERT INTO FE_Parametri (DittaZalveNix) VALUES (@d)", new SqlParameter("@d", "AZ2"));
                SdkDatabase.Valore(db, "INSERT INTO AS_ZalveNix_AnagrafiDitte (Codice, TitContab_PartitaIva) VALUES (@d, @p)",
                    new SqlParameter("@d", "AZ2"), new SqlParameter("@p", "09876543210"));
                File.WriteAllText(file, "APIKEY|chiave.az2|segreto.az2");

                doceasy client = new doceasy();
                Chiama(client, "LoadConfiguration", new object[] { "AZ2" });
                object[] login = { null, null };
                Assert.True((bool)Chiama(client, "LoginApiDocEasy", login), (string)login[1]);
                // The token is the file's text with the company's VAT number from
                // AS_ZalveNix_AnagrafiDitte appended after one more pipe.
                Assert.Equal("APIKEY|chiave.az2|segreto.az2|09876543210", login[0]);
            }
            finally
            {
                File.Delete(file);
                SdkDatabase.Utente(string.Empty, null);
            }
        }
    }
}
