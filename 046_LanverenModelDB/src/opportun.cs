/*
 * Entity for opportunities, keyed per company and opportunity code, with one property per column
 * and a matching Columns constant for each. It offers two key lookups. One goes through the
 * inherited GetByChiavi. The other queries the database named by idDb and maps the resulting
 * DataTable back to an entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Opportunities of the business database.
	/// </summary>
	public partial class opportun : EntityTabella<opportun, opportun_Collection>
	{
		protected override string NomeTabella { get { return "opportun"; } }
		/// <summary>
		/// The key is composite, so both lookups need the company code as well as op_codoppo.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "op_codoppo" }; } }

		public string codditt { get; set; }
		public int? op_codoppo { get; set; }
		public short? op_agente { get; set; }
		public short? op_agente2 { get; set; }
		public int? op_clircodoprov { get; set; }
		public string op_clirdeleted { get; set; }
		public DateTime? op_clirdtua { get; set; }
		public string op_clirupdated { get; set; }
		public string op_codart { get; set; }
		public short? op_codcamp { get; set; }
		public short? op_codcptr { get; set; }
		public int? op_codlead { get; set; }
		public short? op_codmsos { get; set; }
		public int? op_codpartn { get; set; }
		public short? op_codperv { get; set; }
		public short? op_codtopp { get; set; }
		public int? op_conseg { get; set; }
		public DateTime? op_datchiu { get; set; }
		public DateTime? op_datopp { get; set; }
		public short? op_libint1 { get; set; }
		public string op_libstr1 { get; set; }
		public string op_note { get; set; }
		public string op_oggetto { get; set; }
		public int? op_opinc { get; set; }
		public string op_opnome { get; set; }
		public string op_opnomeinc { get; set; }
		public string op_servdeleted { get; set; }
		public DateTime? op_servdtua { get; set; }
		public string op_status { get; set; }
		public DateTime? op_ultagg { get; set; }

		/// <summary>
		/// Each constant holds exactly the name of the property with the same name.
		/// </summary>
		public struct Columns
		{
			public const string codditt = "codditt";
			public const string op_codoppo = "op_codoppo";
			public const string op_agente = "op_agente";
			public const string op_agente2 = "op_agente2";
			public const string op_clircodoprov = "op_clircodoprov";
			public const string op_clirdeleted = "op_clirdeleted";
			public const string op_clirdtua = "op_clirdtua";
			public const string op_clirupdated = "op_clirupdated";
			public const string op_codart = "op_codart";
			public const string op_codcamp = "op_codcamp";
			public const string op_codcptr = "op_codcptr";
			public const string op_codlead = "op_codlead";
			public const string op_codmsos = "op_codmsos";
			public const string op_codpartn = "op_codpartn";
			public const string op_codperv = "op_codperv";
			public const string op_codtopp = "op_codtopp";
			public const string op_conseg = "op_conseg";
			public const string op_datchiu = "op_datchiu";
			public const string op_datopp = "op_datopp";
			public const string op_libint1 = "op_libint1";
			public const string op_libstr1 = "op_libstr1";
			public const string op_note = "op_note";
			public const string op_oggetto = "op_oggetto";
			public const string op_opinc = "op_opinc";
			public const string op_opnome = "op_opnome";
			public const string op_opnomeinc = "op_opnomeinc";
			public const string op_servdeleted = "op_servdeleted";
			public const string op_servdtua = "op_servdtua";
			public const string op_status = "op_status";
			public const string op_ultagg = "op_ultagg";
		}

		/// <summary>
		/// This overload has no idDb and goes through GetByChiavi, with arguments in ChiaviPrimarie
		/// order.
		/// </summary>
		public static opportun GetByPk(object codditt, object op_codoppo)
		{
			return GetByChiavi(codditt, op_codoppo);
		}

		/// <summary>
		/// This overload reads from the database named by idDb instead of going through
		/// GetByChiavi.
		/// </summary>
		public static opportun GetByPk(object codditt, object op_codoppo, string idDb)
		{
			// GetByDataTable turns the returned rows into entities, and Primo keeps the first of
			// them. The filter uses the full key, so it targets a single opportunity.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM opportun WHERE codditt = @codditt AND op_codoppo = @cod", "@codditt", codditt, "@cod", op_codoppo)));
		}
	}

	[Serializable]
	public class opportun_Collection : EntityTabella_Collection<opportun>
	{
	}

	public class opportun_Query : EntityTabella_Query<opportun, opportun_Collection>
	{
	}
}
