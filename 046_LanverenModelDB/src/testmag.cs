/*
 * Maps the testmag table to the testmag entity through the EntityTabella base. A row is identified
 * by five columns: codditt, tm_tipork, tm_anno, tm_serie and tm_numdoc. GetByPk reads a row by all
 * five from the database chosen by idDb, and the remaining properties and the Columns constants
 * mirror the other columns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Warehouse document headers of the business database.
	/// </summary>
	public partial class testmag : EntityTabella<testmag, testmag_Collection>
	{
		protected override string NomeTabella { get { return "testmag"; } }
		/// <summary>
		/// The key columns are listed in the same order in which GetByPk takes its arguments.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "tm_tipork", "tm_anno", "tm_serie", "tm_numdoc" }; } }

		public string codditt { get; set; }
		public string tm_tipork { get; set; }
		public short? tm_anno { get; set; }
		public string tm_serie { get; set; }
		public int? tm_numdoc { get; set; }
		public int? tm_coddest { get; set; }
		public short? tm_codpaga { get; set; }
		public int? tm_conto { get; set; }
		public string tm_scorpo { get; set; }
		public short? tm_valuta { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string tm_tipork = "tm_tipork";
			public const string tm_anno = "tm_anno";
			public const string tm_serie = "tm_serie";
			public const string tm_numdoc = "tm_numdoc";
			public const string tm_coddest = "tm_coddest";
			public const string tm_codpaga = "tm_codpaga";
			public const string tm_conto = "tm_conto";
			public const string tm_scorpo = "tm_scorpo";
			public const string tm_valuta = "tm_valuta";
		}

		public static testmag GetByPk(object codditt, object tipork, object anno, object serie, object numero, string idDb)
		{
			// Every key column is bound as its own parameter. Leaving one out could return several
			// rows, for example the same tm_numdoc in two series of one year.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM testmag WHERE codditt = @codditt AND tm_tipork = @tipork AND tm_anno = @anno AND tm_serie = @serie AND tm_numdoc = @numero",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero)));
		}
	}

	[Serializable]
	public class testmag_Collection : EntityTabella_Collection<testmag>
	{
	}

	public class testmag_Query : EntityTabella_Query<testmag, testmag_Collection>
	{
	}
}
