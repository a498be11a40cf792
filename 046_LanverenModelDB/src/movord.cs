/*
 * Entity for order rows in movord, keyed by company, type, year, series, order number and row.
 * Order-level queries go through a private Righe that filters one order and selects the requested
 * columns through LeggiBus. Single-row details come from GetInfoRiga, which fills ref arguments
 * and returns whether the row was found.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Order rows of the business database.
	/// </summary>
	public partial class movord : EntityTabella<movord, movord_Collection>
	{
		protected override string NomeTabella { get { return "movord"; } }
		/// <summary>
		/// Unlike movoff, the key has no version column.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "mo_tipork", "mo_anno", "mo_serie", "mo_numord", "mo_riga" }; } }

		public string codditt { get; set; }
		public string mo_tipork { get; set; }
		public short? mo_anno { get; set; }
		public string mo_serie { get; set; }
		public int? mo_numord { get; set; }
		public int? mo_riga { get; set; }
		public string mo_codart { get; set; }
		public int? mo_codcena { get; set; }
		public string mo_codcfam { get; set; }
		public short? mo_codiva { get; set; }
		public int? mo_commeca { get; set; }
		public int? mo_commeca2 { get; set; }
		public DateTime? mo_datcons { get; set; }
		public int? mo_fase { get; set; }
		public short? mo_magaz { get; set; }
		public short? mo_magaz2 { get; set; }
		public string mo_matricola { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string mo_tipork = "mo_tipork";
			public const string mo_anno = "mo_anno";
			public const string mo_serie = "mo_serie";
			public const string mo_numord = "mo_numord";
			public const string mo_riga = "mo_riga";
			public const string mo_codart = "mo_codart";
			public const string mo_codcena = "mo_codcena";
			public const string mo_codcfam = "mo_codcfam";
			public const string mo_codiva = "mo_codiva";
			public const string mo_commeca = "mo_commeca";
			public const string mo_commeca2 = "mo_commeca2";
			public const string mo_datcons = "mo_datcons";
			public const string mo_fase = "mo_fase";
			public const string mo_magaz = "mo_magaz";
			public const string mo_magaz2 = "mo_magaz2";
			public const string mo_matricola = "mo_matricola";
		}

		public static movord GetByPk(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, object par_mo_riga)
		{
			return GetByChiavi(par_codditt, par_mo_tipork, par_mo_anno, par_mo_serie, par_mo_numord, par_mo_riga);
		}

		private static DataTable Righe(string tabella, string prefisso, string colonne, object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb)
		{
			string sql = "SELECT " + colonne + " FROM " + tabella + " WHERE codditt = @codditt AND " + prefisso + "_tipork = @tipork AND " + prefisso + "_anno = @anno AND " + prefisso + "_serie = @serie AND " + prefisso + "_numord = @numero"
				+ (versione != null ? " AND " + prefisso + "_vers = @vers" : "");
			return LeggiBus(idDb, sql, "@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero, "@vers", versione);
		}

		/// <summary>
		/// Reads every column of all rows of one order. No ORDER BY is applied, so row order is
		/// whatever the database returns.
		/// </summary>
		public static DataTable GetRighe(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("movord", "mo", "*", codditt, tipork, anno, serie, numero, null, idDb); }
		public static DataTable GetDistinctArticoli(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("movord", "mo", "DISTINCT mo_codart", codditt, tipork, anno, serie, numero, null, idDb); }
		/// <summary>
		/// Applies DISTINCT over mo_commeca: rows holding 7, 7 and null give two rows, 7 and
		/// DBNull.
		/// </summary>
		public static DataTable GetDistinctCommesse(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("movord", "mo", "DISTINCT mo_commeca", codditt, tipork, anno, serie, numero, null, idDb); }
		public static DataTable GetDistinctCentri(object codditt, object tipork, object anno, object serie, object numero, string idDb) { return Righe("movord", "mo", "DISTINCT mo_codcena", codditt, tipork, anno, serie, numero, null, idDb); }

		/// <summary>Items of the rows of a contract (order type "contratto", any year and series).</summary>
		public static DataTable GetDistinctArticoliByContratti(object codditt, object numero, string idDb)
		{
			// Filters on company and order number only, so rows of any type, year and series that
			// share the number are merged before DISTINCT.
			return LeggiBus(idDb, "SELECT DISTINCT mo_codart FROM movord WHERE codditt = @codditt AND mo_numord = @numero", "@codditt", codditt, "@numero", numero);
		}

		/// <summary>
		/// The three output refs are written only when a row is found; on false they keep the
		/// caller's values. idDb is passed by ref but is only read here.
		/// </summary>
		public static bool GetInfoRiga(object codditt, object tipork, object anno, object serie, object numero, object riga, ref string codArticolo, ref int codCommessa, ref int codCentro, ref string idDb)
		{
			DataTable dt = LeggiBus(idDb, "SELECT mo_codart, mo_commeca, mo_codcena FROM movord WHERE codditt = @codditt AND mo_tipork = @tipork AND mo_anno = @anno AND mo_serie = @serie AND mo_numord = @numero AND mo_riga = @riga",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero, "@riga", riga);
			if (dt.Rows.Count == 0)
				return false;
			// A null item code becomes an empty string through Convert.ToString.
			codArticolo = System.Convert.ToString(dt.Rows[0][0]);
			// A null mo_commeca or mo_codcena maps to 0, so a stored 0 and a missing value look
			// the same. For example, a row with job 15 and no mo_codcena yields 15 and 0.
			codCommessa = dt.Rows[0][1] == DBNull.Value ? 0 : System.Convert.ToInt32(dt.Rows[0][1]);
			codCentro = dt.Rows[0][2] == DBNull.Value ? 0 : System.Convert.ToInt32(dt.Rows[0][2]);
			return true;
		}
	}

	[Serializable]
	public class movord_Collection : EntityTabella_Collection<movord>
	{
	}

	public class movord_Query : EntityTabella_Query<movord, movord_Collection>
	{
	}
}
