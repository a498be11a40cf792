/*
 * Maps the storage-job log table AS_LogConservazione, keyed by LogConservazioneID, with only a
 * lookup by key.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Log of the substitute-storage jobs.
	/// </summary>
	public partial class AS_LogConservazione : EntityTabella<AS_LogConservazione, AS_LogConservazione_Collection>
	{
		protected override string NomeTabella { get { return "AS_LogConservazione"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "LogConservazioneID" }; } }
		/// <summary>
		/// The only entity among these that overrides ColonnaIdentity, naming its own key as the
		/// identity column.
		/// </summary>
		protected override string ColonnaIdentity { get { return "LogConservazioneID"; } }

		public int? LogConservazioneID { get; set; }
		public DateTime? Data { get; set; }
		public string Descrizione { get; set; }
		public string Ditta { get; set; }
		public string DittaZalveNixormatica { get; set; }
		public string Parametri { get; set; }
		public string Risultato { get; set; }
		public string TipoElaborazione { get; set; }
		public string Utente { get; set; }

		public struct Columns
		{
			public const string LogConservazioneID = "LogConservazioneID";
			public const string Data = "Data";
			public const string Descrizione = "Descrizione";
			public const string Ditta = "Ditta";
			public const string DittaZalveNixormatica = "DittaZalveNixormatica";
			public const string Parametri = "Parametri";
			public const string Risultato = "Risultato";
			public const string TipoElaborazione = "TipoElaborazione";
			public const string Utente = "Utente";
		}

		public static AS_LogConservazione GetByPk(object par_LogConservazioneID)
		{
			return GetByChiavi(par_LogConservazioneID);
		}
	}

	/// <summary>
	/// Typed collection and query subclasses that add nothing to their generic bases.
	/// </summary>
	[Serializable]
	public class AS_LogConservazione_Collection : EntityTabella_Collection<AS_LogConservazione>
	{
	}

	public class AS_LogConservazione_Query : EntityTabella_Query<AS_LogConservazione, AS_LogConservazione_Collection>
	{
	}
}
