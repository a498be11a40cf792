using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiGruppiDitta table.
	/// </summary>
	public partial class DirittiGruppiDitta : EntityTabella<DirittiGruppiDitta, DirittiGruppiDitta_Collection>
	{
		protected override string NomeTabella { get { return "DirittiGruppiDitta"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodGruppo { get; set; }
		public string CodiceDitta { get; set; }
		public string ConservazioneSost { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string CodiceDitta = "CodiceDitta";
			public const string ConservazioneSost = "ConservazioneSost";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
		}
	}

	[Serializable]
	public class DirittiGruppiDitta_Collection : EntityTabella_Collection<DirittiGruppiDitta>
	{
	}

	public class DirittiGruppiDitta_Query : EntityTabella_Query<DirittiGruppiDitta, DirittiGruppiDitta_Collection>
	{
	}
}
