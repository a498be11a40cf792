/*
 * Maps FE_Provider rows, keyed by the integer Codice, onto an entity with a description, a classe
 * string and three service flags holding 'S' when on. The static finders filter on those flags or
 * on Descrizione through the inherited Seleziona and Primo.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A service provider for sending, receiving or signing invoices.
	/// </summary>
	public partial class FE_Provider : EntityTabella<FE_Provider, FE_Provider_Collection>
	{
		protected override string NomeTabella { get { return "FE_Provider"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public int? Codice { get; set; }
		public string Descrizione { get; set; }
		public string classe { get; set; }
		public string flServizioFirma { get; set; }
		public string flServizioInvio { get; set; }
		public string flServizioRicezione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string classe = "classe";
			public const string flServizioFirma = "flServizioFirma";
			public const string flServizioInvio = "flServizioInvio";
			public const string flServizioRicezione = "flServizioRicezione";
		}

		public static FE_Provider GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		public static FE_Provider_Collection GetAllCollection(bool bInvio, bool bRicezione)
		{
			// "1 = 1" lets each optional condition start with AND: bInvio true and bRicezione
			// false give "1 = 1 AND flServizioInvio = 'S' ORDER BY Descrizione", and both false
			// return every provider. Only the exact value 'S' counts as enabled.
			return Seleziona("1 = 1" + (bInvio ? " AND flServizioInvio = 'S'" : "") + (bRicezione ? " AND flServizioRicezione = 'S'" : "") + " ORDER BY Descrizione");
		}

		public static FE_Provider GetByDescrizione(object par_Descrizione)
		{
			// Descrizione is not a key, so with duplicates only the first match from Primo is
			// returned.
			return Primo(Seleziona("Descrizione = @Descrizione", "@Descrizione", par_Descrizione));
		}
	}

	[Serializable]
	public class FE_Provider_Collection : EntityTabella_Collection<FE_Provider>
	{
	}

	public class FE_Provider_Query : EntityTabella_Query<FE_Provider, FE_Provider_Collection>
	{
	}
}
