using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the LogExport table.
	/// </summary>
	public partial class LogExport : EntityTabella<LogExport, LogExport_Collection>
	{
		protected override string NomeTabella { get { return "LogExport"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CategoriaEstratta { get; set; }
		public DateTime? DataEstrazione { get; set; }
		public int? ID_Log { get; set; }
		public int? NumeroFiles { get; set; }
		public string login { get; set; }

		public struct Columns
		{
			public const string CategoriaEstratta = "CategoriaEstratta";
			public const string DataEstrazione = "DataEstrazione";
			public const string ID_Log = "ID_Log";
			public const string NumeroFiles = "NumeroFiles";
			public const string login = "login";
		}
	}

	[Serializable]
	public class LogExport_Collection : EntityTabella_Collection<LogExport>
	{
	}

	public class LogExport_Query : EntityTabella_Query<LogExport, LogExport_Collection>
	{
	}
}
