/*
 * Records which fields of a linked base table a category's view shows; a row's presence means the
 * field is shown. Rows are keyed by category, table and field. Reads give either the shown field
 * codes as strings or every field of the table flagged S or N. CancellaCampiTabBase removes all
 * shown fields of one category-table pair.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A field of a linked base table shown in the category's multi-file view.
	/// </summary>
	public partial class MultiFile_ViewCampiTabBase : EntityTabella<MultiFile_ViewCampiTabBase, MultiFile_ViewCampiTabBase_Collection>
	{
		protected override string NomeTabella { get { return "MultiFile_ViewCampiTabBase"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceCategoria", "CodiceTabBase", "CodCampo" }; } }

		public int? CodiceCategoria { get; set; }
		public int? CodiceTabBase { get; set; }
		public int? CodCampo { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceTabBase = "CodiceTabBase";
			public const string CodCampo = "CodCampo";
		}

		public static MultiFile_ViewCampiTabBase GetByPk(object par_CodiceCategoria, object par_CodiceTabBase, object par_CodCampo)
		{
			return GetByChiavi(par_CodiceCategoria, par_CodiceTabBase, par_CodCampo);
		}

		public static List<string> GetElencoCampiVisibili(object par_CodiceCategoria, object par_CodiceTabBase)
		{
			List<string> res = new List<string>();
			// There is no ORDER BY, so the codes come in whatever order the database returns them.
			foreach (MultiFile_ViewCampiTabBase m in Seleziona("CodiceCategoria = @Cat AND CodiceTabBase = @Tab", "@Cat", par_CodiceCategoria, "@Tab", par_CodiceTabBase))
				res.Add(System.Convert.ToString(m.CodCampo));
			return res;
		}

		/// <summary>The fields of the base table with a flag telling whether the view shows them.</summary>
		public static DataTable GetDatatableCampiTabBase(object par_CodiceCategoria, object par_CodiceTabBase)
		{
			// The category filter sits in the ON clause, not in WHERE. Fields with no view row
			// therefore stay in the result with Visualizza 'N' instead of being dropped.
			return Leggi("SELECT c.*, CASE WHEN v.CodCampo IS NULL THEN 'N' ELSE 'S' END AS Visualizza FROM CampiTabella c LEFT OUTER JOIN MultiFile_ViewCampiTabBase v ON v.CodiceTabBase = c.CodTabella AND v.CodCampo = c.CodCampo AND v.CodiceCategoria = @Cat WHERE c.CodTabella = @Tab ORDER BY c.Posizione",
				"@Cat", par_CodiceCategoria, "@Tab", par_CodiceTabBase);
		}

		public static bool CancellaCampiTabBase(object par_CodiceCategoria, object par_CodiceTabBase)
		{
			// Returns true whatever number of rows was deleted, zero included.
			Esegui("DELETE MultiFile_ViewCampiTabBase WHERE CodiceCategoria = @Cat AND CodiceTabBase = @Tab", "@Cat", par_CodiceCategoria, "@Tab", par_CodiceTabBase);
			return true;
		}
	}

	[Serializable]
	public class MultiFile_ViewCampiTabBase_Collection : EntityTabella_Collection<MultiFile_ViewCampiTabBase>
	{
	}
}
