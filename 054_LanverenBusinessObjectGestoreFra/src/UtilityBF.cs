/*
 * Shared static helpers for the business file layer. They provide a cached per-user local folder
 * and build SQL field lists or conditions from a business object's saved-document fields. They
 * also send email through the SMTP settings in ClsParametri, check addresses, forward Outlook log
 * entries and locate the Chilkat assembly for the process bitness. get_ListFildsOggettiBus relies
 * on formatValue, which asks DB_InfoBus for each column's SQL type to choose quoting. InvioEmail
 * checks each recipient with IsValidEmailAddress. The only state kept between calls is the cached
 * local path.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Mail;
using System.Runtime.InteropServices;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class UtilityBF
    {
        /// <summary>
        /// Joiner placed between entries by get_ListFildsOggettiBus: TSComma gives " , " and TSAnd
        /// gives " And ".
        /// </summary>
        public enum TypeSep
        {
            TSComma,
            TSAnd
        }

        /// <summary>
        /// Operator written after each field name. Equals and NotEquals also append the row's value
        /// formatted by formatValue, and NotOperat writes the bare name.
        /// </summary>
        public enum TypeOperat
        {
            NotIsNull,
            IsNull,
            Equals,
            NotEquals,
            NotOperat
        }

        private const string notIsNull = "  Is Not null ";
        private const string isNull = " Is null ";
        private const string equals = " = ";
        private const string notEquals = " <> ";
        private const string sepComma = " , ";
        private const string sepAnd = " And ";

        /// <summary>
        /// Cache for PATH_LOCAL_USER. A null or empty value makes the next read resolve the folder
        /// again, and because the field is internal it can be cleared from the same assembly.
        /// </summary>
        internal static string pathLocalUser;
        public static string PATH_LOCAL_USER
        {
            get
            {
                if (pathLocalUser == string.Empty || pathLocalUser == null)
                {
                    try
                    {
                        string pathLU = string.Empty;
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PathLocalUser, ClsFramework.CodiceDitta, ClsFramework.Login, out pathLU);
                        if (string.IsNullOrEmpty(pathLU))
                        {
                            pathLocalUser = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
                        }
                        else
                        {
                            pathLocalUser = pathLU;
                        }
                    }
                    catch
                    {
                        pathLocalUser = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
                    }
                    pathLocalUser += string.Format(@"\BusinessFile\{0}", ClsFramework.Login);
                    if (!Directory.Exists(pathLocalUser))
                        Directory.CreateDirectory(pathLocalUser);
                }
                return pathLocalUser;
            }
        }

        /// <summary>
        /// Builds a fragment from the comma-separated CampiSalvataggioDoc, skipping names listed in
        /// EscludiFileds by exact, case-sensitive match. Names are not trimmed, so "A, B" yields "
        /// B". For example, fields "A,B,C" with "B" excluded, TSAnd and Equals, where A is an int 5
        /// and C a varchar x, give "A = 5 And C = 'x'". dtr is read only for Equals and NotEquals.
        /// </summary>
        public static string get_ListFildsOggettiBus(ClsBusOggetti oOggettiBus, TypeSep typeSep, TypeOperat typeOp, DataRow dtr, string dbAlternativo, params string[] EscludiFileds)
        {
            System.Text.StringBuilder sbReturn = new System.Text.StringBuilder();
            bool bTrovato = false;
            try
            {
                string[] nomiCampi = oOggettiBus.CampiSalvataggioDoc.Split(',');

                for (int j = 0; j < nomiCampi.Length; j++)
                {
                    foreach (var nameFild in EscludiFileds)
                    {
                        if (nameFild.ToString().Equals(nomiCampi[j]))
                        {
                            bTrovato = true;
                            break;
                        }
                    }

                    if (bTrovato)
                    {
                        bTrovato = false;
                        continue;
                    }
                    // The separator goes before every entry except the first; the builder being
                    // non-empty marks that an entry already exists.
                    if (sbReturn.ToString().Length > 0)
                    {
                        if (typeSep == TypeSep.TSAnd)
                            sbReturn.Append(sepAnd); else sbReturn.Append(sepComma);
                    }
                    switch (typeOp)
                    {
                        case TypeOperat.NotIsNull:
                            sbReturn.Append(nomiCampi[j] + " " + notIsNull);
                            break;
                        case TypeOperat.IsNull:
                            sbReturn.Append(nomiCampi[j] + " " + isNull);
                            break;
                        case TypeOperat.Equals:
                            sbReturn.Append(nomiCampi[j] + equals + formatValue(oOggettiBus.TabellaGestionale, nomiCampi[j].ToString(), dbAlternativo, dtr[nomiCampi[j]].ToString()));
                            break;
                        case TypeOperat.NotEquals:
                            sbReturn.Append(nomiCampi[j] + notEquals + formatValue(oOggettiBus.TabellaGestionale, nomiCampi[j].ToString(), dbAlternativo, dtr[nomiCampi[j]].ToString()));
                            break;
                        case TypeOperat.NotOperat:
                            sbReturn.Append(nomiCampi[j]);
                            break;
                    }
                }
                return sbReturn.ToString();
            }
            catch (Exception ex)
            {
                // Any failure is rethrown as a new Exception whose message is the original stack
                // trace; the original message and type are not kept.
                throw new Exception(ex.StackTrace.ToString());
            }
        }

        /// <summary>
        /// Formats a value by the column's SQL type. Numbers are written with a '.' decimal point,
        /// and an empty number or date becomes NULL. Strings are
        /// quoted with single quotes doubled (O'Neil becomes 'O''Neil'). Dates keep only
        /// yyyy-MM-dd, parsed with the current culture. Any other type returns "".
        /// </summary>
        private static string formatValue(string NameTable, string nameField, string DBAlternativo, string value)
        {
            string valMetaData = DB_InfoBus.ChekCampo(NameTable, nameField, DBAlternativo);
            string valReturn = "";
            switch (valMetaData.ToLower())
            {
                case "bigint":
                case "numeric":
                case "bit":
                case "smallint":
                case "decimal":
                case "smallmoney":
                case "int":
                case "tinyint":
                case "money":
                    decimal num;
                    // With an Italian current culture, "1.234,5" parses to 1234.5 and is written
                    // as 1234.5. Text that does not parse is inserted unchanged and unquoted.
                    if (string.IsNullOrEmpty(value))
                        valReturn = "NULL";
                    else if (decimal.TryParse(value, NumberStyles.Number, CultureInfo.CurrentCulture, out num))
                        valReturn = num.ToString(CultureInfo.InvariantCulture);
                    else
                        valReturn = value;
                    break;
                case "varchar":
                case "nvarchar":
                case "char":
                case "text":
                    valReturn = "'" + (value ?? string.Empty).Replace("'", "''") + "'";
                    break;
                case "date":
                case "smalldatetime":
                case "datetime":
                    if (string.IsNullOrEmpty(value))
                        valReturn = "NULL";
                    else
                        valReturn = "'" + Convert.ToDateTime(value).ToString("yyyy-MM-dd") + "'";
                    break;
            }
            return valReturn;
        }

        /// <summary>
        /// Sends one message and reports every failure through ClsException before returning false.
        /// The checks run in order: recipients present, SMTP host set, sender address set. Each
        /// recipient is then checked before the mail is sent.
        /// </summary>
        public static bool InvioEmail(string destinatari, List<string> fileDaAllegare, string oggetto, string corpoEmail)
        {
            try
            {
                if (string.IsNullOrEmpty(destinatari))
                {
                    ClsException.GestException(enumErrore.E_256, enumErrorType.ERRORE);
                    return false;
                }

                ClsParametri par = ClsParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(par.SmtpHost))
                {
                    //raise error
                    ClsException.GestException(enumErrore.E_2625, enumErrorType.ERRORE);
                    return false;

                }
                if (string.IsNullOrEmpty(par.SmtpEmailFrom))
                {
                    //raise error
                    ClsException.GestException(enumErrore.E_137, enumErrorType.ERRORE);
                    return false;
                }

                // SSL starts off and default credentials are used. A non-empty SmtpUsername
                // switches to the stored username and password and turns SSL on.
                using (var smtpClient = new SmtpClient(par.SmtpHost))
                {
                    smtpClient.EnableSsl = false;
                    smtpClient.UseDefaultCredentials = true;
                    if (!string.IsNullOrEmpty(par.SmtpUsername))
                    {
                        smtpClient.UseDefaultCredentials = false;//set your server credentials
                        smtpClient.Credentials = new System.Net.NetworkCredential(par.SmtpUsername, par.SmtpPassword);
                        smtpClient.EnableSsl = true;
                    }

                    int p;
                    // When SmtpPorta is empty or not numeric, the client's default port stays. SSL
                    // is switched on for 587 and whenever SmtpUsername is set.
                    if (!string.IsNullOrEmpty(par.SmtpPorta) && int.TryParse(par.SmtpPorta, out p))
                    {
                        if (p == 587)
                        {
                            smtpClient.EnableSsl = true;
                        }
                        smtpClient.Port = p;
                    }
                    using (var mail = new MailMessage())
                    {
                        // Recipients are split on ';' and trimmed, and blank entries are skipped.
                        // The first address that fails the check stops the send with E_927 naming
                        // that address.
                        foreach (var item in destinatari.Split(';'))
                        {
                            if (item.Trim() != "")
                            {
                                if (!UtilityBF.IsValidEmailAddress(item.Trim()))
                                {
                                    ClsException.GestException(enumErrore.E_927, enumErrorType.ERRORE, item.Trim());
                                    return false;
                                }
                                mail.To.Add(item.Trim());
                            }
                        }

                        // Duplicate paths are dropped by exact string comparison; a null list ends
                        // in the outer catch and returns false.
                        fileDaAllegare = fileDaAllegare.Distinct().ToList();
                        fileDaAllegare.ForEach((x) =>
                        {
                            mail.Attachments.Add(new System.Net.Mail.Attachment(x));
                        });
                        mail.Subject = oggetto;
                        mail.Body = corpoEmail;
                        mail.From = new MailAddress(par.SmtpEmailFrom);
                        // Send failures are reported as E_2162 with the exception text. Other
                        // failures reach the outer catch and are reported as the exception itself.
                        try
                        {
                            smtpClient.Send(mail);
                        }
                        catch (Exception expt)
                        {
                            ClsException.GestException(enumErrore.E_2162, enumErrorType.ERRORE, expt.ToString());
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE);
            }
            return false;
        }

        /// <summary>
        /// Accepts whatever the MailAddress constructor parses; only FormatException is turned into
        /// false.
        /// </summary>
        public static bool IsValidEmailAddress(string emailaddress)
        {
            try
            {
                MailAddress m = new MailAddress(emailaddress);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
        }

        /// <summary>
        /// Passes all arguments unchanged to EntityDinamica.LogOutlook.
        /// </summary>
        public static void LogOutlook(string emailID, string utente, string ditta, DateTime dataCreazione, string pathCartellaTemp, string parametri, string tipoArch, string nomeFile, string datiEmail, bool elaborazione)
        {
            EntityDinamica.LogOutlook(emailID, utente, ditta, dataCreazione, pathCartellaTemp, parametri, tipoArch, nomeFile, datiEmail, elaborazione);
        }

        /// <summary>
        /// An 8-byte IntPtr means a 64-bit process, so the x64 copy of the Chilkat assembly under
        /// PATH_APPLICAZIONE is returned; otherwise the x32 copy is returned.
        /// </summary>
        public static string PathChilkat()
        {
            if (Marshal.SizeOf(typeof(IntPtr)) == 8)
                return Path.Combine(ClsFramework.PATH_APPLICAZIONE, "x64\\ChilkatDotNet46.dll");
            else
                return Path.Combine(ClsFramework.PATH_APPLICAZIONE, "x32\\ChilkatDotNet46.dll");
        }
    }
}
