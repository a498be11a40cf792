/*
 * Wraps key-based encryption and the GDPR password and access rules behind static helpers. The
 * license code in CodiceStr and the GDPR settings are read lazily from the first row of their
 * tables and cached in static fields. Each encrypt/decrypt wrapper turns CodiceStr into a key with
 * ClsUtilityCrypt.GetKey and hands that key to the matching ClsUtilityCrypt call. File encryption
 * and the password, expiry and inactivity checks apply their rules only when the license includes
 * GDPR_Privacy and GDPR_Modulo is true. The methods return a bool for whether they ran and give
 * their results through ref parameters; most append exception text to strErrore.
 */
using System;
using System.Linq;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public static class ClsEncryptionSecurity {

        /// <summary>
        /// Numeric codes for how a value was converted: not converted, with the proprietary scheme,
        /// or with AES.
        /// </summary>
        public enum tipiConversione : int
        {
            NonConvertito = 0,
            ConvertitoProprietario = 1,
            ConvertitoAes = 2,
        }

        /// <summary>
        /// Cached license code; the empty string means it has not been loaded yet.
        /// </summary>
        private static string _codiceStr = "";
        public static string CodiceStr
        {
            get
            {
                // While the cache is empty, every read queries KEY_DatiLicenza again, so an empty
                // table or an empty Codice keeps triggering a database read. A value assigned
                // through the setter is returned without any query.
                if (_codiceStr == string.Empty)
                {
                    // Only the first row's Codice is used; with a null or empty collection the
                    // getter returns the empty string.
                    var c = KEY_DatiLicenza.GetAllCollection();
                    if (c != null && c.Count > 0)
                    {
                        _codiceStr = c[0].Codice;
                    }
                }
                return _codiceStr;
            }
            set { _codiceStr = value; }
        }

        /// <summary>
        /// Each GDPR setting below uses null to mean "not loaded". A getter that finds its field
        /// null calls valorizzaInitGDPR, which fills all the fields at once from the same row.
        /// </summary>
        private static bool? _GDPR_Modulo = null;
        public static bool? GDPR_Modulo
        {
            get
            {
                if (_GDPR_Modulo == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_Modulo;
            }
        }
        private static int? _GDPR_GiorniScadenzaPassword = null;
        public static int? GDPR_GiorniScadenzaPassword
        {
            get
            {
                if (_GDPR_GiorniScadenzaPassword == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_GiorniScadenzaPassword;
            }
        }
        private static int? _GDPR_GiorniMaxNoLogin = null;
        public static int? GDPR_GiorniMaxNoLogin
        {
            get
            {
                if (_GDPR_GiorniMaxNoLogin == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_GiorniMaxNoLogin;
            }
        }
        private static int? _GDPR_LunghezzaMinimaPassword = null;
        public static int? GDPR_LunghezzaMinimaPassword
        {
            get
            {
                if (_GDPR_LunghezzaMinimaPassword == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_LunghezzaMinimaPassword;
            }
        }
        private static bool? _GDPR_PasswordStrong = null;
        public static bool? GDPR_PasswordStrong
        {
            get
            {
                if (_GDPR_PasswordStrong == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_PasswordStrong;
            }
        }
        private static int? _GDPR_NumeroPasswordUsate = null;
        public static int? GDPR_NumeroPasswordUsate
        {
            get
            {
                if (_GDPR_NumeroPasswordUsate == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_NumeroPasswordUsate;
            }
        }
        private static bool? _GDPR_SchedulazioniCriptate = null;
        public static bool? GDPR_SchedulazioniCriptate
        {
            get
            {
                if (_GDPR_SchedulazioniCriptate == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_SchedulazioniCriptate;
            }
        }
        private static int? _GDPR_TipologiaLogAccessi = null;
        public static int? GDPR_TipologiaLogAccessi
        {
            get
            {
                if (_GDPR_TipologiaLogAccessi == null)
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_TipologiaLogAccessi;
            }
        }
        private static string _GDPR_PathCestinoCondiviso = null;
        public static string GDPR_PathCestinoCondiviso
        {
            get
            {
                // This check uses IsNullOrEmpty, so a path stored as an empty string also triggers
                // a reload on every read.
                if (string.IsNullOrEmpty(_GDPR_PathCestinoCondiviso))
                {
                    valorizzaInitGDPR();
                }
                return _GDPR_PathCestinoCondiviso;
            }
        }


        /// <summary>
        /// Copies the first GDPR_Parametri row into every cached field. With no rows nothing is
        /// assigned, the fields stay null, and the next getter tries the load again. Because it is
        /// public, calling it again refreshes all the cached values.
        /// </summary>
        public static void valorizzaInitGDPR()
        {
            var c = GDPR_Parametri.GetAllCollection();
            if (c != null && c.Count > 0)
            {
                // Flag columns count as true only when they hold exactly "S"; "N", "s" or null all
                // give false.
                _GDPR_Modulo = c[0].ModuloGDPR == "S";
                _GDPR_GiorniScadenzaPassword = c[0].GiorniScadenzaPassword;
                _GDPR_LunghezzaMinimaPassword = c[0].LunghezzaMinimaPassword;
                _GDPR_PasswordStrong = c[0].PasswordStrong == "S";
                _GDPR_NumeroPasswordUsate = c[0].NumeroPasswordUsate;
                _GDPR_SchedulazioniCriptate = c[0].SchedulazioniCriptate == "S";
                _GDPR_TipologiaLogAccessi = c[0].TipologiaLogAccessi;
                _GDPR_PathCestinoCondiviso = c[0].PathCestinoCondiviso;
                _GDPR_GiorniMaxNoLogin = c[0].GiorniMaxNoLogin;
            }
        }



        /// <summary>
        /// Unlike the other wrappers, this one treats an empty CodiceStr as no key rather than an
        /// error. The input comes back unchanged and the call reports success. Otherwise the
        /// derived key goes to EncryptWcfDataOne.
        /// </summary>
        public static bool EncryptDataWcf(string hexData, ref string sEncryptData, ref string strErrore)
        {
            try
            {
                string skj = "";
                if (CodiceStr != "")
                {
                    // If GetKey fails, false is returned with whatever GetKey wrote into
                    // strErrore.
                    if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                    {
                        return ClsUtilityCrypt.EncryptWcfDataOne(skj, hexData, ref sEncryptData, ref strErrore);
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    sEncryptData = hexData;
                    return true;
                }
            }
            catch (Exception ex)
            {
                // Exception text is appended to any message already in strErrore, so the caller
                // can pass in accumulated errors.
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }


        /// <summary>
        /// Derives the key from CodiceStr and delegates to ClsUtilityCrypt.EncryptDataOne.
        /// ChkComplessitaPWD uses this to encrypt a candidate password before the history lookup.
        /// </summary>
        public static bool EncryptDataOne(string data, ref string sEncryptData, ref string strErrore)
        {
            try
            {
                string skj = "";
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                {
                    return ClsUtilityCrypt.EncryptDataOne(skj, data, ref sEncryptData, ref strErrore);
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }
        /// <summary>
        /// Same key derivation as EncryptDataOne, but it delegates to
        /// ClsUtilityCrypt.EncryptDataDouble.
        /// </summary>
        public static bool EncryptDataDouble(string data, ref string sEncryptData, ref string strErrore)
        {
            try
            {
                string skj = "";
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                {
                    return ClsUtilityCrypt.EncryptDataDouble(skj, data, ref sEncryptData, ref strErrore);
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }

        /// <summary>
        /// Derives the same key from CodiceStr and passes it to ClsUtilityCrypt.DecryptData.
        /// </summary>
        public static bool DecryptData(string data, ref string sDecryptData, ref string strErrore)
        {
            try
            {
                string skj = "";
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                {
                    return ClsUtilityCrypt.DecryptData(skj, data, ref sDecryptData, ref strErrore);
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }




        /// <summary>
        /// riporta i dati passati in input in chiaro se non è attivo il modulo GDPR
        /// , altrimenti codifica e riporta il tutto in output
        /// </summary>
        /// <param name="streamToBeEncrypted"></param>
        /// <param name="encryptedStream"></param>
        /// <param name="bFileCriptato"></param>
        /// <param name="strErrore"></param>
        /// <returns></returns>
        public static bool EncryptFile(Stream streamToBeEncrypted, ref Stream encryptedStream,ref bool bFileCriptato, ref string strErrore)
        {
            try
            {
                // Reset first so that every return path, including failures, reports the stream as
                // not encrypted unless encryption actually succeeds.
                bFileCriptato = false;
                //chk licenza -> GDPR_Modulo
                var licence = new ClsSecurity();
                // Encryption happens only when the license has GDPR_Privacy and GDPR_Modulo is
                // true. In the other two cases encryptedStream is set to the same Stream object
                // that was passed in.
                if (licence.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR_Privacy))
                {
                    if (GDPR_Modulo.Value == true)
                    {
                        string skj = "";
                        if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                        {
                            if (ClsUtilityCrypt.EncryptFile(skj, streamToBeEncrypted, ref encryptedStream, ref strErrore))
                            {
                                // bFileCriptato is set only here, after
                                // ClsUtilityCrypt.EncryptFile succeeds.
                                bFileCriptato = true;
                                return true;
                            }
                            else
                            {
                                return false;
                            }
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else
                    {
                        encryptedStream = streamToBeEncrypted;
                        return true;
                    }
                }
                else
                {
                    encryptedStream = streamToBeEncrypted;
                    return true;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }


        /// <summary>
        /// riporta i dati passati in input in chiaro se non è attivo il modulo GDPR
        /// , altrimenti decodifica e riporta il tutto in output
        /// </summary>
        /// <param name="streamToBeDecrypted"></param>
        /// <param name="dencryptedStream"></param>
        /// <param name="strErrore"></param>
        /// <returns></returns>
        public static bool DecryptFile(Stream streamToBeDecrypted, ref Stream dencryptedStream, ref string strErrore)
        {
            try
            {
                //chk licenza -> GDPR_Modulo
                var licence = new ClsSecurity();
                // Decryption is skipped only when the license has GDPR_Privacy and GDPR_Modulo is
                // false. If the module is not on the license, execution falls through to
                // decryption, whereas EncryptFile passes data through in that case.
                if (licence.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR_Privacy))
                {
                    if (GDPR_Modulo.Value == false)
                    {
                        dencryptedStream = streamToBeDecrypted;
                        return true;
                    }
                }
                string skj = "";
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                {
                    return ClsUtilityCrypt.DecryptFile(skj, streamToBeDecrypted, ref dencryptedStream, ref strErrore);
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }
        /// <summary>
        /// Byte-array counterpart of DecryptFile, but with no license or GDPR_Modulo check: it
        /// always derives the key and decrypts.
        /// </summary>
        public static bool DecryptByte(byte[] bytesToBeDecrypted, ref byte[] decryptedBytes, ref string strErrore)
        {
            try
            {
                string skj = "";
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref skj, ref strErrore))
                {
                    return ClsUtilityCrypt.DecryptByte(skj, bytesToBeDecrypted, ref decryptedBytes, ref strErrore);
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }


        private static bool HasLowerCaseLetter(String password)
        {
            return password.Any(c => char.IsLower(c));
        }
        private static bool HasUpperCaseLetter(String password)
        {
            return password.Any(c => char.IsUpper(c));
        }
        private static bool HasSpecialChar(String password)
        {
            // Only the characters in this string count as special; symbols such as '+' or '=' do
            // not.
            return password.IndexOfAny("!@#$%^&*?_~-£().,".ToCharArray()) != -1;
        }
        private static bool HasNumber(String password)
        {
            // char.IsNumber also accepts non-ASCII numeric characters, not just 0-9.
            return password.Any(c => char.IsNumber(c));
        }
        private static bool HasUnicode(String password)
        {
            // True for any character above 0xFF, i.e. outside Latin-1, which counts as a fifth
            // character class.
            return password.Any(c => c > 0xFF);
        }
        /// <summary>
        /// Login-less overload: it passes an empty login with bcontrollaLogin false, so the
        /// login-in-password test is skipped. The history lookup still runs with an empty login
        /// when bcontrolloStorico is set.
        /// </summary>
        public static bool ChkComplessitaPWD(string Password, bool bcontrolloStorico
                                        , ref bool bPwdOk, ref string strErrore)
        {
            return ChkComplessitaPWD(Password, "", false, bcontrolloStorico
                                        , ref bPwdOk, ref strErrore);
        }
        /// <summary>
        /// This overload always enables the check that the password does not contain the login.
        /// </summary>
        public static bool ChkComplessitaPWD(string Password, string login, bool bcontrolloStorico
                                            , ref bool bPwdOk,  ref string strErrore)
        {
            return ChkComplessitaPWD(Password,login,true,bcontrolloStorico
                                            , ref bPwdOk, ref strErrore);
        }

        /// <summary>
        /// The return value only says whether checking ran without an exception. The verdict is
        /// bPwdOk, which starts true and is cleared by each failed rule, while each failure appends
        /// its message to strErrore. The rules are minimum length, strength and password history,
        /// and all apply only when GDPR is licensed and on.
        /// </summary>
        public static bool ChkComplessitaPWD(string Password, string login, bool bcontrollaLogin, bool bcontrolloStorico
                                            , ref bool bPwdOk,  ref string strErrore)
        {
            try
            {
                bPwdOk = true;
                using (var licence = new ClsSecurity())
                {
                    if (licence.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR_Privacy))
                    {
                        if (GDPR_Modulo.Value == true)
                        {
                            if (GDPR_LunghezzaMinimaPassword != null)
                            {
                                if (GDPR_LunghezzaMinimaPassword.Value > 0)
                                {
                                    // Example: with a minimum of 8, "abc123" (length 6) fails and
                                    // the message gets the value 8 as its parameter.
                                    if (Password.Length < GDPR_LunghezzaMinimaPassword.Value)
                                    {
                                        strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.GPDR_LunghezzaMinimaPwd
                                                                , new string[] { GDPR_LunghezzaMinimaPassword.Value.ToString() })+Environment.NewLine;
                                        bPwdOk = false;
                                    }
                                }
                            }
                            if (GDPR_PasswordStrong != null)
                            {
                                if (GDPR_PasswordStrong.Value == true)
                                {
                                    bool bNoLoginIn = false;
                                    // The comparison ignores case. With an empty login, Contains
                                    // returns true for any password, so bcontrollaLogin is what
                                    // keeps the login-less overload from failing every password
                                    // here.
                                    if (Password.ToLower().Contains(login.ToLower())&& bcontrollaLogin)
                                    {
                                        strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.GPDR_PwdStrong) + System.Environment.NewLine;
                                        bNoLoginIn = true;
                                        bPwdOk = false;
                                    }
                                    // Counts how many of five character classes appear, and at
                                    // least three are required. Example: "Passw0rd" has upper
                                    // case, lower case and a digit, so it scores 3 and passes.
                                    // "password1" has only lower case and a digit, scores 2 and
                                    // fails.
                                    int iControllo = 0;
                                    if (HasUpperCaseLetter(Password)) { iControllo = iControllo + 1; }
                                    if (HasLowerCaseLetter(Password)) { iControllo = iControllo + 1; }
                                    if (HasNumber(Password)) { iControllo = iControllo + 1; }
                                    if (HasSpecialChar(Password)) { iControllo = iControllo + 1; }
                                    if (HasUnicode(Password)) { iControllo = iControllo + 1; }
                                    if (iControllo < 3)
                                    {
                                        // bNoLoginIn keeps the GPDR_PwdStrong message from being
                                        // appended twice when both strength tests fail.
                                        if (bNoLoginIn == false)
                                        {
                                            strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.GPDR_PwdStrong) + System.Environment.NewLine;
                                        }
                                        bPwdOk = false;
                                    }
                                }
                            }
                            if (bcontrolloStorico)
                            {
                                // The history check runs only for a positive count. The password
                                // is encrypted with EncryptDataOne, and PasswordUsata receives the
                                // login, the count and the encrypted value.
                                if (GDPR_NumeroPasswordUsate.Value > 0)
                                {
                                    string enPwd = "";
                                    // A failed encryption marks the password as not OK.
                                    if (EncryptDataOne(Password, ref enPwd, ref strErrore) == false)
                                    {
                                        bPwdOk = false;
                                    }
                                    if (GDPR_ElencoPassword.PasswordUsata(login, GDPR_NumeroPasswordUsate.Value, enPwd))
                                    {
                                        strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.GPDR_PwdUtilizzata) + System.Environment.NewLine;
                                        bPwdOk = false;
                                    }
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }

        /// <summary>
        /// Sets bPasswordScaduta only when GDPR is licensed and on and a positive expiry in days is
        /// configured. Age is counted in whole calendar days, ignoring the time of day. With 90
        /// days, a change made on day D counts as expired from D+90 on.
        /// </summary>
        public static bool ChkScadenzaPWD(DateTime? dtCambioPwdUtente,
                                            ref bool bPasswordScaduta, ref string strErrore)
        {
            try
            {
                bPasswordScaduta = false;
                using (var licence = new ClsSecurity())
                {
                    if (licence.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR_Privacy))
                    {
                        if (GDPR_Modulo.Value == true && GDPR_GiorniScadenzaPassword != null)
                        {
                            if (GDPR_GiorniScadenzaPassword.Value > 0)
                            {
                                if (dtCambioPwdUtente != null)
                                {
                                    bPasswordScaduta = (System.DateTime.Now.Date - dtCambioPwdUtente.Value.Date).Days 
                                                        >= GDPR_GiorniScadenzaPassword.Value;
                                }
                                // A change date later than the current moment is also treated as
                                // expired. A null change date never expires.
                                if (bPasswordScaduta == false)
                                {
                                    if (dtCambioPwdUtente != null && dtCambioPwdUtente.Value > DateTime.Now)
                                    {
                                        bPasswordScaduta = true;
                                    }
                                    else
                                    {
                                        bPasswordScaduta = false;
                                    }
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }

        /// <summary>
        /// Flags a user whose last access is older than the configured limit. It uses full
        /// timestamps and a strict greater-than, and TimeSpan.Days truncates. With a 30-day limit,
        /// an access 30 days and 23 hours ago is still allowed, and the user is flagged only after
        /// 31 whole days. A null last access is never flagged.
        /// </summary>
        public static bool ChkUltimoAccesso(DateTime? dtUltimoAccesso
                                            , ref bool bUtenteDisabilitato, ref string strErrore)
        {
            try
            {
                bUtenteDisabilitato = false;
                using (var licence = new ClsSecurity())
                {
                    if (licence.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR_Privacy))
                    {
                        if (GDPR_Modulo.Value == true && GDPR_GiorniMaxNoLogin != null)
                        {
                            if (GDPR_GiorniMaxNoLogin.Value > 0)
                            {
                                if (dtUltimoAccesso != null)
                                {
                                    bUtenteDisabilitato = (System.DateTime.Now - dtUltimoAccesso.Value).Days >
                                                        GDPR_GiorniMaxNoLogin.Value;
                                }
                                else
                                    bUtenteDisabilitato = false;
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }



        // per la verifica dei contollo-licenze sulle utenze tramite wcf vanno criptati nello stesso modo degli utenti/passwords
        // che sono memorizzate su DB
        public static bool IsUtenteValidoWcf(string login,string pwdHash, ref bool bUserValido, ref string strErrore)
        {
            try
            {
                // A true return means the lookup ran; the answer is in bUserValido. An unknown
                // login returns true with bUserValido still false.
                bUserValido = false;
                Lanveren.Model.DB.Utenti u = Utenti.GetByPk(login);
                if (u == null)
                {
                    return true;
                }
                else
                {
                    string sPwd = "";
                    // The incoming hash is passed through EncryptDataWcf so it matches the stored
                    // Utenti.Password form. When CodiceStr is empty the hash is compared
                    // unchanged.
                    if (EncryptDataWcf(pwdHash, ref sPwd, ref strErrore) == false){
                        return false;
                    }
                    else {
                        // A deactivated user ("S") puts the ClsSecurity.GetMsg text into
                        // strErrore, replacing what was there. bUserValido stays false, and the
                        // password is not compared.
                        if (u.Disattivo == "S")
                        {
                            strErrore = ClsSecurity.GetMsg("E1AF605B-5CA3-4034-A4DD-9338640FCD26");
                            return true;
                        }
                        else
                        {
                            if (u.Password != sPwd)
                            {
                                bUserValido = false;
                            }
                            else
                            {
                                bUserValido = true;
                            }
                        }
                        return true;
                    }
               }
            }
            catch (Exception ex)
            {
                // Here strErrore is overwritten with the exception text rather than appended to.
                strErrore = ex.ToString();
                return false;
            }
        }

    }
}
