/*
 * Sets up an EntityQuery over Gruppi_Anagrafe by giving the base its select text, a top-one
 * variant and the SQL type of each of its four columns. GetCollection and GetCollectionPaged run
 * the base's command and build a Gruppi_Anagrafe_Collection through
 * Gruppi_Anagrafe.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Gruppi_Anagrafe objects.
	/// </summary>
	public class Gruppi_Anagrafe_Query : EntityQuery
	{
		public Gruppi_Anagrafe_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Gruppi_Anagrafe) AS Gruppi_Anagrafe";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Gruppi_Anagrafe) AS Gruppi_Anagrafe";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("CodGruppo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DescrizioneEstesa", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("flagAmministratore", SqlDbType.NVarChar);
			// AbilitaWatermark is the only column typed Bit here; flagAmministratore is text.
			columnCollectionSqldbtype.Add("AbilitaWatermark", SqlDbType.Bit);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string DescrizioneEstesa = "DescrizioneEstesa";
			public const string flagAmministratore = "flagAmministratore";
			public const string AbilitaWatermark = "AbilitaWatermark";
		}

		public Gruppi_Anagrafe_Collection GetCollection()
		{
			return Gruppi_Anagrafe.GetByDataReader(this.GetSqlCommand());
		}

		public Gruppi_Anagrafe_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Gruppi_Anagrafe.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
