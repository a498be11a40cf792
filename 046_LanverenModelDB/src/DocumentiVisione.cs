using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DocumentiVisione table.
	/// </summary>
	public partial class DocumentiVisione : EntityTabella<DocumentiVisione, DocumentiVisione_Collection>
	{
		protected override string NomeTabella { get { return "DocumentiVisione"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataAssegnazione { get; set; }
		public DateTime? DataLettura { get; set; }
		public string FlgLetto { get; set; }
		public int? ID { get; set; }
		public int? IdCampo { get; set; }
		public string LoginDestinatario { get; set; }
		public string LoginMittente { get; set; }
		public string Note { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataAssegnazione = "DataAssegnazione";
			public const string DataLettura = "DataLettura";
			public const string FlgLetto = "FlgLetto";
			public const string ID = "ID";
			public const string IdCampo = "IdCampo";
			public const string LoginDestinatario = "LoginDestinatario";
			public const string LoginMittente = "LoginMittente";
			public const string Note = "Note";
		}
	}

	[Serializable]
	public class DocumentiVisione_Collection : EntityTabella_Collection<DocumentiVisione>
	{
	}

	public class DocumentiVisione_Query : EntityTabella_Query<DocumentiVisione, DocumentiVisione_Collection>
	{
	}
}
