using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_LinkOggettiCategorie table.
	/// </summary>
	public partial class BUS_LinkOggettiCategorie : EntityTabella<BUS_LinkOggettiCategorie, BUS_LinkOggettiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkOggettiCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string ArchiviazioneAutomatica { get; set; }
		public string ArchiviazioneAutomaticaMassiva { get; set; }
		public string ArchiviazioneConBarcode { get; set; }
		public string AziendaBusiness { get; set; }
		public int? CodCategoria { get; set; }
		public string CodOggetto { get; set; }
		public string FascicoliAutomaticiContabilizzazione { get; set; }
		public string FascicoloAutomatico { get; set; }
		public string FiltroWhere { get; set; }
		public int? ProgressivoTipo { get; set; }
		public string Registro { get; set; }
		public string Serie { get; set; }
		public string TabellaGestionale { get; set; }
		public string TipologiaOggetto { get; set; }
		public int? wmt_Codice { get; set; }

		public struct Columns
		{
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
			public const string ArchiviazioneAutomaticaMassiva = "ArchiviazioneAutomaticaMassiva";
			public const string ArchiviazioneConBarcode = "ArchiviazioneConBarcode";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodCategoria = "CodCategoria";
			public const string CodOggetto = "CodOggetto";
			public const string FascicoliAutomaticiContabilizzazione = "FascicoliAutomaticiContabilizzazione";
			public const string FascicoloAutomatico = "FascicoloAutomatico";
			public const string FiltroWhere = "FiltroWhere";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string Registro = "Registro";
			public const string Serie = "Serie";
			public const string TabellaGestionale = "TabellaGestionale";
			public const string TipologiaOggetto = "TipologiaOggetto";
			public const string wmt_Codice = "wmt_Codice";
		}
	}

	[Serializable]
	public class BUS_LinkOggettiCategorie_Collection : EntityTabella_Collection<BUS_LinkOggettiCategorie>
	{
	}

	public class BUS_LinkOggettiCategorie_Query : EntityTabella_Query<BUS_LinkOggettiCategorie, BUS_LinkOggettiCategorie_Collection>
	{
	}
}
