/*
 * Maps the FW_MessaggiLing table, keyed by message id plus language code, to an entity with two
 * read paths and its write commands. The serialization path wraps any SELECT in FOR XML RAW, so
 * SQL Server returns one XML string that becomes a list. The data-reader path fills a
 * FW_MessaggiLing_Collection row by row. Both paths mark loaded items with IsNew false, and Save
 * relies on that flag to choose between INSERT and UPDATE.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
namespace Lanveren.Model.DB
{
    [Serializable]
    public partial class FW_MessaggiLing : EntityGeneric
    {
           public Nullable<Guid> IdMessaggio { get; set; }
           public Nullable<Int16> CodLingua { get; set; }
           public String Testo { get; set; }
           public String TestoPers { get; set; }
            /// <summary>
            /// Returns Guid.Empty when the id is null: ToString on an empty Nullable&lt;Guid&gt;
            /// gives an empty string, the Guid constructor throws on it, and the catch turns that
            /// into Empty.
            /// </summary>
            public System.Guid NN_IdMessaggio
                    {
                        get
                        {
                            try
                            {
                                Nullable<Guid> par_IdMessaggio = IdMessaggio;
                                return new Guid(par_IdMessaggio.ToString());
                            }
                            catch
                            {
                                return System.Guid.Empty;
                            }
                        }
                    }
                    
                    /// <summary>
                    /// Convert.ToInt16 receives a boxed null when CodLingua has no value and
                    /// returns 0; the catch also maps any conversion failure to 0.
                    /// </summary>
                    public Int16 NN_CodLingua
                    {
                        get
                        {
                             try
                            {
                                return System.Convert.ToInt16(CodLingua);
                            }
                            catch
                            {
                                return 0;
                            }
                        }        
                    }
                    /// <summary>
                    /// True for entities built in code and false for those loaded by
                    /// GetBySerialization or GetByReaderRow; Save and GetSaveCommand branch on it.
                    /// </summary>
                    public Boolean IsNew { get; set; }
        public string TabBloccaCancella = "";
    /// <summary>
    /// Column names as constants, used by GetByPk to name its filter columns.
    /// </summary>
    public struct Columns
    {
        public const string IdMessaggio = "IdMessaggio";
        public const string CodLingua = "CodLingua";
        public const string Testo = "Testo";
        public const string TestoPers = "TestoPers";
    }
    /// <summary>
    /// The table's four column names, listed in table order.
    /// </summary>
    public static List<string> col = new List<string>() { 
				Columns.IdMessaggio
				,Columns.CodLingua
				,Columns.Testo
				,Columns.TestoPers
			};
    /// <summary>
    /// Behaves like the public constructor; GetByReaderRow calls it and sets IsNew to false after
    /// filling the fields.
    /// </summary>
    private FW_MessaggiLing(bool empty)
    {
        IsNew = true;
    }

    public FW_MessaggiLing()
    {
        IsNew = true;
    }

    public static List<FW_MessaggiLing> GetBySerialization(string sql)
    {
        return GetBySerialization(new SqlCommand(sql));
    }
    
    public static List<FW_MessaggiLing> GetBySerialization(SqlCommand cmd)
    {
        // Runs the caller's query as a subquery, so FOR XML RAW with ELEMENTS emits one
        // FW_MessaggiLing element per row, with columns as child elements named by their aliases
        // and null columns left out. ISNULL turns an empty result into just the outer tags. The
        // command text is changed in place, so passing the same command twice nests the wrapper.
        cmd.CommandText = "SELECT '<ArrayOfFW_MessaggiLing>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('FW_MessaggiLing'), ELEMENTS), '') + '</ArrayOfFW_MessaggiLing>' array";
        string messReformat = System.Convert.ToString(TnetSql.ExecuteScalar(cmd));
        List<FW_MessaggiLing> process = (List<FW_MessaggiLing>)TnetByteArray.StringToObject(typeof(List<FW_MessaggiLing>), messReformat);
        // Every loaded item is flagged as already stored, so Save will update it.
        process.ForEach(delegate (FW_MessaggiLing item) { item.IsNew = false; });
        return process;
    }
    
    public static List<FW_MessaggiLing> GetBySerializationNoTimeout(string sql)
    {
        return GetBySerializationNoTimeout(new SqlCommand(sql));
    }
    
    /// <summary>
    /// Same steps as GetBySerialization, but the command runs through
    /// TnetSql.ExecuteScalarNoTimeout.
    /// </summary>
    public static List<FW_MessaggiLing> GetBySerializationNoTimeout(SqlCommand cmd)
    {
        cmd.CommandText = "SELECT '<ArrayOfFW_MessaggiLing>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('FW_MessaggiLing'), ELEMENTS), '') + '</ArrayOfFW_MessaggiLing>' array";
        string messReformat = System.Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
        List<FW_MessaggiLing> process = (List<FW_MessaggiLing>)TnetByteArray.StringToObject(typeof(List<FW_MessaggiLing>), messReformat);
        process.ForEach(delegate (FW_MessaggiLing item) { item.IsNew = false; });
        return process;
    }
    
    /// <summary>
    /// Copies the four table columns from the current reader row and leaves a property null when
    /// its column is DBNull. The reader must expose all four names, as SELECT * on FW_MessaggiLing
    /// does.
    /// </summary>
    private static FW_MessaggiLing GetByReaderRow(SqlDataReader rd)
    {
        FW_MessaggiLing item = new FW_MessaggiLing(true);
        if ((rd["IdMessaggio"] != DBNull.Value))
        {
            item.IdMessaggio = new Guid((rd["IdMessaggio"].ToString()));
        }
        if ((rd["CodLingua"] != DBNull.Value))
        {
            item.CodLingua = System.Convert.ToInt16(rd["CodLingua"]);
        }
        if ((rd["Testo"] != DBNull.Value))
        {
            item.Testo = System.Convert.ToString(rd["Testo"]);
        }
        if ((rd["TestoPers"] != DBNull.Value))
        {
            item.TestoPers = System.Convert.ToString(rd["TestoPers"]);
        }
        item.IsNew = false;
        return item;
    }

    public static FW_MessaggiLing_Collection GetAllCollection()
    {
        return GetByDataReader(new SqlCommand("SELECT * FROM FW_MessaggiLing "));
    }

    /// <summary>
    /// Opens its own connection from TnetSql.ConnectionString and closes and disposes it in
    /// finally. Any exception raised while reading, a SqlException included, is rethrown as a plain
    /// Exception with the same message and the original as its inner exception.
    /// </summary>
    public static FW_MessaggiLing_Collection GetByDataReader(SqlCommand cmd)
    {
        FW_MessaggiLing_Collection collection = new FW_MessaggiLing_Collection();
         SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
        SqlDataReader rd = null;
        cmd.Connection = cn;
        cn.Open();
        // Cleared on the first row, so TotaleRighePerPaginazione is set to 0 once; an empty result
        // leaves it at its default, also 0.
        bool paginazioneAttiva = true;
        try
        {
            rd = cmd.ExecuteReader();
            while (rd.Read())
            {
                if (paginazioneAttiva)
                {
                    paginazioneAttiva = false;
                    try
                    {
                        collection.TotaleRighePerPaginazione = 0;
                    }
                    catch
                    {
                    }
                }
                collection.Add(GetByReaderRow(rd));
            }
        }
        catch (SqlException innerEx)
        {
            throw new Exception(innerEx.Message, innerEx);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            if (rd != null && !rd.IsClosed)
            {
                rd.Close();
            }
            cn.Close();
            cn.Dispose();
        }
        return collection;
    }
    
    public static FW_MessaggiLing_Collection GetByQuery(string sql)
    {
        return GetByDataReader(new SqlCommand(sql));
    }
    
    public static FW_MessaggiLing_Collection GetByQuery(SqlCommand cmd)
    {
        return GetByDataReader(cmd);
    }

    /// <summary>
    /// Returns null when either key is null or no row matches. The id is parsed through its string
    /// form, so a Guid or a Guid-formatted string both work, while any other text makes Guid.Parse
    /// throw FormatException.
    /// </summary>
    public static FW_MessaggiLing GetByPk(object par_IdMessaggio, object par_CodLingua)
    {
        if ((par_IdMessaggio == null))
        {
            return null;
        }
        if ((par_CodLingua == null))
        {
            return null;
        }
        FW_MessaggiLing_Query qry = new FW_MessaggiLing_Query();
        qry.AddWhereUguale((FW_MessaggiLing.Columns.IdMessaggio)
                    , System.Guid.Parse(System.Convert.ToString(par_IdMessaggio)));
        qry.AddWhereUguale((FW_MessaggiLing.Columns.CodLingua), par_CodLingua);
        FW_MessaggiLing_Collection collection = qry.GetCollection();
        if ((collection.Count > 0))
        {
            return collection[0];
        }
        return null;
    }
    
    /// <summary>
    /// Checks by a database lookup on the current key values; a null key returns false without
    /// querying.
    /// </summary>
    public bool ExistsDb()
    {
        return ((GetByPk((IdMessaggio), (CodLingua)) != null));
    }
    
    /// <summary>
    /// Adds all four values as typed parameters and sends DBNull for null properties; insert and
    /// update share these parameters.
    /// </summary>
    private void AddParameters(SqlCommand cmd)
    {
        SqlParameter pIdMessaggio;
        if ((IdMessaggio == null))
        {
            pIdMessaggio = new SqlParameter("@IdMessaggio", DBNull.Value);
        }
        else
        {
            pIdMessaggio = new SqlParameter("@IdMessaggio", (IdMessaggio));
        }
        pIdMessaggio.SqlDbType = System.Data.SqlDbType.UniqueIdentifier;
        cmd.Parameters.Add(pIdMessaggio);
        SqlParameter pCodLingua;
        if ((CodLingua == null))
        {
            pCodLingua = new SqlParameter("@CodLingua", DBNull.Value);
        }
        else
        {
            pCodLingua = new SqlParameter("@CodLingua", (CodLingua));
        }
        pCodLingua.SqlDbType = System.Data.SqlDbType.SmallInt;
        cmd.Parameters.Add(pCodLingua);
        SqlParameter pTesto;
        if ((Testo == null))
        {
            pTesto = new SqlParameter("@Testo", DBNull.Value);
        }
        else
        {
            pTesto = new SqlParameter("@Testo", (Testo));
        }
        pTesto.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(pTesto);
        SqlParameter pTestoPers;
        if ((TestoPers == null))
        {
            pTestoPers = new SqlParameter("@TestoPers", DBNull.Value);
        }
        else
        {
            pTestoPers = new SqlParameter("@TestoPers", (TestoPers));
        }
        pTestoPers.SqlDbType = System.Data.SqlDbType.NVarChar;
        cmd.Parameters.Add(pTestoPers);
    }
    
    public SqlCommand GetInsertCommand()
    {
        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);
        cmd.CommandText = "INSERT INTO FW_MessaggiLing(IdMessaggio, CodLingua, Testo, TestoPers) VALUES (@IdMessaggio, @CodLingua, @Testo, @TestoPers)";
        return cmd;
    }

    public int Insert()
    {
        return TnetSql.ExecuteNonQuery(GetInsertCommand());
    }
    
    public SqlCommand GetUpdateCommand()
    {
        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);
        // The two keys appear only in WHERE, so changing IdMessaggio or CodLingua on a loaded
        // entity points Update at a different row or at none; the returned count shows how many
        // rows changed.
        cmd.CommandText = "UPDATE FW_MessaggiLing SET Testo = @Testo, TestoPers = @TestoPers WHERE IdMessaggio = @IdMessaggio AND CodLingua = @CodLingua";
        return cmd;
    }
    
    public int Update()
    {
        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
    }
    
    public SqlCommand GetDeleteCommand()
    {
        // Only the two key parameters are added, since the DELETE needs nothing else.
        SqlCommand cmd = new SqlCommand();
        SqlParameter pIdMessaggio;
        if ((IdMessaggio == null))
        {
            pIdMessaggio = new SqlParameter("@IdMessaggio", DBNull.Value);
        }
        else
        {
            pIdMessaggio = new SqlParameter("@IdMessaggio", (IdMessaggio));
        }
        pIdMessaggio.SqlDbType = System.Data.SqlDbType.UniqueIdentifier;
        cmd.Parameters.Add(pIdMessaggio);
        SqlParameter pCodLingua;
        if ((CodLingua == null))
        {
            pCodLingua = new SqlParameter("@CodLingua", DBNull.Value);
        }
        else
        {
            pCodLingua = new SqlParameter("@CodLingua", (CodLingua));
        }
        pCodLingua.SqlDbType = System.Data.SqlDbType.SmallInt;
        cmd.Parameters.Add(pCodLingua);
        cmd.CommandText = "DELETE FW_MessaggiLing WHERE IdMessaggio = @IdMessaggio AND CodLingua = @CodLingua";
        return cmd;
    }
    
    public int Delete()
    {
        return TnetSql.ExecuteNonQuery(GetDeleteCommand());
    }
    
    /// <summary>
    /// Chooses INSERT for new entities and UPDATE for loaded ones; the affected-row count is not
    /// passed back to the caller.
    /// </summary>
    public void Save()
    {
        if (IsNew)
        {
            Insert();
        }
        else
        {
            Update();
        }
    }
    
    /// <summary>
    /// Returns the command Save would run without running it, so a caller can execute it elsewhere.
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

    /// <summary>
    /// Always returns true, so nothing here blocks deletion.
    /// </summary>
    public bool Cancellabile()
    {
        bool res = true;
        return res;
    }
}
}
