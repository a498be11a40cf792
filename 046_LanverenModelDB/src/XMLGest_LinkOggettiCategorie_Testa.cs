/*
 * Maps rows of XMLGest_LinkOggettiCategorie_Testa onto an entity. Each row ties an object code and
 * a document type to a category, and the entity is keyed by all three values. GetByPk reads one
 * row through the inherited key lookup. The automatic-filing lookup uses a filtered selection.
 * GetCategorieArchiviazione runs a raw query joined to TestataProspettiva to fetch category
 * descriptions.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Category an XML document of an object and type is filed into.
	/// </summary>
	public partial class XMLGest_LinkOggettiCategorie_Testa : EntityTabella<XMLGest_LinkOggettiCategorie_Testa, XMLGest_LinkOggettiCategorie_Testa_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_LinkOggettiCategorie_Testa"; } }
		/// <summary>
		/// The key order here matches the argument order of GetByPk, so a key lookup needs all
		/// three values.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodOggetto", "CodTipoDocumento", "CodCategoria" }; } }

		public string CodOggetto { get; set; }
		public string CodTipoDocumento { get; set; }
		public int? CodCategoria { get; set; }
		public string ArchiviazioneAutomatica { get; set; }

		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodCategoria = "CodCategoria";
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
		}

		public static XMLGest_LinkOggettiCategorie_Testa GetByPk(object par_CodOggetto, object par_CodTipoDocumento, object par_CodCategoria)
		{
			return GetByChiavi(par_CodOggetto, par_CodTipoDocumento, par_CodCategoria);
		}

		/// <summary>A link of the object's XML type with automatic filing, or null.</summary>
		public static XMLGest_LinkOggettiCategorie_Testa GetBy_CodOggetto_CodTipoDocumento_ArchiviazioneAutomatica(object par_CodOggetto, object par_CodTipoDocumento)
		{
			// Only rows whose ArchiviazioneAutomatica is exactly 'S' qualify. Parameters are
			// passed as name/value pairs. Primo keeps the first of the selected rows, so when
			// several categories qualify only one is returned.
			return Primo(Seleziona("CodOggetto = @Ogg AND CodTipoDocumento = @Tipo AND ArchiviazioneAutomatica = 'S'", "@Ogg", par_CodOggetto, "@Tipo", par_CodTipoDocumento));
		}

		/// <summary>Category code -> description of the categories the object's XML type files into automatically.</summary>
		public static Dictionary<int, string> GetCategorieArchiviazione(object par_CodOggetto, object par_CodTipoDocumento)
		{
			Dictionary<int, string> res = new Dictionary<int, string>();
			// The LEFT OUTER JOIN keeps categories that have no TestataProspettiva row. Their
			// description is DBNull, which Convert.ToString turns into an empty string.
			foreach (DataRow r in Leggi("SELECT x.CodCategoria, t.Descrizione FROM XMLGest_LinkOggettiCategorie_Testa x LEFT OUTER JOIN TestataProspettiva t ON t.Codice = x.CodCategoria WHERE x.CodOggetto = @Ogg AND x.CodTipoDocumento = @Tipo AND x.ArchiviazioneAutomatica = 'S'",
				"@Ogg", par_CodOggetto, "@Tipo", par_CodTipoDocumento).Rows)
				res[System.Convert.ToInt32(r[0])] = System.Convert.ToString(r[1]);
			return res;
		}
	}

	[Serializable]
	public class XMLGest_LinkOggettiCategorie_Testa_Collection : EntityTabella_Collection<XMLGest_LinkOggettiCategorie_Testa>
	{
	}

	public class XMLGest_LinkOggettiCategorie_Testa_Query : EntityTabella_Query<XMLGest_LinkOggettiCategorie_Testa, XMLGest_LinkOggettiCategorie_Testa_Collection>
	{
	}
}
