/*
 * Lists and fetches a user's scan profiles on top of the EntityTabella base. A profile is
 * identified by the pair of Codice and Utente, so the same code may recur for different users. The
 * lookups filter by user and, optionally, by description.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A user's named scan profile.
	/// </summary>
	public partial class Acquisizione_Profili : EntityTabella<Acquisizione_Profili, Acquisizione_Profili_Collection>
	{
		protected override string NomeTabella { get { return "Acquisizione_Profili"; } }
		/// <summary>
		/// GetByPk passes its two values in this same order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice", "Utente" }; } }

		public int? Codice { get; set; }
		public string Utente { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Utente = "Utente";
			public const string Descrizione = "Descrizione";
		}

		public static Acquisizione_Profili GetByPk(object par_Codice, object par_Utente)
		{
			return GetByChiavi(par_Codice, par_Utente);
		}

		public static Acquisizione_Profili_Collection GetBylogin(object par_Utente)
		{
			return Seleziona("Utente = @Utente ORDER BY Descrizione", "@Utente", par_Utente);
		}

		public static Acquisizione_Profili GetByDescrizioneLogin(object par_Descrizione, object par_Utente)
		{
			// Descrizione is not part of the key, so several rows of one user may match; Primo
			// turns the matches into a single entity.
			return Primo(Seleziona("Descrizione = @Descrizione AND Utente = @Utente", "@Descrizione", par_Descrizione, "@Utente", par_Utente));
		}
	}

	[Serializable]
	public class Acquisizione_Profili_Collection : EntityTabella_Collection<Acquisizione_Profili>
	{
	}

	public class Acquisizione_Profili_Query : EntityTabella_Query<Acquisizione_Profili, Acquisizione_Profili_Collection>
	{
	}
}
