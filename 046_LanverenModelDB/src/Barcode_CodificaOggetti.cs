using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Barcode_CodificaOggetti table.
	/// </summary>
	public partial class Barcode_CodificaOggetti : EntityTabella<Barcode_CodificaOggetti, Barcode_CodificaOggetti_Collection>
	{
		protected override string NomeTabella { get { return "Barcode_CodificaOggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodicePerBarcode { get; set; }

		public struct Columns
		{
			public const string CodicePerBarcode = "CodicePerBarcode";
		}
	}

	[Serializable]
	public class Barcode_CodificaOggetti_Collection : EntityTabella_Collection<Barcode_CodificaOggetti>
	{
	}

	public class Barcode_CodificaOggetti_Query : EntityTabella_Query<Barcode_CodificaOggetti, Barcode_CodificaOggetti_Collection>
	{
	}
}
