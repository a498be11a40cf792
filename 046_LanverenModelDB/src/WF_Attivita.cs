using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the WF_Attivita table.
	/// </summary>
	public partial class WF_Attivita : EntityTabella<WF_Attivita, WF_Attivita_Collection>
	{
		protected override string NomeTabella { get { return "WF_Attivita"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodGruppoInCarico { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataUtente1 { get; set; }
		public DateTime? DataUtente2 { get; set; }
		public string DescrizioneFascicolo { get; set; }
		public int? IdAttivitaWorkFlow { get; set; }
		public int? IdAttivitaWorkFlowPadre { get; set; }
		public string NotePerRespinta { get; set; }
		public string NoteUtente { get; set; }
		public string NoteUtente2 { get; set; }
		public string Stato { get; set; }
		public string UtenteApertura { get; set; }
		public string UtenteChiusura { get; set; }
		public int? codiceFascicolo { get; set; }
		public DateTime? dataChiusura { get; set; }
		public DateTime? dataCreazione { get; set; }
		public DateTime? dataPrevistaChiusura { get; set; }
		public int? wmc_CodicePadre { get; set; }
		public int? wmc_codice { get; set; }
		public int? wmt_Codice { get; set; }
		public int NN_wmc_codice { get { return wmc_codice ?? default(int); } }
		public int NN_wmt_Codice { get { return wmt_Codice ?? default(int); } }

		public struct Columns
		{
			public const string CodGruppoInCarico = "CodGruppoInCarico";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataUtente1 = "DataUtente1";
			public const string DataUtente2 = "DataUtente2";
			public const string DescrizioneFascicolo = "DescrizioneFascicolo";
			public const string IdAttivitaWorkFlow = "IdAttivitaWorkFlow";
			public const string IdAttivitaWorkFlowPadre = "IdAttivitaWorkFlowPadre";
			public const string NotePerRespinta = "NotePerRespinta";
			public const string NoteUtente = "NoteUtente";
			public const string NoteUtente2 = "NoteUtente2";
			public const string Stato = "Stato";
			public const string UtenteApertura = "UtenteApertura";
			public const string UtenteChiusura = "UtenteChiusura";
			public const string codiceFascicolo = "codiceFascicolo";
			public const string dataChiusura = "dataChiusura";
			public const string dataCreazione = "dataCreazione";
			public const string dataPrevistaChiusura = "dataPrevistaChiusura";
			public const string wmc_CodicePadre = "wmc_CodicePadre";
			public const string wmc_codice = "wmc_codice";
			public const string wmt_Codice = "wmt_Codice";
		}
	}

	[Serializable]
	public class WF_Attivita_Collection : EntityTabella_Collection<WF_Attivita>
	{
	}

	public class WF_Attivita_Query : EntityTabella_Query<WF_Attivita, WF_Attivita_Collection>
	{
	}
}
