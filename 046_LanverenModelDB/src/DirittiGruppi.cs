using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiGruppi table.
	/// </summary>
	public partial class DirittiGruppi : EntityTabella<DirittiGruppi, DirittiGruppi_Collection>
	{
		protected override string NomeTabella { get { return "DirittiGruppi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodGruppo { get; set; }
		public int? Codice { get; set; }
		public string CopiaFile { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Codice = "Codice";
			public const string CopiaFile = "CopiaFile";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
			public const string Tipo = "Tipo";
		}
	}

	[Serializable]
	public class DirittiGruppi_Collection : EntityTabella_Collection<DirittiGruppi>
	{
	}

	public class DirittiGruppi_Query : EntityTabella_Query<DirittiGruppi, DirittiGruppi_Collection>
	{
	}
}
