/*
 * Maps the link table between category fields and document-type fields, keyed by all three codes,
 * with lookups by partial key. GetCodCampiCategoriaDateValiditaDocumenti joins through
 * AS_Categorie to AS_TipiDocumento_Corpo to find which category fields carry the document validity
 * dates.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which field of a category fills which metadata of its storage document type.
	/// </summary>
	public partial class AS_CampiCategorie : EntityTabella<AS_CampiCategorie, AS_CampiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "AS_CampiCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria", "CodCampoCategoria", "CodCampoTipoDocumento" }; } }

		public int? CodCategoria { get; set; }
		public int? CodCampoCategoria { get; set; }
		public int? CodCampoTipoDocumento { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodCampoTipoDocumento = "CodCampoTipoDocumento";
		}

		public static AS_CampiCategorie GetByPk(object par_CodCategoria, object par_CodCampoCategoria, object par_CodCampoTipoDocumento)
		{
			return GetByChiavi(par_CodCategoria, par_CodCampoCategoria, par_CodCampoTipoDocumento);
		}

		public static AS_CampiCategorie_Collection GetByCategoria(object par_CodCategoria)
		{
			return Seleziona("CodCategoria = @CodCategoria", "@CodCategoria", par_CodCategoria);
		}

		/// <summary>
		/// Only two of the three key parts are fixed, so several rows can match; Primo keeps just
		/// the first one returned.
		/// </summary>
		public static AS_CampiCategorie GetByCategoriaNumCampo(object par_CodCategoria, object par_CodCampoCategoria)
		{
			return Primo(Seleziona("CodCategoria = @CodCategoria AND CodCampoCategoria = @Campo", "@CodCategoria", par_CodCategoria, "@Campo", par_CodCampoCategoria));
		}

		public static AS_CampiCategorie_Collection GetByCodiceCategoriaCodCampoTipoDocumento(object par_CodCategoria, object par_CodCampoTipoDocumento)
		{
			return Seleziona("CodCategoria = @CodCategoria AND CodCampoTipoDocumento = @Campo", "@CodCategoria", par_CodCategoria, "@Campo", par_CodCampoTipoDocumento);
		}

		/// <summary>Category fields linked to the document type's validity start and end dates.</summary>
		public static bool GetCodCampiCategoriaDateValiditaDocumenti(int codCategoria, ref int codCampoCategoriaDataInizioValidita, ref int codCampoCategoriaDataFineValidita)
		{
			DataTable dt = Leggi("SELECT c.CodCampoCategoria, t.DataInizioValiditaDocumenti, t.DataFineValiditaDocumenti FROM AS_CampiCategorie c INNER JOIN AS_Categorie a ON a.CodCategoria = c.CodCategoria INNER JOIN AS_TipiDocumento_Corpo t ON t.CodTipoDocumento = a.CodTipoDocumento AND t.CodCampo = c.CodCampoTipoDocumento WHERE c.CodCategoria = @CodCategoria",
				"@CodCategoria", codCategoria);
			// The ref values are not reset. A flag that no row matches keeps whatever the caller
			// passed in, and if two rows carry the same "S" flag the later row wins.
			foreach (DataRow r in dt.Rows)
			{
				if (System.Convert.ToString(r["DataInizioValiditaDocumenti"]) == "S") codCampoCategoriaDataInizioValidita = System.Convert.ToInt32(r["CodCampoCategoria"]);
				if (System.Convert.ToString(r["DataFineValiditaDocumenti"]) == "S") codCampoCategoriaDataFineValidita = System.Convert.ToInt32(r["CodCampoCategoria"]);
			}
			// Example: the caller passes 0 and 0, and rows (3, S, N) and (5, N, S) give start 3,
			// end 5 and true. If only the start is flagged, the method returns false but start is
			// still set to 3.
			return codCampoCategoriaDataInizioValidita > 0 && codCampoCategoriaDataFineValidita > 0;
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
