using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the movmag table.
	/// </summary>
	public partial class movmag : EntityTabella<movmag, movmag_Collection>
	{
		protected override string NomeTabella { get { return "movmag"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class movmag_Collection : EntityTabella_Collection<movmag>
	{
	}

	public class movmag_Query : EntityTabella_Query<movmag, movmag_Collection>
	{
	}
}
