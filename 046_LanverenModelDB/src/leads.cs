using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the leads table.
	/// </summary>
	public partial class leads : EntityTabella<leads, leads_Collection>
	{
		protected override string NomeTabella { get { return "leads"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class leads_Collection : EntityTabella_Collection<leads>
	{
	}

	public class leads_Query : EntityTabella_Query<leads, leads_Collection>
	{
	}
}
