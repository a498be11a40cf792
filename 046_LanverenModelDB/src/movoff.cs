/*
 * Entity for offer rows in movoff, keyed by company, type, year, series, number, version and row.
 * A private Righe builds one query shape for both movoff (prefix mo) and the offer header table
 * testoff (prefix td). Row lists, distinct items, the header, and the header's customer or lead
 * therefore all share one filter. The version filter is optional, so callers can read all versions
 * of an offer at once.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Offer rows of the business database.
	/// </summary>
	public partial class movoff : EntityTabella<movoff, movoff_Collection>
	{
		protected override string NomeTabella { get { return "movoff"; } }
		/// <summary>
		/// mo_vers sits between the number and the row, so one offer number can have several
		/// versions, each with its own rows.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "mo_tipork", "mo_anno", "mo_serie", "mo_numord", "mo_vers", "mo_riga" }; } }

		public string codditt { get; set; }
		public string mo_tipork { get; set; }
		public short? mo_anno { get; set; }
		public string mo_serie { get; set; }
		public int? mo_numord { get; set; }
		public int? mo_vers { get; set; }
		public int? mo_riga { get; set; }
		public string mo_codart { get; set; }
		public string mo_stasino { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string mo_tipork = "mo_tipork";
			public const string mo_anno = "mo_anno";
			public const string mo_serie = "mo_serie";
			public const string mo_numord = "mo_numord";
			public const string mo_vers = "mo_vers";
			public const string mo_riga = "mo_riga";
			public const string mo_codart = "mo_codart";
			public const string mo_stasino = "mo_stasino";
		}

		public static movoff GetByPk(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, object par_mo_vers, object par_mo_riga)
		{
			return GetByChiavi(par_codditt, par_mo_tipork, par_mo_anno, par_mo_serie, par_mo_numord, par_mo_vers, par_mo_riga);
		}

		private static DataTable Righe(string tabella, string prefisso, string colonne, object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb)
		{
			// Table, column prefix and column list are joined into the SQL text. With prefisso
			// "td" the filter becomes td_tipork, td_anno, td_serie and td_numord.
			string sql = "SELECT " + colonne + " FROM " + tabella + " WHERE codditt = @codditt AND " + prefisso + "_tipork = @tipork AND " + prefisso + "_anno = @anno AND " + prefisso + "_serie = @serie AND " + prefisso + "_numord = @numero"
				+ (versione != null ? " AND " + prefisso + "_vers = @vers" : "");
			// @vers is passed in both cases. When the clause is absent, the query text simply
			// never refers to it.
			return LeggiBus(idDb, sql, "@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero, "@vers", versione);
		}

		public static DataTable GetRighe(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb) { return Righe("movoff", "mo", "*", codditt, tipork, anno, serie, numero, versione, idDb); }
		public static DataTable GetDistinctArticoli(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb) { return Righe("movoff", "mo", "DISTINCT mo_codart", codditt, tipork, anno, serie, numero, versione, idDb); }
		/// <summary>
		/// Reads the header row from testoff rather than movoff, with the same key and version
		/// handling.
		/// </summary>
		public static DataTable GetOfferta(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb) { return Righe("testoff", "td", "*", codditt, tipork, anno, serie, numero, versione, idDb); }

		/// <summary>Customer (account) of the offer, "" when none.</summary>
		public static string GetClienteByOfferta(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb)
		{
			DataTable dt = Righe("testoff", "td", "td_conto", codditt, tipork, anno, serie, numero, versione, idDb);
			// Only the first returned row is read. With versione null and several versions, the
			// value comes from whichever header row the database returns first. No row, or a null
			// td_conto, gives "".
			return dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value ? "" : System.Convert.ToString(dt.Rows[0][0]);
		}

		/// <summary>Lead of the offer, "" when none.</summary>
		public static string GetLeadByOfferta(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb)
		{
			DataTable dt = Righe("testoff", "td", "td_codlead", codditt, tipork, anno, serie, numero, versione, idDb);
			// Follows the same first-row and empty-string rule as GetClienteByOfferta, applied to
			// td_codlead.
			return dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value ? "" : System.Convert.ToString(dt.Rows[0][0]);
		}
	}

	[Serializable]
	public class movoff_Collection : EntityTabella_Collection<movoff>
	{
	}

	public class movoff_Query : EntityTabella_Query<movoff, movoff_Collection>
	{
	}
}
