/*
 * Sends HTML e-mail over SMTP with System.Net.Mail, either one message to a given recipient or a
 * fixed test message back to the sender's own address. Both methods check the host and sender,
 * then set credentials and SSL from the username and port before sending. Results come back as a
 * bool plus an error text, from clsErrori for missing parameters or failures outside the send
 * block. The setup code is duplicated in the two methods, so configuration changes must be made in
 * both.
 */
using System;

using System.Management;
using System.Security.Cryptography;
using System.Linq.Expressions;
using System.Net;
using System.IO;

using System.Management.Instrumentation;


using Lanveren.BusinessObject.Utilities;
using System.Net.Mail;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class ClsHelperEmail
    {
        /// <summary>
        /// Invio email (mail singola al momento)
        /// </summary>
        public static bool InvioEmail(string SmtpHost, string SmtpEmailFrom,
                                   string SmtpUsername, string SmtpPassword, string SmtpPorta,
                                   string SmtpEmailTo, string Oggetto, string testo, ref string errore)
        {
            // Cleared first, so a true result always comes with an empty error text; any value the
            // caller passed in is discarded.
            errore = "";
            try
            {
                // The host is checked before the sender, so when both are missing only the host
                // error is reported. The recipient, subject and body are not checked here.
                if (string.IsNullOrEmpty(SmtpHost))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrParametriEmailObbligatori_SmtpHost_SmtpUsername);
                    return false;
                }
                if (string.IsNullOrEmpty(SmtpEmailFrom))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrParametriEmailObbligatori_IndirizzoEmail);
                    return false;
                }

                using (SmtpClient smtp = new SmtpClient(SmtpHost))
                {
                    // Starting values: SSL off and the default network credentials of the running
                    // account.
                    smtp.EnableSsl = false;
                    smtp.UseDefaultCredentials = true;

                    // A username switches to explicit credentials with SSL on, and SmtpPassword is
                    // passed as given. Example: username set and port "25" gives SSL on, because
                    // the port step can only turn SSL on, never off.
                    if (!string.IsNullOrEmpty(SmtpUsername))
                    {
                        smtp.UseDefaultCredentials = false;
                        smtp.Credentials = new System.Net.NetworkCredential(SmtpUsername, SmtpPassword);
                        smtp.EnableSsl = true;
                    }


                    int porta;
                    // If the port is empty or not a number, it is ignored without an error and
                    // SmtpClient keeps its default port, 25. In that case SSL stays off unless a
                    // username is set.
                    if (!string.IsNullOrEmpty(SmtpPorta))
                    {
                        if (int.TryParse(SmtpPorta, out porta))
                        {
                            // Port 587 turns SSL on, as a username does. Any other port, 465
                            // included, is sent without SSL when there is no username.
                            if (porta == 587)
                            {
                                smtp.EnableSsl = true;
                            }
                            // The Port setter rejects zero or negative values. For "0", TryParse
                            // succeeds but the assignment throws outside the inner try, so the
                            // outer catch reports it.
                            smtp.Port = porta;
                        }
                    }

                    try
                    {

                        using (MailMessage mail = new MailMessage())
                        {
                            // MailAddressCollection.Add accepts a comma-separated list. A null or
                            // empty recipient throws here and comes back as raw exception text
                            // from the inner catch.
                            mail.To.Add(SmtpEmailTo);
                            mail.Subject = Oggetto;
                            mail.Body = testo;
                            mail.From = new System.Net.Mail.MailAddress(SmtpEmailFrom);
                            // The body is sent as HTML, so plain-text line breaks in testo are not
                            // shown as breaks.
                            mail.IsBodyHtml = true;


                            smtp.Send(mail);
                        }
                    }
                    catch (Exception E)
                    {
                        // errore is still empty here, so the result is just the full exception
                        // text followed by a newline.
                        errore = errore + E.ToString() + Environment.NewLine;
                        return false;
                    }
                }

                return true;
            }
            catch (Exception E)
            {
                // Reached for failures outside the inner try, such as the port setter; the
                // exception text is passed through clsErrori with the send-error code.
                errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrInvioEmail, E.ToString());
                return false;
            }
        }

        /// <summary>
        /// Invio email (mail di test)
        /// </summary>
        public static bool InvioEmailTest(string SmtpHost, string SmtpEmailFrom,
            string SmtpUsername, string SmtpPassword, string SmtpPorta, out string errore)
        {
            // Because errore is an out parameter, it must be assigned before any return; the empty
            // value is what callers see on success.
            errore = "";

            try
            {
                if (string.IsNullOrEmpty(SmtpHost))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrParametriEmailObbligatori_SmtpHost_SmtpUsername);
                    return false;
                }
                if (string.IsNullOrEmpty(SmtpEmailFrom))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrParametriEmailObbligatori_IndirizzoEmail);
                    return false;
                }

                // Applies the same SSL, credential and port rules as InvioEmail. A change to one
                // copy has to be repeated in the other for them to stay in step.
                using (SmtpClient smtp = new SmtpClient(SmtpHost))
                {
                    smtp.EnableSsl = false;
                    smtp.UseDefaultCredentials = true;

                    if (!string.IsNullOrEmpty(SmtpUsername))
                    {
                        smtp.UseDefaultCredentials = false;
                        smtp.Credentials = new System.Net.NetworkCredential(SmtpUsername, SmtpPassword);
                        smtp.EnableSsl = true;
                    }

                    int porta;
                    if (!string.IsNullOrEmpty(SmtpPorta))
                    {
                        if (int.TryParse(SmtpPorta, out porta))
                        {
                            if (porta == 587)
                            {
                                smtp.EnableSsl = true;
                            }
                            smtp.Port = porta;
                        }
                    }

                    try
                    {
                        using (MailMessage mail = new MailMessage())
                        {
                            string Oggetto = "E-mail (TEST) di Business File";

                            // The test goes to the sender's own address, with the fixed subject
                            // also used as the body, so only the host, sender, credentials and
                            // port are tested.
                            mail.To.Add(SmtpEmailFrom);
                            mail.Subject = Oggetto;
                            mail.Body = Oggetto;
                            mail.From = new System.Net.Mail.MailAddress(SmtpEmailFrom);
                            mail.IsBodyHtml = true;

                            smtp.Send(mail);
                        }
                    }
                    catch (Exception E)
                    {
                        errore = errore + E.ToString() + Environment.NewLine;
                        return false;
                    }
                }

                return true;
            }
            catch (Exception E)
            {
                errore = clsErrori.GetErrorDescription(enumErrore.clsNotifiche_ErrInvioEmail, E.ToString());
                return false;
            }
        }
    }
}
