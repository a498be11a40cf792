/*
 * Maps rows of the FE_Allineamento_Documenti table to entity objects and writes them back with
 * parameterized INSERT, UPDATE and DELETE commands. Reads go through GetByDataReader, which runs a
 * command on its own connection and turns each row into an entity through GetByReaderRow. The
 * entities are gathered in a list-based collection that also carries a paging total. Writes first
 * pass the string-length checks in Verifica and then get their values from AddParameters, which
 * insert and update share. Save picks insert or update from the IsNew flag, which the constructor
 * sets true and row loading sets false. A query class gives its EntityQuery base the SELECT text
 * and a column-to-type map, then passes the resulting commands to GetByDataReader.
 */
namespace Lanveren.Model.DB
{
    using Lanveren.Model.DB;
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Collections.Generic; 

    #region FE_Allineamento_Documenti_Validation

    /// <summary>
    /// Represent the validation class for table 'FE_Allineamento_Documenti'
    /// </summary>
    public class FE_Allineamento_Documenti_Validation
    {
        #region Constructors
        /// <summary>
        /// Holds no rules; the length checks for this table live in Verifica on the entity class.
        /// </summary>
        public FE_Allineamento_Documenti_Validation()
        { }
        #endregion
    }

    #endregion

    #region FE_Allineamento_Documenti

    /// <summary>
    /// Represent the entity <see cref="FE_Allineamento_Documenti"/> for table 'FE_Allineamento_Documenti'
    /// </summary>
    public class FE_Allineamento_Documenti
        : EntityGeneric
    {
        #region Struct Columns
        /// <summary>
        /// Column names used by IsColumn to vet sort orders and by the query class to map columns
        /// to SQL types; the SQL text and GetByReaderRow spell the same names as literals, so a
        /// renamed column must be changed in all of those places.
        /// </summary>
        public struct Columns
        {
            public const string IdDocEasy = "IdDocEasy";
            public const string NumeroDocumento = "NumeroDocumento";
            public const string DataDocumento = "DataDocumento";
            public const string StatoFattura = "StatoFattura";
            public const string UltimoMessaggio = "UltimoMessaggio";
            public const string Piattaforma = "Piattaforma";
        }
        #endregion

        #region Struct ColumnsFix
        /// <summary>
        /// Names the string view of DataDocumento; it is not one of the Columns constants, so
        /// IsColumn rejects it and it cannot be used in an ORDER BY.
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataDocumento_Str = "DataDocumento_Str";
        }
        #endregion

        #region Variables


        /// <summary>
        /// Nullable backing fields: null stands for a NULL column, and AddParameters sends it to
        /// the database as DBNull.
        /// </summary>
        private System.Nullable<int> _IdDocEasy;
        private string _NumeroDocumento;
        private System.Nullable<System.DateTime> _DataDocumento;
        private string _StatoFattura;
        private string _UltimoMessaggio;
        private string _Piattaforma;

        /// <summary>
        /// True for entities built in memory, false for ones read from the table; Save and
        /// GetSaveCommand branch on it to choose insert or update.
        /// </summary>
        private bool _IsNew;

        #endregion

        #region Proprieties


        public System.Nullable<int> IdDocEasy
        {
            get
            {
                return _IdDocEasy;
            }
            set
            {
                _IdDocEasy = value;
            }
        }


        public string NumeroDocumento
        {
            get
            {
                return _NumeroDocumento;
            }
            set
            {
                _NumeroDocumento = value;
            }
        }


        public System.Nullable<System.DateTime> DataDocumento
        {
            get
            {
                return _DataDocumento;
            }
            set
            {
                _DataDocumento = value;
            }
        }

        /// <summary>
        /// Gets or sets the DataDocumento
        /// </summary>
        public string DataDocumento_Str
        {
            // Reads and writes the same _DataDocumento field as DataDocumento, so both properties
            // show one value; the text format and the parsing are those of TnetConvert.
            get { return TnetConvert.ToDataString(_DataDocumento); }
            set { _DataDocumento = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string StatoFattura
        {
            get
            {
                return _StatoFattura;
            }
            set
            {
                _StatoFattura = value;
            }
        }


        public string UltimoMessaggio
        {
            get
            {
                return _UltimoMessaggio;
            }
            set
            {
                _UltimoMessaggio = value;
            }
        }


        public string Piattaforma
        {
            get
            {
                return _Piattaforma;
            }
            set
            {
                _Piattaforma = value;
            }
        }


        // Return int instead of Int which have default value 
        public int NN_IdDocEasy
        {
            get
            {
                try
                {
                    // Convert.ToInt32 on a boxed null returns 0, so an unset id reads as 0 instead
                    // of throwing.
                    return Convert.ToInt32(_IdDocEasy);
                }
                catch
                {
                    return 0;
                }
            }
        }

        // Return DateTime instead of DateTime? which have default value 
        public DateTime NN_DataDocumento
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_DataDocumento);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Gets or sets the IsNew
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }      
           
        #endregion

        #region Constructors
        public FE_Allineamento_Documenti()
        {
            // A new entity is marked for insert and gets "R5" as platform, a value that fits the
            // two-character limit Verifica enforces.
            _IsNew = true;
            _Piattaforma = "R5";
        }
        #endregion

        #region GetByReaderRow
        /// <summary>
        /// Builds one entity from the reader's current row; a NULL column leaves the constructor's
        /// default, so a NULL Piattaforma comes back as "R5" rather than null. IsNew is cleared
        /// last, so a later Save on the result runs an update instead of an insert.
        /// </summary>
        private static FE_Allineamento_Documenti GetByReaderRow(SqlDataReader rd)
        {
            FE_Allineamento_Documenti entity = new FE_Allineamento_Documenti();

            if (rd["IdDocEasy"] != DBNull.Value)
            {
                entity.IdDocEasy = Convert.ToInt32(rd["IdDocEasy"]);
            }

            if (rd["NumeroDocumento"] != DBNull.Value)
            {
                entity.NumeroDocumento = Convert.ToString(rd["NumeroDocumento"]);
            }

            if (rd["DataDocumento"] != DBNull.Value)
            {
                entity.DataDocumento = Convert.ToDateTime(rd["DataDocumento"]);
            }

            if (rd["StatoFattura"] != DBNull.Value)
            {
                entity.StatoFattura = Convert.ToString(rd["StatoFattura"]);
            }

            if (rd["UltimoMessaggio"] != DBNull.Value)
            {
                entity.UltimoMessaggio = Convert.ToString(rd["UltimoMessaggio"]);
            }

            if (rd["Piattaforma"] != DBNull.Value)
            {
                entity.Piattaforma = Convert.ToString(rd["Piattaforma"]);
            }
            entity.IsNew = false;
            return entity;
        }
        #endregion 

        #region GetAllCollection
        public static FE_Allineamento_Documenti_Collection GetAllCollection()
        {
            // Loads every row, in no guaranteed order, through GetByDataReader on a fresh
            // connection.
            return FE_Allineamento_Documenti.GetByDataReader(new SqlCommand("SELECT * FROM FE_Allineamento_Documenti "));
        }

        /// <summary>
        /// E' possibile passare una o più colonne separate da "," per l'ordinamento
        /// </summary>
        /// <param name="ColsOrder"></param>
        /// <returns></returns>
        public static FE_Allineamento_Documenti_Collection GetAllCollection_Ord(String ColsOrder)
        {
            // The sort text is checked by CheckColsOrder and then concatenated unchanged into the
            // SQL; an invalid order throws ArgumentException before any query runs.
            return FE_Allineamento_Documenti.GetByDataReader(new SqlCommand("SELECT * FROM FE_Allineamento_Documenti ORDER BY " + CheckColsOrder(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Same unfiltered read as GetAllCollection, but returned as a DataTable from TnetSql
            // instead of as entities.
            return TnetSql.ExecuteReader("SELECT * FROM FE_Allineamento_Documenti");
        }

        /// <summary>
        /// E' possibile passare una o più colonne separate da "," per l'ordinamento
        /// </summary>
        /// <param name="ColsOrder"></param>
        /// <returns></returns>
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_Allineamento_Documenti ORDER BY " + CheckColsOrder(ColsOrder) + " ");
        }

        /// <summary>
        /// Accetta solo colonne della tabella, eventualmente seguite da ASC o DESC
        /// </summary>
        private static string CheckColsOrder(String ColsOrder)
        {
            // A null or empty order is rejected instead of leaving an ORDER BY with nothing after
            // it.
            if (string.IsNullOrEmpty(ColsOrder))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");

            // Each comma-separated part must be a column name plus at most one ASC or DESC. For
            // "DataDocumento DESC, [IdDocEasy]" the parts give tokens {DataDocumento, DESC} and
            // {[IdDocEasy]}, and both pass; "IdDocEasy," fails because the empty part after the
            // comma has zero tokens, and "Stato DESC" fails because Stato is not a column.
            foreach (string part in ColsOrder.Split(','))
            {
                string[] tokens = part.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                // Brackets are stripped only for the name check; the original text, brackets
                // included, is what reaches the SQL.
                bool valid = tokens.Length >= 1 && tokens.Length <= 2 && IsColumn(tokens[0].Trim('[', ']'));
                if (valid && tokens.Length == 2)
                    valid = string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase)
                        || string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase);
                if (!valid)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            // Returns the input exactly as given, not a normalized copy.
            return ColsOrder;
        }

        /// <summary>
        /// Case-insensitive match against the six Columns constants, so "iddoceasy" is accepted as
        /// IdDocEasy.
        /// </summary>
        private static bool IsColumn(string name)
        {
            return string.Equals(name, Columns.IdDocEasy, StringComparison.OrdinalIgnoreCase)
                || string.Equals(name, Columns.NumeroDocumento, StringComparison.OrdinalIgnoreCase)
                || string.Equals(name, Columns.DataDocumento, StringComparison.OrdinalIgnoreCase)
                || string.Equals(name, Columns.StatoFattura, StringComparison.OrdinalIgnoreCase)
                || string.Equals(name, Columns.UltimoMessaggio, StringComparison.OrdinalIgnoreCase)
                || string.Equals(name, Columns.Piattaforma, StringComparison.OrdinalIgnoreCase);
        }
        #endregion

        #region GetByDataReader
        /// <summary>
        /// Runs cmd on a new connection from TnetSql.ConnectionString, replacing any connection
        /// already set on the command, and maps every row to an entity. Any exception raised while
        /// reading is rethrown as a plain Exception with the same message and the original as inner
        /// exception.
        /// </summary>
        public static FE_Allineamento_Documenti_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_Allineamento_Documenti_Collection entityColl = new FE_Allineamento_Documenti_Collection();
            SqlConnection conn;
            SqlDataReader rd = null;
            cmd.Connection = conn = new SqlConnection(TnetSql.ConnectionString);
            conn.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (firstRow)
                    {
                        firstRow = false;
                        // Read on the first row only (a paged query carries the total on every
                        // row); a query without it, or an empty result, leaves 0.
                        try { entityColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    entityColl.Add(GetByReaderRow(rd));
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
                // The reader is still null if ExecuteReader threw, hence the null check before
                // closing it.
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                // Closing and disposing here releases the connection after both a successful read
                // and a failed one.
                conn.Close();
                conn.Dispose();
            }
            return entityColl;
        }

        #endregion GetByDataReader

        #region GetByPk
        /// <summary>
        /// No criteria are set on the query here, so the result is the first entity GetCollection
        /// returns, or null when that collection is empty.
        /// </summary>
        public static FE_Allineamento_Documenti GetByPk()
        {
            FE_Allineamento_Documenti_Query qry = new FE_Allineamento_Documenti_Query();

            FE_Allineamento_Documenti_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            return null;
        }
        #endregion

        #region GetInsertCommand
        /// <summary>
        /// Add the Insert parameters for SqlCommand cmd
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // Adds the six parameters that insert and update share; each null value becomes
            // DBNull, and each type is set explicitly, so even a null carries a declared
            // SqlDbType.
            SqlParameter param;

            if (!_IdDocEasy.HasValue)
            {
                param = new SqlParameter("@IdDocEasy", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@IdDocEasy", _IdDocEasy);
            }
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);

            if (NumeroDocumento == null)
            {
                param = new SqlParameter("@NumeroDocumento", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@NumeroDocumento", _NumeroDocumento);
            }
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);

            if (!_DataDocumento.HasValue)
            {
                param = new SqlParameter("@DataDocumento", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@DataDocumento", _DataDocumento);
            }
            param.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(param);

            if (StatoFattura == null)
            {
                param = new SqlParameter("@StatoFattura", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@StatoFattura", _StatoFattura);
            }
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);

            if (UltimoMessaggio == null)
            {
                param = new SqlParameter("@UltimoMessaggio", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@UltimoMessaggio", _UltimoMessaggio);
            }
            // UltimoMessaggio is the only NVarChar column, matching the type map in the query
            // class; the other string columns are VarChar.
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);

            if (Piattaforma == null)
            {
                param = new SqlParameter("@Piattaforma", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@Piattaforma", _Piattaforma);
            }
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);
        }

        public SqlCommand GetInsertCommand()
        {
            // The length checks run before any parameter is built, so an over-long field throws
            // before a command exists.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO FE_Allineamento_Documenti(IdDocEasy, NumeroDocumento, DataDocumento, StatoFattura, UltimoMessaggio, Piattaforma) VALUES (@IdDocEasy, @NumeroDocumento, @DataDocumento, @StatoFattura, @UltimoMessaggio, @Piattaforma)";

            return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion

        #region GetUpdateCommand
        public SqlCommand GetUpdateCommand()
        {
            // Same length checks and parameters as insert. IdDocEasy sits in both SET and WHERE
            // with one parameter, so an update never changes the id; with a null id, WHERE
            // IdDocEasy = NULL matches no row under default ANSI_NULLS.
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // The table has no key: the row is the one of this entity's DocEasy id.
            cmd.CommandText = "UPDATE FE_Allineamento_Documenti SET IdDocEasy = @IdDocEasy,NumeroDocumento = @NumeroDocumento,DataDocumento = @DataDocumento,StatoFattura = @StatoFattura,UltimoMessaggio = @UltimoMessaggio,Piattaforma = @Piattaforma WHERE IdDocEasy = @IdDocEasy";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion

        #region GetDeleteCommand
        public SqlCommand GetDeleteCommand()
        {
            // Removes the row of this entity's DocEasy id.
            SqlCommand cmd = new SqlCommand() { CommandText = "DELETE FE_Allineamento_Documenti WHERE IdDocEasy = @IdDocEasy" };
            // A null id is sent as DBNull, which never compares equal in the WHERE under default
            // ANSI_NULLS, so no row is deleted.
            cmd.Parameters.Add(new SqlParameter("@IdDocEasy", SqlDbType.Int) { Value = (object)_IdDocEasy ?? DBNull.Value });
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion

        #region Save
        public void Save()
        {
            // An entity built in memory is inserted; one loaded from the table is updated by its
            // IdDocEasy.
            if (IsNew)
                Insert();
            else
                Update();
        }
        #endregion

        #region GetSaveCommand
        public SqlCommand GetSaveCommand()
        {
            // Returns the command Save would run without executing it, leaving connection,
            // transaction and execution to the caller.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }
        #endregion

        #region Verifica
        /// <summary>
        /// Enforces maximum lengths of 50, 100, 2000 and 2 on the four string columns, while null
        /// or empty values pass; for example, a three-character Piattaforma throws, while the
        /// default "R5" passes.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_NumeroDocumento))
                if (_NumeroDocumento.Length > 50)
                    throw new Exception("Campo NumeroDocumento: la lunghezza eccede i 50 caratteri consentiti");

            if (!string.IsNullOrEmpty(_StatoFattura))
                if (_StatoFattura.Length > 100)
                    throw new Exception("Campo StatoFattura: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_UltimoMessaggio))
                if (_UltimoMessaggio.Length > 2000)
                    throw new Exception("Campo UltimoMessaggio: la lunghezza eccede i 2000 caratteri consentiti");

            if (!string.IsNullOrEmpty(_Piattaforma))
                if (_Piattaforma.Length > 2)
                    throw new Exception("Campo Piattaforma: la lunghezza eccede i 2 caratteri consentiti");
        }
        #endregion

        #region GetLength
        /// <summary>
        /// Reports the same limits Verifica enforces, by exact case-sensitive name; the non-string
        /// columns IdDocEasy and DataDocumento, and any unknown name, give -1.
        /// </summary>
        public static int GetLength(String campo)
        {
            if (campo == "NumeroDocumento")
                return 50;
            if (campo == "StatoFattura")
                return 100;
            if (campo == "UltimoMessaggio")
                return 2000;
            if (campo == "Piattaforma")
                return 2;

            return -1;
        }
        #endregion
    }
    #endregion

    #region FE_Allineamento_Documenti_Collection

    /// <summary>
    /// A list of entities plus the total row count of a paged query; GetByDataReader fills the
    /// total from the first row and leaves it 0 when the column is absent.
    /// </summary>
    [Serializable()]
    public class FE_Allineamento_Documenti_Collection : System.Collections.Generic.List<FE_Allineamento_Documenti>
    {
        private int _totaleRighePerPaginazione;

        public FE_Allineamento_Documenti_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion

    #region FE_Allineamento_Documenti

    /// <summary>
    ///		Summary description for FE_Allineamento_Documenti.
    /// </summary>
    public class FE_Allineamento_Documenti_Query : EntityQuery
    {
        #region Constructors
        public FE_Allineamento_Documenti_Query()
        {
            // Both SELECTs wrap the table in a derived table aliased with the table's own name, so
            // the outer query keeps the same table name and column names.
            select = "SELECT * FROM (SELECT * FROM FE_Allineamento_Documenti) AS FE_Allineamento_Documenti";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Allineamento_Documenti) AS FE_Allineamento_Documenti";

            // Valorizzo la ColumnCollection
            EntityQuery_ColumnSqlDbType ColumnCollection = new EntityQuery_ColumnSqlDbType();

            // Column-to-SqlDbType map passed to the EntityQuery base through
            // ColumnCollectionSqldbtype; the types match the ones AddParameters sets.
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.IdDocEasy, SqlDbType.Int);
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.NumeroDocumento, SqlDbType.VarChar);
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.DataDocumento, SqlDbType.DateTime);
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.StatoFattura, SqlDbType.VarChar);
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.UltimoMessaggio, SqlDbType.NVarChar);
            ColumnCollection.Add(FE_Allineamento_Documenti.Columns.Piattaforma, SqlDbType.VarChar);

            ColumnCollectionSqldbtype = ColumnCollection;
        }
        #endregion

        #region GetCollection
        /// <summary>
        /// Returns a Collection of FE_Allineamento_Documenti
        /// </summary>
        public FE_Allineamento_Documenti_Collection GetCollection()
        {
            // The command comes from the EntityQuery base, and GetByDataReader maps its rows on a
            // connection of its own.
            return FE_Allineamento_Documenti.GetByDataReader(GetSqlCommand());
        }

        public FE_Allineamento_Documenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // The paging arguments go to the base GetSqlCommandPaged; the collection's
            // TotaleRighePerPaginazione holds the total when the result carries a totaleRigheQuery
            // column.
            return FE_Allineamento_Documenti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion
    }
    #endregion
}
