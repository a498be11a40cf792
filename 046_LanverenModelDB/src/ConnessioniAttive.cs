using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the ConnessioniAttive table.
	/// </summary>
	public partial class ConnessioniAttive : EntityTabella<ConnessioniAttive, ConnessioniAttive_Collection>
	{
		protected override string NomeTabella { get { return "ConnessioniAttive"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public DateTime? DataOraInizio { get; set; }
		public string Login { get; set; }
		public string NomeForm { get; set; }
		public string NomeMacchina { get; set; }
		public string NomeModulo { get; set; }
		public int PID { get; set; }
		public int UID { get; set; }
		public string UtenteWindows { get; set; }

		public struct Columns
		{
			public const string DataOraInizio = "DataOraInizio";
			public const string Login = "Login";
			public const string NomeForm = "NomeForm";
			public const string NomeMacchina = "NomeMacchina";
			public const string NomeModulo = "NomeModulo";
			public const string PID = "PID";
			public const string UID = "UID";
			public const string UtenteWindows = "UtenteWindows";
		}
	}

	[Serializable]
	public class ConnessioniAttive_Collection : EntityTabella_Collection<ConnessioniAttive>
	{
	}

	public class ConnessioniAttive_Query : EntityTabella_Query<ConnessioniAttive, ConnessioniAttive_Collection>
	{
	}
}
