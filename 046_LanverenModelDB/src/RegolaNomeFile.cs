/*
 * Maps the RegolaNomeFile table onto the generic EntityTabella base with a two-column key. Each
 * row is one numbered part of a category's rule, holding a length, a field number, a use and a
 * value. GetByPk reads a single part, and GetByCategoria reads all parts of a category.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A part of the file-name rule of a category.
	/// </summary>
	public partial class RegolaNomeFile : EntityTabella<RegolaNomeFile, RegolaNomeFile_Collection>
	{
		protected override string NomeTabella { get { return "RegolaNomeFile"; } }
		/// <summary>
		/// The key order is CodCategoria then Progressivo, which GetByPk keeps when it passes its
		/// two arguments to GetByChiavi.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria", "Progressivo" }; } }

		public int? CodCategoria { get; set; }
		public int? Progressivo { get; set; }
		public int? Lunghezza { get; set; }
		public int? NumCampo { get; set; }
		public string Utilizzo { get; set; }
		public string Valore { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string Progressivo = "Progressivo";
			public const string Lunghezza = "Lunghezza";
			public const string NumCampo = "NumCampo";
			public const string Utilizzo = "Utilizzo";
			public const string Valore = "Valore";
		}

		public static RegolaNomeFile GetByPk(object par_CodCategoria, object par_Progressivo)
		{
			return GetByChiavi(par_CodCategoria, par_Progressivo);
		}

		public static RegolaNomeFile_Collection GetByCategoria(object par_CodCategoria)
		{
			// Parts come in ascending Progressivo, so rows stored as 3, 1, 2 are returned as 1, 2,
			// 3.
			return Seleziona("CodCategoria = @Cat ORDER BY Progressivo", "@Cat", par_CodCategoria);
		}
	}

	[Serializable]
	public class RegolaNomeFile_Collection : EntityTabella_Collection<RegolaNomeFile>
	{
	}

	public class RegolaNomeFile_Query : EntityTabella_Query<RegolaNomeFile, RegolaNomeFile_Collection>
	{
	}
}
