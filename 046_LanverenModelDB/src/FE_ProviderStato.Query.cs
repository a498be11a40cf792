/*
 * Builds filtered and paged reads of FE_ProviderStato on the EntityQuery base and turns the
 * resulting commands into typed collections through FE_ProviderStato.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public class FE_ProviderStato_Query : EntityQuery
    {
        public FE_ProviderStato_Query()
        {
            // The derived table is aliased with the table's own name, so the outer select still
            // exposes FE_ProviderStato and its columns.
            this.select = "SELECT * FROM (SELECT * FROM FE_ProviderStato) AS FE_ProviderStato";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderStato) AS FE_ProviderStato";

            // Maps the column names to SQL types for the base class. IdProvider is the only Int
            // column; the other three are NVarChar.
            EntityQuery_ColumnSqlDbType _structColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
            _structColumnSqlDbType.Add(FE_ProviderStato.Columns.IdProvider, SqlDbType.Int);
            _structColumnSqlDbType.Add(FE_ProviderStato.Columns.CodiceStatoProvider, SqlDbType.NVarChar);
            _structColumnSqlDbType.Add(FE_ProviderStato.Columns.DescrizioneStatoProvider, SqlDbType.NVarChar);
            _structColumnSqlDbType.Add(FE_ProviderStato.Columns.IdStatoBF, SqlDbType.NVarChar);

            this.ColumnCollectionSqldbtype = _structColumnSqlDbType;
        }

        #region funzioni_metodi


        public new FE_ProviderStato_Collection GetCollection()
        {
            return FE_ProviderStato.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// For paged reads, the collection's TotaleRighePerPaginazione comes from a
        /// totaleRigheQuery column on the first row, when the paged command returns one.
        /// </summary>
        public new FE_ProviderStato_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_ProviderStato.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
    }
}
