/*
 * Maps Barcode_CodificaOggetti, which pairs each business object code (CodOggetto, the key) with
 * the short code printed in its barcodes, and finds the object from a code read back.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Short code printed in barcodes for a business object.
	/// </summary>
	public partial class Barcode_CodificaOggetti : EntityTabella<Barcode_CodificaOggetti, Barcode_CodificaOggetti_Collection>
	{
		protected override string NomeTabella { get { return "Barcode_CodificaOggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodOggetto" }; } }

		public string CodOggetto { get; set; }
		public string CodicePerBarcode { get; set; }

		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string CodicePerBarcode = "CodicePerBarcode";
		}

		public static Barcode_CodificaOggetti GetByPk(object par_CodOggetto)
		{
			return GetByChiavi(par_CodOggetto);
		}

		/// <summary>The business object whose barcode code is the one given.</summary>
		public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
		{
			// CodicePerBarcode is not the key and the filter has no ORDER BY; the code below
			// treats a null result as not found.
			Barcode_CodificaOggetti o = Primo(Seleziona("CodicePerBarcode = @Codice", "@Codice", codiceBarcode));
			bTrovato = o != null;
			// codiceOggettoBus is written only when a row is found, so on a miss it keeps the
			// caller's value.
			if (bTrovato)
				codiceOggettoBus = o.CodOggetto;
			// The return value is true on every path that ends normally; whether the code was
			// found is reported only through bTrovato.
			return true;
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
