/*
 * Re-saves the stored passwords of several kinds of configuration records so they end up
 * converted, and builds a readable report of the outcome. ConvertiPwd first requires a license row
 * with a non-empty Codice. It then walks business connections, FE parameters, mail parameters, the
 * single general parameters record and finally users, in that order. Each record carries a marker
 * where 2 means already converted; those records are only logged, and the rest are re-saved
 * through their own update method. The log and error texts are passed by reference and grow as the
 * run proceeds, while one boolean tracks whether every attempted record succeeded.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsGDPR_Helper
    {
        /// <summary>
        /// Returns true only when every record that needed converting was saved without error.
        /// Records already marked 2 and empty categories do not count against it. A failure on one
        /// record is caught inside its loop, so the remaining records and categories are still
        /// processed. strErrore is appended to, except on the license checks, where it is replaced.
        /// </summary>
        public static bool ConvertiPwd(ref string log, ref string strErrore)
        {
            // Starts true and is only ever cleared, by a per-record failure; nothing sets it back.
            bool convertitoCompletamente = true;

            try
            {
                Lanveren.Model.DB.KEY_DatiLicenza_Collection dati = Lanveren.Model.DB.KEY_DatiLicenza.GetAllCollection();

                // Without at least one license row nothing is converted: the message goes to both
                // outputs and false is returned before any record is touched.
                if (dati == null || dati.Count == 0)
                {
                    log = "Valorizzare la licenza." + Environment.NewLine;
                    strErrore = log;
                    return false;
                }

                // Only the first license row is checked, and its Codice must be non-empty for the
                // conversion to go ahead.
                if (String.IsNullOrEmpty(dati[0].Codice))
                {
                    log = "Valorizzare la licenza." + Environment.NewLine;
                    strErrore = log;
                    return false;
                }

                #region " Conversione "
                // Assignment, not append: any text the caller had in log is discarded here.
                log = "INIZIO CONVERSIONE PASSWORD." + Environment.NewLine;

                #region " Convertiamo le password delle connessioni "
                ClsBusConnessioni objBusConn = new ClsBusConnessioni();
                ClsBusConnessioni.BUS_Connessioni_Collection connessioniCollection = objBusConn.GetAllCollection();

                if (connessioniCollection != null && connessioniCollection.Count > 0)
                {
                    log = log + "\tConnessioni Business:" + Environment.NewLine;
                    foreach (ClsBusConnessioni b in connessioniCollection)
                    {
                        // A marker of 2 means the connection was already converted; every other
                        // value sends it through Update.
                        if (b.Converita != 2)
                        {
                            log = log + "\tData base azienda: '" + b.AziendaBusiness + "'";
                            try
                            {
                                // Saving the connection is the step this method counts as
                                // converting its password; the two false arguments are passed as
                                // they stand.
                                b.Update(false, false);
                            }
                            catch (Exception eErr)
                            {
                                // The failure is recorded in both outputs with the full exception
                                // text, and the loop moves on to the next connection.
                                strErrore = strErrore + " Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                                log = log + " password non convertita. Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                                convertitoCompletamente = false;
                            }
                        }
                        else
                        {
                            log = log + "\tData base azienda: '" + b.AziendaBusiness + "' precedentemente convertito." + Environment.NewLine;
                        }
                    }
                }
                else
                {
                    log = log + "\tConnessioni Business non presenti." + Environment.NewLine;
                }
                #endregion

                #region " Convertiamo le password dei parametri FE "
                
                ClsFE_Parametri.GetAllCollection();

                ClsFE_Parametri_Collection feParCol = ClsFE_Parametri.GetAllCollection();
                if (feParCol != null && feParCol.Count > 0)
                {
                    log = log + "\tDitte impronte informatica:" + Environment.NewLine;
                    foreach (ClsFE_Parametri pEasy in feParCol)
                    {
                        log = log + "\tDitte impronte informatica: '" + pEasy.DittaZalveNix + "'";
                        // A parameter row is re-saved if any one of its three markers is not yet
                        // 2; only a row with all three at 2 is skipped. For example, markers 2, 2
                        // and 1 still trigger Update.
                        if (pEasy.ConveritaDocEasy != 2 || pEasy.ConveritaPec != 2 || pEasy.ConveritaPecPassive != 2)
                        {
                            try
                            {
                                pEasy.Update();
                                log = log + " fe parametri password convertita." + Environment.NewLine;
                            }
                            catch (Exception eErr)
                            {

                                strErrore = strErrore + " Errore nella criptazione della pwd fe parametri: " + eErr.ToString() + Environment.NewLine;
                                log = log + " password non convertita. Errore nella criptazione della pwd fe parametri: " + eErr.ToString() + Environment.NewLine;
                                convertitoCompletamente = false;
                            }
                        }
                        else
                        {
                            log = log + "\tPassword dei parametri precedentemente convertita." + Environment.NewLine;
                        }
                    }
                }
                else
                {
                    log = log + "\tDitte impronte informatica non presenti." + Environment.NewLine;
                }

                #endregion

                #region " Convertiamo le password dei parametri delle mail "
                ClsMail_Parametri_Collection mailParametri = ClsMail_Parametri.GetAllCollection();
                if (mailParametri != null && mailParametri.Count > 0)
                {
                    log = log + "\tMail Pec :" + Environment.NewLine;
                    foreach (ClsMail_Parametri p in mailParametri)
                    {
                        // The marker may be null here; a null marker, like any value other than 2,
                        // means the mail record still needs converting.
                        if (p.Converita == null || p.Converita != 2)
                        {
                            log = log + "\tMail: '" + p.indirizzoMittente + "'";
                            string err = "";
                            // This Update reports failure through its return value rather than an
                            // exception: -1 means it failed and err holds the reason, and any
                            // other value counts as success.
                            if (p.Update(out err) != -1)
                            {
                                log = log + " password convertita." + Environment.NewLine;
                            }
                            else
                            {
                                strErrore = strErrore + " Errore nella criptazione della pwd Mail: " + err + Environment.NewLine;
                                log = log + " password non convertita. Errore nella criptazione della pwd Mail: " + err + Environment.NewLine;
                                convertitoCompletamente = false;
                            }
                        }
                        else
                        {
                            log = log + "\tMail: '" + p.indirizzoMittente + "' precedentemente convertito." + Environment.NewLine;
                        }

                    }
                }
                else
                {
                    log = log + "\tMail Pec non presenti." + Environment.NewLine;
                }
                #endregion

                #region " Convertiamo le password dei parametri "
                // One general parameters record is handled, not a collection. If it comes back
                // null, reading its markers throws and the outer catch ends the run with false
                // before users are reached.
                ClsParametri param = ClsParametri.GetRecordParametri();
                log = log + "\tParametri :" + Environment.NewLine;
                // Skipped only when both the SMTP and the security markers are already 2; if
                // either is not, the record is re-saved.
                if (!(param.ConveritaSMTP == 2 && param.ConveritaSicurezza == 2))
                {
                    try
                    {
                        param.Update();
                        log = log + " password parametri converite." + Environment.NewLine;
                    }
                    catch (Exception eErr)
                    {
                        strErrore = strErrore + " Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                        log = log + " password non converita. Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                        convertitoCompletamente = false;
                    }
                }
                else
                {
                    log = log + "\tParametri precedentemente convertiti." + Environment.NewLine;
                }
                #endregion

                #region " Vediamo per ogni utenti "
                List<ClsUtenti> utenti = new List<ClsUtenti>();

                // The list created just above is replaced by the out argument; the true flag is
                // passed as it stands.
                ClsUtenti.GetUtenti(out utenti, true);

                foreach (ClsUtenti u in utenti)
                {
                    if (u.Converita == null || u.Converita != 2)
                    {
                        log = log + "\tUtente: '" + u.Login + "'";
                        string pwd = u.Password;
                        // A marker of 1 means the stored password is first decrypted with
                        // ClsCrypt.GetPasswordDecrypt; for other unconverted markers, such as null
                        // or 0, the stored value is written back as it is.
                        if (u.Converita == 1)
                        {
                            pwd = Utility.ClsCrypt.GetPasswordDecrypt(pwd);
                        }

                        try
                        {
                            // Writing the password back and calling SetUtente is the step the
                            // following success message treats as the conversion.
                            u.Password = pwd;
                            u.SetUtente();
                            log = log + " password convertita." + Environment.NewLine;
                        }
                        catch (Exception eErr)
                        {
                            strErrore = strErrore + " Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                            log = log + " password non converita. Errore nella criptazione della pwd: " + eErr.ToString() + Environment.NewLine;
                            convertitoCompletamente = false;
                        }
                    }
                    else
                    {
                        log = log + "\tUtente: '" + u.Login + "' precedentemente convertito." + Environment.NewLine;
                    }
                }
                #endregion

                #endregion
                
                // Reached after all five categories; false here means at least one record failed,
                // and the log lists each outcome.
                return convertitoCompletamente;

            }
            catch (System.Exception eccezione)
            {
                // An exception outside the per-record handlers, such as one raised while loading a
                // collection, ends the run at once; log keeps whatever was written so far and only
                // strErrore receives the exception.
                strErrore = strErrore + eccezione.ToString() + Environment.NewLine;
                return false;
            }
        }
    }

}
