using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_Allert table.
	/// </summary>
	public partial class AS_Allert : EntityTabella<AS_Allert, AS_Allert_Collection>
	{
		protected override string NomeTabella { get { return "AS_Allert"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? AS_AllertID { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataAllert { get; set; }
		public string Login { get; set; }
		public string Messaggio { get; set; }
		public string TipoAllert { get; set; }

		public struct Columns
		{
			public const string AS_AllertID = "AS_AllertID";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataAllert = "DataAllert";
			public const string Login = "Login";
			public const string Messaggio = "Messaggio";
			public const string TipoAllert = "TipoAllert";
		}
	}

	[Serializable]
	public class AS_Allert_Collection : EntityTabella_Collection<AS_Allert>
	{
	}

	public class AS_Allert_Query : EntityTabella_Query<AS_Allert, AS_Allert_Collection>
	{
	}
}
