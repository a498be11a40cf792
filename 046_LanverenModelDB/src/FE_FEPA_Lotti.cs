using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_FEPA_Lotti table.
	/// </summary>
	public partial class FE_FEPA_Lotti : EntityTabella<FE_FEPA_Lotti, FE_FEPA_Lotti_Collection>
	{
		protected override string NomeTabella { get { return "FE_FEPA_Lotti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string lo_file_name { get; set; }
		public string lo_idSdi { get; set; }
		public string lo_id_doc_provider { get; set; }
		public string lo_id_provider { get; set; }
		public string lo_nome_fattura { get; set; }
		public string lo_versTracciato { get; set; }
		public string olo_idSdi { get; set; }
		public string olo_nome_fattura { get; set; }

		public struct Columns
		{
			public const string lo_file_name = "lo_file_name";
			public const string lo_idSdi = "lo_idSdi";
			public const string lo_id_doc_provider = "lo_id_doc_provider";
			public const string lo_id_provider = "lo_id_provider";
			public const string lo_nome_fattura = "lo_nome_fattura";
			public const string lo_versTracciato = "lo_versTracciato";
			public const string olo_idSdi = "olo_idSdi";
			public const string olo_nome_fattura = "olo_nome_fattura";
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
