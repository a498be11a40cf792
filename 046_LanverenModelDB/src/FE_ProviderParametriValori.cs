/*
 * Maps rows of FE_ProviderParametriValori to objects and back, with Valore as the payload under
 * the three columns that the update, the delete and GetByPk match on. Reads all end in
 * GetByDataReader, which opens its own connection, turns each row into an item through
 * GetByReaderRow and marks it as not new. Writes check string lengths in Verifica first, build
 * parameterised commands from the fields through AddParameters and run them through TnetSql. IsNew
 * is the state Save relies on: it is true for a freshly constructed object and false for loaded
 * ones, and Save turns it off after an insert.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
    public class FE_ProviderParametriValori : EntityGeneric
    {
        /// <summary>
        /// These are the column names as used in SQL and in the query's type map. GetByReaderRow
        /// reads the same names as string literals.
        /// </summary>
        public struct Columns
        {
            public const string DittaZalveNix = "DittaZalveNix";
            public const string CodiceProvider = "CodiceProvider";
            public const string Parametro = "Parametro";
            public const string Valore = "Valore";
        }

        #region attributes

        private string _DittaZalveNix;
        public string DittaZalveNix
        {
            get { return _DittaZalveNix; }
            set { _DittaZalveNix = value; }
        }
        private int? _CodiceProvider;
        public int? CodiceProvider
        {
            get { return _CodiceProvider; }
            set { _CodiceProvider = value; }
        }
        private string _Parametro;
        public string Parametro
        {
            get { return _Parametro; }
            set { _Parametro = value; }
        }
        private string _Valore;
        public string Valore
        {
            get { return _Valore; }
            set { _Valore = value; }
        }

        /// <summary>
        /// Convert.ToInt32 receives a null object when CodiceProvider has no value and returns 0. A
        /// missing code therefore reads the same as a stored 0.
        /// </summary>
        public int NN_CodiceProvider
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._CodiceProvider);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Starts true, so a new object inserts on Save. GetByReaderRow sets it to false for
        /// anything loaded from the database.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region Constructors

        public FE_ProviderParametriValori()
        {
        }

        #endregion

        #region funzioni_metodi_proprieta

        /// <summary>
        /// Each column is assigned only when it is not DBNull, so a NULL cell leaves the property
        /// null. The reader must expose all four columns by name, or the indexer throws. Any extra
        /// columns are ignored.
        /// </summary>
        private static FE_ProviderParametriValori GetByReaderRow(SqlDataReader rd)
        {
            FE_ProviderParametriValori item = new FE_ProviderParametriValori();

            if (rd["DittaZalveNix"] != DBNull.Value)
            {
                item.DittaZalveNix = Convert.ToString(rd["DittaZalveNix"]);
            }
            if (rd["CodiceProvider"] != DBNull.Value)
            {
                item.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]);
            }
            if (rd["Parametro"] != DBNull.Value)
            {
                item.Parametro = Convert.ToString(rd["Parametro"]);
            }
            if (rd["Valore"] != DBNull.Value)
            {
                item.Valore = Convert.ToString(rd["Valore"]);
            }
            item.IsNew = false;

            return item;
        }

        /// <summary>
        /// Matches one ORDER BY item: an optionally bracketed name, optionally preceded by an
        /// optionally bracketed qualifier and a dot, optionally followed by ASC or DESC, with
        /// spaces allowed around it.
        /// </summary>
        private const string ColonnaOrdinamento = @"\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*";

        /// <summary>
        /// Accepts only a whole comma-separated list of such items, with case ignored. For example
        /// "Parametro desc, [FE].[Valore]" passes. Null, an empty string, or text containing
        /// semicolons, quotes or parentheses throws ArgumentException before any SQL runs.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder == null || !Regex.IsMatch(ColsOrder, "^" + ColonnaOrdinamento + "(," + ColonnaOrdinamento + ")*$", RegexOptions.IgnoreCase))
            {
                throw new System.ArgumentException("Ordinamento non valido: " + ColsOrder);
            }

            return ColsOrder;
        }

        public static FE_ProviderParametriValori_Collection GetAllCollection()
        {
            // No ORDER BY, so rows come back in whatever order the server returns them. An empty
            // table gives an empty collection.
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderParametriValori "));
        }

        public static FE_ProviderParametriValori_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ORDER BY cannot take parameters, so the text is spliced into the SQL, but only after
            // VerificaOrdinamento has accepted it.
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static System.Data.DataTable GetAllDatatable()
        {
            // Runs the same read as GetAllCollection but returns a DataTable from TnetSql,
            // bypassing GetByReaderRow and IsNew.
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametriValori");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Runs any command that returns this table's columns. The connection is created here from
        /// TnetSql.ConnectionString and assigned to cmd, replacing any it had, and is closed and
        /// disposed in finally. Failures during execution or reading are rethrown as a plain
        /// Exception with the same message and the original as the inner exception.
        /// </summary>
        public static FE_ProviderParametriValori_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_ProviderParametriValori_Collection Coll = new FE_ProviderParametriValori_Collection();

            SqlConnection connessione = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = connessione;

            // Opened before the try, so a failure to connect propagates as thrown and is not
            // wrapped by the catch blocks.
            connessione.Open();

            bool primaccesso = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Runs on the first row only. Here the paging total is simply set to 0, and it
                    // is also 0 when no rows come back.
                    if (primaccesso)
                    {
                        primaccesso = false;

                        try
                        {
                            Coll.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                        }
                    }

                    Coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException e)
            {
                throw new System.Exception(e.Message, e);
            }
            catch (System.Exception e)
            {
                throw new System.Exception(e.Message, e);
            }
            finally
            {
                // rd is still null if ExecuteReader itself failed, hence the check.
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                connessione.Close();
                connessione.Dispose();
            }

            return Coll;
        }

        /// <summary>
        /// Passes each key value, untyped, to AddWhereUguale. Returns the first row read, or null
        /// when nothing matches; if several rows come back, only the first is kept.
        /// </summary>
        public static FE_ProviderParametriValori GetByPk(object par_DittaZalveNix, object par_CodiceProvider, object par_Parametro)
        {
            FE_ProviderParametriValori_Query query = new FE_ProviderParametriValori_Query();

            query.AddWhereUguale(Columns.DittaZalveNix, par_DittaZalveNix);
            query.AddWhereUguale(Columns.CodiceProvider, par_CodiceProvider);
            query.AddWhereUguale(Columns.Parametro, par_Parametro);

            FE_ProviderParametriValori_Collection Coll = query.GetCollection();

            if (Coll.Count > 0)
            {
                return Coll[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Adds all four parameters, sending null fields as DBNull. One set serves both commands:
        /// the insert uses all four, and the update uses Valore in SET and the other three in
        /// WHERE.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p = null;

            if (this._DittaZalveNix == null)
            {
                p = new SqlParameter("@DittaZalveNix", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@DittaZalveNix", this._DittaZalveNix);
            }

            // Setting SqlDbType explicitly fixes the column type instead of leaving it to be
            // inferred from the value.
            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._CodiceProvider == null)
            {
                p = new SqlParameter("@CodiceProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceProvider", this._CodiceProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.Int;

            cmd.Parameters.Add(p);
            if (this._Parametro == null)
            {
                p = new SqlParameter("@Parametro", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@Parametro", this._Parametro);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._Valore == null)
            {
                p = new SqlParameter("@Valore", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@Valore", this._Valore);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
        }

        /// <summary>
        /// Verifica runs first, so an oversized string throws before any command is built. The
        /// returned command has no connection set.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            // All four columns are written, with null fields stored as NULL through DBNull.
            cmd.CommandText = "INSERT INTO FE_ProviderParametriValori(DittaZalveNix, CodiceProvider, Parametro, Valore) VALUES (@DittaZalveNix, @CodiceProvider, @Parametro, @Valore)";

            return cmd;
        }

        /// <summary>
        /// Returns the affected row count from TnetSql.ExecuteNonQuery. Unlike Save, it leaves
        /// IsNew unchanged, so a later Save would attempt another insert.
        /// </summary>
        public int Insert()
        {
            SqlCommand cmd = this.GetInsertCommand();

            return TnetSql.ExecuteNonQuery(cmd);
        }

        public SqlCommand GetUpdateCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            // Only Valore changes, and the three key fields choose the row. Editing a key field in
            // memory therefore retargets the update rather than renaming the key; if no row
            // matches, the count returned is 0.
            cmd.CommandText = "UPDATE FE_ProviderParametriValori SET Valore = @Valore WHERE DittaZalveNix = @DittaZalveNix AND CodiceProvider = @CodiceProvider AND Parametro = @Parametro";

            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = this.GetUpdateCommand();

            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Builds only the three key parameters and skips Verifica and Valore, since the statement
        /// references only the keys.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter p = null;

            if (this._DittaZalveNix == null)
            {
                p = new SqlParameter("@DittaZalveNix", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@DittaZalveNix", this._DittaZalveNix);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._CodiceProvider == null)
            {
                p = new SqlParameter("@CodiceProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceProvider", this._CodiceProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.Int;

            cmd.Parameters.Add(p);
            if (this._Parametro == null)
            {
                p = new SqlParameter("@Parametro", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@Parametro", this._Parametro);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);

            cmd.CommandText = "DELETE FE_ProviderParametriValori WHERE DittaZalveNix = @DittaZalveNix AND CodiceProvider = @CodiceProvider AND Parametro = @Parametro";

            return cmd;
        }

        public int Delete()
        {
            SqlCommand cmd = this.GetDeleteCommand();

            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Chooses insert or update from IsNew, and after a successful insert turns IsNew off so
        /// the next Save updates. If Insert throws, IsNew stays true.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
                this.IsNew = false;
            }
            else
            {
                this.Update();
            }
        }

        /// <summary>
        /// Returns the command without running it and without touching IsNew. A caller who executes
        /// an insert built this way must set IsNew to false before saving again.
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

        /// <summary>
        /// Checks only maximum lengths of 20, 50 and 500 characters. Null and empty strings pass,
        /// and CodiceProvider is not checked. For example, a 21-character DittaZalveNix throws here
        /// before any command exists.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(this._DittaZalveNix) && this._DittaZalveNix.Length > 20)
            {
                throw new System.Exception("Campo DittaZalveNix: la lunghezza eccede i 20 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(this._Parametro) && this._Parametro.Length > 50)
            {
                throw new System.Exception("Campo Parametro: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(this._Valore) && this._Valore.Length > 500)
            {
                throw new System.Exception("Campo Valore: la lunghezza eccede i 500 caratteri consentiti");
            }
        }

        // delegato e' metodo usato per leggere i metadati
        public static int GetLength(string campo)
        {
            // Returns the same limits Verifica enforces, matching the name exactly and
            // case-sensitively. Any other name, including CodiceProvider, gets -1.
            int Length = -1;

            if (campo == "DittaZalveNix")
            {
                Length = 20;
            }
            if (campo == "Parametro")
            {
                Length = 50;
            }
            if (campo == "Valore")
            {
                Length = 500;
            }

            return Length;
        }


        // Metodi aggiunti - Non cancellare

        // GetByDittaZalveNix
        public static FE_ProviderParametriValori_Collection GetByDittaZalveNix(object par_DittaZalveNix)
        {
            // Returns every row for one DittaZalveNix value as a collection, which may be empty.
            FE_ProviderParametriValori_Query query = new FE_ProviderParametriValori_Query();
            query.AddWhereUguale(Columns.DittaZalveNix, par_DittaZalveNix);

            return query.GetCollection();
        }
    }

    /// <summary>
    /// Typed list returned by every read of this entity. TotaleRighePerPaginazione holds a paging
    /// total, which this entity's reader always leaves at 0.
    /// </summary>
    [Serializable()]
    public class FE_ProviderParametriValori_Collection : System.Collections.Generic.List<FE_ProviderParametriValori>
    {
        public FE_ProviderParametriValori_Collection()
        {
        }

        #region attributes

        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion
    }
}
