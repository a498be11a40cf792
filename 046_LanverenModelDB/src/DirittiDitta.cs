using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiDitta table.
	/// </summary>
	public partial class DirittiDitta : EntityTabella<DirittiDitta, DirittiDitta_Collection>
	{
		protected override string NomeTabella { get { return "DirittiDitta"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? Codice { get; set; }
		public string Ditta { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Ditta = "Ditta";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
			public const string Tipo = "Tipo";
		}
	}

	[Serializable]
	public class DirittiDitta_Collection : EntityTabella_Collection<DirittiDitta>
	{
	}

	public class DirittiDitta_Query : EntityTabella_Query<DirittiDitta, DirittiDitta_Collection>
	{
	}
}
