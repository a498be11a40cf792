/*
 * Maps ConnessioniAttive, where each row records one form of one module opened by a program
 * instance, identified by Windows user, machine, process id, UID and form name, so module seats
 * can be counted. The helpers insert no rows themselves. They check whether a row exists, list and
 * delete rows by process or session, and count the other sessions holding a module. The seat count
 * reads the same rows the deletes remove, so a row not yet deleted still takes a seat.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A module in use by one program instance (seat count of the purchased modules).
	/// </summary>
	public partial class ConnessioniAttive : EntityTabella<ConnessioniAttive, ConnessioniAttive_Collection>
	{
		protected override string NomeTabella { get { return "ConnessioniAttive"; } }
		/// <summary>
		/// All six identity columns form the key, so the same form of a module can appear twice
		/// only under a different PID or UID.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "UtenteWindows", "NomeMacchina", "NomeModulo", "PID", "UID", "NomeForm" }; } }

		public string UtenteWindows { get; set; }
		public string NomeMacchina { get; set; }
		public string NomeModulo { get; set; }
		public int? PID { get; set; }
		public int? UID { get; set; }
		public string NomeForm { get; set; }
		public DateTime? DataOraInizio { get; set; }
		public string Login { get; set; }

		public struct Columns
		{
			public const string UtenteWindows = "UtenteWindows";
			public const string NomeMacchina = "NomeMacchina";
			public const string NomeModulo = "NomeModulo";
			public const string PID = "PID";
			public const string UID = "UID";
			public const string NomeForm = "NomeForm";
			public const string DataOraInizio = "DataOraInizio";
			public const string Login = "Login";
		}

		public static ConnessioniAttive GetByPk(object par_UtenteWindows, object par_NomeMacchina, object par_NomeModulo, object par_PID, object par_UID, object par_NomeForm)
		{
			return GetByChiavi(par_UtenteWindows, par_NomeMacchina, par_NomeModulo, par_PID, par_UID, par_NomeForm);
		}

		public static List<ConnessioniAttive> GetBySerialization(SqlCommand cmd)
		{
			// Runs the given command and reads its rows as entities through the inherited
			// GetByDataReader.
			return GetByDataReader(cmd);
		}

		public static void DeleteConnessioneStoredProcedure(string nomeMacchina, int pid)
		{
			// Removes every row of that process on that machine, whatever the user, module or
			// form.
			Esegui("DELETE ConnessioniAttive WHERE NomeMacchina = @NomeMacchina AND PID = @PID", "@NomeMacchina", nomeMacchina, "@PID", pid);
		}

		public static void DeleteConnessioneUtente(string osUser, string nomeMacchina, string nomeForm, int pid, int uid)
		{
			// Matches every key column except NomeModulo, so it removes that form's rows for all
			// modules of the session.
			Esegui("DELETE ConnessioniAttive WHERE UtenteWindows = @Utente AND NomeMacchina = @NomeMacchina AND NomeForm = @NomeForm AND PID = @PID AND UID = @UID",
				"@Utente", osUser, "@NomeMacchina", nomeMacchina, "@NomeForm", nomeForm, "@PID", pid, "@UID", uid);
		}

		public static List<int> ListPidAttivi(string osUser, string nomeMacchina)
		{
			List<int> res = new List<int>();
			// DISTINCT gives each process id once, however many module and form rows it has.
			foreach (DataRow r in Leggi("SELECT DISTINCT PID FROM ConnessioniAttive WHERE UtenteWindows = @Utente AND NomeMacchina = @NomeMacchina", "@Utente", osUser, "@NomeMacchina", nomeMacchina).Rows)
				res.Add(System.Convert.ToInt32(r["PID"]));
			return res;
		}

		public static void EliminaPidAttivi(string osUser, string nomeMacchina, int pid)
		{
			// Like the machine-and-PID delete, but limited to one Windows user.
			Esegui("DELETE ConnessioniAttive WHERE UtenteWindows = @Utente AND NomeMacchina = @NomeMacchina AND PID = @PID", "@Utente", osUser, "@NomeMacchina", nomeMacchina, "@PID", pid);
		}

		public static bool IsModuloPresente(string osUser, string nomeMacchina, string nomeModulo, string nomeForm, int pid, int uid)
		{
			// All six key columns are matched, so the count is 0 or 1.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM ConnessioniAttive WHERE UtenteWindows = @Utente AND NomeMacchina = @NomeMacchina AND NomeModulo = @NomeModulo AND NomeForm = @NomeForm AND PID = @PID AND UID = @UID",
				"@Utente", osUser, "@NomeMacchina", nomeMacchina, "@NomeModulo", nomeModulo, "@NomeForm", nomeForm, "@PID", pid, "@UID", uid)) > 0;
		}

		/// <summary>Seats of the module taken by other sessions (another user, machine or session).</summary>
		public static int GetNumModuliUtilizzati(string nomeModulo, string utenteWindow, string nomeMacchina, int uid)
		{
			// Counts the distinct (user, machine, UID) sessions holding the module, leaving out
			// the caller's own. For example, rows (A,M1,1), (A,M1,1) for another form and
			// (B,M2,5), asked by A on M1 with UID 1, give 1.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM (SELECT DISTINCT UtenteWindows, NomeMacchina, UID FROM ConnessioniAttive WHERE NomeModulo = @NomeModulo AND NOT (UtenteWindows = @Utente AND NomeMacchina = @NomeMacchina AND UID = @UID)) s",
				"@NomeModulo", nomeModulo, "@Utente", utenteWindow, "@NomeMacchina", nomeMacchina, "@UID", uid));
		}
	}

	[Serializable]
	public class ConnessioniAttive_Collection : EntityTabella_Collection<ConnessioniAttive>
	{
	}

	public class ConnessioniAttive_Query : EntityTabella_Query<ConnessioniAttive, ConnessioniAttive_Collection>
	{
	}
}
