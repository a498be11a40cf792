/*
 * Maps rows of the SQL Server table GDPR_Log to GDPR_Log objects and back, and declares a query
 * type for GDPR_ElencoPassword. Reads open a fresh SqlConnection from TnetSql.ConnectionString,
 * stream rows through GetByReaderRow into a GDPR_Log_Collection, and close the connection before
 * returning. Writes go the other way: Verifica checks string lengths, AddParameters binds every
 * field, and the command runs through TnetSql.ExecuteNonQuery. The IsNew flag is what Save and
 * GetSaveCommand use to choose between insert and update. The static InsertLog helpers build audit
 * rows from enum values and machine data, and InsertLogEvento writes one only if the user's group
 * settings allow that event.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;


namespace Lanveren.Model.DB
{
    #region GDPR_ElencoPassword_Query
    /// <summary>
    /// Query over GDPR_ElencoPassword that hands its command to
    /// GDPR_ElencoPassword.GetByDataReader. Filtering, paging and command building come from the
    /// EntityQuery base class.
    /// </summary>
    public class GDPR_ElencoPassword_Query : EntityQuery
    {
        #region Constructors
        public GDPR_ElencoPassword_Query()
        {
            // The table is wrapped in a subquery aliased with its own name, so any clause appended
            // to select or selectTop1 refers to the alias rather than to the base table.
            this.select = "SELECT * FROM (SELECT * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
            // Maps each column to its SqlDbType and stores the map in ColumnCollectionSqldbtype,
            // where the base class can find it. A column missing here has no declared type.
            EntityQuery_ColumnSqlDbType  c = new EntityQuery_ColumnSqlDbType();
            c.Add("Id", System.Data.SqlDbType.Int);
            c.Add("Login", System.Data.SqlDbType.NVarChar);
            c.Add("Password", System.Data.SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = c;
        }
        #endregion
        
        #region Public Methods

        
        /// <summary>
        /// Runs the base class's current command, with whatever conditions were added before the
        /// call, and loads every row it returns.
        /// </summary>
        public GDPR_ElencoPassword_Collection GetCollection()
        {
            return GDPR_ElencoPassword.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Same as GetCollection, but the command comes from GetSqlCommandPaged with the nullable
        /// page number, page size and grid sort order passed through unchanged.
        /// </summary>
        public GDPR_ElencoPassword_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return GDPR_ElencoPassword.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion
    }
    #endregion

    #region GDPR_Log
    public class GDPR_Log_Validation
    {
        #region Constructors
        public GDPR_Log_Validation()
        {
        }
        #endregion
    }


    /// <summary>
    /// One row of the GDPR_Log audit table. Nullable fields mirror nullable columns, and each null
    /// is written back as DBNull. IsNew decides whether Save inserts or updates.
    /// </summary>
    public class GDPR_Log : EntityGeneric
    {
        #region Fields
        /// <summary>
        /// The key is nullable: new objects and insert commands may leave it null, but update and
        /// delete match on it.
        /// </summary>
        private int? _id;
        private string _Login;
        private string _Evento;
        private string _Note;
        private string _CodiceDitta;
        private int? _categoria;
        private int? _idCampo;
        private string _NomeFileCancellato;
        private string _Origine;
        private DateTime? _Data;
        private string _NomePC;
        private string _NomeProgramma;
        private string _IdMacchina;
        /// <summary>
        /// Stato dell'Entità. True=Nuova Entita, False=Entita presente nel DB
        /// </summary>
        private bool _IsNew;
        #endregion

        #region Public Properties

        public int? id
        {
            get { return _id; }
            set { _id = value; }
        }

        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        public string Evento
        {
            get { return _Evento; }
            set { _Evento = value; }
        }

        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public int? categoria
        {
            get { return _categoria; }
            set { _categoria = value; }
        }

        public int? idCampo
        {
            get { return _idCampo; }
            set { _idCampo = value; }
        }

        public string NomeFileCancellato
        {
            get { return _NomeFileCancellato; }
            set { _NomeFileCancellato = value; }
        }

        public string Origine
        {
            get { return _Origine; }
            set { _Origine = value; }
        }

        public DateTime? Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        /// <summary>
        /// String view of Data for binding. Formatting and parsing both go through TnetConvert, and
        /// the setter replaces _Data with whatever ToDatetimeOrNull returns.
        /// </summary>
        public string Data_Str
        {
            get
            {
                return TnetConvert.ToDataString(_Data);
            }
            set
            {
                _Data = TnetConvert.ToDatetimeOrNull(value);
            }

        }

        public string NomePC
        {
            get { return _NomePC; }
            set { _NomePC = value; }
        }

        public string NomeProgramma
        {
            get { return _NomeProgramma; }
            set { _NomeProgramma = value; }
        }

        public string IdMacchina
        {
            get { return _IdMacchina; }
            set { _IdMacchina = value; }
        }

        #endregion

        #region NN_Properties - Not Nullable Properties

        /// <summary>
        /// A null _id is boxed to null, and Convert.ToInt32 of a null object returns 0, so null
        /// reads as 0. The catch also returns 0 if the conversion throws.
        /// </summary>
        public int NN_id
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_id);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same conversion as NN_id: a null categoria yields 0.
        /// </summary>
        public int NN_categoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_categoria);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same conversion as NN_id: a null idCampo yields 0.
        /// </summary>
        public int NN_idCampo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_idCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }


        /// <summary>
        /// Convert.ToDateTime of a null object returns DateTime.MinValue, so a null _Data reads as
        /// MinValue. The year-1900 fallback is returned only when the conversion throws.
        /// </summary>
        public DateTime NN_Data
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_Data);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        #endregion

        #region Altre Proprietà

        /// <summary>
        /// True for objects built with new, false for objects loaded by GetByReaderRow. Save and
        /// GetSaveCommand read it to choose between INSERT and UPDATE.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Constructors
        /// <summary>
        /// A fresh entry starts as new and is stamped with the current local time, so Data is set
        /// even when the caller never assigns it.
        /// </summary>
        public GDPR_Log()
        {
            _IsNew = true;
            _Data= DateTime.Now;
        }

        #endregion

        #region Static Public Methods

        // Carico l'oggetto di una riga
        static private GDPR_Log GetByReaderRow(SqlDataReader rd)
        {
            // Reads the current reader row into a new object, copying each column only when it is
            // not DBNull. Skipped strings and ints stay null. A null Data column leaves the
            // DateTime.Now that the constructor assigned. The reader must contain every column
            // named here, otherwise the indexer throws.
            GDPR_Log val = new GDPR_Log();
            if (rd["id"] != System.DBNull.Value)
                val.id = Convert.ToInt32(rd["id"]);

            if (rd["Login"] != System.DBNull.Value)
                val.Login = Convert.ToString(rd["Login"]);

            if (rd["Evento"] != System.DBNull.Value)
                val.Evento = Convert.ToString(rd["Evento"]);

            if (rd["Note"] != System.DBNull.Value)
                val.Note = Convert.ToString(rd["Note"]);

            if (rd["CodiceDitta"] != System.DBNull.Value)
                val.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);

            if (rd["categoria"] != System.DBNull.Value)
                val.categoria = Convert.ToInt32(rd["categoria"]);

            if (rd["idCampo"] != System.DBNull.Value)
                val.idCampo = Convert.ToInt32(rd["idCampo"]);

            if (rd["NomeFileCancellato"] != System.DBNull.Value)
                val.NomeFileCancellato = Convert.ToString(rd["NomeFileCancellato"]);

            if (rd["Origine"] != System.DBNull.Value)
                val.Origine = Convert.ToString(rd["Origine"]);

            if (rd["Data"] != System.DBNull.Value)
                val.Data = Convert.ToDateTime(rd["Data"]);

            if (rd["NomePC"] != System.DBNull.Value)
                val.NomePC = Convert.ToString(rd["NomePC"]);

            if (rd["NomeProgramma"] != System.DBNull.Value)
                val.NomeProgramma = Convert.ToString(rd["NomeProgramma"]);

            if (rd["IdMacchina"] != System.DBNull.Value)
                val.IdMacchina = Convert.ToString(rd["IdMacchina"]);

            // Marks the loaded object as already stored, so a later Save runs an UPDATE keyed on
            // its id.
            val.IsNew = false;
            return val;
        }

        /// <summary>
        /// Loads every row of the table in database order.
        /// </summary>
        public static GDPR_Log_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM GDPR_Log ");
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// ColsOrder is pasted into the SQL text, so it is first matched against a pattern allowing
        /// only word characters, square brackets, dots, commas and spaces, such as "[Data] DESC,
        /// Login". Anything else raises ArgumentException before a query is built.
        /// </summary>
        public static GDPR_Log_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // VerificaSql lets a null or empty ColsOrder through without matching.
            VerificaSql(ColsOrder, @"^[\w\[\]\., ]+$");
            SqlCommand cmd = new SqlCommand("SELECT * FROM GDPR_Log ORDER BY " + ColsOrder + " ");
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Returns the raw table as a DataTable from TnetSql.ExecuteReader, with no mapping into
        /// GDPR_Log objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            System.Data.DataTable tb;
            tb = TnetSql.ExecuteReader("SELECT * FROM GDPR_Log");
            return tb;
        }
        /// <summary>
        /// Applies the same ORDER BY pattern check as GetAllCollection_Ord before concatenating the
        /// text.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            VerificaSql(ColsOrder, @"^[\w\[\]\., ]+$");
            System.Data.DataTable tb;
            tb = TnetSql.ExecuteReader("SELECT * FROM GDPR_Log ORDER BY " + ColsOrder + " ");
            return tb;
        }


        // Carico la Collection
        static public GDPR_Log_Collection GetByDataReader(SqlCommand cmd)
        {
            // Runs cmd on a new connection and maps each row with GetByReaderRow. The command's
            // own Connection is replaced, so the caller only supplies the text and parameters.
            // TotaleRighePerPaginazione is set to 0 on the first row and stays at its default 0
            // when no rows come back.
            GDPR_Log_Collection collection = new GDPR_Log_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // The connection is opened before the try block, so a failure to open propagates as-is
            // rather than wrapped.
            cmd.Connection = cn;
            cn.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first)
                    {
                        first = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                            ;
                        }
                    }
                    collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException err)
            {
                // Both catch blocks rethrow a plain Exception that keeps the original message and
                // carries the original exception as InnerException.
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // Runs on success and on error alike: closes the reader if one was opened, then
                // closes and disposes the connection, so no connection stays open after the method
                // returns.
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return collection;
        }


        // Carico l'oggetto per PK
        static public GDPR_Log GetByPk(object par_id)
        {
            // Filters on id through GDPR_Log_Query and returns the first match, or null when there
            // is none.
            GDPR_Log_Query q = new GDPR_Log_Query();
            q.AddWhereUguale("id", par_id);
            GDPR_Log_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            return null;
        }



        #endregion

        #region Public Methods

        private void AddParameters(SqlCommand cmd)
        {
            //Id
            SqlParameter prm_id;
            // The explicit SqlDbType after each constructor keeps the parameter type fixed even
            // when the value is DBNull and gives no type of its own.
            if (_id == null)
                prm_id = new SqlParameter("@id", DBNull.Value);
            else
                prm_id = new SqlParameter("@id", _id);
            prm_id.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_id);

            
            SqlParameter prm_Login;
            if (_Login == null)
                prm_Login = new SqlParameter("@Login", DBNull.Value);
            else
                prm_Login = new SqlParameter("@Login", _Login);
            prm_Login.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_Login);

            
            SqlParameter prm_Evento;
            if (_Evento == null)
                prm_Evento = new SqlParameter("@Evento", DBNull.Value);
            else
                prm_Evento = new SqlParameter("@Evento", _Evento);
            prm_Evento.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_Evento);

            
            SqlParameter prm_Note;
            if (_Note == null)
                prm_Note = new SqlParameter("@Note", DBNull.Value);
            else
                prm_Note = new SqlParameter("@Note", _Note);
            prm_Note.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_Note);

            
            SqlParameter prm_CodiceDitta;
            if (_CodiceDitta == null)
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
            else
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
            prm_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CodiceDitta);

            //categoria
            SqlParameter prm_categoria;
            if (_categoria == null)
                prm_categoria = new SqlParameter("@categoria", DBNull.Value);
            else
                prm_categoria = new SqlParameter("@categoria", _categoria);
            prm_categoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_categoria);

            //idCampo
            SqlParameter prm_idCampo;
            if (_idCampo == null)
                prm_idCampo = new SqlParameter("@idCampo", DBNull.Value);
            else
                prm_idCampo = new SqlParameter("@idCampo", _idCampo);
            prm_idCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_idCampo);

            
            SqlParameter prm_NomeFileCancellato;
            if (_NomeFileCancellato == null)
                prm_NomeFileCancellato = new SqlParameter("@NomeFileCancellato", DBNull.Value);
            else
                prm_NomeFileCancellato = new SqlParameter("@NomeFileCancellato", _NomeFileCancellato);
            prm_NomeFileCancellato.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_NomeFileCancellato);

            
            SqlParameter prm_Origine;
            if (_Origine == null)
                prm_Origine = new SqlParameter("@Origine", DBNull.Value);
            else
                prm_Origine = new SqlParameter("@Origine", _Origine);
            prm_Origine.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_Origine);

            
            SqlParameter prm_Data;
            if (_Data == null)
                prm_Data = new SqlParameter("@Data", DBNull.Value);
            else
                prm_Data = new SqlParameter("@Data", _Data);
            prm_Data.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(prm_Data);

            
            SqlParameter prm_NomePC;
            if (_NomePC == null)
                prm_NomePC = new SqlParameter("@NomePC", DBNull.Value);
            else
                prm_NomePC = new SqlParameter("@NomePC", _NomePC);
            prm_NomePC.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_NomePC);

            
            SqlParameter prm_NomeProgramma;
            if (_NomeProgramma == null)
                prm_NomeProgramma = new SqlParameter("@NomeProgramma", DBNull.Value);
            else
                prm_NomeProgramma = new SqlParameter("@NomeProgramma", _NomeProgramma);
            prm_NomeProgramma.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_NomeProgramma);

            
            SqlParameter prm_IdMacchina;
            if (_IdMacchina == null)
                prm_IdMacchina = new SqlParameter("@IdMacchina", DBNull.Value);
            else
                prm_IdMacchina = new SqlParameter("@IdMacchina", _IdMacchina);
            prm_IdMacchina.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_IdMacchina);

        }

        /// <summary>
        /// Verifica runs before anything is bound, so an over-long string throws here and no
        /// command is returned.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand command = new SqlCommand();
            this.AddParameters(command);
            // The id is the current maximum plus 1, taken in the same statement under an exclusive
            // table lock, so concurrent writers get distinct ids; @id is not used.
            command.CommandText = @"INSERT INTO GDPR_Log(id, Login, Evento, Note, CodiceDitta, categoria, idCampo, NomeFileCancellato, Origine, Data, NomePC, NomeProgramma, IdMacchina) SELECT isnull(max([id]),0) + 1, @Login, @Evento, @Note, @CodiceDitta, @categoria, @idCampo, @NomeFileCancellato, @Origine, @Data, @NomePC, @NomeProgramma, @IdMacchina FROM GDPR_Log WITH (TABLOCKX, HOLDLOCK)";
            return command;
        }

        /// <summary>
        /// Builds and runs the INSERT, returning whatever TnetSql.ExecuteNonQuery reports.
        /// </summary>
        public int Insert()
        {
            SqlCommand cmd = this.GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand command = new SqlCommand();
            this.AddParameters(command);
            // With a null _id the WHERE clause compares to NULL and matches no row.
            command.CommandText = @"UPDATE GDPR_Log SET Login = @Login,Evento = @Evento,Note = @Note,CodiceDitta = @CodiceDitta,categoria = @categoria,idCampo = @idCampo,NomeFileCancellato = @NomeFileCancellato,Origine = @Origine,Data = @Data,NomePC = @NomePC,NomeProgramma = @NomeProgramma,IdMacchina = @IdMacchina WHERE id = @id";
            return command;
        }

        /// <summary>
        /// Runs the UPDATE and returns the TnetSql.ExecuteNonQuery result.
        /// </summary>
        public int Update()
        {
            SqlCommand cmd = this.GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Only the key is bound and Verifica is not called, since no other field is written.
        /// </summary>
        public  SqlCommand GetDeleteCommand()
        {
            SqlCommand command = new SqlCommand();
            SqlParameter prm_id;

            if (_id == null)
                prm_id = new SqlParameter("@id", DBNull.Value);
            else
                prm_id = new SqlParameter("@id", _id);
            prm_id.SqlDbType = SqlDbType.Int;
            command.Parameters.Add(prm_id);
            command.CommandText = @"DELETE GDPR_Log WHERE id = @id";
            return command;
        }

        /// <summary>
        /// Deletes the row matching this object's id through TnetSql.ExecuteNonQuery.
        /// </summary>
        public int Delete()
        {
            SqlCommand cmd = this.GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Chooses Insert or Update from IsNew. The return value of either call is dropped.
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
        /// Same choice as Save, but returns the unexecuted command so the caller can run it on a
        /// connection of its own.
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
        #endregion
        #region Colonne



        /// <summary>
        /// Column names as used in the SQL text and reader lookups, so callers can refer to columns
        /// without literal strings.
        /// </summary>
        public struct Columns
        {
            public const string id = "id";

            public const string Login = "Login";

            public const string Evento = "Evento";

            public const string Note = "Note";

            public const string CodiceDitta = "CodiceDitta";

            public const string categoria = "categoria";

            public const string idCampo = "idCampo";

            public const string NomeFileCancellato = "NomeFileCancellato";

            public const string Origine = "Origine";

            public const string Data = "Data";

            public const string NomePC = "NomePC";

            public const string NomeProgramma = "NomeProgramma";

            public const string IdMacchina = "IdMacchina";

        }

        /// <summary>
        /// Names of computed members that have no table column, such as the string form of Data.
        /// </summary>
        public struct ColumnsFix
        {
            public const string Data_Str = "Data_Str";

        }

        #endregion

        #region Validazione

        /// <summary>
        /// Enforces the length limits that GetLength reports. Null and empty values pass. Note and
        /// NomeFileCancellato have no limit here, matching the 0 that GetLength returns for them.
        /// </summary>
        private void Verifica()
        {
            if (!(string.IsNullOrEmpty(_Login)) && _Login.Length > 50)
                throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_Evento)) && _Evento.Length > 50)
                throw new Exception("Campo Evento: la lunghezza eccede i 50 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_CodiceDitta)) && _CodiceDitta.Length > 15)
                throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_Origine)) && _Origine.Length > 50)
                throw new Exception("Campo Origine: la lunghezza eccede i 50 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_NomePC)) && _NomePC.Length > 250)
                throw new Exception("Campo NomePC: la lunghezza eccede i 250 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_NomeProgramma)) && _NomeProgramma.Length > 250)
                throw new Exception("Campo NomeProgramma: la lunghezza eccede i 250 caratteri consentiti");
            if (!(string.IsNullOrEmpty(_IdMacchina)) && _IdMacchina.Length > 250)
                throw new Exception("Campo IdMacchina: la lunghezza eccede i 250 caratteri consentiti");
        }

        /// <summary>
        /// Throws ArgumentException when a non-empty value fails the regex. Callers use it before
        /// concatenating identifiers into SQL text.
        /// </summary>
        private static void VerificaSql(string valore, string modello)
        {
            if (!string.IsNullOrEmpty(valore) && !Regex.IsMatch(valore, modello))
                throw new ArgumentException("Valore non ammesso: " + valore);
        }

        /// <summary>
        /// Maximum length of a string column by name. For example, "CodiceDitta" returns 15.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Login")
                return 50;
            if (campo == "Evento")
                return 50;
            // 0 is returned for columns with no length limit, Note and NomeFileCancellato.
            if (campo == "Note")
                return 0;
            if (campo == "CodiceDitta")
                return 15;
            if (campo == "NomeFileCancellato")
                return 0;
            if (campo == "Origine")
                return 50;
            if (campo == "NomePC")
                return 250;
            if (campo == "NomeProgramma")
                return 250;
            if (campo == "IdMacchina")
                return 250;
            // -1 for any other name, including the non-string columns id, categoria, idCampo and
            // Data, and for unknown names. Matching is case-sensitive.
            return -1;
        }
        #endregion


        #region metodi non generati
        /// <summary>
        /// Category description, set only by GetByDataReaderPers from the joined Descrizione
        /// column. It is neither validated nor written by insert or update.
        /// </summary>
        private string _descrizioneCategoria;
        public string DescrizioneCategoria
        {
            get { return _descrizioneCategoria; }
            set { _descrizioneCategoria = value; }
        }
        #endregion

        #region Metodo per prendere il Max

        /// <summary>
        /// Returns the highest id, or 0 on an empty table thanks to isnull. The value is read as
        /// int, turned to a string and parsed back.
        /// </summary>
        public static int GetMax()
        {
            //1 -- metodo con sql e datatable
            return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max([id]),0) AS massimo FROM  GDPR_Log ").Rows[0].Field<int>(0).ToString());
        }
        #endregion

        #region metodi d'appoggio

        /// <summary>
        /// Returns the distinct values of one column with "*" at index 0. GetAllFiltro treats "*"
        /// as "no filter", so the list can feed a filter choice directly.
        /// </summary>
        public static List<string> GetDistinctCollection(string nomecolonna)
        {
            // The column name is concatenated into the SQL text, so only word characters are
            // accepted.
            VerificaSql(nomecolonna, @"^\w+$");
            List<string> lista = new List<string>();
            System.Data.DataTable tb;
            tb = TnetSql.ExecuteReader("SELECT distinct " + nomecolonna + " FROM GDPR_Log ");
            if (tb != null && tb.Rows.Count != 0)
            {
                
                // Each value is read as a string. A NULL in the column becomes a null entry in the
                // list.
                lista = tb.AsEnumerable().Select(r => r.Field<string>(nomecolonna)).ToList();
            }
            // "*" is inserted even when the query returns no rows, so the result always has at
            // least one element.
            lista.Insert(0, "*");
            return lista;
        }

       
        #endregion

        #region metodi creati a mano

        
        /// <summary>
        /// Builds a filtered query of the log joined to TestataProspettiva. Each object argument
        /// adds an equality condition unless it is null or holds its "any" marker. The date
        /// condition depends on par_OperatoreData.
        /// </summary>
        public static GDPR_Log_Collection GetAllFiltro(object par_Login, object par_Evento, object par_Note, object par_CodiceDitta, object par_categoria, object par_NomePC, object par_NomeProgramma, object par_IdMacchina, DateTime par_DataDa, Lanveren.BusinessObject.Utilities.Utility.TipoFiltro par_OperatoreData, DateTime par_DataA)
        {
            // LEFT OUTER JOIN keeps log rows whose categoria has no matching
            // TestataProspettiva.Codice; their Descrizione comes back NULL.
            GDPR_Log_QueryPers Qpers = new GDPR_Log_QueryPers(" select GDPR_Log.*,TestataProspettiva.Descrizione from GDPR_Log LEFT OUTER JOIN TestataProspettiva ON GDPR_Log.categoria = TestataProspettiva.Codice");

            // "*" is the "any" marker for the string filters, matching the first entry of
            // GetDistinctCollection.
            if (par_Login != null && par_Login.ToString() != "*")
            {
                Qpers.AddWhereUguale("Login", par_Login);
            }

            if (par_Evento != null && par_Evento.ToString() != "*")
            {
                Qpers.AddWhereUguale("Evento", par_Evento);
            }

            // Note uses an empty string rather than "*" as its "any" marker, and is compared for
            // exact equality.
            if (par_Note != null && par_Note.ToString() != "")
            {
                Qpers.AddWhereUguale("Note", par_Note);
            }

            if (par_CodiceDitta != null && par_CodiceDitta.ToString() != "*")
            {
                Qpers.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            }

            // For categoria the "any" marker is -1, compared through ToString, so both the int -1
            // and the string "-1" skip the filter.
            if (par_categoria != null && par_categoria.ToString() != "-1")
            {
                Qpers.AddWhereUguale("categoria", par_categoria);
            }

            if (par_NomePC != null && par_NomePC.ToString() != "*")
            {
                Qpers.AddWhereUguale("NomePC", par_NomePC);
            }

            if (par_NomeProgramma != null && par_NomeProgramma.ToString() != "*")
            {
                Qpers.AddWhereUguale("NomeProgramma", par_NomeProgramma);
            }

            if (par_IdMacchina != null && par_IdMacchina.ToString() != "*")
            {
                Qpers.AddWhereUguale("IdMacchina", par_IdMacchina);
            }

            // No date condition is added when the operator is nessuno or par_DataDa is
            // DateTime.MinValue. par_DataA matters only for compreso and tra.
            if (par_OperatoreData != Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.nessuno && par_DataDa != DateTime.MinValue)
            {
                switch (par_OperatoreData)
                {
                    // Covers the whole calendar day of par_DataDa. For example, a value at 14:30
                    // becomes bounds at 00:00:00 and 23:59:59 of that same day, and its time of
                    // day is ignored.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.uguale:
                        System.DateTime par_DataDaUguale = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 0, 0, 0);
                        System.DateTime par_DataAUguale = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                        Qpers.AddWhereMaggiore("Data", par_DataDaUguale);
                        Qpers.AddWhereMinore("Data", par_DataAUguale);
                        break;
                    // The lower bound keeps par_DataDa's time as given. An upper bound is added
                    // only when par_DataA is set, and then it is pushed to 23:59:59 of that day.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.compreso:
                        Qpers.AddWhereMaggiore("Data", par_DataDa);
                        if (par_DataA != DateTime.MinValue)
                        {
                            System.DateTime par_DataAcompreso = new DateTime(par_DataA.Year, par_DataA.Month, par_DataA.Day, 23, 59, 59);
                            Qpers.AddWhereMinore("Data", par_DataAcompreso);
                        }
                       
                        break;
                    // Unlike compreso, both ends are widened to whole days: par_DataDa to 00:00:00
                    // and par_DataA to 23:59:59. par_DataA is used as given here.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.tra:
                        System.DateTime par_DataDatra = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 0, 0, 0);
                        System.DateTime par_DataAtra = new DateTime(par_DataA.Year, par_DataA.Month, par_DataA.Day, 23, 59, 59);
                        Qpers.AddWhereMaggiore("Data", par_DataDatra);
                        Qpers.AddWhereMinore("Data", par_DataAtra);
                        break;
                    // The bound is 23:59:59 of par_DataDa's day, so rows from later in that same
                    // day fall outside the condition.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.maggiore:
                        System.DateTime par_DataDamaggiore = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                        Qpers.AddWhereMaggiore("Data", par_DataDamaggiore);
                        break;
                    // par_DataDa is passed with its time unchanged.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.maggioreuguale:
                        Qpers.AddWhereMaggioreUguale("Data", par_DataDa);
                        break;
                    // The bound is moved to 23:59:59 so that the whole day of par_DataDa is
                    // included.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.minoreuguale:
                        System.DateTime par_DataDaminore = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                        Qpers.AddWhereMinoreUguale("Data", par_DataDaminore);
                        break;
                    // par_DataDa is passed with its time unchanged.
                    case Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.minore:
                        Qpers.AddWhereMinore("Data", par_DataDa);
                        break;
                }
               
            }

            // Runs through GetByDataReaderPers because the join adds the Descrizione column that
            // GetByDataReader does not read.
            return GetByDataReaderPers(Qpers.GetSqlCommand());
        }

       
        /// <summary>
        /// Same loading and connection handling as GetByDataReader, but the command must also
        /// return a Descrizione column, which is copied into DescrizioneCategoria when not NULL.
        /// </summary>
        static public GDPR_Log_Collection GetByDataReaderPers(SqlCommand cmd)
        {
            GDPR_Log_Collection collection = new GDPR_Log_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first)
                    {
                        first = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                            ;
                        }
                    }
                    GDPR_Log temp = GetByReaderRow(rd);
                    // The indexer throws when the result set has no Descrizione column; the catch
                    // blocks below then wrap that error.
                    if (rd["Descrizione"] != System.DBNull.Value)
                        temp.DescrizioneCategoria = Convert.ToString(rd["Descrizione"]);
                    collection.Add(temp);
                }
            }
            catch (SqlException err)
            {
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return collection;
        }


        /// <summary>
        /// Shortcut with no category, field or deleted file name: it forwards 0, 0 and "" to the
        /// full InsertLog. The company code is passed after the event and note there.
        /// </summary>
        public static int InsertLog(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog _Origine, string _Login, string Codiceditta, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog _Evento, string _Note)
        {
            return InsertLog(_Origine, _Login, _Evento, _Note, Codiceditta, 0, 0, "");
        }

        /// <summary>
        /// Writes a log row only when the user's group settings enable this event for the category.
        /// Returns 0 when no enabling row exists, otherwise the full InsertLog result, with the
        /// origin fixed to Desktop.
        /// </summary>
        public static int InsertLogEvento(string _Login, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog _evento, string _Note, string codiceDitta, int _CodiceCategoria, int idCampo, string NomefileCancellato)
        {
            // Joins the user's group memberships to the group registry and to
            // GDPR_ParametriCategorie, keeping the rows for this login and category. Login and
            // category are bound as parameters.
            string sql = " SELECT  GDPR_ParametriCategorie.*  FROM Gruppi_AssociazioneUtenti INNER JOIN  Gruppi_Anagrafe ON Gruppi_AssociazioneUtenti.CodGruppo = Gruppi_Anagrafe.CodGruppo INNER JOIN  GDPR_ParametriCategorie ON Gruppi_Anagrafe.CodGruppo = GDPR_ParametriCategorie.CodiceGruppo  WHERE(Gruppi_AssociazioneUtenti.Utente = @Login)  and GDPR_ParametriCategorie.CodiceCategoria = @CodiceCategoria";
            // Each known event narrows the query to rows whose flag for that event is 'S'. Any
            // other event value adds no flag condition, so any matching category row enables the
            // log.
            switch (_evento)
            {
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.visualizza:
                    sql += " And EventoVisualizzazione='S'";
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.inserito:
                    sql += " And EventoInserimento='S'";
                 
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.modificato:
                    sql += " And EventoModifica='S'";
                   
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.cancellato:
                    sql += " And EventoCancellazione='S'";
                   
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.stampato:
                    sql += " And EventoStampa='S'";
                    
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog.esportazione:
                    sql += " And EventoExport='S'";
                   
                    break;
               
            }

            // Both parameters are typed explicitly, matching the int category code and nvarchar
            // login in the query.
            System.Data.SqlClient.SqlParameter prm_cod = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", _CodiceCategoria);
            prm_cod.SqlDbType = System.Data.SqlDbType.Int;

            System.Data.SqlClient.SqlParameter prm_Login = new System.Data.SqlClient.SqlParameter("@Login", _Login);
            prm_Login.SqlDbType = System.Data.SqlDbType.NVarChar;

            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            cmd.Parameters.Add(prm_cod);
            cmd.Parameters.Add(prm_Login);

            cmd.CommandText = sql;
            System.Data.DataTable tb;
            tb = TnetSql.ExecuteReader(cmd);
            // A single row from any of the user's groups is enough to enable logging.
            if (tb != null && tb.Rows.Count != 0)
            {
                
                return InsertLog(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.Desktop, _Login, _evento, _Note, codiceDitta, _CodiceCategoria, idCampo, NomefileCancellato);
            }
            else
               
            return 0;
        }

        /// <summary>
        /// Inserisce una riga in GDPR_Log con i valori passati come parametri
        /// </summary>
        /// <returns>intero corrispondente al numero di righe inserite (OK = 1, errore = -1)</returns>
        public static int InsertLog(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog _Origine, string _Login, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumEventoLog _Evento, string _Note, string _CodiceDitta, int _categoria, int _idCampo, string _NomeFileCancellato)
        {
            // Fills a new entry with the arguments plus machine name, machine id and
            // entry-assembly module name, then inserts it. Data keeps the constructor's
            // DateTime.Now. Any exception while gathering or inserting returns -1.
            try
            {
                GDPR_Log ins = new GDPR_Log();
                // The id set here is only provisional; the insert below computes MAX(id)+1 within
                // the same statement under an exclusive table lock, so concurrent writers get
                // distinct ids. On an empty table the first row gets id 1.
                ins.id = GetMax() + 1;
                // Origine and Evento store the enum member names through ToString, not their
                // numeric values.
                ins.Origine = _Origine.ToString();
                ins.Login = _Login;
                ins.Evento = _Evento.ToString();
                // Note is the event's description, a space, then the caller's text. With an empty
                // _Note it ends with a trailing space.
                ins.Note = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.GetDescriptionFromEnumValue(_Evento) + " " + _Note;
                ins.CodiceDitta = _CodiceDitta;
                ins.categoria = _categoria;
                ins.idCampo = _idCampo;
                ins.NomeFileCancellato = _NomeFileCancellato;
                ins.NomePC = Lanveren.BusinessObject.Utilities.Utility.clsUtilitySecurity.getNomeMacchina();
                ins.IdMacchina = Lanveren.BusinessObject.Utilities.Utility.clsUtilitySecurity.getIDMacchina();
                // Records the file name of the process's entry assembly's manifest module as the
                // program name.
                ins.NomeProgramma = System.Reflection.Assembly.GetEntryAssembly().ManifestModule.Name;
                return ins.Insert();
            }
            catch (Exception)
            {
                // Every exception, from validation, lookups or SQL, is swallowed and reported only
                // as -1.
                return -1;
            }
        }

        #endregion


       


    }
    #endregion

    #region GDPR_Log_Collection

    /// <summary>
    /// List of log entries with one extra member for paging. The loaders set
    /// TotaleRighePerPaginazione to 0 once a first row is read.
    /// </summary>
    [Serializable()]
    public class GDPR_Log_Collection : List<GDPR_Log>
    {
        /// <summary>
        /// Total row count for paging. Nothing in these loaders sets it above 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public GDPR_Log_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
