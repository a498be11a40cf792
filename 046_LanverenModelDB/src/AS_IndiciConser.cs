using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_IndiciConser table.
	/// </summary>
	public partial class AS_IndiciConser : EntityTabella<AS_IndiciConser, AS_IndiciConser_Collection>
	{
		protected override string NomeTabella { get { return "AS_IndiciConser"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodiceDitta { get; set; }
		public int? CodiceLotto { get; set; }
		public int? CodiceTipoDocumento { get; set; }
		public DateTime? DataNotifica { get; set; }
		public int? Id { get; set; }
		public int? IdCampo { get; set; }
		public int? IdCategoria { get; set; }
		public int? Id_Notifica { get; set; }
		public string Id_PadreNotifica { get; set; }
		public string MessageId { get; set; }
		public string NomeFile { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string CodiceDitta = "CodiceDitta";
			public const string CodiceLotto = "CodiceLotto";
			public const string CodiceTipoDocumento = "CodiceTipoDocumento";
			public const string DataNotifica = "DataNotifica";
			public const string Id = "Id";
			public const string IdCampo = "IdCampo";
			public const string IdCategoria = "IdCategoria";
			public const string Id_Notifica = "Id_Notifica";
			public const string Id_PadreNotifica = "Id_PadreNotifica";
			public const string MessageId = "MessageId";
			public const string NomeFile = "NomeFile";
			public const string Tipo = "Tipo";
		}
	}

	[Serializable]
	public class AS_IndiciConser_Collection : EntityTabella_Collection<AS_IndiciConser>
	{
	}

	public class AS_IndiciConser_Query : EntityTabella_Query<AS_IndiciConser, AS_IndiciConser_Collection>
	{
	}
}
