/*
 * Stores and reads workflow tasks in WF_Attivita. Each task is keyed by IdAttivitaWorkFlow and
 * linked to a company, a dossier code, a model (wmt_Codice) and a model step (wmc_codice). The
 * static methods select tasks by company, dossier, model or step, and several of them keep only
 * open tasks with Stato 'A'. GetAllCollection_Ord can also limit the result to the user's own
 * tasks. The collection writes many tasks at once: each task's insert or update command goes into
 * one TnetSqlCommandCollection, which TnetSql.ExecuteTransaction runs.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A task of a running workflow (Stato A open, C closed, R rejected).
	/// </summary>
	public partial class WF_Attivita : EntityTabella<WF_Attivita, WF_Attivita_Collection>
	{
		protected override string NomeTabella { get { return "WF_Attivita"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "IdAttivitaWorkFlow" }; } }

		public int? IdAttivitaWorkFlow { get; set; }
		public string CodGruppoInCarico { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataUtente1 { get; set; }
		public DateTime? DataUtente2 { get; set; }
		public string DescrizioneFascicolo { get; set; }
		public int? IdAttivitaWorkFlowPadre { get; set; }
		public string NotePerRespinta { get; set; }
		public string NoteUtente { get; set; }
		public string NoteUtente2 { get; set; }
		public string Stato { get; set; }
		public string UtenteApertura { get; set; }
		public string UtenteChiusura { get; set; }
		public int? codiceFascicolo { get; set; }
		public DateTime? dataChiusura { get; set; }
		public DateTime? dataCreazione { get; set; }
		public DateTime? dataPrevistaChiusura { get; set; }
		public int? wmc_CodicePadre { get; set; }
		public int? wmc_codice { get; set; }
		public int? wmt_Codice { get; set; }
		/// <summary>
		/// A missing step or model code reads as 0 through these two properties, for callers that
		/// need a plain int.
		/// </summary>
		public int NN_wmc_codice { get { return wmc_codice ?? default(int); } }
		public int NN_wmt_Codice { get { return wmt_Codice ?? default(int); } }

		public struct Columns
		{
			public const string IdAttivitaWorkFlow = "IdAttivitaWorkFlow";
			public const string CodGruppoInCarico = "CodGruppoInCarico";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataUtente1 = "DataUtente1";
			public const string DataUtente2 = "DataUtente2";
			public const string DescrizioneFascicolo = "DescrizioneFascicolo";
			public const string IdAttivitaWorkFlowPadre = "IdAttivitaWorkFlowPadre";
			public const string NotePerRespinta = "NotePerRespinta";
			public const string NoteUtente = "NoteUtente";
			public const string NoteUtente2 = "NoteUtente2";
			public const string Stato = "Stato";
			public const string UtenteApertura = "UtenteApertura";
			public const string UtenteChiusura = "UtenteChiusura";
			public const string codiceFascicolo = "codiceFascicolo";
			public const string dataChiusura = "dataChiusura";
			public const string dataCreazione = "dataCreazione";
			public const string dataPrevistaChiusura = "dataPrevistaChiusura";
			public const string wmc_CodicePadre = "wmc_CodicePadre";
			public const string wmc_codice = "wmc_codice";
			public const string wmt_Codice = "wmt_Codice";
		}

		public static WF_Attivita GetByPk(object par_IdAttivitaWorkFlow)
		{
			return GetByChiavi(par_IdAttivitaWorkFlow);
		}

		public static int GetMax()
		{
			return Massimo("IdAttivitaWorkFlow");
		}

		/// <summary>Tasks of the company, newest (or oldest) first: open ones only when bSoloAperte, and
		/// unless bAllUtenti or a workflow superuser, those of the user's groups or opened by the user.</summary>
		public static WF_Attivita_Collection GetAllCollection_Ord(object par_CodiceDitta, bool bOrderDesc, int top, bool isSuperUtente, object par_Login, bool bSoloAperte, bool bAllUtenti)
		{
			// The company test is always present; bSoloAperte adds the open-state test.
			string where = "CodiceDitta = @Ditta" + (bSoloAperte ? " AND Stato = 'A'" : "");
			// Either flag lifts the user limit. Otherwise a task is kept when the user opened it
			// or when it is in charge of a group the user belongs to.
			if (!bAllUtenti && !isSuperUtente)
				where += " AND (UtenteApertura = @Login OR CodGruppoInCarico IN (SELECT CodGruppo FROM Gruppi_AssociazioneUtenti WHERE Utente = @Login))";
			// The TOP clause is added only when top is above 0, so top 0 or below means no limit.
			// Example: top 10 with bOrderDesc, bSoloAperte and the user limit gives SELECT TOP 10
			// * ... WHERE CodiceDitta = @Ditta AND Stato = 'A' AND (UtenteApertura = @Login OR
			// ...) ORDER BY IdAttivitaWorkFlow DESC. @Login is passed even when the user clause is
			// left out.
			return GetByDataReader(Comando("SELECT " + (top > 0 ? "TOP " + top + " " : "") + "* FROM WF_Attivita WHERE " + where + " ORDER BY IdAttivitaWorkFlow" + (bOrderDesc ? " DESC" : ""),
				"@Ditta", par_CodiceDitta, "@Login", par_Login));
		}

		public static WF_Attivita_Collection GetAperteByCodFascicoloCodFlussoCodAttivita(object par_CodiceDitta, object par_CodFascicolo, object par_CodFlusso, object par_CodAttivita)
		{
			return Seleziona("CodiceDitta = @Ditta AND codiceFascicolo = @Fasc AND wmt_Codice = @Flusso AND wmc_codice = @Att AND Stato = 'A'", "@Ditta", par_CodiceDitta, "@Fasc", par_CodFascicolo, "@Flusso", par_CodFlusso, "@Att", par_CodAttivita);
		}

		/// <summary>
		/// The argument order here is company, model, dossier, unlike the method above, which takes
		/// company, dossier, model, step. Swapped arguments query the wrong values without any
		/// error.
		/// </summary>
		public static WF_Attivita_Collection GetAperteByCodFascicoloCodFlusso(object par_CodiceDitta, object par_CodFlusso, object par_CodFascicolo)
		{
			return Seleziona("CodiceDitta = @Ditta AND codiceFascicolo = @Fasc AND wmt_Codice = @Flusso AND Stato = 'A'", "@Ditta", par_CodiceDitta, "@Fasc", par_CodFascicolo, "@Flusso", par_CodFlusso);
		}

		public static WF_Attivita_Collection GetBywmc_codice(object par_wmc_codice)
		{
			// Matches on the step code alone, across all companies and states.
			return Seleziona("wmc_codice = @Cod", "@Cod", par_wmc_codice);
		}

		public static WF_Attivita_Collection GetByCodFascicolo(object par_CodiceDitta, object par_CodFascicolo)
		{
			// Ordered by IdAttivitaWorkFlow, so the dossier's tasks come back in id order.
			return Seleziona("CodiceDitta = @Ditta AND codiceFascicolo = @Fasc ORDER BY IdAttivitaWorkFlow", "@Ditta", par_CodiceDitta, "@Fasc", par_CodFascicolo);
		}
	}

	[Serializable]
	public class WF_Attivita_Collection : EntityTabella_Collection<WF_Attivita>
	{
		/// <summary>Inserts all the tasks in one transaction.</summary>
		public void InserAll()
		{
			// One insert per task. ExecuteTransaction runs them together, so the batch is written
			// as a unit.
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			foreach (WF_Attivita a in this)
				coll.AddCommand(a.GetInsertCommand());
			TnetSql.ExecuteTransaction(coll);
		}

		/// <summary>Inserts the new tasks and updates the others, in one transaction.</summary>
		public void InsertUpdateAll()
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			foreach (WF_Attivita a in this)
				coll.AddCommand(WF_Attivita.GetByPk(a.IdAttivitaWorkFlow) == null ? a.GetInsertCommand() : a.GetUpdateCommand());
			TnetSql.ExecuteTransaction(coll);
		}
	}

	public class WF_Attivita_Query : EntityTabella_Query<WF_Attivita, WF_Attivita_Collection>
	{
	}
}
