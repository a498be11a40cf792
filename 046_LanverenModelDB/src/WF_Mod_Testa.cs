/*
 * Reads and writes workflow models in WF_Mod_Testa, keyed by wmt_Codice. A model's steps sit in
 * WF_Mod_Corpo under wmc_CodiceWmt, and its categories sit in WF_Mod_Testa_Categorie under
 * wmp_CodiceWmt.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A workflow model.
	/// </summary>
	public partial class WF_Mod_Testa : EntityTabella<WF_Mod_Testa, WF_Mod_Testa_Collection>
	{
		protected override string NomeTabella { get { return "WF_Mod_Testa"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wmt_Codice" }; } }

		public int? wmt_Codice { get; set; }
		public string wmt_Descrizione { get; set; }
		public string wmt_flgAbiliAttPers { get; set; }
		public string wmt_flgBloccoDoc { get; set; }
		public string wmt_flgBloccoFascCat { get; set; }

		public struct Columns
		{
			public const string wmt_Codice = "wmt_Codice";
			public const string wmt_Descrizione = "wmt_Descrizione";
			public const string wmt_flgAbiliAttPers = "wmt_flgAbiliAttPers";
			public const string wmt_flgBloccoDoc = "wmt_flgBloccoDoc";
			public const string wmt_flgBloccoFascCat = "wmt_flgBloccoFascCat";
		}

		public static WF_Mod_Testa GetByPk(object par_wmt_Codice)
		{
			return GetByChiavi(par_wmt_Codice);
		}

		public static int GetMax()
		{
			// Highest wmt_Codice in the table, as computed by the base class's Massimo.
			return Massimo("wmt_Codice");
		}

		public static WF_Mod_Testa_Collection GetAllCollection_Ord_Pers(string ColsOrder)
		{
			// Only forwards ColsOrder to the base class's GetAllCollection_Ord; the ordering text
			// is passed unchanged.
			return GetAllCollection_Ord(ColsOrder);
		}
	}

	[Serializable]
	public class WF_Mod_Testa_Collection : EntityTabella_Collection<WF_Mod_Testa>
	{
	}

	public class WF_Mod_Testa_Query : EntityTabella_Query<WF_Mod_Testa, WF_Mod_Testa_Collection>
	{
	}
}
