/*
 * Sets up an EntityQuery over Gruppi_AssociazioneUtenti, the pairs of CodGruppo and Utente. It
 * passes the base a select, a top-one variant and both columns typed NVarChar. The Get methods
 * build a Gruppi_AssociazioneUtenti_Collection from the base's plain or paged command.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Gruppi_AssociazioneUtenti objects.
	/// </summary>
	public class Gruppi_AssociazioneUtenti_Query : EntityQuery
	{
		public Gruppi_AssociazioneUtenti_Query()
		{
			// The derived table is aliased with the table's own name, so conditions added after
			// this select can use its columns.
			this.select = "SELECT * FROM (SELECT * FROM Gruppi_AssociazioneUtenti) AS Gruppi_AssociazioneUtenti";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Gruppi_AssociazioneUtenti) AS Gruppi_AssociazioneUtenti";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("CodGruppo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Utente", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Utente = "Utente";
		}

		public Gruppi_AssociazioneUtenti_Collection GetCollection()
		{
			return Gruppi_AssociazioneUtenti.GetByDataReader(this.GetSqlCommand());
		}

		public Gruppi_AssociazioneUtenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Gruppi_AssociazioneUtenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
