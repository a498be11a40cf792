/*
 * Pairs a category code with a document identifier, both as integers.
 */
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public class DocumentoGow
    {
        public int CodCategoria { get; set; }
        public int IdDocumento { get; set; }
    }
}
