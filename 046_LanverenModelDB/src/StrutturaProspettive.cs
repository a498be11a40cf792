using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the StrutturaProspettive table.
	/// </summary>
	public partial class StrutturaProspettive : EntityTabella<StrutturaProspettive, StrutturaProspettive_Collection>
	{
		protected override string NomeTabella { get { return "StrutturaProspettive"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CampoAggiuntivo { get; set; }
		public string CampoDiSistema { get; set; }
		public string ChiavePrimaria { get; set; }
		public int? CodCampo { get; set; }
		public int? CodGruppo { get; set; }
		public int? CodScheda { get; set; }
		public int? CodTabella { get; set; }
		public string Descrizione { get; set; }
		public short? Lunghezza { get; set; }
		public string Metadato { get; set; }
		public string NascondiAdUtente { get; set; }
		public string Nome { get; set; }
		public int? NumCampo { get; set; }
		public string Obbligatorio { get; set; }
		public int? Posizione { get; set; }
		public string Tipo { get; set; }
		public string Univoco { get; set; }
		public string ValDefault { get; set; }
		public string Visibile { get; set; }

		public struct Columns
		{
			public const string CampoAggiuntivo = "CampoAggiuntivo";
			public const string CampoDiSistema = "CampoDiSistema";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string CodCampo = "CodCampo";
			public const string CodGruppo = "CodGruppo";
			public const string CodScheda = "CodScheda";
			public const string CodTabella = "CodTabella";
			public const string Descrizione = "Descrizione";
			public const string Lunghezza = "Lunghezza";
			public const string Metadato = "Metadato";
			public const string NascondiAdUtente = "NascondiAdUtente";
			public const string Nome = "Nome";
			public const string NumCampo = "NumCampo";
			public const string Obbligatorio = "Obbligatorio";
			public const string Posizione = "Posizione";
			public const string Tipo = "Tipo";
			public const string Univoco = "Univoco";
			public const string ValDefault = "ValDefault";
			public const string Visibile = "Visibile";
		}
	}

	[Serializable]
	public class StrutturaProspettive_Collection : EntityTabella_Collection<StrutturaProspettive>
	{
	}

	public class StrutturaProspettive_Query : EntityTabella_Query<StrutturaProspettive, StrutturaProspettive_Collection>
	{
	}
}
