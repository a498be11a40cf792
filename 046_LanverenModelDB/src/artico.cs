using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the artico table.
	/// </summary>
	public partial class artico : EntityTabella<artico, artico_Collection>
	{
		protected override string NomeTabella { get { return "artico"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class artico_Collection : EntityTabella_Collection<artico>
	{
	}

	public class artico_Query : EntityTabella_Query<artico, artico_Collection>
	{
	}
}
