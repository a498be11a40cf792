using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_Oggetti table.
	/// </summary>
	public partial class BUS_Oggetti : EntityTabella<BUS_Oggetti, BUS_Oggetti_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Oggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string AmmetteArchAuto { get; set; }
		public string AmmetteArchConBarcode { get; set; }
		public string AmmetteFascAuto { get; set; }
		public string AmmetteRegistro { get; set; }
		public string AmmetteSerie { get; set; }
		public string AmmetteTipoDoc { get; set; }
		public string AmmetteWhere { get; set; }
		public string CampiSalvataggioDoc { get; set; }
		public string CampoRegistro { get; set; }
		public string CampoRicerca { get; set; }
		public string CampoSerie { get; set; }
		public string CampoTipoDoc { get; set; }
		public string Codice { get; set; }
		public string DescKeyTabDecodifica { get; set; }
		public string DescNomeCampoRestituito { get; set; }
		public string DescNomeCampoTabDecodifica { get; set; }
		public string DescNomeCampoTabPrincipale { get; set; }
		public string DescTabDecodifica { get; set; }
		public string Descrizione { get; set; }
		public string Fl_Diff { get; set; }
		public string FunzioneNomeFascicolo { get; set; }
		public string SelectCampiAggiuntivi { get; set; }
		public string TabellaGestionale { get; set; }
		public string Visibile { get; set; }
		public string WhereFiltro { get; set; }

		public struct Columns
		{
			public const string AmmetteArchAuto = "AmmetteArchAuto";
			public const string AmmetteArchConBarcode = "AmmetteArchConBarcode";
			public const string AmmetteFascAuto = "AmmetteFascAuto";
			public const string AmmetteRegistro = "AmmetteRegistro";
			public const string AmmetteSerie = "AmmetteSerie";
			public const string AmmetteTipoDoc = "AmmetteTipoDoc";
			public const string AmmetteWhere = "AmmetteWhere";
			public const string CampiSalvataggioDoc = "CampiSalvataggioDoc";
			public const string CampoRegistro = "CampoRegistro";
			public const string CampoRicerca = "CampoRicerca";
			public const string CampoSerie = "CampoSerie";
			public const string CampoTipoDoc = "CampoTipoDoc";
			public const string Codice = "Codice";
			public const string DescKeyTabDecodifica = "DescKeyTabDecodifica";
			public const string DescNomeCampoRestituito = "DescNomeCampoRestituito";
			public const string DescNomeCampoTabDecodifica = "DescNomeCampoTabDecodifica";
			public const string DescNomeCampoTabPrincipale = "DescNomeCampoTabPrincipale";
			public const string DescTabDecodifica = "DescTabDecodifica";
			public const string Descrizione = "Descrizione";
			public const string Fl_Diff = "Fl_Diff";
			public const string FunzioneNomeFascicolo = "FunzioneNomeFascicolo";
			public const string SelectCampiAggiuntivi = "SelectCampiAggiuntivi";
			public const string TabellaGestionale = "TabellaGestionale";
			public const string Visibile = "Visibile";
			public const string WhereFiltro = "WhereFiltro";
		}
	}

	[Serializable]
	public class BUS_Oggetti_Collection : EntityTabella_Collection<BUS_Oggetti>
	{
	}

	public class BUS_Oggetti_Query : EntityTabella_Query<BUS_Oggetti, BUS_Oggetti_Collection>
	{
	}
}
