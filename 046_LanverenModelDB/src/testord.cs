using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the testord table.
	/// </summary>
	public partial class testord : EntityTabella<testord, testord_Collection>
	{
		protected override string NomeTabella { get { return "testord"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int td_coddest { get; set; }
		public int td_conto { get; set; }

		public struct Columns
		{
			public const string td_coddest = "td_coddest";
			public const string td_conto = "td_conto";
		}
	}

	[Serializable]
	public class testord_Collection : EntityTabella_Collection<testord>
	{
	}

	public class testord_Query : EntityTabella_Query<testord, testord_Collection>
	{
	}
}
