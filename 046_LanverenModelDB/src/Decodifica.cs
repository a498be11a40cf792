/*
 * Maps the Decodifica table, a code with its description, looked up by the single key column
 * Codice through the inherited GetByChiavi. The collection and query classes only close the
 * generic bases over this type.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Decodifica table.
	/// </summary>
	public partial class Decodifica : EntityTabella<Decodifica, Decodifica_Collection>
	{
		protected override string NomeTabella { get { return "Decodifica"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public string Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}

		public static Decodifica GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}
	}

	[Serializable]
	public class Decodifica_Collection : EntityTabella_Collection<Decodifica>
	{
	}

	public class Decodifica_Query : EntityTabella_Query<Decodifica, Decodifica_Collection>
	{
	}
}
