/*
 * Maps BUS_Utenti, which pairs a UtenteBed value with a UtenteBusiness value, to an entity keyed
 * on UtenteBed, with lookups from either side.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_Utenti table.
	/// </summary>
	public partial class BUS_Utenti : EntityTabella<BUS_Utenti, BUS_Utenti_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Utenti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "UtenteBed" }; } }

		public string UtenteBed { get; set; }
		public string UtenteBusiness { get; set; }

		public struct Columns
		{
			public const string UtenteBed = "UtenteBed";
			public const string UtenteBusiness = "UtenteBusiness";
		}

		public static BUS_Utenti GetByPk(object par_UtenteBed)
		{
			return GetByChiavi(par_UtenteBed);
		}

		public static BUS_Utenti GetByUtenteBed(object par_UtenteBed)
		{
			// Filters on the same key as GetByPk, but through Seleziona and Primo; being the key,
			// at most one row can match.
			return Primo(Seleziona("UtenteBed = @UtenteBed", "@UtenteBed", par_UtenteBed));
		}

		public static BUS_Utenti GetByUtenteGestionale(object par_UtenteBusiness)
		{
			// UtenteBusiness is not the key, so several rows can hold the same value. With no
			// ORDER BY, which of them Primo receives first is up to the server.
			return Primo(Seleziona("UtenteBusiness = @UtenteBusiness", "@UtenteBusiness", par_UtenteBusiness));
		}
	}

	[Serializable]
	public class BUS_Utenti_Collection : EntityTabella_Collection<BUS_Utenti>
	{
	}

	public class BUS_Utenti_Query : EntityTabella_Query<BUS_Utenti, BUS_Utenti_Collection>
	{
	}
}
