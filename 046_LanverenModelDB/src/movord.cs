using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the movord table.
	/// </summary>
	public partial class movord : EntityTabella<movord, movord_Collection>
	{
		protected override string NomeTabella { get { return "movord"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class movord_Collection : EntityTabella_Collection<movord>
	{
	}

	public class movord_Query : EntityTabella_Query<movord, movord_Collection>
	{
	}
}
