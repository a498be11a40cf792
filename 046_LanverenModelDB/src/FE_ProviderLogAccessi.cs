/*
 * Maps FE_ProviderLogAccessi rows onto an entity keyed by CodiceProvider and idLog, holding the
 * LogChiamata and DettaglioLog text with the document number and date, company, user and operation
 * time. GetMax supplies the next idLog for a new row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Log of the calls made to a provider.
	/// </summary>
	public partial class FE_ProviderLogAccessi : EntityTabella<FE_ProviderLogAccessi, FE_ProviderLogAccessi_Collection>
	{
		protected override string NomeTabella { get { return "FE_ProviderLogAccessi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceProvider", "idLog" }; } }

		public int? CodiceProvider { get; set; }
		public long? idLog { get; set; }
		/// <summary>
		/// DataDocumento is text while DataOperazione is DateTime?, so a document date is stored as
		/// whatever string the caller sets.
		/// </summary>
		public string DataDocumento { get; set; }
		public DateTime? DataOperazione { get; set; }
		public string DettaglioLog { get; set; }
		public string LogChiamata { get; set; }
		public string NumeroDocumento { get; set; }
		public string codiceDitta { get; set; }
		/// <summary>
		/// The only property marked [NonColonna]; nothing in this class sets it.
		/// </summary>
		[NonColonna] public string sDataOperazione { get; set; }
		public string utente { get; set; }

		public struct Columns
		{
			public const string CodiceProvider = "CodiceProvider";
			public const string idLog = "idLog";
			public const string DataDocumento = "DataDocumento";
			public const string DataOperazione = "DataOperazione";
			public const string DettaglioLog = "DettaglioLog";
			public const string LogChiamata = "LogChiamata";
			public const string NumeroDocumento = "NumeroDocumento";
			public const string codiceDitta = "codiceDitta";
			public const string sDataOperazione = "sDataOperazione";
			public const string utente = "utente";
		}

		public static FE_ProviderLogAccessi GetByPk(object par_CodiceProvider, object par_idLog)
		{
			return GetByChiavi(par_CodiceProvider, par_idLog);
		}

		/// <summary>Next log id.</summary>
		public static long GetMax()
		{
			// MAX runs over the whole table, not per CodiceProvider, so ids rise across all
			// providers; an empty table gives DBNull, read as 0, so the result is 1, and a highest
			// idLog of 41 returns 42.
			object o = Scalare("SELECT MAX(idLog) FROM FE_ProviderLogAccessi");
			return (o == null || o == DBNull.Value ? 0 : System.Convert.ToInt64(o)) + 1;
		}
	}
}
