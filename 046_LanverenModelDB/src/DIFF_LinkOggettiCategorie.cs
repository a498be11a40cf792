using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DIFF_LinkOggettiCategorie table.
	/// </summary>
	public partial class DIFF_LinkOggettiCategorie : EntityTabella<DIFF_LinkOggettiCategorie, DIFF_LinkOggettiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "DIFF_LinkOggettiCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AziendaBusiness { get; set; }
		public int? CodCategoria { get; set; }
		public string CodOggetto { get; set; }
		public string Registro { get; set; }
		public string Serie { get; set; }
		public string TabellaGestionale { get; set; }
		public string TipologiaOggetto { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodCategoria = "CodCategoria";
			public const string CodOggetto = "CodOggetto";
			public const string Registro = "Registro";
			public const string Serie = "Serie";
			public const string TabellaGestionale = "TabellaGestionale";
			public const string TipologiaOggetto = "TipologiaOggetto";
		}
	}

	[Serializable]
	public class DIFF_LinkOggettiCategorie_Collection : EntityTabella_Collection<DIFF_LinkOggettiCategorie>
	{
	}

	public class DIFF_LinkOggettiCategorie_Query : EntityTabella_Query<DIFF_LinkOggettiCategorie, DIFF_LinkOggettiCategorie_Collection>
	{
	}
}
