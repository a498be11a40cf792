using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_LogConservazione table.
	/// </summary>
	public partial class AS_LogConservazione : EntityTabella<AS_LogConservazione, AS_LogConservazione_Collection>
	{
		protected override string NomeTabella { get { return "AS_LogConservazione"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public DateTime? Data { get; set; }
		public string Descrizione { get; set; }
		public string Ditta { get; set; }
		public string DittaZalveNixormatica { get; set; }
		public int? LogConservazioneID { get; set; }
		public string Parametri { get; set; }
		public string Risultato { get; set; }
		public string TipoElaborazione { get; set; }
		public string Utente { get; set; }

		public struct Columns
		{
			public const string Data = "Data";
			public const string Descrizione = "Descrizione";
			public const string Ditta = "Ditta";
			public const string DittaZalveNixormatica = "DittaZalveNixormatica";
			public const string LogConservazioneID = "LogConservazioneID";
			public const string Parametri = "Parametri";
			public const string Risultato = "Risultato";
			public const string TipoElaborazione = "TipoElaborazione";
			public const string Utente = "Utente";
		}
	}

	[Serializable]
	public class AS_LogConservazione_Collection : EntityTabella_Collection<AS_LogConservazione>
	{
	}

	public class AS_LogConservazione_Query : EntityTabella_Query<AS_LogConservazione, AS_LogConservazione_Collection>
	{
	}
}
