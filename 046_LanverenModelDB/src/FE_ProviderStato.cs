/*
 * Maps FE_ProviderStato rows to objects and back, keyed by IdProvider, CodiceStatoProvider and
 * IdStatoBF, with DescrizioneStatoProvider as the only column an update changes. Reads run through
 * GetByDataReader, which owns its connection, builds each item with GetByReaderRow and picks up a
 * row total from the first row when one is present. Writes check lengths in Verifica, fill
 * parameters through AddParameters and execute through TnetSql. IsNew decides whether Save inserts
 * or updates, and Insert itself switches it off.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Has no members beyond an empty constructor.
    /// </summary>
    public class FE_ProviderStato_Validation
    {
        public FE_ProviderStato_Validation()
        {
        }
    }

    public class FE_ProviderStato : EntityGeneric
    {
        /// <summary>
        /// Column-name constants shared with FE_ProviderStato_Query's type map. GetByReaderRow
        /// reads the same names as literals.
        /// </summary>
        public struct Columns
        {
            public const string IdProvider = "IdProvider";
            public const string CodiceStatoProvider = "CodiceStatoProvider";
            public const string DescrizioneStatoProvider = "DescrizioneStatoProvider";
            public const string IdStatoBF = "IdStatoBF";
        }

        #region attributes

        private int? _IdProvider;
        public int? IdProvider
        {
            get { return _IdProvider; }
            set { _IdProvider = value; }
        }
        private string _CodiceStatoProvider;
        public string CodiceStatoProvider
        {
            get { return _CodiceStatoProvider; }
            set { _CodiceStatoProvider = value; }
        }
        private string _DescrizioneStatoProvider;
        public string DescrizioneStatoProvider
        {
            get { return _DescrizioneStatoProvider; }
            set { _DescrizioneStatoProvider = value; }
        }
        private string _IdStatoBF;
        public string IdStatoBF
        {
            get { return _IdStatoBF; }
            set { _IdStatoBF = value; }
        }

        /// <summary>
        /// A null IdProvider reaches Convert.ToInt32 as a null object and yields 0, so a missing id
        /// and an id of 0 read the same.
        /// </summary>
        public int NN_IdProvider
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._IdProvider);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// True for objects built by the constructor, and false for those loaded by GetByReaderRow
        /// or after a successful Insert.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region Constructors

        public FE_ProviderStato()
        {
        }

        #endregion

        #region funzioni_metodi_proprieta

        /// <summary>
        /// Copies each non-DBNull column into the matching property, leaving NULL cells as null.
        /// The reader must have all four columns or the indexer throws. Extra columns such as
        /// totaleRigheQuery are ignored here.
        /// </summary>
        private static FE_ProviderStato GetByReaderRow(SqlDataReader rd)
        {
            FE_ProviderStato item = new FE_ProviderStato();

            if (rd["IdProvider"] != DBNull.Value)
            {
                item.IdProvider = Convert.ToInt32(rd["IdProvider"]);
            }
            if (rd["CodiceStatoProvider"] != DBNull.Value)
            {
                item.CodiceStatoProvider = Convert.ToString(rd["CodiceStatoProvider"]);
            }
            if (rd["DescrizioneStatoProvider"] != DBNull.Value)
            {
                item.DescrizioneStatoProvider = Convert.ToString(rd["DescrizioneStatoProvider"]);
            }
            if (rd["IdStatoBF"] != DBNull.Value)
            {
                item.IdStatoBF = Convert.ToString(rd["IdStatoBF"]);
            }
            item.IsNew = false;

            return item;
        }

        private const string ColonnaOrdinamento = @"\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*";

        /// <summary>
        /// Lets through only a comma-separated list of column names, each optionally bracketed or
        /// qualified and optionally followed by ASC or DESC in any case. For example "IdProvider,
        /// CodiceStatoProvider DESC" passes, while null, an empty string, or anything with quotes,
        /// semicolons or parentheses throws ArgumentException.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder == null || !Regex.IsMatch(ColsOrder, "^" + ColonnaOrdinamento + "(," + ColonnaOrdinamento + ")*$", RegexOptions.IgnoreCase))
            {
                throw new System.ArgumentException("Ordinamento non valido: " + ColsOrder);
            }

            return ColsOrder;
        }

        public static FE_ProviderStato_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderStato "));
        }

        public static FE_ProviderStato_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ORDER BY cannot take parameters, so the text that passed the check is concatenated
            // directly into the SQL.
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderStato ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static System.Data.DataTable GetAllDatatable()
        {
            // Returns a DataTable from TnetSql instead of entities, so GetByReaderRow and IsNew
            // play no part.
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderStato");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderStato ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Assigns its own connection to cmd, overriding any the caller set, and closes and
        /// disposes it in finally, so callers need not manage it. Any exception during execution or
        /// reading is rethrown as System.Exception with the original message and the original as
        /// the inner exception.
        /// </summary>
        public static FE_ProviderStato_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_ProviderStato_Collection Coll = new FE_ProviderStato_Collection();

            SqlConnection connessione = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = connessione;

            // Opened outside the try, so connection failures escape unwrapped.
            connessione.Open();

            bool primaccesso = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Reads totaleRigheQuery as the paging total, on the first row only. Plain
                    // selects have no such column, and a value that is not a boxed int, a bigint
                    // for instance, fails the cast. In either case the empty catch leaves the
                    // total at 0.
                    if (primaccesso)
                    {
                        primaccesso = false;

                        try
                        {
                            Coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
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
                // rd stays null when ExecuteReader fails, hence the null check.
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                connessione.Close();
                connessione.Dispose();
            }

            return Coll;
        }

        /// <summary>
        /// Passes the three key values untyped to AddWhereUguale and returns the first row read, or
        /// null if none comes back.
        /// </summary>
        public static FE_ProviderStato GetByPk(object par_IdProvider, object par_CodiceStatoProvider, object par_IdStatoBF)
        {
            FE_ProviderStato_Query query = new FE_ProviderStato_Query();

            query.AddWhereUguale(Columns.IdProvider, par_IdProvider);
            query.AddWhereUguale(Columns.CodiceStatoProvider, par_CodiceStatoProvider);
            query.AddWhereUguale(Columns.IdStatoBF, par_IdStatoBF);

            FE_ProviderStato_Collection Coll = query.GetCollection();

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
        /// Adds the four parameters with explicit types, sending nulls as DBNull. The insert uses
        /// all four; the update uses DescrizioneStatoProvider in SET and the keys in WHERE.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p = null;

            if (this._IdProvider == null)
            {
                p = new SqlParameter("@IdProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@IdProvider", this._IdProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.Int;

            cmd.Parameters.Add(p);
            if (this._CodiceStatoProvider == null)
            {
                p = new SqlParameter("@CodiceStatoProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceStatoProvider", this._CodiceStatoProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._DescrizioneStatoProvider == null)
            {
                p = new SqlParameter("@DescrizioneStatoProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@DescrizioneStatoProvider", this._DescrizioneStatoProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._IdStatoBF == null)
            {
                p = new SqlParameter("@IdStatoBF", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@IdStatoBF", this._IdStatoBF);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
        }

        /// <summary>
        /// Verifica throws on oversized strings before the command exists. The command is returned
        /// without a connection.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            cmd.CommandText = "INSERT INTO FE_ProviderStato(IdProvider, CodiceStatoProvider, DescrizioneStatoProvider, IdStatoBF) VALUES (@IdProvider, @CodiceStatoProvider, @DescrizioneStatoProvider, @IdStatoBF)";

            return cmd;
        }

        public int Insert()
        {
            SqlCommand cmd = this.GetInsertCommand();

            int result = TnetSql.ExecuteNonQuery(cmd);
            // Reached only if ExecuteNonQuery did not throw. A failed insert therefore leaves
            // IsNew true, and a retry through Save inserts again.
            this.IsNew = false;
            return result;
        }

        public SqlCommand GetUpdateCommand()
        {
            this.Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            // Only the description is written, and the three key fields choose the row. Editing a
            // key in memory therefore retargets the update instead of changing the key, and keys
            // that match nothing make it return 0.
            cmd.CommandText = "UPDATE FE_ProviderStato SET DescrizioneStatoProvider = @DescrizioneStatoProvider WHERE IdProvider = @IdProvider AND CodiceStatoProvider = @CodiceStatoProvider AND IdStatoBF = @IdStatoBF";

            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = this.GetUpdateCommand();

            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Sends only the key parameters and skips Verifica, since the statement touches no other
        /// column.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter p = null;

            if (this._IdProvider == null)
            {
                p = new SqlParameter("@IdProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@IdProvider", this._IdProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.Int;

            cmd.Parameters.Add(p);
            if (this._CodiceStatoProvider == null)
            {
                p = new SqlParameter("@CodiceStatoProvider", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceStatoProvider", this._CodiceStatoProvider);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);
            if (this._IdStatoBF == null)
            {
                p = new SqlParameter("@IdStatoBF", System.DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@IdStatoBF", this._IdStatoBF);
            }

            p.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(p);

            cmd.CommandText = "DELETE FE_ProviderStato WHERE IdProvider = @IdProvider AND CodiceStatoProvider = @CodiceStatoProvider AND IdStatoBF = @IdStatoBF";

            return cmd;
        }

        public int Delete()
        {
            SqlCommand cmd = this.GetDeleteCommand();

            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Needs no state change here: Insert already clears IsNew, so the next Save becomes an
        /// update.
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
        /// Only builds the command. Executing it elsewhere does not touch IsNew, so the caller must
        /// clear it after an insert.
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
        /// Enforces maximum lengths of 50, 250 and 5 characters. Null or empty strings pass, and
        /// IdProvider is not checked. A six-character IdStatoBF such as "ABCDEF" throws here.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(this._CodiceStatoProvider) && this._CodiceStatoProvider.Length > 50)
            {
                throw new System.Exception("Campo CodiceStatoProvider: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(this._DescrizioneStatoProvider) && this._DescrizioneStatoProvider.Length > 250)
            {
                throw new System.Exception("Campo DescrizioneStatoProvider: la lunghezza eccede i 250 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(this._IdStatoBF) && this._IdStatoBF.Length > 5)
            {
                throw new System.Exception("Campo IdStatoBF: la lunghezza eccede i 5 caratteri consentiti");
            }
        }

        // delegato e' metodo usato per leggere i metadati
        public static int GetLength(string campo)
        {
            // Mirrors Verifica's limits, matching the name exactly and case-sensitively.
            // IdProvider and any unknown name get -1.
            int Length = -1;

            if (campo == "CodiceStatoProvider")
            {
                Length = 50;
            }
            if (campo == "DescrizioneStatoProvider")
            {
                Length = 250;
            }
            if (campo == "IdStatoBF")
            {
                Length = 5;
            }

            return Length;
        }
    }

    /// <summary>
    /// Typed list for all reads, carrying the paging total read from totaleRigheQuery. The total
    /// stays 0 when no such column was read.
    /// </summary>
    [Serializable()]
    public class FE_ProviderStato_Collection : System.Collections.Generic.List<FE_ProviderStato>
    {
        public FE_ProviderStato_Collection()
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
