/*
 * Maps the NSO_Cartelle table to objects, reads rows and writes them back. Reads take one of three
 * paths: SQL Server builds an XML array with FOR XML RAW that is turned into a list, a
 * SqlDataReader loop fills a collection row by row, or TnetSql returns a DataTable. Writes build
 * parameterized INSERT, UPDATE and DELETE commands from the private fields through one shared
 * parameter builder, and a length check runs before insert and update. IsNew is the shared state:
 * the constructor sets it true, both list-building read paths set it false, and Save or
 * GetSaveCommand use it to choose INSERT or UPDATE. Caller-supplied ORDER BY text must pass a
 * column whitelist before it is joined into SQL.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// One row of NSO_Cartelle, with a nullable field for each nullable column; a null field is
    /// written to the database as DBNull and read back as null.
    /// </summary>
    public class NSO_Cartelle : EntityGeneric
    { 
        /// <summary>
        /// Key used in the WHERE clause of UPDATE and DELETE; INSERT sends it like any other
        /// column, so the caller sets it, for example from GetMaxCodice.
        /// </summary>
        private Int32 ? _idNsoCartella; 
        private String _DittaZalveNix; 
        private String _DescrizionePathCartella; 
        private String _PathCartella_In; 
        private String _PathCartella_Out; 
        private String _PathCartella_Out_Err; 
        private String _PathCartella_Log; 
        private Boolean ? _IsImpersonate; 
        /// <summary>
        /// Chooses INSERT (true) or UPDATE (false) in Save; true after construction, false after
        /// loading through the reader or XML paths.
        /// </summary>
        private Boolean _IsNew;  
        
        #region "Public properties"
        public Int32 ? idNsoCartella
        {
            get
            { return _idNsoCartella; }
            set
            {
                _idNsoCartella = value;
            }
        }
        public String DittaZalveNix
        {
            get
            { return _DittaZalveNix; }
            set
            {
                _DittaZalveNix = value;
            }
        }
        public String DescrizionePathCartella
        {
            get
            { return _DescrizionePathCartella; }
            set
            {
                _DescrizionePathCartella = value;
            }
        }
        public String PathCartella_In
        {
            get
            { return _PathCartella_In; }
            set
            {
                _PathCartella_In = value;
            }
        }
        public String PathCartella_Out
        {
            get
            { return _PathCartella_Out; }
            set
            {
                _PathCartella_Out = value;
            }
        }
        public String PathCartella_Out_Err
        {
            get
            { return _PathCartella_Out_Err; }
            set
            {
                _PathCartella_Out_Err = value;
            }
        }
        public String PathCartella_Log
        {
            get
            { return _PathCartella_Log; }
            set
            {
                _PathCartella_Log = value;
            }
        }
        public Boolean ? IsImpersonate
        {
            get
            { return _IsImpersonate; }
            set
            {
                _IsImpersonate = value;
            }
        }
        #region "Convenience property"
        
        /// <summary>
        /// A null id gives 0: the nullable is boxed to a null object, and Convert.ToInt32(object)
        /// returns 0 for null; the catch also falls back to 0.
        /// </summary>
        public Int32 NN_idNsoCartella
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_idNsoCartella);
                } 
				catch
                {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Same pattern as NN_idNsoCartella: a null flag boxes to a null object, which
        /// Convert.ToBoolean turns into false.
        /// </summary>
        public Boolean NN_IsImpersonate
        {
            get
            {
                try
                {
                    return Convert.ToBoolean(_IsImpersonate);
                } 
				catch
                {
                    return false;
                }
            }
        }
        /// <summary>
        /// Public so callers can switch the write mode; setting it false on a new object makes Save
        /// issue UPDATE WHERE idNsoCartella = the current id.
        /// </summary>
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        } 
        #endregion  
        
        #endregion  
        
        #region "Constructors" 

        public NSO_Cartelle() 
        {
            _IsNew = true;
        } 
        #endregion  
        
        #region "Metodi di Accesso ai dati - GET"
        
        public static List<NSO_Cartelle> GetBySerialization(String sql)
        {
            
			return GetBySerialization(new SqlCommand(sql));
			
        }
        
        /// <summary>
        /// The command is changed in place: its text is wrapped, so the same SqlCommand passed
        /// twice would be wrapped twice. The given text must be a SELECT that still parses with FOR
        /// XML RAW ('NSO_Cartelle'), ELEMENTS appended and inside parentheses.
        /// </summary>
        public static List<NSO_Cartelle> GetBySerialization(SqlCommand cmd)
        {
            
			// ELEMENTS makes each column a child element named after the column, which matches the
			// property names; NULL columns are left out, so those properties stay null. With zero
			// rows the subquery is NULL, ISNULL turns it into an empty string, and the result is
			// an empty ArrayOfNSO_Cartelle root, which is the root name XmlSerializer uses by
			// default for List<NSO_Cartelle>.
			cmd.CommandText = "SELECT '<ArrayOfNSO_Cartelle>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('NSO_Cartelle'), ELEMENTS), '') + '</ArrayOfNSO_Cartelle>' array";
            String xml = Convert.ToString(TnetSql.ExecuteScalar(cmd));
            List<NSO_Cartelle> res = (List<NSO_Cartelle>)TnetByteArray.StringToObject(typeof(List<NSO_Cartelle>), xml);
            // Every loaded row already exists in the table, so Save on it must update rather than
            // insert.
            res.ForEach(a => a.IsNew = false);
            return res;
        }
        
        public static List<NSO_Cartelle> GetBySerializationNoTimeout(String sql)
        {
            
			return GetBySerializationNoTimeout(new SqlCommand(sql));
			
        }
        
        /// <summary>
        /// Same as the other GetBySerialization overload, except that the scalar runs through
        /// TnetSql.ExecuteScalarNoTimeout.
        /// </summary>
        public static List<NSO_Cartelle> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            
			cmd.CommandText = "SELECT '<ArrayOfNSO_Cartelle>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('NSO_Cartelle'), ELEMENTS), '') + '</ArrayOfNSO_Cartelle>' array";
            String xml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
            List<NSO_Cartelle> res = (List<NSO_Cartelle>)TnetByteArray.StringToObject(typeof(List<NSO_Cartelle>), xml);
            res.ForEach(a => a.IsNew = false);
            return res;
        }
        
        
        /// <summary>
        /// Reads columns by name, so the reader must expose all eight columns or the indexer
        /// throws. Extra columns such as totaleRigheQuery are ignored. A DBNull leaves the matching
        /// property null.
        /// </summary>
        private static NSO_Cartelle GetByReaderRow(SqlDataReader rd)
        {
            NSO_Cartelle objNSO_Cartelle = new NSO_Cartelle();
            if (rd["idNsoCartella"] != DBNull.Value)
            {
                objNSO_Cartelle.idNsoCartella = Convert.ToInt32(rd["idNsoCartella"]);
            } 

            if (rd["DittaZalveNix"] != DBNull.Value)
            {
                objNSO_Cartelle.DittaZalveNix = Convert.ToString(rd["DittaZalveNix"]);
            } 

            if (rd["DescrizionePathCartella"] != DBNull.Value)
            {
                objNSO_Cartelle.DescrizionePathCartella = Convert.ToString(rd["DescrizionePathCartella"]);
            } 

            if (rd["PathCartella_In"] != DBNull.Value)
            {
                objNSO_Cartelle.PathCartella_In = Convert.ToString(rd["PathCartella_In"]);
            } 

            if (rd["PathCartella_Out"] != DBNull.Value)
            {
                objNSO_Cartelle.PathCartella_Out = Convert.ToString(rd["PathCartella_Out"]);
            } 

            if (rd["PathCartella_Out_Err"] != DBNull.Value)
            {
                objNSO_Cartelle.PathCartella_Out_Err = Convert.ToString(rd["PathCartella_Out_Err"]);
            } 

            if (rd["PathCartella_Log"] != DBNull.Value)
            {
                objNSO_Cartelle.PathCartella_Log = Convert.ToString(rd["PathCartella_Log"]);
            } 

            if (rd["IsImpersonate"] != DBNull.Value)
            {
                objNSO_Cartelle.IsImpersonate = Convert.ToBoolean(rd["IsImpersonate"]);
            } 
  
      
            objNSO_Cartelle.IsNew = false;
            return objNSO_Cartelle;
        }
        
        public static NSO_Cartelle_Collection GetAllCollection()
        {
            
            return
                NSO_Cartelle.GetByDataReader(new SqlCommand("SELECT * FROM NSO_Cartelle "));
        }
        
        /// <summary>
        /// ColsOrder is checked by VerificaOrdinamento before it is joined into the SQL text. An
        /// empty or invalid value throws ArgumentException, and no query runs.
        /// </summary>
        public static NSO_Cartelle_Collection GetAllCollection_Ord(String ColsOrder)
        {
            
            return
                NSO_Cartelle.GetByDataReader(new SqlCommand("SELECT * FROM NSO_Cartelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Whitelist check on ORDER BY text; it returns the input unchanged or throws. Example:
        /// "DittaZalveNix desc, [idNsoCartella]" splits into "DittaZalveNix desc", a known name
        /// with DESC, and " [idNsoCartella]", whose brackets are stripped to a known name, so it
        /// passes. "idNsoCartella;" fails the name lookup, and a trailing comma leaves an empty
        /// part that throws.
        /// </summary>
        private static string VerificaOrdinamento(String ColsOrder)
        {
            if (string.IsNullOrWhiteSpace(ColsOrder))
            {
                throw new ArgumentException("Ordinamento non specificato", "ColsOrder");
            }
            // Column names compare case-insensitively, so "dittazalvenix" is accepted and passed
            // on as written.
            HashSet<string> colonne = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            {
                Columns.idNsoCartella, Columns.DittaZalveNix, Columns.DescrizionePathCartella, Columns.PathCartella_In,
                Columns.PathCartella_Out, Columns.PathCartella_Out_Err, Columns.PathCartella_Log, Columns.IsImpersonate
            };
            foreach (string parte in ColsOrder.Split(','))
            {
                // Each comma-separated part may only be a column name followed by an optional
                // direction; a third token, such as a second word, is rejected.
                string[] tokens = parte.Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length == 0 || tokens.Length > 2)
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
                }
                string nome = tokens[0];
                // Only one pair of outer brackets is removed, and only when something is inside
                // them; "[]" stays as it is and then fails the lookup.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
                {
                    nome = nome.Substring(1, nome.Length - 2);
                }
                if (!colonne.Contains(nome))
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
                }
                if (tokens.Length == 2 && !string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
                }
            }
            return ColsOrder;
        }
        
        public static DataTable GetAllDatatable()
        {
            
			return TnetSql.ExecuteReader("SELECT * FROM NSO_Cartelle");
        }
        
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            
			// Same whitelist as GetAllCollection_Ord; a bad ColsOrder throws before TnetSql is
			// called.
			return TnetSql.ExecuteReader("SELECT * FROM NSO_Cartelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        
        /// <summary>
        /// Opens its own connection from TnetSql.ConnectionString and replaces any connection
        /// already set on cmd. Rows are mapped one by one through GetByReaderRow. SQL and other
        /// errors are rethrown as plain Exception with the same message and the original as inner
        /// exception. The finally block closes the reader and the connection whether the loop ends
        /// or throws.
        /// </summary>
        public static NSO_Cartelle_Collection GetByDataReader(SqlCommand cmd)
        {
            NSO_Cartelle_Collection nSO_CartelleColl = new NSO_Cartelle_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader dr = null;
            cmd.Connection = conn;
            conn.Open();
            bool firstInCollection = true;
            try
            {
                dr = cmd.ExecuteReader();
                while (dr.Read())
                {

                    // The paging total is read only from the first row, because a paged query
                    // repeats the same count on every row.
                    if (firstInCollection)
                    {
                        firstInCollection = false;
                        try
                        {
                            // The (int) cast needs an int column; if the column is missing or
                            // holds another type, the error is swallowed and the total stays 0.
                            nSO_CartelleColl.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }

                    nSO_CartelleColl.Add(GetByReaderRow(dr));
                }
            }
            catch (SqlException sqlEx)
            { 
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
                conn.Close();
                conn.Dispose();
            }
            return nSO_CartelleColl;
        }
        
        /// <summary>
        /// Returns the first row whose idNsoCartella equals the argument, or null when none match;
        /// the filter is built by NSO_Cartelle_Query.
        /// </summary>
        public static NSO_Cartelle GetByPk(object par_idNsoCartella)
        {
            NSO_Cartelle_Query query = new NSO_Cartelle_Query();
            query.AddWhereUguale("idNsoCartella", par_idNsoCartella);
            NSO_Cartelle_Collection nSO_CartelleColl = query.GetCollection();
            if (nSO_CartelleColl.Count > 0)
            {
                return nSO_CartelleColl[0];
            } 
            return null;
        }  
        #endregion  
        
        #region "Operatori Modifica Dati"
		
        /// <summary>
        /// Adds all eight parameters in one fixed set, for INSERT and UPDATE alike; the names must
        /// match the placeholders in both command texts. A null field becomes DBNull, and the
        /// SqlDbType is set explicitly after construction so that null values also carry a type.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parametro;
            if (this._idNsoCartella == null)
            {
                parametro = new SqlParameter("@idNsoCartella", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@idNsoCartella", this._idNsoCartella);
            }
            parametro.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parametro);
            if (this._DittaZalveNix == null)
            {
                parametro = new SqlParameter("@DittaZalveNix", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@DittaZalveNix", this._DittaZalveNix);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._DescrizionePathCartella == null)
            {
                parametro = new SqlParameter("@DescrizionePathCartella", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@DescrizionePathCartella", this._DescrizionePathCartella);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._PathCartella_In == null)
            {
                parametro = new SqlParameter("@PathCartella_In", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@PathCartella_In", this._PathCartella_In);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._PathCartella_Out == null)
            {
                parametro = new SqlParameter("@PathCartella_Out", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@PathCartella_Out", this._PathCartella_Out);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._PathCartella_Out_Err == null)
            {
                parametro = new SqlParameter("@PathCartella_Out_Err", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@PathCartella_Out_Err", this._PathCartella_Out_Err);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._PathCartella_Log == null)
            {
                parametro = new SqlParameter("@PathCartella_Log", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@PathCartella_Log", this._PathCartella_Log);
            }
            parametro.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parametro);
            if (this._IsImpersonate == null)
            {
                parametro = new SqlParameter("@IsImpersonate", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@IsImpersonate", this._IsImpersonate);
            }
            parametro.SqlDbType = SqlDbType.Bit;
            cmd.Parameters.Add(parametro);
        }
		
        /// <summary>
        /// Verifica runs first, so an over-long value throws before any command exists. The command
        /// has no connection; Insert passes it to TnetSql.ExecuteNonQuery.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO NSO_Cartelle(idNsoCartella, DittaZalveNix, DescrizionePathCartella, PathCartella_In, PathCartella_Out, PathCartella_Out_Err, PathCartella_Log, IsImpersonate) VALUES (@idNsoCartella, @DittaZalveNix, @DescrizionePathCartella, @PathCartella_In, @PathCartella_Out, @PathCartella_Out_Err, @PathCartella_Log, @IsImpersonate)";
            return cmd;
        }
        
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        
        /// <summary>
        /// Every non-key column is overwritten, so a field left null sets its column to NULL. If no
        /// row has this id, no row changes and no error is raised here.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "UPDATE NSO_Cartelle SET " +
            "DittaZalveNix = @DittaZalveNix," +
            "DescrizionePathCartella = @DescrizionePathCartella," +
            "PathCartella_In = @PathCartella_In," +
            "PathCartella_Out = @PathCartella_Out," +
            "PathCartella_Out_Err = @PathCartella_Out_Err," +
            "PathCartella_Log = @PathCartella_Log," +
            "IsImpersonate = @IsImpersonate" +
            " WHERE idNsoCartella = @idNsoCartella";
            return cmd;
        }
        
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        
        /// <summary>
        /// Does not run Verifica, because only the key is sent. A null id goes as DBNull, and under
        /// SQL's default null comparison "= NULL" matches no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter parametro;
            if (this._idNsoCartella == null)
            {
                parametro = new SqlParameter("@idNsoCartella", DBNull.Value);
            }
            else
            {
                parametro = new SqlParameter("@idNsoCartella", this._idNsoCartella);
            }
            parametro.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parametro);
            cmd.CommandText = "DELETE NSO_Cartelle WHERE idNsoCartella = @idNsoCartella";
            return cmd;
        }
        
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        
        /// <summary>
        /// IsNew is not changed here, so after an insert it stays true and a second Save inserts
        /// again unless the caller clears it.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }
        
        /// <summary>
        /// Builds the same command Save would run, without running it; Verifica exceptions
        /// therefore come from this call.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }
		
        /// <summary>
        /// Limits match GetLength: 20 for DittaZalveNix, 255 for DescrizionePathCartella, 1000
        /// for each path. Null or empty values always pass.
        /// </summary>
        private void Verifica()
        {
            // Checks run in field order and the first field over its limit throws; for example, a
            // 21-character DittaZalveNix fails here, and the later fields are never checked.
            if (!string.IsNullOrEmpty(_DittaZalveNix) && _DittaZalveNix.Length > 20)
            {
                throw new Exception("Campo DittaZalveNix: la lunghezza eccede i 20 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_DescrizionePathCartella) && _DescrizionePathCartella.Length > 255)
            {
                throw new Exception("Campo DescrizionePathCartella: la lunghezza eccede i 255 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_PathCartella_In) && _PathCartella_In.Length > 1000)
            {
                throw new Exception("Campo PathCartella_In: la lunghezza eccede i 1000 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_PathCartella_Out) && _PathCartella_Out.Length > 1000)
            {
                throw new Exception("Campo PathCartella_Out: la lunghezza eccede i 1000 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_PathCartella_Out_Err) && _PathCartella_Out_Err.Length > 1000)
            {
                throw new Exception("Campo PathCartella_Out_Err: la lunghezza eccede i 1000 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_PathCartella_Log) && _PathCartella_Log.Length > 1000)
            {
                throw new Exception("Campo PathCartella_Log: la lunghezza eccede i 1000 caratteri consentiti");
            }
        }

        /// <summary>
        /// Matches names exactly, so case matters. Returns -1 for unknown names and also for
        /// idNsoCartella and IsImpersonate, which have no length limit here.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "DittaZalveNix")
            {
                return 20;
            }
            if (campo == "DescrizionePathCartella")
            {
                return 255;
            }
            if (campo == "PathCartella_In")
            {
                return 1000;
            }
            if (campo == "PathCartella_Out")
            {
                return 1000;
            }
            if (campo == "PathCartella_Out_Err")
            {
                return 1000;
            }
            if (campo == "PathCartella_Log")
            {
                return 1000;
            }
            return -1;
        }		
		
        /// <summary>
        /// Returns the highest id plus one, or 1 on an empty table through isnull(...,0); for
        /// example, ids 3 and 7 give 8. It returns 0 if no row comes back or the value does not
        /// parse. The value is only read, not reserved.
        /// </summary>
        public static int GetMaxCodice()
        {
            DataTable dt = TnetSql.ExecuteReader("SELECT isnull (max(idNsoCartella),0)+1 AS massimo FROM [NSO_Cartelle] ");
            int i = 0;
            if (dt != null && dt.Rows.Count > 0)
            {
                int.TryParse(dt.Rows[0]["massimo"].ToString(), out i);
            }
            return i;
        }
        #endregion     
        #region "Campi di relazione tra tabelle"
        
        /// <summary>
        /// Returns every folder row for one DittaZalveNix, possibly none.
        /// </summary>
        public static NSO_Cartelle_Collection GetAllCollectionByDittaZalveNix(object par_DittaZalveNix)
        {
            NSO_Cartelle_Query query = new NSO_Cartelle_Query();
            query.AddWhereUguale("DittaZalveNix", par_DittaZalveNix);
            return query.GetCollection();
        } 
        #endregion     
    
        #region "Struttura di Ordinamento dei campi"
        /// <summary>
        /// Column-name constants; VerificaOrdinamento builds its ORDER BY whitelist from exactly
        /// these eight names.
        /// </summary>
        public struct Columns
        {
            public const string idNsoCartella = "idNsoCartella";
            public const string DittaZalveNix = "DittaZalveNix";
            public const string DescrizionePathCartella = "DescrizionePathCartella";
            public const string PathCartella_In = "PathCartella_In";
            public const string PathCartella_Out = "PathCartella_Out";
            public const string PathCartella_Out_Err = "PathCartella_Out_Err";
            public const string PathCartella_Log = "PathCartella_Log";
            public const string IsImpersonate = "IsImpersonate";
        }
        #endregion 
    }
    
    #region "Generic Collection"
    /// <summary>
    /// List of rows plus the paging total; only GetByDataReader sets TotaleRighePerPaginazione,
    /// from the first row's totaleRigheQuery column.
    /// </summary>
    [Serializable()]
    public class NSO_Cartelle_Collection : List<NSO_Cartelle>
    { 
        private int _totaleRighePerPaginazione;
        public NSO_Cartelle_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    } 
    #endregion     
}
