using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Validation fields
	/// </summary>
	public class Temi_Validation
	{

	
		#region constructors

		public Temi_Validation() { }

		#endregion
	}
	
	/// <summary>
	/// Class
	/// </summary>
	public class Temi:EntityGeneric
	{
		#region structure columns

		/// <summary>
		/// List of column names
		/// </summary>
		public struct Columns
		{
			public const string idTema = "idTema";
			public const string NomeRisorsa = "NomeRisorsa";
			public const string Descrizione = "Descrizione";
			public const string IsTemaScuro = "IsTemaScuro";
		}        

		#endregion
        
		#region private member

        private int? _idTema;
        private string _NomeRisorsa;
        private string _Descrizione;
        private bool? _IsTemaScuro;
		private bool _IsNew;
		
		#endregion
        
		#region public properties

        public int? idTema
        {
            get { return _idTema; }
            set { _idTema = value; }
        }
        public string NomeRisorsa
        {
            get { return _NomeRisorsa; }
            set { _NomeRisorsa = value; }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        public bool? IsTemaScuro
        {
            get { return _IsTemaScuro; }
            set { _IsTemaScuro = value; }
        }
        
        public int NN_idTema
        {
            get
            {
                // Convert.ToInt32 of a null int? gives 0, so a missing id reads as 0 and not as an
                // error.
                try{return Convert.ToInt32(_idTema);}catch{return 0;}
            }
        }
        public bool NN_IsTemaScuro
        {
            get
            {
                // A null IsTemaScuro reads as false here.
                try{return Convert.ToBoolean(_IsTemaScuro);}catch{return false;}
            }
        }
        
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		#region constructors

		public Temi()
		{
			_IsNew = true;
			// New instances default to the dark theme. An INSERT therefore sends 1 for IsTemaScuro
			// unless the caller changes it.
			this._IsTemaScuro = true;
        }

		#endregion 
        
		#region private methods

		private static Temi GetByReaderRow(SqlDataReader rd)
		{

			Temi t = new Temi();
			// DBNull columns leave the property at its constructor default, except IsTemaScuro,
			// which is set to null.
			if (rd["idTema"] != System.DBNull.Value)
				t.idTema = Convert.ToInt32(rd["idTema"]);
			if (rd["NomeRisorsa"] != System.DBNull.Value)
				t.NomeRisorsa = Convert.ToString(rd["NomeRisorsa"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				t.Descrizione = Convert.ToString(rd["Descrizione"]);
			if (rd["IsTemaScuro"] != System.DBNull.Value)
				t.IsTemaScuro = Convert.ToBoolean(rd["IsTemaScuro"]);
			else
				t.IsTemaScuro = null;
			// Rows loaded from the database are marked as existing, so Save issues an UPDATE
			// instead of an INSERT.
			t.IsNew = false;
			return t;
		}

		#endregion

		#region public methods

		/// <summary>
		/// Retrieves a collection of all items
		/// </summary>
		/// <returns>Collection Temi</returns>
		public static Temi_Collection GetAllCollection()
		{
			return Temi.GetByDataReader(new SqlCommand("SELECT * FROM Temi "));
			
		}
				
				
		/// <summary>
		/// Retrieves a collection of all items. Ordered by parameter ColsOrder
		/// </summary>
		/// <param name="ColsOrder">String containing what columns are used for ordering
		/// ex: <code> dr["ColsOrder"] = "CODICE,DESCRIZIONE" </code></param>
		/// <returns>Collection Temi</returns>
		public static Temi_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The ORDER BY list is concatenated into the SQL text because column names cannot be
			// parameters. That is why it passes through CheckColsOrder first.
			return Temi.GetByDataReader(new SqlCommand("SELECT * FROM Temi ORDER BY " + CheckColsOrder(ColsOrder) + " "));
			
		}
				
				
		/// <summary>
		/// Retrieves a collection of all items
		/// </summary>
		/// <returns>Datatable</returns>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Temi");
		}


		/// <summary>
		/// Retrieves a collection of all items. Ordered by parameter ColsOrder
		/// </summary>
		/// <param name="ColsOrder">String containing what columns are used for ordering
		/// ex: <code> dr["ColsOrder"] = "CODICE,DESCRIZIONE" </code></param>
		/// <returns>Datatable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// This uses the same ORDER BY concatenation and the same CheckColsOrder check as the
			// collection variant.
			return TnetSql.ExecuteReader("SELECT * FROM Temi ORDER BY " + CheckColsOrder(ColsOrder) + " ");

		}



		/// <summary>
		/// Dynamically fills a collection based upon a
		/// SQL command passed in as an argument
		/// </summary>
		/// <param name="cmd">SQLCommand</param>
		/// <returns>Collection Temi</returns>
		public static Temi_Collection GetByDataReader(SqlCommand cmd)
		{
			Temi_Collection  Col = new Temi_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			// The connection is opened before the try block. If Open throws, the finally block
			// never runs, and the new SqlConnection is left undisposed.
			conn.Open();
            bool primaEntrata = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
				    if (primaEntrata)
				    {
				        primaEntrata = false;
				        try
				        {
				            // Every page-count slot is set to zero on the first row only. An empty
				            // result leaves it at its default, which is also zero.
				            Col.TotaleRighePerPaginazione = 0;
				        }
				        catch { }
				    }
					Col.Add(GetByReaderRow(rd));
				}
				
			}
			catch (SqlException ex)
			{
				// Any failure, SQL or otherwise, is rethrown as a plain Exception with the
				// original kept as InnerException. Callers that catch SqlException directly will
				// not see it here.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}

			finally
			{
				// The finally block closes the reader before the connection. The connection is
				// closed and disposed even when ExecuteReader or a row conversion throws.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return Col;
		}

		
		
		/// <summary>
		/// Searches for the item that matching by PK items
		/// </summary>
		/// <param name="par_idTema"></param>
		/// <returns>Oggetto Temi</returns>
		public static Temi GetByPk(object par_idTema)
		{
				
			Temi_Query q = new Temi_Query();
			q.AddWhereUguale(Columns.idTema, par_idTema);
							

			// When no row matches, this returns null.
			Temi_Collection c = q.GetCollection();
			if (c.Count > 0)
				// if more then one, result is not certain
				return c[0];
			else
				return null;
			

		}
		
		/// <summary>
		/// Parameters are always added in the same fixed set of four. Both INSERT and UPDATE
		/// reference all of them by name, so removing one breaks both statements. Null values are
		/// sent as DBNull with an explicit SqlDbType.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter prm_idTema;
			if (!_idTema.HasValue)
			{
				prm_idTema= new SqlParameter("@idTema", System.DBNull.Value);
			}
			else
			    {
				prm_idTema= new SqlParameter("@idTema", _idTema);
			    }

			prm_idTema.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_idTema);
			SqlParameter prm_NomeRisorsa;
			if (_NomeRisorsa == null)
			{
				prm_NomeRisorsa= new SqlParameter("@NomeRisorsa", System.DBNull.Value);
			}
			else
			    {
				prm_NomeRisorsa= new SqlParameter("@NomeRisorsa", _NomeRisorsa);
			    }

			prm_NomeRisorsa.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_NomeRisorsa);
			SqlParameter prm_Descrizione;
			if (_Descrizione == null)
			{
				prm_Descrizione= new SqlParameter("@Descrizione", System.DBNull.Value);
			}
			else
			    {
				prm_Descrizione= new SqlParameter("@Descrizione", _Descrizione);
			    }

			prm_Descrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_Descrizione);
			SqlParameter prm_IsTemaScuro;
			if (!_IsTemaScuro.HasValue)
			{
				prm_IsTemaScuro= new SqlParameter("@IsTemaScuro", System.DBNull.Value);
			}
			else
			    {
				prm_IsTemaScuro= new SqlParameter("@IsTemaScuro", _IsTemaScuro);
			    }

			prm_IsTemaScuro.SqlDbType = SqlDbType.Bit;
			cmd.Parameters.Add(prm_IsTemaScuro);
		}

		public SqlCommand GetInsertCommand()
		{
			// Validation runs before the command is built. Lengths over 50 throw here and never
			// reach the server.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// idTema is supplied by the caller and not generated. A null id is sent as DBNull.
			cmd.CommandText = @"INSERT INTO Temi(idTema, NomeRisorsa, Descrizione, IsTemaScuro) VALUES (@idTema, @NomeRisorsa, @Descrizione, @IsTemaScuro)";
			return cmd;
		}
		
		/// <summary>
		/// Insert
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The WHERE clause matches on @idTema. If idTema is null, no row matches and the
			// method returns 0 affected rows.
			cmd.CommandText = @"UPDATE Temi SET NomeRisorsa = @NomeRisorsa,Descrizione = @Descrizione,IsTemaScuro = @IsTemaScuro WHERE idTema = @idTema";
			return cmd;
		}
		
		/// <summary>
		/// Update
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter prm_idTema;
			if (!_idTema.HasValue)
			{
				prm_idTema= new SqlParameter("@idTema", System.DBNull.Value);
			}
			else
			    {
				prm_idTema= new SqlParameter("@idTema", _idTema);
			    }

			prm_idTema.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_idTema);
			// With a null idTema, "= NULL" matches nothing, so no row is deleted.
			cmd.CommandText = @"DELETE Temi WHERE idTema = @idTema";
			return cmd;
		}

		/// <summary>
		/// Elimina
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Insert oppure Update in base alla IsNew()
		/// </summary>
		public void Save()
		{
			// The Insert/Update choice depends only on IsNew. The affected-row count is discarded,
			// so an UPDATE that matched 0 rows goes unnoticed.
			if (IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
        
		/// <summary>
		/// Verifica esistenza errori sui campi prima del salvataggio
		/// </summary>
		private void Verifica()
		{
            
		   	// NomeRisorsa
			if (!string.IsNullOrEmpty(_NomeRisorsa) && _NomeRisorsa.Length > 50)
			{
				throw new Exception("Campo NomeRisorsa: la lunghezza eccede i 50 caratteri consentiti");
			}

		   	// Descrizione
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 50)
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
			}

		}

		#endregion
        
        #region support methods

        
        /// <summary>
        /// This returns the maximum length for the NomeRisorsa and Descrizione columns, 50 each,
        /// matching Verifica. Any other name returns -1. The match is exact and case-sensitive.
        /// </summary>
        public static int GetLength(string campo)
        {
        
        	// NomeRisorsa
			if (campo=="NomeRisorsa")
				return 50;

        	// Descrizione
			if (campo=="Descrizione")
				return 50;

			return -1;
		}

		/// <summary>
		/// Accepts only column names (plain, dotted or bracketed), each optionally followed by ASC or DESC, in an ORDER BY list
		/// </summary>
		private static string CheckColsOrder(string ColsOrder)
		{
			// A null or empty list is returned unchanged. The caller then appends "ORDER BY " with
			// nothing after it, so the SQL fails at the server, not here. Any other input must be
			// a comma-separated list of column names (plain, dotted or bracketed), each optionally
			// followed by ASC or DESC, or ArgumentException is thrown.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Elenco colonne di ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}


	    #endregion 

    }//End of class Temi

	#region Temi_Collection

    [Serializable()]
	public class Temi_Collection : System.Collections.Generic.List<Temi>
	{
        #region private members

        private int _totaleRighePerPaginazione;
        #endregion

        #region constructor
        /// <summary>
		/// Costruttore di default
		/// </summary>
		public Temi_Collection() { }
        #endregion

        #region public properties

	    public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
        #endregion
	}
	#endregion

	#region class Temi_Query
	public class Temi_Query : EntityQuery
	{
		#region constructor
		
		/// <summary>
		/// Costruttore
		/// </summary>
		public Temi_Query():base()
		{
		
			// The inner query is aliased as Temi, so filters added by the base query can still
			// refer to columns as Temi.column.
			this.select =  @"SELECT * FROM (SELECT * FROM Temi) AS Temi";
			this.selectTop1 =  @"SELECT * FROM (SELECT Top 1 * FROM Temi) AS Temi";
            EntityQuery_ColumnSqlDbType p = new EntityQuery_ColumnSqlDbType();
			// These SqlDbTypes should stay in step with the types set in AddParameters, so that
			// query filters and save commands type the same columns alike.
			p.Add("idTema", SqlDbType.Int);
			p.Add("NomeRisorsa", SqlDbType.NVarChar);
			p.Add("Descrizione", SqlDbType.NVarChar);
			p.Add("IsTemaScuro", SqlDbType.Bit);
			ColumnCollectionSqldbtype = p;
		   
		}

		#endregion
		
		/// <summary>
		/// Esegue la query e ritorna la collezione definito dalla query
		/// </summary>
		/// <returns>Collection</returns>
		public Temi_Collection GetCollection()
		{
			return Temi.GetByDataReader(GetSqlCommand());
		}

        public Temi_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return Temi.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
	}
	#endregion

}//End of namespace 
