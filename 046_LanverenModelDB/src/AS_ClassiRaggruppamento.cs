/*
 * Maps the grouping-class table, keyed by Codice, with lookups by key and by description.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_ClassiRaggruppamento table.
	/// </summary>
	public partial class AS_ClassiRaggruppamento : EntityTabella<AS_ClassiRaggruppamento, AS_ClassiRaggruppamento_Collection>
	{
		protected override string NomeTabella { get { return "AS_ClassiRaggruppamento"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public string Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}

		public static AS_ClassiRaggruppamento GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		/// <summary>
		/// Descrizione is not part of the key, so the result is a collection that may hold several
		/// classes or none.
		/// </summary>
		public static AS_ClassiRaggruppamento_Collection GetByDescrizione(object par_Descrizione)
		{
			return Seleziona("Descrizione = @Descrizione", "@Descrizione", par_Descrizione);
		}
	}

	[Serializable]
	public class AS_ClassiRaggruppamento_Collection : EntityTabella_Collection<AS_ClassiRaggruppamento>
	{
	}

	public class AS_ClassiRaggruppamento_Query : EntityTabella_Query<AS_ClassiRaggruppamento, AS_ClassiRaggruppamento_Collection>
	{
	}
}
