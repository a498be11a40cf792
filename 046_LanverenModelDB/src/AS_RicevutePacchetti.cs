using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_RicevutePacchetti table.
	/// </summary>
	public partial class AS_RicevutePacchetti : EntityTabella<AS_RicevutePacchetti, AS_RicevutePacchetti_Collection>
	{
		protected override string NomeTabella { get { return "AS_RicevutePacchetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string ClasseRaggruppamento { get; set; }
		public string CodiceAnagraficaDittaZalveNix { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public int? Codicelotto { get; set; }
		public DateTime? DataCreazione { get; set; }
		public string Esito { get; set; }
		public string FileXml { get; set; }
		public int? IdCampo { get; set; }
		public int? Id_Ricevuta { get; set; }
		public int? TipoDocumento { get; set; }
		public string TipoRicevuta { get; set; }

		public struct Columns
		{
			public const string ClasseRaggruppamento = "ClasseRaggruppamento";
			public const string CodiceAnagraficaDittaZalveNix = "CodiceAnagraficaDittaZalveNix";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string Codicelotto = "Codicelotto";
			public const string DataCreazione = "DataCreazione";
			public const string Esito = "Esito";
			public const string FileXml = "FileXml";
			public const string IdCampo = "IdCampo";
			public const string Id_Ricevuta = "Id_Ricevuta";
			public const string TipoDocumento = "TipoDocumento";
			public const string TipoRicevuta = "TipoRicevuta";
		}
	}

	[Serializable]
	public class AS_RicevutePacchetti_Collection : EntityTabella_Collection<AS_RicevutePacchetti>
	{
	}

	public class AS_RicevutePacchetti_Query : EntityTabella_Query<AS_RicevutePacchetti, AS_RicevutePacchetti_Collection>
	{
	}
}
