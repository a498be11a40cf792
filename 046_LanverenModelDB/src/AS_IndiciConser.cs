/*
 * Maps AS_IndiciConser, whose fixed columns identify a stored file and whose further columns are
 * added at run time, one per metadata field of a document type.
 * AggiornaStruturaTabellaIndiciConservazione creates those columns. Writing a lot's index rows
 * then takes three calls in order: ResetInsert queues the delete of the lot's old rows,
 * AddCmdInsert queues one insert per file, and AggiornaDatiIndici runs the queue in one
 * transaction. The queue is a static field shared by all callers and guarded by a lock.
 * GetMetadatiFiltrati reads the rows back, with filters on the dynamic columns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Index values of a stored document (one column per metadata of its document type).
	/// </summary>
	public partial class AS_IndiciConser : EntityTabella<AS_IndiciConser, AS_IndiciConser_Collection>
	{
		protected override string NomeTabella { get { return "AS_IndiciConser"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }

		public int? Id { get; set; }
		public string CodiceDitta { get; set; }
		public int? CodiceLotto { get; set; }
		public int? CodiceTipoDocumento { get; set; }
		public DateTime? DataNotifica { get; set; }
		public int? IdCampo { get; set; }
		public int? IdCategoria { get; set; }
		public int? Id_Notifica { get; set; }
		public string Id_PadreNotifica { get; set; }
		public string MessageId { get; set; }
		public string NomeFile { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string Id = "Id";
			public const string CodiceDitta = "CodiceDitta";
			public const string CodiceLotto = "CodiceLotto";
			public const string CodiceTipoDocumento = "CodiceTipoDocumento";
			public const string DataNotifica = "DataNotifica";
			public const string IdCampo = "IdCampo";
			public const string IdCategoria = "IdCategoria";
			public const string Id_Notifica = "Id_Notifica";
			public const string Id_PadreNotifica = "Id_PadreNotifica";
			public const string MessageId = "MessageId";
			public const string NomeFile = "NomeFile";
			public const string Tipo = "Tipo";
		}

		public static AS_IndiciConser GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}

		/// <summary>
		/// The pending batch of commands. ResetInsert and AddCmdInsert fill it; ResetInsert and a
		/// successful AggiornaDatiIndici empty it.
		/// </summary>
		private static readonly TnetSqlCommandCollection _insert = new TnetSqlCommandCollection();

		public static int GetMaxCodice()
		{
			return Massimo("Id");
		}

		public static AS_IndiciConser_Collection GetFigli(object par_CodiceDitta, string idCategoriaPadre, string idDocumentoPadre)
		{
			// Children are found by the parent reference, stored as the category and document ids
			// joined by an underscore; for example, "12" and "340" give "12_340".
			return Seleziona("CodiceDitta = @Ditta AND Id_PadreNotifica = @Padre", "@Ditta", par_CodiceDitta, "@Padre", idCategoriaPadre + "_" + idDocumentoPadre);
		}

		/// <summary>Starts the batch of index rows of a lot (the lot's old rows go with the batch).</summary>
		public static void ResetInsert(object CodLotto)
		{
			lock (_insert)
			{
				// Clearing first drops any commands left over from an earlier batch that never ran
				// or that failed.
				_insert.Clear();
				_insert.AddCommand(Comando("DELETE AS_IndiciConser WHERE CodiceLotto = @Lotto", "@Lotto", CodLotto));
			}
		}

		/// <summary>Adds to the batch the index row of one file, with a column per index name.</summary>
		public static bool AddCmdInsert(object CodLotto, Dictionary<string, string> indici, string nomeFile, object categoria, object idCampo, string ditta, ref string error)
		{
			try
			{
				List<string> cols = new List<string> { "CodiceLotto", "NomeFile", "IdCategoria", "IdCampo", "CodiceDitta" };
				SqlCommand cmd = Comando("", "@P0", CodLotto, "@P1", nomeFile, "@P2", categoria, "@P3", idCampo, "@P4", ditta);
				foreach (KeyValuePair<string, string> kv in indici)
				{
					// Keys that are not plain letters, digits and underscores, or that repeat a
					// column already listed, are skipped, because column names go into the SQL
					// text unparameterized.
					if (!System.Text.RegularExpressions.Regex.IsMatch(kv.Key, @"^[A-Za-z0-9_]+$") || cols.Contains(kv.Key)) continue;
					cols.Add(kv.Key);
					// After the Add, Count - 1 is the new column's index, so the first accepted
					// index gets @P5, after the five fixed ones. A null value is sent as DBNull.
					cmd.Parameters.AddWithValue("@P" + (cols.Count - 1), (object)kv.Value ?? DBNull.Value);
				}
				List<string> pars = new List<string>();
				for (int i = 0; i < cols.Count; i++) pars.Add("@P" + i);
				// Example: {"Numero":"12","bad-name":"x","NomeFile":"y"} keeps only Numero and
				// builds INSERT INTO AS_IndiciConser ([CodiceLotto], [NomeFile], [IdCategoria],
				// [IdCampo], [CodiceDitta], [Numero]) VALUES (@P0, @P1, @P2, @P3, @P4, @P5).
				cmd.CommandText = "INSERT INTO AS_IndiciConser ([" + string.Join("], [", cols) + "]) VALUES (" + string.Join(", ", pars) + ")";
				lock (_insert) _insert.AddCommand(cmd);
				return true;
			}
			catch (Exception ex)
			{
				error = ex.Message;
				return false;
			}
		}

		/// <summary>Writes the batch in one transaction.</summary>
		public static bool AggiornaDatiIndici(ref string errore)
		{
			try
			{
				lock (_insert)
				{
					// Clear runs only after the transaction succeeds, so on failure the batch
					// stays queued until the next ResetInsert.
					TnetSql.ExecuteTransaction(_insert);
					_insert.Clear();
				}
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				return false;
			}
		}

		/// <summary>Adds to AS_IndiciConser a column for each metadata of the document type that lacks one.</summary>
		public static bool AggiornaStruturaTabellaIndiciConservazione(int CodiceTipoDocumento, ref string errore)
		{
			try
			{
				foreach (AS_TipiDocumento_Corpo c in AS_TipiDocumento_Corpo.GetByCodice(CodiceTipoDocumento))
				{
					// The field description becomes the column name, so only descriptions made of
					// letters, digits and underscores get a column.
					string nome = c.Descrizione;
					if (string.IsNullOrEmpty(nome) || !System.Text.RegularExpressions.Regex.IsMatch(nome, @"^[A-Za-z0-9_]+$")) continue;
					// Existing columns are left as they are, even if the field length has changed.
					// Each ALTER runs on its own, so an error midway keeps the columns already
					// added. Example: length 40 gives NVARCHAR(40), and a null or 0 length gives
					// NVARCHAR(255).
					if (System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'AS_IndiciConser' AND COLUMN_NAME = @Nome", "@Nome", nome)) == 0)
						TnetSql.ExecuteNonQuery("ALTER TABLE AS_IndiciConser ADD [" + nome + "] NVARCHAR(" + (c.Lunghezza.HasValue && c.Lunghezza > 0 ? c.Lunghezza.Value.ToString() : "255") + ") NULL");
				}
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				return false;
			}
		}

		/// <summary>Index rows of the document type's lots of the company that pass the filters.</summary>
		public static DataTable GetMetadatiFiltrati(int CodiceTipoDocumento, string CodiceDitta, List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtri, int numRecTop, bool bSoloConservatore, ref string Errore)
		{
			try
			{
				SqlCommand cmd = Comando("", "@Tipo", CodiceTipoDocumento, "@Ditta", CodiceDitta);
				string where = "i.CodiceTipoDocumento = @Tipo AND i.CodiceDitta = @Ditta";
				int n = 0;
				foreach (Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico f in filtri ?? new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>())
				{
					// Filters with an empty or unsafe column name are dropped. The counter
					// advances only for accepted names, so parameter names stay unique.
					if (string.IsNullOrEmpty(f.NomeFiltro) || !System.Text.RegularExpressions.Regex.IsMatch(f.NomeFiltro, @"^[A-Za-z0-9_]+$")) continue;
					// A null operator means equality; the operator is trimmed and lower-cased
					// before the comparisons.
					string op = (f.Operatore ?? "=").Trim().ToLower();
					string p = "@F" + n++;
					// Example: Numero contiene 12, then Data between a and b, adds AND i.[Numero]
					// LIKE @F0 (value %12%) AND i.[Data] BETWEEN @F1 AND @F1b. Any other operator
					// is used only if checkopertoreFiltro returns true; otherwise that filter is
					// silently ignored.
					if (op == "contiene") { where += " AND i.[" + f.NomeFiltro + "] LIKE " + p; cmd.Parameters.AddWithValue(p, "%" + f.Valore + "%"); }
					else if (op == "between") { where += " AND i.[" + f.NomeFiltro + "] BETWEEN " + p + " AND " + p + "b"; cmd.Parameters.AddWithValue(p, f.Valore); cmd.Parameters.AddWithValue(p + "b", f.Valore2); }
					else if (Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico.checkopertoreFiltro(op)) { where += " AND i.[" + f.NomeFiltro + "] " + op + " " + p; cmd.Parameters.AddWithValue(p, f.Valore); }
				}
				// A positive numRecTop limits the result with TOP; zero or less returns all rows,
				// ordered by Id.
				cmd.CommandText = "SELECT " + (numRecTop > 0 ? "TOP " + numRecTop + " " : "") + "i.* FROM AS_IndiciConser i WHERE " + where + " ORDER BY i.Id";
				return TnetSql.ExecuteReader(cmd);
			}
			catch (Exception ex)
			{
				// On failure the method returns null rather than an empty table, and the message
				// goes into Errore.
				Errore = ex.Message;
				return null;
			}
		}
	}

	[Serializable]
	public class AS_IndiciConser_Collection : EntityTabella_Collection<AS_IndiciConser>
	{
	}

	public class AS_IndiciConser_Query : EntityTabella_Query<AS_IndiciConser, AS_IndiciConser_Collection>
	{
	}
}
