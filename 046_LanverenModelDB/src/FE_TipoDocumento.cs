using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_TipoDocumento table.
	/// </summary>
	public partial class FE_TipoDocumento : EntityTabella<FE_TipoDocumento, FE_TipoDocumento_Collection>
	{
		protected override string NomeTabella { get { return "FE_TipoDocumento"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string CodFE { get; set; }
		public int? CodiceCategoria { get; set; }
		public int? NumCampoDocCliente { get; set; }
		public int? NumCampoDocClienteRagioneSociale { get; set; }
		public int? NumCampoDocData { get; set; }
		public int? NumCampoDocNum { get; set; }
		public int? NumCampoDocSerie { get; set; }
		public int? NumCampoDocTipo { get; set; }
		public string Serie { get; set; }
		public string idCartellaDocEasy { get; set; }
		public int? idTipoDocumento { get; set; }

		public struct Columns
		{
			public const string CodFE = "CodFE";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string NumCampoDocCliente = "NumCampoDocCliente";
			public const string NumCampoDocClienteRagioneSociale = "NumCampoDocClienteRagioneSociale";
			public const string NumCampoDocData = "NumCampoDocData";
			public const string NumCampoDocNum = "NumCampoDocNum";
			public const string NumCampoDocSerie = "NumCampoDocSerie";
			public const string NumCampoDocTipo = "NumCampoDocTipo";
			public const string Serie = "Serie";
			public const string idCartellaDocEasy = "idCartellaDocEasy";
			public const string idTipoDocumento = "idTipoDocumento";
		}
	}

	[Serializable]
	public class FE_TipoDocumento_Collection : EntityTabella_Collection<FE_TipoDocumento>
	{
	}

	public class FE_TipoDocumento_Query : EntityTabella_Query<FE_TipoDocumento, FE_TipoDocumento_Collection>
	{
	}
}
