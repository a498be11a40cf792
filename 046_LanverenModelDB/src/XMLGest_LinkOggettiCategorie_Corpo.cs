using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the XMLGest_LinkOggettiCategorie_Corpo table.
	/// </summary>
	public partial class XMLGest_LinkOggettiCategorie_Corpo : EntityTabella<XMLGest_LinkOggettiCategorie_Corpo, XMLGest_LinkOggettiCategorie_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_LinkOggettiCategorie_Corpo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCampoCategoria { get; set; }
		public string CodOggetto { get; set; }
		public string CodTipoDocumento { get; set; }
		public string TagXml { get; set; }

		public struct Columns
		{
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string TagXml = "TagXml";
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
