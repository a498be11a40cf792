using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// ENTITà 'HH_Clienti_GetDoc'
	/// - Tabella di tipo Vista    'Lanveren.BusinessFile.Accessodb'
	/// </summary>
	public class HH_Clienti_GetDoc: EntityGeneric
	{
		#region Variabili

		/// <summary>
		/// Null means the key has no value; it is sent to SQL as DBNull.
		/// </summary>
		private int? _CodCliente;
		private bool _IsNew;
				
		#endregion

		#region Proprieta
		
		/// <summary>Datatype [int] </summary> 
		public int? CodCliente
		{
			//Datatype [int]
			get {return _CodCliente;}
			set 
			{ 
				_CodCliente = value; 
			}
		}

		/// <summary>
		/// Non-nullable view of the key: null converts to 0, so 0 cannot be told apart from a
		/// missing key.
		/// </summary>
		public int NN_CodCliente
		{
			get {
				try
				{
					return Convert.ToInt32(_CodCliente);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew
		{
			get {return _IsNew;}
			set { _IsNew = value; }
		}
		
		#endregion

        #region Constructor e Distruttore
        
        /// <summary>
        /// Costruttore
        /// </summary>
        public HH_Clienti_GetDoc()
        {
            // A freshly constructed record counts as new, so Save inserts it; rows read from the
            // database set this to false.
            _IsNew = true;
        }

        #endregion
		
        #region Metodi e Funzioni
        
        /// <summary>
        /// Get di un datarow in una custom class
        /// </summary>
        /// <param name="rd">SQLDataReader</param>
        /// <returns>HH_Clienti_GetDoc</returns>
        private static HH_Clienti_GetDoc GetByReaderRow(SqlDataReader rd)
		{
			HH_Clienti_GetDoc record = new HH_Clienti_GetDoc();
            // A NULL column leaves CodCliente as null instead of making the conversion throw.
            if (rd["CodCliente"] != DBNull.Value)
            {
				record.CodCliente = Convert.ToInt32(rd["CodCliente"]);
            }
			// Marks the row as already stored, so a later Save runs an update instead of an
			// insert.
			record.IsNew = false;
            return record;
		}

        /// <summary>
        /// Controlla che l'ordinamento contenga solo nomi di colonna con eventuale ASC/DESC
        /// </summary>
        /// <param name="ColsOrder">string</param>
        /// <returns>string</returns>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Null or blank input passes through unchanged; anything else must be a
            // comma-separated list of column names (letters, digits, underscore, dot, brackets),
            // each optionally followed by ASC or DESC, e.g. "CodCliente DESC, [Nome]".
            if (!string.IsNullOrWhiteSpace(ColsOrder) &&
                !Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        public static HH_Clienti_GetDoc_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Clienti_GetDoc "));
        }

        public static HH_Clienti_GetDoc_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The order text is concatenated into the SQL, so it must pass VerificaOrdinamento
            // first. A blank value passes that check and leaves a bare ORDER BY, which the server
            // rejects.
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Clienti_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM HH_Clienti_GetDoc");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM HH_Clienti_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Funzione per caricare la collezione HH_Clienti_GetDoc eseguendo il comando indicato
        /// </summary>
        /// <param name="cmd">SqlCommand</param>
        /// <returns>HH_Clienti_GetDoc_Collection</returns>
        public static HH_Clienti_GetDoc_Collection GetByDataReader(SqlCommand cmd)
        {
			// Opens and closes its own connection per call. The command's existing Connection is
			// overwritten.
			HH_Clienti_GetDoc_Collection lista = new HH_Clienti_GetDoc_Collection();
			
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();

			// The block below runs only when at least one row is read; an empty result leaves the
			// total at its default of 0.
			bool primo = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
					// sono nella prima iterazione e sto caricando una pagina
					if (primo)
					{
						primo = false;
                        try
                        {
                            lista.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                        }
					}

					lista.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SqlExc)
            {
                // Both handlers rethrow as a plain Exception that keeps the message and the
                // original as InnerException, so callers can't catch SqlException directly.
                throw (new Exception (SqlExc.Message, SqlExc));
            }
            catch (Exception Exc)
            {
                throw (new Exception (Exc.Message, Exc));
            }
            finally
            {
                // The reader is closed before the connection; rd stays null if ExecuteReader
                // threw.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
				conn.Close();
				conn.Dispose();
			}

            return lista;
        }		
	
        /// <summary>
        /// Funzione per selezionare struttura struttura HH_Clienti_GetDoc in base alla chiave primaria
        /// </summary>
        /// <param name="par_CodCliente">Int32</param>
        /// <returns>HH_Clienti_GetDoc</returns>           
        public static HH_Clienti_GetDoc GetByPk(object par_CodCliente)
        {

            // Builds a WHERE CodCliente = value filter; it returns only the first match, or null
            // when nothing matches.
            HH_Clienti_GetDoc_Query q = new HH_Clienti_GetDoc_Query();
            q.AddWhereUguale(HH_Clienti_GetDoc.Columns.CodCliente, par_CodCliente);
            
            HH_Clienti_GetDoc_Collection Lista = q.GetCollection();
         
            if (Lista.Count > 0)
                return Lista[0];
            return null;
        }

        #endregion
		#region Metodi dinamici


        /// <summary>
        /// Aggiunge i valori dei parametri per il comando
        /// </summary>
        /// <param name="cmd">SqlCommand</param>
        private void AddParameters(SqlCommand cmd)
        {

			// The parameter is always added, as DBNull when the key is null, so every command that
			// references @CodCliente gets a value.
			if( _CodCliente == null )
			{
				SqlParameter CodCliente = new SqlParameter("@CodCliente", DBNull.Value);
				CodCliente.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(CodCliente);
			}
			else
			{
				SqlParameter CodCliente = new SqlParameter("@CodCliente", _CodCliente);
				CodCliente.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(CodCliente);
			}
        }

        /// <summary>
        /// Ritorna il comando da eseguire per la insert
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetInsertCommand()
        {
			// Verifica is empty, so no checks run before the command is built.
			Verifica();
			
            SqlCommand cmd = new SqlCommand();
            
            this.AddParameters(cmd);
					
            string sqlSTR = @"INSERT INTO HH_Clienti_GetDoc(CodCliente) VALUES (@CodCliente)";
            cmd.CommandText = sqlSTR;
			
            return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Ritorna il comando da eseguire per la update
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetUpdateCommand()
        {
			Verifica();

            SqlCommand cmd = new SqlCommand();

            this.AddParameters(cmd);
            // The key is the only column, so the SET list assigns it its own value.
            string sqlSTR = @"UPDATE HH_Clienti_GetDoc" +
					" SET CodCliente = @CodCliente" +
					" WHERE " +
					"CodCliente = @CodCliente";

            cmd.CommandText = sqlSTR;
            return cmd;

        }
        
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Ritorna il comando da eseguire per il delete
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

			// Same parameter building as AddParameters, without the Verifica call. With a null
			// key, "CodCliente = NULL" matches no rows.
			if( _CodCliente == null )
			{
				SqlParameter CodCliente = new SqlParameter("@CodCliente", DBNull.Value);
				CodCliente.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(CodCliente);
			}
			else
			{
				SqlParameter CodCliente = new SqlParameter("@CodCliente", _CodCliente);
				CodCliente.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(CodCliente);
			}

            string sqlSTR = @"DELETE HH_Clienti_GetDoc WHERE " +
					 "CodCliente = @CodCliente" 
				;
            cmd.CommandText = sqlSTR;

            return cmd;
        }
		
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }


		/// <summary>
		/// Salva i dati
		/// </summary>
		public void Save()
		{
			// Chooses between insert and update from IsNew alone; no existence check is made
			// against the database.
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Seleziona il comando da eseguire per il salvataggio dati (se è una insert o una update)
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();

			return GetUpdateCommand();
		}


		private void Verifica()
		{
		}


		#endregion
        #region Metodi statici e Helper

        /// <summary>
        /// Ritorna la lunghezza del campo
        /// </summary>
        /// <param name="campo">string</param>
        /// <returns>Int32</returns>
        public static Int32 GetLength(string campo)
        {
            // Always returns -1 whatever column is named.
            return -1;
        }

        #endregion
		#region Strutture e classi di gestione

        /// <summary>
        /// Struttura con i nomi dei campi
        /// </summary>
        public struct Columns
        {
			public const string CodCliente = "CodCliente";
        }

        #endregion

	}

	#region Collezione


	/// <summary>
	/// Custom List per gestire collezioni di ENTITà 'HH_Clienti_GetDoc'
	/// </summary>
	[Serializable]
	public class HH_Clienti_GetDoc_Collection: System.Collections.Generic.List<HH_Clienti_GetDoc>
	{
        public HH_Clienti_GetDoc_Collection()
        {
        }
	

		/// <summary>
		/// Only GetByDataReader writes this, setting it to 0 when rows are read.
		/// </summary>
		private Int32 _totaleRighePerPaginazione;

		/// <summary>
		/// Totale righe per la paginazione
		/// </summary>
		public Int32 TotaleRighePerPaginazione
		{
			get{ return _totaleRighePerPaginazione; }
			set{ _totaleRighePerPaginazione = value; }
		}
	}
	#endregion

}
