/*
 * Sets up a query over the Progressivi table. The constructor stores two SELECT texts, one for all
 * rows and one for the first row, each wrapped as a derived table named Progressivi. It also
 * records the SQL type of each of the three columns. The two methods pass the base class's
 * command, plain or paged, to Progressivi.GetByDataReader, which builds the collection.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Progressivi objects.
	/// </summary>
	public class Progressivi_Query : EntityQuery
	{
		public Progressivi_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Progressivi) AS Progressivi";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Progressivi) AS Progressivi";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("Tipologia", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Codice", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Progressivo", SqlDbType.Int);
			// Tipologia is registered as text, and Codice and Progressivo as integers, under the
			// same names as the Columns constants.
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string Tipologia = "Tipologia";
			public const string Codice = "Codice";
			public const string Progressivo = "Progressivo";
		}

		public Progressivi_Collection GetCollection()
		{
			return Progressivi.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// numPagina, dimPagina and ordineGriglia go unchanged to GetSqlCommandPaged.
		/// </summary>
		public Progressivi_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Progressivi.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
