using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the RegolaNomeFile table.
	/// </summary>
	public partial class RegolaNomeFile : EntityTabella<RegolaNomeFile, RegolaNomeFile_Collection>
	{
		protected override string NomeTabella { get { return "RegolaNomeFile"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCategoria { get; set; }
		public int? Lunghezza { get; set; }
		public int? NumCampo { get; set; }
		public int? Progressivo { get; set; }
		public string Utilizzo { get; set; }
		public string Valore { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string Lunghezza = "Lunghezza";
			public const string NumCampo = "NumCampo";
			public const string Progressivo = "Progressivo";
			public const string Utilizzo = "Utilizzo";
			public const string Valore = "Valore";
		}
	}

	[Serializable]
	public class RegolaNomeFile_Collection : EntityTabella_Collection<RegolaNomeFile>
	{
	}

	public class RegolaNomeFile_Query : EntityTabella_Query<RegolaNomeFile, RegolaNomeFile_Collection>
	{
	}
}
