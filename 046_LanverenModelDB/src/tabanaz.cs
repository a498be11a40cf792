using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the tabanaz table.
	/// </summary>
	public partial class tabanaz : EntityTabella<tabanaz, tabanaz_Collection>
	{
		protected override string NomeTabella { get { return "tabanaz"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string codditt { get; set; }
		public string tb_aznazion1 { get; set; }
		public string tb_azrags1 { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string tb_aznazion1 = "tb_aznazion1";
			public const string tb_azrags1 = "tb_azrags1";
		}
	}

	[Serializable]
	public class tabanaz_Collection : EntityTabella_Collection<tabanaz>
	{
	}

	public class tabanaz_Query : EntityTabella_Query<tabanaz, tabanaz_Collection>
	{
	}
}
