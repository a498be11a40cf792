/*
 * Maps FE_FEPA_Lotti rows onto an entity keyed by lo_nome_fattura and lo_idSdi together, with
 * GetByPk forwarding both values to the inherited GetByChiavi. Each row carries the file content
 * as a byte array beside its file name, provider identifiers and version string.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// The signed file a received invoice came in.
	/// </summary>
	public partial class FE_FEPA_Lotti : EntityTabella<FE_FEPA_Lotti, FE_FEPA_Lotti_Collection>
	{
		protected override string NomeTabella { get { return "FE_FEPA_Lotti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "lo_nome_fattura", "lo_idSdi" }; } }

		/// <summary>
		/// The two o-prefixed constants duplicate the key-column names also found in Columns.
		/// </summary>
		public const string olo_idSdi = "lo_idSdi";
		public const string olo_nome_fattura = "lo_nome_fattura";
		public string lo_nome_fattura { get; set; }
		public string lo_idSdi { get; set; }
		public byte[] lo_fatt_firm { get; set; }
		public string lo_file_name { get; set; }
		public string lo_id_doc_provider { get; set; }
		public string lo_id_provider { get; set; }
		public string lo_versTracciato { get; set; }

		public struct Columns
		{
			public const string lo_nome_fattura = "lo_nome_fattura";
			public const string lo_idSdi = "lo_idSdi";
			public const string lo_fatt_firm = "lo_fatt_firm";
			public const string lo_file_name = "lo_file_name";
			public const string lo_id_doc_provider = "lo_id_doc_provider";
			public const string lo_id_provider = "lo_id_provider";
			public const string lo_versTracciato = "lo_versTracciato";
		}

		/// <summary>
		/// Arguments go in ChiaviPrimarie order: lo_nome_fattura, then lo_idSdi.
		/// </summary>
		public static FE_FEPA_Lotti GetByPk(object par_lo_nome_fattura, object par_lo_idSdi)
		{
			return GetByChiavi(par_lo_nome_fattura, par_lo_idSdi);
		}
	}

	[Serializable]
	public class FE_FEPA_Lotti_Collection : EntityTabella_Collection<FE_FEPA_Lotti>
	{
	}

	public class FE_FEPA_Lotti_Query : EntityTabella_Query<FE_FEPA_Lotti, FE_FEPA_Lotti_Collection>
	{
	}
}
