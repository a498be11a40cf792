using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DIFF_log table.
	/// </summary>
	public partial class DIFF_log : EntityTabella<DIFF_log, DIFF_log_Collection>
	{
		protected override string NomeTabella { get { return "DIFF_log"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int CodCategoria { get; set; }
		public DateTime DataElab { get; set; }
		public string DittaBusiness { get; set; }
		public string Esito { get; set; }
		public int Id_Elab { get; set; }
		public int NRiga { get; set; }
		public string Note { get; set; }
		public string TipoElab { get; set; }
		public string Utente { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string DataElab = "DataElab";
			public const string DittaBusiness = "DittaBusiness";
			public const string Esito = "Esito";
			public const string Id_Elab = "Id_Elab";
			public const string NRiga = "NRiga";
			public const string Note = "Note";
			public const string TipoElab = "TipoElab";
			public const string Utente = "Utente";
		}
	}

	[Serializable]
	public class DIFF_log_Collection : EntityTabella_Collection<DIFF_log>
	{
	}

	public class DIFF_log_Query : EntityTabella_Query<DIFF_log, DIFF_log_Collection>
	{
	}
}
