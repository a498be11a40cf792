/*
 * Entity for XMLGest_MappaturaTagFiltri_CampiCategorie rows, each pairing a category and an XML
 * tag name with a category field code. Both lookups resolve a single row by the composite key of
 * category and tag.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which XML tag is matched against which category field to find a document.
	/// </summary>
	public partial class XMLGest_MappaturaTagFiltri_CampiCategorie : EntityTabella<XMLGest_MappaturaTagFiltri_CampiCategorie, XMLGest_MappaturaTagFiltri_CampiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_MappaturaTagFiltri_CampiCategorie"; } }
		/// <summary>
		/// The key is the category/tag pair, so within one category a tag name identifies one row
		/// and its CodCampoCategoria.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria", "TagXml" }; } }

		public int? CodCategoria { get; set; }
		public string TagXml { get; set; }
		public int? CodCampoCategoria { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string TagXml = "TagXml";
			public const string CodCampoCategoria = "CodCampoCategoria";
		}

		public static XMLGest_MappaturaTagFiltri_CampiCategorie GetByPk(object par_CodCategoria, object par_TagXml)
		{
			return GetByChiavi(par_CodCategoria, par_TagXml);
		}

		/// <summary>
		/// Runs the same lookup as GetByPk under another name. Arguments are the category first and
		/// the tag second, in key order.
		/// </summary>
		public static XMLGest_MappaturaTagFiltri_CampiCategorie GetByCodCat_tag(object par_CodCategoria, object par_TagXml)
		{
			return GetByPk(par_CodCategoria, par_TagXml);
		}
	}

	[Serializable]
	public class XMLGest_MappaturaTagFiltri_CampiCategorie_Collection : EntityTabella_Collection<XMLGest_MappaturaTagFiltri_CampiCategorie>
	{
	}

	public class XMLGest_MappaturaTagFiltri_CampiCategorie_Query : EntityTabella_Query<XMLGest_MappaturaTagFiltri_CampiCategorie, XMLGest_MappaturaTagFiltri_CampiCategorie_Collection>
	{
	}
}
