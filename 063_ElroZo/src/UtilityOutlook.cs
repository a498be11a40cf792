// The mail file that the Outlook add-in (043, OutlookIntegrazione.cs) writes with XmlSerializer and that
// elrozo.exe reads: the add-in's element names (root OutlookIntegrazione), with the settings and category
// parts the archiving window reads. Values "S"/"N" as text, as the window compares them.
namespace ElroZo
{
    public static class UtilityOutlook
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
            public OutlookIntegrazioneCategoria Categoria { get; set; }
        }

        /// <summary>User and company, whether to show the window, automatic save, archiving by category or ERP objects.</summary>
        public class OutlookIntegrazioneImpostazioni
        {
            public string utente { get; set; }
            public string ditta { get; set; }
            public string VisualizzaScelte { get; set; }
            public string SalvataggioAutomatico { get; set; }
            public string ArchiviazioneByCategoria { get; set; }
            public OutlookIntegrazioneImpostazioniOggettoBUS[] BUSNESS { get; set; }
        }

        /// <summary>An ERP object to archive the mail against, with its key fields.</summary>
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

        /// <summary>The category to archive into, with values of its fields by number.</summary>
        public class OutlookIntegrazioneCategoria
        {
            public int CodCategoria { get; set; }
            public OutlookIntegrazioneCategoriaAttributo[] AttributiCategoria { get; set; }
        }

        public class OutlookIntegrazioneCategoriaAttributo
        {
            public int numeroCampo { get; set; }
            public string nomeCampo { get; set; }
            public string valore { get; set; }
        }
    }
}
