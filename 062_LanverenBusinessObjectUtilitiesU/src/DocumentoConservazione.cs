/*
 * Extends Documento with an integer IdLotto and the strings CodiceDitta and ImprontaHash.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class DocumentoConservazione : Documento
    {
        public int IdLotto { get; set; }
        public string CodiceDitta { get; set; }
        public string ImprontaHash { get; set; }
    }
}
