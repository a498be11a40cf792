using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the movoff table.
	/// </summary>
	public partial class movoff : EntityTabella<movoff, movoff_Collection>
	{
		protected override string NomeTabella { get { return "movoff"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class movoff_Collection : EntityTabella_Collection<movoff>
	{
	}

	public class movoff_Query : EntityTabella_Query<movoff, movoff_Collection>
	{
	}
}
