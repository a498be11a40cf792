/*
 * String constants give the exact names of the system fields of a category body, so all code that
 * creates or looks up those fields spells them the same way. Some names are single identifiers and
 * others contain spaces, so the two kinds cannot be treated alike wherever a bare identifier is
 * needed.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Nomi dei campi di sistema del corpo categoria (creati da ClsCategoria per ogni categoria).
    /// </summary>
    public static class ClsConfigSystemVariables
    {
        public const string CorpoCategoria_IdCampo = "IdCampo";
        public const string CorpoCategoria_CodiceDitta = "CodiceDitta";
        public const string CorpoCategoria_PathFile = "PathFile";
        public const string CorpoCategoria_NomeFileOriginale = "NomeFileOriginale";
        public const string CorpoCategoria_DataCreazione = "DataCreazione";
        public const string CorpoCategoria_DataUltimaModifica = "DataUltimaModifica";
        public const string CorpoCategoria_OperatoreCreatore = "OperatoreCreatore";
        public const string CorpoCategoria_OperatoreUltimaModifica = "OperatoreUltimaModifica";
        public const string CorpoCategoria_FirmaDigitale = "FirmaDigitale";
        /// <summary>
        /// The stored name differs from the constant's: Scadenza stands for "Data scadenza
        /// certificato".
        /// </summary>
        public const string CorpoCategoria_Scadenza = "Data scadenza certificato";
        public const string CorpoCategoria_NumeroPagine = "Numero pagine";
        /// <summary>
        /// The revision fields are the last revision, its number and its parent.
        /// </summary>
        public const string CorpoCategoria_UltimaRev = "Ultima Revisione";
        public const string CorpoCategoria_NumeroRevisione = "Numero Revisione";
        public const string CorpoCategoria_PadreRevisione = "Padre Revisione";
        /// <summary>
        /// Protocol type, series and number are three separate fields.
        /// </summary>
        public const string CorpoCategoria_TipoProtocollo = "Tipo Protocollo";
        public const string CorpoCategoria_SerieProtocollo = "Serie Protocollo";
        public const string CorpoCategoria_NumeroProtocollo = "Numero Protocollo";
        /// <summary>
        /// The extracted-file fields record the user, the path and the date.
        /// </summary>
        public const string CorpoCategoria_UtenteFileEstratto = "UtenteFileEstratto";
        public const string CorpoCategoria_PathFileEstratto = "PathFileEstratto";
        public const string CorpoCategoria_DataFileEstratto = "DataFileEstratto";
    }
}
