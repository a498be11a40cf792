/*
 * Entity for item rows of artico, keyed per company (codditt) and item code. Besides the key
 * lookup, it offers a raw query that reads items from the database named by idDb.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Items of the business database.
	/// </summary>
	public partial class artico : EntityTabella<artico, artico_Collection>
	{
		protected override string NomeTabella { get { return "artico"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "ar_codart" }; } }

		public string codditt { get; set; }
		public string ar_codart { get; set; }
		public string ar_codappr { get; set; }
		public string ar_descr { get; set; }
		public string ar_hhdoccompleta { get; set; }
		public string ar_hhschesic { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string ar_codart = "ar_codart";
			public const string ar_codappr = "ar_codappr";
			public const string ar_descr = "ar_descr";
			public const string ar_hhdoccompleta = "ar_hhdoccompleta";
			public const string ar_hhschesic = "ar_hhschesic";
		}

		public static artico GetByPk(object par_codditt, object par_ar_codart)
		{
			return GetByChiavi(par_codditt, par_ar_codart);
		}

		/// <summary>
		/// Returns every column of every item of the company whose ar_hhschesic equals the given
		/// value, as a DataTable rather than entities. An empty table means no item matched.
		/// </summary>
		public static DataTable GetArticoloByar_hhschesic(object codditt, object ar_hhschesic, string idDb)
		{
			return LeggiBus(idDb, "SELECT * FROM artico WHERE codditt = @codditt AND ar_hhschesic = @schesic", "@codditt", codditt, "@schesic", ar_hhschesic);
		}
	}

	[Serializable]
	public class artico_Collection : EntityTabella_Collection<artico>
	{
	}

	public class artico_Query : EntityTabella_Query<artico, artico_Collection>
	{
	}
}
