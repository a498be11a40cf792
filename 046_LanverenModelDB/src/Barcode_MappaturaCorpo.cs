/*
 * Maps Barcode_MappaturaCorpo, the parts of a barcode layout. Each row, keyed by its layout header
 * CodiceTestaMappatura and a Progressivo, places the value of field CodCampo of category
 * CodCategoria at Inizio with length Lunghezza. The lookups return the parts of a category, either
 * across all its layouts or for one header, in Progressivo order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A part of a barcode layout: where in the code the value of a category field stands.
	/// </summary>
	public partial class Barcode_MappaturaCorpo : EntityTabella<Barcode_MappaturaCorpo, Barcode_MappaturaCorpo_Collection>
	{
		protected override string NomeTabella { get { return "Barcode_MappaturaCorpo"; } }
		/// <summary>
		/// Two-part key, so GetByPk needs both the header code and the progressive, in that order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceTestaMappatura", "Progressivo" }; } }

		public int? CodiceTestaMappatura { get; set; }
		public int? Progressivo { get; set; }
		public int? CodCampo { get; set; }
		public int? CodCategoria { get; set; }
		/// <summary>
		/// Inizio and Lunghezza are nullable and no range check happens here.
		/// </summary>
		public int? Inizio { get; set; }
		public int? Lunghezza { get; set; }
		public string Note { get; set; }
		public string TipoDato { get; set; }
		public string Valore { get; set; }

		public struct Columns
		{
			public const string CodiceTestaMappatura = "CodiceTestaMappatura";
			public const string Progressivo = "Progressivo";
			public const string CodCampo = "CodCampo";
			public const string CodCategoria = "CodCategoria";
			public const string Inizio = "Inizio";
			public const string Lunghezza = "Lunghezza";
			public const string Note = "Note";
			public const string TipoDato = "TipoDato";
			public const string Valore = "Valore";
		}

		public static Barcode_MappaturaCorpo GetByPk(object par_CodiceTestaMappatura, object par_Progressivo)
		{
			return GetByChiavi(par_CodiceTestaMappatura, par_Progressivo);
		}

		public static Barcode_MappaturaCorpo_Collection GetByCategoria(object par_CodCategoria)
		{
			// Ordering by header first keeps each layout's parts together and in sequence. For
			// example, keys (2,1), (1,2), (1,1) come back as (1,1), (1,2), (2,1).
			return Seleziona("CodCategoria = @Cat ORDER BY CodiceTestaMappatura, Progressivo", "@Cat", par_CodCategoria);
		}

		public static Barcode_MappaturaCorpo_Collection GetByCategoriaTestata(object par_CodiceTestaMappatura, object par_CodCategoria)
		{
			// Both filters apply, so a header that belongs to another category gives no rows.
			return Seleziona("CodiceTestaMappatura = @Testa AND CodCategoria = @Cat ORDER BY Progressivo", "@Testa", par_CodiceTestaMappatura, "@Cat", par_CodCategoria);
		}
	}

	[Serializable]
	public class Barcode_MappaturaCorpo_Collection : EntityTabella_Collection<Barcode_MappaturaCorpo>
	{
	}

	public class Barcode_MappaturaCorpo_Query : EntityTabella_Query<Barcode_MappaturaCorpo, Barcode_MappaturaCorpo_Collection>
	{
	}
}
