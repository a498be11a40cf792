using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the GDPR_ParametriCategorie table.
	/// </summary>
	public partial class GDPR_ParametriCategorie : EntityTabella<GDPR_ParametriCategorie, GDPR_ParametriCategorie_Collection>
	{
		protected override string NomeTabella { get { return "GDPR_ParametriCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceCategoria { get; set; }
		public string CodiceGruppo { get; set; }
		public string DescrizioneCategoria { get; set; }
		public string EventoCancellazione { get; set; }
		public string EventoExport { get; set; }
		public string EventoInserimento { get; set; }
		public string EventoModifica { get; set; }
		public string EventoStampa { get; set; }
		public string EventoVisualizzazione { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceGruppo = "CodiceGruppo";
			public const string DescrizioneCategoria = "DescrizioneCategoria";
			public const string EventoCancellazione = "EventoCancellazione";
			public const string EventoExport = "EventoExport";
			public const string EventoInserimento = "EventoInserimento";
			public const string EventoModifica = "EventoModifica";
			public const string EventoStampa = "EventoStampa";
			public const string EventoVisualizzazione = "EventoVisualizzazione";
		}
	}

	[Serializable]
	public class GDPR_ParametriCategorie_Collection : EntityTabella_Collection<GDPR_ParametriCategorie>
	{
	}

	public class GDPR_ParametriCategorie_Query : EntityTabella_Query<GDPR_ParametriCategorie, GDPR_ParametriCategorie_Collection>
	{
	}
}
