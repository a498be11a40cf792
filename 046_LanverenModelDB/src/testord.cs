/*
 * Maps the testord table to the testord entity through the EntityTabella base, keyed by codditt,
 * td_tipork, td_anno, td_serie and td_numord. GetByPk reads one row by the full key. The two CS
 * readers return raw DataTables: one finds the orders whose movord rows carry a given item and
 * serial number, and the other returns all orders of a company with a given number.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Order headers of the business database.
	/// </summary>
	public partial class testord : EntityTabella<testord, testord_Collection>
	{
		protected override string NomeTabella { get { return "testord"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "td_tipork", "td_anno", "td_serie", "td_numord" }; } }

		public string codditt { get; set; }
		public string td_tipork { get; set; }
		public short? td_anno { get; set; }
		public string td_serie { get; set; }
		public int? td_numord { get; set; }
		public short? td_codagen { get; set; }
		public int? td_coddest { get; set; }
		public int? td_commeca { get; set; }
		public int? td_conto { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string td_tipork = "td_tipork";
			public const string td_anno = "td_anno";
			public const string td_serie = "td_serie";
			public const string td_numord = "td_numord";
			public const string td_codagen = "td_codagen";
			public const string td_coddest = "td_coddest";
			public const string td_commeca = "td_commeca";
			public const string td_conto = "td_conto";
		}

		public static testord GetByPk(object codditt, object tipork, object anno, object serie, object numero, string idDb)
		{
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM testord WHERE codditt = @codditt AND td_tipork = @tipork AND td_anno = @anno AND td_serie = @serie AND td_numord = @numero",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero)));
		}

		/// <summary>Orders (contracts) with the item and serial number in their rows.</summary>
		public static DataTable GetByPK_FOR_CS_Matricole(object codditt, object codart, object matricola, string idDb)
		{
			// The join matches each movord row to its header on all five key columns. DISTINCT
			// keeps an order once even when several of its rows carry the item and serial number.
			return LeggiBus(idDb, "SELECT DISTINCT t.* FROM testord t INNER JOIN movord m ON m.codditt = t.codditt AND m.mo_tipork = t.td_tipork AND m.mo_anno = t.td_anno AND m.mo_serie = t.td_serie AND m.mo_numord = t.td_numord WHERE t.codditt = @codditt AND m.mo_codart = @codart AND m.mo_matricola = @matr",
				"@codditt", codditt, "@codart", codart, "@matr", matricola);
		}

		public static DataTable GetByPK_FOR_CS_Contratti(object codditt, object numero, string idDb)
		{
			// Only codditt and td_numord are filtered, so orders of a different td_tipork, year or
			// series that share the number all come back.
			return LeggiBus(idDb, "SELECT * FROM testord WHERE codditt = @codditt AND td_numord = @numero", "@codditt", codditt, "@numero", numero);
		}
	}

	[Serializable]
	public class testord_Collection : EntityTabella_Collection<testord>
	{
	}

	public class testord_Query : EntityTabella_Query<testord, testord_Collection>
	{
	}
}
