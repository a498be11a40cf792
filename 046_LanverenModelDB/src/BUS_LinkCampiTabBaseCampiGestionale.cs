using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_LinkCampiTabBaseCampiGestionale table.
	/// </summary>
	public partial class BUS_LinkCampiTabBaseCampiGestionale : EntityTabella<BUS_LinkCampiTabBaseCampiGestionale, BUS_LinkCampiTabBaseCampiGestionale_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkCampiTabBaseCampiGestionale"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AziendaBusiness { get; set; }
		public string CampoTabellaGestionale { get; set; }
		public int? CodCampoTabBase { get; set; }
		public int? CodTabBase { get; set; }
		public string DescrCampoTabBase { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CampoTabellaGestionale = "CampoTabellaGestionale";
			public const string CodCampoTabBase = "CodCampoTabBase";
			public const string CodTabBase = "CodTabBase";
			public const string DescrCampoTabBase = "DescrCampoTabBase";
		}
	}

	[Serializable]
	public class BUS_LinkCampiTabBaseCampiGestionale_Collection : EntityTabella_Collection<BUS_LinkCampiTabBaseCampiGestionale>
	{
	}

	public class BUS_LinkCampiTabBaseCampiGestionale_Query : EntityTabella_Query<BUS_LinkCampiTabBaseCampiGestionale, BUS_LinkCampiTabBaseCampiGestionale_Collection>
	{
	}
}
