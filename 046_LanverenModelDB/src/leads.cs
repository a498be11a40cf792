/*
 * Entity for leads, keyed per company and lead code. Its queries find leads from e-mail addresses,
 * from customer/supplier accounts, or from the accounts used in a journal entry. Each query goes
 * through LeggiBus against the database named by idDb. Results come back as DataTables or code
 * lists, or, for the account lookup, as a flag plus a ref value.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Leads of the business database.
	/// </summary>
	public partial class leads : EntityTabella<leads, leads_Collection>
	{
		protected override string NomeTabella { get { return "leads"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codditt", "le_codlead" }; } }

		public string codditt { get; set; }
		public int? le_codlead { get; set; }
		public int? le_coddest { get; set; }
		public int? le_conto { get; set; }
		public string le_descr1 { get; set; }
		public string le_email { get; set; }
		public string le_pariva { get; set; }

		public struct Columns
		{
			public const string codditt = "codditt";
			public const string le_codlead = "le_codlead";
			public const string le_coddest = "le_coddest";
			public const string le_conto = "le_conto";
			public const string le_descr1 = "le_descr1";
			public const string le_email = "le_email";
			public const string le_pariva = "le_pariva";
		}

		public static leads GetByPk(object par_codditt, object par_le_codlead)
		{
			return GetByChiavi(par_codditt, par_le_codlead);
		}

		/// <summary>Codes of the leads with one of the e-mail addresses.</summary>
		public static List<string> GetLeadsByIndirizzoEmail(List<string> lstEmail, string idDb)
		{
			List<string> res = new List<string>();
			// A null list is treated as empty, and the result is then an empty list. One query
			// runs per address.
			foreach (string mail in lstEmail ?? new List<string>())
				foreach (DataRow r in LeggiBus(idDb, "SELECT le_codlead FROM leads WHERE le_email = @Email", "@Email", mail).Rows)
					if (!res.Contains(System.Convert.ToString(r[0]))) res.Add(System.Convert.ToString(r[0]));
			return res;
		}

		public static DataTable GetLeadsFromClieForn(object codditt, int le_conto, int le_coddest, string idDb)
		{
			// ISNULL maps a missing destination to 0. Passing le_coddest 0 therefore finds the
			// account's leads with no destination as well as any stored with destination 0.
			return LeggiBus(idDb, "SELECT le_codlead FROM leads WHERE codditt = @codditt AND le_conto = @conto AND ISNULL(le_coddest, 0) = @dest", "@codditt", codditt, "@conto", le_conto, "@dest", le_coddest);
		}

		public static bool GetClienteAssociatoALead(object codditt, int codLead, string idDb, ref int codCliForn)
		{
			DataTable dt = LeggiBus(idDb, "SELECT le_conto FROM leads WHERE codditt = @codditt AND le_codlead = @lead", "@codditt", codditt, "@lead", codLead);
			// No row, or a null le_conto, returns false and leaves codCliForn as the caller set
			// it.
			if (dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value)
				return false;
			codCliForn = System.Convert.ToInt32(dt.Rows[0][0]);
			return true;
		}

		/// <summary>Leads of the customers/suppliers of a journal entry.</summary>
		public static DataTable GetLeadsFromPriNot(object codditt, DateTime pn_datreg, int pn_numreg, string idDb)
		{
			// Journal rows are joined to leads on company and pn_conto = le_conto. DISTINCT keeps
			// a lead once even when several rows of the entry use its account.
			return LeggiBus(idDb, "SELECT DISTINCT l.* FROM leads l INNER JOIN prinot p ON p.codditt = l.codditt AND p.pn_conto = l.le_conto WHERE p.codditt = @codditt AND p.pn_datreg = @datreg AND p.pn_numreg = @numreg",
				"@codditt", codditt, "@datreg", pn_datreg, "@numreg", pn_numreg);
		}
	}

	[Serializable]
	public class leads_Collection : EntityTabella_Collection<leads>
	{
	}

	public class leads_Query : EntityTabella_Query<leads, leads_Collection>
	{
	}
}
