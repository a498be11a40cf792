using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_ProviderDittaImp table.
	/// </summary>
	public partial class FE_ProviderDittaImp : EntityTabella<FE_ProviderDittaImp, FE_ProviderDittaImp_Collection>
	{
		protected override string NomeTabella { get { return "FE_ProviderDittaImp"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodiceDittaImp { get; set; }
		public int? CodiceProvider { get; set; }
		public string flAttivoFirma { get; set; }
		public string flAttivoInvio { get; set; }
		public string flAttivoRicezione { get; set; }

		public struct Columns
		{
			public const string CodiceDittaImp = "CodiceDittaImp";
			public const string CodiceProvider = "CodiceProvider";
			public const string flAttivoFirma = "flAttivoFirma";
			public const string flAttivoInvio = "flAttivoInvio";
			public const string flAttivoRicezione = "flAttivoRicezione";
		}
	}

	[Serializable]
	public class FE_ProviderDittaImp_Collection : EntityTabella_Collection<FE_ProviderDittaImp>
	{
	}

	public class FE_ProviderDittaImp_Query : EntityTabella_Query<FE_ProviderDittaImp, FE_ProviderDittaImp_Collection>
	{
	}
}
