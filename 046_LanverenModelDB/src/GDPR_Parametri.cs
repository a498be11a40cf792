/*
 * Maps the GDPR_Parametri table, keyed by ID, holding the settings on logins, passwords and
 * logging. Besides the key lookup it reads the first row by ID or the highest ID.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the GDPR_Parametri table.
	/// </summary>
	public partial class GDPR_Parametri : EntityTabella<GDPR_Parametri, GDPR_Parametri_Collection>
	{
		protected override string NomeTabella { get { return "GDPR_Parametri"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "ID" }; } }

		public int? ID { get; set; }
		public int? GiorniMaxNoLogin { get; set; }
		public int? GiorniScadenzaPassword { get; set; }
		public int? LunghezzaMinimaPassword { get; set; }
		public string ModuloGDPR { get; set; }
		public int? NumeroPasswordUsate { get; set; }
		public string PasswordStrong { get; set; }
		public string PathCestinoCondiviso { get; set; }
		public string SchedulazioniCriptate { get; set; }
		public int? TipologiaLogAccessi { get; set; }

		public struct Columns
		{
			public const string ID = "ID";
			public const string GiorniMaxNoLogin = "GiorniMaxNoLogin";
			public const string GiorniScadenzaPassword = "GiorniScadenzaPassword";
			public const string LunghezzaMinimaPassword = "LunghezzaMinimaPassword";
			public const string ModuloGDPR = "ModuloGDPR";
			public const string NumeroPasswordUsate = "NumeroPasswordUsate";
			public const string PasswordStrong = "PasswordStrong";
			public const string PathCestinoCondiviso = "PathCestinoCondiviso";
			public const string SchedulazioniCriptate = "SchedulazioniCriptate";
			public const string TipologiaLogAccessi = "TipologiaLogAccessi";
		}

		public static GDPR_Parametri GetByPk(object par_ID)
		{
			return GetByChiavi(par_ID);
		}

		public static GDPR_Parametri GetFirst()
		{
			// "1 = 1" selects every row; sorting by ID makes the first row the one with the lowest
			// ID.
			return Primo(Seleziona("1 = 1 ORDER BY ID"));
		}

		public static int GetMax()
		{
			// Delegates to the base Massimo with the ID column and returns its int result.
			return Massimo("ID");
		}
	}

	[Serializable]
	public class GDPR_Parametri_Collection : EntityTabella_Collection<GDPR_Parametri>
	{
	}

	public class GDPR_Parametri_Query : EntityTabella_Query<GDPR_Parametri, GDPR_Parametri_Collection>
	{
	}
}
