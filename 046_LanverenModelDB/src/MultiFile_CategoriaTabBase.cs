using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the MultiFile_CategoriaTabBase table.
	/// </summary>
	public partial class MultiFile_CategoriaTabBase : EntityTabella<MultiFile_CategoriaTabBase, MultiFile_CategoriaTabBase_Collection>
	{
		protected override string NomeTabella { get { return "MultiFile_CategoriaTabBase"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceCategoria { get; set; }
		public int? CodiceTabBase { get; set; }
		public int? ordine { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceTabBase = "CodiceTabBase";
			public const string ordine = "ordine";
		}
	}

	[Serializable]
	public class MultiFile_CategoriaTabBase_Collection : EntityTabella_Collection<MultiFile_CategoriaTabBase>
	{
	}

	public class MultiFile_CategoriaTabBase_Query : EntityTabella_Query<MultiFile_CategoriaTabBase, MultiFile_CategoriaTabBase_Collection>
	{
	}
}
