using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the CampiTabella table.
	/// </summary>
	public partial class CampiTabella : EntityTabella<CampiTabella, CampiTabella_Collection>
	{
		protected override string NomeTabella { get { return "CampiTabella"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Autoincrementante { get; set; }
		public string CampoOggettoBus { get; set; }
		public string ChiavePrimaria { get; set; }
		public int? CodCampo { get; set; }
		public int? CodTabella { get; set; }
		public short? Lunghezza { get; set; }
		public string Metadato { get; set; }
		public string Nome { get; set; }
		public string Obbligatorio { get; set; }
		public int? Posizione { get; set; }
		public string Tipo { get; set; }
		public string Univoco { get; set; }
		public string ValDefault { get; set; }
		public string Visibile { get; set; }

		public struct Columns
		{
			public const string Autoincrementante = "Autoincrementante";
			public const string CampoOggettoBus = "CampoOggettoBus";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string CodCampo = "CodCampo";
			public const string CodTabella = "CodTabella";
			public const string Lunghezza = "Lunghezza";
			public const string Metadato = "Metadato";
			public const string Nome = "Nome";
			public const string Obbligatorio = "Obbligatorio";
			public const string Posizione = "Posizione";
			public const string Tipo = "Tipo";
			public const string Univoco = "Univoco";
			public const string ValDefault = "ValDefault";
			public const string Visibile = "Visibile";
		}
	}

	[Serializable]
	public class CampiTabella_Collection : EntityTabella_Collection<CampiTabella>
	{
	}

	public class CampiTabella_Query : EntityTabella_Query<CampiTabella, CampiTabella_Collection>
	{
	}
}
