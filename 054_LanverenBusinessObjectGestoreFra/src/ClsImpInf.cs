/*
 * Plain holder of settings with no logic: ten string properties and one int, all null or zero
 * after the empty constructor until a caller sets them.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsImpInf
    {
        public string Indirizzo { get; set; }
        public int Porta { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public string Mailbox { get; set; }
        public string MailboxArchivio { get; set; }
        public string NomeXMLAllegatoCertificazione { get; set; }
        public string IndirizzoPecSdi { get; set; }
        public string CodiceTrasmittente { get; set; }
        public string TestoPreavvisoNonConsegna { get; set; }
        public string PassiveCodDest { get; set; }

        public ClsImpInf() { }
    }
}
