/*
 * Sets up a query over the Tabelle table. The constructor stores a SELECT for all rows and one for
 * the first row, each wrapped as a derived table named Tabelle. It then records the SQL type of
 * each of the seven columns. GetCollection and GetCollectionPaged take the base class's command,
 * plain or paged, and pass it to Tabelle.GetByDataReader to build the list.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Tabelle objects.
	/// </summary>
	public class Tabelle_Query : EntityQuery
	{
		public Tabelle_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Tabelle) AS Tabelle";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Tabelle) AS Tabelle";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Codice is the only integer column. The six registered after it are all text.
			columnCollectionSqldbtype.Add("Codice", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
			// The flags are registered as text, not as bit, so values for them are handled as
			// strings.
			columnCollectionSqldbtype.Add("CaricamentoAutomaticoDatiInCategorie", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Generale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Schedulazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodiceOggettoBus", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("IdentificativoAssociazioneMultipla", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string CaricamentoAutomaticoDatiInCategorie = "CaricamentoAutomaticoDatiInCategorie";
			public const string Generale = "Generale";
			public const string Schedulazione = "Schedulazione";
			public const string CodiceOggettoBus = "CodiceOggettoBus";
			public const string IdentificativoAssociazioneMultipla = "IdentificativoAssociazioneMultipla";
		}

		/// <summary>
		/// Runs the unpaged command built by the base class from the select text and column types
		/// above.
		/// </summary>
		public Tabelle_Collection GetCollection()
		{
			return Tabelle.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Same path as GetCollection, but the base class builds a paged command from page number,
		/// page size and the grid's ordering.
		/// </summary>
		public Tabelle_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Tabelle.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
