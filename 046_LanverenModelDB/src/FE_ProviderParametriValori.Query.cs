/*
 * Builds filtered and paged reads of the FE_ProviderParametriValori table on top of the
 * EntityQuery base, which produces the SQL command. The typed results come from the entity's
 * GetByDataReader, so every row goes through the same column mapping as the entity's own reads.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public class FE_ProviderParametriValori_Query : EntityQuery
    {
        public FE_ProviderParametriValori_Query()
        {
            // Both selects wrap the table in a derived table aliased with its own name, so the
            // outer query still exposes FE_ProviderParametriValori and its columns.
            this.select = "SELECT * FROM (SELECT * FROM FE_ProviderParametriValori) AS FE_ProviderParametriValori";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderParametriValori) AS FE_ProviderParametriValori";

            // Maps each of the four column names to its SQL type and hands the map to the base
            // through ColumnCollectionSqldbtype. CodiceProvider is the only Int column.
            EntityQuery_ColumnSqlDbType _structColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
            _structColumnSqlDbType.Add(FE_ProviderParametriValori.Columns.DittaZalveNix, SqlDbType.NVarChar);
            _structColumnSqlDbType.Add(FE_ProviderParametriValori.Columns.CodiceProvider, SqlDbType.Int);
            _structColumnSqlDbType.Add(FE_ProviderParametriValori.Columns.Parametro, SqlDbType.NVarChar);
            _structColumnSqlDbType.Add(FE_ProviderParametriValori.Columns.Valore, SqlDbType.NVarChar);

            this.ColumnCollectionSqldbtype = _structColumnSqlDbType;
        }

        #region funzioni_metodi


        public new FE_ProviderParametriValori_Collection GetCollection()
        {
            return FE_ProviderParametriValori.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// TotaleRighePerPaginazione stays 0 on the returned collection, because this entity's
        /// GetByDataReader sets it to 0 instead of reading a total from the rows.
        /// </summary>
        public new FE_ProviderParametriValori_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_ProviderParametriValori.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
    }
}
