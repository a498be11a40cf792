/*
 * Maps AS_Categorie, which ties a category code to a storage document type and a grouping class,
 * and offers lookups by each of these. Several queries use subselects on AS_CampiCategorie or on
 * the lot tables, to narrow the categories of a document type to those linked to a field or used
 * in lots. One query joins TestataProspettiva to get display names.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// The storage document type of a category.
	/// </summary>
	public partial class AS_Categorie : EntityTabella<AS_Categorie, AS_Categorie_Collection>
	{
		protected override string NomeTabella { get { return "AS_Categorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria" }; } }

		public int? CodCategoria { get; set; }
		public string CodClasseRaggruppamento { get; set; }
		public int? CodTipoDocumento { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string CodClasseRaggruppamento = "CodClasseRaggruppamento";
			public const string CodTipoDocumento = "CodTipoDocumento";
		}

		public static AS_Categorie GetByPk(object par_CodCategoria)
		{
			return GetByChiavi(par_CodCategoria);
		}

		/// <summary>
		/// The same lookup as GetByPk under another name.
		/// </summary>
		public static AS_Categorie GetByCodCategoria(object par_CodCategoria)
		{
			return GetByPk(par_CodCategoria);
		}

		public static AS_Categorie GetByCodClasseRaggruppamento(object par_CodClasse)
		{
			// A grouping class is not a key, so only the first matching category is returned.
			return Primo(Seleziona("CodClasseRaggruppamento = @Cod", "@Cod", par_CodClasse));
		}

		public static AS_Categorie_Collection GetByCodTipoDocumento(object par_CodTipoDocumento)
		{
			return Seleziona("CodTipoDocumento = @Tipo", "@Tipo", par_CodTipoDocumento);
		}

		/// <summary>Categories of the document type that link a field to the type's field.</summary>
		public static AS_Categorie_Collection GetByCodDocumentoCodiceCampo(object par_CodTipoDocumento, object par_CodCampoTipoDocumento)
		{
			return Seleziona("CodTipoDocumento = @Tipo AND CodCategoria IN (SELECT CodCategoria FROM AS_CampiCategorie WHERE CodCampoTipoDocumento = @Campo)", "@Tipo", par_CodTipoDocumento, "@Campo", par_CodCampoTipoDocumento);
		}

		public static bool ChekCodCategoriaAssociata(object par_CodCategoria)
		{
			return GetByPk(par_CodCategoria) != null;
		}

		public static List<string> GetDescrizioneCategorieByTipoDocumento(object par_CodTipoDocumento)
		{
			List<string> d = new List<string>();
			// The inner join drops categories that have no TestataProspettiva row, so this list
			// can be shorter than GetByCodTipoDocumento's; names come back sorted.
			foreach (DataRow r in Leggi("SELECT t.Descrizione FROM AS_Categorie a INNER JOIN TestataProspettiva t ON t.Codice = a.CodCategoria WHERE a.CodTipoDocumento = @Tipo ORDER BY t.Descrizione", "@Tipo", par_CodTipoDocumento).Rows)
				d.Add(System.Convert.ToString(r[0]));
			return d;
		}

		/// <summary>Categories of the document type that have documents in a lot.</summary>
		public static AS_Categorie_Collection GetCollegateALottiApertiOChiusiByCodDocumento(object par_CodTipoDocumento)
		{
			// @Tipo is used twice: the category must belong to the document type and also appear
			// in the body of a lot of that same type.
			return Seleziona("CodTipoDocumento = @Tipo AND CodCategoria IN (SELECT c.CodCategoria FROM AS_Lotti_Corpo c INNER JOIN AS_Lotti_Testata t ON t.Codice = c.CodLotto WHERE t.TipoDocumento = @Tipo)", "@Tipo", par_CodTipoDocumento);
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
