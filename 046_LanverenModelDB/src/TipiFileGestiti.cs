/*
 * Maps rows of the TipiFileGestiti table, keyed by CodGruppo plus Estensione, to objects and
 * builds the SQL that reads and writes them. Lookups by group go through the query builder,
 * returning null when empty. The exception is GetEstensioneByGruppi, which builds a parameterized
 * IN list and maps only the distinct extensions. The full-row readers open their own connection,
 * set IsNew to false on each object, and rethrow failures as plain Exception after closing reader
 * and connection. Writes check field lengths in Verifica, then bind every field as VarChar. Save
 * chooses INSERT or UPDATE from IsNew.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	#region TipiFileGestiti
	public class TipiFileGestiti : EntityGeneric
	{
		#region Constructors
		/// <summary>
		/// A new object starts with IsNew true and an empty description. Both key fields stay null
		/// until the caller sets them.
		/// </summary>
		public TipiFileGestiti()
		{
			_IsNew = true;
			_Descrizione = "";
		}
		#endregion

		#region Private Variables
		private string _CodGruppo;
		private string _Estensione;
		private string _Descrizione;
		private bool _IsNew;
		#endregion

		/// <summary>
		/// Fills only Estensione, matching the single column GetEstensioneByGruppi selects.
		/// CodGruppo stays null and Descrizione stays "".
		/// </summary>
		private static TipiFileGestiti GetByReaderRowEstensione(System.Data.SqlClient.SqlDataReader rd)
		{
			TipiFileGestiti obj = new TipiFileGestiti();
			if (rd["Estensione"] != System.DBNull.Value)
				obj.Estensione = System.Convert.ToString(rd["Estensione"]);

			obj.IsNew = false;
			return obj;
		}

		/// <summary>
		/// Returns null, not an empty collection, when the group has no rows.
		/// </summary>
		public static TipiFileGestiti_Collection GetByGruppo(string codGruppo)
		{
			TipiFileGestiti_Query Qy = new TipiFileGestiti_Query();
			Qy.AddWhereUguale("CodGruppo", codGruppo);

			TipiFileGestiti_Collection coll = Qy.GetCollection();

			if (coll.Count > 0)
				return coll;
			else
				return null;
		}

		/// <summary>
		/// Removes every apostrophe and then splits on commas, without trimming. For example,
		/// "'A','B'" gives A and B, while "'A', 'B'" gives A and " B" with a leading space. A null
		/// argument throws.
		/// </summary>
		public static TipiFileGestiti_Collection GetByGruppi(string codiciGruppo)
		{
			TipiFileGestiti_Query Qy = new TipiFileGestiti_Query();
			codiciGruppo = codiciGruppo.Replace("'", "");
			string[] retString = codiciGruppo.Split(',');
			Qy.AddWhereIn("CodGruppo", retString);

			TipiFileGestiti_Collection coll = Qy.GetCollection();

			if (coll.Count > 0)
				return coll;
			else
				return null;
		}

		/// <summary>
		/// DISTINCT returns each extension once, even when several of the listed groups allow it.
		/// The groups are bound through AggiungiParametriGruppi.
		/// </summary>
		public static TipiFileGestiti_Collection GetEstensioneByGruppi(string strGruppiAssociati)
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText = "SELECT DISTINCT Estensione FROM TipiFileGestiti WHERE CodGruppo IN (" + AggiungiParametriGruppi(cmd, strGruppiAssociati) + ")";
			return GetByDataReaderGruppi(cmd);
		}

		private static string AggiungiParametriGruppi(SqlCommand cmd, string gruppi)
		{
			List<string> nomi = new List<string>();
			foreach (string parte in gruppi.Split(','))
			{
				string codice = parte.Trim();
				if (codice.StartsWith("N'", StringComparison.OrdinalIgnoreCase))
					codice = codice.Substring(1);
				if (codice.Length >= 2 && codice.StartsWith("'") && codice.EndsWith("'"))
					codice = codice.Substring(1, codice.Length - 2).Replace("''", "'");
				string nome = "@CodGruppo" + nomi.Count;
				cmd.Parameters.Add(nome, SqlDbType.VarChar).Value = codice;
				nomi.Add(nome);
			}
			return string.Join(",", nomi);
		}

		/// <summary>
		/// Accepts only the three table columns and the directions ASC or DESC. Anything else,
		/// including an empty segment, throws ArgumentException.
		/// </summary>
		private static string ComponiOrdinamento(string colsOrder)
		{
			string[] colonne = { Columns.CodGruppo, Columns.Estensione, Columns.Descrizione };
			if (string.IsNullOrWhiteSpace(colsOrder))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			List<string> parti = new List<string>();
			foreach (string parte in colsOrder.Split(','))
			{
				string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (tokens.Length == 0 || tokens.Length > 2)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string col = tokens[0].Trim('[', ']');
				string trovata = Array.Find(colonne, c => string.Equals(c, col, StringComparison.OrdinalIgnoreCase));
				if (trovata == null)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string verso = "";
				if (tokens.Length == 2)
				{
					if (string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase))
						verso = " ASC";
					else if (string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
						verso = " DESC";
					else
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}
				parti.Add("[" + trovata + "]" + verso);
			}
			return string.Join(", ", parti);
		}

		/// <summary>
		/// Maps each row with the extension-only reader and always sets the paging total to 0.
		/// </summary>
		public static TipiFileGestiti_Collection GetByDataReaderGruppi(SqlCommand cmd)
		{
			TipiFileGestiti_Collection coll = new TipiFileGestiti_Collection();
			SqlConnection _conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = _conn;
			_conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (first)
					{
						first = false;//solo la prima volta verra' eseguito
						try
						{
							coll.TotaleRighePerPaginazione = 0;
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRowEstensione(rd));
				}
			}
			catch (SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();
				_conn.Close();
				_conn.Dispose();
			}

			return coll;
		}

		/// <summary>
		/// True when at least one row in any group has this extension, regardless of which group it
		/// is.
		/// </summary>
		public static bool isEstensioneFileAcc(string estensione)
		{
			TipiFileGestiti_Query Qy = new TipiFileGestiti_Query();
			Qy.AddWhereUguale("Estensione", estensione);

			if (Qy.GetCollection().Count > 0)
				return true;
			else
				return false;
			
		}
	
		#region Public Properties
		public string CodGruppo
		{
			get { return _CodGruppo; }
			set { _CodGruppo = value; }
		}
		public string Estensione
		{
			get { return _Estensione; }
			set { _Estensione = value; }
		}
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		#region GetByReaderRow
		/// <summary>
		/// Requires all three columns in the result set. A DBNull description keeps the
		/// constructor's "".
		/// </summary>
		private static TipiFileGestiti GetByReaderRow(SqlDataReader rd)
		{
			TipiFileGestiti obj = new TipiFileGestiti();
			if (rd["CodGruppo"] != System.DBNull.Value)
				obj.CodGruppo = System.Convert.ToString(rd["CodGruppo"]);
			if (rd["Estensione"] != System.DBNull.Value)
				obj.Estensione = System.Convert.ToString(rd["Estensione"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				obj.Descrizione = System.Convert.ToString(rd["Descrizione"]);

			obj.IsNew = false;
			return obj;
		}
		#endregion

		#region GetAllCollection()
		/// <summary>
		/// Torna la Collection corrispondente (eventualmente filtrata con il Where e le condizioni inserite
		/// ed eventualmente paginata
		/// </summary>
		public static TipiFileGestiti_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM TipiFileGestiti "));
		}

        /// <summary>
        /// Torna la Collection corrispondente (eventualmente filtrata con il Where e le condizioni inserite
        /// ed eventualmente paginata, ordinata per colonna
        /// </summary>
        /// <param name="ColsOrder">Colonne su cui ordinare, separate da virgola .  Aggiungere DESC per ordinamento discendente</param>
        public static TipiFileGestiti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The sort string is validated before the SELECT is built, so an invalid ColsOrder
            // never reaches the database.
            return GetByDataReader(new SqlCommand("SELECT * FROM TipiFileGestiti ORDER BY " + ComponiOrdinamento(ColsOrder) + " "));
        }

        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM TipiFileGestiti");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM TipiFileGestiti ORDER BY " + ComponiOrdinamento(ColsOrder) + " ");
        }


        #endregion

        #region GetByDataReader
        /// <summary>
        /// Torna la Collection recuperata tramite dataReader passato come parametro
        /// </summary>
        public static TipiFileGestiti_Collection GetByDataReader(SqlCommand cmd)
		{
			TipiFileGestiti_Collection coll = new TipiFileGestiti_Collection();
			SqlConnection _conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = _conn;
			_conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (first)
					{
						first = false;//solo la prima volta verra' eseguito
						try
						{
							coll.TotaleRighePerPaginazione = 0;
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();
				_conn.Close();
				_conn.Dispose();
			}

			return coll;
		}
		#endregion

		#region GetByPk
		/// <summary>
		/// Metodo che torna una classe popolata tramite parametri di chiave
		/// </summary>
		public static TipiFileGestiti GetByPk(object par_CodGruppo, object par_Estensione)
		{
			TipiFileGestiti_Query Qy = new TipiFileGestiti_Query();
			Qy.AddWhereUguale("CodGruppo", par_CodGruppo);
			Qy.AddWhereUguale("Estensione", par_Estensione);
			TipiFileGestiti_Collection coll = Qy.GetCollection();

			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		
		}
		#endregion

		#region AddParameters
		/// <summary>
		/// Binds all three fields as VarChar, with DBNull for null values. Each type is set on the
		/// parameter just added.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			if (_CodGruppo == null)
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", _CodGruppo));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.VarChar;
			if (_Estensione == null)
				cmd.Parameters.Add(new SqlParameter("@Estensione", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@Estensione", _Estensione));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.VarChar;
			if (_Descrizione == null)
				cmd.Parameters.Add(new SqlParameter("@Descrizione", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@Descrizione", _Descrizione));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.VarChar;
		}
		#endregion

		#region GetInsertCommand
		/// <summary>
		/// Verifica runs before the command is built, so an over-long value throws before any SQL
		/// is sent.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO TipiFileGestiti(CodGruppo, Estensione, Descrizione) VALUES (@CodGruppo, @Estensione, @Descrizione)";

			return cmd;
		}
		#endregion

		#region Insert
		/// <summary>
		/// inserimento delle modifiche sulla tabella
		/// </summary>
		/// <returns>Torna il numero di righe coinvolte nell'insert</returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion

		#region GetUpdateCommand
		/// <summary>
		/// Only Descrizione is updated. If the caller changes CodGruppo or Estensione on a loaded
		/// object, the WHERE clause targets the new key, not the row it was read from.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			AddParameters(cmd);

            cmd.CommandText = "UPDATE TipiFileGestiti SET Descrizione = @Descrizione WHERE CodGruppo = @CodGruppo AND Estensione = @Estensione";
			
			return cmd;
		}
		#endregion

		#region Update
		/// <summary>
		/// aggiornamento delle modifiche sulla tabella
		/// </summary>
		/// <returns>Torna il numero di righe coinvolte nell'update</returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion

		#region GetDeleteCommand
		/// <summary>
		/// The delete matches both key columns. A null key part is bound as DBNull, and "= NULL"
		/// matches no row.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			if (_CodGruppo == null)
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", _CodGruppo));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.VarChar;
			if (_Estensione == null)
				cmd.Parameters.Add(new SqlParameter("@Estensione", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@Estensione", _Estensione));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.VarChar;
			
			cmd.CommandText = "DELETE TipiFileGestiti WHERE CodGruppo = @CodGruppo AND Estensione = @Estensione";

			return cmd;
		}
		#endregion

		#region Delete
		/// <summary>
		/// Cancellazione della riga corrente
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion

		#region Save
		/// <summary>
		/// The branch depends only on IsNew. Insert does not clear it.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}
		#endregion

		#region GetSaveCommand
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion

		#region Verifica
		/// <summary>
		/// Verifica che i campi possano contenere i dati, come da tabella TipiFileGestiti
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50)
				throw (new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti"));
			if (!string.IsNullOrEmpty(_Estensione) && _Estensione.Length > 10)
				throw (new Exception("Campo Estensione: la lunghezza eccede i 10 caratteri consentiti"));
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100)
				throw (new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti"));
		}
		#endregion

		#region Columns Struct
		/// <summary>
		/// ComponiOrdinamento builds its list of allowed sort columns from these names.
		/// </summary>
		public struct Columns
		{
			
			public const string CodGruppo = "CodGruppo";
			public const string Estensione = "Estensione";
			public const string Descrizione = "Descrizione";
		}

		#endregion
	}

	#endregion
}
