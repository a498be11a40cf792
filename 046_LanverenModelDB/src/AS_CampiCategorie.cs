using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_CampiCategorie table.
	/// </summary>
	public partial class AS_CampiCategorie : EntityTabella<AS_CampiCategorie, AS_CampiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "AS_CampiCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCampoCategoria { get; set; }
		public int? CodCampoTipoDocumento { get; set; }
		public int? CodCategoria { get; set; }

		public struct Columns
		{
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodCampoTipoDocumento = "CodCampoTipoDocumento";
			public const string CodCategoria = "CodCategoria";
		}
	}

	[Serializable]
	public class AS_CampiCategorie_Collection : EntityTabella_Collection<AS_CampiCategorie>
	{
	}

	public class AS_CampiCategorie_Query : EntityTabella_Query<AS_CampiCategorie, AS_CampiCategorie_Collection>
	{
	}
}
