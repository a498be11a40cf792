/*
 * Maps the links between a category and the base tables attached to it. Each link is keyed by both
 * codes and has an ordine giving its position inside the category. Reads return the links in
 * ordine order, either as rows joined to the table descriptions or as a list of codes.
 * SwapPosition reorders by exchanging the ordine of two neighbouring links and writing both rows
 * in one transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A base table whose rows documents of a category can be linked to (multi-file).
	/// </summary>
	public partial class MultiFile_CategoriaTabBase : EntityTabella<MultiFile_CategoriaTabBase, MultiFile_CategoriaTabBase_Collection>
	{
		protected override string NomeTabella { get { return "MultiFile_CategoriaTabBase"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceCategoria", "CodiceTabBase" }; } }

		public int? CodiceCategoria { get; set; }
		public int? CodiceTabBase { get; set; }
		public int? ordine { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceTabBase = "CodiceTabBase";
			public const string ordine = "ordine";
		}

		public static MultiFile_CategoriaTabBase GetByPk(object par_CodiceCategoria, object par_CodiceTabBase)
		{
			return GetByChiavi(par_CodiceCategoria, par_CodiceTabBase);
		}

		public static DataTable GetDatatableJoinTabBase(object par_CodiceCategoria)
		{
			// The INNER JOIN drops any link whose CodiceTabBase has no row in Tabelle.
			return Leggi("SELECT m.*, t.Descrizione FROM MultiFile_CategoriaTabBase m INNER JOIN Tabelle t ON t.Codice = m.CodiceTabBase WHERE m.CodiceCategoria = @Cat ORDER BY m.ordine", "@Cat", par_CodiceCategoria);
		}

		public static List<object> GetTabelleAssociateByCodCategoria(object par_CodiceCategoria)
		{
			List<object> res = new List<object>();
			foreach (MultiFile_CategoriaTabBase m in Seleziona("CodiceCategoria = @Cat ORDER BY ordine", "@Cat", par_CodiceCategoria))
				res.Add(m.CodiceTabBase ?? 0);
			return res;
		}

		public static int OrdineMax(object par_CodiceCategoria)
		{
			// The highest ordine within this category only.
			return Massimo("ordine", "CodiceCategoria = @Cat", "@Cat", par_CodiceCategoria);
		}

		/// <summary>Moves the base table one place up or down among the category's tables.</summary>
		public static bool SwapPosition(object par_CodiceCategoria, object par_CodiceTabBase, bool bMoveUp)
		{
			MultiFile_CategoriaTabBase_Collection coll = Seleziona("CodiceCategoria = @Cat ORDER BY ordine", "@Cat", par_CodiceCategoria);
			// Codes are compared as text, so an int 5 and a string "5" both match. i is -1 when
			// the table isn't linked to the category.
			int i = coll.FindIndex(m => System.Convert.ToString(m.CodiceTabBase) == System.Convert.ToString(par_CodiceTabBase));
			int j = bMoveUp ? i - 1 : i + 1;
			// Nothing changes when the table isn't found, when the first row moves up or when the
			// last row moves down. Example: A, B, C with ordine 1, 2, 3; moving B up gives i 1 and
			// j 0, and afterwards A has 2 and B has 1.
			if (i < 0 || j < 0 || j >= coll.Count)
				return false;
			int? o = coll[i].ordine;
			coll[i].ordine = coll[j].ordine;
			coll[j].ordine = o;
			TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
			// Both updates go into a single transaction, so the two rows are written together.
			cmds.AddCommand(coll[i].GetUpdateCommand());
			cmds.AddCommand(coll[j].GetUpdateCommand());
			TnetSql.ExecuteTransaction(cmds);
			return true;
		}
	}

	[Serializable]
	public class MultiFile_CategoriaTabBase_Collection : EntityTabella_Collection<MultiFile_CategoriaTabBase>
	{
	}

	public class MultiFile_CategoriaTabBase_Query : EntityTabella_Query<MultiFile_CategoriaTabBase, MultiFile_CategoriaTabBase_Collection>
	{
	}
}
