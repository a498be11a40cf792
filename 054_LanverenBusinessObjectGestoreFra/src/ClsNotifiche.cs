/*
 * Decides which notification emails a document should trigger and sends them over SMTP.
 * chekInvioEmail reads the rules for the document's category and compares each rule's expected
 * value with the document's current field values. For an existing document it also compares
 * against the stored copy. It collects one Notifiche item per rule that fires. InvioEmail takes
 * that list, reads the SMTP settings from ClsParametri, sends one message per item, and reports
 * failures through ClsException. The expected order is chekInvioEmail first, then InvioEmail with
 * its output list.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Carries the subject, body and recipients copied from one rule that fired. Each item becomes
    /// one email.
    /// </summary>
    public class Notifiche
    {
        public string TestoOggetto { get; set; }
        public string TestoEmail { get; set; }
        public string indirizziEmail { get; set; }
    }


    public class ClsNotifiche : Cls_Base
    {
        public static object senderStatico;

        private const string NomeClasse = "ClsNotifiche";

        public ClsNotifiche() { }

        /// <summary>
        /// Costruttore. Passando l'oggetto sender
        /// nella gestione errori, verr  scritto anche il nome della pagina che si sta utilizzando.
        /// </summary>
        public ClsNotifiche(Object sender) : 
            base(sender) {}


        /// <summary>
        /// The out list is assigned before anything else, so it is never null, even when an
        /// exception follows. Returns true when at least one item was added. A null IdCategoria
        /// throws at .Value, and the catch then returns false.
        /// </summary>
        public static bool chekInvioEmail(ClsDocumento doc,out List<Notifiche> Notifiche )
        {
            Notifiche = new List<Notifiche>();
            bool HainvioEmail = false;
            
            try
            {
                ClsCampiNotifiche_Collection CampiNotifiche;
                ClsDocumento documento;
                CampiNotifiche = ClsCampiNotifiche.GetByCodiceCategoria(doc.IdCategoria.Value); 
                // IdDocumento 0 marks a document not yet saved. In that case the rule stored under
                // field number -1 fires with no value comparison.
                if (doc.IdDocumento==0)
                {
                    ClsCampiNotifiche campoNotifiche = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(doc.IdCategoria.Value, -1);
                    if (campoNotifiche!=null)
                    {
                        Notifiche notifica = new Notifiche();
                        notifica.TestoOggetto = campoNotifiche.TestoOggetto;
                        notifica.TestoEmail = campoNotifiche.TestoEmail;
                        notifica.indirizziEmail = campoNotifiche.indirizziEmail;
                        Notifiche.Add(notifica);
                        HainvioEmail = true;
                    }
                }
                // With no rules for the category, only the new-document rule above can have fired.
                if (CampiNotifiche == null) return HainvioEmail;
                if (CampiNotifiche.Count == 0) return HainvioEmail;
                // Reads the saved version of the document for the change check. This call also
                // runs when IdDocumento is 0, but its result is used only when IdDocumento is not
                // 0.
                documento = ClsDocumento.GetDocumentoById(doc.IdCategoria.Value, doc.IdDocumento.Value, false);

                foreach (ClsCampiNotifiche campoNotifiche in CampiNotifiche)
                {
                    // Rules are matched to document fields by NumCampo, taking the first match. A
                    // rule whose field has no entry in ValoriCorpo is skipped.
                    ValoriCorpoDocumento value = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == campoNotifiche.NumCampo);
                    if (value != null)
                    {
                        Boolean controllaCampo = false;
                        // Types A, N and V use exact, case-sensitive string equality. For example,
                        // "10" does not match "10.0". Field types other than A, N, V and D never
                        // fire a rule.
                        if (value.CorpoCat.Tipo.Equals("A") || value.CorpoCat.Tipo.Equals("N") || value.CorpoCat.Tipo.Equals("V"))
                        {
                            if (value.Valore == campoNotifiche.ValoreCampo)
                            {
                                controllaCampo = true;
                            }
                        }
                        if (value.CorpoCat.Tipo.Equals("D"))
                        {
                            DateTime dataConverti = new DateTime();
                            // The value is parsed with the current culture and reduced to its
                            // short date string. A value that includes a time of day still matches
                            // a rule holding just the day in that format. A value that cannot be
                            // parsed never fires.
                            if (DateTime.TryParse(value.Valore, out dataConverti))
                            {
                                if (dataConverti.ToShortDateString() == campoNotifiche.ValoreCampo)
                                {
                                    controllaCampo = true;
                                }
                            }

                        }
                        // For an existing document, a rule fires only when the value changed.
                        // Saving again with the same matching value sends nothing, while changing
                        // the field to that value does send.
                        if (controllaCampo == true)
                        {
                            //in update confrontiamo il campo col documento letto in data base
                            if (doc.IdDocumento != 0)                            {
                                // If the stored document cannot be read or has no value for this
                                // field, the field counts as changed and the rule fires.
                                ValoriCorpoDocumento valoreSalvato = documento == null || documento.ValoriCorpo == null ? null : documento.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == campoNotifiche.NumCampo);
                                if (valoreSalvato != null && valoreSalvato.Valore == value.Valore)                                {                                    
                                        controllaCampo = false;
                                }
                            }
                        }
                        // Each rule that fires adds its own item, so two matching rules produce
                        // two emails even when their recipients are the same.
                        if (controllaCampo == true)
                        {
                            Notifiche notifica = new Notifiche();
                            notifica.TestoOggetto = campoNotifiche.TestoOggetto;
                            notifica.TestoEmail = campoNotifiche.TestoEmail;
                            notifica.indirizziEmail = campoNotifiche.indirizziEmail;
                            Notifiche.Add(notifica);
                            HainvioEmail = true;
                        }

                    }
                }


                return HainvioEmail;
                
            }
            catch (Exception ex)
            {
                // Returns the flag as it stood when the exception occurred. The out list keeps any
                // items already added.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "chekInvioEmail");
                return HainvioEmail;
            }
        }

        /// <summary>
        /// A null or empty list returns true, because having nothing to send counts as success. A
        /// missing SMTP host or sender address returns false, and nothing is sent.
        /// </summary>
        public static bool InvioEmail(List<Notifiche> ElencoNotifiche)
        {
            bool invioEmail = false;
            try
            {
                if (ElencoNotifiche == null)
                {
                    return true;
                }
                if (ElencoNotifiche.Count == 0)
                {
                    return true;
                }
                ClsParametri Parametri = ClsParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(Parametri.SmtpHost))
                {
                    ClsException.GestException(enumErrore.EmailInvioHostMancante, enumErrorType.ERRORE);
                    return false;
                }
                if (string.IsNullOrEmpty(Parametri.SmtpEmailFrom))
                {
                    ClsException.GestException(enumErrore.EmailInvioMittenteMancante, enumErrorType.ERRORE);
                    return false;
                }

                // A single SmtpClient serves every message and is disposed once they have all been
                // attempted.
                using (System.Net.Mail.SmtpClient SmtpServer = new System.Net.Mail.SmtpClient(Parametri.SmtpHost))
                {

                    SmtpServer.EnableSsl = false;
                    // Without a configured username, the process's default credentials are used
                    // and SSL stays off.
                    SmtpServer.UseDefaultCredentials = true;
                    if (!string.IsNullOrEmpty(Parametri.SmtpUsername))
                    {
                        SmtpServer.UseDefaultCredentials = false;
                        SmtpServer.Credentials = new System.Net.NetworkCredential(Parametri.SmtpUsername, Parametri.SmtpPassword);
                        SmtpServer.EnableSsl = true;
                    }
                    int Porta;
                    // A missing or non-numeric port keeps SmtpClient's default port. A username or
                    // port 587 turns SSL on, which SmtpClient carries out as STARTTLS; otherwise the
                    // mail is sent without encryption.
                    if (!string.IsNullOrEmpty(Parametri.SmtpPorta) && Int32.TryParse(Parametri.SmtpPorta, out Porta))
                    {
                        if (Porta == 587)
                        {
                            SmtpServer.EnableSsl = true;
                        }
                        SmtpServer.Port = Porta;
                    }
                    string errors = string.Empty;
                    // Each message has its own try block, so one failure does not stop the rest.
                    // Errors are collected and logged once. The method returns false if any
                    // message failed, even when others were delivered.
                    foreach (Notifiche Notifica in ElencoNotifiche)
                    {
                        using (System.Net.Mail.MailMessage mail = new System.Net.Mail.MailMessage())
                        {
                            try
                            {

                                // An empty or malformed address makes this call throw. That counts
                                // only as a failure of this one item.
                                mail.To.Add(Notifica.indirizziEmail);
                                mail.Subject = Notifica.TestoOggetto;
                                mail.Body = Notifica.TestoEmail;
                                mail.From = new System.Net.Mail.MailAddress(Parametri.SmtpEmailFrom);
                                SmtpServer.Send(mail);

                            }
                            catch (Exception Ex)
                            {
                                errors += Ex.ToString() + Environment.NewLine;


                            }
                        }
                    }
                    if (!string.IsNullOrEmpty(errors))
                    {
                        ClsException.GestException(enumErrore.EmailInvioFallito, enumErrorType.ERRORE, errors);
                        invioEmail = false;
                    }
                    else
                    {
                        invioEmail = true;
                    }
                }


                return invioEmail;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "InvioEmail");
                return false;
            }
        }

    }

}
