using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_CheckScadenzaCertificato table.
	/// </summary>
	public partial class AS_CheckScadenzaCertificato : EntityTabella<AS_CheckScadenzaCertificato, AS_CheckScadenzaCertificato_Collection>
	{
		protected override string NomeTabella { get { return "AS_CheckScadenzaCertificato"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataMinimaScadenzaCertificato { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataMinimaScadenzaCertificato = "DataMinimaScadenzaCertificato";
		}
	}

	[Serializable]
	public class AS_CheckScadenzaCertificato_Collection : EntityTabella_Collection<AS_CheckScadenzaCertificato>
	{
	}

	public class AS_CheckScadenzaCertificato_Query : EntityTabella_Query<AS_CheckScadenzaCertificato, AS_CheckScadenzaCertificato_Collection>
	{
	}
}
