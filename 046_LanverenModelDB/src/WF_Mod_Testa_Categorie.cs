/*
 * Links workflow models to categories, keyed by category code wmp_CodiceTp and model code
 * wmp_CodiceWmt, with wmp_flgObblig as a per-link flag. It mirrors the step-level links: one
 * GetByPk overload lists a model's links, the other fetches a single link, and
 * GetDeleteCommandByTesta prepares the removal of them all.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A category a workflow model works on.
	/// </summary>
	public partial class WF_Mod_Testa_Categorie : EntityTabella<WF_Mod_Testa_Categorie, WF_Mod_Testa_Categorie_Collection>
	{
		protected override string NomeTabella { get { return "WF_Mod_Testa_Categorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wmp_CodiceTp", "wmp_CodiceWmt" }; } }

		public int? wmp_CodiceTp { get; set; }
		public int? wmp_CodiceWmt { get; set; }
		public string wmp_flgObblig { get; set; }

		public struct Columns
		{
			public const string wmp_CodiceTp = "wmp_CodiceTp";
			public const string wmp_CodiceWmt = "wmp_CodiceWmt";
			public const string wmp_flgObblig = "wmp_flgObblig";
		}

		/// <summary>The categories of the model.</summary>
		public static WF_Mod_Testa_Categorie_Collection GetByPk(object par_wmp_CodiceWmt)
		{
			// There is no ORDER BY, so the categories come back in the database's order.
			return Seleziona("wmp_CodiceWmt = @Wmt", "@Wmt", par_wmp_CodiceWmt);
		}

		public static WF_Mod_Testa_Categorie GetByPk(object par_wmp_CodiceTp, object par_wmp_CodiceWmt)
		{
			return GetByChiavi(par_wmp_CodiceTp, par_wmp_CodiceWmt);
		}

		public static SqlCommand GetDeleteCommandByTesta(object par_wmp_CodiceWmt)
		{
			// Returned without being run, so it can join other commands in one transaction; the
			// caller executes it.
			return Comando("DELETE WF_Mod_Testa_Categorie WHERE wmp_CodiceWmt = @Wmt", "@Wmt", par_wmp_CodiceWmt);
		}
	}

	[Serializable]
	public class WF_Mod_Testa_Categorie_Collection : EntityTabella_Collection<WF_Mod_Testa_Categorie>
	{
	}

	public class WF_Mod_Testa_Categorie_Query : EntityTabella_Query<WF_Mod_Testa_Categorie, WF_Mod_Testa_Categorie_Collection>
	{
	}
}
