/*
 * Maps the tabvett table to the tabvett entity through the EntityTabella base, with a key of
 * codditt and tb_codvett. The properties and Columns constants mirror the table's columns one to
 * one. GetByPk reads the row with both key values from the database chosen by idDb.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Carriers of the business database.
	/// </summary>
	public partial class tabvett : EntityTabella<tabvett, tabvett_Collection>
	{
		protected override string NomeTabella { get { return "tabvett"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "tb_codvett" }; } }

		public string codditt { get; set; }
		public short? tb_codvett { get; set; }
		public int? tb_codforn { get; set; }
		public string tb_desvet2 { get; set; }
		public string tb_desvett { get; set; }
		public string tb_iscralb { get; set; }
		public string tb_nfax { get; set; }
		public string tb_ntelef { get; set; }
		public string tb_vettemail { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string tb_codvett = "tb_codvett";
			public const string tb_codforn = "tb_codforn";
			public const string tb_desvet2 = "tb_desvet2";
			public const string tb_desvett = "tb_desvett";
			public const string tb_iscralb = "tb_iscralb";
			public const string tb_nfax = "tb_nfax";
			public const string tb_ntelef = "tb_ntelef";
			public const string tb_vettemail = "tb_vettemail";
		}

		/// <summary>
		/// Both key values are needed, because filtering on tb_codvett alone could match the same
		/// carrier code in several companies.
		/// </summary>
		public static tabvett GetByPk(object codditt, object tb_codvett, string idDb)
		{
			// Two name/value pairs, one for each placeholder, in the order of the key columns in
			// ChiaviPrimarie.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabvett WHERE codditt = @codditt AND tb_codvett = @cod", "@codditt", codditt, "@cod", tb_codvett)));
		}
	}

	[Serializable]
	public class tabvett_Collection : EntityTabella_Collection<tabvett>
	{
	}

	public class tabvett_Query : EntityTabella_Query<tabvett, tabvett_Collection>
	{
	}
}
