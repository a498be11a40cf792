// Stand-in for the component's Crypt2 class: VerifyP7M checks the signature of a CAdES/.p7m
// file with SignedCms (signature only, no certificate chain) and writes the content signed.
using System;
using System.IO;
using System.Security.Cryptography.Pkcs;
using System.Text;
using System.Text.RegularExpressions;

namespace Chilkat
{
    public class Crypt2 : ComponentBase
    {
        public bool VerifyP7M(string p7mPath, string destPath)
        {
            return Run("VerifyP7M", () =>
            {
                byte[] data = File.ReadAllBytes(p7mPath);
                // Some .p7m files hold the signed data in base64 rather than DER.
                if (data.Length > 0 && data[0] != 0x30)
                    data = Convert.FromBase64String(Regex.Replace(Encoding.ASCII.GetString(data), "-----[^-]*-----", ""));
                SignedCms cms = new SignedCms();
                cms.Decode(data);
                cms.CheckSignature(true);
                File.WriteAllBytes(destPath, cms.ContentInfo.Content);
            });
        }
    }
}
