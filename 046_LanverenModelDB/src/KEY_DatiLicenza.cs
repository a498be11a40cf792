/*
 * Maps KEY_DatiLicenza, keyed by Id, with the client and reseller data, the expiry, the program
 * version and two codes. It offers only the key lookup.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// The stored licence data (read by the licence check; nothing here writes one).
	/// </summary>
	public partial class KEY_DatiLicenza : EntityTabella<KEY_DatiLicenza, KEY_DatiLicenza_Collection>
	{
		protected override string NomeTabella { get { return "KEY_DatiLicenza"; } }
		/// <summary>
		/// A single key column, so GetByPk passes one argument to GetByChiavi.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }

		public int? Id { get; set; }
		public string Codice { get; set; }
		public string CodiceControllo { get; set; }
		public string ComuneCliente { get; set; }
		public string ComuneRivenditore { get; set; }
		/// <summary>
		/// Held as text, not as a date, so any comparison or parsing is up to the reader of the
		/// value.
		/// </summary>
		public string DataScadenza { get; set; }
		public string PartIvaCliente { get; set; }
		public string PartIvaRivenditore { get; set; }
		public string ProvCliente { get; set; }
		public string ProvRivenditore { get; set; }
		public string RagSocCliente { get; set; }
		public string RagSocRivenditore { get; set; }
		public string VersioneProgramma { get; set; }

		public struct Columns
		{
			public const string Id = "Id";
			public const string Codice = "Codice";
			public const string CodiceControllo = "CodiceControllo";
			public const string ComuneCliente = "ComuneCliente";
			public const string ComuneRivenditore = "ComuneRivenditore";
			public const string DataScadenza = "DataScadenza";
			public const string PartIvaCliente = "PartIvaCliente";
			public const string PartIvaRivenditore = "PartIvaRivenditore";
			public const string ProvCliente = "ProvCliente";
			public const string ProvRivenditore = "ProvRivenditore";
			public const string RagSocCliente = "RagSocCliente";
			public const string RagSocRivenditore = "RagSocRivenditore";
			public const string VersioneProgramma = "VersioneProgramma";
		}

		public static KEY_DatiLicenza GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}
	}

	[Serializable]
	public class KEY_DatiLicenza_Collection : EntityTabella_Collection<KEY_DatiLicenza>
	{
	}

	public class KEY_DatiLicenza_Query : EntityTabella_Query<KEY_DatiLicenza, KEY_DatiLicenza_Collection>
	{
	}
}
