using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the MultiFile_ViewCampiTabBase table.
	/// </summary>
	public partial class MultiFile_ViewCampiTabBase : EntityTabella<MultiFile_ViewCampiTabBase, MultiFile_ViewCampiTabBase_Collection>
	{
		protected override string NomeTabella { get { return "MultiFile_ViewCampiTabBase"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCampo { get; set; }
		public int? CodiceCategoria { get; set; }
		public int? CodiceTabBase { get; set; }

		public struct Columns
		{
			public const string CodCampo = "CodCampo";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceTabBase = "CodiceTabBase";
		}
	}

	[Serializable]
	public class MultiFile_ViewCampiTabBase_Collection : EntityTabella_Collection<MultiFile_ViewCampiTabBase>
	{
	}
}
