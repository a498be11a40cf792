using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_FascicoliAutomatici table.
	/// </summary>
	public partial class BUS_FascicoliAutomatici : EntityTabella<BUS_FascicoliAutomatici, BUS_FascicoliAutomatici_Collection>
	{
		protected override string NomeTabella { get { return "BUS_FascicoliAutomatici"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AziendaBusiness { get; set; }
		public int? CodFascicolo { get; set; }
		public string ar_codart { get; set; }
		public int? codditt { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodFascicolo = "CodFascicolo";
			public const string ar_codart = "ar_codart";
			public const string codditt = "codditt";
		}
	}

	[Serializable]
	public class BUS_FascicoliAutomatici_Collection : EntityTabella_Collection<BUS_FascicoliAutomatici>
	{
	}

	public class BUS_FascicoliAutomatici_Query : EntityTabella_Query<BUS_FascicoliAutomatici, BUS_FascicoliAutomatici_Collection>
	{
	}
}
