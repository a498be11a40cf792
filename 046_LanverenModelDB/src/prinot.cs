/*
 * Entity for journal entry rows in prinot, keyed by company, registration date, registration
 * number and row. A private Righe selects the given columns from all rows of one entry through
 * LeggiBus, and the public readers differ only in that column list. PrinotGetPrimaRiga instead
 * maps the lowest-numbered row of the entry to an entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Journal entry rows of the business database.
	/// </summary>
	public partial class prinot : EntityTabella<prinot, prinot_Collection>
	{
		protected override string NomeTabella { get { return "prinot"; } }
		/// <summary>
		/// An entry is identified by date and number together, and pn_riga numbers the rows inside
		/// it.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "pn_datreg", "pn_numreg", "pn_riga" }; } }

		public string codditt { get; set; }
		public DateTime? pn_datreg { get; set; }
		public int? pn_numreg { get; set; }
		public int? pn_riga { get; set; }
		public string pn_alfpro { get; set; }
		public string pn_causale { get; set; }
		public int? pn_coddest { get; set; }
		public int? pn_conto { get; set; }
		public int? pn_contocf { get; set; }
		public DateTime? pn_datdoc { get; set; }
		public decimal? pn_importo { get; set; }
		public int? pn_numpro { get; set; }
		public string pn_regiva { get; set; }
		public string pn_serie { get; set; }
		/// <summary>
		/// A null pn_conto reads as 0 here, so a missing account and a stored 0 look the same.
		/// </summary>
		public int NN_pn_conto { get { return pn_conto ?? default(int); } }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string pn_datreg = "pn_datreg";
			public const string pn_numreg = "pn_numreg";
			public const string pn_riga = "pn_riga";
			public const string pn_alfpro = "pn_alfpro";
			public const string pn_causale = "pn_causale";
			public const string pn_coddest = "pn_coddest";
			public const string pn_conto = "pn_conto";
			public const string pn_contocf = "pn_contocf";
			public const string pn_datdoc = "pn_datdoc";
			public const string pn_importo = "pn_importo";
			public const string pn_numpro = "pn_numpro";
			public const string pn_regiva = "pn_regiva";
			public const string pn_serie = "pn_serie";
		}

		public static prinot GetByPk(object par_codditt, object par_pn_datreg, object par_pn_numreg, object par_pn_riga)
		{
			return GetByChiavi(par_codditt, par_pn_datreg, par_pn_numreg, par_pn_riga);
		}

		private static DataTable Righe(string colonne, object codditt, object datreg, object numreg, string idDb)
		{
			// Filters on codditt, pn_datreg and pn_numreg but not pn_riga, so every row of the
			// entry is considered.
			return LeggiBus(idDb, "SELECT " + colonne + " FROM prinot WHERE codditt = @codditt AND pn_datreg = @datreg AND pn_numreg = @numreg", "@codditt", codditt, "@datreg", datreg, "@numreg", numreg);
		}

		public static DataTable GetSerieRegistroPrimaNota(object codditt, object datreg, object numreg, string idDb) { return Righe("DISTINCT pn_serie, pn_regiva", codditt, datreg, numreg, idDb); }
		/// <summary>
		/// Returns distinct account/destination pairs: rows (100, null), (100, null) and (100, 2)
		/// give (100, null) and (100, 2).
		/// </summary>
		public static DataTable GetClientiFornitori(object codditt, object datreg, object numreg, string idDb) { return Righe("DISTINCT pn_conto, pn_coddest", codditt, datreg, numreg, idDb); }
		public static DataTable GetStructTablePrimaNota(object codditt, object datreg, object numreg, string idDb) { return Righe("*", codditt, datreg, numreg, idDb); }
		/// <summary>
		/// Runs the same query as GetStructTablePrimaNota: all columns of all rows of the entry.
		/// </summary>
		public static DataTable GetStructTablePrimaNotaLinkDiff(object codditt, object datreg, object numreg, string idDb) { return Righe("*", codditt, datreg, numreg, idDb); }
		/// <summary>
		/// Returns at most one row's account and destination pair. An entry with no rows gives an
		/// empty table.
		/// </summary>
		public static DataTable GetContoDestFromFattura(object codditt, object datreg, object numreg, string idDb) { return Righe("TOP 1 pn_conto, pn_coddest", codditt, datreg, numreg, idDb); }

		public static prinot PrinotGetPrimaRiga(object codditt, object datreg, object numreg, string idDb)
		{
			// ORDER BY pn_riga makes TOP 1 pick the lowest row number: rows 3, 1 and 2 give row 1,
			// which is mapped to an entity and taken by Primo.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT TOP 1 * FROM prinot WHERE codditt = @codditt AND pn_datreg = @datreg AND pn_numreg = @numreg ORDER BY pn_riga", "@codditt", codditt, "@datreg", datreg, "@numreg", numreg)));
		}
	}

	[Serializable]
	public class prinot_Collection : EntityTabella_Collection<prinot>
	{
	}

	public class prinot_Query : EntityTabella_Query<prinot, prinot_Collection>
	{
	}
}
