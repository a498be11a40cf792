/*
 * Maps rows of the DIFF_Schedulazione table to objects and back. Static readers run a SELECT, turn
 * each row into an instance through GetByReaderRow and gather the instances in a
 * DIFF_Schedulazione_Collection. Instance methods build parameterized INSERT, UPDATE and DELETE
 * commands from the private fields, with Verifica checking string lengths against GetLength before
 * insert or update. The IsNew flag, true after construction and false after loading from a reader,
 * decides whether Save and GetSaveCommand insert or update. A narrower pair,
 * GetUtentiAggiornamento and GetUpdateCommandAggiornaPwd, reads and writes only Id and Password,
 * and all database access goes through TnetSql or through GetByDataReader's own connection.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using Lanveren.Model.DB;
using System.Globalization;
using System.Data;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Each instance carries one row's values in private fields, exposed through read/write
    /// properties and through NN_ read-only views that never return null; static members handle
    /// queries and column metadata (GetLength, Columns).
    /// </summary>
    public class DIFF_Schedulazione : EntityGeneric
    {
        #region "Fields"
        
        private int? _Id;
        private string _Login;
        private string _Password;
        private DateTime? _DataIni;
        private DateTime? _DataFine;
        private string _DittaBF;
        private string _OggettoBusiness;
        private string _ElencoTipiDoc;
        private string _CODINI;
        private string _codFine;
        private string _assMultipla;
        private string _Bus_To_BF;
        private string _BF_To_Bus;
        private int? _GiorniBefore;
        /// <summary>
        /// True from the constructor and set false only by GetByReaderRow, or by a caller through
        /// the IsNew setter; Save and GetSaveCommand branch on it, and Insert does not reset it.
        /// </summary>
        private bool _IsNew;
        #endregion
        
         public DIFF_Schedulazione()
        {
            // The defaults below are what a row read from the database keeps for any column that
            // comes back as DBNull, because GetByReaderRow starts from this constructor.
            _IsNew = true;
            // Valori di Default
            _Login = "";
            _Password = "";
            // Parsed with the it-IT culture, so both strings are read day first; the second string
            // only parses under a day-first order and would throw if the culture were switched to
            // one that reads month first.
            _DataIni = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            _DataFine = DateTime.Parse("31/12/2099", new CultureInfo("it-IT", false));
            _DittaBF = "";
            _OggettoBusiness = "";
            _ElencoTipiDoc = "";
            _CODINI = "";
            _codFine = "";
            // These three flags have a length limit of 1 in GetLength, and the defaults fit that
            // limit, so Verifica accepts a new instance as built.
            _assMultipla = "N";
            _Bus_To_BF = "S";
            _BF_To_Bus = "S";
            _GiorniBefore = 0;
            

        }
    /// <summary>
        /// 
		/// Restituisce una nuova istanza della classe 'Entity' a partire da una riga o riga di tabella 
		/// </summary>
	    private static DIFF_Schedulazione GetByReaderRow(SqlDataReader rd)
        {
			// Starting from a fresh instance means a DBNull column keeps the constructor default
			// instead of becoming null: a NULL DataFine reads back as the default end date and a
			// NULL Login as an empty string. Every column named below must exist in the result
			// set, since the reader's indexer throws for a missing name, so queries feeding this
			// must return all these columns, as SELECT * does.
			DIFF_Schedulazione myent = new DIFF_Schedulazione();
            if (rd["Id"] != DBNull.Value)
            {
                myent.Id = Convert.ToInt32(rd["Id"]);
            }
            
            if (rd["Login"] != DBNull.Value)
            {
                myent.Login = Convert.ToString(rd["Login"]);
            }
            
            if (rd["Password"] != DBNull.Value)
            {
                myent.Password = Convert.ToString(rd["Password"]);
            }
            
            if (rd["DataIni"] != DBNull.Value)
            {
                myent.DataIni = Convert.ToDateTime(rd["DataIni"]);
            }
            
            if (rd["DataFine"] != DBNull.Value)
            {
                myent.DataFine = Convert.ToDateTime(rd["DataFine"]);
            }
            
            if (rd["DittaBF"] != DBNull.Value)
            {
                myent.DittaBF = Convert.ToString(rd["DittaBF"]);
            }
            
            if (rd["OggettoBusiness"] != DBNull.Value)
            {
                myent.OggettoBusiness = Convert.ToString(rd["OggettoBusiness"]);
            }
            
            if (rd["ElencoTipiDoc"] != DBNull.Value)
            {
                myent.ElencoTipiDoc = Convert.ToString(rd["ElencoTipiDoc"]);
            }
            
            if (rd["CODINI"] != DBNull.Value)
            {
                // The CODINI column is stored through the codIni property, which writes the
                // _CODINI field.
                myent.codIni = Convert.ToString(rd["CODINI"]);
            }
            
            if (rd["codFine"] != DBNull.Value)
            {
                myent.codFine = Convert.ToString(rd["codFine"]);
            }
            
            if (rd["assMultipla"] != DBNull.Value)
            {
                myent.assMultipla = Convert.ToString(rd["assMultipla"]);
            }
            
            if (rd["Bus_To_BF"] != DBNull.Value)
            {
                myent.Bus_To_BF = Convert.ToString(rd["Bus_To_BF"]);
            }
            
            if (rd["BF_To_Bus"] != DBNull.Value)
            {
                myent.BF_To_Bus = Convert.ToString(rd["BF_To_Bus"]);
            }
            
            if (rd["GiorniBefore"] != DBNull.Value)
            {
                // Convert.ToInt32 accepts the column as any numeric type that fits an int; a value
                // outside the int range throws OverflowException.
                myent.GiorniBefore = Convert.ToInt32(rd["GiorniBefore"]);
            }
            
			// Marks the object as loaded, so a later Save runs UPDATE rather than INSERT.
			myent.IsNew = false;
			return myent;
        }

        
        
          #region "  public static   Entity_Collection GetAllCollection()  "

		/// <summary>
        /// 
		/// Restituisce Collection (List<T>) Oggetto DIFF_Schedulazione 
		/// </summary>
	    public static DIFF_Schedulazione_Collection GetAllCollection()
        {
			// SELECT * supplies every column GetByReaderRow reads; no paging total is selected, so
			// TotaleRighePerPaginazione is not set from this query.
			return GetByDataReader(new SqlCommand("SELECT * FROM DIFF_Schedulazione "));
        }
        #endregion

        
        /// <summary>
        /// ColsOrder is spliced into the SQL text rather than passed as a parameter, so it goes
        /// through VerificaOrdinamento first; a rejected value throws ArgumentException before any
        /// connection is opened.
        /// </summary>
        public static DIFF_Schedulazione_Collection GetAllCollection_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return GetByDataReader(new SqlCommand("SELECT * FROM DIFF_Schedulazione ORDER BY " + ColsOrder + " "));
        }
        #region "  public static   Entity_Collection GetAllDatatable()  "
		/// <summary>
        /// 
		/// Restituisce Datatable 
		/// </summary>
	    public static DataTable GetAllDatatable()
        {
			// Returns TnetSql's DataTable directly, with no mapping to entities and no IsNew
			// handling.
			return TnetSql.ExecuteReader("SELECT * FROM DIFF_Schedulazione");
        }
        #endregion
        
        
        /// <summary>
        /// Same check-then-concatenate order as GetAllCollection_Ord, returning a DataTable instead
        /// of entities.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM DIFF_Schedulazione ORDER BY " + ColsOrder + " ");
        }

        // Ammette solo nomi di colonna, ASC/DESC e virgole nella clausola ORDER BY
        private static void VerificaOrdinamento(string ColsOrder)
        {
            // Anchored at both ends, so anything but column names with ASC/DESC and commas rejects
            // the whole string. For example, "DataIni DESC, Id" passes and "Id;" is rejected.
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
        }

        #region "  public static   Entity_Collection GetByDataReader(SqlCommand cmd)  "
		/// <summary>
        /// 
		/// Restituisce Collection (List<T>) Oggetto DIFF_Schedulazione 
		/// </summary>
	    public static DIFF_Schedulazione_Collection GetByDataReader(SqlCommand cmd)
        {
			// Runs the caller's command on a connection of its own: any Connection already set on
			// cmd is replaced. Rows are mapped one at a time, and a query with zero rows gives an
			// empty collection.
			DIFF_Schedulazione_Collection mycoll = new DIFF_Schedulazione_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd=null;
            cmd.Connection = conn;
            conn.Open();
	        // Only the first row is probed for a totaleRigheQuery column; if the column is missing
	        // or is not an int, the lookup or cast throws and the empty catch leaves
	        // TotaleRighePerPaginazione unchanged.
	        bool primoGiro = true;

            // Both catches below rethrow as a plain Exception carrying the same message, with the
            // original as InnerException, so callers must inspect InnerException to tell a
            // SqlException from any other failure.
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {

                    if (primoGiro)
                    {
                        primoGiro = false;
                        try { mycoll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }

					// GetByReaderRow reads the current row, so it must be called only after Read
					// has returned true.
					mycoll.Add(DIFF_Schedulazione.GetByReaderRow(rd));
                }
            }
            catch (SqlException exsql)
            {
                //se c' e' una eccezione di Sql server la giro al chiamante
                throw new Exception(exsql.Message, exsql);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Runs whether reading succeeded or threw, closing the reader before the
                // connection it depends on, then disposing the connection.
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                conn.Close();
                conn.Dispose();
            }
            // Reached only when no exception escaped, so a partly filled collection is never
            // returned.
            return mycoll;
        }
        #endregion

        
    /// <summary>
    /// 
	/// Restituisce Oggetto DIFF_Schedulazione in relazione alla chiave
    /// </summary>
    public static DIFF_Schedulazione GetByPk( object par_Id)
    {
		 // Filters on the Id column through DIFF_Schedulazione_Query and returns the first item of
		 // the resulting collection, or null when nothing matches.
		 DIFF_Schedulazione_Query query = new DIFF_Schedulazione_Query();
        query.AddWhereUguale(Columns.Id, par_Id);
        DIFF_Schedulazione_Collection coll = query.GetCollection();
        if (coll.Count > 0)
        {
            return coll[0];
        }
        else
        {
            return null;
        }
        
    }
        #region "  AddParameters  "
        private void AddParameters(SqlCommand cmd)
        {
            // --Table: DIFF_Schedulazione
    		SqlParameter paramId;
            if (_Id == null)
            {
                paramId = new SqlParameter("@Id", DBNull.Value);
            }
            else
            {
                paramId = new SqlParameter("@Id", _Id);
            }
            // SqlDbType is set after construction so the parameter has a fixed type even when its
            // value is DBNull, from which no type can be inferred.
            paramId.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramId);

            SqlParameter paramLogin;
            if (_Login == null)
            {
                paramLogin = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                paramLogin = new SqlParameter("@Login", _Login);
            }
            paramLogin.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramLogin);

            SqlParameter paramPassword;
            if (_Password == null)
            {
                paramPassword = new SqlParameter("@Password", DBNull.Value);
            }
            else
            {
                paramPassword = new SqlParameter("@Password", _Password);
            }
            paramPassword.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPassword);

            SqlParameter paramDataIni;
            if (_DataIni == null)
            {
                paramDataIni = new SqlParameter("@DataIni", DBNull.Value);
            }
            else
            {
                paramDataIni = new SqlParameter("@DataIni", _DataIni);
            }
            // DataIni and DataFine are sent as DateTime, whose range starts in 1753; the
            // constructor defaults fall inside it.
            paramDataIni.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataIni);

            SqlParameter paramDataFine;
            if (_DataFine == null)
            {
                paramDataFine = new SqlParameter("@DataFine", DBNull.Value);
            }
            else
            {
                paramDataFine = new SqlParameter("@DataFine", _DataFine);
            }
            paramDataFine.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataFine);

            SqlParameter paramDittaBF;
            if (_DittaBF == null)
            {
                paramDittaBF = new SqlParameter("@DittaBF", DBNull.Value);
            }
            else
            {
                paramDittaBF = new SqlParameter("@DittaBF", _DittaBF);
            }
            paramDittaBF.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDittaBF);

            SqlParameter paramOggettoBusiness;
            if (_OggettoBusiness == null)
            {
                paramOggettoBusiness = new SqlParameter("@OggettoBusiness", DBNull.Value);
            }
            else
            {
                paramOggettoBusiness = new SqlParameter("@OggettoBusiness", _OggettoBusiness);
            }
            paramOggettoBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramOggettoBusiness);

            SqlParameter paramElencoTipiDoc;
            if (_ElencoTipiDoc == null)
            {
                paramElencoTipiDoc = new SqlParameter("@ElencoTipiDoc", DBNull.Value);
            }
            else
            {
                paramElencoTipiDoc = new SqlParameter("@ElencoTipiDoc", _ElencoTipiDoc);
            }
            paramElencoTipiDoc.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramElencoTipiDoc);

            SqlParameter paramCODINI;
            if (_CODINI == null)
            {
                paramCODINI = new SqlParameter("@CODINI", DBNull.Value);
            }
            else
            {
                paramCODINI = new SqlParameter("@CODINI", _CODINI);
            }
            paramCODINI.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCODINI);

            SqlParameter paramcodFine;
            if (_codFine == null)
            {
                paramcodFine = new SqlParameter("@codFine", DBNull.Value);
            }
            else
            {
                paramcodFine = new SqlParameter("@codFine", _codFine);
            }
            paramcodFine.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramcodFine);

            SqlParameter paramassMultipla;
            if (_assMultipla == null)
            {
                paramassMultipla = new SqlParameter("@assMultipla", DBNull.Value);
            }
            else
            {
                paramassMultipla = new SqlParameter("@assMultipla", _assMultipla);
            }
            paramassMultipla.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramassMultipla);

            SqlParameter paramBus_To_BF;
            if (_Bus_To_BF == null)
            {
                paramBus_To_BF = new SqlParameter("@Bus_To_BF", DBNull.Value);
            }
            else
            {
                paramBus_To_BF = new SqlParameter("@Bus_To_BF", _Bus_To_BF);
            }
            paramBus_To_BF.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramBus_To_BF);

            SqlParameter paramBF_To_Bus;
            if (_BF_To_Bus == null)
            {
                paramBF_To_Bus = new SqlParameter("@BF_To_Bus", DBNull.Value);
            }
            else
            {
                paramBF_To_Bus = new SqlParameter("@BF_To_Bus", _BF_To_Bus);
            }
            paramBF_To_Bus.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramBF_To_Bus);

            SqlParameter paramGiorniBefore;
            if (_GiorniBefore == null)
            {
                paramGiorniBefore = new SqlParameter("@GiorniBefore", DBNull.Value);
            }
            else
            {
                paramGiorniBefore = new SqlParameter("@GiorniBefore", _GiorniBefore);
            }
            // Like @Id, GiorniBefore goes as Int, and a null value becomes DBNull, while the
            // constructor sets it to 0.
            paramGiorniBefore.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramGiorniBefore);

            
        }
        #endregion
    #region "  GetInsertCommand  "
    /// <summary>
    /// Verifica runs before any parameter is built, so an over-length string throws and no command
    /// is returned.
    /// </summary>
    public SqlCommand GetInsertCommand()
    {
        Verifica();

        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);
        // Id is inserted explicitly, so the key comes from the caller, for example from getMaxid;
        // a null Id goes in as NULL.
        cmd.CommandText = "INSERT INTO DIFF_Schedulazione" 
            + "(Id, Login, Password, DataIni, DataFine, DittaBF, OggettoBusiness, ElencoTipiDoc, CODINI, codFine, assMultipla, Bus_To_BF, BF_To_Bus, GiorniBefore) VALUES (@Id, @Login, @Password, @DataIni, @DataFine, @DittaBF, @OggettoBusiness, @ElencoTipiDoc, @CODINI, @codFine, @assMultipla, @Bus_To_BF, @BF_To_Bus, @GiorniBefore)";
        
        // The command comes back with no Connection set.
        return cmd;
    }
    #endregion

    public int Insert()
    {
        // Returns whatever TnetSql.ExecuteNonQuery reports; IsNew stays true afterwards.
        return TnetSql.ExecuteNonQuery(GetInsertCommand());
    }
    #region "  GetUpdateCommand  "
    public SqlCommand GetUpdateCommand()
    {
        // Same length check as the insert path, so both writes reject the same values.
        Verifica();
        
        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);
        // Every column except Id is overwritten and the row is located by @Id, so an instance
        // whose Id is null, or not present in the table, updates nothing.
        cmd.CommandText = "UPDATE DIFF_Schedulazione SET Login = @Login,Password = @Password,DataIni = @DataIni,DataFine = @DataFine,DittaBF = @DittaBF,OggettoBusiness = @OggettoBusiness,ElencoTipiDoc = @ElencoTipiDoc,CODINI = @CODINI,codFine = @codFine,assMultipla = @assMultipla,Bus_To_BF = @Bus_To_BF,BF_To_Bus = @BF_To_Bus,GiorniBefore = @GiorniBefore WHERE Id = @Id";
        
        return cmd;
    }
    #endregion

    public int Update()
    {
        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
    }

    /// <summary>
    /// Updates only Password for the row with this Id, using the two parameters from
    /// AddParametersAgg; it does not call Verifica, so the Password length is not checked against
    /// GetLength here.
    /// </summary>
    public System.Data.SqlClient.SqlCommand GetUpdateCommandAggiornaPwd()
    {
        SqlCommand cmd = new SqlCommand();
        AddParametersAgg(cmd);
        cmd.CommandText = "UPDATE DIFF_Schedulazione SET Password = @Password WHERE Id = @Id";

        return cmd;
    }

    /// <summary>
    /// Loads every row through TnetSql but copies only Password and Id into each new instance. The
    /// other fields keep the constructor defaults and IsNew stays true, so these objects suit
    /// GetUpdateCommandAggiornaPwd; Save on one of them would run an INSERT.
    /// </summary>
    public static DIFF_Schedulazione_Collection GetUtentiAggiornamento()
    {
        DIFF_Schedulazione_Collection coll = new DIFF_Schedulazione_Collection();

        DataTable tbl = TnetSql.ExecuteReader(new System.Data.SqlClient.SqlCommand("select * from DIFF_Schedulazione"));

        DIFF_Schedulazione logentry = null;

        // A null table gives an empty collection rather than an exception.
        if (tbl != null)
        {
            for (int j = 0; j < tbl.Rows.Count; j++)
            {
                logentry = new DIFF_Schedulazione();
                // A NULL Password becomes an empty string through ToString on DBNull.
                logentry.Password = tbl.Rows[j]["Password"].ToString();
                // A NULL Id makes Convert.ToInt32 throw InvalidCastException, which aborts the
                // whole load.
                logentry.Id = Convert.ToInt32(tbl.Rows[j]["Id"]);

                coll.Add(logentry);
            }
        }

        return coll;
    }

    #region "  GetDeleteCommand  "
    public SqlCommand GetDeleteCommand()
    {
        SqlCommand cmd = new SqlCommand();
    
        SqlParameter paramId;
        if (_Id == null)
        {
            paramId = new SqlParameter("@Id", DBNull.Value);
        }
        else
        {
            paramId = new SqlParameter("@Id", _Id);
        }
        paramId.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(paramId);

        cmd.CommandText = "DELETE DIFF_Schedulazione WHERE Id = @Id";
      
        return cmd;
    }
    #endregion

    public int Delete()
    {
        // Deletes by Id alone; the other fields and IsNew are not touched.
        return TnetSql.ExecuteNonQuery(GetDeleteCommand());
    }
    
    /// <summary>
    /// Neither branch changes IsNew, so a second Save on an instance that started new issues a
    /// second INSERT with the same Id; the results of Insert and Update are discarded here.
    /// </summary>
    public void Save()
    {
        if (IsNew)
            Insert();
        else
            Update();
    }
    
    /// <summary>
    /// Makes the same choice as Save but returns the command unexecuted, with no Connection, for
    /// the caller to run.
    /// </summary>
    public SqlCommand GetSaveCommand()
    {
        if (IsNew)
        {
            return GetInsertCommand();
        }
        else
        {
            return GetUpdateCommand();
        }
    }
    #region "   Verifica   "
    /// <summary>
    /// Checks only the string columns, against the limits in GetLength; null or empty strings pass,
    /// and Id, the dates and GiorniBefore are never checked. For example, a DittaBF of 16
    /// characters exceeds the limit of 15 and throws, while one of 15 passes. A column unknown to
    /// GetLength would get -1 and fail on any non-empty value.
    /// </summary>
    private void Verifica()
    {
        // The first failing field throws, so later fields are not checked once one is too long.
        if (!string.IsNullOrEmpty( _Login) && _Login.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Login))
            {
            throw new Exception("Campo Login: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Login) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _Password) && _Password.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Password))
            {
            throw new Exception("Campo Password: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Password) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _DittaBF) && _DittaBF.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.DittaBF))
            {
            throw new Exception("Campo DittaBF: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.DittaBF) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _OggettoBusiness) && _OggettoBusiness.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.OggettoBusiness))
            {
            throw new Exception("Campo OggettoBusiness: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.OggettoBusiness) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _ElencoTipiDoc) && _ElencoTipiDoc.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.ElencoTipiDoc))
            {
            throw new Exception("Campo ElencoTipiDoc: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.ElencoTipiDoc) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _CODINI) && _CODINI.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.CODINI))
            {
            throw new Exception("Campo CODINI: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.CODINI) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _codFine) && _codFine.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.codFine))
            {
            throw new Exception("Campo codFine: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.codFine) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _assMultipla) && _assMultipla.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.assMultipla))
            {
            throw new Exception("Campo assMultipla: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.assMultipla) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _Bus_To_BF) && _Bus_To_BF.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Bus_To_BF))
            {
            throw new Exception("Campo Bus_To_BF: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.Bus_To_BF) + " caratteri consentiti");
            }
        if (!string.IsNullOrEmpty( _BF_To_Bus) && _BF_To_Bus.Length > DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.BF_To_Bus))
            {
            throw new Exception("Campo BF_To_Bus: la lunghezza eccede i " + DIFF_Schedulazione.GetLength(DIFF_Schedulazione.Columns.BF_To_Bus) + " caratteri consentiti");
            }
    }
    #endregion
    


    private void AddParametersAgg(SqlCommand cmd)
    {
        // --Table: DIFF_Schedulazione
        SqlParameter paramId;
        if (_Id == null)
        {
            paramId = new SqlParameter("@Id", DBNull.Value);
        }
        else
        {
            paramId = new SqlParameter("@Id", _Id);
        }
        paramId.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(paramId);

        SqlParameter paramPassword;
        if (_Password == null)
        {
            paramPassword = new SqlParameter("@Password", DBNull.Value);
        }
        else
        {
            paramPassword = new SqlParameter("@Password", _Password);
        }
        paramPassword.SqlDbType = SqlDbType.VarChar;
        cmd.Parameters.Add(paramPassword);
    }



    // --Table: DIFF_Schedulazione
    // Proprieta' di tipo lettura/scrittura corrispondenti ai campi nella tabella
    #region "  Public Properties  "
    public int? Id
    {
        get { return _Id; }
        set { _Id = value; }
    }
    public string Login
    {
        get { return _Login; }
        set { _Login = value; }
    }
    public string Password
    {
        get { return _Password; }
        set { _Password = value; }
    }
    public DateTime? DataIni
    {
        get { return _DataIni; }
        set { _DataIni = value; }
    }
    /// <summary>
    /// String view of the same _DataIni field that DataIni uses; the getter formats through
    /// TnetConvert.ToDataString and the setter stores what TnetConvert.ToDatetimeOrNull returns.
    /// </summary>
    public string DataIni_Str
    {
        get
        {
            return TnetConvert.ToDataString(_DataIni);
        }
        set
        {
            _DataIni = TnetConvert.ToDatetimeOrNull(value);
        }
    }
    public DateTime? DataFine
    {
        get { return _DataFine; }
        set { _DataFine = value; }
    }
    /// <summary>
    /// Same pairing as DataIni_Str, over _DataFine.
    /// </summary>
    public string DataFine_Str
    {
        get
        {
            return TnetConvert.ToDataString(_DataFine);
        }
        set
        {
            _DataFine = TnetConvert.ToDatetimeOrNull(value);
        }
    }
    public string DittaBF
    {
        get { return _DittaBF; }
        set { _DittaBF = value; }
    }
    public string OggettoBusiness
    {
        get { return _OggettoBusiness; }
        set { _OggettoBusiness = value; }
    }
    public string ElencoTipiDoc
    {
        get { return _ElencoTipiDoc; }
        set { _ElencoTipiDoc = value; }
    }
    /// <summary>
    /// The property name differs in case from the CODINI column and the Columns.CODINI constant,
    /// but it reads and writes the same _CODINI field.
    /// </summary>
    public string codIni
    {
        get { return _CODINI; }
        set { _CODINI = value; }
    }
    public string codFine
    {
        get { return _codFine; }
        set { _codFine = value; }
    }
    public string assMultipla
    {
        get { return _assMultipla; }
        set { _assMultipla = value; }
    }
    public string Bus_To_BF
    {
        get { return _Bus_To_BF; }
        set { _Bus_To_BF = value; }
    }
    public string BF_To_Bus
    {
        get { return _BF_To_Bus; }
        set { _BF_To_Bus = value; }
    }
    public int? GiorniBefore
    {
        get { return _GiorniBefore; }
        set { _GiorniBefore = value; }
    }
    
    // ----------------------------------------------------------
    // Proprieta' di lettura Not Null
    public int NN_Id
        {
            // Convert.ToInt32 receives the boxed nullable, and for a null object it returns 0, so
            // a null Id gives 0 without reaching the catch.
            get 
            {
                try
                {
                    return Convert.ToInt32(_Id);
                }
                catch  {	return 0;}
            }
        }

        /// <summary>
        /// For a null _DataIni, Convert.ToDateTime returns DateTime.MinValue rather than throwing;
        /// the catch's fallback, equal to the constructor's default start, applies only if the
        /// conversion throws.
        /// </summary>
        public DateTime NN_DataIni
        {
            get 
            {
                try
                {
                    return Convert.ToDateTime(_DataIni);
                }
                catch  {	return new DateTime(1900,1,1);}
            }
        }

        /// <summary>
        /// As with NN_DataIni, a null _DataFine yields DateTime.MinValue from Convert.ToDateTime.
        /// </summary>
        public DateTime NN_DataFine
        {
            get 
            {
                try
                {
                    return Convert.ToDateTime(_DataFine);
                }
                catch  {	return new DateTime(1900,1,1);}
            }
        }

        /// <summary>
        /// A null GiorniBefore gives 0 through Convert.ToInt32, which matches the constructor
        /// default.
        /// </summary>
        public int NN_GiorniBefore
        {
            get 
            {
                try
                {
                    return Convert.ToInt32(_GiorniBefore);
                }
                catch  {	return 0;}
            }
        }
        
        /// <summary>
        /// The public setter lets a caller force the path: setting it false on a new instance whose
        /// Id already exists makes Save update that row.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew;}
            set { _IsNew = value;}
        }
    #endregion
    #region "  Length by Campo  "
    /// <summary>
    /// Matches exact, case-sensitive names as spelled in Columns; any other name, including Id, the
    /// two dates and GiorniBefore, returns -1. Verifica enforces only the numbers listed here.
    /// </summary>
    public static int GetLength(string campo)
    {
        if (campo == "Login")
        {
            return 100;
        }
        if (campo == "Password")
        {
            return 500;
        }
        if (campo == "DittaBF")
        {
            return 15;
        }
        if (campo == "OggettoBusiness")
        {
            return 16;
        }
        if (campo == "ElencoTipiDoc")
        {
            return 1500;
        }
        if (campo == "CODINI")
        {
            return 15;
        }
        if (campo == "codFine")
        {
            return 15;
        }
        if (campo == "assMultipla")
        {
            return 1;
        }
        if (campo == "Bus_To_BF")
        {
            return 1;
        }
        if (campo == "BF_To_Bus")
        {
            return 1;
        }
    // -1 stands for "no limit known" and is never reached by Verifica, which only asks for the
    // names listed above.
    return -1;
    }
    #endregion
    #region "   Struttura Colonne Tabella   "
    /// <summary>
    /// Constants naming the table columns, used by Verifica and GetByPk; GetByReaderRow and the SQL
    /// texts spell these names as literals, so changing a constant does not change them.
    /// </summary>
    public struct Columns
    {
        public const string Id = "Id";
        public const string Login = "Login";
        public const string Password = "Password";
        public const string DataIni = "DataIni";
        public const string DataFine = "DataFine";
        public const string DittaBF = "DittaBF";
        public const string OggettoBusiness = "OggettoBusiness";
        public const string ElencoTipiDoc = "ElencoTipiDoc";
        public const string CODINI = "CODINI";
        public const string codFine = "codFine";
        public const string assMultipla = "assMultipla";
        public const string Bus_To_BF = "Bus_To_BF";
        public const string BF_To_Bus = "BF_To_Bus";
        public const string GiorniBefore = "GiorniBefore";

    }
    #endregion
    #region "   Colonne Proprieta' Nascoste   "
    /// <summary>
    /// Names of the two string-form date properties; GetByReaderRow reads no column with either
    /// name.
    /// </summary>
    public struct ColumnsFix
    {
        public const string DataIni_Str = "DataIni_Str";
        public const string DataFine_Str = "DataFine_Str";
    }
    #endregion
    
    
    
    
    #region "   getMaxid "
        /// <summary>
        /// ISNULL turns the MAX of an empty table into 0, so the first id is 1; with a largest id
        /// of 41 it returns 42. The value is only read, not reserved, so two callers that both call
        /// this before inserting get the same number.
        /// </summary>
        public static int getMaxid()
        {
            // Field<int> needs the first column to come back as an int; the ToString and
            // Convert.ToInt32 round trip leaves the value unchanged before the one is added.
            return Convert.ToInt32(TnetSql.ExecuteReader("SELECT ISNULL(MAX(id),0) AS massimo FROM  DIFF_Schedulazione ").Rows[0].Field<int>(0).ToString()) + 1;
           
        }
    #endregion
    }

}
