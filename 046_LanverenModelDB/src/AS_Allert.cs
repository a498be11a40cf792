/*
 * Maps AS_Allert warning rows and adds the checks that decide whether a company has something to
 * warn about. GetByUtenteTipoToDay tells whether a warning of a given type was already recorded
 * for the user today. The two Bchek methods build the warning content: one from the
 * integrity-check dates of signed lots, using the settings in ASFD_Parametri, and the other from
 * the per-company certificate expiries kept in AS_CheckScadenzaCertificato. Both fill a fresh list
 * and return true only when it has entries.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A warning shown to a user once a day (lots or certificates expiring).
	/// </summary>
	public partial class AS_Allert : EntityTabella<AS_Allert, AS_Allert_Collection>
	{
		protected override string NomeTabella { get { return "AS_Allert"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "AS_AllertID" }; } }

		public int? AS_AllertID { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataAllert { get; set; }
		public string Login { get; set; }
		public string Messaggio { get; set; }
		public string TipoAllert { get; set; }

		public struct Columns
		{
			public const string AS_AllertID = "AS_AllertID";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataAllert = "DataAllert";
			public const string Login = "Login";
			public const string Messaggio = "Messaggio";
			public const string TipoAllert = "TipoAllert";
		}

		public static AS_Allert GetByPk(object par_AS_AllertID)
		{
			return GetByChiavi(par_AS_AllertID);
		}

		public static int GetMaxCodice()
		{
			return Massimo("AS_AllertID");
		}

		/// <summary>The warning of the type already given to the user today, or null.</summary>
		public static AS_Allert GetByUtenteTipoToDay(object par_Login, object par_CodiceDitta, object par_TipoAllert)
		{
			// The half-open range [today, tomorrow) matches any time of day: a warning stored at
			// 23:59 today counts, and one at midnight tomorrow does not.
			return Primo(Seleziona("Login = @Login AND CodiceDitta = @Ditta AND TipoAllert = @Tipo AND DataAllert >= @Oggi AND DataAllert < @Domani",
				"@Login", par_Login, "@Ditta", par_CodiceDitta, "@Tipo", par_TipoAllert, "@Oggi", DateTime.Today, "@Domani", DateTime.Today.AddDays(1)));
		}

		/// <summary>Signed lots of the company whose last integrity check (or signature) is older than the
		/// check interval of ASFD_Parametri (NumMinAnniVerif years, warned NumGGAvviso days before).</summary>
		public static bool BchekLottiConVerificaIntegritaScaduti(object par_CodiceDitta, ref List<string> listaScaduti)
		{
			// The list is replaced before any check, so the caller gets an empty list even on the
			// early false return.
			listaScaduti = new List<string>();
			ASFD_Parametri_Collection pars = ASFD_Parametri.GetAllCollection_Ord("id");
			ASFD_Parametri par = pars.Count > 0 ? pars[0] : null;
			int anni = par != null && par.NumMinAnniVerif.HasValue ? par.NumMinAnniVerif.Value : 0;
			// A missing settings row, or a null or non-positive NumMinAnniVerif, turns the check
			// off. Past this point par is known to be non-null.
			if (anni <= 0)
				return false;
			// Example: 2 years and 30 days of notice give a limit two years before the day 30 days
			// from now. A lot last verified (or, if never verified, signed) on or before that date
			// is listed, so lots show up 30 days before their check falls due.
			DateTime limite = DateTime.Today.AddDays(par.NumGGAvviso ?? 0).AddYears(-anni);
			foreach (DataRow r in Leggi("SELECT CodDescrittivo FROM AS_Lotti_Testata WHERE CodiceDitta = @Ditta AND DataFirma IS NOT NULL AND ISNULL(DataUltimaVerificaIntegrita, DataFirma) <= @Limite ORDER BY CodDescrittivo",
				"@Ditta", par_CodiceDitta, "@Limite", limite).Rows)
				listaScaduti.Add(System.Convert.ToString(r[0]));
			return listaScaduti.Count > 0;
		}

		/// <summary>Categories of the company whose signing certificate expires within 30 days.</summary>
		public static bool BchekCertificatiScaduti(object par_CodiceDitta, ref List<string> listaScaduti)
		{
			listaScaduti = new List<string>();
			// There is no lower bound, so certificates that have already expired stay in the list
			// along with those due within 30 days. The LEFT JOIN keeps categories without a
			// TestataProspettiva row, and their DBNull description converts to an empty string.
			foreach (DataRow r in Leggi("SELECT t.Descrizione FROM AS_CheckScadenzaCertificato c LEFT OUTER JOIN TestataProspettiva t ON t.Codice = c.CodiceCategoria WHERE c.CodiceDitta = @Ditta AND c.DataMinimaScadenzaCertificato <= @Limite",
				"@Ditta", par_CodiceDitta, "@Limite", DateTime.Today.AddDays(30)).Rows)
				listaScaduti.Add(System.Convert.ToString(r[0]));
			return listaScaduti.Count > 0;
		}
	}

	[Serializable]
	public class AS_Allert_Collection : EntityTabella_Collection<AS_Allert>
	{
	}

	public class AS_Allert_Query : EntityTabella_Query<AS_Allert, AS_Allert_Collection>
	{
	}
}
