/*
 * Maps the LogExport table of exported documents and searches it. GetAllLog gathers WHERE
 * conditions and their parameters on one SqlCommand. It adds user and category directly, and date
 * and file count through AggiungiCondizione, which turns an operator name and one or two values
 * into a condition. The finished command goes to the base's GetByDataReader.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Log of the documents a user exported.
	/// </summary>
	public partial class LogExport : EntityTabella<LogExport, LogExport_Collection>
	{
		protected override string NomeTabella { get { return "LogExport"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "ID_Log" }; } }

		public int? ID_Log { get; set; }
		public int? CategoriaEstratta { get; set; }
		public DateTime? DataEstrazione { get; set; }
		public int? NumeroFiles { get; set; }
		public string login { get; set; }

		public struct Columns
		{
			public const string ID_Log = "ID_Log";
			public const string CategoriaEstratta = "CategoriaEstratta";
			public const string DataEstrazione = "DataEstrazione";
			public const string NumeroFiles = "NumeroFiles";
			public const string login = "login";
		}

		public static LogExport GetByPk(object par_ID_Log)
		{
			return GetByChiavi(par_ID_Log);
		}

		/// <summary>
		/// Returns the highest ID_Log itself, not the next free one.
		/// </summary>
		public static int GetMax()
		{
			return Massimo("ID_Log");
		}

		/// <summary>Export log rows of the user and category, filtered by date and file count with the
		/// operators given ("=", "<", ">", "<=", ">=", "between").</summary>
		public static LogExport_Collection GetAllLog(string Login, int? idCategoria, DateTime? dt1, DateTime? dt2, string operatoreData, int? numFile1, int? numFile2, string operatoreNumFile)
		{
			SqlCommand cmd = new SqlCommand();
			List<string> w = new List<string>();
			// An empty or null login adds no condition, so every user's rows are returned; a null
			// category likewise filters nothing.
			if (!string.IsNullOrEmpty(Login)) { w.Add("login = @Login"); cmd.Parameters.AddWithValue("@Login", Login); }
			if (idCategoria.HasValue) { w.Add("CategoriaEstratta = @Cat"); cmd.Parameters.AddWithValue("@Cat", idCategoria.Value); }
			AggiungiCondizione(cmd, w, "DataEstrazione", operatoreData, dt1, dt2);
			AggiungiCondizione(cmd, w, "NumeroFiles", operatoreNumFile, numFile1, numFile2);
			// With no condition the WHERE is left out and the whole table comes back, newest
			// export first. Example: category 3 and dt1 with ">=" give WHERE CategoriaEstratta =
			// @Cat AND DataEstrazione >= @DataEstrazione1.
			cmd.CommandText = "SELECT * FROM LogExport" + (w.Count > 0 ? " WHERE " + string.Join(" AND ", w) : "") + " ORDER BY DataEstrazione DESC";
			return GetByDataReader(cmd);
		}

		private static void AggiungiCondizione(SqlCommand cmd, List<string> w, string colonna, string operatore, object v1, object v2)
		{
			// No first value or no operator means no filter on that column.
			if (v1 == null || string.IsNullOrEmpty(operatore)) return;
			// Trimmed and lowered, so " Between " counts as between.
			string op = operatore.Trim().ToLower();
			// Parameter names are built from the column name, so the date and file-count filters
			// never share a name. A between with no second value fails this test and also matches
			// none of the operators below, so it adds nothing; any unknown operator adds nothing
			// either.
			if (op == "between" && v2 != null) { w.Add(colonna + " BETWEEN @" + colonna + "1 AND @" + colonna + "2"); cmd.Parameters.AddWithValue("@" + colonna + "1", v1); cmd.Parameters.AddWithValue("@" + colonna + "2", v2); }
			else if (op == "=" || op == "<" || op == ">" || op == "<=" || op == ">=") { w.Add(colonna + " " + op + " @" + colonna + "1"); cmd.Parameters.AddWithValue("@" + colonna + "1", v1); }
		}
	}

	[Serializable]
	public class LogExport_Collection : EntityTabella_Collection<LogExport>
	{
	}

	public class LogExport_Query : EntityTabella_Query<LogExport, LogExport_Collection>
	{
	}
}
