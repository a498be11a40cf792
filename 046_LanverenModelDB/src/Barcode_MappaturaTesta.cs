using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Barcode_MappaturaTesta table.
	/// </summary>
	public partial class Barcode_MappaturaTesta : EntityTabella<Barcode_MappaturaTesta, Barcode_MappaturaTesta_Collection>
	{
		protected override string NomeTabella { get { return "Barcode_MappaturaTesta"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCategoria { get; set; }
		public int? Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}
	}

	[Serializable]
	public class Barcode_MappaturaTesta_Collection : EntityTabella_Collection<Barcode_MappaturaTesta>
	{
	}

	public class Barcode_MappaturaTesta_Query : EntityTabella_Query<Barcode_MappaturaTesta, Barcode_MappaturaTesta_Collection>
	{
	}
}
