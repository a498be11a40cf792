/*
 * Builds queries over the BackUpStorico table on top of EntityQuery and turns their results into
 * BackUpStorico_Collection objects. The constructor sets the base select text, the single-row
 * select text and a map from each column name to its SqlDbType. The two Get methods then take the
 * command the base class builds from that state and hand it to BackUpStorico.GetByDataReader. The
 * constructor fills the state those methods read, so it runs first by construction.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns BackUpStorico objects.
	/// </summary>
	public class BackUpStorico_Query : EntityQuery
	{
		public BackUpStorico_Query()
		{
			// The table sits in a derived table aliased with its own name, so the outer query
			// still addresses it as BackUpStorico.
			this.select = "SELECT * FROM (SELECT * FROM BackUpStorico) AS BackUpStorico";
			// TOP 1 is applied inside the derived table with no ORDER BY, so the row returned is
			// whichever the server reads first.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BackUpStorico) AS BackUpStorico";
			// The map gets 30 entries. DataEsecuzione, DataInizio and DataFine are DateTime; their
			// _Str twins and every other text column are NVarChar; IdBAckUp, spelled as it stands,
			// is the only Int.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("IdBAckUp", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodiceBackUp", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DataEsecuzione", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataEsecuzione_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Server", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Password", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DB", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TipoAutenticazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaBackupIndicizzati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DataInizio", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataInizio_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DataFine", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DataFine_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CategorieFiltroDataCreazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CategorieFiltroDataModifica", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CategoriaCancellaRecord", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ElencoCodiciCategorie", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoliStoricizzaManuali", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoliStoricizzaAutomatici", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoliFiltroDataApertura", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoliFiltroDataChiusura", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoloCancellaNonVuoto", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FascicoliStoricizza", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("LottiStoricizza", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("LottiCancellaDaDb", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TabelleDiBaseStoricizza", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("LogElaborazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DBCorrente", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("StringaConnessioneBackUp", SqlDbType.NVarChar);
			// The map is handed to the base query only once it is complete.
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		/// <summary>
		/// The same 30 names as the type map, as constants; a column added to one list belongs in
		/// the other too.
		/// </summary>
		public struct Columns
		{
			public const string IdBAckUp = "IdBAckUp";
			public const string CodiceBackUp = "CodiceBackUp";
			public const string DataEsecuzione = "DataEsecuzione";
			public const string DataEsecuzione_Str = "DataEsecuzione_Str";
			public const string Server = "Server";
			public const string Login = "Login";
			public const string Password = "Password";
			public const string DB = "DB";
			public const string TipoAutenticazione = "TipoAutenticazione";
			public const string CartellaBackupIndicizzati = "CartellaBackupIndicizzati";
			public const string DataInizio = "DataInizio";
			public const string DataInizio_Str = "DataInizio_Str";
			public const string DataFine = "DataFine";
			public const string DataFine_Str = "DataFine_Str";
			public const string CategorieFiltroDataCreazione = "CategorieFiltroDataCreazione";
			public const string CategorieFiltroDataModifica = "CategorieFiltroDataModifica";
			public const string CategoriaCancellaRecord = "CategoriaCancellaRecord";
			public const string ElencoCodiciCategorie = "ElencoCodiciCategorie";
			public const string FascicoliStoricizzaManuali = "FascicoliStoricizzaManuali";
			public const string FascicoliStoricizzaAutomatici = "FascicoliStoricizzaAutomatici";
			public const string FascicoliFiltroDataApertura = "FascicoliFiltroDataApertura";
			public const string FascicoliFiltroDataChiusura = "FascicoliFiltroDataChiusura";
			public const string FascicoloCancellaNonVuoto = "FascicoloCancellaNonVuoto";
			public const string FascicoliStoricizza = "FascicoliStoricizza";
			public const string LottiStoricizza = "LottiStoricizza";
			public const string LottiCancellaDaDb = "LottiCancellaDaDb";
			public const string TabelleDiBaseStoricizza = "TabelleDiBaseStoricizza";
			public const string LogElaborazione = "LogElaborazione";
			public const string DBCorrente = "DBCorrente";
			public const string StringaConnessioneBackUp = "StringaConnessioneBackUp";
		}

		public BackUpStorico_Collection GetCollection()
		{
			// Runs the command the base query builds from its state and reads the rows into a new
			// collection.
			return BackUpStorico.GetByDataReader(this.GetSqlCommand());
		}

		public BackUpStorico_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// numPagina is nullable and ordineGriglia names the ordering. The base class builds
			// the paged command from these and the same select text.
			return BackUpStorico.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
