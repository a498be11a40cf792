using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the XMLGest_LinkOggettiCategorie_Testa table.
	/// </summary>
	public partial class XMLGest_LinkOggettiCategorie_Testa : EntityTabella<XMLGest_LinkOggettiCategorie_Testa, XMLGest_LinkOggettiCategorie_Testa_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_LinkOggettiCategorie_Testa"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string ArchiviazioneAutomatica { get; set; }
		public int? CodCategoria { get; set; }
		public string CodOggetto { get; set; }
		public string CodTipoDocumento { get; set; }

		public struct Columns
		{
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
			public const string CodCategoria = "CodCategoria";
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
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
