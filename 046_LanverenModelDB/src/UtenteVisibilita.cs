using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the UtenteVisibilita table.
	/// </summary>
	public partial class UtenteVisibilita : EntityTabella<UtenteVisibilita, UtenteVisibilita_Collection>
	{
		protected override string NomeTabella { get { return "UtenteVisibilita"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCampo { get; set; }
		public int? CodCategoria { get; set; }
		public string CodDitta { get; set; }
		public string CodGruppo { get; set; }
		public string CodUtente { get; set; }
		public string CopiaFile { get; set; }
		public string Lettura { get; set; }
		public string Operatore { get; set; }
		public short? Ordinamento { get; set; }
		public int? Progressivo { get; set; }
		public string Scrittura { get; set; }
		public string ValoreAttributo { get; set; }
		public string ValoreAttributo2 { get; set; }

		public struct Columns
		{
			public const string CodCampo = "CodCampo";
			public const string CodCategoria = "CodCategoria";
			public const string CodDitta = "CodDitta";
			public const string CodGruppo = "CodGruppo";
			public const string CodUtente = "CodUtente";
			public const string CopiaFile = "CopiaFile";
			public const string Lettura = "Lettura";
			public const string Operatore = "Operatore";
			public const string Ordinamento = "Ordinamento";
			public const string Progressivo = "Progressivo";
			public const string Scrittura = "Scrittura";
			public const string ValoreAttributo = "ValoreAttributo";
			public const string ValoreAttributo2 = "ValoreAttributo2";
		}
	}

	[Serializable]
	public class UtenteVisibilita_Collection : EntityTabella_Collection<UtenteVisibilita>
	{
	}

	public class UtenteVisibilita_Query : EntityTabella_Query<UtenteVisibilita, UtenteVisibilita_Collection>
	{
	}
}
