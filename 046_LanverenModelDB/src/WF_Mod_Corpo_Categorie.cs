/*
 * Links model steps to the categories they work on, keyed by category code wmg_codiceTp and step
 * code wmg_codiceWmc, with wmg_flgObblig as a per-link flag. One GetByPk overload lists a step's
 * links and the other fetches a single link. GetDeleteCommandByTesta prepares the removal of all
 * of a step's links.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A category a workflow step works on.
	/// </summary>
	public partial class WF_Mod_Corpo_Categorie : EntityTabella<WF_Mod_Corpo_Categorie, WF_Mod_Corpo_Categorie_Collection>
	{
		protected override string NomeTabella { get { return "WF_Mod_Corpo_Categorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wmg_codiceTp", "wmg_codiceWmc" }; } }

		public int? wmg_codiceTp { get; set; }
		public int? wmg_codiceWmc { get; set; }
		public string wmg_flgObblig { get; set; }

		public struct Columns
		{
			public const string wmg_codiceTp = "wmg_codiceTp";
			public const string wmg_codiceWmc = "wmg_codiceWmc";
			public const string wmg_flgObblig = "wmg_flgObblig";
		}

		/// <summary>The categories of the step.</summary>
		public static WF_Mod_Corpo_Categorie_Collection GetByPk(object par_wmg_codiceWmc)
		{
			// A single argument binds here and returns every category of the step; two arguments
			// bind to the single-row overload.
			return Seleziona("wmg_codiceWmc = @Wmc", "@Wmc", par_wmg_codiceWmc);
		}

		public static WF_Mod_Corpo_Categorie GetByPk(object par_wmg_codiceTp, object par_wmg_codiceWmc)
		{
			return GetByChiavi(par_wmg_codiceTp, par_wmg_codiceWmc);
		}

		public static SqlCommand GetDeleteCommandByTesta(object par_wmg_codiceWmc)
		{
			// The command is only built, not run: the caller executes it, for instance as the
			// first command of a transaction before re-inserting a step's links. It filters on the
			// step code, wmg_codiceWmc.
			return Comando("DELETE WF_Mod_Corpo_Categorie WHERE wmg_codiceWmc = @Wmc", "@Wmc", par_wmg_codiceWmc);
		}
	}

	[Serializable]
	public class WF_Mod_Corpo_Categorie_Collection : EntityTabella_Collection<WF_Mod_Corpo_Categorie>
	{
	}

	public class WF_Mod_Corpo_Categorie_Query : EntityTabella_Query<WF_Mod_Corpo_Categorie, WF_Mod_Corpo_Categorie_Collection>
	{
	}
}
