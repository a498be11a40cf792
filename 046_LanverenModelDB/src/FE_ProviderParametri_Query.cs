/*
 * Configures a query for FE_ProviderParametri. The constructor supplies the base SELECT, a
 * single-row variant and a map from each column name to its SqlDbType. GetCollection and
 * GetCollectionPaged pass the command built by the EntityQuery base to
 * FE_ProviderParametri.GetByDataReader, which turns the rows into objects.
 */
using System.Data.SqlClient;
using System.Data;

using Lanveren.BusinessObject.GestoreFramework;



namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe Query personalizzabile per estrarre collection di oggetti : FE_ProviderParametri
    /// </summary>
    public class FE_ProviderParametri_Query : EntityQuery 
    {

        #region COSTRUTTORE
        /// <summary>
        /// Costruttore base
        /// </summary>
        public FE_ProviderParametri_Query()
            :
            base()
        {
            select = "SELECT * FROM (SELECT * FROM FE_ProviderParametri) AS FE_ProviderParametri";
            // The row limit is applied inside the derived table, so conditions added to the outer
            // query are tested against that single row only.
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderParametri) AS FE_ProviderParametri";

            // mappa il tipo SqlDbType delle colonne della tabella
            EntityQuery_ColumnSqlDbType mappaTipi = new EntityQuery_ColumnSqlDbType();
            // Names here must match the table columns exactly, as they are also the keys
            // GetByReaderRow reads.
            mappaTipi.Add("CodiceProvider", SqlDbType.Int);
            mappaTipi.Add("Parametro", SqlDbType.NVarChar);
            mappaTipi.Add("DescrizioneParametro", SqlDbType.NVarChar);
            mappaTipi.Add("Tipo", SqlDbType.NVarChar);
            mappaTipi.Add("flCriptato", SqlDbType.NVarChar);
            mappaTipi.Add("DescrizioneLabel", SqlDbType.NVarChar);
            mappaTipi.Add("ordine", SqlDbType.Int);
            mappaTipi.Add("flObbligatorio", SqlDbType.NVarChar);
            mappaTipi.Add("ValoreIniziale", SqlDbType.NVarChar);
            mappaTipi.Add("ListaValoriAmmessi", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = mappaTipi;
        }
        #endregion


        #region METODI

        /// <summary>
        /// Restituisce una collection di oggetti : FE_ProviderParametri_Collection
        /// </summary>
        /// <returns>FE_ProviderParametri_Collection</returns>
        public  FE_ProviderParametri_Collection GetCollection()
        {
            return FE_ProviderParametri.GetByDataReader(base.GetSqlCommand());
        }
        /// <summary>
        /// Restituisce una collection di oggetti paginata: FE_ProviderParametri_Collection
        /// </summary>
        /// <returns>FE_ProviderParametri_Collection</returns>
        public  FE_ProviderParametri_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Paging arguments go to the base command builder, and the rows are read through the
            // same GetByDataReader as the unpaged call.
            return FE_ProviderParametri.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion

    }
}
