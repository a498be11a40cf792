/*
 * Runs SQL Server queries, non-queries, scalars, stored procedures and multi-command transactions
 * through ADO.NET, one short-lived connection per call, and builds the connection strings they
 * use. Every call that takes no explicit connection string reads the private _strConn property.
 * That property resolves to one of three strings: a lazily cached default built from ClsSecurityDB
 * parameters, a string for another database found by id in the BUS_Connessioni table, or a full
 * connection string passed in by the caller. The id and string selections live in shared static
 * fields. The overloads that take idDbAlternativo set the field, delegate to a plain overload, and
 * clear it afterwards, so a selection lasts for one call. When ClsDebug.bAttivaDebugSQL is on,
 * statements are logged, and GetSqlQuery inlines the parameter values for that log.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

public static class TnetSql
{
    /// <summary>
    /// What the entities' ORDER BY checks accept: a comma-separated list of column names (plain,
    /// dotted or bracketed), each optionally followed by ASC or DESC, in any case.
    /// </summary>
    public const string ColonneOrdinamento = @"(?i)^(\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?\s*(,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?\s*)*)?$";

    /// <summary>
    /// Read by ExecuteScalarBackUp, ExecuteTransactionBackUp and ExecuteTransaction when bBackUp is
    /// true; it is only set from outside through this public setter.
    /// </summary>
    public static string _strConnBackUp { get; set; }

    /// <summary>
    /// forza la connessione ad una DB specifico di backup
    /// </summary>
    public static void SetConnessioneBackUp(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione)
    {
        // Stores the built string in the cached default, so each later _strConn read without an
        // alternative selection returns it until the cache is emptied again.
        _strConnDefault = GetStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
    }


    /// <summary>
    /// resetta la connessione di backup. Vengono riletti i dati dal file di registro
    /// </summary>
    public static void ResetConnessioneBackUp()
    {
        // Emptying the cache makes the next default read of _strConn rebuild the string through
        // impostaStringaConnessione.
        _strConnDefault = "";
    }

    /// <summary>
    /// Resolves the connection string on every read; the setter and the cache share
    /// _strConnDefault, so assigning here overwrites the default for every later caller.
    /// </summary>
    private static string _strConn
    {
        get
        {
            // When either alternative field is set, the string is rebuilt each time and never
            // cached, so a one-call switch to another database does not replace the default.
            if (_idDbAlternativo != string.Empty || _parametriDbAlternativo != string.Empty)
            {
                return impostaStringaConnessione();
            }
            else
            {
                //mi legge solo alla prima chiamata la stringa di connessione!!!!!!!!!
                //quando ritorna una stringa vuota allora riesegue la stringa di connessione
                if (_strConnDefault == string.Empty)
                {
                    _strConnDefault = impostaStringaConnessione();
                }
                return _strConnDefault;
            }
        }
        set
        {
            // Used by ConnectionString and by ExecuteTransactionBackUp, which swaps the default to
            // the backup string and then restores it.
            _strConnDefault = value;
        }
    }

    /// <summary>
    /// ridefinisce sempre la stringa di connessione a partire dal file di registro
    /// </summary>
    public static void ResetStringaConnessione()
    {
        // Same effect as ResetConnessioneBackUp: the next default read rebuilds the string from
        // the stored parameters.
        _strConnDefault = string.Empty;
    }

    /// <summary>
    /// Opens a throwaway connection; any exception, such as a malformed string, an unreachable
    /// server or a failed login, becomes false, and the using block disposes the connection on both
    /// paths.
    /// </summary>
    public static bool TestStringaConnessione(string _stringaConnessione)
    {
        try
        {
            using (SqlConnection conn = new SqlConnection(_stringaConnessione))
            {
                conn.Open();
                return true;
            }
        }
        catch
        {
            return false;
        }
    }

    /// <summary>
    /// Picks the source by field precedence: with neither field set it uses the main parameters, an
    /// id wins over a full string, and only with no id is _parametriDbAlternativo returned as it
    /// stands.
    /// </summary>
    private static string impostaStringaConnessione()
    {
        string strTipoSql;
        string NomeDb;
        string NomeServer;
        string UtenteDb;
        string passwordDb;
        bool res;

        //vede se ci sono connessioni alternative di Business ad un altro DB
        if (_idDbAlternativo == string.Empty && _parametriDbAlternativo == string.Empty)
        {
            // Only on this default path are the server and database names recorded, so
            // CKIN_GetDbBfInfo reports the main database even after an alternative one was used.
            res = ClsSecurityDB.GetParametriConnectionString(out strTipoSql, out NomeServer, out NomeDb, out UtenteDb, out passwordDb);
            _NomeDb = NomeDb;
            _NomeServer = NomeServer;
        }
        else if (_idDbAlternativo != string.Empty)
        {
            // The lookup reads _idDbAlternativo from the field, which is why callers must set the
            // field before reading _strConn.
            res = ScriviConnessioneDbAlternativo(out strTipoSql, out NomeDb, out NomeServer, out UtenteDb, out passwordDb);
        }
        else
        {
            //va a prendere i dati dalla stringa di connessione
            return _parametriDbAlternativo;
        }

        //Scrive ocmunque lo stesso anche se cambia il Db del Business
        if (res)
        {
            return GetStringaConnessione(strTipoSql, NomeServer, NomeDb, UtenteDb, passwordDb);
        }
        else
        {
            // An empty result leaves the cache empty, so the _strConn getter tries again on its
            // next read.
            return string.Empty;
        }
    }

    /// <summary>
    /// Resolves an id to a connection string without running a query, using the shared field only
    /// for the length of the lookup. Any exception yields null, and the id is cleared on both paths
    /// so later calls go back to the default database.
    /// </summary>
    public static string GetScringaconnessioneDbAlternativo(string idDbAlternativo)
    {
        try
        {
            string NomeDb = string.Empty;
            string NomeServer = string.Empty;
            string UtenteDb = string.Empty;
            string passwordDb = string.Empty;
            string strTipoSql = string.Empty;

            // Must be set before the call because ScriviConnessioneDbAlternativo takes the id from
            // this field, not from a parameter.
            _idDbAlternativo = idDbAlternativo;

            ScriviConnessioneDbAlternativo(out strTipoSql, out NomeDb, out NomeServer, out UtenteDb, out passwordDb);

            _idDbAlternativo = string.Empty;

            return GetStringaConnessione(strTipoSql, NomeServer, NomeDb, UtenteDb, passwordDb);
        }
        catch (Exception)
        {
            _idDbAlternativo = string.Empty;
            return null;
        }
    }

    /// <summary>
    /// Fills the out values first with the main database parameters and reads BUS_Connessioni
    /// through a connection to that main database. It then overwrites the out values from the first
    /// row whose AziendaBusiness equals the current id and decrypts the password with a key derived
    /// from the licence code. It returns true once decryption succeeds and false when anything in
    /// the lookup block throws.
    /// </summary>
    private static bool ScriviConnessioneDbAlternativo(out string strTipoDb, out string NomeDb, out string NomeServer, out string UtenteDb, out string passwordDb)
    {
        bool bAziendaPrincipale = false;
        string StringaConnessioneAppoggio = string.Empty;
        // If the main parameters cannot be read, the helper string stays empty and the query below
        // fails on open; that exception leaves this method, since it lies outside the try.
        if (ClsSecurityDB.GetParametriConnectionString(out strTipoDb, out NomeServer, out NomeDb, out UtenteDb, out passwordDb))
        {
            StringaConnessioneAppoggio = GetStringaConnessione(strTipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
        }
        //dati di BusinessFile
        SqlCommand cmd = new SqlCommand();
        // The whole table is loaded and filtered in memory with DataTable.Select below.
        cmd.CommandText = "select * from   BUS_Connessioni ";
        // The explicit connection string is needed here: reading _strConn while the id field is
        // set would re-enter this method through impostaStringaConnessione without end.
        DataTable dtDati = ExecuteReader(cmd, StringaConnessioneAppoggio);

        // The licence code is read once and kept in the static CodiceStr; only an empty value
        // triggers another read, and only the first row is taken.
        if (CodiceStr == string.Empty)
        {
            //Legge la chiave di decriptazione per i parametri di accesso ai server del Business
            DataTable dtLicenza = ExecuteReader(new SqlCommand("select Codice from   KEY_DatiLicenza "), StringaConnessioneAppoggio);
            if (dtLicenza != null)
            {
                CodiceStr = dtLicenza.Rows[0].Field<string>("Codice");

            }
        }

        //vede se è contenuto nei dati recuperati
        if (dtDati != null)
        {
            try
            {
                // Only the first matching row is used. With no match the out values keep the main
                // database's parameters, and the decryption below still runs on that password.
                DataRow[] rows = dtDati.Select("AziendaBusiness = '" + _idDbAlternativo + "'");
                if (rows.Length > 0)
                {
                    DataRow row = rows[0];

                    NomeServer = row.Field<string>("Server");
                    NomeDb = row.Field<string>("DB");
                    UtenteDb = row.Field<string>("Login");
                    passwordDb = row.Field<string>("Password");
                    strTipoDb = row.Field<string>("TipoDatabase");
                    bAziendaPrincipale = true;
                }

                //decriptazione dati degli accessi ai server del Business
                string strEncrypted = "";
                string strDecrypted = "";
                string strMsgErrore = "";

                // GetKey fills strEncrypted from CodiceStr, and that value is passed to
                // DecryptData together with the stored password. A failure in either step throws,
                // and the catch below turns it into false.
                if (ClsUtilityCrypt.GetKey(CodiceStr, ref strEncrypted, ref strMsgErrore))
                {
                    if (ClsUtilityCrypt.DecryptData(strEncrypted, passwordDb, ref strDecrypted, ref strMsgErrore))
                    {
                        passwordDb = strDecrypted;
                    }
                    else
                    {
                        throw new ArgumentException("Errore nella decriptazione delle connessioni a business. Err: '" + strMsgErrore + "'");
                    }
                }
                else
                {
                    throw new ArgumentException("Errore nella decriptazione delle connessioni a business. Err: '" + strMsgErrore + "'");
                }

                // True means decryption succeeded, not that a row matched the id.
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        return bAziendaPrincipale;
    }

    /// <summary>
    /// Public so callers can preset or clear the licence code; ScriviConnessioneDbAlternativo reads
    /// it again from the database only when it is empty.
    /// </summary>
    public static string CodiceStr
    {
        get { return _codiceStr; }
        set { _codiceStr = value; }
    }

    /// <summary>
    /// Builds the string from the type tag. For example ("SQLSERVER", "srv", "db", "u", "p") gives
    /// "Initial Catalog=db;Password=p;Persist Security Info=True;User ID=u;Data
    /// Source=srv;LANGUAGE=us_english;". With _bNoTimeOut set, "Connection Timeout=0;" is appended.
    /// An unrecognised tag returns an empty string, and a null tag throws at the first Equals.
    /// </summary>
    public static string GetStringaConnessione(string strTipoDb, string NomeServer, string NomeDb, string UtenteDb, string passwordDb)
    {
        string StringaConnessione = string.Empty;

        // The comparison is case-sensitive, and an empty tag counts as SQL Server with a login.
        if (strTipoDb.Equals("SQLSERVER") || strTipoDb.Equals(""))
        {
            StringaConnessione = "Initial Catalog=" + NomeDb + ";Password=" + passwordDb + ";Persist Security Info=True" + ";User ID=" + UtenteDb + ";Data Source=" + NomeServer + ";LANGUAGE=us_english;";

            // The flag is read when the string is built, so a cached default keeps the value it
            // had then until the cache is reset.
            if (_bNoTimeOut)
            {
                StringaConnessione = StringaConnessione + "Connection Timeout=0;";
            }
        }

        if (strTipoDb.Equals("SQLSERVER_INTSEC"))
        {
            // Windows authentication: the user and password arguments are ignored in this branch.
            StringaConnessione = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + NomeDb + ";Data Source=" + NomeServer + ";LANGUAGE=us_english;";

            if (_bNoTimeOut)
            {
                StringaConnessione = StringaConnessione + "Connection Timeout=0;";
            }
        }

        if (strTipoDb.Equals("MYSQL"))
        {
            StringaConnessione = "TODO";
        }


        return StringaConnessione;
    }

    /// <summary>
    /// Public entry to _strConn; setting it writes the cached default, which the getter ignores
    /// while an alternative selection is active.
    /// </summary>
    public static string ConnectionString
    {
        get { return _strConn; }
        set { _strConn = value; }
    }

    /// <summary>
    /// parametriDbAlternativo is a complete connection string used as it stands, but
    /// impostaStringaConnessione prefers the id. For example, with id "A" and a string both given,
    /// the BUS_Connessioni row for "A" is used.
    /// </summary>
    public static DataTable ExecuteReader(string sql, string idDbAlternativo, string parametriDbAlternativo)
    {
        _parametriDbAlternativo = parametriDbAlternativo;
        DataTable dt = new DataTable();

        if (ClsDebug.bAttivaDebugSQL)
        {
            ClsDebug.ScriviLogQuery(sql, idDbAlternativo);
        }

        dt = ExecuteReader(sql, idDbAlternativo);

        // If the inner call throws, this line is skipped, but the inner overloads clear both
        // fields in their catch and finally blocks.
        _parametriDbAlternativo = string.Empty;

        return dt;
    }

    /// <summary>
    /// Sets the id for the nested plain overload, which consumes it when it builds its connection.
    /// </summary>
    public static DataTable ExecuteReader(string sql, string idDbAlternativo)
    {
        try
        {
            _idDbAlternativo = idDbAlternativo;

            DataTable dt = new DataTable();

            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql, idDbAlternativo);
            }

            dt = ExecuteReader(sql);

            _idDbAlternativo = string.Empty;

            return dt;
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;

            // Wraps the error in a plain Exception with the same message and the original as
            // InnerException. Callers that need SqlException details must look at InnerException;
            // the other methods here follow the same pattern.
            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// _strConn is read once, when the connection is created; that is the moment an alternative
    /// selection takes effect.
    /// </summary>
    public static DataTable ExecuteReader(string sql)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        SqlDataAdapter da = new SqlDataAdapter(sql, cn);

        System.Data.DataTable dt = new DataTable();

        cn.Open();
        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            // The adapter leaves the connection in the state it found it, so the open connection
            // is closed explicitly in the finally block.
            da.Fill(dt);

            return dt;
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
            da.Dispose();

            cn.Close();
            cn.Dispose();

            // Clearing both fields here is what limits a selection made by the wrapping overloads
            // to this one query.
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;
        }
    }

    /// <summary>
    /// Reads _strConn, so it uses any alternative selection still set, but unlike the string
    /// overload it does not clear the fields afterwards.
    /// </summary>
    public static DataTable ExecuteReader(SqlCommand cmd)
    {
        return ExecuteReader(cmd, _strConn);
    }

    /// <summary>
    /// Parameterised counterpart of ExecuteReader(sql, idDbAlternativo): the id is applied while
    /// _strConn is read for the connection and cleared on both paths.
    /// </summary>
    public static DataTable ExecuteReaderBus(SqlCommand cmd, string idDbAlternativo)
    {
        try
        {
            _idDbAlternativo = idDbAlternativo;

            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }

            DataTable dt = ExecuteReader(cmd, _strConn);

            _idDbAlternativo = string.Empty;

            return dt;
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;

            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// Uses only the given connection string and touches no shared field. The caller's command is
    /// re-pointed to this connection, which is disposed when the method returns.
    /// </summary>
    public static DataTable ExecuteReader(SqlCommand cmd, string connessione)
    {
        using (SqlConnection sqlCon = new SqlConnection(connessione))
        {
            using (SqlDataAdapter da = new SqlDataAdapter(cmd))
            {
                cmd.Connection = sqlCon;
                DataTable dt = new DataTable();

                try
                {
                    sqlCon.Open();

                    if (ClsDebug.bAttivaDebugSQL)
                    {
                        ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
                    }
                    da.Fill(dt);

                    return dt;
                }
                catch (SqlException ex)
                {
                    throw new Exception(ex.Message, ex);
                }
                catch (Exception ex)
                {
                    throw new Exception(ex.Message, ex);
                }
            }
        }
    }

    /// <summary>
    /// The id is cleared right after the connection is created, so only this connection uses the
    /// alternative database. CommandBehavior.CloseConnection makes the returned reader own the
    /// connection: the caller must close or dispose the reader to release it.
    /// </summary>
    public static SqlDataReader GetReader(SqlCommand cmd, string idDbAlternativo)
    {
        _idDbAlternativo = idDbAlternativo;

        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;
        cn.Open();
        _idDbAlternativo = string.Empty;

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }

            return cmd.ExecuteReader(CommandBehavior.CloseConnection);
        }
        catch (SqlException ex)
        {
            _idDbAlternativo = string.Empty;
            // If execution fails, no reader exists to close the connection, so it is closed here.
            cn.Close();
            cn.Dispose();

            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            cn.Close();
            cn.Dispose();

            throw new Exception(ex.Message, ex);
        }
        finally
        {
            _idDbAlternativo = string.Empty;
        }
    }

    /// <summary>
    /// Same as the overload above but with whatever _strConn resolves to now; the caller must
    /// dispose the reader to free the connection.
    /// </summary>
    public static SqlDataReader GetReader(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;
        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            return cmd.ExecuteReader(CommandBehavior.CloseConnection);
        }
        catch (SqlException ex)
        {
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// SchemaOnly returns column metadata without running the query for rows. The resulting table
    /// holds one row per result column, with fields such as ColumnName and DataType.
    /// </summary>
    public static DataTable GetSchemaTable(string sql)
    {
        SqlCommand cmd = new SqlCommand(sql);

        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;
        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            SqlDataReader myData = cmd.ExecuteReader(CommandBehavior.SchemaOnly);
            DataTable schemaTable = myData.GetSchemaTable();
            myData.Close();


            return schemaTable;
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
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Returns the rows affected, or -1 when the batch turns row counts off. Of the three
    /// ExecuteNonQuery overloads, only this one applies _bNoTimeOut, where 0 means the command
    /// waits without limit.
    /// </summary>
    public static int ExecuteNonQuery(string sql)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        SqlCommand cmd = new SqlCommand(sql, cn);
        cn.Open();

        try
        {
            if (_bNoTimeOut)
            {
                cmd.CommandTimeout = 0;
            }

            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            return cmd.ExecuteNonQuery();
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
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// esegue il comando di update, insert o delete passato come parametro e ritorna il numero delle righe coinvolte
    /// </summary>
    /// <param name="cmd">comando di update, insert o delete</param>
    public static int ExecuteNonQuery(SqlCommand cmd, string idDbAlternativo)
    {
        SqlConnection cn = null;
        try
        {
            _idDbAlternativo = idDbAlternativo;

            // The connection is created inside the try, so a failure while opening it also clears
            // both alternative fields.
            cn = new SqlConnection(_strConn);
            cmd.Connection = cn;
            cn.Open();

            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }

            int numRows = cmd.ExecuteNonQuery();

            _idDbAlternativo = string.Empty;

            return numRows;

        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;

            throw new Exception(ex.Message, ex);
        }
        finally
        {
            // cn stays null when the exception comes before the connection is built, for example
            // from the _strConn getter.
            if (cn != null) cn.Dispose();
        }
    }

    /// <summary>
    /// The finally block disposes the caller's command as well as the connection, so the command
    /// should be treated as consumed.
    /// </summary>
    public static int ExecuteNonQuery(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;
        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            return cmd.ExecuteNonQuery();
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
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// esegue un comando, come ad esempio un' insert, il cui risultato corrisponde all' identita del campo chiave rendendola fruibile
    /// </summary>
    public static object ExecuteScalarBackUp(SqlCommand cmd)
    {
        // Uses the separate backup string rather than _strConn, so the default and alternative
        // selections play no part here.
        SqlConnection cn = new SqlConnection(_strConnBackUp);
        cn.Open();
        SqlTransaction trans = cn.BeginTransaction();

        cmd.Connection = cn;
        cmd.Transaction = trans;

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            object ret = cmd.ExecuteScalar();
            // Commits only after the scalar has been read; any exception rolls the work back
            // before it is rethrown.
            trans.Commit();

            return ret;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// Runs in its own transaction that is committed after the value is read, so any write the
    /// command makes persists only if it completes. The result is null when no row is returned and
    /// DBNull when the first column is null.
    /// </summary>
    public static object ExecuteScalar(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cn.Open();
        SqlTransaction trans = cn.BeginTransaction();

        cmd.Connection = cn;
        cmd.Transaction = trans;

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            object ret = cmd.ExecuteScalar();
            trans.Commit();

            return ret;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            // Clearing here is what the overload taking idDbAlternativo relies on when the call
            // throws.
            _idDbAlternativo = string.Empty;
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// The id takes effect when ExecuteScalar builds its connection, and ExecuteScalar clears it in
    /// its finally block.
    /// </summary>
    public static object ExecuteScalar(SqlCommand cmd, string idDbAlternativo)
    {
        _idDbAlternativo = idDbAlternativo;

        object param = ExecuteScalar(cmd);

        _idDbAlternativo = string.Empty;

        return param;
    }

    /// <summary>
    /// Text variant of ExecuteScalar(SqlCommand): same transaction and commit order, first column
    /// of the first row.
    /// </summary>
    public static object ExecuteScalar(string sql)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        SqlCommand cmd = new SqlCommand(sql, cn);

        cn.Open();

        SqlTransaction trans = cn.BeginTransaction();

        cmd.Transaction = trans;

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            object ret = cmd.ExecuteScalar();
            trans.Commit();
            return ret;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// Takes the connection string as an argument and reads no shared field.
    /// </summary>
    public static object ExecuteScalarBacKUp(string sql, string ConnessioneBacKUp)
    {
        SqlConnection cn = new SqlConnection(ConnessioneBacKUp);
        SqlCommand cmd = new SqlCommand(sql, cn);

        cn.Open();

        SqlTransaction trans = cn.BeginTransaction();

        cmd.Transaction = trans;

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            object ret = cmd.ExecuteScalar();

            trans.Commit();

            return ret;
        }
        catch (SqlException ex)
        {
            trans.Rollback();

            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();

            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }
    }

    public static string SafeReplace(this string input, string find, string replace, bool matchWholeWord)
    {
        string textToFind = find.StartsWith("@") ? "@\\b" + find.Substring(1) + "\\b" : "\\b" + find + "\\b";
        // Without whole-word matching, find is used as the regex pattern just as given.
        string textToFindFinal = matchWholeWord ? textToFind : find;

        return Regex.Replace(input, textToFindFinal, replace);
    }

    public static string GetSqlQuery(SqlCommand command)
    {
        string query = command.CommandText;

        if (command.CommandType == CommandType.Text)
        {
            foreach (SqlParameter p in command.Parameters)
            {
                string value;

                switch (p.DbType)
                {
                    case DbType.Boolean:
                        // Booleans become the SQL bit literals 1 and 0, and DBNull becomes NULL.
                        // In the other branches DBNull's text is empty, so a DBNull string
                        // parameter renders as ''.
                        value = p.Value == DBNull.Value ? "NULL" : (Convert.ToBoolean(p.Value) ? "1" : "0");
                        break;
                    case DbType.String:
                    case DbType.AnsiString:
                        value = "'" + p.Value + "'";
                        break;
                    case DbType.Int32:
                        value = p.Value.ToString();
                        break;
                    case DbType.Int16:
                        value = p.Value.ToString();
                        break;
                    default:
                        value = p.Value.ToString();
                        break;
                }

                // Parameters are replaced in collection order, and whole-word matching keeps @Id
                // from altering @Id2.
                query = query.SafeReplace(p.ParameterName, value, true);
            }
        }
        return query;
    }

    /// <summary>
    /// Runs the collection for real against _strConn: no simulation and no backup connection.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll)
    {
        ExecuteTransaction(coll, false);
    }

    /// <summary>
    /// The id takes effect when the main overload reads _strConn; the field is cleared on both
    /// paths.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll, bool bSimulazione, string idDbAlternativo)
    {
        try
        {
            _idDbAlternativo = idDbAlternativo;

            ExecuteTransaction(coll, bSimulazione);

            _idDbAlternativo = string.Empty;
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// Temporarily makes the backup string the cached default through the _strConn setter, runs the
    /// collection, and puts back the value read before the swap.
    /// </summary>
    public static void ExecuteTransactionBackUp(TnetSqlCommandCollection coll)
    {
        string strConnOrig = _strConn;

        try
        {
            // While swapped, any other reader of _strConn in the process gets the backup string.
            _strConn = _strConnBackUp;

            ExecuteTransaction(coll);

            _strConn = strConnOrig;
        }
        catch
        {
            _strConn = strConnOrig;
        }
    }

    public static void ExecuteTransaction(TnetSqlCommandCollection coll, bool bSimulazione)
    {
        ExecuteTransaction(coll, bSimulazione, false);
    }

    /// <summary>
    /// Runs every command in the collection on one connection and one transaction, each with no
    /// command timeout. Setting bSimulazione rolls everything back after all commands have
    /// succeeded, so the batch can be checked without persisting it. sql holds the inlined text of
    /// the current command for the error message.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll, bool bSimulazione, bool bBackUp)
    {
        string Stringaconnessione = _strConn;
        if (bBackUp)
        {
            Stringaconnessione = _strConnBackUp;
        }

        SqlConnection cn = new SqlConnection(Stringaconnessione);
        cn.Open();

        SqlTransaction trans = cn.BeginTransaction();
        string sql = "";

        try
        {
            // Commands run in collection order, and each sees the uncommitted effects of the
            // earlier ones.
            for (int i = 0; i <= coll.Count - 1; i++)
            {
                coll[i].Connection = cn;
                coll[i].CommandTimeout = 0;
                coll[i].Transaction = trans;

                sql = GetSqlQuery(coll[i]);

                if (ClsDebug.bAttivaDebugSQL)
                {
                    ClsDebug.ScriviLogQuery(sql);
                }
                coll[i].ExecuteNonQuery();
            }

            if (bSimulazione) trans.Rollback(); else trans.Commit();


            return;
        }
        catch (SqlException ex)
        {
            // After a severe SqlException the server may already have ended the transaction,
            // leaving Connection null; calling Rollback then would throw and hide the original
            // error.
            if (trans.Connection != null)
            {
                trans.Rollback();
            }

            // Removes pairs of spaces from the failing statement. For example, four spaces between
            // two words become none and three become one.
            throw new Exception(ex.Message + Environment.NewLine + "Sql: " + sql.Replace("  ", ""), ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }

    }

    /// <summary>
    /// Reads rows inside a transaction that is committed only after DataTable.Load has consumed the
    /// reader, so any change the statement makes is kept only once its rows have been read.
    /// </summary>
    public static DataTable ExcuteTransactionDataReader(SqlCommand cmd)
    {
        SqlConnection sqlCon = new SqlConnection(_strConn);
        sqlCon.Open();

        SqlTransaction trans = sqlCon.BeginTransaction();
        DataTable dt = new DataTable();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            cmd.Connection = sqlCon;
            cmd.Transaction = trans;

            SqlDataReader dr = cmd.ExecuteReader();

            dt.Load(dr);

            trans.Commit();

            return dt;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            sqlCon.Close();
            sqlCon.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// Single-command counterpart of the collection transaction, keeping the command's own timeout;
    /// a failure rolls back before rethrowing.
    /// </summary>
    public static void ExecuteTransaction(SqlCommand cmd)
    {
        SqlConnection sqlCon = new SqlConnection(_strConn);
        sqlCon.Open();

        SqlTransaction trans = sqlCon.BeginTransaction();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            cmd.Connection = sqlCon;
            cmd.Transaction = trans;

            cmd.ExecuteNonQuery();

            trans.Commit();

            return;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            sqlCon.Close();
            sqlCon.Dispose();
            trans.Dispose();
        }

    }

    /// <summary>
    /// Same as ExecuteTransaction(SqlCommand) with the command timeout removed; the timeout is set
    /// before logging, and the log text does not depend on it.
    /// </summary>
    public static void ExecuteTransactionNoTimeout(SqlCommand cmd)
    {
        SqlConnection sqlCon = new SqlConnection(_strConn);
        sqlCon.Open();

        SqlTransaction trans = sqlCon.BeginTransaction();

        try
        {
            cmd.CommandTimeout = 0;
            cmd.Connection = sqlCon;
            cmd.Transaction = trans;

            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            cmd.ExecuteNonQuery();

            trans.Commit();

            return;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            sqlCon.Close();
            sqlCon.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// Returns the rows affected as reported by ExecuteNonQuery. Output parameters in coll are
    /// filled after the call because the same parameter objects are attached to the command.
    /// </summary>
    public static int ExecuteStoredProcedure(string name, TnetSqlParameterCollection coll)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        SqlCommand cmd = GetStoredProcedureSqlCommand(name, coll);
        cmd.Connection = cn;

        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            return cmd.ExecuteNonQuery();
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
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Returns the affected-row count boxed as object; the caller's command is disposed in the
    /// finally block.
    /// </summary>
    public static object ExecuteStoredProcedure(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;

        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            return cmd.ExecuteNonQuery();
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
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }

    }

    /// <summary>
    /// Fills a table from the procedure's first result set. The id affects only the connection
    /// created here and is cleared on every path.
    /// </summary>
    public static DataTable ExecuteStoredProcedure(SqlCommand cmd, string idDbAlternativo)
    {
        DataTable dt = new DataTable();

        _idDbAlternativo = idDbAlternativo;

        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;
        cn.Open();

        try
        {
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            SqlDataAdapter da = new SqlDataAdapter(cmd);

            da.Fill(dt);

            _idDbAlternativo = string.Empty;
            return dt;
        }
        catch (SqlException ex)
        {
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            _idDbAlternativo = string.Empty;
        }
    }

    /// <summary>
    /// Attaches the collection's own SqlParameter objects. A SqlParameter can belong to only one
    /// command's collection at a time, so the same items cannot be added to a second live command.
    /// </summary>
    public static SqlCommand GetStoredProcedureSqlCommand(string name, TnetSqlParameterCollection coll)
    {
        SqlCommand comm = new SqlCommand(name);
        comm.CommandType = System.Data.CommandType.StoredProcedure;

        for (int i = 0; i <= coll.Count - 1; i++)
        {
            comm.Parameters.Add(coll[i]);
        }

        return comm;
    }

    /// <summary>
    /// Same as GetStoredProcedureSqlCommand but as a text command, for inline SQL such as a
    /// function call, whose result is then read with ExecuteScalar.
    /// </summary>
    public static SqlCommand GetFunctionScalarSqlCommand(string testo, TnetSqlParameterCollection coll)
    {
        SqlCommand comm = new SqlCommand(testo);
        comm.CommandType = System.Data.CommandType.Text;

        for (int i = 0; i <= coll.Count - 1; i++)
        {
            comm.Parameters.Add(coll[i]);
        }

        return comm;
    }

    /// <summary>
    /// Ends the shared backup transaction opened by BeginTransaction, then nulls both public fields
    /// so a new one can be started. Calling it before BeginTransaction throws
    /// NullReferenceException.
    /// </summary>
    public static void CommitTransactionBackUp()
    {
        TrConnBackUp.Commit();
        TrConnBackUp = null;
        _cnConnBackUp.Close();
        _cnConnBackUp = null;
    }

    /// <summary>
    /// Rolls back the transaction held in TrConnBackUp, then closes and clears the shared
    /// connection just as the commit does.
    /// </summary>
    public static void RollbackTransactionBackUp(SqlTransaction tr)
    {
        TrConnBackUp.Rollback();
        TrConnBackUp = null;
        _cnConnBackUp.Close();
        _cnConnBackUp = null;
    }

    /// <summary>
    /// The parameter shadows the _strConn property, so the connection uses the argument, not the
    /// resolved default. Commands must be attached to _cnConnBackUp and TrConnBackUp by the caller.
    /// </summary>
    public static void BeginTransaction(string _strConn)
    {
        _cnConnBackUp = new SqlConnection(_strConn);
        _cnConnBackUp.Open();
        TrConnBackUp = _cnConnBackUp.BeginTransaction();
    }

    /// <summary>
    /// Like ExecuteScalar(SqlCommand) with no command timeout, and it writes no debug log.
    /// </summary>
    public static object ExecuteScalarNoTimeout(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cn.Open();
        SqlTransaction trans = cn.BeginTransaction();

        cmd.Connection = cn;
        cmd.Transaction = trans;
        cmd.CommandTimeout = 0;

        try
        {
            object ret = cmd.ExecuteScalar();
            trans.Commit();

            return ret;
        }
        catch (SqlException ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            trans.Rollback();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            trans.Dispose();
        }
    }

    /// <summary>
    /// Returns the names recorded when the default connection string was last built from
    /// ClsSecurityDB. They stay empty until then, and the method returns true in every case.
    /// </summary>
    public static bool CKIN_GetDbBfInfo(out string SqlIstanceName, out string SqlDbName)
    {

        try
        {
            SqlIstanceName = _NomeServer;
            SqlDbName = _NomeDb;

            return true;
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
    }
    #region Variabili
    /// <summary>
    /// Public flag read at build time by GetStringaConnessione and at run time by
    /// ExecuteNonQuery(string).
    /// </summary>
    public static Boolean _bNoTimeOut = false;
    /// <summary>
    /// Id of the alternative database for the current call; set by the overloads that take it and
    /// cleared after use.
    /// </summary>
    private static String _idDbAlternativo = String.Empty;
    /// <summary>
    /// Full connection string for the current call; the id takes precedence when both are set.
    /// </summary>
    private static String _parametriDbAlternativo = String.Empty;
    /// <summary>
    /// Cached default connection string; empty means it is rebuilt on the next read.
    /// </summary>
    private static String _strConnDefault = String.Empty;
    /// <summary>
    /// Filled only when the default string is built from the main parameters; read by
    /// CKIN_GetDbBfInfo.
    /// </summary>
    private static String _NomeDb = String.Empty;
    private static String _NomeServer = String.Empty;
    #endregion
    #region Variabili BackUp
    /// <summary>
    /// Transaction shared by BeginTransaction, CommitTransactionBackUp and
    /// RollbackTransactionBackUp; null when none is open.
    /// </summary>
    public static SqlTransaction TrConnBackUp = null;
    #endregion
    #region Variabili BackUp
    /// <summary>
    /// Connection owning TrConnBackUp; opened by BeginTransaction, closed and nulled at commit or
    /// rollback.
    /// </summary>
    public static SqlConnection _cnConnBackUp = null;
    #endregion

    /// <summary>
    /// Backing field for CodiceStr; empty means the licence code has not been read yet.
    /// </summary>
    private static string _codiceStr = "";
}
