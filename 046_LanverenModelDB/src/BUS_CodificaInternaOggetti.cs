using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_CodificaInternaOggetti table.
	/// </summary>
	public partial class BUS_CodificaInternaOggetti : EntityTabella<BUS_CodificaInternaOggetti, BUS_CodificaInternaOggetti_Collection>
	{
		protected override string NomeTabella { get { return "BUS_CodificaInternaOggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodOggetto { get; set; }
		public string CodificaInterna { get; set; }
		public string DescrizioneEstesa { get; set; }
		public string TipologiaOggetto { get; set; }

		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string CodificaInterna = "CodificaInterna";
			public const string DescrizioneEstesa = "DescrizioneEstesa";
			public const string TipologiaOggetto = "TipologiaOggetto";
		}
	}

	[Serializable]
	public class BUS_CodificaInternaOggetti_Collection : EntityTabella_Collection<BUS_CodificaInternaOggetti>
	{
	}

	public class BUS_CodificaInternaOggetti_Query : EntityTabella_Query<BUS_CodificaInternaOggetti, BUS_CodificaInternaOggetti_Collection>
	{
	}
}
