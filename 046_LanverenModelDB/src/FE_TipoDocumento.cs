/*
 * Maps the FE_TipoDocumento table, keyed by idTipoDocumento. It resolves a document code plus
 * series to its row, falling back to a row whose Serie is '*' when no exact series matches.
 * GetByIdTipoDocumento only forwards to GetByPk, so both give the same result.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which category an invoice type (and series) files into.
	/// </summary>
	public partial class FE_TipoDocumento : EntityTabella<FE_TipoDocumento, FE_TipoDocumento_Collection>
	{
		protected override string NomeTabella { get { return "FE_TipoDocumento"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "idTipoDocumento" }; } }

		public int? idTipoDocumento { get; set; }
		public string CodFE { get; set; }
		public int? CodiceCategoria { get; set; }
		public int? NumCampoDocCliente { get; set; }
		public int? NumCampoDocClienteRagioneSociale { get; set; }
		public int? NumCampoDocData { get; set; }
		public int? NumCampoDocNum { get; set; }
		public int? NumCampoDocSerie { get; set; }
		public int? NumCampoDocTipo { get; set; }
		public string Serie { get; set; }
		public string idCartellaDocEasy { get; set; }

		public struct Columns
		{
			public const string idTipoDocumento = "idTipoDocumento";
			public const string CodFE = "CodFE";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string NumCampoDocCliente = "NumCampoDocCliente";
			public const string NumCampoDocClienteRagioneSociale = "NumCampoDocClienteRagioneSociale";
			public const string NumCampoDocData = "NumCampoDocData";
			public const string NumCampoDocNum = "NumCampoDocNum";
			public const string NumCampoDocSerie = "NumCampoDocSerie";
			public const string NumCampoDocTipo = "NumCampoDocTipo";
			public const string Serie = "Serie";
			public const string idCartellaDocEasy = "idCartellaDocEasy";
		}

		public static FE_TipoDocumento GetByPk(object par_idTipoDocumento)
		{
			return GetByChiavi(par_idTipoDocumento);
		}

		public static FE_TipoDocumento GetByIdTipoDocumento(object par_Id)
		{
			return GetByPk(par_Id);
		}

		/// <summary>The row of the type and series, or of the type with series "*".</summary>
		public static FE_TipoDocumento GetByCodiceTipoDocSerie(object par_CodFE, object par_Serie)
		{
			// The CASE gives the exact series 0 and '*' 1, so the exact row sorts first. For code
			// C and series A, with rows (C, A) and (C, *), the first row is (C, A); with only (C,
			// *) present, that row is first; with neither, nothing matches.
			return Primo(Seleziona("CodFE = @Cod AND (Serie = @Serie OR Serie = '*') ORDER BY CASE WHEN Serie = '*' THEN 1 ELSE 0 END", "@Cod", par_CodFE, "@Serie", par_Serie));
		}

		public static FE_TipoDocumento_Collection GetByCodiceTipoDocSerieNoAsperisco(object par_CodFE)
		{
			// Keeps only rows bound to a concrete series. Under SQL comparison rules a row whose
			// Serie is NULL also fails <> '*' and is left out.
			return Seleziona("CodFE = @Cod AND Serie <> '*'", "@Cod", par_CodFE);
		}
	}

	[Serializable]
	public class FE_TipoDocumento_Collection : EntityTabella_Collection<FE_TipoDocumento>
	{
	}

	public class FE_TipoDocumento_Query : EntityTabella_Query<FE_TipoDocumento, FE_TipoDocumento_Collection>
	{
	}
}
