/*
 * Builds queries over BUS_Connessioni on the EntityQuery base and turns their results into
 * entities. The constructor fixes the select texts and the SQL type of each column. GetCollection
 * and GetCollectionPaged then ask the base for a command and hand it to
 * BUS_Connessioni.GetByDataReader, so the constructor's setup must stay in step with the column
 * list.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns BUS_Connessioni objects.
	/// </summary>
	public class BUS_Connessioni_Query : EntityQuery
	{
		public BUS_Connessioni_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so the outer
			// query sees the same name and columns as the table itself.
			this.select = "SELECT * FROM (SELECT * FROM BUS_Connessioni) AS BUS_Connessioni";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_Connessioni) AS BUS_Connessioni";
			// Registers each column with its SqlDbType; every column is NVarChar except Converita,
			// an Int.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("AziendaBusiness", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Server", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Password", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DB", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TipoArcProc", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DbBusiness", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TipoDatabase", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Converita", SqlDbType.Int);
			columnCollectionSqldbtype.Add("PathRpt", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("PathAgg", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("PosMenuFeBus", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("IsSBC", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string Descrizione = "Descrizione";
			public const string Server = "Server";
			public const string Login = "Login";
			public const string Password = "Password";
			public const string DB = "DB";
			public const string TipoArcProc = "TipoArcProc";
			public const string DbBusiness = "DbBusiness";
			public const string TipoDatabase = "TipoDatabase";
			public const string Converita = "Converita";
			public const string PathRpt = "PathRpt";
			public const string PathAgg = "PathAgg";
			public const string PosMenuFeBus = "PosMenuFeBus";
			public const string IsSBC = "IsSBC";
		}

		public BUS_Connessioni_Collection GetCollection()
		{
			return BUS_Connessioni.GetByDataReader(this.GetSqlCommand());
		}

		public BUS_Connessioni_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// The page number, page size and grid order go to GetSqlCommandPaged unchanged.
			return BUS_Connessioni.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
