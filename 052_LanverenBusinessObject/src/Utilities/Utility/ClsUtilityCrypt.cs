/*
 * Encrypts strings, byte arrays and whole streams, and reverses them, with a key string that
 * GetKey derives from a code. The caller gets the key from GetKey first and passes that same
 * Base64 string to every other method, which decodes it on each call. Cripta and Decripta do all
 * the AES work on byte arrays. The public methods only convert text to UTF-8, turn the result into
 * Base64, hex or a MemoryStream, and catch exceptions.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Cifratura dei dati e dei file (AES-256, CBC, vettore iniziale casuale in testa al dato cifrato).
    /// La chiave si ricava dal codice passato a GetKey; i metodi riportano l'errore in strErrore e
    /// restituiscono false invece di sollevare eccezioni.
    /// </summary>
    public static class ClsUtilityCrypt
    {
        private const string PREFISSO_FILE_CRIPTATO = "ENCR_";
        /// <summary>
        /// The salt and iteration count are fixed, so the same code always derives the same key and
        /// data encrypted in one run can be decrypted in another.
        /// </summary>
        private static readonly byte[] SALE = Encoding.ASCII.GetBytes("Lanveren.ClsUtilityCrypt");

        /// <summary>
        /// Ricava dal codice la chiave (Base64 di 32 byte) da usare con gli altri metodi.
        /// </summary>
        public static bool GetKey(string codice, ref string chiave, ref string strErrore)
        {
            try
            {
                // A null or empty code fails with a message, and chiave is left as it was.
                if (string.IsNullOrEmpty(codice))
                {
                    strErrore = "Codice per la chiave di cifratura non presente.";
                    return false;
                }
                // The 32 bytes taken make an AES-256 key, so chiave comes out as 44 Base64
                // characters.
                using (var derivata = new Rfc2898DeriveBytes(codice, SALE, 10000))
                {
                    chiave = Convert.ToBase64String(derivata.GetBytes(32));
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        public static bool EncryptDataOne(string chiave, string data, ref string sEncryptData, ref string strErrore)
        {
            try
            {
                // Null data is encrypted as the empty string. For 5 bytes of UTF-8, padding gives
                // 16, the IV adds 16, and the 32 bytes become 44 Base64 characters.
                sEncryptData = Convert.ToBase64String(Cripta(chiave, Encoding.UTF8.GetBytes(data ?? "")));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Cifra due volte: il risultato della prima cifratura viene cifrato di nuovo.
        /// </summary>
        public static bool EncryptDataDouble(string chiave, string data, ref string sEncryptData, ref string strErrore)
        {
            string primo = "";
            // If the first pass fails, strErrore already holds its message and sEncryptData is not
            // touched.
            if (!EncryptDataOne(chiave, data, ref primo, ref strErrore))
                return false;
            // The second pass encrypts the first pass's Base64 text: 44 characters pad to 48
            // bytes, plus the IV make 64, which is 88 characters. Each DecryptData call removes
            // one layer, so the original text needs two calls.
            return EncryptDataOne(chiave, primo, ref sEncryptData, ref strErrore);
        }

        /// <summary>
        /// Come EncryptDataOne, con il risultato in esadecimale (adatto al trasporto verso i servizi).
        /// </summary>
        public static bool EncryptWcfDataOne(string chiave, string hexData, ref string sEncryptData, ref string strErrore)
        {
            try
            {
                // The input is encoded as UTF-8 text, as in EncryptDataOne; only the output is
                // hexadecimal, two uppercase digits per byte, so 32 bytes give 64 characters.
                byte[] cifrato = Cripta(chiave, Encoding.UTF8.GetBytes(hexData ?? ""));
                StringBuilder sb = new StringBuilder(cifrato.Length * 2);
                foreach (byte b in cifrato)
                    sb.Append(b.ToString("X2"));
                sEncryptData = sb.ToString();
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Decifra un dato prodotto da EncryptDataOne (se è stato cifrato due volte, una volta sola).
        /// </summary>
        public static bool DecryptData(string chiave, string data, ref string sDecryptData, ref string strErrore)
        {
            try
            {
                // Empty or null input returns "" as success without using the key.
                if (string.IsNullOrEmpty(data))
                {
                    sDecryptData = "";
                    return true;
                }
                // Bad Base64 in data or key, a key of a length AES rejects, and a failed
                // decryption all throw here and end up in strErrore.
                sDecryptData = Encoding.UTF8.GetString(Decripta(chiave, Convert.FromBase64String(data)));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        public static bool DecryptByte(string chiave, byte[] bytesToBeDecrypted, ref byte[] decryptedBytes, ref string strErrore)
        {
            try
            {
                // A null array or one shorter than the IV makes Decripta throw, so the result is
                // false with its message.
                decryptedBytes = Decripta(chiave, bytesToBeDecrypted);
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Cifra tutto il flusso in ingresso; il flusso in uscita è un MemoryStream posizionato all'inizio.
        /// </summary>
        public static bool EncryptFile(string chiave, Stream streamToBeEncrypted, ref Stream encryptedStream, ref string strErrore)
        {
            try
            {
                // The whole input is held in memory, the input stream is not closed here, and the
                // new MemoryStream starts at position 0.
                encryptedStream = new MemoryStream(Cripta(chiave, LeggiTutto(streamToBeEncrypted)));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        public static bool DecryptFile(string chiave, Stream streamToBeDecrypted, ref Stream decryptedStream, ref string strErrore)
        {
            try
            {
                decryptedStream = new MemoryStream(Decripta(chiave, LeggiTutto(streamToBeDecrypted)));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Nome del file senza il prefisso che ne indica la cifratura.
        /// </summary>
        public static string GetFileWithoutENCR(string nomeFile)
        {
            if (string.IsNullOrEmpty(nomeFile))
                return nomeFile;
            // Replace removes every occurrence, not only a leading one, and is case-sensitive:
            // "ENCR_fattura.pdf" becomes "fattura.pdf" and "a_ENCR_b" becomes "a_b".
            return nomeFile.Replace(PREFISSO_FILE_CRIPTATO, "");
        }

        private static byte[] LeggiTutto(Stream s)
        {
            // A seekable stream is rewound so all of it is read even if the caller left it at the
            // end; a non-seekable stream is read from where it stands.
            if (s.CanSeek)
                s.Position = 0;
            using (MemoryStream ms = new MemoryStream())
            {
                s.CopyTo(ms);
                return ms.ToArray();
            }
        }

        private static byte[] Cripta(string chiave, byte[] dati)
        {
            using (Aes aes = Aes.Create())
            {
                aes.Key = Convert.FromBase64String(chiave);
                // A new random IV on each call makes the same data and key give a different result
                // each time, so equal ciphertexts cannot be used to spot equal plaintexts.
                aes.GenerateIV();
                using (ICryptoTransform enc = aes.CreateEncryptor())
                {
                    // With the default PKCS7 padding, the output is rounded up to the next
                    // multiple of 16 and always grows: 16 bytes in give 32 out.
                    byte[] cifrato = enc.TransformFinalBlock(dati, 0, dati.Length);
                    byte[] res = new byte[aes.IV.Length + cifrato.Length];
                    Buffer.BlockCopy(aes.IV, 0, res, 0, aes.IV.Length);
                    Buffer.BlockCopy(cifrato, 0, res, aes.IV.Length, cifrato.Length);
                    return res;
                }
            }
        }

        private static byte[] Decripta(string chiave, byte[] dati)
        {
            using (Aes aes = Aes.Create())
            {
                aes.Key = Convert.FromBase64String(chiave);
                // BlockSize is 128 bits, so the IV is the first 16 bytes, and shorter input cannot
                // hold one.
                byte[] iv = new byte[aes.BlockSize / 8];
                if (dati == null || dati.Length < iv.Length)
                    throw new CryptographicException("Dato cifrato non valido.");
                Buffer.BlockCopy(dati, 0, iv, 0, iv.Length);
                aes.IV = iv;
                using (ICryptoTransform dec = aes.CreateDecryptor())
                {
                    // Only the bytes after the IV are decrypted, and the padding is checked and
                    // removed here.
                    return dec.TransformFinalBlock(dati, iv.Length, dati.Length - iv.Length);
                }
            }
        }
    }
}
