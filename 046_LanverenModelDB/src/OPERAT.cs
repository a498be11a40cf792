/*
 * Maps the OPERAT user table, keyed by name, and lists every user of a business database chosen by
 * id.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A user of the business (ERP) database.
	/// </summary>
	public partial class OPERAT : EntityTabella<OPERAT, OPERAT_Collection>
	{
		protected override string NomeTabella { get { return "OPERAT"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "OpNome" }; } }

		public string OpNome { get; set; }

		public struct Columns
		{
			public const string OpNome = "OpNome";
		}

		public static OPERAT GetByPk(object par_OpNome)
		{
			return GetByChiavi(par_OpNome);
		}

		public static OPERAT_Collection GetAllCollection(string idDb)
		{
			// Reads through LeggiBus, with idDb choosing the database, then turns the DataTable
			// into the collection, sorted by name.
			return GetByDataTable(LeggiBus(idDb, "SELECT * FROM OPERAT ORDER BY OpNome"));
		}
	}

	[Serializable]
	public class OPERAT_Collection : EntityTabella_Collection<OPERAT>
	{
	}

	public class OPERAT_Query : EntityTabella_Query<OPERAT, OPERAT_Collection>
	{
	}
}
