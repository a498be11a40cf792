/*
 * Maps the tabcena table to the tabcena entity through the EntityTabella base, with a two-part key
 * of codditt and tb_codcena. The properties hold one row's values and are nullable where the
 * column may be empty. The Columns constants give each column's name, so callers need no literal
 * strings. GetByPk reads a single row from the database chosen by idDb.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Cost centres of the business database.
	/// </summary>
	public partial class tabcena : EntityTabella<tabcena, tabcena_Collection>
	{
		protected override string NomeTabella { get { return "tabcena"; } }
		/// <summary>
		/// The key has two columns, so a tb_codcena value identifies a row only together with its
		/// codditt, and GetByPk filters on both.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "tb_codcena" }; } }

		public string codditt { get; set; }
		public short? tb_codcena { get; set; }
		public string tb_artfam { get; set; }
		public string tb_coddica { get; set; }
		public string tb_coddicv { get; set; }
		public short? tb_coddivi { get; set; }
		public short? tb_codsett { get; set; }
		public int? tb_codstab { get; set; }
		public short? tb_codtcdc { get; set; }
		public int? tb_contoripa { get; set; }
		public string tb_descena { get; set; }
		public int? tb_mastroripa { get; set; }
		public decimal? tb_naltro { get; set; }
		public decimal? tb_nmq { get; set; }
		public string tb_nomresp { get; set; }
		public decimal? tb_nteste { get; set; }
		public string tb_origripa { get; set; }
		public string tb_tipcena { get; set; }
		public string tb_tipripa { get; set; }

		/// <summary>
		/// Each constant equals the name of its column and of its property, so renaming a column
		/// means changing both the property and its constant.
		/// </summary>
		public struct Columns
		{
			public const string codditt = "codditt";
			public const string tb_codcena = "tb_codcena";
			public const string tb_artfam = "tb_artfam";
			public const string tb_coddica = "tb_coddica";
			public const string tb_coddicv = "tb_coddicv";
			public const string tb_coddivi = "tb_coddivi";
			public const string tb_codsett = "tb_codsett";
			public const string tb_codstab = "tb_codstab";
			public const string tb_codtcdc = "tb_codtcdc";
			public const string tb_contoripa = "tb_contoripa";
			public const string tb_descena = "tb_descena";
			public const string tb_mastroripa = "tb_mastroripa";
			public const string tb_naltro = "tb_naltro";
			public const string tb_nmq = "tb_nmq";
			public const string tb_nomresp = "tb_nomresp";
			public const string tb_nteste = "tb_nteste";
			public const string tb_origripa = "tb_origripa";
			public const string tb_tipcena = "tb_tipcena";
			public const string tb_tipripa = "tb_tipripa";
		}

		public static tabcena GetByPk(object codditt, object tb_codcena, string idDb)
		{
			// Parameters follow the LeggiBus pattern of a name followed by its value, repeated for
			// each parameter: here @codditt and then @cod, matching the two placeholders in the
			// SQL.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabcena WHERE codditt = @codditt AND tb_codcena = @cod", "@codditt", codditt, "@cod", tb_codcena)));
		}
	}

	[Serializable]
	public class tabcena_Collection : EntityTabella_Collection<tabcena>
	{
	}

	public class tabcena_Query : EntityTabella_Query<tabcena, tabcena_Collection>
	{
	}
}
