/*
 * Tests the SFTP invoice upload with its send settings written to a test database and read back
 * through clsHelperProvider the way the provider reads them. Impostazioni creates the database,
 * registers provider 7 with five send parameters named by clsE_Glue's private constants, then
 * reads the values back for the tests. One test expects UploadToSFTP to stop at the component
 * unlock. The other repeats the later upload steps with SFtpWrapper against a local sshd and then
 * checks the file in the temporary folder.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.Reflection;
using ChilkatWrapper;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using WelreNia;
using Xunit;

namespace Sdk.Tests
{
    // 059's EGLUE invoice upload by SFTP (Provider_InvioFatture -> clsHelperProvider.UploadToSFTP), with its send
    // settings read from the database as the provider reads them. The upload stops at the component's refused
    // unlock; the steps after it run against the sshd that .ci/run starts on 127.0.0.1:2222 (user sftptest).
    public class ProviderSftpTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets its own folder; it is both
        /// the remote target folder and the parent of the local zip.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "sdksftp_" + Guid.NewGuid().ToString("N"));

        public ProviderSftpTests()
        {
            Directory.CreateDirectory(_dir);
            // the server's user writes into the test's folder
            Process.Start("chmod", "777 \"" + _dir + "\"").WaitForExit();
        }

        /// <summary>
        /// Any deletion failure is swallowed, so cleanup never fails a test.
        /// </summary>
        public void Dispose() { try { Directory.Delete(_dir, true); } catch { } }

        public sealed class SftpFactAttribute : FactAttribute
        {
            public SftpFactAttribute()
            {
                // The port is probed when the attribute is constructed during discovery; a refused
                // connection sets Skip, so the test is reported as skipped rather than failed, and
                // only SocketException is caught.
                try { using (TcpClient tcp = new TcpClient()) tcp.Connect("127.0.0.1", 2222); }
                catch (SocketException) { Skip = "no sshd on 127.0.0.1:2222 (.ci/run starts it)"; }
            }
        }

        // server, user, password, port and remote folder, read as Provider_InvioFatture reads them
        private string[] Impostazioni()
        {
            string db = SdkDatabase.Crea("SdkSftp");
            ClsException.SetMessaggiArray(true);
            SdkDatabase.Valore(db, "INSERT INTO FE_Provider (Codice, Descrizione, flServizioInvio, classe) VALUES (7, 'EGLUE', 'S', 'clsE_Glue')");
            // The two arrays are parallel: index i pairs a constant's name with its value, which
            // fixes v[0] to v[4] for the callers.
            string[] nomi = { "C_EGLUE_SFTP_I", "C_EGLUE_SFTP_USER_I", "C_EGLUE_SFTP_PASSWORD_I", "C_EGLUE_SFTP_PORTA_I", "C_EGLUE_FE_ATTIVE_CARTELLA_IN_I" };
            string[] valori = { "127.0.0.1", "sftptest", "Sftp!2026", "2222", _dir };
            int id = -1;
            string err = "";
            // This must run before the loop because it yields the provider id that
            // GetParametriProvider and GetValoreParametro need; on failure the error text becomes
            // the assertion message.
            Assert.True(clsHelperProvider.ChkProviderInvio("EGLUE", ref id, ref err), err);
            for (int i = 0; i < nomi.Length; i++)
            {
                // The entry is replaced by the constant's value, so the rows carry the exact names
                // the provider looks up; a renamed constant makes GetField return null and this
                // line throw.
                nomi[i] = (string)typeof(clsE_Glue).GetField(nomi[i], BindingFlags.NonPublic | BindingFlags.Static).GetRawConstantValue();
                // The order column takes the loop index, so the parameters are stored as 0 to 4 in
                // array order.
                SdkDatabase.Valore(db, "INSERT INTO FE_ProviderParametri (CodiceProvider, Parametro, Tipo, ordine) VALUES (7, @p, 'INVIO', @o)",
                    new SqlParameter("@p", nomi[i]), new SqlParameter("@o", i));
                SdkDatabase.Valore(db, "INSERT INTO FE_ProviderParametriValori (DittaZalveNix, CodiceProvider, Parametro, Valore) VALUES ('AZ1', 7, @p, @v)",
                    new SqlParameter("@p", nomi[i]), new SqlParameter("@v", valori[i]));
            }
            ClsFE_ProviderParametri_Collection parametri = new ClsFE_ProviderParametri_Collection();
            Assert.True(clsHelperProvider.GetParametriProvider(id, true, ref parametri, ref err), err);
            for (int i = 0; i < nomi.Length; i++)
                Assert.True(clsHelperProvider.GetValoreParametro(parametri, id, "EGLUE", "AZ1", nomi[i], ref valori[i], ref err), err);
            return valori;
        }

        private string Zip()
        {
            // The local zip lives in a subfolder so that source and remote target differ; the
            // remote copy then appears directly in _dir.
            string zip = Path.Combine(_dir, "locale", "IT01234567890_00001.zip");
            Directory.CreateDirectory(Path.GetDirectoryName(zip));
            File.WriteAllText(zip, "PK fattura firmata");
            return zip;
        }

        [Fact]
        public void UploadFermatoDalloSbloccoRifiutato()
        {
            string[] v = Impostazioni();
            string err = "";
            // The required 'UnlockComponent- ' prefix and the word 'refused' show that the upload
            // failed at the unlock.
            Assert.False(clsHelperProvider.UploadToSFTP(v[0], v[1], v[2], int.Parse(v[3]), v[4], Zip(), ref err));
            Assert.Contains("UnlockComponent- ", err);
            Assert.Contains("refused", err);
        }

        // OpenFromSFTP and UploadToSFTP from the point after the unlock check, in their order and with their values.
        [SftpFact]
        public void FatturaCaricataSulServerSftp()
        {
            string[] v = Impostazioni();
            string zip = Zip();
            using (SFtpWrapper sftp = new SFtpWrapper(UtilityBF.PathChilkat()))
            {
                // The 15 second limits make an unresponsive server fail the test instead of
                // hanging it.
                sftp.IdleTimeoutMs = 15000;
                sftp.ConnectTimeoutMs = 15000;
                Assert.True(sftp.Connect(v[0], int.Parse(v[3])), sftp.LastErrorText);
                Assert.True(sftp.AuthenticatePw(v[1], v[2]), sftp.LastErrorText);
                Assert.True(sftp.InitializeSftp(), sftp.LastErrorText);
                // OpenFile returns a handle rather than a bool, so its success is read from
                // LastMethodSuccess; createTruncate overwrites an existing file.
                string handle = sftp.OpenFile(v[4] + "/" + Path.GetFileName(zip), "writeOnly", "createTruncate");
                Assert.True(sftp.LastMethodSuccess, sftp.LastErrorText);
                Assert.True(sftp.UploadFile(handle, zip), sftp.LastErrorText);
                Assert.True(sftp.CloseHandle(handle), sftp.LastErrorText);
            }
            // The server writes into the same local folder, so the uploaded content is read
            // straight from _dir.
            Assert.Equal("PK fattura firmata", File.ReadAllText(Path.Combine(_dir, "IT01234567890_00001.zip")));
        }
    }
}
