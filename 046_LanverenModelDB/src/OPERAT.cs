using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the OPERAT table.
	/// </summary>
	public partial class OPERAT : EntityTabella<OPERAT, OPERAT_Collection>
	{
		protected override string NomeTabella { get { return "OPERAT"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string OpNome { get; set; }

		public struct Columns
		{
			public const string OpNome = "OpNome";
		}
	}

	[Serializable]
	public class OPERAT_Collection : EntityTabella_Collection<OPERAT>
	{
	}

	public class OPERAT_Query : EntityTabella_Query<OPERAT, OPERAT_Collection>
	{
	}
}
