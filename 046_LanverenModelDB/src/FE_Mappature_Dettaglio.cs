using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_Mappature_Dettaglio table.
	/// </summary>
	public partial class FE_Mappature_Dettaglio : EntityTabella<FE_Mappature_Dettaglio, FE_Mappature_Dettaglio_Collection>
	{
		protected override string NomeTabella { get { return "FE_Mappature_Dettaglio"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceCategoria { get; set; }
		public int? FE_Codice_Campo { get; set; }
		public int? FE_Mappatura_Testata_ID { get; set; }
		public int? NumCampoCategoria { get; set; }
		public string nomeCampoCategoriaTmp { get; set; }
		public int numCampoCategoriaTmp { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string FE_Codice_Campo = "FE_Codice_Campo";
			public const string FE_Mappatura_Testata_ID = "FE_Mappatura_Testata_ID";
			public const string NumCampoCategoria = "NumCampoCategoria";
			public const string nomeCampoCategoriaTmp = "nomeCampoCategoriaTmp";
			public const string numCampoCategoriaTmp = "numCampoCategoriaTmp";
		}
	}

	[Serializable]
	public class FE_Mappature_Dettaglio_Collection : EntityTabella_Collection<FE_Mappature_Dettaglio>
	{
	}

	public class FE_Mappature_Dettaglio_Query : EntityTabella_Query<FE_Mappature_Dettaglio, FE_Mappature_Dettaglio_Collection>
	{
	}
}
