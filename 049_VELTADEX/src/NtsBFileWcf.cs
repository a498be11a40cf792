/*
 * Declares a WCF service contract whose operations all return a string, a Boolean or nothing else,
 * plus string status constants and two numbered enums in separate namespaces. Most operations take
 * the same username, password, ditta and language code on each call, so the contract itself keeps
 * no session between calls. The search operations page their results with an offset and an
 * optional top count.
 */
using System.Collections.Generic;
using System.ServiceModel;
using VELTADEX.Objects;

using System;

namespace VELTADEX {
    /// <summary>
    /// The Namespace value becomes the XML namespace of the contract's messages, so client proxies
    /// generated against it must use the same value; changing it breaks existing clients.
    /// </summary>
    [ServiceContract( Namespace = "http://tempuri.org/bfilewcf" )]
    public interface IBFileWcf {
        [OperationContract]
        String SDK_Handshake();
        [OperationContract]
        String SDK_Echo();
        [OperationContract]
        String SDK_StatusQuota(String username, String password, String ditta, String codiceLinguaISO, Int32 totaleKBDocScaricati);
        /// <summary>
        /// The out message travels back in the reply alongside the Boolean result, so callers
        /// receive both from one call.
        /// </summary>
        [OperationContract]
        Boolean SDK_Login(String username, String password, String ditta, String codiceLinguaISO, out String message);
        [OperationContract]
        string SDK_GetElencoDitte();
        [OperationContract]
        String SDK_GetElencoDitteUtente(String username, String password, String ditta, String codiceLinguaISO);
        [OperationContract]
        String SDK_GetElencoCategorie(string username, string password, string ditta, String codiceLinguaISO);
        [OperationContract]
        String SDK_GetElencoFiltriAttributiByCategoria(String username, String password, String ditta, String codiceLinguaISO, Int32 idCategoria);
        [OperationContract]
        String SDK_GetElencoMetadati(String username, String password, String ditta, String codiceLinguaISO);
        /// <summary>
        /// topViewRecord is nullable, so a client may send it absent rather than as a number.
        /// </summary>
        [OperationContract]
        String SDK_GetRicercaByFilterText(String username, String password, String ditta, String codiceLinguaISO,
            Int32 idCategoria, String filtertext, Int32 offsetRecord, Int32? topViewRecord);
        [OperationContract]
        String SDK_GetRicercaByFilterAttributi(String username, String password, String ditta, String codiceLinguaISO,
         Int32 idCategoria, List<FiltroJson> filtri, Int32 offsetRecord, Int32? topViewRecord);
        [OperationContract]
        String SDK_GetRicercaCategoriaByMetadati(String username, string password, string ditta, String codiceLinguaISO,
            String tipoQuery, List<MetadatiJson> metadati, Int32 offsetRecord, Int32? topViewRecord);
        [OperationContract]
        String SDK_GetRicercaDocumentiByMetadati(String username, String password, String ditta, String codiceLinguaISO, String tipoQuery,
                        Int32 idCategoria, List<MetadatiJson> metadati, Int32 offsetRecord, Int32? topViewRecord);

        [OperationContract]
        String SDK_GetRicercaByCategoria(String username, String password, String ditta, String codiceLinguaISO,
                        Int32 idCategoria, Int32 offsetRecord, Int32? topViewRecord);
        [OperationContract]
        String SDK_GetDocumento(String username, String password, String ditta, String codiceLinguaISO,
                                        Int32 idCategoria, Int32 idDocumento);
        [OperationContract]
        String SDK_GetDatiDocumento(String username, String password, String ditta, String codiceLinguaISO,
                                        Int32 idCategoria, Int32 idDocumento);

        /// <summary>
        /// Unlike the other operations, codiceLinguaISO comes before ditta here, so callers passing
        /// arguments by position must use this order.
        /// </summary>
        [OperationContract]
        String SDK_GetValoreCategoriaUpload(String username, String password, String codiceLinguaISO, String ditta);
        /// <summary>
        /// The whole file travels inside one request as a base64 string, which is about a third
        /// larger than the raw bytes.
        /// </summary>
        [OperationContract]
        String SDK_SetFileUpload(String username, String password, String ditta, String codiceLinguaISO, String nomeFileOriginale, String note, String base64FileContent);


    }
}

namespace VELTADEX.Objects {
    /// <summary>
    /// These are const fields, so their values are compiled into each referencing assembly;
    /// changing one requires rebuilding those assemblies.
    /// </summary>
    public static class MessageJsonStatus {
        public const String FAILED = "failed";
        public const String SUCCESS = "success";
        public const String QUOTA_OK = "ok";
        public const String QUOTA_WARNING = "warning";
        public const String QUOTA_EXTRA = "extra_quota";
        public const String QUOTA_BLOCKED = "blocked";
    }
}

namespace VELTADEX.BusinessObject {
    /// <summary>
    /// Members carry explicit numbers, so adding or reordering members does not change the values
    /// of existing ones.
    /// </summary>
    public enum enumTipoFiltri {
        FILTRI = 1,
        METADATI = 2
    }

    /// <summary>
    /// Values 1 to 7 are contiguous while Type_Generic stands apart at 99, leaving room to add
    /// types without renumbering.
    /// </summary>
    public enum enumTipoOggettoJson {
        Type_Messaggio = 1,
        Type_Ditte = 2,
        Type_Categorie = 3,
        Type_Documenti = 4,
        Type_Documento = 5,
        Type_Metadati = 6,
        Type_ResultSearch = 7,
        Type_Generic = 99
    }

}
