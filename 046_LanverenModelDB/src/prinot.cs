using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the prinot table.
	/// </summary>
	public partial class prinot : EntityTabella<prinot, prinot_Collection>
	{
		protected override string NomeTabella { get { return "prinot"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string pn_causale { get; set; }
		public int? pn_conto { get; set; }
		public int NN_pn_conto { get { return pn_conto ?? default(int); } }

		public struct Columns
		{
			public const string pn_causale = "pn_causale";
			public const string pn_conto = "pn_conto";
		}
	}

	[Serializable]
	public class prinot_Collection : EntityTabella_Collection<prinot>
	{
	}

	public class prinot_Query : EntityTabella_Query<prinot, prinot_Collection>
	{
	}
}
