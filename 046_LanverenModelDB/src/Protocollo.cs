using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Protocollo table.
	/// </summary>
	public partial class Protocollo : EntityTabella<Protocollo, Protocollo_Collection>
	{
		protected override string NomeTabella { get { return "Protocollo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? Anno { get; set; }
		public string CodiceDitta { get; set; }
		public string DisabilitaUnivocitaInsert { get; set; }
		public string DisbilitaUnivocitaUpdate { get; set; }
		public long? NumeroProtocollo { get; set; }
		public int? ProtocoloID { get; set; }
		public string Serie { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string Anno = "Anno";
			public const string CodiceDitta = "CodiceDitta";
			public const string DisabilitaUnivocitaInsert = "DisabilitaUnivocitaInsert";
			public const string DisbilitaUnivocitaUpdate = "DisbilitaUnivocitaUpdate";
			public const string NumeroProtocollo = "NumeroProtocollo";
			public const string ProtocoloID = "ProtocoloID";
			public const string Serie = "Serie";
			public const string Tipo = "Tipo";
		}
	}

	[Serializable]
	public class Protocollo_Collection : EntityTabella_Collection<Protocollo>
	{
	}

	public class Protocollo_Query : EntityTabella_Query<Protocollo, Protocollo_Collection>
	{
	}
}
