/*
 * Maps the testoff table to the testoff entity through the EntityTabella base. A row is identified
 * by six columns: codditt, td_tipork, td_anno, td_serie, td_numord and td_vers, so one td_numord
 * can appear in several rows that differ only by td_vers. The many properties hold one row's
 * values, nullable so they can carry empty columns, and the Columns constants give each column
 * name as a string. Two GetByPk overloads read one row: one through the base's GetByChiavi, the
 * other with explicit SQL against the database chosen by idDb.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Offer headers of the business database.
	/// </summary>
	public partial class testoff : EntityTabella<testoff, testoff_Collection>
	{
		/// <summary>
		/// This is the table name the base class reads, and it has to agree with the table named in
		/// the SQL of GetByPk.
		/// </summary>
		protected override string NomeTabella { get { return "testoff"; } }
		/// <summary>
		/// Six key columns, in the order both GetByPk overloads take their values; td_vers is what
		/// sets this key apart from the five-column key of testord.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "td_tipork", "td_anno", "td_serie", "td_numord", "td_vers" }; } }

		/// <summary>
		/// The first six properties are the key columns, and the rest follow in alphabetical order,
		/// as do their constants in Columns.
		/// </summary>
		public string codditt { get; set; }
		public string td_tipork { get; set; }
		public short? td_anno { get; set; }
		public string td_serie { get; set; }
		public int? td_numord { get; set; }
		/// <summary>
		/// This is part of the key, so a lookup by the other five columns alone may match several
		/// rows.
		/// </summary>
		public int? td_vers { get; set; }
		public string td_abband { get; set; }
		/// <summary>
		/// Several amounts come in pairs whose second name ends in v, such as td_abbuono and
		/// td_abbuonov or td_totdoc and td_totdocv. Each maps to its own column, and nothing here
		/// keeps the two in step.
		/// </summary>
		public decimal? td_abbuono { get; set; }
		public decimal? td_abbuonov { get; set; }
		public int? td_abi { get; set; }
		public string td_annull { get; set; }
		public string td_banc1 { get; set; }
		public string td_banc2 { get; set; }
		public decimal? td_bolli { get; set; }
		public decimal? td_bolliv { get; set; }
		public string td_ca { get; set; }
		public int? td_cab { get; set; }
		public decimal? td_cambio { get; set; }
		public int? td_ccambiati { get; set; }
		public string td_chiuso { get; set; }
		public string td_clidatrasf { get; set; }
		public short? td_codagen { get; set; }
		public short? td_codagen2 { get; set; }
		public int? td_codattp { get; set; }
		public string td_codcfam { get; set; }
		public int? td_codchia { get; set; }
		public int? td_codcrac { get; set; }
		public int? td_coddest { get; set; }
		public int? td_coddest2 { get; set; }
		public short? td_codese { get; set; }
		public int? td_codlead { get; set; }
		public int? td_codoppo { get; set; }
		public short? td_codpaga { get; set; }
		public string td_confermato { get; set; }
		public short? td_consggconf { get; set; }
		public int? td_contfatt { get; set; }
		public int? td_conto { get; set; }
		/// <summary>
		/// Date columns are DateTime? and can hold no value, just as the numeric columns use
		/// nullable types.
		/// </summary>
		public DateTime? td_datconf { get; set; }
		public DateTime? td_datcons { get; set; }
		public DateTime? td_datevas { get; set; }
		public DateTime? td_datord { get; set; }
		public DateTime? td_datrila { get; set; }
		public string td_desconsx { get; set; }
		public string td_despagax { get; set; }
		/// <summary>
		/// Flags such as td_flboll, td_flevas, td_chiuso and td_confermato are strings, not bool,
		/// and this class places no limit on the values they take.
		/// </summary>
		public string td_flboll { get; set; }
		public string td_flevas { get; set; }
		public string td_flspinc { get; set; }
		public string td_flstam { get; set; }
		public short? td_listino { get; set; }
		public string td_modalt1 { get; set; }
		public string td_modalt2 { get; set; }
		public string td_modfatt { get; set; }
		public string td_modinst { get; set; }
		public string td_modresa { get; set; }
		public string td_modsped { get; set; }
		public string td_note { get; set; }
		public string td_oggetto { get; set; }
		public string td_opevas { get; set; }
		public int? td_opinc { get; set; }
		public string td_opnome { get; set; }
		public string td_opnomeinc { get; set; }
		public string td_oprila { get; set; }
		public string td_pathfile1 { get; set; }
		public string td_pathfile2 { get; set; }
		public string td_pathfilefin { get; set; }
		public string td_porto { get; set; }
		public string td_riferim { get; set; }
		public string td_rilasciato { get; set; }
		public decimal? td_scont1 { get; set; }
		public decimal? td_scont2 { get; set; }
		public decimal? td_scopag { get; set; }
		public string td_scorpo { get; set; }
		public decimal? td_speacc { get; set; }
		public decimal? td_speaccv { get; set; }
		public decimal? td_speimb { get; set; }
		public decimal? td_speimbv { get; set; }
		public decimal? td_speinc { get; set; }
		public decimal? td_speincv { get; set; }
		public short? td_tipobf { get; set; }
		/// <summary>
		/// The td_tot columns are stored as decimal? like the other amounts, and this class
		/// computes none of them from the row's other values.
		/// </summary>
		public decimal? td_totdoc { get; set; }
		public decimal? td_totdocv { get; set; }
		public decimal? td_totlordo { get; set; }
		public decimal? td_totlordov { get; set; }
		public decimal? td_totmerce { get; set; }
		public decimal? td_totmercev { get; set; }
		public decimal? td_totomag { get; set; }
		public decimal? td_totomagv { get; set; }
		/// <summary>
		/// td_ultagg is a DateTime? like the other dates, and nothing here sets it when the entity
		/// changes.
		/// </summary>
		public DateTime? td_ultagg { get; set; }
		public short? td_validgg { get; set; }
		public short? td_valuta { get; set; }

		/// <summary>
		/// Each constant equals its column's name and so the name of the matching property; code
		/// that builds queries by column can use these instead of literal strings.
		/// </summary>
		public struct Columns
		{
			public const string codditt = "codditt";
			public const string td_tipork = "td_tipork";
			public const string td_anno = "td_anno";
			public const string td_serie = "td_serie";
			public const string td_numord = "td_numord";
			public const string td_vers = "td_vers";
			public const string td_abband = "td_abband";
			public const string td_abbuono = "td_abbuono";
			public const string td_abbuonov = "td_abbuonov";
			public const string td_abi = "td_abi";
			public const string td_annull = "td_annull";
			public const string td_banc1 = "td_banc1";
			public const string td_banc2 = "td_banc2";
			public const string td_bolli = "td_bolli";
			public const string td_bolliv = "td_bolliv";
			public const string td_ca = "td_ca";
			public const string td_cab = "td_cab";
			public const string td_cambio = "td_cambio";
			public const string td_ccambiati = "td_ccambiati";
			public const string td_chiuso = "td_chiuso";
			public const string td_clidatrasf = "td_clidatrasf";
			public const string td_codagen = "td_codagen";
			public const string td_codagen2 = "td_codagen2";
			public const string td_codattp = "td_codattp";
			public const string td_codcfam = "td_codcfam";
			public const string td_codchia = "td_codchia";
			public const string td_codcrac = "td_codcrac";
			public const string td_coddest = "td_coddest";
			public const string td_coddest2 = "td_coddest2";
			public const string td_codese = "td_codese";
			public const string td_codlead = "td_codlead";
			public const string td_codoppo = "td_codoppo";
			public const string td_codpaga = "td_codpaga";
			public const string td_confermato = "td_confermato";
			public const string td_consggconf = "td_consggconf";
			public const string td_contfatt = "td_contfatt";
			public const string td_conto = "td_conto";
			public const string td_datconf = "td_datconf";
			public const string td_datcons = "td_datcons";
			public const string td_datevas = "td_datevas";
			public const string td_datord = "td_datord";
			public const string td_datrila = "td_datrila";
			public const string td_desconsx = "td_desconsx";
			public const string td_despagax = "td_despagax";
			public const string td_flboll = "td_flboll";
			public const string td_flevas = "td_flevas";
			public const string td_flspinc = "td_flspinc";
			public const string td_flstam = "td_flstam";
			public const string td_listino = "td_listino";
			public const string td_modalt1 = "td_modalt1";
			public const string td_modalt2 = "td_modalt2";
			public const string td_modfatt = "td_modfatt";
			public const string td_modinst = "td_modinst";
			public const string td_modresa = "td_modresa";
			public const string td_modsped = "td_modsped";
			public const string td_note = "td_note";
			public const string td_oggetto = "td_oggetto";
			public const string td_opevas = "td_opevas";
			public const string td_opinc = "td_opinc";
			public const string td_opnome = "td_opnome";
			public const string td_opnomeinc = "td_opnomeinc";
			public const string td_oprila = "td_oprila";
			public const string td_pathfile1 = "td_pathfile1";
			public const string td_pathfile2 = "td_pathfile2";
			public const string td_pathfilefin = "td_pathfilefin";
			public const string td_porto = "td_porto";
			public const string td_riferim = "td_riferim";
			public const string td_rilasciato = "td_rilasciato";
			public const string td_scont1 = "td_scont1";
			public const string td_scont2 = "td_scont2";
			public const string td_scopag = "td_scopag";
			public const string td_scorpo = "td_scorpo";
			public const string td_speacc = "td_speacc";
			public const string td_speaccv = "td_speaccv";
			public const string td_speimb = "td_speimb";
			public const string td_speimbv = "td_speimbv";
			public const string td_speinc = "td_speinc";
			public const string td_speincv = "td_speincv";
			public const string td_tipobf = "td_tipobf";
			public const string td_totdoc = "td_totdoc";
			public const string td_totdocv = "td_totdocv";
			public const string td_totlordo = "td_totlordo";
			public const string td_totlordov = "td_totlordov";
			public const string td_totmerce = "td_totmerce";
			public const string td_totmercev = "td_totmercev";
			public const string td_totomag = "td_totomag";
			public const string td_totomagv = "td_totomagv";
			public const string td_ultagg = "td_ultagg";
			public const string td_validgg = "td_validgg";
			public const string td_valuta = "td_valuta";
		}

		/// <summary>
		/// This overload takes no idDb. It passes the six key values to GetByChiavi in the order
		/// ChiaviPrimarie lists the key columns, so it reads through the base class rather than
		/// through the SQL below.
		/// </summary>
		public static testoff GetByPk(object codditt, object tipork, object anno, object serie, object numero, object versione)
		{
			return GetByChiavi(codditt, tipork, anno, serie, numero, versione);
		}

		/// <summary>
		/// This overload is for a chosen database: it runs the same lookup as explicit SQL, sent
		/// through LeggiBus to the database named by idDb.
		/// </summary>
		public static testoff GetByPk(object codditt, object tipork, object anno, object serie, object numero, object versione, string idDb)
		{
			// Each key value is bound as a name followed by its value, and the six pairs match the
			// six placeholders. td_numord takes the argument called numero and td_vers the one
			// called versione.
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM testoff WHERE codditt = @codditt AND td_tipork = @tipork AND td_anno = @anno AND td_serie = @serie AND td_numord = @numero AND td_vers = @vers",
				"@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero, "@vers", versione)));
		}
	}

	/// <summary>
	/// Collection type of testoff entities, marked Serializable, which adds nothing to
	/// EntityTabella_Collection.
	/// </summary>
	[Serializable]
	public class testoff_Collection : EntityTabella_Collection<testoff>
	{
	}

	/// <summary>
	/// Query type bound to testoff and its collection, with all of its behaviour coming from
	/// EntityTabella_Query.
	/// </summary>
	public class testoff_Query : EntityTabella_Query<testoff, testoff_Collection>
	{
	}
}
