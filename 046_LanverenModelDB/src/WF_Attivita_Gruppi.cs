/*
 * Maps workflow steps to groups and records each group's permission on the step, keyed by step
 * code and group code. GetAllCollection_ByAttivita reads a step's rows together with each group's
 * description. The collection's SaveCollection rewrites a step's whole set of rows in one
 * transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Permission of a group on a workflow step.
	/// </summary>
	public partial class WF_Attivita_Gruppi : EntityTabella<WF_Attivita_Gruppi, WF_Attivita_Gruppi_Collection>
	{
		protected override string NomeTabella { get { return "WF_Attivita_Gruppi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wmc_codice", "CodGruppo" }; } }

		public int? wmc_codice { get; set; }
		public string CodGruppo { get; set; }
		/// <summary>
		/// Filled only by the query below, which aliases Gruppi_Anagrafe.DescrizioneEstesa to this
		/// name.
		/// </summary>
		[NonColonna] public string GruppoDescrizione { get; set; }
		public string Permesso { get; set; }

		public struct Columns
		{
			public const string wmc_codice = "wmc_codice";
			public const string CodGruppo = "CodGruppo";
			public const string GruppoDescrizione = "GruppoDescrizione";
			public const string Permesso = "Permesso";
		}

		public static WF_Attivita_Gruppi GetByPk(object par_wmc_codice, object par_CodGruppo)
		{
			return GetByChiavi(par_wmc_codice, par_CodGruppo);
		}

		public static WF_Attivita_Gruppi_Collection GetAllCollection_ByAttivita(object par_wmc_codice)
		{
			// The LEFT OUTER JOIN keeps permissions whose group has no Gruppi_Anagrafe row; for
			// those the description comes back null.
			return GetByDataReader(Comando("SELECT w.*, g.DescrizioneEstesa AS GruppoDescrizione FROM WF_Attivita_Gruppi w LEFT OUTER JOIN Gruppi_Anagrafe g ON g.CodGruppo = w.CodGruppo WHERE w.wmc_codice = @Cod", "@Cod", par_wmc_codice));
		}
	}

	[Serializable]
	public class WF_Attivita_Gruppi_Collection : EntityTabella_Collection<WF_Attivita_Gruppi>
	{
		/// <summary>Replaces the group permissions of the step with these, in one transaction.</summary>
		public void SaveCollection(int wmc_codice)
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			// The delete goes first in the same transaction, so the inserts below cannot collide
			// on the key with old rows. An empty collection only deletes, leaving the step with no
			// group rows.
			System.Data.SqlClient.SqlCommand del = new System.Data.SqlClient.SqlCommand("DELETE WF_Attivita_Gruppi WHERE wmc_codice = @Cod");
			del.Parameters.AddWithValue("@Cod", wmc_codice);
			coll.AddCommand(del);
			foreach (WF_Attivita_Gruppi g in this)
			{
				// Overwrites each item's step code in place, so every row lands on the given step
				// whatever code the item carried.
				g.wmc_codice = wmc_codice;
				coll.AddCommand(g.GetInsertCommand());
			}
			TnetSql.ExecuteTransaction(coll);
		}
	}

	public class WF_Attivita_Gruppi_Query : EntityTabella_Query<WF_Attivita_Gruppi, WF_Attivita_Gruppi_Collection>
	{
	}
}
