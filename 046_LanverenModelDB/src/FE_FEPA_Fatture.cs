/*
 * Maps each FE_FEPA_Fatture row onto a typed entity whose table name and two-column key feed the
 * inherited EntityTabella lookups. GetByPk passes both key values on to GetByChiavi, and the empty
 * collection and query classes only bind the generic base types to this entity. Some nullable
 * columns are also exposed through NN_ properties that swap null for the type's default, so
 * callers can read them without checking HasValue.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A received electronic invoice.
	/// </summary>
	public partial class FE_FEPA_Fatture : EntityTabella<FE_FEPA_Fatture, FE_FEPA_Fatture_Collection>
	{
		protected override string NomeTabella { get { return "FE_FEPA_Fatture"; } }
		/// <summary>
		/// A row is identified by dittabf and ie_nome_fattura together, so the same ie_nome_fattura
		/// may recur under different dittabf values.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "dittabf", "ie_nome_fattura" }; } }

		/// <summary>
		/// These o-prefixed constants repeat four of the names in Columns with the same spelling,
		/// so either set yields the same column string.
		/// </summary>
		public const string odittabf = "dittabf";
		public const string oie_dataScarico = "ie_dataScarico";
		public const string oie_id_provider = "ie_id_provider";
		public const string oie_nome_fattura = "ie_nome_fattura";
		public string dittabf { get; set; }
		public string ie_nome_fattura { get; set; }
		public string ie_accettatoDaSdi { get; set; }
		public int? ie_anno_protocollo { get; set; }
		public string ie_codfisc { get; set; }
		public string ie_cognome { get; set; }
		public string ie_contoBus { get; set; }
		/// <summary>
		/// ie_dataDoc, ie_dataPar, the two short ie_lotto fields and ie_totale are not nullable, so
		/// an entity built in code without setting them holds DateTime.MinValue or 0 rather than
		/// null.
		/// </summary>
		public DateTime ie_dataDoc { get; set; }
		public DateTime ie_dataPar { get; set; }
		public DateTime? ie_dataScarico { get; set; }
		public string ie_file_name { get; set; }
		public string ie_id_doc_provider { get; set; }
		public string ie_id_provider { get; set; }
		public string ie_id_sdi { get; set; }
		public short ie_lotto_annoFatt { get; set; }
		public string ie_lotto_numFatt { get; set; }
		public short ie_lotto_posizFatt { get; set; }
		public string ie_nome { get; set; }
		public string ie_nome_lotto_rif { get; set; }
		public string ie_note { get; set; }
		public string ie_numDoc { get; set; }
		public string ie_numDocBus { get; set; }
		public string ie_numPar { get; set; }
		public string ie_numParBus { get; set; }
		public string ie_piva { get; set; }
		public int? ie_progr_protocollo { get; set; }
		public string ie_ragSoc { get; set; }
		public string ie_serieBus { get; set; }
		public string ie_serieParBus { get; set; }
		public string ie_stato { get; set; }
		public string ie_tipoDoc { get; set; }
		public string ie_tipoDocBus { get; set; }
		public decimal ie_totale { get; set; }
		public string ie_versTracciato { get; set; }
		/// <summary>
		/// Returns 0 when ie_anno_protocollo is null, so null and a stored 0 read the same here;
		/// use the nullable property to tell them apart.
		/// </summary>
		public int NN_ie_anno_protocollo { get { return ie_anno_protocollo ?? default(int); } }
		/// <summary>
		/// Yields DateTime.MinValue when ie_dataScarico is null, so a missing date must be detected
		/// by comparing with that value, not with null.
		/// </summary>
		public DateTime NN_ie_dataScarico { get { return ie_dataScarico ?? default(DateTime); } }
		/// <summary>
		/// Same null-to-0 swap for ie_progr_protocollo.
		/// </summary>
		public int NN_ie_progr_protocollo { get { return ie_progr_protocollo ?? default(int); } }

		/// <summary>
		/// Column-name constants for building filter strings without typing literals; each value
		/// equals its member name, and the two key columns are listed first.
		/// </summary>
		public struct Columns
		{
			public const string dittabf = "dittabf";
			public const string ie_nome_fattura = "ie_nome_fattura";
			public const string ie_accettatoDaSdi = "ie_accettatoDaSdi";
			public const string ie_anno_protocollo = "ie_anno_protocollo";
			public const string ie_codfisc = "ie_codfisc";
			public const string ie_cognome = "ie_cognome";
			public const string ie_contoBus = "ie_contoBus";
			public const string ie_dataDoc = "ie_dataDoc";
			public const string ie_dataPar = "ie_dataPar";
			public const string ie_dataScarico = "ie_dataScarico";
			public const string ie_file_name = "ie_file_name";
			public const string ie_id_doc_provider = "ie_id_doc_provider";
			public const string ie_id_provider = "ie_id_provider";
			public const string ie_id_sdi = "ie_id_sdi";
			public const string ie_lotto_annoFatt = "ie_lotto_annoFatt";
			public const string ie_lotto_numFatt = "ie_lotto_numFatt";
			public const string ie_lotto_posizFatt = "ie_lotto_posizFatt";
			public const string ie_nome = "ie_nome";
			public const string ie_nome_lotto_rif = "ie_nome_lotto_rif";
			public const string ie_note = "ie_note";
			public const string ie_numDoc = "ie_numDoc";
			public const string ie_numDocBus = "ie_numDocBus";
			public const string ie_numPar = "ie_numPar";
			public const string ie_numParBus = "ie_numParBus";
			public const string ie_piva = "ie_piva";
			public const string ie_progr_protocollo = "ie_progr_protocollo";
			public const string ie_ragSoc = "ie_ragSoc";
			public const string ie_serieBus = "ie_serieBus";
			public const string ie_serieParBus = "ie_serieParBus";
			public const string ie_stato = "ie_stato";
			public const string ie_tipoDoc = "ie_tipoDoc";
			public const string ie_tipoDocBus = "ie_tipoDocBus";
			public const string ie_totale = "ie_totale";
			public const string ie_versTracciato = "ie_versTracciato";
		}

		/// <summary>
		/// Arguments go in ChiaviPrimarie order: dittabf first, then ie_nome_fattura.
		/// </summary>
		public static FE_FEPA_Fatture GetByPk(object par_dittabf, object par_ie_nome_fattura)
		{
			return GetByChiavi(par_dittabf, par_ie_nome_fattura);
		}
	}

	[Serializable]
	public class FE_FEPA_Fatture_Collection : EntityTabella_Collection<FE_FEPA_Fatture>
	{
	}

	public class FE_FEPA_Fatture_Query : EntityTabella_Query<FE_FEPA_Fatture, FE_FEPA_Fatture_Collection>
	{
	}
}
