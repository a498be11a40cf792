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
        public string UsaCategoriaForzata { get; set; }
        public string BloccaOggettoBusiness { get; set; }
        public OutlookIntegrazioneImpostazioni impostazioni { get; set; }
    }

    // The settings part (element names as elrozo.exe reads them, 063 UtilityOutlook.cs): user and company,
    // window shown, automatic save, archiving by category, the ERP objects with their key fields.
    public class OutlookIntegrazioneImpostazioni
    {
        public string utente { get; set; }
        public string ditta { get; set; }
        public string VisualizzaScelte { get; set; }
        public string SalvataggioAutomatico { get; set; }
        public string ArchiviazioneByCategoria { get; set; }
        public OutlookIntegrazioneImpostazioniOggettoBUS[] BUSNESS { get; set; }
    }

    public class OutlookIntegrazioneImpostazioniOggettoBUS
    {
        public string codOggetto { get; set; }
        public string principale { get; set; }
        public OutlookIntegrazioneImpostazioniOggettoBUSAttributo[] ChiaveBus { get; set; }
    }

    public class OutlookIntegrazioneImpostazioniOggettoBUSAttributo
    {
        public string nomeCampo { get; set; }
        public string valore { get; set; }
    }
}
