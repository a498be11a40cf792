/*
 * Builds queries over DIFF_Schedulazione. The constructor fills the inherited select texts and a
 * map that gives each of the sixteen columns its SqlDbType. GetCollection and GetCollectionPaged
 * then pass the command the base builds to DIFF_Schedulazione.GetByDataReader, so both rely on the
 * state the constructor fills.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns DIFF_Schedulazione objects.
	/// </summary>
	public class DIFF_Schedulazione_Query : EntityQuery
	{
		public DIFF_Schedulazione_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM DIFF_Schedulazione) AS DIFF_Schedulazione";
			// The inner query is limited to one row before the outer select wraps it under the
			// table's name.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DIFF_Schedulazione) AS DIFF_Schedulazione";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("Id", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Password", SqlDbType.NVarChar);
			// The start and end dates exist in two forms: DataIni and DataFine as DateTime,
			// DataIni_Str and DataFine_Str as NVarChar. Each form is typed separately, so a
			// condition on one form does not reach the other.
			columnCollectionSqldbtype.Add("DataIni", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataIni_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DataFine", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataFine_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DittaBF", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("OggettoBusiness", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ElencoTipiDoc", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("codIni", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("codFine", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("assMultipla", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Bus_To_BF", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("BF_To_Bus", SqlDbType.NVarChar);
			// GiorniBefore and Id are the only Int columns in this map.
			columnCollectionSqldbtype.Add("GiorniBefore", SqlDbType.Int);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string Id = "Id";
			public const string Login = "Login";
			public const string Password = "Password";
			public const string DataIni = "DataIni";
			public const string DataIni_Str = "DataIni_Str";
			public const string DataFine = "DataFine";
			public const string DataFine_Str = "DataFine_Str";
			public const string DittaBF = "DittaBF";
			public const string OggettoBusiness = "OggettoBusiness";
			public const string ElencoTipiDoc = "ElencoTipiDoc";
			public const string codIni = "codIni";
			public const string codFine = "codFine";
			public const string assMultipla = "assMultipla";
			public const string Bus_To_BF = "Bus_To_BF";
			public const string BF_To_Bus = "BF_To_Bus";
			public const string GiorniBefore = "GiorniBefore";
		}

		public DIFF_Schedulazione_Collection GetCollection()
		{
			return DIFF_Schedulazione.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Paging arguments pass unchanged to GetSqlCommandPaged, and numPagina is nullable.
		/// </summary>
		public DIFF_Schedulazione_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return DIFF_Schedulazione.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
