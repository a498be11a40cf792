/*
 * Sets up a query over the TipiFileGestiti table. The constructor stores a SELECT for all rows and
 * one for the first row, each wrapped as a derived table named TipiFileGestiti. It then records
 * the three column types. The two methods pass the base class's command, plain or paged, to
 * TipiFileGestiti.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns TipiFileGestiti objects.
	/// </summary>
	public class TipiFileGestiti_Query : EntityQuery
	{
		public TipiFileGestiti_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM TipiFileGestiti) AS TipiFileGestiti";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM TipiFileGestiti) AS TipiFileGestiti";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// All three columns are text, including CodGruppo, so a group code is matched as a
			// string.
			columnCollectionSqldbtype.Add("CodGruppo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Estensione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Estensione = "Estensione";
			public const string Descrizione = "Descrizione";
		}

		public TipiFileGestiti_Collection GetCollection()
		{
			return TipiFileGestiti.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// The page number may be null. It goes to GetSqlCommandPaged unchanged, together with page
		/// size and ordering.
		/// </summary>
		public TipiFileGestiti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return TipiFileGestiti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
