using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the CampiCategoriaNonVisibiliWeb table.
	/// </summary>
	public partial class CampiCategoriaNonVisibiliWeb : EntityTabella<CampiCategoriaNonVisibiliWeb, CampiCategoriaNonVisibiliWeb_Collection>
	{
		protected override string NomeTabella { get { return "CampiCategoriaNonVisibiliWeb"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodScheda { get; set; }
		public int? NumCampo { get; set; }

		public struct Columns
		{
			public const string CodScheda = "CodScheda";
			public const string NumCampo = "NumCampo";
		}
	}

	[Serializable]
	public class CampiCategoriaNonVisibiliWeb_Collection : EntityTabella_Collection<CampiCategoriaNonVisibiliWeb>
	{
	}

	public class CampiCategoriaNonVisibiliWeb_Query : EntityTabella_Query<CampiCategoriaNonVisibiliWeb, CampiCategoriaNonVisibiliWeb_Collection>
	{
	}
}
