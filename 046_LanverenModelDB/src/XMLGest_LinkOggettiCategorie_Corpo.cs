/*
 * Maps tags of XML data onto category fields, keyed by object code, document type, category and
 * category field, with the tag name held in TagXml. GetByPk fetches a mapping by all four keys.
 * The GetByTag overloads work the other way, from a tag to the field it fills.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which XML tag fills which category field.
	/// </summary>
	public partial class XMLGest_LinkOggettiCategorie_Corpo : EntityTabella<XMLGest_LinkOggettiCategorie_Corpo, XMLGest_LinkOggettiCategorie_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_LinkOggettiCategorie_Corpo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodOggetto", "CodTipoDocumento", "CodCategoria", "CodCampoCategoria" }; } }

		public string CodOggetto { get; set; }
		public string CodTipoDocumento { get; set; }
		public int? CodCategoria { get; set; }
		public int? CodCampoCategoria { get; set; }
		/// <summary>
		/// TagXml is not part of the key, so two fields of the same object, type and category can
		/// carry the same tag.
		/// </summary>
		public string TagXml { get; set; }

		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodCategoria = "CodCategoria";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string TagXml = "TagXml";
		}

		public static XMLGest_LinkOggettiCategorie_Corpo GetByPk(object par_CodOggetto, object par_CodTipoDocumento, object par_CodCategoria, object par_CodCampoCategoria)
		{
			return GetByChiavi(par_CodOggetto, par_CodTipoDocumento, par_CodCategoria, par_CodCampoCategoria);
		}

		public static XMLGest_LinkOggettiCategorie_Corpo GetByTag(object par_CodOggetto, object par_CodTipoDocumento, object par_CodCategoria, object par_TagXml)
		{
			// Looks the tag up within one object and document type. There is no ORDER BY, so when
			// two rows share the tag, which one Primo receives first is up to the database.
			return Primo(Seleziona("CodOggetto = @Ogg AND CodTipoDocumento = @Tipo AND CodCategoria = @Cat AND TagXml = @Tag", "@Ogg", par_CodOggetto, "@Tipo", par_CodTipoDocumento, "@Cat", par_CodCategoria, "@Tag", par_TagXml));
		}

		public static XMLGest_LinkOggettiCategorie_Corpo GetByTag(object par_CodCategoria, object par_TagXml)
		{
			// Ignores object and document type, so a tag mapped under several of them within the
			// category can yield any one of those mappings.
			return Primo(Seleziona("CodCategoria = @Cat AND TagXml = @Tag", "@Cat", par_CodCategoria, "@Tag", par_TagXml));
		}
	}

	[Serializable]
	public class XMLGest_LinkOggettiCategorie_Corpo_Collection : EntityTabella_Collection<XMLGest_LinkOggettiCategorie_Corpo>
	{
	}

	public class XMLGest_LinkOggettiCategorie_Corpo_Query : EntityTabella_Query<XMLGest_LinkOggettiCategorie_Corpo, XMLGest_LinkOggettiCategorie_Corpo_Collection>
	{
	}
}
