// The mail data the add-in hands to elrozo.exe (063) as an XML file: the members the add-in fills.
namespace UtilityOutlook
{
    public class OutlookIntegrazione
    {
        public string MsgID { get; set; }
        public string DataCreazione { get; set; }
        public string PathFile { get; set; }
        public string PathCartellaTmp { get; set; }
        public string Sender { get; set; }
        public string[] Receives { get; set; }
        public string MailCreationTime { get; set; }
        public string MailSenderReceived { get; set; }
        public string X_Riferimento_Message_ID { get; set; }
        public string X_Ricevuta { get; set; }
        public string MailEntryID { get; set; }
        public string Oggetto { get; set; }
        public string MailBody { get; set; }
    }
}
