using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_Link_CampiOggetto_CampiCategoria table.
	/// </summary>
	public partial class BUS_Link_CampiOggetto_CampiCategoria : EntityTabella<BUS_Link_CampiOggetto_CampiCategoria, BUS_Link_CampiOggetto_CampiCategoria_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Link_CampiOggetto_CampiCategoria"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AziendaBusiness { get; set; }
		public int? CodCategoria { get; set; }
		public string CodOggetto { get; set; }
		public int? CodiceCampoBed { get; set; }
		public string NomeCampoBus { get; set; }
		public int? ProgressivoTipo { get; set; }
		public string Registro { get; set; }
		public string Serie { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodCategoria = "CodCategoria";
			public const string CodOggetto = "CodOggetto";
			public const string CodiceCampoBed = "CodiceCampoBed";
			public const string NomeCampoBus = "NomeCampoBus";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string Registro = "Registro";
			public const string Serie = "Serie";
		}
	}

	[Serializable]
	public class BUS_Link_CampiOggetto_CampiCategoria_Collection : EntityTabella_Collection<BUS_Link_CampiOggetto_CampiCategoria>
	{
	}

	public class BUS_Link_CampiOggetto_CampiCategoria_Query : EntityTabella_Query<BUS_Link_CampiOggetto_CampiCategoria, BUS_Link_CampiOggetto_CampiCategoria_Collection>
	{
	}
}
