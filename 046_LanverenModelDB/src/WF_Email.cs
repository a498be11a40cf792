using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the WF_Email table.
	/// </summary>
	public partial class WF_Email : EntityTabella<WF_Email, WF_Email_Collection>
	{
		protected override string NomeTabella { get { return "WF_Email"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Corpo { get; set; }
		public string Testo { get; set; }
		public string wfe_CodiceEmail { get; set; }

		public struct Columns
		{
			public const string Corpo = "Corpo";
			public const string Testo = "Testo";
			public const string wfe_CodiceEmail = "wfe_CodiceEmail";
		}
	}

	[Serializable]
	public class WF_Email_Collection : EntityTabella_Collection<WF_Email>
	{
	}

	public class WF_Email_Query : EntityTabella_Query<WF_Email, WF_Email_Collection>
	{
	}
}
