using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Acquisizione_Profili table.
	/// </summary>
	public partial class Acquisizione_Profili : EntityTabella<Acquisizione_Profili, Acquisizione_Profili_Collection>
	{
		protected override string NomeTabella { get { return "Acquisizione_Profili"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? Codice { get; set; }
		public string Descrizione { get; set; }
		public string Utente { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string Utente = "Utente";
		}
	}

	[Serializable]
	public class Acquisizione_Profili_Collection : EntityTabella_Collection<Acquisizione_Profili>
	{
	}

	public class Acquisizione_Profili_Query : EntityTabella_Query<Acquisizione_Profili, Acquisizione_Profili_Collection>
	{
	}
}
