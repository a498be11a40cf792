/*
 * Builds a self-signed RSA certificate and an enveloping CMS signature with BouncyCastle. It then
 * checks that Crypt2Wrapper.VerifyP7M writes out the signed content, and returns false once one
 * byte of the file is changed. UnlockComponent returns false, yet the verification that follows
 * still succeeds.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using ChilkatWrapper;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Cms;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.Utilities.Collections;
using Org.BouncyCastle.X509;
using Xunit;

namespace Libraries.Tests
{
    // 026 Crypt2Wrapper.VerifyP7M over the stand-in, as 054's Import extracts a signed file (after its unlock call).
    public class P7mTests
    {
        [Fact]
        public void SignedContentIsExtractedAndATamperedFileRefused()
        {
            RsaKeyPairGenerator keys = new RsaKeyPairGenerator();
            // The key pair is 2048-bit RSA, drawn from a fresh SecureRandom.
            keys.Init(new KeyGenerationParameters(new SecureRandom(), 2048));
            AsymmetricCipherKeyPair pair = keys.GenerateKeyPair();
            X509V3CertificateGenerator certGen = new X509V3CertificateGenerator();
            certGen.SetSerialNumber(BigInteger.One);
            certGen.SetIssuerDN(new X509Name("CN=Firmatario"));
            certGen.SetSubjectDN(new X509Name("CN=Firmatario"));
            // The certificate is valid from a day before now to a day after, so it is in force
            // when the file is verified.
            certGen.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            certGen.SetNotAfter(DateTime.UtcNow.AddDays(1));
            certGen.SetPublicKey(pair.Public);
            // The issuer and subject are the same name, and the certificate is signed with its own
            // private key, making it self-signed.
            X509Certificate cert = certGen.Generate(new Asn1SignatureFactory("SHA256WITHRSA", pair.Private));
            CmsSignedDataGenerator cms = new CmsSignedDataGenerator();
            cms.AddSigner(pair.Private, cert, CmsSignedGenerator.DigestSha256);
            // The certificate is stored inside the signature, so the verifier finds the signer's
            // certificate in the file itself.
            cms.AddCertificates(CollectionUtilities.CreateStore(new List<X509Certificate> { cert }));
            // The true argument encapsulates the content, so the .p7m carries "<Fattura/>", which
            // VerifyP7M writes to the output file.
            byte[] p7m = cms.Generate(new CmsProcessableByteArray(Encoding.UTF8.GetBytes("<Fattura/>")), true).GetEncoded();

            string dir = Path.Combine(Path.GetTempPath(), "p7m_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            try
            {
                Crypt2Wrapper crypt = new Crypt2Wrapper(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChilkatDotNet46.dll"));
                Assert.False(crypt.UnlockComponent());
                File.WriteAllBytes(Path.Combine(dir, "f.xml.p7m"), p7m);
                Assert.True(crypt.VerifyP7M(Path.Combine(dir, "f.xml.p7m"), Path.Combine(dir, "f.xml")), crypt.LastErrorText);
                Assert.Equal("<Fattura/>", File.ReadAllText(Path.Combine(dir, "f.xml")));

                // The first byte equal to 'F' anywhere in the encoding becomes 'G'. Wherever that
                // byte lies, the file no longer matches what was signed.
                p7m[Array.IndexOf(p7m, (byte)'F')] = (byte)'G';
                File.WriteAllBytes(Path.Combine(dir, "g.xml.p7m"), p7m);
                Assert.False(crypt.VerifyP7M(Path.Combine(dir, "g.xml.p7m"), Path.Combine(dir, "g.xml")));
            }
            finally
            {
                // The folder is removed in finally, so it is deleted even when an assertion fails.
                Directory.Delete(dir, true);
            }
        }
    }
}
