/*
 * Reads and writes the e-mail texts of the workflow in WF_Email, keyed by the string code
 * wfe_CodiceEmail. A model step refers to one of these texts through its wmc_CodiceEmail.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// An e-mail text a workflow step sends.
	/// </summary>
	public partial class WF_Email : EntityTabella<WF_Email, WF_Email_Collection>
	{
		protected override string NomeTabella { get { return "WF_Email"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wfe_CodiceEmail" }; } }

		/// <summary>
		/// The key is a string, not a number. WF_Mod_Corpo.GetAllByCodiceEmail finds the steps that
		/// use this code.
		/// </summary>
		public string wfe_CodiceEmail { get; set; }
		public string Corpo { get; set; }
		public string Testo { get; set; }

		public struct Columns
		{
			public const string wfe_CodiceEmail = "wfe_CodiceEmail";
			public const string Corpo = "Corpo";
			public const string Testo = "Testo";
		}

		public static WF_Email GetByPk(object par_wfe_CodiceEmail)
		{
			return GetByChiavi(par_wfe_CodiceEmail);
		}
	}

	[Serializable]
	public class WF_Email_Collection : EntityTabella_Collection<WF_Email>
	{
	}

	public class WF_Email_Query : EntityTabella_Query<WF_Email, WF_Email_Collection>
	{
	}
}
