/*
 * Maps Fascicoli_Testa, the folder header keyed by Codice, with numbered generic Alfa, Int, Float
 * and DateTime columns and non-null views of the numeric ones. Static helpers read the highest
 * code, set the Blocco flag, make a description unique and check a user's write right through the
 * DirittiGruppi and Gruppi_AssociazioneUtenti tables. RicercaFiltro builds a parameterised search
 * from filter objects, a code list and the same rights tables. DeleteCascate removes the folder
 * and its dependent rows in one transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A folder of documents.
	/// </summary>
	public partial class Fascicoli_Testa : EntityTabella<Fascicoli_Testa, Fascicoli_Testa_Collection>
	{
		protected override string NomeTabella { get { return "Fascicoli_Testa"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public int? Codice { get; set; }
		public string Alfa1 { get; set; }
		public string Alfa2 { get; set; }
		public string Alfa3 { get; set; }
		public string Alfa4 { get; set; }
		public string Alfa5 { get; set; }
		public string Alfa6 { get; set; }
		public string Alfa7 { get; set; }
		public string Automatico { get; set; }
		public string Blocco { get; set; }
		public string CodiceDitta { get; set; }
		public string Completo { get; set; }
		public DateTime? DataApertura { get; set; }
		public DateTime? DataChiusura { get; set; }
		public DateTime? DateTime1 { get; set; }
		public DateTime? DateTime2 { get; set; }
		public DateTime? DateTime3 { get; set; }
		public DateTime? DateTime4 { get; set; }
		public DateTime? DateTime5 { get; set; }
		public string Descrizione { get; set; }
		public decimal? Float1 { get; set; }
		public decimal? Float2 { get; set; }
		public decimal? Float3 { get; set; }
		public decimal? Float4 { get; set; }
		public decimal? Float5 { get; set; }
		public decimal? Float6 { get; set; }
		public decimal? Float7 { get; set; }
		public int? Int1 { get; set; }
		public int? Int2 { get; set; }
		public int? Int3 { get; set; }
		public int? Int4 { get; set; }
		public int? Int5 { get; set; }
		public int? Int6 { get; set; }
		public int? Int7 { get; set; }
		public string Note { get; set; }
		public string Riferimento1 { get; set; }
		public string Riferimento2 { get; set; }
		public string Riferimento3 { get; set; }
		public string Temporaneo { get; set; }
		public string UtenteCreatore { get; set; }
		public int? idWorkFlow { get; set; }
		/// <summary>
		/// The NN_ properties read 0 when the column is NULL, so callers can do arithmetic without
		/// null checks; a stored 0 and a missing value look the same through them.
		/// </summary>
		public decimal NN_Float1 { get { return Float1 ?? default(decimal); } }
		public decimal NN_Float2 { get { return Float2 ?? default(decimal); } }
		public decimal NN_Float3 { get { return Float3 ?? default(decimal); } }
		public decimal NN_Float4 { get { return Float4 ?? default(decimal); } }
		public decimal NN_Float5 { get { return Float5 ?? default(decimal); } }
		public decimal NN_Float6 { get { return Float6 ?? default(decimal); } }
		public decimal NN_Float7 { get { return Float7 ?? default(decimal); } }
		public int NN_Int1 { get { return Int1 ?? default(int); } }
		public int NN_Int2 { get { return Int2 ?? default(int); } }
		public int NN_Int3 { get { return Int3 ?? default(int); } }
		public int NN_Int4 { get { return Int4 ?? default(int); } }
		public int NN_Int5 { get { return Int5 ?? default(int); } }
		public int NN_Int6 { get { return Int6 ?? default(int); } }
		public int NN_Int7 { get { return Int7 ?? default(int); } }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Alfa1 = "Alfa1";
			public const string Alfa2 = "Alfa2";
			public const string Alfa3 = "Alfa3";
			public const string Alfa4 = "Alfa4";
			public const string Alfa5 = "Alfa5";
			public const string Alfa6 = "Alfa6";
			public const string Alfa7 = "Alfa7";
			public const string Automatico = "Automatico";
			public const string Blocco = "Blocco";
			public const string CodiceDitta = "CodiceDitta";
			public const string Completo = "Completo";
			public const string DataApertura = "DataApertura";
			public const string DataChiusura = "DataChiusura";
			public const string DateTime1 = "DateTime1";
			public const string DateTime2 = "DateTime2";
			public const string DateTime3 = "DateTime3";
			public const string DateTime4 = "DateTime4";
			public const string DateTime5 = "DateTime5";
			public const string Descrizione = "Descrizione";
			public const string Float1 = "Float1";
			public const string Float2 = "Float2";
			public const string Float3 = "Float3";
			public const string Float4 = "Float4";
			public const string Float5 = "Float5";
			public const string Float6 = "Float6";
			public const string Float7 = "Float7";
			public const string Int1 = "Int1";
			public const string Int2 = "Int2";
			public const string Int3 = "Int3";
			public const string Int4 = "Int4";
			public const string Int5 = "Int5";
			public const string Int6 = "Int6";
			public const string Int7 = "Int7";
			public const string Note = "Note";
			public const string Riferimento1 = "Riferimento1";
			public const string Riferimento2 = "Riferimento2";
			public const string Riferimento3 = "Riferimento3";
			public const string Temporaneo = "Temporaneo";
			public const string UtenteCreatore = "UtenteCreatore";
			public const string idWorkFlow = "idWorkFlow";
		}

		public static Fascicoli_Testa GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		public static int GetMaxCodice()
		{
			// Delegates to the base Massimo with the key column name and returns its int result.
			return Massimo("Codice");
		}

		public static bool SetBloccoFascicolo(int codice, bool bloccato)
		{
			// Stores 'S' for blocked and 'N' otherwise. Returns true only when Esegui's result is
			// above zero.
			return Esegui("UPDATE Fascicoli_Testa SET Blocco = @Blocco WHERE Codice = @Codice", "@Blocco", bloccato ? "S" : "N", "@Codice", codice) > 0;
		}

		/// <summary>A free description: the one given, or the one given with a number when already used.</summary>
		public static string ValidaDescrizioNew(string descrizione)
		{
			string d = descrizione;
			// Each pass queries the table again. Example: if "Pratica" and "Pratica (1)" both
			// exist, the first check fails, d becomes "Pratica (1)" with i then 2, that also
			// exists, so d becomes "Pratica (2)" and is returned once its count is 0. A unique
			// description returns unchanged after one query.
			for (int i = 1; System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM Fascicoli_Testa WHERE Descrizione = @D", "@D", d)) > 0; i++)
				d = descrizione + " (" + i + ")";
			return d;
		}

		/// <summary>Write right of the user's groups on the folder (DirittiGruppi, type "F").</summary>
		public static bool IsPermessoUtenteScrittura(int codice, object par_Login)
		{
			// One row from any of the user's groups with Scrittura = 'S' on this folder (Tipo 'F')
			// is enough. Read-only rights do not count.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM DirittiGruppi d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Login AND d.Tipo = 'F' AND d.Codice = @Codice AND d.Scrittura = 'S'",
				"@Login", par_Login, "@Codice", codice)) > 0;
		}

		public static Fascicoli_Testa_Collection RicercaFiltro(List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtri, string andOr, string elencoFascicoli, string operatore, object par_Login, bool bScrittura, bool bAmministratore)
		{
			// A top of 0 adds no TOP clause, so every matching folder is returned.
			return RicercaFiltro(filtri, andOr, elencoFascicoli, operatore, par_Login, bScrittura, bAmministratore, 0);
		}

		/// <summary>Folders matching the filters (joined by andOr), restricted to the codes of elencoFascicoli
		/// (comma separated; operatore "NOT IN" excludes them) and, for a user who is no administrator,
		/// to those the user's groups may read (or write).</summary>
		public static Fascicoli_Testa_Collection RicercaFiltro(List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtri, string andOr, string elencoFascicoli, string operatore, object par_Login, bool bScrittura, bool bAmministratore, int top)
		{
			SqlCommand cmd = new SqlCommand();
			List<string> cond = new List<string>();
			int n = 0;
			foreach (Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico f in filtri ?? new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>())
			{
				// Filter names are pasted into the SQL inside brackets, so only names made of
				// letters, digits and underscores are kept. Any other name, or an empty one, is
				// dropped without error and consumes no parameter number.
				if (string.IsNullOrEmpty(f.NomeFiltro) || !System.Text.RegularExpressions.Regex.IsMatch(f.NomeFiltro, @"^[A-Za-z0-9_]+$")) continue;
				string op = (f.Operatore ?? "=").Trim().ToLower();
				// Parameters are numbered @F0, @F1 and so on by accepted filter, so each one gets
				// its own name.
				string p = "@F" + n++;
				// "contiene" wraps the value in % for a substring LIKE. "between" adds a second
				// parameter with suffix b for Valore2. Any other operator is inserted as written
				// only if checkopertoreFiltro accepts it. Otherwise the filter is dropped, but its
				// number is already used.
				if (op == "contiene") { cond.Add("[" + f.NomeFiltro + "] LIKE " + p); cmd.Parameters.AddWithValue(p, "%" + f.Valore + "%"); }
				else if (op == "between") { cond.Add("[" + f.NomeFiltro + "] BETWEEN " + p + " AND " + p + "b"); cmd.Parameters.AddWithValue(p, f.Valore); cmd.Parameters.AddWithValue(p + "b", f.Valore2); }
				else if (Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico.checkopertoreFiltro(op)) { cond.Add("[" + f.NomeFiltro + "] " + op + " " + p); cmd.Parameters.AddWithValue(p, f.Valore); }
			}
			// Conditions are joined by OR only when andOr is "OR" in any letter case; anything
			// else, null included, joins them by AND. With no conditions "1 = 1" keeps the later
			// AND clauses valid. Example: a LIKE on Descrizione and a BETWEEN on Int1 with "or"
			// give "([Descrizione] LIKE @F0 OR [Int1] BETWEEN @F1 AND @F1b)".
			string where = cond.Count > 0 ? "(" + string.Join(string.Equals(andOr, "OR", StringComparison.OrdinalIgnoreCase) ? " OR " : " AND ", cond) + ")" : "1 = 1";
			List<string> codici = new List<string>();
			// Only entries that parse as integers survive, and they are rewritten from the parsed
			// value. "3, x,7" yields 3 and 7. A null or empty list adds no code clause.
			foreach (string c in (elencoFascicoli ?? "").Split(','))
			{
				int v;
				if (int.TryParse(c.Trim(), out v)) codici.Add(v.ToString());
			}
			if (codici.Count > 0)
				where += " AND Codice " + (string.Equals((operatore ?? "").Trim(), "NOT IN", StringComparison.OrdinalIgnoreCase) ? "NOT IN" : "IN") + " (" + string.Join(",", codici) + ")";
			// Administrators skip the rights filter. Other users see a folder when one of their
			// groups has a Tipo 'F' row on it: with bScrittura only Scrittura = 'S' counts,
			// otherwise Lettura or Scrittura 'S'.
			if (!bAmministratore)
			{
				where += " AND Codice IN (SELECT d.Codice FROM DirittiGruppi d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Login AND d.Tipo = 'F' AND " + (bScrittura ? "d.Scrittura = 'S'" : "(d.Lettura = 'S' OR d.Scrittura = 'S')") + ")";
				// A null login is sent as DBNull, so the rights subquery matches no group and the
				// search returns nothing.
				cmd.Parameters.AddWithValue("@Login", par_Login ?? DBNull.Value);
			}
			// Newest codes come first. With top 20 the select reads "SELECT TOP 20 * …".
			cmd.CommandText = "SELECT " + (top > 0 ? "TOP " + top + " " : "") + "* FROM Fascicoli_Testa WHERE " + where + " ORDER BY Codice DESC";
			return GetByDataReader(cmd);
		}

		/// <summary>Deletes the folder with its documents list and rights.</summary>
		public bool DeleteCascate()
		{
			// The dependent rows (Fascicoli_Corpo, DirittiGruppi and DirittiDitta rows of Tipo 'F'
			// for this Codice) are queued before the folder's own delete, so the header row goes
			// last.
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			coll.AddCommand(Comando("DELETE Fascicoli_Corpo WHERE CodFascicolo = @Codice", "@Codice", Codice));
			coll.AddCommand(Comando("DELETE DirittiGruppi WHERE Tipo = 'F' AND Codice = @Codice", "@Codice", Codice));
			coll.AddCommand(Comando("DELETE DirittiDitta WHERE Tipo = 'F' AND Codice = @Codice", "@Codice", Codice));
			coll.AddCommand(GetDeleteCommand());
			// All four commands run as one transaction. The method returns true once
			// ExecuteTransaction returns, and any exception from it propagates to the caller.
			TnetSql.ExecuteTransaction(coll);
			return true;
		}
	}
}
