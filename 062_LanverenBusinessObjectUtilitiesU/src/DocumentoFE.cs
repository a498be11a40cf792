/*
 * Extends Documento with fields for another kind of document. Its constructors set the inherited
 * ids directly after the base class's parameterless constructor runs. This leaves nomeFile,
 * nomeFileFirmato, PathFile and CodDitta null.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class DocumentoFE : Documento
    {
        public string codiceDittaInformatica { get; set; }
        public string NomeFileOriginario { get; set; }
        public int IdRecord { get; set; }
        /// <summary>
        /// No constructor sets IsArchiviato, so it starts false.
        /// </summary>
        public bool IsArchiviato { get; set; }
        public string TipoArchiviazione { get; set; }

        public DocumentoFE(int _idCategoria, int _idDocumento, string _codiceDittaInformatica, string _NomeFileOriginario, int _IdRecord)
        {
            idDocumento = _idDocumento;
            idCategoria = _idCategoria;
            codiceDittaInformatica = _codiceDittaInformatica;
            NomeFileOriginario = _NomeFileOriginario;
            IdRecord = _IdRecord;
        }
        /// <summary>
        /// Same as the five-argument constructor, but it also stores TipoArchiviazione, which the
        /// shorter form leaves null.
        /// </summary>
        public DocumentoFE(int _idCategoria, int _idDocumento, string _codiceDittaInformatica, string _NomeFileOriginario, int _IdRecord, string _tipoArchiviazione)
        {
            idDocumento = _idDocumento;
            idCategoria = _idCategoria;
            codiceDittaInformatica = _codiceDittaInformatica;
            NomeFileOriginario = _NomeFileOriginario;
            IdRecord = _IdRecord;
            TipoArchiviazione = _tipoArchiviazione;
        }
    }
}
