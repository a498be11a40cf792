/*
 * Sets up an EntityQuery over GDPR_Log by giving the base its select text, a top-one variant and a
 * map from column name to SqlDbType. The two Get methods run the base's plain or paged SqlCommand
 * and turn the reader into a GDPR_Log_Collection through GDPR_Log.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns GDPR_Log objects.
	/// </summary>
	public class GDPR_Log_Query : EntityQuery
	{
		public GDPR_Log_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so conditions
			// added after this select can refer to GDPR_Log columns.
			this.select = "SELECT * FROM (SELECT * FROM GDPR_Log) AS GDPR_Log";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_Log) AS GDPR_Log";
			// Each column name used in a condition is paired here with its SQL type, and the map
			// is handed to the base through ColumnCollectionSqldbtype.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("id", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Evento", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Note", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodiceDitta", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("categoria", SqlDbType.Int);
			columnCollectionSqldbtype.Add("idCampo", SqlDbType.Int);
			columnCollectionSqldbtype.Add("NomeFileCancellato", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Origine", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Data", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("Data_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NomePC", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NomeProgramma", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("IdMacchina", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DescrizioneCategoria", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string id = "id";
			public const string Login = "Login";
			public const string Evento = "Evento";
			public const string Note = "Note";
			public const string CodiceDitta = "CodiceDitta";
			public const string categoria = "categoria";
			public const string idCampo = "idCampo";
			public const string NomeFileCancellato = "NomeFileCancellato";
			public const string Origine = "Origine";
			public const string Data = "Data";
			public const string Data_Str = "Data_Str";
			public const string NomePC = "NomePC";
			public const string NomeProgramma = "NomeProgramma";
			public const string IdMacchina = "IdMacchina";
			public const string DescrizioneCategoria = "DescrizioneCategoria";
		}

		public GDPR_Log_Collection GetCollection()
		{
			return GDPR_Log.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Paging arguments go unchanged to GetSqlCommandPaged; a null page number is allowed by
		/// the signature.
		/// </summary>
		public GDPR_Log_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return GDPR_Log.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
