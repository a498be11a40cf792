/*
 * Maps the FE_DEC_TipoDocumento table of code and description pairs onto an entity whose table
 * name and single key column, Codice, feed the inherited EntityTabella lookups; the empty
 * collection and query classes only bind the generic base types to this entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Decoding of the invoice document types.
	/// </summary>
	public partial class FE_DEC_TipoDocumento : EntityTabella<FE_DEC_TipoDocumento, FE_DEC_TipoDocumento_Collection>
	{
		protected override string NomeTabella { get { return "FE_DEC_TipoDocumento"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public string Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}

		/// <summary>
		/// Looks one row up by its Codice through the inherited GetByChiavi.
		/// </summary>
		public static FE_DEC_TipoDocumento GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}
	}

	[Serializable]
	public class FE_DEC_TipoDocumento_Collection : EntityTabella_Collection<FE_DEC_TipoDocumento>
	{
	}

	public class FE_DEC_TipoDocumento_Query : EntityTabella_Query<FE_DEC_TipoDocumento, FE_DEC_TipoDocumento_Collection>
	{
	}
}
