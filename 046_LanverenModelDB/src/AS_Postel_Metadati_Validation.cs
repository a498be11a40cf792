using Lanveren.Model.DB;

namespace Lanveren.Model.DB{
    /// <summary>
    /// Classe per validazione dati della tabella   AS_Postel_Metadati
    /// </summary>
	public class AS_Postel_Metadati_Validation {
        /// <summary>
        /// Empty class; adds no checks on AS_Postel_Metadati data.
        /// </summary>
        public AS_Postel_Metadati_Validation() { }
	}
}
