using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the XMLGest_MappaturaTagFiltri_CampiCategorie table.
	/// </summary>
	public partial class XMLGest_MappaturaTagFiltri_CampiCategorie : EntityTabella<XMLGest_MappaturaTagFiltri_CampiCategorie, XMLGest_MappaturaTagFiltri_CampiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "XMLGest_MappaturaTagFiltri_CampiCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodCampoCategoria { get; set; }
		public int? CodCategoria { get; set; }
		public string TagXml { get; set; }

		public struct Columns
		{
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodCategoria = "CodCategoria";
			public const string TagXml = "TagXml";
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
