using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the CampiNotifiche table.
	/// </summary>
	public partial class CampiNotifiche : EntityTabella<CampiNotifiche, CampiNotifiche_Collection>
	{
		protected override string NomeTabella { get { return "CampiNotifiche"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodScheda { get; set; }
		public string CodiceDitta { get; set; }
		public int? NumCampo { get; set; }
		public int? Progressivo { get; set; }
		public string TestoEmail { get; set; }
		public string TestoOggetto { get; set; }
		public string ValoreCampo { get; set; }
		public string indirizziEmail { get; set; }

		public struct Columns
		{
			public const string CodScheda = "CodScheda";
			public const string CodiceDitta = "CodiceDitta";
			public const string NumCampo = "NumCampo";
			public const string Progressivo = "Progressivo";
			public const string TestoEmail = "TestoEmail";
			public const string TestoOggetto = "TestoOggetto";
			public const string ValoreCampo = "ValoreCampo";
			public const string indirizziEmail = "indirizziEmail";
		}
	}

	[Serializable]
	public class CampiNotifiche_Collection : EntityTabella_Collection<CampiNotifiche>
	{
	}

	public class CampiNotifiche_Query : EntityTabella_Query<CampiNotifiche, CampiNotifiche_Collection>
	{
	}
}
