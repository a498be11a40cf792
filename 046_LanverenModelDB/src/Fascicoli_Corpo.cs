using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Fascicoli_Corpo table.
	/// </summary>
	public partial class Fascicoli_Corpo : EntityTabella<Fascicoli_Corpo, Fascicoli_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "Fascicoli_Corpo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? ChiaveProspettiva { get; set; }
		public int? CodProspettiva { get; set; }

		public struct Columns
		{
			public const string ChiaveProspettiva = "ChiaveProspettiva";
			public const string CodProspettiva = "CodProspettiva";
		}
	}

	[Serializable]
	public class Fascicoli_Corpo_Collection : EntityTabella_Collection<Fascicoli_Corpo>
	{
	}
}
