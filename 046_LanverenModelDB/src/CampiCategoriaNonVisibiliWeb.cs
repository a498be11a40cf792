/*
 * Maps CampiCategoriaNonVisibiliWeb, where each row, keyed by CodScheda and NumCampo, names one
 * field of a category that the web client hides. The lookups fetch one pair or all pairs of a
 * category.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Category fields hidden on the web client.
	/// </summary>
	public partial class CampiCategoriaNonVisibiliWeb : EntityTabella<CampiCategoriaNonVisibiliWeb, CampiCategoriaNonVisibiliWeb_Collection>
	{
		protected override string NomeTabella { get { return "CampiCategoriaNonVisibiliWeb"; } }
		/// <summary>
		/// The pair is the whole row, so a field counts as hidden exactly when its row exists.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodScheda", "NumCampo" }; } }

		public int? CodScheda { get; set; }
		public int? NumCampo { get; set; }

		public struct Columns
		{
			public const string CodScheda = "CodScheda";
			public const string NumCampo = "NumCampo";
		}

		public static CampiCategoriaNonVisibiliWeb GetByPk(object par_CodScheda, object par_NumCampo)
		{
			return GetByChiavi(par_CodScheda, par_NumCampo);
		}

		public static CampiCategoriaNonVisibiliWeb_Collection GetCollectionForCategoria(object par_CodScheda)
		{
			// No ORDER BY, so the fields come in whatever order the server returns.
			return Seleziona("CodScheda = @Cat", "@Cat", par_CodScheda);
		}
	}

	[Serializable]
	public class CampiCategoriaNonVisibiliWeb_Collection : EntityTabella_Collection<CampiCategoriaNonVisibiliWeb>
	{
	}

	public class CampiCategoriaNonVisibiliWeb_Query : EntityTabella_Query<CampiCategoriaNonVisibiliWeb, CampiCategoriaNonVisibiliWeb_Collection>
	{
	}
}
