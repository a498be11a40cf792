/*
 * Maps the tabanaz table, keyed by codditt alone, to the tabanaz entity on the shared
 * EntityTabella base. The overrides name the table and its key, the properties hold one row, and
 * Columns gives each column name as a constant. GetByPk and GetAllCollection send parameterised
 * SQL through LeggiBus to the database picked by idDb, and GetByDataTable turns the rows into
 * entities.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Companies of the business database.
	/// </summary>
	public partial class tabanaz : EntityTabella<tabanaz, tabanaz_Collection>
	{
		protected override string NomeTabella { get { return "tabanaz"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt" }; } }

		public string codditt { get; set; }
		public string tb_aznazion1 { get; set; }
		public string tb_azpiva { get; set; }
		public string tb_azrags1 { get; set; }
		public short? tb_escomp { get; set; }
		public short? tb_escompp { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string tb_aznazion1 = "tb_aznazion1";
			public const string tb_azpiva = "tb_azpiva";
			public const string tb_azrags1 = "tb_azrags1";
			public const string tb_escomp = "tb_escomp";
			public const string tb_escompp = "tb_escompp";
		}

		public static tabanaz GetByPk(object codditt, string idDb)
		{
			// The key goes in as a parameter rather than being spliced into the SQL, and Primo
			// narrows the collection to the single tabanaz the method returns.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabanaz WHERE codditt = @codditt", "@codditt", codditt)));
		}

		public static tabanaz_Collection GetAllCollection(string idDb)
		{
			return GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabanaz ORDER BY codditt"));
		}
	}

	[Serializable]
	public class tabanaz_Collection : EntityTabella_Collection<tabanaz>
	{
	}

	public class tabanaz_Query : EntityTabella_Query<tabanaz, tabanaz_Collection>
	{
	}
}
