using Lanveren.Model.DB;

namespace Lanveren.Model.DB{
    /// <summary>
    /// Classe per validazione dati della tabella   AS_MetadatiDocumentoInformatico     
    /// </summary>
	public class AS_MetadatiDocumentoInformatico_Validation {
        /// <summary>
        /// Holds no rules; constructing it validates nothing.
        /// </summary>
        public AS_MetadatiDocumentoInformatico_Validation() { }
    }
}
