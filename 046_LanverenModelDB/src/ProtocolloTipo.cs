using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the ProtocolloTipo table.
	/// </summary>
	public partial class ProtocolloTipo : EntityTabella<ProtocolloTipo, ProtocolloTipo_Collection>
	{
		protected override string NomeTabella { get { return "ProtocolloTipo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Descrizione { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string Descrizione = "Descrizione";
			public const string Tipo = "Tipo";
		}
	}

	[Serializable]
	public class ProtocolloTipo_Collection : EntityTabella_Collection<ProtocolloTipo>
	{
	}

	public class ProtocolloTipo_Query : EntityTabella_Query<ProtocolloTipo, ProtocolloTipo_Collection>
	{
	}
}
