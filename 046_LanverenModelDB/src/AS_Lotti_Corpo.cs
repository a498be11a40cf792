/*
 * Maps rows of the AS_Lotti_Corpo table, keyed by CodLotto, CodCategoria and CodCampo, to objects
 * carrying a one-character RespintoDaPostel flag. Static readers either build an
 * AS_Lotti_Corpo_Query or run their own SQL through TnetSql and return collections, DataTables,
 * lists or counts. GetByDataReader turns each reader row into an object through GetByReaderRow,
 * which clears IsNew. IsNew, set by the constructor, lets Save and GetSaveCommand choose between
 * the insert and update commands. Both of those commands run Verifica first and share
 * AddParameters, while delete builds only the three key parameters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;
namespace Lanveren.Model.DB
{

	///<summary>
	/// AS_Lotti_Corpo
	///</summary>
	public class AS_Lotti_Corpo : EntityGeneric
	{
        private int? _CodLotto;
        private int? _CodCategoria;
        private int? _CodCampo;
        /// <summary>
        /// Holds a one-character flag; the constructor sets it to "N", and Verifica rejects values
        /// longer than one character.
        /// </summary>
        private string _RespintoDaPostel;
        /// <summary>
        /// True for objects built in memory and false for objects read from the database; Save uses
        /// it to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;
        public static bool IsLottiApertiInCategoria(object par_CodCategoria)
        {
            // A category counts as having open lots if any body row for it belongs to a header
            // with Stato 'A', or with Stato 'C' that is neither archived nor sent. ISNULL turns a
            // NULL PDA_Stato or StatoDocEasy into '', so NULL never matches the excluded value.
            // For example, a 'C' header with PDA_Stato NULL and StatoDocEasy 'INVIATO' does not
            // qualify.
            string strSQL = @"select* from AS_Lotti_Corpo
            inner join AS_Lotti_Testata on  AS_Lotti_Testata.Codice=AS_Lotti_Corpo.CodLotto
            where 
            AS_Lotti_Corpo.CodCategoria= @codCategoria
            AND (
	            AS_Lotti_Testata.Stato='A' 
	            OR ( AS_Lotti_Testata.Stato='C' and  isnull(AS_Lotti_Testata.PDA_Stato,'')<>'PacchettoArchiviato' and    isnull(AS_Lotti_Testata.StatoDocEasy,'')<>'INVIATO')

            )";
            SqlCommand cmd = new SqlCommand(strSQL);
            SqlParameter parCodCategoria = new SqlParameter("@codCategoria", par_CodCategoria);
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            // Only the existence of a row matters, so a null table and an empty table both give
            // false.
            if (dt != null && dt.Rows.Count > 0)
            {
                return true;

            }


            return false;
        }
        public static AS_Lotti_Corpo_Collection GetByCodCategoria(object par_CodCategoria)
        {
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            // The filter is built through AddWhereUguale instead of raw SQL text.
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            return query.GetCollection();
        }
        public static AS_Lotti_Corpo_Collection GetByCodLotto(object par_CodLotto)
        {
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale("CodLotto", par_CodLotto);
            return query.GetCollection();
        }
        public static AS_Lotti_Corpo_Collection GetByCategoriaDocumento(object par_CodCategoria,object par_CodCampo)
        {
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            // Both conditions are added to the same query, so a row must match the category and
            // the field.
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            query.AddWhereUguale("CodCampo", par_CodCampo);

            return query.GetCollection();
        }

        /// <summary>
        /// Dato il codice AnagraficaDittaZalveNix e l'anno fiscale, il codice Ditta e il codice della Tipologia Doc per Impronta,
        /// restituisce il numero di DOCUMENTI associati a Lotti con quelle caratteristiche
        /// </summary>
        public static int GetNumDocAssociatiALottiDiUnaTipologiaZalveNixormatica(int annoFiscale, string codiceDitta, String codAnagrafeDittaImprInf, int codTipoDocImpronta)
        {
            // Counts body rows rather than lots, so a closed ('F') lot with three body rows adds 3
            // to the total. The join to AS_TipiDocumento_Testata filters on the lot's document
            // type.
            string strSQL = @"SELECT COUNT(*) 
            FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC 
                    ON L_TESTA.TipoDocumento = TIP_DOC.Codice 
                JOIN AS_Lotti_Corpo AS L_CORPO 
                    ON L_TESTA.Codice = L_CORPO.CodLotto 
            WHERE L_TESTA.AnnoImpostaZalveNix=@annoFiscale
                 AND L_TESTA.CodiceDitta=@codiceDitta
                 AND L_TESTA.Stato='F' 
                 AND L_TESTA.CodiceAnagraficaDittaZalveNix=@codAnagrafeDittaImprInf
                 AND TIP_DOC.TipoDocZalveNix=@codTipoDocImpronta";

            SqlCommand cmd = new SqlCommand(strSQL);

            SqlParameter par1 = new SqlParameter("@annoFiscale", annoFiscale);
            par1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par1);

            // The company code and the registry code are strings, so they are sent as VarChar
            // rather than Int.
            SqlParameter par2 = new SqlParameter("@codiceDitta", codiceDitta);
            par2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par2);

            SqlParameter par3 = new SqlParameter("@codAnagrafeDittaImprInf", codAnagrafeDittaImprInf);
            par3.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par3);

            SqlParameter par4 = new SqlParameter("@codTipoDocImpronta", codTipoDocImpronta);
            par4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par4);

            DataTable dt = TnetSql.ExecuteReader(cmd);


            // COUNT(*) with no GROUP BY yields exactly one row, so Rows[0] exists whenever the
            // table does; a null table gives 0.
            if (dt != null)
                return Convert.ToInt32(dt.Rows[0][0]);
            return 0;
        }

        public static List<int>  GetCategorieByLotto(int codLotto)
        {
            // DISTINCT collapses the many field rows of one category into a single category code.
            string strSQL = @"select Distinct  [CodCategoria] from [AS_Lotti_Corpo]  where  CodLotto=@codLotto ";
            SqlCommand cmd = new SqlCommand(strSQL);
            SqlParameter parCodLotto = new SqlParameter("@codLotto", codLotto);
            parCodLotto.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodLotto);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            // Three outcomes: null when the reader gives no table, an empty list when the lot has
            // no rows, otherwise one int per distinct category.
            if (dt !=null)
            {

                if (dt != null && dt.Rows.Count > 0)
                {
                    return dt.AsEnumerable().Select(row => Convert.ToInt32(row[0])).ToList();

                }
                else
                {
                    return new List<int>();
                }

            }
            return null;
        }


        public static List<string> GetCampiPIVA_AranciaByCategoriaTipoDoc(int CodCategoria,int TipoDocumento)
        {
            #region sql
            // Works in three steps: find the fields of the document type whose AttributoArancia is
            // 'CF_PIVA'. Map them to category fields through AS_CampiCategorie. Return the names
            // of the matching StrutturaProspettive entries whose CodScheda is the category.
            // @CodCategoria is used twice, so one parameter covers both places.
            string strSQL = @" select nome from [StrutturaProspettive] where CodScheda=@CodCategoria and  numCampo in 
            (Select CodCampoCategoria from [AS_CampiCategorie]
            where  [CodCategoria]=@CodCategoria  and CodCampoTipoDocumento in (
            select codcampo FROM            AS_TipiDocumento_Corpo
            WHERE        (CodTipoDocumento = @TipoDocumento) AND (AttributoArancia = 'CF_PIVA')))";

            #endregion

            SqlCommand cmd = new SqlCommand(strSQL);
            SqlParameter parTipoDocumento = new SqlParameter("@TipoDocumento", TipoDocumento);
            parTipoDocumento.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parTipoDocumento);
            SqlParameter parCodCategoria = new SqlParameter("@CodCategoria", CodCategoria);
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            // As in GetCategorieByLotto, a null table gives null and an empty result gives an
            // empty list.
            if (dt != null)
            {

                if (dt != null && dt.Rows.Count > 0)
                {
                    return dt.AsEnumerable().Select(row => Convert.ToString(row[0])).ToList();

                }
                else
                {
                    return new List<string>();
                }

            }
            return null;
        }

        public AS_Lotti_Corpo()
        {
            // New objects start as not yet saved, so the first Save inserts.
            _IsNew = true;
            // Defaults the flag to "N", so an insert without an explicit value stores "N" rather
            // than NULL.
            _RespintoDaPostel = "N";
        }
        #region Columns Struct
        /// <summary>
        /// Holds the column names as constants, for building queries without literal strings.
        /// </summary>
        public struct Columns
        {

            public const string CodLotto = "CodLotto";
            public const string CodCategoria = "CodCategoria";
            public const string CodCampo = "CodCampo";
            public const string RespintoDaPostel = "RespintoDaPostel";

        }
        #endregion
        #region Properties

        public int? CodLotto
        {
            get { return _CodLotto; }
            set { _CodLotto = value; }
        }
        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        public int? CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }
        public string RespintoDaPostel
        {
            get { return _RespintoDaPostel; }
            set { _RespintoDaPostel = value; }
        }
        /// <summary>
        /// A null _CodLotto is boxed to null, and Convert.ToInt32(object null) returns 0, so a
        /// missing code reads as 0 and does not throw.
        /// </summary>
        public int NN_CodLotto
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodLotto);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion as NN_CodLotto.
        /// </summary>
        public int NN_CodCategoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCategoria);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion as NN_CodLotto.
        /// </summary>
        public int NN_CodCampo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion
        #region GET
        /// <summary>
        /// Each column is copied only when it is not DBNull; otherwise the field keeps its
        /// constructor value, so a NULL RespintoDaPostel reads back as "N".
        /// </summary>
        private static AS_Lotti_Corpo GetByReaderRow(SqlDataReader rd)
        {
            AS_Lotti_Corpo UnAS_Lotti_Corpo = new AS_Lotti_Corpo();
            if (rd["CodLotto"] != DBNull.Value)
            {
                UnAS_Lotti_Corpo.CodLotto = Convert.ToInt32(rd["CodLotto"]);
            }
            if (rd["CodCategoria"] != DBNull.Value)
            {
                UnAS_Lotti_Corpo.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            }
            if (rd["CodCampo"] != DBNull.Value)
            {
                UnAS_Lotti_Corpo.CodCampo = Convert.ToInt32(rd["CodCampo"]);
            }
            if (rd["RespintoDaPostel"] != DBNull.Value)
            {
                UnAS_Lotti_Corpo.RespintoDaPostel = Convert.ToString(rd["RespintoDaPostel"]);
            }
            // Objects loaded from the database must not be inserted again, so Save will issue an
            // UPDATE for them.
            UnAS_Lotti_Corpo.IsNew = false;
            return UnAS_Lotti_Corpo;

        }
        /// <summary>
        /// Restituisce un oggetto di tipo AS_Lotti_Corpo_Collection
        /// </summary>        
        public static AS_Lotti_Corpo_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Lotti_Corpo "));
        }

        /// <summary>
        /// Restituisce un oggetto di tipo AS_Lotti_Corpo_Collection ordinati in base al parametro stringa "ColsOrder"
        /// </summary>        
        public static AS_Lotti_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is placed directly in the SQL text, so it must first pass the pattern
            // check in VerificaOrdinamento.
            VerificaOrdinamento(ColsOrder);
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Lotti_Corpo ORDER BY " + ColsOrder + " "));
        }

        /// <summary>
        /// Restituisce un oggetto DataTable
        /// </summary>        
        public static DataTable GetAllDatatable()
        {
            // Returns the raw table without mapping it to objects.
            return TnetSql.ExecuteReader("SELECT * FROM AS_Lotti_Corpo");
        }

        /// <summary>
        /// Restituisce un oggetto DataTable ordinati in base al parametro stringa "ColsOrder"
        /// </summary>        
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Same check as GetAllCollection_Ord before the text is concatenated.
            VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM AS_Lotti_Corpo ORDER BY " + ColsOrder + " ");
        }

        private static void VerificaOrdinamento(string ColsOrder)
        {
            // A null, empty or whitespace string skips the check entirely.
            if (string.IsNullOrWhiteSpace(ColsOrder))
                return;
            // Accepts one column, optionally bracketed or dot-qualified, plus an optional ASC or
            // DESC. For example "CodLotto DESC, [dbo].[CodCampo]" passes, while "CodLotto, 1+1"
            // fails because '+' is not a word character.
            const string colonna = @"\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?";
            if (!Regex.IsMatch(ColsOrder, @"^\s*" + colonna + @"(\s*,\s*" + colonna + @")*\s*$", RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
        }

        /// <summary>
        /// Opens its own connection and assigns it to cmd, replacing any connection the caller set.
        /// Any exception from reading is rethrown as a plain Exception with the same message and
        /// the original as inner exception. The finally block closes the reader and the connection
        /// in every case.
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_Lotti_Corpo_Collection coll = new AS_Lotti_Corpo_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            // Open runs before the try, so a failure to connect propagates as-is, without the
            // wrapping below.
            conn.Open();
            bool FirstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // TotaleRighePerPaginazione is set to 0 only when at least one row is read; an
                    // empty result leaves it untouched.
                    if (FirstRow)
                    {
                        FirstRow = false;
                        try
                        {
                            coll.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                        }
                    }
                    coll.Add(GetByReaderRow(rd));
                }

            }
            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);

            }
            catch (Exception generalEx)
            {
                throw new Exception(generalEx.Message, generalEx);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// The three columns form the key, so a match is taken as unique; the first row is
        /// returned, or null when nothing matches.
        /// </summary>
        public static AS_Lotti_Corpo GetByPk(object par_CodLotto,object par_CodCategoria,object par_CodCampo)
        {
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale("CodLotto", par_CodLotto);
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            query.AddWhereUguale("CodCampo", par_CodCampo);

            AS_Lotti_Corpo_Collection ListaAS_Lotti_Corpo = query.GetCollection();
            if (ListaAS_Lotti_Corpo.Count > 0)
                return ListaAS_Lotti_Corpo[0];
            else
                return null;
        }

        #endregion


        #region Parameters
        /// <summary>
        /// Adds all four columns as typed parameters, sending DBNull for null fields. The insert
        /// and update commands both rely on these exact parameter names.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parCodLotto;
            if (_CodLotto != null)
            {
                parCodLotto = new SqlParameter("@CodLotto", _CodLotto);
            }
            else
            {
                parCodLotto = new SqlParameter("@CodLotto", DBNull.Value);
            }
            parCodLotto.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodLotto);
            SqlParameter parCodCategoria;
            if (_CodCategoria != null)
            {
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            else
            {
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);
            SqlParameter parCodCampo;
            if (_CodCampo != null)
            {
                parCodCampo = new SqlParameter("@CodCampo", _CodCampo);
            }
            else
            {
                parCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
            }
            parCodCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampo);
            SqlParameter parRespintoDaPostel;
            if (_RespintoDaPostel != null)
            {
                parRespintoDaPostel = new SqlParameter("@RespintoDaPostel", _RespintoDaPostel);
            }
            else
            {
                parRespintoDaPostel = new SqlParameter("@RespintoDaPostel", DBNull.Value);
            }
            parRespintoDaPostel.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parRespintoDaPostel);


        }
        #endregion
        #region INSERT
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // RespintoDaPostel is inserted along with the key, so its "N" default is stored unless
            // it is changed first.
            cmd.CommandText = @"INSERT INTO AS_Lotti_Corpo(CodLotto, CodCategoria, CodCampo, 
                                                           RespintoDaPostel) 
                                           VALUES (@CodLotto, @CodCategoria, @CodCampo, 
                                                   @RespintoDaPostel)";

            return cmd;
        }

        /// <summary>
        /// Returns the affected-row count from TnetSql.ExecuteNonQuery, but leaves IsNew as it is;
        /// only Save clears it.
        /// </summary>
        public int Insert()
        {
            SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        #endregion
        #region UPDATE
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only RespintoDaPostel is updated; the three key fields locate the row, so changing a
            // key property before Update targets a different row.
            cmd.CommandText = @"UPDATE AS_Lotti_Corpo SET RespintoDaPostel = @RespintoDaPostel WHERE CodLotto = @CodLotto AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo"; ;
            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        #endregion
        #region DELETE

        /// <summary>
        /// Builds only the three key parameters, since the WHERE clause uses nothing else; Verifica
        /// is not called here.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter parCodLotto;
            if (_CodLotto != null)
            {
                parCodLotto = new SqlParameter("@CodLotto", _CodLotto);
            }
            else
            {
                parCodLotto = new SqlParameter("@CodLotto", DBNull.Value);
            }
            parCodLotto.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodLotto);
            SqlParameter parCodCategoria;
            if (_CodCategoria != null)
            {
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            else
            {
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);
            SqlParameter parCodCampo;
            if (_CodCampo != null)
            {
                parCodCampo = new SqlParameter("@CodCampo", _CodCampo);
            }
            else
            {
                parCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
            }
            parCodCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampo);

            cmd.CommandText = "DELETE AS_Lotti_Corpo WHERE CodLotto = @CodLotto AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo"; ;

            return cmd;
        }

        /// <summary>
        /// Returns the affected-row count; the object's IsNew flag is unchanged.
        /// </summary>
        public int Delete()
        {
            SqlCommand cmd = GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }


        #endregion
        #region SAVE
        /// <summary>
        /// Chooses between insert and update from IsNew alone, without checking the database. IsNew
        /// is cleared after an insert, so a second Save updates the row.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                _IsNew = false;
            }
            else
            {
                Update();
            }
        }
        /// <summary>
        /// Builds the same command Save would run, without executing it or clearing IsNew.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return GetInsertCommand();
            }
            return GetUpdateCommand();
        }
        #endregion
        #region VERIFICA
        /// <summary>
        /// Checks only the length of RespintoDaPostel; for example "NS" throws, while null, "" or
        /// "S" pass.
        /// </summary>
        void Verifica()
        {
            if (!String.IsNullOrEmpty(_RespintoDaPostel) && _RespintoDaPostel.Length > 1)
            {
                throw new Exception("Campo RespintoDaPostel: la lunghezza eccede i 1 caratteri consentiti");
            }
        }

        #endregion
    }

}
