/*
 * Maps the KEY_ModuliAttivati table, which holds one row per module activated for a login, and
 * answers which modules each user has. Static finders build a KEY_ModuliAttivati_Query, whose
 * GetCollection runs through GetByDataReader; that method turns each reader row into an entity
 * with IsNew false. Instances carry the four columns and produce parameterised INSERT, UPDATE or
 * DELETE commands. Verifica checks field lengths before any insert or update. Save and
 * GetSaveCommand use IsNew to choose between insert and update. Other static helpers return
 * DataTables or string lists straight from SQL through TnetSql, or run batched inserts in one
 * transaction.
 */
using System;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Entity KEY_ModuliAttivati 
    /// </summary>
    public class KEY_ModuliAttivati : EntityGeneric
    {
        private Int32? _Id;
        private String _NomeModulo;
        private String _Login;
        private DateTime? _DataAttivazione;
        /// <summary>
        /// True for objects built in memory and false for objects read by GetByReaderRow; Save and
        /// GetSaveCommand use it to pick INSERT or UPDATE.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Despite its name, this overload also filters on Id, so it matches the full key. It
        /// returns null, never an empty collection, when no row matches.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetBy_NomeModulo_Login(Object par_Id, Object par_NomeModulo, Object par_Login)
        {
            KEY_ModuliAttivati_Query Qry = new KEY_ModuliAttivati_Query();
            Qry.AddWhereUguale("Id", par_Id);
            Qry.AddWhereUguale("NomeModulo", par_NomeModulo);
            Qry.AddWhereUguale("Login", par_Login);
            KEY_ModuliAttivati_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;                        
        }

        /// <summary>
        /// Filters on module name and login only, across every Id. The insert helpers below call it
        /// to skip pairs that already exist; a null result means the pair is absent.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetBy_NomeModulo_Login(Object par_NomeModulo, Object par_Loging)
        {
            KEY_ModuliAttivati_Query Qry = new KEY_ModuliAttivati_Query();
            Qry.AddWhereUguale("NomeModulo", par_NomeModulo);
            Qry.AddWhereUguale("Login", par_Loging);
            KEY_ModuliAttivati_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

		/// <summary>
		/// Filters on Id and module name, across all logins. Like the other finders, it turns an
		/// empty result into null.
		/// </summary>
		public static KEY_ModuliAttivati_Collection GetById_NomeModulo(Object par_Id, Object par_NomeModulo)
        {
            KEY_ModuliAttivati_Query Qry = new KEY_ModuliAttivati_Query();
            
            Qry.AddWhereUguale("Id", par_Id);
            Qry.AddWhereUguale("NomeModulo", par_NomeModulo);
            
            KEY_ModuliAttivati_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;                        
        }

        
        /// <summary>
        /// Torna una tabella con l'elenco dei Login abilitati ai moduli
        /// </summary>
        /// <param name="noAdmin">Indica se nell'elenco vanno esclusi gli utenti Admin</param>
        public static System.Data.DataTable GetElencoLoginAbilitatoModulo(bool noAdmin)
        {
            // A null module dictionary means no user can be counted as assigned, so isAssegnato
            // and Opz_Tutti come back false for every row and only ModuliAssegnati is filled.
            return GetElencoLoginAbilitatoModulo(null, noAdmin);
        }

        /// <summary>
        /// Torna una tabella con l'elenco dei Login abilitati ai moduli inviati
        /// </summary>
        /// <param name="noAdmin">Indica se nell'elenco vanno esclusi gli utenti Admin</param>
        public static System.Data.DataTable GetElencoLoginAbilitatoModulo(System.Collections.Generic.Dictionary<string, string> elencoModuli, bool noAdmin)
        {
            // Each output row holds the login, whether it has any of the requested modules, a
            // space-separated list of all its modules, and whether it has every requested module.
            System.Data.DataTable dt = new System.Data.DataTable();
            dt.Columns.Add(new System.Data.DataColumn("Login", System.Type.GetType("System.String")));
            dt.Columns.Add(new System.Data.DataColumn("isAssegnato", System.Type.GetType("System.Boolean")));
            dt.Columns.Add(new System.Data.DataColumn("ModuliAssegnati", System.Type.GetType("System.String")));
            dt.Columns.Add(new System.Data.DataColumn("Opz_Tutti", System.Type.GetType("System.Boolean")));

            // The user list comes from Utenti rather than from this table, so users with no
            // activated module still get a row.
            Utenti_Collection coll = Utenti.GetAllCollection();

            bool isAssegnato = false;
            bool opzTutti = false;
            // The count of requested modules is compared below with how many of the user's modules
            // are in the dictionary.
            int? numModuli = elencoModuli == null ? 0 : elencoModuli.Count;
            string moduliAssegnati = null;

            foreach (Utenti bn_Utenti in coll)
            {
                // The comparison lowercases the login, so only a login equal to "admin" in any
                // letter case is skipped.
                if (noAdmin)
                {
                    //salto utenti di tipo admin
                    if (bn_Utenti.Login.ToLower() == "admin".ToLower())
                        continue;
                }

                //vedo quali sono gli utenti abilitati ai moduli
                System.Data.DataTable dtModAtt = null;
                // Runs one query per user. The DISTINCT in that query covers name and date
                // together, so a module activated on two dates appears twice and is counted twice.
                dtModAtt = KEY_ModuliAttivati.GetElencoNomeModuliAttivati(bn_Utenti.Login);

                // These values are reset for each user so that results from the previous user do
                // not carry over.
                isAssegnato = false;
                opzTutti = false;
                moduliAssegnati = null;
                int neststampa = 0;
                if (dtModAtt != null && dtModAtt.Rows.Count > 0)
                {
                    foreach (System.Data.DataRow row in dtModAtt.Rows)
                    {
                        // Each name is followed by a space, so modules A and B give "A B ". A user
                        // with no rows keeps a null value.
                        moduliAssegnati = moduliAssegnati + Convert.ToString(row["NomeModulo"]) + " ";

                        // Dictionary lookups use its keys and ignore its values. They are
                        // case-sensitive unless the caller built the dictionary with another
                        // comparer.
                        if (elencoModuli != null && elencoModuli.ContainsKey(Convert.ToString(row["NomeModulo"])))
                        {
                            neststampa = neststampa + 1;
                        }
                    }

                    // Example: three requested modules, and the user has A, B and X, with A and B
                    // requested. The count is 2 and 3 > 2, so isAssegnato is true and Opz_Tutti is
                    // false. If the count is 3, both are true. If it is 0, both stay false.
                    if (numModuli != null && neststampa > 0)
                    {
                        if (numModuli == neststampa)
                        {
                            isAssegnato = true;
                            opzTutti = true;
                        }
                        else if (numModuli > neststampa)
                        {
                            isAssegnato = true;
                            opzTutti = false;
                        }
                    }
                }

                // The values are passed by position, so they must follow the column order set at
                // the top of the method.
                dt.Rows.Add(bn_Utenti.Login, isAssegnato, moduliAssegnati, opzTutti);
            }

            return dt;
        }

        /// <summary>
        /// Torna una tabella con l'elenco dei Login
        /// </summary>
        public static System.Data.DataTable GetElencoLogin()
        {
            // Lists each login that has at least one activated module, sorted. The command is
            // disposed once TnetSql returns.
            using (SqlCommand cmd = new SqlCommand())
            {
                cmd.CommandText = "SELECT Distinct Login FROM KEY_ModuliAttivati order by Login";

                return TnetSql.ExecuteReaderBus(cmd, string.Empty);
            }
        }

        /// <summary>
        /// Runs the same query as GetElencoLogin, but without disposing the command.
        /// </summary>
        public static System.Data.DataTable GetElencoLoginDaemonAgg()
        {
            string cmdText = "SELECT Distinct Login FROM KEY_ModuliAttivati order by Login";

            SqlCommand mioCmd = new SqlCommand();
            mioCmd.CommandText = cmdText;

            return TnetSql.ExecuteReaderBus(mioCmd, string.Empty);
        }

        public static System.Data.DataTable GetElencoLoginExcludeUtenteSpecifico(string login)
        {
            string cmdText = " SELECT Distinct Login " +
                             " FROM KEY_ModuliAttivati " +
                             " WHERE Login <> @Login " +
                             " ORDER BY Login";

            SqlCommand mioCmd = new SqlCommand();
            mioCmd.CommandText = cmdText;
            // A null login becomes an empty string, so every login other than the empty one is
            // returned.
            mioCmd.Parameters.Add(new SqlParameter("@Login", System.Data.SqlDbType.NVarChar) { Value = login ?? string.Empty });

            return TnetSql.ExecuteReaderBus(mioCmd, string.Empty);
        }

        /// <summary>
        /// Torna una tabella con l'elenco dei NomeModulo
        /// </summary>
        public static System.Data.DataTable GetElencoNomeModuliAcquistati()
        {
            using (SqlCommand cmd = new SqlCommand())
            {
                // Reads the separate KEY_ModuliAcquistati table, which lists purchased modules
                // with their UtentiAcquistati value, not the activated ones.
                cmd.CommandText = "SELECT Distinct NomeModulo, UtentiAcquistati FROM KEY_ModuliAcquistati order by NomeModulo";

                return TnetSql.ExecuteReaderBus(cmd, string.Empty);
            }
        }

        /// <summary>
        /// Torna una tabella con l'elenco dei moduli attivati per quel login
        /// </summary>
        public static System.Data.DataTable GetElencoNomeModuliAttivati(string login)
        {
            // DISTINCT covers NomeModulo and DataAttivazione together. A module is listed once for
            // each different activation date.
            string cmdText = " SELECT Distinct NomeModulo, DataAttivazione " +
                             " FROM KEY_ModuliAttivati " +
                             " WHERE Login = @Login " +
                             " ORDER BY NomeModulo";
             
            SqlCommand mioCmd = new SqlCommand();
            mioCmd.CommandText = cmdText;
            mioCmd.Parameters.Add(new SqlParameter("@Login", System.Data.SqlDbType.NVarChar) { Value = login ?? string.Empty });

            return TnetSql.ExecuteReaderBus(mioCmd, string.Empty);
        }

        /// <summary>
        /// ritorna lista stringa col nome dei moduli attivati per quel login
        /// </summary>
        /// <returns>NomeModulo</returns>
        public static System.Collections.Generic.List<string> GetElencoNomeModuliAttivatiByLogin(string login)
        {
            // Keeps only the NomeModulo column in query order. Because of the two-column DISTINCT,
            // a name can appear more than once.
            System.Collections.Generic.List<string> listaDati = new System.Collections.Generic.List<string>(); 
            string cmdText = " SELECT Distinct NomeModulo, DataAttivazione " +
                             " FROM KEY_ModuliAttivati " +
                             " WHERE Login = @Login " +
                             " ORDER BY NomeModulo";
             
            SqlCommand mioCmd = new SqlCommand();
            mioCmd.CommandText = cmdText;
            mioCmd.Parameters.Add(new SqlParameter("@Login", System.Data.SqlDbType.NVarChar) { Value = login ?? string.Empty });
            System.Data.DataTable treturn = TnetSql.ExecuteReaderBus(mioCmd, string.Empty);

            for (Int32 i = 0; i < treturn.Rows.Count; i++)
            {
                listaDati.Add(treturn.Rows[i]["NomeModulo"].ToString());
            }

            return listaDati;
        }

        /// <summary>
        /// Cancella la login di tutti i moduli attivati
        /// </summary>
        public static int DeleteModuliAttivati(int id, string login, string nomeModulo)
        {

            // Without a module name, the statement deletes every module for that Id and login.
            // Adding the name narrows it to one row.
            string cmdText = "DELETE KEY_ModuliAttivati "
                                    + "WHERE Id = @Id AND Login = @Login";

            SqlCommand cmd = new SqlCommand();
            cmd.Parameters.Add(new SqlParameter("@Id", System.Data.SqlDbType.Int) { Value = id });
            cmd.Parameters.Add(new SqlParameter("@Login", System.Data.SqlDbType.NVarChar) { Value = login ?? string.Empty });

            // An empty nomeModulo skips the extra condition and widens the delete.
            if (!nomeModulo.Equals(string.Empty))
            {
                cmdText = cmdText + " AND NomeModulo = @NomeModulo";
                cmd.Parameters.Add(new SqlParameter("@NomeModulo", System.Data.SqlDbType.NVarChar) { Value = nomeModulo });
            }

            cmd.CommandText = cmdText;

            return TnetSql.ExecuteNonQuery(cmd);

        }

        /// <summary>
        /// inserisce i nomi dei moduli attivati
        /// </summary>
        public static bool InsertModuliAttivati(int id, string login, System.Collections.Generic.List<string> codModuliDaAttivare, DateTime dataAttivazione)
        {
            // Each new row's INSERT is collected here and run together below, so the batch
            // succeeds or fails as one.
            TnetSqlCommandCollection cmd = new TnetSqlCommandCollection();
            foreach (string modulo in codModuliDaAttivare)
            {
                // Existence is checked against the database, by module and login only, before
                // anything is written. A name repeated in the input list passes this check each
                // time and is queued each time.
                if (GetBy_NomeModulo_Login(modulo, login) == null)
                {
                    KEY_ModuliAttivati dbModuliAtt = new KEY_ModuliAttivati();
                    dbModuliAtt.Id = id;
                    dbModuliAtt.NomeModulo = modulo;
                    dbModuliAtt.Login = login;
                    dbModuliAtt.DataAttivazione = dataAttivazione;
                    cmd.AddCommand(dbModuliAtt.GetInsertCommand());
                }
            }
            // The method returns true whenever this call does not throw, including when every
            // module already existed and nothing was queued.
            TnetSql.ExecuteTransaction(cmd);

            return true;
        }

        /// <summary>
        /// Returns the affected row count, or 0 without touching the database when the module is
        /// already active for that login under any Id.
        /// </summary>
        public static int InsertModuloAttivato(int id, string login, string modulo, DateTime dataAttivazione)
        {
            if(GetBy_NomeModulo_Login(modulo, login) == null)
            {
                KEY_ModuliAttivati dbModuliAtt = new KEY_ModuliAttivati();
                dbModuliAtt.Id = id;
                dbModuliAtt.NomeModulo = modulo;
                dbModuliAtt.Login = login;
                dbModuliAtt.DataAttivazione = dataAttivazione;
                return TnetSql.ExecuteNonQuery(dbModuliAtt.GetInsertCommand());
            }
            return 0;
        }

        #region registrazione

        public Int32? Id
        { 
            get 
            { 
                return _Id; 
            } 
            set 
            { 
                _Id = value; 
            } 
        }

        public String NomeModulo
        { 
            get 
            { 
                return _NomeModulo; 
            } 
            set 
            { 
                 _NomeModulo = value; 
            } 
        }

        public String Login
        { 
            get 
            { 
                return _Login; 
            } 
            set 
            { 
                _Login = value; 
            } 
        }

        public DateTime? DataAttivazione
        { 
            get 
            { 
                return _DataAttivazione; 
            } 
            set { _DataAttivazione = value; } 
        }
        
        /// <summary>
        /// Text view of DataAttivazione. Both directions convert through TnetConvert, and the
        /// setter replaces the stored nullable date.
        /// </summary>
        public string DataAttivazione_Str
        {
            get
            {
                return TnetConvert.ToDataString(_DataAttivazione); 
            }
            set
            {
                _DataAttivazione = TnetConvert.ToDatetimeOrNull(value); 
            }
        }

        /// <summary>
        /// A null Id converts to 0, so callers get a plain int.
        /// </summary>
        public int NN_Id
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Id);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// A null date converts to DateTime.MinValue. The 1 January 1900 value is returned only if
        /// the conversion throws.
        /// </summary>
        public DateTime NN_DataAttivazione
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_DataAttivazione);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

		
		public bool IsNew
        { 
            get 
            { 
                return _IsNew; 
            } 
            set
            { 
                _IsNew = value;
            }   
        }

        /// <summary>
        /// New objects are marked for insert, and their activation date defaults to 1 January 1900
        /// rather than null.
        /// </summary>
        public KEY_ModuliAttivati()
        {
            _IsNew = true;

            // The it-IT culture reads the string as day/month/year. This date is the same
            // whichever way it is read, since day and month are both 01.
            this._DataAttivazione = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
        }

                /// <summary>
                /// Builds an entity from the reader's current row. It must be called only after
                /// Read has returned true.
                /// </summary>
                private static KEY_ModuliAttivati GetByReaderRow(SqlDataReader rd)
        {
            KEY_ModuliAttivati item = new KEY_ModuliAttivati();
            
            // A NULL column leaves the constructor default. In particular, a NULL DataAttivazione
            // comes back as 1900-01-01 and not as null.
            if (rd["Id"] != DBNull.Value)
                item.Id = Convert.ToInt32(rd["Id"]);
            if (rd["NomeModulo"] != DBNull.Value)
                item.NomeModulo = Convert.ToString(rd["NomeModulo"]);
            if (rd["Login"] != DBNull.Value)
                item.Login = Convert.ToString(rd["Login"]);
            if (rd["DataAttivazione"] != DBNull.Value)
                item.DataAttivazione = Convert.ToDateTime(rd["DataAttivazione"]);
            
            // Rows loaded from the database save through UPDATE.
            item.IsNew = false;
            return item;
        }

        public static KEY_ModuliAttivati_Collection GetAllCollection()
        {
            return KEY_ModuliAttivati.GetByDataReader(new global::System.Data.SqlClient.SqlCommand("SELECT * FROM KEY_ModuliAttivati "));
        }

        /// <summary>
        /// The sort text is placed directly into the SQL after passing VerificaOrdinamento.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetAllCollection_Ord(String ColsOrder)
        {
            return KEY_ModuliAttivati.GetByDataReader(new global::System.Data.SqlClient.SqlCommand("SELECT * FROM KEY_ModuliAttivati ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }
                public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAttivati");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAttivati ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Allows only word characters, whitespace, commas, dots and square brackets. "Login DESC,
        /// [NomeModulo]" passes, while anything with ";" or quotes throws ArgumentException. Null
        /// or empty input is returned unchanged.
        /// </summary>
        private static string VerificaOrdinamento(string colsOrder)
        {
            if (!string.IsNullOrEmpty(colsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(colsOrder, @"^[\w\s,\.\[\]]*$"))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");

            return colsOrder;
        }

        /// <summary>
        /// Always returns a collection, empty when no row is read. The GetBy finders then turn an
        /// empty collection into null.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetByDataReader(SqlCommand cmd)
        {
            KEY_ModuliAttivati_Collection coll = new KEY_ModuliAttivati_Collection();
            
            // Opens its own connection from TnetSql.ConnectionString and assigns it to the
            // command, replacing any connection the command already had.
            System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
            
            System.Data.SqlClient.SqlDataReader reader = null;
            cmd.Connection = conn;

            conn.Open();
            bool first = true;
            try
            {
                reader = cmd.ExecuteReader();
                while (reader.Read())
                {
                    if (first)
                    {
                        first = false;

                        try
                        {
                            // On the first row read, the pagination total is set to 0. When there
                            // are no rows, the collection keeps its default value.
                            coll.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        { }
                    }

                    coll.Add(GetByReaderRow(reader));
                }
            }
            catch (SqlException err)
            {
                // Every failure is rethrown as a plain Exception with the same message, keeping
                // the original as InnerException.
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // The reader is closed before the connection, and both are released whether the
                // read succeeds or throws.
                if (reader != null && !reader.IsClosed)
                    reader.Close();
                conn.Close();
                conn.Dispose();
            }

            return coll;
        }

        /// <summary>
        /// Matches the full key of Id, module and login. It returns the first match or null.
        /// </summary>
        public static KEY_ModuliAttivati GetByPk(Object par_Id, Object par_NomeModulo, Object par_Login)
        {
            KEY_ModuliAttivati_Query Qry = new KEY_ModuliAttivati_Query();
            
            Qry.AddWhereUguale("Id", par_Id);
            Qry.AddWhereUguale("NomeModulo", par_NomeModulo);
            Qry.AddWhereUguale("Login", par_Login);
            
            KEY_ModuliAttivati_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;                        
        }

		#endregion
        
        #region Add Parameters

        /// <summary>
        /// Null fields are sent as DBNull. Each type is set explicitly and matches the SqlDbType
        /// map in KEY_ModuliAttivati_Query.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            cmd.Parameters.Add(new SqlParameter("@Id", _Id != null ? (object)_Id:DBNull.Value) { SqlDbType = System.Data.SqlDbType.Int }); 
            cmd.Parameters.Add(new SqlParameter("@NomeModulo", _NomeModulo != null ? (object)_NomeModulo:DBNull.Value) { SqlDbType = System.Data.SqlDbType.NVarChar }); 
            cmd.Parameters.Add(new SqlParameter("@Login", _Login != null ? (object)_Login:DBNull.Value) { SqlDbType = System.Data.SqlDbType.NVarChar }); 
            cmd.Parameters.Add(new SqlParameter("@DataAttivazione", _DataAttivazione != null ? (object)_DataAttivazione:DBNull.Value) { SqlDbType = System.Data.SqlDbType.DateTime }); 
        }

        #endregion

        #region insert, delete, update, save

        /// <summary>
        /// Runs Verifica first, so a module name over 8 characters or a login over 50 throws before
        /// any SQL is built.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO KEY_ModuliAttivati(Id, NomeModulo, Login, DataAttivazione) VALUES (@Id, @NomeModulo, @Login, @DataAttivazione)";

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

            // Only DataAttivazione is written. Id, NomeModulo and Login form the WHERE key, so
            // changing them in memory makes Update target a different row or no row at all.
            cmd.CommandText = "UPDATE KEY_ModuliAttivati SET DataAttivazione = @DataAttivazione WHERE Id = @Id AND NomeModulo = @NomeModulo AND Login = @Login";

             return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Unlike insert and update, this does not call Verifica. The row is chosen by the three
        /// key fields alone.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            cmd.Parameters.Add(new SqlParameter("@Id", _Id != null ? (object)_Id : DBNull.Value) { SqlDbType = System.Data.SqlDbType.Int }); 
            cmd.Parameters.Add(new SqlParameter("@NomeModulo", _NomeModulo != null ? (object)_NomeModulo : DBNull.Value) { SqlDbType = System.Data.SqlDbType.NVarChar }); 
            cmd.Parameters.Add(new SqlParameter("@Login", _Login != null ? (object)_Login : DBNull.Value) { SqlDbType = System.Data.SqlDbType.NVarChar }); 
            cmd.CommandText = "DELETE KEY_ModuliAttivati WHERE Id = @Id AND NomeModulo = @NomeModulo AND Login = @Login";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// The affected row count returned by Insert or Update is discarded here.
        /// </summary>
        public void Save()
        {
            if(_IsNew)
                this.Insert();
            else
                this.Update(); 

        }

        /// <summary>
        /// Returns the command without running it, so callers can add it to a
        /// TnetSqlCommandCollection and run it in a transaction.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if(_IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        #endregion

        #region Verifiche
        
        /// <summary>
        /// Null or empty values skip the check. Example: a 9-character NomeModulo throws, while an
        /// 8-character one passes.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_NomeModulo))
            {
                if (_NomeModulo.Length > 8)
                    throw new Exception("Campo NomeModulo: la lunghezza eccede i 8 caratteri consentiti");
            }
            
            if (!string.IsNullOrEmpty(_Login))
            {
                if (_Login.Length > 50)
                    throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
            }
        }

        #endregion

        #region Get Lunghezza Campi
        
        /// <summary>
        /// The limits match those in Verifica. Names are compared case-sensitively, and any other
        /// column, including Id and DataAttivazione, gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "NomeModulo")
                return 8;
            
            if (campo == "Login")
                return 50;

            return -1;
        }

        #endregion

        /// <summary>
        /// Column names as constants, for use in queries and sort strings.
        /// </summary>
        public struct Columns
        {
            public const string Id = "Id";
            public const string NomeModulo = "NomeModulo";
            public const string Login = "Login";
            public const string DataAttivazione = "DataAttivazione";
        }

        /// <summary>
        /// Colonne da inviare a funzione per ordinamento
        /// </summary>
        /// <remarks>non sono proprierà del db</remarks>
        public struct ColumnsFix
        {
            /// <summary>
            /// The property name can be sent as a sort column even though no table column has this
            /// name.
            /// </summary>
            public const string DataAttivazione_Str = "DataAttivazione_Str";
        }
    }

    /// <summary>
    /// Summary description for KEY_ModuliAttivati_Validation
    /// </summary>
    public class KEY_ModuliAttivati_Validation
    {
        public KEY_ModuliAttivati_Validation()
        {
        }

    }

    /// <summary>
    /// Collection di KEY_ModuliAttivati con relativi metodi
    /// </summary>
    [Serializable()]
    public class KEY_ModuliAttivati_Collection : System.Collections.Generic.List<KEY_ModuliAttivati>
    {
        /// <summary>
        /// The only shown write is in GetByDataReader, which sets this to 0 once rows are read.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public KEY_ModuliAttivati_Collection()
        {
        }
        
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }

    /// <summary>
    /// EntityQuery per la costruzione delle query di KEY_ModuliAttivati
    /// </summary>
    public class KEY_ModuliAttivati_Query : EntityQuery
    {
        public KEY_ModuliAttivati_Query()
        {
            // The table is wrapped in a subquery aliased with its own name, so conditions added by
            // EntityQuery can refer to KEY_ModuliAttivati columns.
            this.select = "SELECT * FROM (SELECT * FROM KEY_ModuliAttivati) AS KEY_ModuliAttivati";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM KEY_ModuliAttivati) AS KEY_ModuliAttivati";
            
            EntityQuery_ColumnSqlDbType columnSqlDbType = new EntityQuery_ColumnSqlDbType();
            
            // Registers the SQL type of each column with the base query, one entry per column,
            // matching the types used in AddParameters.
            columnSqlDbType.Add("Id", System.Data.SqlDbType.Int); 
            columnSqlDbType.Add("NomeModulo", System.Data.SqlDbType.NVarChar); 
            columnSqlDbType.Add("Login", System.Data.SqlDbType.NVarChar); 
            columnSqlDbType.Add("DataAttivazione", System.Data.SqlDbType.DateTime); 
            
            this.ColumnCollectionSqldbtype = columnSqlDbType;
        }

        /// <summary>
        /// Builds the SQL from the conditions added so far and loads the entities through
        /// GetByDataReader.
        /// </summary>
        public KEY_ModuliAttivati_Collection GetCollection()
        {
            return KEY_ModuliAttivati.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Ritorna una collection paginata.
        /// </summary>
        /// <param name="numPagina">Il numero di pagina da restituire</param>
        /// <param name="dimPagina">Il numero di righe per pagina</param>
        /// <param name="ordineGriglia">Stringa in formato SQL per indicare i campi e il verso dell'ordinamento</param>
        public KEY_ModuliAttivati_Collection GetCollectionPaged(System.Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            // Passes the page number, page size and ORDER BY text to the base class's paged
            // command, then loads the rows the same way as GetCollection.
            return KEY_ModuliAttivati.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
