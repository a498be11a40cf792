using System;
using System.Collections.Generic;

// The JSON payloads of the service (BFile.JsonSerialize writes them under their root names): the members
// are the ones BFile and BFileWcf fill and read; Newtonsoft.Json writes them by these names.
namespace VELTADEX.Objects
{
    /// <summary>Outcome of a call: status (MessageJsonStatus), text and an optional payload.</summary>
    public class MessageJson : IDisposable
    {
        public String status { get; set; }
        public String message { get; set; }
        public Object data { get; set; }

        public void Dispose() { }
    }

    /// <summary>Version of the service's assembly and whether the SDK answered (handshake).</summary>
    public class AssemblyJson : IDisposable
    {
        public String version { get; set; }
        public Boolean checksum { get; set; }

        public void Dispose() { }
    }

    /// <summary>One operator a client may choose for a filter or a metadata search.</summary>
    public class OperatoreJson
    {
        public String Valore { get; set; }
    }

    /// <summary>A metadata of the search by metadata, with its values and operators.</summary>
    public class MetadatiJson : IDisposable
    {
        public String Nome { get; set; }
        public String Tipo { get; set; }
        public String Valore1 { get; set; }
        public String Valore2 { get; set; }
        public List<OperatoreJson> Operatore { get; set; }

        public void Dispose() { }
    }

    /// <summary>A category field as a search filter: its names, type, value and operators.</summary>
    public class FiltroJson : IDisposable
    {
        public String NomeAttributo { get; set; }
        public String NomeFiltro { get; set; }
        public String Tipo { get; set; }
        public String Valore { get; set; }
        public List<OperatoreJson> Operatore { get; set; }

        public void Dispose() { }
    }

    /// <summary>A category found by a search, with the number of its documents found.</summary>
    public class CategoriaJson : IDisposable
    {
        public Int32 CodiceCategoria { get; set; }
        public String DescCategoria { get; set; }
        public Int32 numRecord { get; set; }
        public String Messaggio { get; set; }

        public void Dispose() { }
    }

    /// <summary>A document: its data, checksum, size, attributes, filters and (on request) content.</summary>
    public class DocumentoJson
    {
        public String CodiceDitta { get; set; }
        public String idDocumento { get; set; }
        public String NomeFileOriginale { get; set; }
        public String NomeFile { get; set; }
        public String DataCreazione { get; set; }
        public String DataUltimaModifica { get; set; }
        public String OperatoreUltimaModifica { get; set; }
        public Int64 DimensioneFileKB { get; set; }
        public String MD5Checksum { get; set; }
        public String Base64FileContent { get; set; }
        public Dictionary<String, String> Attributi { get; set; }
        public List<FiltroJson> Filtri { get; set; }
    }

    /// <summary>One page of documents found: offset, page size, total and the documents.</summary>
    public class RisultatoRicercaDocumentiJson
    {
        public Int32 offsetrecord { get; set; }
        public Int32 topviewrecord { get; set; }
        public Int32 totalrecord { get; set; }
        public List<DocumentoJson> documenti { get; set; }
    }

    /// <summary>One page of categories found: offset, page size, total and the categories.</summary>
    public class RisultatoRicercaCategorieJson
    {
        public Int32 offsetrecord { get; set; }
        public Int32 topviewrecord { get; set; }
        public Int32 totalrecord { get; set; }
        public List<CategoriaJson> categorie { get; set; }
    }
}
