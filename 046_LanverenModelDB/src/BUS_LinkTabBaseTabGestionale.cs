using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_LinkTabBaseTabGestionale table.
	/// </summary>
	public partial class BUS_LinkTabBaseTabGestionale : EntityTabella<BUS_LinkTabBaseTabGestionale, BUS_LinkTabBaseTabGestionale_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkTabBaseTabGestionale"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Attivo { get; set; }
		public string AziendaBusiness { get; set; }
		public string CampoCodiceDittaGestionale { get; set; }
		public int? CodTabBase { get; set; }
		public string DescrTabBase { get; set; }
		public string FiltroWhere { get; set; }
		public string TabellaGestionale { get; set; }

		public struct Columns
		{
			public const string Attivo = "Attivo";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CampoCodiceDittaGestionale = "CampoCodiceDittaGestionale";
			public const string CodTabBase = "CodTabBase";
			public const string DescrTabBase = "DescrTabBase";
			public const string FiltroWhere = "FiltroWhere";
			public const string TabellaGestionale = "TabellaGestionale";
		}
	}

	[Serializable]
	public class BUS_LinkTabBaseTabGestionale_Collection : EntityTabella_Collection<BUS_LinkTabBaseTabGestionale>
	{
	}

	public class BUS_LinkTabBaseTabGestionale_Query : EntityTabella_Query<BUS_LinkTabBaseTabGestionale, BUS_LinkTabBaseTabGestionale_Collection>
	{
	}
}
