using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the WF_Mod_Corpo table.
	/// </summary>
	public partial class WF_Mod_Corpo : EntityTabella<WF_Mod_Corpo, WF_Mod_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "WF_Mod_Corpo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string wmc_CodGruppo { get; set; }
		public string wmc_CodiceEmail { get; set; }
		public int? wmc_CodiceWmt { get; set; }
		public string wmc_NomeSP { get; set; }
		public int? wmc_codice { get; set; }
		public string wmc_descrAtt { get; set; }
		public string wmc_email { get; set; }
		public string wmc_flgAbiliNote { get; set; }
		public string wmc_flgCancPrevTask { get; set; }
		public string wmc_flgChiusura { get; set; }
		public string wmc_flgDistattivo { get; set; }
		public string wmc_flgDocuFull { get; set; }
		public int? wmc_ggScosData1 { get; set; }
		public int? wmc_ggScosData2 { get; set; }
		public int? wmc_ggStima { get; set; }
		public int? wmc_nRiga { get; set; }
		public string wmc_nome { get; set; }
		public int? wmc_padreId { get; set; }

		public struct Columns
		{
			public const string wmc_CodGruppo = "wmc_CodGruppo";
			public const string wmc_CodiceEmail = "wmc_CodiceEmail";
			public const string wmc_CodiceWmt = "wmc_CodiceWmt";
			public const string wmc_NomeSP = "wmc_NomeSP";
			public const string wmc_codice = "wmc_codice";
			public const string wmc_descrAtt = "wmc_descrAtt";
			public const string wmc_email = "wmc_email";
			public const string wmc_flgAbiliNote = "wmc_flgAbiliNote";
			public const string wmc_flgCancPrevTask = "wmc_flgCancPrevTask";
			public const string wmc_flgChiusura = "wmc_flgChiusura";
			public const string wmc_flgDistattivo = "wmc_flgDistattivo";
			public const string wmc_flgDocuFull = "wmc_flgDocuFull";
			public const string wmc_ggScosData1 = "wmc_ggScosData1";
			public const string wmc_ggScosData2 = "wmc_ggScosData2";
			public const string wmc_ggStima = "wmc_ggStima";
			public const string wmc_nRiga = "wmc_nRiga";
			public const string wmc_nome = "wmc_nome";
			public const string wmc_padreId = "wmc_padreId";
		}
	}

	[Serializable]
	public class WF_Mod_Corpo_Collection : EntityTabella_Collection<WF_Mod_Corpo>
	{
	}

	public class WF_Mod_Corpo_Query : EntityTabella_Query<WF_Mod_Corpo, WF_Mod_Corpo_Collection>
	{
	}
}
