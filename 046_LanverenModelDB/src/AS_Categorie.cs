using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_Categorie table.
	/// </summary>
	public partial class AS_Categorie : EntityTabella<AS_Categorie, AS_Categorie_Collection>
	{
		protected override string NomeTabella { get { return "AS_Categorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCategoria { get; set; }
		public string CodClasseRaggruppamento { get; set; }
		public int? CodTipoDocumento { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string CodClasseRaggruppamento = "CodClasseRaggruppamento";
			public const string CodTipoDocumento = "CodTipoDocumento";
		}
	}

	[Serializable]
	public class AS_Categorie_Collection : EntityTabella_Collection<AS_Categorie>
	{
	}

	public class AS_Categorie_Query : EntityTabella_Query<AS_Categorie, AS_Categorie_Collection>
	{
	}
}
