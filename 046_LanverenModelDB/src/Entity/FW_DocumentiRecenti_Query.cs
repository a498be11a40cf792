/*
 * Defines how the FW_DocumentiRecenti table is queried. The constructor sets the base select texts
 * and a map from each column name to its SQL Server type. The two methods pass the command built
 * by the base query to FW_DocumentiRecenti.GetByDataReader, which returns a typed collection.
 */
using System;
using System.Data;
using Lanveren.Model.DB;
using Lanveren.Model.DB.Entity;

namespace Lanveren.Model.DB.Entity
{
    public class FW_DocumentiRecenti_Query : EntityQuery
    {
        public FW_DocumentiRecenti_Query()
			:
			base()
        {
			// The table sits in a derived table aliased with its own name, so the outer SELECT
			// reads the inner result under that alias.
			select = "SELECT * FROM (SELECT * FROM FW_DocumentiRecenti) AS FW_DocumentiRecenti";

			// Uses the same source as select, limited by TOP 1 to one row; with no ORDER BY, which
			// row comes back is not fixed.
			selectTop1 = "SELECT Top 1 * FROM (SELECT * FROM FW_DocumentiRecenti) AS FW_DocumentiRecenti";

            // Seventeen columns are each paired with their SqlDbType; the map is assigned to
            // ColumnCollectionSqldbtype only after every entry is added.
            EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
            col.Add("CodiceDitta", System.Data.SqlDbType.NVarChar);
            col.Add("Login", System.Data.SqlDbType.NVarChar);
            col.Add("CodiceCategoria", System.Data.SqlDbType.Int);
            col.Add("IdCampo", System.Data.SqlDbType.Int);
            col.Add("NomeFileOriginale", System.Data.SqlDbType.NVarChar);
            col.Add("PathFile", System.Data.SqlDbType.NVarChar);
            col.Add("OperatoreCreatore", System.Data.SqlDbType.NVarChar);
            col.Add("DataCreazione", System.Data.SqlDbType.DateTime);
            col.Add("OperatoreUltimaModifica", System.Data.SqlDbType.NVarChar);
            col.Add("DataUltimaModifica", System.Data.SqlDbType.DateTime);
            col.Add("NumeroRevisione", System.Data.SqlDbType.Int);
            col.Add("FirmaDigitale", System.Data.SqlDbType.NVarChar);
            col.Add("SerieProtocollo", System.Data.SqlDbType.NVarChar);
            col.Add("NumeroProtocollo", System.Data.SqlDbType.Int);
            col.Add("Evento", System.Data.SqlDbType.NVarChar);
            col.Add("Data", System.Data.SqlDbType.DateTime);
            col.Add("TipoProtocollo", System.Data.SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = col;
        }

        public FW_DocumentiRecenti_Collection GetCollection()
        {
            return FW_DocumentiRecenti.GetByDataReader(GetSqlCommand());
        }

		/// <summary>
		/// All three arguments go unchanged to GetSqlCommandPaged; numPagina may be null.
		/// </summary>
		public FW_DocumentiRecenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {
			return FW_DocumentiRecenti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

    }
}
