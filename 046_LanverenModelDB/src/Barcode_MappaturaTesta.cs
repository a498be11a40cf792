/*
 * Maps Barcode_MappaturaTesta, the header of a barcode layout tied to a category and keyed by
 * Codice, with lookups by category and the highest code in use.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A barcode layout of a category.
	/// </summary>
	public partial class Barcode_MappaturaTesta : EntityTabella<Barcode_MappaturaTesta, Barcode_MappaturaTesta_Collection>
	{
		protected override string NomeTabella { get { return "Barcode_MappaturaTesta"; } }
		/// <summary>
		/// This class overrides no ColonnaIdentity, so Codice is not declared as an identity
		/// column.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public int? Codice { get; set; }
		public int? CodCategoria { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string CodCategoria = "CodCategoria";
			public const string Descrizione = "Descrizione";
		}

		public static Barcode_MappaturaTesta GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		public static Barcode_MappaturaTesta_Collection GetByCategoria(object par_CodCategoria)
		{
			// A category may own several layouts; they come back in ascending Codice.
			return Seleziona("CodCategoria = @Cat ORDER BY Codice", "@Cat", par_CodCategoria);
		}

		public static int GetMaxDB()
		{
			// The highest Codice over the whole table, not per category.
			return Massimo("Codice");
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
