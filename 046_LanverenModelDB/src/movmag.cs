/*
 * Entity for warehouse movement rows, keyed by company, document type, year, series, document
 * number and row. Most queries share the private Righe helper, which selects the given columns
 * from all rows of one document through LeggiBus on the database named by idDb. The public readers
 * built on it differ only in their column list. The single-row read and the lot lookup on the
 * lotti table use their own queries.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Warehouse movement rows of the business database.
	/// </summary>
	public partial class movmag : EntityTabella<movmag, movmag_Collection>
	{
		protected override string NomeTabella { get { return "movmag"; } }
		/// <summary>
		/// The first five key parts identify a document, and mm_riga identifies a row inside it.
		/// GetByPk and GetByPkDT take the parts in this order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "mm_tipork", "mm_anno", "mm_serie", "mm_numdoc", "mm_riga" }; } }

		public string codditt { get; set; }
		public string mm_tipork { get; set; }
		public short? mm_anno { get; set; }
		public string mm_serie { get; set; }
		public int? mm_numdoc { get; set; }
		public int? mm_riga { get; set; }
		public string mm_codart { get; set; }
		public int? mm_codcena { get; set; }
		public int? mm_commeca { get; set; }
		public int? mm_lotto { get; set; }
		public short? mm_magaz { get; set; }
		public short? mm_oranno { get; set; }
		public int? mm_ornum { get; set; }
		public int? mm_orriga { get; set; }
		public string mm_orserie { get; set; }
		public string mm_ortipo { get; set; }
		public string mm_stasino { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string mm_tipork = "mm_tipork";
			public const string mm_anno = "mm_anno";
			public const string mm_serie = "mm_serie";
			public const string mm_numdoc = "mm_numdoc";
			public const string mm_riga = "mm_riga";
			public const string mm_codart = "mm_codart";
			public const string mm_codcena = "mm_codcena";
			public const string mm_commeca = "mm_commeca";
			public const string mm_lotto = "mm_lotto";
			public const string mm_magaz = "mm_magaz";
			public const string mm_oranno = "mm_oranno";
			public const string mm_ornum = "mm_ornum";
			public const string mm_orriga = "mm_orriga";
			public const string mm_orserie = "mm_orserie";
			public const string mm_ortipo = "mm_ortipo";
			public const string mm_stasino = "mm_stasino";
		}

		public static movmag GetByPk(object par_codditt, object par_mm_tipork, object par_mm_anno, object par_mm_serie, object par_mm_numdoc, object par_mm_riga)
		{
			return GetByChiavi(par_codditt, par_mm_tipork, par_mm_anno, par_mm_serie, par_mm_numdoc, par_mm_riga);
		}

		private static DataTable Righe(string colonne, object codditt, object tipork, object anno, object serie, object numero, string idDb)
		{
			// colonne is spliced into the SQL text, while the document key travels as parameters.
			// The filter leaves out mm_riga, so every row of the document is read.
			return LeggiBus(idDb, "SELECT " + colonne + " FROM movmag WHERE codditt = @codditt AND mm_tipork = @tipork AND mm_anno = @anno AND mm_serie = @serie AND mm_numdoc = @numero",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero);
		}

		/// <summary>
		/// DISTINCT collapses rows with the same item: a document with rows for items A, A and B
		/// yields two rows, A and B.
		/// </summary>
		public static DataTable GetDistinctArticoli(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_codart", codditt, tipork, anno, serie, numero, idDb); }
		/// <summary>
		/// This and the other _movmag variants run exactly the same query as the method just above
		/// each of them.
		/// </summary>
		public static DataTable GetDistinctArticoli_movmag(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_codart", codditt, tipork, anno, serie, numero, idDb); }
		/// <summary>
		/// Returns the distinct mm_commeca values of the document's rows. SQL Server DISTINCT
		/// treats nulls as equal, so rows without a value show up as a single DBNull row.
		/// </summary>
		public static DataTable GetDistinctCommesse(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_commeca", codditt, tipork, anno, serie, numero, idDb); }
		public static DataTable GetDistinctCommesse_movmag(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_commeca", codditt, tipork, anno, serie, numero, idDb); }
		/// <summary>
		/// Returns the distinct mm_codcena values of the document's rows, with the same null
		/// handling as the mm_commeca query.
		/// </summary>
		public static DataTable GetDistinctCentri(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_codcena", codditt, tipork, anno, serie, numero, idDb); }
		public static DataTable GetDistinctCentri_movmag(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("DISTINCT mm_codcena", codditt, tipork, anno, serie, numero, idDb); }

		/// <summary>
		/// Works like GetByPk, but reads the database named by idDb and returns a DataTable with
		/// all columns. An empty table means the row does not exist there.
		/// </summary>
		public static DataTable GetByPkDT(object codditt, object tipork, object anno, object serie, object numero, object riga, string idDb)
		{
			return LeggiBus(idDb, "SELECT * FROM movmag WHERE codditt = @codditt AND mm_tipork = @tipork AND mm_anno = @anno AND mm_serie = @serie AND mm_numdoc = @numero AND mm_riga = @riga",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero, "@riga", riga);
		}

		/// <summary>Alphanumeric code of a lot of an item (lotti table of the business database).</summary>
		public static DataTable Lotto_GetCodiceAlfanumerico(object codditt, object codart, object lotto, string idDb)
		{
			// Reads the lotti table, not movmag, filtering by company, item and lot number. All
			// columns of the matching lot are returned in a DataTable.
			return LeggiBus(idDb, "SELECT * FROM lotti WHERE codditt = @codditt AND lo_codart = @codart AND lo_lotto = @lotto", "@codditt", codditt, "@codart", codart, "@lotto", lotto);
		}
	}

	[Serializable]
	public class movmag_Collection : EntityTabella_Collection<movmag>
	{
	}

	public class movmag_Query : EntityTabella_Query<movmag, movmag_Collection>
	{
	}
}
