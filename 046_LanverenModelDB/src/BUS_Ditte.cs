using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_Ditte table.
	/// </summary>
	public partial class BUS_Ditte : EntityTabella<BUS_Ditte, BUS_Ditte_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Ditte"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AziendaBusiness { get; set; }
		public string DittaBed { get; set; }
		public string DittaBusiness { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string DittaBed = "DittaBed";
			public const string DittaBusiness = "DittaBusiness";
		}
	}

	[Serializable]
	public class BUS_Ditte_Collection : EntityTabella_Collection<BUS_Ditte>
	{
	}

	public class BUS_Ditte_Query : EntityTabella_Query<BUS_Ditte, BUS_Ditte_Collection>
	{
	}
}
