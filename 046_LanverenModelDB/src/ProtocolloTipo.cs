/*
 * Maps the ProtocolloTipo table, a list of codes with descriptions, onto the generic EntityTabella
 * base. The base gets the table name and key from the overrides, and GetByPk reads one row by its
 * code.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A protocol type.
	/// </summary>
	public partial class ProtocolloTipo : EntityTabella<ProtocolloTipo, ProtocolloTipo_Collection>
	{
		protected override string NomeTabella { get { return "ProtocolloTipo"; } }
		/// <summary>
		/// The Tipo code is the whole key, so GetByPk("X") reads the row whose Tipo is X.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Tipo" }; } }

		public string Tipo { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Tipo = "Tipo";
			public const string Descrizione = "Descrizione";
		}

		public static ProtocolloTipo GetByPk(object par_Tipo)
		{
			return GetByChiavi(par_Tipo);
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
