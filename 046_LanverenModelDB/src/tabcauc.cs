using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the tabcauc table.
	/// </summary>
	public partial class tabcauc : EntityTabella<tabcauc, tabcauc_Collection>
	{
		protected override string NomeTabella { get { return "tabcauc"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public short tb_codcauc { get; set; }
		public string tb_descauc { get; set; }

		public struct Columns
		{
			public const string tb_codcauc = "tb_codcauc";
			public const string tb_descauc = "tb_descauc";
		}
	}

	public class tabcauc_Query : EntityTabella_Query<tabcauc, tabcauc_Collection>
	{
	}
}
