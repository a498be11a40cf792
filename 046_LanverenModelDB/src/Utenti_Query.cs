/*
 * Describes queries on the Utenti table. The constructor sets the base SELECT texts and a map from
 * each column name to its SqlDbType. The two Get methods take the SqlCommand built by the
 * EntityQuery base and turn it into an Utenti_Collection through Utenti.GetByDataReader. The
 * Columns struct gives the same names as constants, so callers can name columns without typing
 * string literals.
 */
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
			// Both texts select from a derived table aliased Utenti, so the result keeps the
			// table's name. selectTop1 keeps the same shape but takes only one row inside the
			// derived table.
			this.select = "SELECT * FROM (SELECT * FROM Utenti) AS Utenti";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Utenti) AS Utenti";
			// Every name in Columns has an entry here with its SQL type. The date columns are
			// DateTime while their _Str companions are NVarChar, and the is... flags are Bit. A
			// new column needs an entry both here and in Columns.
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

		public struct Columns
		{
			public const string Login = "Login";
			public const string Password = "Password";
			public const string CartellaSorgente = "CartellaSorgente";
			public const string CartellaScollegati = "CartellaScollegati";
			public const string CartellaReindicizzati = "CartellaReindicizzati";
			public const string CartellaModificati = "CartellaModificati";
			public const string AttivoWeb = "AttivoWeb";
			public const string Barcode_CartellaBase = "Barcode_CartellaBase";
			public const string Barcode_CartellaInputSpezzamento = "Barcode_CartellaInputSpezzamento";
			public const string Barcode_CartellaInputArchDiretta = "Barcode_CartellaInputArchDiretta";
			public const string CartellaEstratti = "CartellaEstratti";
			public const string WindowsUser = "WindowsUser";
			public const string idDittaOutlookAddin = "idDittaOutlookAddin";
			public const string note = "note";
			public const string email = "email";
			public const string Converita = "Converita";
			public const string DataModificaPassword = "DataModificaPassword";
			public const string DataModificaPassword_Str = "DataModificaPassword_Str";
			public const string DataUltimoLogin = "DataUltimoLogin";
			public const string DataUltimoLogin_Str = "DataUltimoLogin_Str";
			public const string Disattivo = "Disattivo";
			public const string ObbligoCambioPwd = "ObbligoCambioPwd";
			public const string idTema = "idTema";
			public const string isWinUserToOutlook = "isWinUserToOutlook";
			public const string isWinUserToBFlive = "isWinUserToBFlive";
		}

		public Utenti_Collection GetCollection()
		{
			// Same reading path as the paged method below, but the command comes from
			// GetSqlCommand.
			return Utenti.GetByDataReader(this.GetSqlCommand());
		}

		public Utenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// numPagina is nullable and dimPagina is the number of rows per page. Both are passed
			// unchanged, with ordineGriglia, to GetSqlCommandPaged, which builds the paged
			// command.
			return Utenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
