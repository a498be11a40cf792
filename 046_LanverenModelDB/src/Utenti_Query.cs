using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Utenti objects.
	/// </summary>
	public class Utenti_Query : EntityQuery
	{
		public Utenti_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Utenti) AS Utenti";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Utenti) AS Utenti";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Password", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaSorgente", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaScollegati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaReindicizzati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaModificati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AttivoWeb", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Barcode_CartellaBase", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Barcode_CartellaInputSpezzamento", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Barcode_CartellaInputArchDiretta", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaEstratti", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("WindowsUser", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("idDittaOutlookAddin", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("note", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("email", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Converita", SqlDbType.Int);
			columnCollectionSqldbtype.Add("DataModificaPassword", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataModificaPassword_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DataUltimoLogin", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataUltimoLogin_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Disattivo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ObbligoCambioPwd", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("idTema", SqlDbType.Int);
			columnCollectionSqldbtype.Add("isWinUserToOutlook", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("isWinUserToBFlive", SqlDbType.Bit);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public Utenti_Collection GetCollection()
		{
			return Utenti.GetByDataReader(this.GetSqlCommand());
		}

		public Utenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Utenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
