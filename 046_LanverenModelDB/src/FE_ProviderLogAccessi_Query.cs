using System;
using System.Data.SqlClient;
using System.Data;

using Lanveren.BusinessObject.GestoreFramework;



namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe Query personalizzabile per estrarre collection di oggetti : FE_ProviderLogAccessi
    /// </summary>
    public class FE_ProviderLogAccessi_Query : EntityQuery 
    {

        #region COSTRUTTORE
        /// <summary>
        /// Costruttore base
        /// </summary>
        public FE_ProviderLogAccessi_Query()
            :
            base()
        {
            // The derived-table wrapper aliased with the table's own name lets conditions and sort
            // columns added later refer to FE_ProviderLogAccessi columns as if querying the table
            // directly.
            select = "SELECT * FROM (SELECT * FROM FE_ProviderLogAccessi) AS FE_ProviderLogAccessi";
            // Top 1 is applied on the outer query, after any outer WHERE, so a filtered
            // single-row read is chosen from the matching rows.
            selectTop1 = "SELECT Top 1 * FROM (SELECT * FROM FE_ProviderLogAccessi) AS FE_ProviderLogAccessi";

            // mappa il tipo SqlDbType delle colonne della tabella
            EntityQuery_ColumnSqlDbType mappaTipi = new EntityQuery_ColumnSqlDbType();
            // Each column name used in a filter must be registered here with its SqlDbType so
            // parameters built from it get the matching type.
            mappaTipi.Add("CodiceProvider", SqlDbType.Int);
            mappaTipi.Add("idLog", SqlDbType.BigInt);
            mappaTipi.Add("LogChiamata", SqlDbType.NVarChar);
            mappaTipi.Add("DettaglioLog", SqlDbType.NVarChar);
            // DataDocumento is mapped as text, so comparisons on it are string comparisons, not
            // date comparisons.
            mappaTipi.Add("DataDocumento", SqlDbType.NVarChar);
            mappaTipi.Add("NumeroDocumento", SqlDbType.NVarChar);
            mappaTipi.Add("DataOperazione", SqlDbType.DateTime);
            // sDataOperazione is registered as text alongside the DateTime DataOperazione, so
            // filtering on it compares strings.
            mappaTipi.Add("sDataOperazione", SqlDbType.NVarChar);
            mappaTipi.Add("utente", SqlDbType.NVarChar);
            mappaTipi.Add("codiceDitta", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = mappaTipi;
        }
        #endregion


        #region METODI

        /// <summary>
        /// Restituisce una collection di oggetti : FE_ProviderLogAccessi_Collection
        /// </summary>
        /// <returns>FE_ProviderLogAccessi_Collection</returns>
        public  FE_ProviderLogAccessi_Collection GetCollection()
        {
            // Reading is delegated to the entity, which opens and closes its own connection for
            // each call.
            return FE_ProviderLogAccessi.GetByDataReader(base.GetSqlCommand());
        }
        /// <summary>
        /// Restituisce una collection di oggetti paginata: FE_ProviderLogAccessi_Collection
        /// </summary>
        /// <returns>FE_ProviderLogAccessi_Collection</returns>
        public  FE_ProviderLogAccessi_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Paging is built by the base query; the entity reader only materialises the rows it
            // returns.
            return FE_ProviderLogAccessi.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion

    }
}
