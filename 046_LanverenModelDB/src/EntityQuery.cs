/*
 * Builds a parameterised SELECT step by step: a derived class sets select and the column type map,
 * then callers add conditions, each appending text to where and usually a SqlParameter named @P
 * plus a counter to one shared SqlCommand. Conditions are joined by AND unless AddOr was called
 * just before, and the first one opens with WHERE. The Get methods put select, where and orderby
 * together when called, so the same command and its parameters are reused by every later call.
 */
using System;
using System.Data;
using System.Data.SqlClient;

/// <summary>
/// Maps a column name to the SqlDbType used by the typed Add methods; an unknown name throws
/// KeyNotFoundException, and names match case-sensitively.
/// </summary>
public class EntityQuery_ColumnSqlDbType : System.Collections.Generic.Dictionary<string, SqlDbType>
{
}

/// <summary>
/// Serve per la costruzione di query (select) a livello di entity.
/// E' possibile impostare una parte di querye riusarla in select successivi.
/// </summary>
public class EntityQuery
{

    /// <summary>
    /// Accumulated condition text, empty until the first condition is added.
    /// </summary>
    protected string where;
    protected string orderby;

    /// <summary>
    /// Base query text; GetSqlCommandPaged needs it to contain "SELECT * FROM (" to add its row
    /// number.
    /// </summary>
    protected string select;

    protected string selectTop1;
    /// <summary>
    /// Count of conditions added so far; it picks WHERE versus AND or OR and gives each parameter a
    /// unique number.
    /// </summary>
    private int prog;

    protected SqlCommand cmd;

    /// <summary>
    /// Nothing in this class assigns it, so a derived class must fill it before any method that
    /// looks up a column type.
    /// </summary>
    protected EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype;

    /// <summary>
    /// One-shot flag: it affects only the next condition, which then clears it.
    /// </summary>
    private bool addOr = false;
    protected EntityQuery()
    {
        where = string.Empty;
        orderby = string.Empty;
        prog = 0;
        cmd = new SqlCommand();
    }
    public EntityQuery(int iniz)
    {
        where = string.Empty;
        orderby = string.Empty;
        prog = iniz;
        cmd = new SqlCommand();
    }

    /// <summary>
    /// No parentheses are added, so SQL precedence applies: a AND b OR c means (a AND b) OR c.
    /// </summary>
    public void AddOr()
    {
        addOr = true;
    }

    public System.Data.DataTable GetDatatable()
    {
        cmd.CommandText = select + " " + where + " " + orderby;
        return TnetSql.ExecuteReader(cmd);
    }
    /// <summary>
    /// Same text as GetDatatable, run through ExecuteReaderBus against the database idDb.
    /// </summary>
    public System.Data.DataTable GetDatatable(string idDb)
    {
        cmd.CommandText = select + " " + where + " " + orderby;
        return TnetSql.ExecuteReaderBus( cmd,idDb);
    }

    public SqlCommand GetSqlCommand()
    {
        cmd.CommandText = select + " " + where + " " + orderby;
        return cmd;
    }
    /// <summary>
    /// Replaces select with the given text but keeps the conditions, parameters and ordering
    /// already added.
    /// </summary>
    public SqlCommand GetSqlCommand(string sql)
    {
        cmd.CommandText = sql + " " + where + " " + orderby;
        return cmd;
    }
    /// <summary>
    /// Wraps the query in a CTE that numbers rows by ordineGriglia and returns only one page, with
    /// the total row count repeated on each row as totaleRigheQuery. An empty ordineGriglia throws,
    /// since ROW_NUMBER needs an order.
    /// </summary>
    public SqlCommand GetSqlCommandPaged(int? numPagina, int dimPagina, string ordineGriglia)
    {
        if (String.IsNullOrEmpty(ordineGriglia))
            throw new Exception("Impostare l'ordine della griglia per usare la paginazione");

        cmd.CommandText = select + " " + where + " " + orderby;

        // The row number is injected by replacing the literal "SELECT * FROM (" in select; orderby
        // sorts the outer page while ordineGriglia sets the numbering.
        cmd.CommandText = "WITH Dett AS ( " + select.Replace("SELECT * FROM (", "SELECT *, ROW_NUMBER() OVER (ORDER BY " + ordineGriglia + ")  AS 'RowNumber' FROM (") + " " + where + ")"
            // compongo la query completa
         + "  SELECT (SELECT count(*) FROM Dett) totaleRigheQuery, * FROM Dett WHERE RowNumber BETWEEN " + TnetPager.inizio(numPagina, dimPagina) + " AND " + TnetPager.fine(numPagina, dimPagina) + " " + orderby;

        return cmd;
    }


    public void AddWhere(string testo, Object valParametro, SqlDbType tipoParametro)
    {
        // Incremented before use, so names start at @P1 and prog == 1 marks the first condition.
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += testo.Replace("[PARAMETRO]", "@P" + prog.ToString());
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), valParametro);
        sqlparametro.SqlDbType = tipoParametro;
        cmd.Parameters.Add(sqlparametro);
    }

    /// <summary>
    /// Raw text with no parameter; it still takes a number, so the next parameter name skips one.
    /// </summary>
    public void AddWhereSql(string testoSql)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += testoSql;
    }


    /// <summary>
    /// The parameter type comes from the map under campo exactly as passed; to test for NULL use
    /// AddWhereIsNull, since = never matches NULL in SQL.
    /// </summary>
    public void AddWhereUguale(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  =  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }

    /// <summary>
    /// The value is the whole pattern, so wildcards must be in it, e.g. "ROS%".
    /// </summary>
    public void AddWhereLike(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + " LIKE  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }

    public void AddWhereDiverso(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  <>  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }
    public void AddWhereMaggiore(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  >  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }
    public void AddWhereMaggioreUguale(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  >=  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }

    public void AddWhereMinore(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  <  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }

    public void AddWhereMinoreUguale(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + "  <=  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);

    }


    public void AddWhereIn(string campo, params object[] values)
    {
        if (values.Length == 0)
            return;
        prog++;

        // The type is looked up once and used for every value.
        var tipiDato = ColumnCollectionSqldbtype[campo];


        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + " IN ( ";
        for (int i = 0; i < values.Length; i++)
        {
            if (i > 0)
                where += ", ";
            where += " @P" + prog.ToString() + "_" + i.ToString();
            var sqlparametro = new SqlParameter("@P" + prog.ToString() + "_" + i.ToString(), values[i]);
            sqlparametro.SqlDbType = tipiDato;
            cmd.Parameters.Add(sqlparametro);
        }
        where += " ) ";
    }

    public void AddWhereBetween(string campo, object valueDa, object valueA)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + " BETWEEN @P" + prog.ToString() + "Da AND @P" + prog.ToString() + "A";
        var sqlparametro1 = new SqlParameter("@P" + prog.ToString() + "Da", valueDa);
        sqlparametro1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro1);
        var sqlparametro2 = new SqlParameter("@P" + prog.ToString() + "A", valueA);
        sqlparametro2.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro2);

    }


    /// <summary>
    /// Adds no parameter but still takes a number.
    /// </summary>
    public void AddWhereIsNull(string campo)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + " IS NULL ";
    }
    public void AddWhereIsNotNull(string campo)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += campo + " IS NOT NULL ";
    }

    /// <summary>
    /// The first call opens ORDER BY and later calls append after a comma, so call order sets sort
    /// priority.
    /// </summary>
    public void AddOrderBy(string campo)
    {
        if (orderby == string.Empty)
            orderby = " ORDER BY " + campo;
        else
            orderby += ", " + campo;
    }

    public void AddOrderByDesc(string campo)
    {
        if (orderby == string.Empty)
            orderby = " ORDER BY " + campo + " DESC";
        else
            orderby += ", " + campo + " DESC";
    }


    /// <summary>
    /// CAST to date drops the time part, so any time on a given day equals that day; the parameter
    /// type still comes from the map for campo.
    /// </summary>
    public void AddWhereUgualeData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)   =  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }

    /// <summary>
    /// Date-only inequality, built like AddWhereUgualeData.
    /// </summary>
    public void AddWhereDiversoData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)  <>  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }

    public void AddWhereMaggioreData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)    >  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }
    public void AddWhereMaggioreUgualeData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)     >=  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }

    /// <summary>
    /// Date-only bounds: a value with a time still compares by day alone.
    /// </summary>
    public void AddWhereMinoreData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)   <  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }

    public void AddWhereMinoreUgualeData(string campo, Object value)
    {
        prog++;

        if (prog == 1)
            where += " WHERE ";
        else if (addOr == false)
            where += " AND ";
        else
            where += " OR ";
        addOr = false;
        where += " CAST(" + campo + " as date)  <=  @P" + prog.ToString();
        var sqlparametro = new SqlParameter("@P" + prog.ToString(), value);
        sqlparametro.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(sqlparametro);
    }


}
