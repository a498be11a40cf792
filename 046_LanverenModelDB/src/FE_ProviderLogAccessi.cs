using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_ProviderLogAccessi table.
	/// </summary>
	public partial class FE_ProviderLogAccessi : EntityTabella<FE_ProviderLogAccessi, FE_ProviderLogAccessi_Collection>
	{
		protected override string NomeTabella { get { return "FE_ProviderLogAccessi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceProvider { get; set; }
		public string DataDocumento { get; set; }
		public DateTime? DataOperazione { get; set; }
		public string DettaglioLog { get; set; }
		public string LogChiamata { get; set; }
		public string NumeroDocumento { get; set; }
		public string codiceDitta { get; set; }
		public long? idLog { get; set; }
		public string sDataOperazione { get; set; }
		public string utente { get; set; }

		public struct Columns
		{
			public const string CodiceProvider = "CodiceProvider";
			public const string DataDocumento = "DataDocumento";
			public const string DataOperazione = "DataOperazione";
			public const string DettaglioLog = "DettaglioLog";
			public const string LogChiamata = "LogChiamata";
			public const string NumeroDocumento = "NumeroDocumento";
			public const string codiceDitta = "codiceDitta";
			public const string idLog = "idLog";
			public const string sDataOperazione = "sDataOperazione";
			public const string utente = "utente";
		}
	}
}
