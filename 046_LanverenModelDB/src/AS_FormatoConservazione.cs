using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
    ///<summary>
    /// Classe che rappresenta una riga della tabella [AS_FormatoConservazione]
    ///</summary>
    public class AS_FormatoConservazione : EntityGeneric
    {
        /// <summary>
        /// Nested class per specificare i nomi delle colonne di AS_FormatoConservazione
        /// </summary>
        public struct Columns
        {
            public const string ExtensionFile = "ExtensionFile";
            public const string Nomeformatoconservazione = "Nomeformatoconservazione";
        }

		private string _ExtensionFile;
		private string _Nomeformatoconservazione;
	
		private bool _IsNew;
	
	
		public string ExtensionFile
		{
			get { return _ExtensionFile;  }
			set {  _ExtensionFile = value; }
		}

		public string Nomeformatoconservazione
		{
			get { return _Nomeformatoconservazione;  }
			set {  _Nomeformatoconservazione = value; }
		}
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		/// <summary>
		/// Costruttore
		/// </summary>
		public AS_FormatoConservazione()
		{
		    _IsNew = true;
		}

		#region Metodi di Persistenza

	    /// <summary>
        /// Metodo utilizzato per deserializzare dall'xml ottenuto da SQLServer la lista di oggetti di tipo AS_FormatoConservazione
	    /// </summary>
	    public static List<AS_FormatoConservazione> GetBySerialization(string sql)
	    {
		    // Preparo la query per fare in modo che restituisca un xml serializzabile
		    SqlCommand cmd = new SqlCommand(sql);

		    return GetBySerialization(cmd);
	    }
	
	    public static List<AS_FormatoConservazione> GetBySerialization(SqlCommand cmd)
	    {
		    // The caller's query is wrapped so SQL Server returns a single XML string; ISNULL
		    // turns an empty result into an empty root element, so deserialization yields an empty
		    // list instead of failing. The inner query must not already end with a FOR XML clause
		    // or ORDER BY that conflicts with the wrapping.
		    cmd.CommandText = @"SELECT '<ArrayOfAS_FormatoConservazione>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_FormatoConservazione'), ELEMENTS), '') " +
							    @"+ '</ArrayOfAS_FormatoConservazione>' array";

		    string xml = Convert.ToString(TnetSql.ExecuteScalar(cmd));
		    List<AS_FormatoConservazione> res = (List<AS_FormatoConservazione>)TnetByteArray.StringToObject(typeof(List<AS_FormatoConservazione>), xml);
		    // Rows read back from the database are marked as existing, so a later Save issues an
		    // UPDATE rather than an INSERT.
		    res.ForEach(delegate(AS_FormatoConservazione element) { element.IsNew = false; });
		    return res;
	    }

		/// <summary>
		///  Metodo per deserializzare dall'xml ottenuto da SQLServer la lista di oggetti di tipo AS_FormatoConservazione - senza timeout
		/// </summary>
		public static List<AS_FormatoConservazione> GetBySerializationNoTimeout(string sql)
		{
			// Preparo la query per fare in modo che restituisca un xml serializzabile
			SqlCommand cmd = new SqlCommand(sql);
			return GetBySerializationNoTimeout(cmd);
		}

		public static List<AS_FormatoConservazione> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			// Same wrapping as GetBySerialization; only the execution call differs, using the
			// variant without a command timeout.
			cmd.CommandText = @"SELECT '<ArrayOfAS_FormatoConservazione>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_FormatoConservazione'), ELEMENTS), '') " +
							  @"+ '</ArrayOfAS_FormatoConservazione>' array";

			string xml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			List<AS_FormatoConservazione> res = (List<AS_FormatoConservazione>)TnetByteArray.StringToObject(typeof(List<AS_FormatoConservazione>), xml);
			// Loaded rows are marked as existing so Save updates them.
			res.ForEach(delegate(AS_FormatoConservazione element) { element.IsNew = false; });
			return res;
		}
		/// <summary>
		/// Metodo che popola un'istanza di oggetti di tipo AS_FormatoConservazione a partire da una riga del datareader
		/// </summary>
		private static AS_FormatoConservazione GetByReaderRow(SqlDataReader rd)
		{
			AS_FormatoConservazione obj = new AS_FormatoConservazione();
			
			// DBNull columns are skipped, leaving the property null rather than an empty string.
			if (rd["ExtensionFile"] != System.DBNull.Value)
			    obj.ExtensionFile = Convert.ToString(rd["ExtensionFile"]);

			if (rd["Nomeformatoconservazione"] != System.DBNull.Value)
			    obj.Nomeformatoconservazione = Convert.ToString(rd["Nomeformatoconservazione"]);
	
			// A row from the reader already exists in the table, so Save must update it, not
			// insert it.
			obj.IsNew = false;
            return obj;
		}

	    /// <summary>
	    /// Metodo che restituisce la collection di tutti gli oggetti persistenti di tipo AS_FormatoConservazione 
	    /// </summary>
		public static AS_FormatoConservazione_Collection GetAllCollection()
		{
		  return GetByDataReader(new SqlCommand("SELECT * FROM AS_FormatoConservazione "));
		}

		/// <summary>
		/// Metodo che restituisce la collection di tutti gli oggetti di tipo AS_FormatoConservazione presenti nel DB ordinati
		/// </summary>
        /// <param name="ColsOrder">Stringa di ordinamento</param>
        public static AS_FormatoConservazione_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The order string is concatenated into the SQL text, so it passes through
            // VerificaOrdinamento first; a null or empty value produces "ORDER BY " with nothing
            // after it.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_FormatoConservazione" +
                                                " ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Metodo che restituisce la collection di tutti gli oggetti persistenti nella tabella AS_FormatoConservazione in una DataTable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_FormatoConservazione");
        }

        /// <summary>
        /// Metodo che restituisce la collection di tutti gli oggetti persistenti ordinati nella tabella AS_FormatoConservazione in una DataTable
        /// </summary>
        /// <param name="ColsOrder">Stringa di ordinamento</param>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_FormatoConservazione" +
				                         " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Metodo che verifica che la stringa di ordinamento contenga solo nomi di colonna, virgole e spazi
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Only a comma-separated list of column names (plain, dotted or bracketed), each
            // optionally followed by ASC or DESC, is allowed, e.g. "[ExtensionFile] DESC,
            // Nomeformatoconservazione"; anything else throws ArgumentException. Null and empty
            // pass through unchanged.
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Stringa di ordinamento non valida", "ColsOrder");
            return ColsOrder;
        }

      /// <summary>
      /// Metodo che esegue una query sulla base dati e restituisce una collection di oggetti di tipo AS_FormatoConservazione
      /// </summary>
		public static AS_FormatoConservazione_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_FormatoConservazione_Collection col = new AS_FormatoConservazione_Collection();
			
			// Apro la connessione con il DB
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			// The command is bound to a connection created here, so any connection already set on
			// cmd by the caller is replaced.
			cmd.Connection = cn;
			cn.Open();

	        // Prima riga da leggere per impostare totaleRighePerPaginazione
	        bool firstread = true;

			try
			{
				// Eseguo la query
				rd = cmd.ExecuteReader();
				while(rd.Read()) 
				{
					// Only the first row is checked for the total-count column, because a windowed
					// count carries the same value on every row.
					if (firstread)
					{
						firstread = false;

						// Se c'è la colonna "totaleRigheQuery" viene settata la proprietà totaleRighePerPaginazione, che andrà in binding per calcolare l'ultima pagina
						try { col.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"];}
						catch { /* Se non c'è la colonna "totaleRigheQuery" non si esegue nessun binding */ }
					}
					
					// Per ogni riga letta dal datareader, viene creato un oggetto di tipo AS_FormatoConservazione 
					col.Add(AS_FormatoConservazione.GetByReaderRow(rd));
				}
			}
			catch (System.Data.SqlClient.SqlException ex)
			{
                // Every failure is rethrown as a plain Exception with the original kept as
                // InnerException, so callers cannot catch SqlException directly.
                throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// The finally block closes the reader and connection on both success and error, so
				// the connection never outlives this call.
				if (rd != null && ! rd.IsClosed) rd.Close();

				cn.Close();
				cn.Dispose();
			}
			return col;
		}

			  /// <summary>
			  /// Metodo che restituisce un oggetto di tipo AS_FormatoConservazione, cercandolo per chiave primaria
			  /// </summary>
			  public static AS_FormatoConservazione GetByPk(
				  object par_ExtensionFile )
			  {
					    // Istanzio una collection di oggetti di tipo AS_FormatoConservazione 
						AS_FormatoConservazione_Query q = new AS_FormatoConservazione_Query();

                        // ExtensionFile is the primary key, so at most one row is expected; null
                        // is returned when none matches.
                        q.AddWhereUguale("ExtensionFile", par_ExtensionFile);
					  AS_FormatoConservazione_Collection col = q.GetCollection();
					  if (col.Count > 0)
					    return col[0];
					  else
						return null;

			  }



		/// <summary>
		/// Metodo privato che definisce i parametri utilizzati dai metodi di persistenza
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

		    SqlParameter pExtensionFile;
		    // A null property is sent as DBNull so the column is stored as NULL instead of the
		    // parameter being omitted.
		    if (_ExtensionFile == null) 
				pExtensionFile = new SqlParameter("@ExtensionFile", DBNull.Value);
			else 
				pExtensionFile = new SqlParameter("@ExtensionFile", _ExtensionFile);
			pExtensionFile.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pExtensionFile);

			SqlParameter pNomeformatoconservazione;
			if (_Nomeformatoconservazione == null) 
				pNomeformatoconservazione = new SqlParameter("@Nomeformatoconservazione", DBNull.Value);
			else 
				pNomeformatoconservazione = new SqlParameter("@Nomeformatoconservazione", _Nomeformatoconservazione);
			pNomeformatoconservazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pNomeformatoconservazione);
		}

		/// <summary>
		/// Metodo che definisce il comando di insert dell'oggetto corrente
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Length checks run before the command is built, so an over-long value throws here
			// rather than failing on the server.
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = @"INSERT INTO AS_FormatoConservazione(ExtensionFile, Nomeformatoconservazione) VALUES (@ExtensionFile, @Nomeformatoconservazione)";
			
			return cmd;
		}
		
		/// <summary>
		/// Metodo che esegue il comando di insert dell'oggetto corrente
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Metodo che definisce il comando di update dell'oggetto corrente
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// ExtensionFile is the key and appears only in the WHERE clause; changing it on a
			// loaded object updates no row, and the return value is 0.
			cmd.CommandText =   @"UPDATE AS_FormatoConservazione " +
                                @"SET Nomeformatoconservazione = @Nomeformatoconservazione " +
                                @"WHERE ExtensionFile = @ExtensionFile";

			return cmd;

		}

		/// <summary>
		/// Metodo che esegue il comando di update dell'oggetto corrente
		/// </summary>
		public int Update()
		{

			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Metodo che definisce il comando di cancellazione su DB dell'oggetto corrente
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter pExtensionFile;
			if (_ExtensionFile == null) 
				pExtensionFile = new SqlParameter("@ExtensionFile", DBNull.Value);
			else 
				pExtensionFile = new SqlParameter("@ExtensionFile", _ExtensionFile);
			pExtensionFile.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pExtensionFile);

      // No Verifica call here; the key is sent as it stands.
      cmd.CommandText = @"DELETE AS_FormatoConservazione WHERE ExtensionFile = @ExtensionFile";

			return cmd;
		}

		/// <summary>
		/// Metodo che esegue il comando di delete su DB dell'oggetto corrente
		/// </summary>
		public int Delete()
		{

      return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

    /// <summary>
    /// Metodo che salva su DB (INSERT o UPDATE) l'oggetto corrente
    /// </summary>
		public void Save()
		{
			// IsNew decides between INSERT and UPDATE; it is true for new objects and false for
			// ones loaded from the database.
			if (IsNew) Insert();
			else Update();
		}

    /// <summary>
    /// Metodo che definisce il comando di salvataggio su DB (INSERT o UPDATE) dell' oggetto corrente
    /// </summary>
    public SqlCommand GetSaveCommand()
    {
      if (IsNew) return GetInsertCommand();
      else return GetUpdateCommand();
    }

		/// <summary>
		/// Metodo che effettua controlli di validità e business sugli attributi dell'oggetto corrente
		/// </summary>
		private void Verifica()
		{
			// Limits must match GetLength and the column sizes: 50 characters each. Null and empty
			// pass.
			if (!string.IsNullOrEmpty(_ExtensionFile) && _ExtensionFile.Length > 50)
				throw new Exception("Campo ExtensionFile: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Nomeformatoconservazione) && _Nomeformatoconservazione.Length > 50)
				throw new Exception("Campo Nomeformatoconservazione: la lunghezza eccede i 50 caratteri consentiti");
		}


		/// <summary>
		/// Metodo statico per ottenere la lunghezza dei campi di tipo string di AS_FormatoConservazione
		/// </summary>
		public static int GetLength(string campo)
		{
			// Returns the maximum length for a string column, or -1 for an unknown name.
			switch (campo)
			{
				case "ExtensionFile":
					return 50;
				case "Nomeformatoconservazione":
					return 50;
				default:
					return -1;
			}
		}

		#endregion

	}

	/// <summary>
	/// Classe specializzata per la rappresentazione di una collection di oggetti di tipo AS_FormatoConservazione
	/// </summary>
	[Serializable()]
	public class AS_FormatoConservazione_Collection : System.Collections.Generic.List<AS_FormatoConservazione>
	{
        /// <summary>
        /// Holds the total row count for paging; stays 0 when the query provides no
        /// totaleRigheQuery column.
        /// </summary>
        private int _totaleRighePerPaginazione;

		/// <summary>
		/// Costruttore
		/// </summary>
		public AS_FormatoConservazione_Collection()
		{
		}

        /// <summary>
        /// Proprietà per esporre il TotaleRigheQuery del resultset generato con qualche count o over() 
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }

   /// <summary>
   /// Classe specializzata per il Databinding con datasource di tipo AS_FormatoConservazione
   /// </summary>
   public class AS_FormatoConservazione_Query : EntityQuery
  {

    /// <summary>
    /// Costruttore
    /// </summary>
    public AS_FormatoConservazione_Query() : base()
    {
		// The table is wrapped in a derived table with the same alias, so filters added by
		// EntityQuery can refer to columns by the table name.
		select = "SELECT * FROM (SELECT * FROM AS_FormatoConservazione) AS AS_FormatoConservazione";
        selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_FormatoConservazione) AS AS_FormatoConservazione";

        // Column types registered here are used when the query builds its parameters; a column
        // missing here has no declared type.
        EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();

	    c.Add("ExtensionFile", SqlDbType.NVarChar);
	    c.Add("Nomeformatoconservazione", SqlDbType.NVarChar);
	    
	    ColumnCollectionSqldbtype = c;

    }

    /// <summary>
    /// Metodo che restituisce una collezione di oggetti di tipo AS_FormatoConservazione
    /// </summary>
    public AS_FormatoConservazione_Collection GetCollection()
    {
      return AS_FormatoConservazione.GetByDataReader(GetSqlCommand());
    }

    /// <summary>
    /// Metodo Paginato che restituisce una collezione di oggetti di tipo AS_FormatoConservazione
    /// </summary>
    /// <param name="numPagina">Indica il numero di pagina da ritornare o null se ritornare tutte</param>
    /// <param name="dimPagina">Indica il numero di righe contenute nella pagina</param>
    /// <param name="ordineGriglia">Ordinamento della griglia da utilizzare per partizionare le righe</param>
    /// <returns>La collezione contentente le righe corrispondenti alla pagina richiesta</returns>
    public AS_FormatoConservazione_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
    {
        // numPagina null means every row is returned, per the parameter description.
        return AS_FormatoConservazione.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
    }
  }

}
