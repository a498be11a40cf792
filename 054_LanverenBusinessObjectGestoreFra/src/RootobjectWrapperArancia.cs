namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Risposta dei servizi di conservazione "Arancia" (letta dalla libreria d'integrazione caricata
    /// da Cls_Pers_HH_Parametri_Arancia): lo stato della richiesta e i dati del rapporto di versamento.
    /// </summary>
    public class RootobjectWrapperArancia
    {
        /// <summary>"success" o "error".</summary>
        public string status { get; set; }
        public string message { get; set; }
        public DataWrapperArancia data { get; set; }
    }

    public class DataWrapperArancia
    {
        public string reportFilename { get; set; }

        /// <summary>Contenuto del rapporto di versamento.</summary>
        public string reportFileData { get; set; }

        public string archiveUid { get; set; }
        public bool archived { get; set; }
    }
}
