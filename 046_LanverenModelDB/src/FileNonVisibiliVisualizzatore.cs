/*
 * Maps rows of the FileNonVisibiliVisualizzatore table to objects and back. Reads start from
 * FileNonVisibiliVisualizzatore_Query, which builds a filtered command, and go to GetByDataReader,
 * which runs it on its own connection and builds one instance per row through GetByReaderRow;
 * GetByPk and GetByEsten each return the first such row or null. Writes build parameterised
 * commands from the instance fields after Verifica checks the string lengths. IsNew decides
 * between insert and update.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	 ///<Summary>
	 ///classe generata automaticamente: rappresenta la tabella FileNonVisibiliVisualizzatore
	 /// </Summary>
	 public class FileNonVisibiliVisualizzatore : EntityGeneric
	 {
		 public struct Columns
			 {
			 	public const string ID_FileNonVisibiliVisualizzatore = "ID_FileNonVisibiliVisualizzatore";
			 	public const string Descrizione = "Descrizione";
			 	public const string Estensione = "Estensione";
		 }

		 /// <summary>
		 /// Backing fields; AddParameters sends a null field as DBNull.
		 /// </summary>
		 private int? _ID_FileNonVisibiliVisualizzatore;
		 private string _Descrizione;
		 private string _Estensione;
		 private bool _IsNew;

		 public int? ID_FileNonVisibiliVisualizzatore
			 {
			 	get { return _ID_FileNonVisibiliVisualizzatore; }
			 	set { _ID_FileNonVisibiliVisualizzatore = value; }
		 }

	public string Descrizione
			 {
			 	get { return _Descrizione; }
			 	set { _Descrizione = value; }
		 }

	public string Estensione
			 {
			 	get { return _Estensione; }
			 	set { _Estensione = value; }
		 }

		 /// <summary>
		 /// Returns the key as a plain int; a null key converts to 0, and any conversion failure is
		 /// caught and also gives 0.
		 /// </summary>
		 public int NN_ID_FileNonVisibiliVisualizzatore
		 {
		 	get
		 	    { 
				 try 
				        { 
				            return Convert.ToInt32(_ID_FileNonVisibiliVisualizzatore); 
				        } 
				        catch 
				        { 
				            return 0; 
				        }
		    }
		 }
		 public bool IsNew
			 {
			 	get { return _IsNew; }
			 	set { _IsNew = value; }
			 }
		 

		/// <summary>
		/// A fresh instance counts as new, so Save inserts it, while rows loaded by GetByReaderRow
		/// are marked not new.
		/// </summary>
		public FileNonVisibiliVisualizzatore()
		{
			_IsNew = true;	
		}
		/// <summary>
		/// Copies one reader row into a new instance, and a DBNull column leaves its field null.
		/// Columns are read by name, so the command must return all three.
		/// </summary>
		private static  FileNonVisibiliVisualizzatore GetByReaderRow(SqlDataReader rd)
		  	{
		  		FileNonVisibiliVisualizzatore row = new FileNonVisibiliVisualizzatore();
		  		 if (rd["ID_FileNonVisibiliVisualizzatore"] != System.DBNull.Value)
			 	{
		  			row.ID_FileNonVisibiliVisualizzatore = Convert.ToInt32(rd["ID_FileNonVisibiliVisualizzatore"]);
		  		}
		  		if (rd["Descrizione"] != System.DBNull.Value)
			 	{
		  			row.Descrizione = Convert.ToString(rd["Descrizione"]);
		  		}
		  		if (rd["Estensione"] != System.DBNull.Value)
			 	{
		  			row.Estensione = Convert.ToString(rd["Estensione"]);
		  		}
				row.IsNew = false;
		  		return row;
		  	}

		  	public static FileNonVisibiliVisualizzatore_Collection GetAllCollection()
		   	{
 				return GetByDataReader(new SqlCommand("SELECT * FROM FileNonVisibiliVisualizzatore "));
			}

			public static FileNonVisibiliVisualizzatore_Collection GetAllCollection_Ord(string ColsOrder)
		   	{
 				// ColsOrder passes through GetOrderBy, so an unknown column or direction throws
 				// ArgumentException before the query runs.
 				return GetByDataReader(new SqlCommand("SELECT * FROM FileNonVisibiliVisualizzatore ORDER BY " + GetOrderBy(ColsOrder) + " "));
			}

		    public static System.Data.DataTable GetAllDatatable()
		    {
		        return TnetSql.ExecuteReader("SELECT * FROM FileNonVisibiliVisualizzatore");
		    }

			public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		    {
 		       return TnetSql.ExecuteReader("SELECT * FROM FileNonVisibiliVisualizzatore ORDER BY " + GetOrderBy(ColsOrder) + " ");
		    }

			/// <summary>
			/// Accepts comma-separated "column [ASC|DESC]" entries, matched against the three
			/// Columns names ignoring case and brackets. Example: "estensione asc" becomes
			/// "[Estensione] ASC". Null or empty input, an unknown name, a bad direction or extra
			/// words throw ArgumentException.
			/// </summary>
			private static string GetOrderBy(string ColsOrder)
			{
				string[] colonne = { Columns.ID_FileNonVisibiliVisualizzatore, Columns.Descrizione, Columns.Estensione };
				List<string> parti = new List<string>();
				foreach (string voce in (ColsOrder ?? "").Split(','))
				{
					string[] token = voce.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
					string colonna = token.Length > 0 ? Array.Find(colonne, c => string.Equals(c, token[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) : null;
					bool direzioneValida = token.Length == 1 || (token.Length == 2 && (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)));
					if (colonna == null || !direzioneValida)
						throw new ArgumentException("Ordinamento non valido: " + voce.Trim(), "ColsOrder");
					parti.Add("[" + colonna + "]" + (token.Length == 2 ? " " + token[1].ToUpperInvariant() : ""));
				}
				return string.Join(", ", parti);
			}

		  	/// <summary>
		  	/// Runs the command on a new connection, replacing any connection the command had, and
		  	/// adds one instance per row. Errors while reading are rethrown as Exception with the
		  	/// original as inner exception, and the finally block closes the reader and the
		  	/// connection.
		  	/// </summary>
		  	public static FileNonVisibiliVisualizzatore_Collection GetByDataReader(SqlCommand cmd)
		  	{
		  		FileNonVisibiliVisualizzatore_Collection result = new FileNonVisibiliVisualizzatore_Collection();
		  		SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
		  		SqlDataReader rd = null;
		  		cmd.Connection = cn;
		  		cn.Open();
		  		bool totalCountGet = true;

		  		try
		  		{
		  			rd = cmd.ExecuteReader();
		  			while (rd.Read())
		  			{
						// Only the first row is checked for totaleRigheQuery; when the column is
						// missing the lookup throws, the error is swallowed and the count stays 0.
						if(totalCountGet)
				  		{
							totalCountGet=false;
				  			try
				  			{
				  				result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
				  			}
				  			catch
				  			{
                                // ignored
				  			}
				  		}
		  				result.Add(GetByReaderRow(rd));
		  			}
		  		}
		  		catch (SqlException ex)
		  		{
		  			throw new Exception(ex.Message, ex);
		  		}
		  		catch (Exception ex)
		  		{
		  			throw new Exception(ex.Message, ex);
		  		}
		  		finally
		  		{
		  			if (rd != null && !rd.IsClosed) rd.Close();
		  			cn.Close();
		  			cn.Dispose();
		  		}
		  		return result;
		  	}
		
			 /// <summary>
			 /// Filters the key column for equality and returns the first match, or null when no
			 /// row matches.
			 /// </summary>
			 public static FileNonVisibiliVisualizzatore GetByPk(object par_ID_FileNonVisibiliVisualizzatore)
		    {
		        FileNonVisibiliVisualizzatore_Query q = new FileNonVisibiliVisualizzatore_Query();
		                 q.AddWhereUguale(Columns.ID_FileNonVisibiliVisualizzatore, par_ID_FileNonVisibiliVisualizzatore);
		                FileNonVisibiliVisualizzatore_Collection result = q.GetCollection();
		        if (result.Count > 0)
		            return result[0];
		        return null;
		    }


			/// <summary>
			/// Adds all three parameters with explicit SQL types and maps null fields to DBNull;
			/// insert and update share it.
			/// </summary>
			private void AddParameters(SqlCommand cmd)
		  	{
		  		SqlParameter p;
		  		if (_ID_FileNonVisibiliVisualizzatore == null) {
		  			p = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", _ID_FileNonVisibiliVisualizzatore);
		  		}

				p.SqlDbType = SqlDbType.Int;
		  		cmd.Parameters.Add(p);

		  		if (_Descrizione == null) {
		  			p = new SqlParameter("@Descrizione", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@Descrizione", _Descrizione);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_Estensione == null) {
		  			p = new SqlParameter("@Estensione", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@Estensione", _Estensione);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

			}

			public SqlCommand GetInsertCommand()
		  	{
				 Verifica();
				SqlCommand cmd = new SqlCommand();
		  		AddParameters(cmd);
		  		// The key value comes from the instance, so ID_FileNonVisibiliVisualizzatore must
		  		// be set before inserting.
		  		cmd.CommandText = "INSERT INTO FileNonVisibiliVisualizzatore(ID_FileNonVisibiliVisualizzatore, Descrizione, Estensione) VALUES (@ID_FileNonVisibiliVisualizzatore, @Descrizione, @Estensione)";

		  		return cmd;
		  	}

			public int Insert()
		  	{
		  		return TnetSql.ExecuteNonQuery(GetInsertCommand());
		  	}

			public SqlCommand GetUpdateCommand()
		  	{
				 Verifica();
				SqlCommand cmd = new SqlCommand();
		  		AddParameters(cmd);
		  		// The key is used only in the WHERE clause, so the update targets the row with the
		  		// instance's id and never changes the id.
		  		cmd.CommandText = "UPDATE FileNonVisibiliVisualizzatore SET Descrizione = @Descrizione,Estensione = @Estensione WHERE ID_FileNonVisibiliVisualizzatore = @ID_FileNonVisibiliVisualizzatore";

		  		return cmd;
		  	}

			public int Update()
		  	{
		  		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		  	}

			/// <summary>
			/// Builds a delete keyed only on ID_FileNonVisibiliVisualizzatore; no length check is
			/// needed because no other field is sent.
			/// </summary>
			public  SqlCommand GetDeleteCommand()
		  	{
		  		SqlCommand cmd = new SqlCommand();
		  		SqlParameter p;
		  		if (_ID_FileNonVisibiliVisualizzatore == null) {
		  			p = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", _ID_FileNonVisibiliVisualizzatore);
		  		}

		  		p.SqlDbType = SqlDbType.Int;
		  		cmd.Parameters.Add(p);
		  		cmd.CommandText = "DELETE FileNonVisibiliVisualizzatore WHERE ID_FileNonVisibiliVisualizzatore = @ID_FileNonVisibiliVisualizzatore";

		  		return cmd;
		  	}

		  	public int Delete()
		  	{
		  		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		  	}

		  	/// <summary>
		  	/// Chooses Insert when IsNew is true and Update otherwise.
		  	/// </summary>
		  	public void Save()
		  	{
		  		if (IsNew) {
		  			Insert();
		  		}
		  		else {
		  			Update();
		  		}
		  	}
			/// <summary>
			/// Returns the command Save would choose without executing it or changing IsNew.
			/// </summary>
			public SqlCommand GetSaveCommand()
			{
				if (IsNew) return GetInsertCommand();
				else return GetUpdateCommand();
			}

		  	/// <summary>
		  	/// Limits Descrizione to 50 and Estensione to 10 characters, and null or empty values
		  	/// pass. Example: an 11-character extension throws before any command is built.
		  	/// </summary>
		  	private void Verifica()
		  	{
					if(!string.IsNullOrEmpty(_Descrizione) &&  _Descrizione.Length>50)
						throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
					if(!string.IsNullOrEmpty(_Estensione) &&  _Estensione.Length>10)
						throw new Exception("Campo Estensione: la lunghezza eccede i 10 caratteri consentiti");
			}

				/// <summary>
				/// Returns the limits that Verifica applies, matching the column name exactly; the
				/// key and any unknown name give -1.
				/// </summary>
				public static int GetLength(string campo)
				{
					if (campo == "Descrizione")
						return 50;
					if (campo == "Estensione")
						return 10;
				return -1;
				}



            /// <summary>
            /// Verifica se esiste un file con l'estensione passata come parametro--->abilitato alla visualizzazione
            /// </summary>
            public static FileNonVisibiliVisualizzatore GetByEsten(string par_Estensione)
            {
                // The search value is lower-cased and trimmed, so " PDF " is searched as "pdf". A
                // null argument throws NullReferenceException here, before any query runs.
                par_Estensione = par_Estensione.ToLower().Trim();

                FileNonVisibiliVisualizzatore_Query q = new FileNonVisibiliVisualizzatore_Query();
                q.AddWhereUguale(Columns.Estensione, par_Estensione);
                FileNonVisibiliVisualizzatore_Collection result = q.GetCollection();
                if (result.Count > 0)
                    return result[0];
                return null;
            }



        }
	/// <summary>
	/// Query type for this table; the base EntityQuery holds the filters and builds the commands
	/// that GetCollection and GetCollectionPaged hand to GetByDataReader.
	/// </summary>
	public class FileNonVisibiliVisualizzatore_Query:EntityQuery
		{

            public FileNonVisibiliVisualizzatore_Query():base()
			{
		 		// The table is wrapped in a derived table aliased with its own name, so filters
		 		// added by the base class refer to its columns through that alias.
		 		this.select = "SELECT * FROM (SELECT * FROM FileNonVisibiliVisualizzatore) AS FileNonVisibiliVisualizzatore";
		 		this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FileNonVisibiliVisualizzatore) AS FileNonVisibiliVisualizzatore";

				// Maps each column to its SqlDbType so the base class can type the parameter it
				// creates for each filter.
				EntityQuery_ColumnSqlDbType columnSqlDbType =  new EntityQuery_ColumnSqlDbType();
				columnSqlDbType.Add("ID_FileNonVisibiliVisualizzatore", SqlDbType.Int);
				columnSqlDbType.Add("Descrizione", SqlDbType.NVarChar);
				columnSqlDbType.Add("Estensione", SqlDbType.NVarChar);
				this.ColumnCollectionSqldbtype = columnSqlDbType; 
			}


			public FileNonVisibiliVisualizzatore_Collection GetCollection()
			    {
		  		 return FileNonVisibiliVisualizzatore.GetByDataReader(GetSqlCommand());
			}

			/// <summary>
			/// The paged command goes through the same reader, so TotaleRighePerPaginazione is set
			/// only when that command returns a totaleRigheQuery column.
			/// </summary>
			public FileNonVisibiliVisualizzatore_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string  ordineGriglia)
			{
		  		 return FileNonVisibiliVisualizzatore.GetByDataReader(GetSqlCommandPaged( numPagina,  dimPagina, ordineGriglia));
			}
		}

	
	/// <summary>
	/// List of entities that also carries the total row count read from the first row's
	/// totaleRigheQuery column, or 0 when that column is absent.
	/// </summary>
	[Serializable()]
	public class FileNonVisibiliVisualizzatore_Collection: System.Collections.Generic.List<FileNonVisibiliVisualizzatore>
		{
		public FileNonVisibiliVisualizzatore_Collection(){}
				private int _totaleRighePerPaginazione;
				public  int TotaleRighePerPaginazione
					 {
					 	get { return _totaleRighePerPaginazione; }
					 	set { _totaleRighePerPaginazione = value; }
				}
		}
	}
