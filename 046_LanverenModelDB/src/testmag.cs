using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the testmag table.
	/// </summary>
	public partial class testmag : EntityTabella<testmag, testmag_Collection>
	{
		protected override string NomeTabella { get { return "testmag"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int tm_coddest { get; set; }
		public int tm_conto { get; set; }

		public struct Columns
		{
			public const string tm_coddest = "tm_coddest";
			public const string tm_conto = "tm_conto";
		}
	}

	[Serializable]
	public class testmag_Collection : EntityTabella_Collection<testmag>
	{
	}

	public class testmag_Query : EntityTabella_Query<testmag, testmag_Collection>
	{
	}
}
