/*
 * Plain data holder for a document: its id, its category id, plain and signed file names, a path
 * and a company code. Its constructors fill the two ids and can also fill the two file names.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class Documento
    {
        public int idDocumento { get; set; }  
        public int idCategoria { get; set; }
        public string nomeFile { get; set; }
        public string nomeFileFirmato { get; set; }
        public string PathFile { get; set; }
        public string CodDitta { get; set; }

        public Documento() { }

        /// <summary>
        /// Category comes first in the arguments, the reverse of the property order.
        /// </summary>
        public Documento(int _idCategoria, int _idDocumento)
        {
            idDocumento = _idDocumento;
            idCategoria = _idCategoria;
        }

        public Documento(int _idCategoria, int _idDocumento, string _nomeFile, string _nomeFileFirmato)
        {
            idDocumento = _idDocumento;
            idCategoria = _idCategoria;
            nomeFile = _nomeFile;
            nomeFileFirmato = _nomeFileFirmato;
        }
    }
}
