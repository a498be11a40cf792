/*
 * Writes and reads rows of LOG_ATTIVITA_BUSINESSFILE through the generic EntityTabella base, which
 * gets the table name, key and identity column from the three overrides. Callers log through
 * LogAttivita, which builds one row stamped with the local time and inserts it. A failure comes
 * back as text in a ref string, not as an exception. The rows of a run can later be read back by
 * the first and last ids it logged.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Log of the program's operations (protocol changes, integration updates...).
	/// </summary>
	public partial class LOG_ATTIVITA_BUSINESSFILE : EntityTabella<LOG_ATTIVITA_BUSINESSFILE, LOG_ATTIVITA_BUSINESSFILE_Collection>
	{
		protected override string NomeTabella { get { return "LOG_ATTIVITA_BUSINESSFILE"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }
		/// <summary>
		/// Id is the identity column; LogAttivita takes the new row's number from what Insert
		/// returns.
		/// </summary>
		protected override string ColonnaIdentity { get { return "Id"; } }

		public int? Id { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataOra { get; set; }
		public string Login { get; set; }
		public string Messaggio { get; set; }
		public string Origine { get; set; }
		public string Query { get; set; }
		public int? TipoOperazione { get; set; }

		public struct Columns
		{
			public const string Id = "Id";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataOra = "DataOra";
			public const string Login = "Login";
			public const string Messaggio = "Messaggio";
			public const string Origine = "Origine";
			public const string Query = "Query";
			public const string TipoOperazione = "TipoOperazione";
		}

		public static LOG_ATTIVITA_BUSINESSFILE GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}

		/// <summary>
		/// Same as the overload below, for callers that don't need the new row's id; the local id
		/// is thrown away.
		/// </summary>
		public static void LogAttivita(string codDitta, string login, LOG_TIPO_OPERAZIONE tipo, string messaggio, string query, string origine, ref string errore)
		{
			int id = 0;
			LogAttivita(codDitta, login, tipo, messaggio, query, origine, ref id, ref errore);
		}

		/// <summary>Writes a log row; id gets its number, errore the text of a failure.</summary>
		public static void LogAttivita(string codDitta, string login, LOG_TIPO_OPERAZIONE tipo, string messaggio, string query, string origine, ref int id, ref string errore)
		{
			try
			{
				// TipoOperazione stores the enum's numeric value. DataOra is this machine's local
				// clock at the call, not a database time.
				LOG_ATTIVITA_BUSINESSFILE l = new LOG_ATTIVITA_BUSINESSFILE { CodiceDitta = codDitta, Login = login, TipoOperazione = (int)tipo, Messaggio = messaggio, Query = query, Origine = origine, DataOra = DateTime.Now };
				id = l.Insert();
			}
			catch (Exception ex)
			{
				// Every failure of building or inserting the row ends here. errore gets the
				// message, id keeps the value it came in with, and nothing is thrown. On success
				// errore is left as it was, so a reused variable keeps any older message.
				errore = ex.Message;
			}
		}

		/// <summary>Rows logged between two log ids (an integration update run).</summary>
		public static DataTable GetLogAggiornamentoIntegrazioneBus(int id_Inizio, int id_Fine)
		{
			// BETWEEN includes both ends, so ids 10 and 12 give rows 10, 11 and 12. If id_Inizio
			// is greater than id_Fine, no row comes back.
			return Leggi("SELECT * FROM LOG_ATTIVITA_BUSINESSFILE WHERE Id BETWEEN @Da AND @A ORDER BY Id", "@Da", id_Inizio, "@A", id_Fine);
		}
	}

	[Serializable]
	public class LOG_ATTIVITA_BUSINESSFILE_Collection : EntityTabella_Collection<LOG_ATTIVITA_BUSINESSFILE>
	{
	}

	public class LOG_ATTIVITA_BUSINESSFILE_Query : EntityTabella_Query<LOG_ATTIVITA_BUSINESSFILE, LOG_ATTIVITA_BUSINESSFILE_Collection>
	{
	}
}
