/*
 * Defines how the shared EntityQuery builder reads the AS_Lotti_Corpo table. The constructor sets
 * the base and top-one SELECT texts and the SQL type of each column. The two getters pass the
 * built command, plain or paged, to AS_Lotti_Corpo.GetByDataReader to fill a collection.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns AS_Lotti_Corpo objects.
	/// </summary>
	public class AS_Lotti_Corpo_Query : EntityQuery
	{
		public AS_Lotti_Corpo_Query()
		{
			// The table is read through a derived table aliased with its own name, so the outer
			// query sees the same column names under the table name.
			this.select = "SELECT * FROM (SELECT * FROM AS_Lotti_Corpo) AS AS_Lotti_Corpo";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Lotti_Corpo) AS AS_Lotti_Corpo";
			// Each column name is paired with its SqlDbType, using the same spellings as the
			// Columns constants.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("CodLotto", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodCategoria", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodCampo", SqlDbType.Int);
			columnCollectionSqldbtype.Add("RespintoDaPostel", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string CodLotto = "CodLotto";
			public const string CodCategoria = "CodCategoria";
			public const string CodCampo = "CodCampo";
			public const string RespintoDaPostel = "RespintoDaPostel";
		}

		public AS_Lotti_Corpo_Collection GetCollection()
		{
			return AS_Lotti_Corpo.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// A null numPagina is passed through unchanged to GetSqlCommandPaged.
		/// </summary>
		public AS_Lotti_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return AS_Lotti_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
