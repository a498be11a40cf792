using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the WF_Attivita_Gruppi table.
	/// </summary>
	public partial class WF_Attivita_Gruppi : EntityTabella<WF_Attivita_Gruppi, WF_Attivita_Gruppi_Collection>
	{
		protected override string NomeTabella { get { return "WF_Attivita_Gruppi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodGruppo { get; set; }
		public string GruppoDescrizione { get; set; }
		public string Permesso { get; set; }
		public int? wmc_codice { get; set; }

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string GruppoDescrizione = "GruppoDescrizione";
			public const string Permesso = "Permesso";
			public const string wmc_codice = "wmc_codice";
		}
	}

	[Serializable]
	public class WF_Attivita_Gruppi_Collection : EntityTabella_Collection<WF_Attivita_Gruppi>
	{
	}

	public class WF_Attivita_Gruppi_Query : EntityTabella_Query<WF_Attivita_Gruppi, WF_Attivita_Gruppi_Collection>
	{
	}
}
