/*
 * Maps rows of the ParametriWatermark table to objects and back. Reads go through a query object,
 * a data reader, or XML built by SQL Server's FOR XML, and writes go through parameterized INSERT,
 * UPDATE and DELETE commands keyed on CodCategoria and Progressivo. The constructor marks fresh
 * objects as new, each read path that returns objects marks them as stored, and Save uses that
 * flag to choose INSERT or UPDATE. AddParameters turns null fields into DBNull for both insert and
 * update, and Verifica checks string lengths before either command is built. GetByDataReader is
 * the shared loader: it owns the connection for one command and also picks up an optional total
 * row count for paging.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;


namespace Lanveren.Model.DB
{
    #region " class ParametriWatermark "
    /// <summary>
    /// Entity for one ParametriWatermark row, whose key is the pair CodCategoria and Progressivo,
    /// as used by GetByPk, GetUpdateCommand and GetDeleteCommand.
    /// </summary>
    public class ParametriWatermark : EntityGeneric
	{
        /// <summary>
        /// Backing fields: AddParameters writes a null nullable int or a null string as DBNull, and
        /// a column read as DBNull leaves the field at its constructor default.
        /// </summary>
        private int? _CodCategoria;
        private int? _Progressivo;
        private string _Utilizzo;
        private string _Valore;
        private int? _NumCampo;
        private int? _Lunghezza;
        private string _FontWatermark;
        private int? _ArgbFontWatermark;
        private int? _Pagina;
        private int? _Pos_X;
        private int? _Pos_Y;
        private string _FlTuttePagine;
        private string _FlPrompt;
        /// <summary>
        /// Decides between INSERT and UPDATE in Save and GetSaveCommand; it starts true in the
        /// constructor and is set to false by every read that builds objects.
        /// </summary>
        private bool _IsNew;

        // Funzione per ritornare il parametro. Se non trova nulla ritorna null
        public static ParametriWatermark_Collection GetByCategoria(object par_CodCategoria)
        {
            // The filter is equality on CodCategoria only, so every Progressivo of the category
            // comes back, ordered by Progressivo ascending (the SQL default when no direction is
            // given).
            ParametriWatermark_Query Wh = new ParametriWatermark_Query();
            Wh.AddWhereUguale("CodCategoria", par_CodCategoria);
            Wh.AddOrderBy("Progressivo");
            ParametriWatermark_Collection c = Wh.GetCollection();
            if (c.Count > 0)
                return c;
            else
                return null;
        }

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }					
        }
        
        public int? Progressivo
        {
            get { return _Progressivo; }
            set { _Progressivo = value; }					
        }
        
        public string Utilizzo
        {
            get { return _Utilizzo; }
            set { _Utilizzo = value; }					
        }
        
        public string Valore
        {
            get { return _Valore; }
            set { _Valore = value; }					
        }
        
        public int? NumCampo
        {
            get { return _NumCampo; }
            set { _NumCampo = value; }					
        }
        
        public int? Lunghezza
        {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }					
        }
        
        public string FontWatermark
        {
            get { return _FontWatermark; }
            set { _FontWatermark = value; }					
        }
        
        public int? ArgbFontWatermark
        {
            get { return _ArgbFontWatermark; }
            set { _ArgbFontWatermark = value; }					
        }

        /// <summary>
        /// Pagina, Pos_X and Pos_Y start at 0 in the constructor, and their NN_ forms also give 0
        /// when the value is null.
        /// </summary>
        public int? Pagina
        {
            get { return _Pagina; }
            set { _Pagina = value; }
        }

        public int? Pos_X
        {
            get { return _Pos_X; }
            set { _Pos_X = value; }
        }

        public int? Pos_Y
        {
            get { return _Pos_Y; }
            set { _Pos_Y = value; }
        }

        /// <summary>
        /// Single-character flags: the constructor sets both to "N", and Verifica rejects anything
        /// longer than one character.
        /// </summary>
        public string FlTuttePagine
        {
            get { return _FlTuttePagine; }
            set { _FlTuttePagine = value; }
        }

        public string FlPrompt
        {
            get { return _FlPrompt; }
            set { _FlPrompt = value; }
        }

        /// <summary>
        /// The nullable value is boxed and passed to Convert.ToInt32(object), which returns 0 for
        /// null, so a missing CodCategoria and a stored 0 look the same here; the other NN_
        /// properties follow the same rule.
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

        public int NN_Progressivo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Progressivo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_NumCampo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_NumCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_Lunghezza
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Lunghezza);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_ArgbFontWatermark
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ArgbFontWatermark);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_Pagina
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Pagina);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_Pos_X
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Pos_X);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_Pos_Y
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Pos_Y);
                }
                catch
                {
                    return 0;
                }
            }
        }

		//Nuovo inserimento: true / Modifica: false
		public bool IsNew
		{
			get{return _IsNew;}
			set{_IsNew = value;}
		}

        /// <summary>
        /// These defaults give a new row a font, colour, page and position even if the caller sets
        /// none. GetByReaderRow also starts from here, so a DBNull FontWatermark column loads as
        /// "Arial Black" and a DBNull Pagina loads as 0, not as null.
        /// </summary>
        public ParametriWatermark()
        {
            _IsNew=true;
            _FontWatermark = "Arial Black";
            // ARGB colour held as a signed int and written unchanged to the Int column.
            _ArgbFontWatermark = -1762704316;
            _Pagina = 0;
            _Pos_X = 0;
            _Pos_Y = 0;
            _FlTuttePagine = "N";
            _FlPrompt = "N";
        }

		#region " GetBySerialization "

		/// <summary>
		/// Wraps the text in a new command that has no connection; the overload below rewrites that
		/// text and runs it.
		/// </summary>
		public static List<ParametriWatermark> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
		}

		public static List<ParametriWatermark> GetBySerialization(SqlCommand cmd)
		{
			// The caller's query becomes a subquery that emits one ParametriWatermark element per
			// row, with the columns as child elements. ISNULL turns a result with no rows into an
			// empty root element, which gives an empty list rather than a null string. The
			// caller's text must be a single SELECT that can take a trailing FOR XML clause. The
			// command's text is replaced in place, so passing the same SqlCommand again would wrap
			// it twice.
			cmd.CommandText = "SELECT '<ArrayOfParametriWatermark>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('ParametriWatermark'), ELEMENTS), '') + '</ArrayOfParametriWatermark>' array";
			string xmlText = Convert.ToString(TnetSql.ExecuteScalar(cmd));			
			List<ParametriWatermark> l = (List<ParametriWatermark>)TnetByteArray.StringToObject(typeof(List<ParametriWatermark>), xmlText);
            // The objects came from the database, so a later Save on them issues UPDATE.
            l.ForEach(delegate(ParametriWatermark r) { r.IsNew = false; });
            return l;
		}

		public static List<ParametriWatermark> GetBySerializationNoTimeout(string sql)
		{
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}

		/// <summary>
		/// Same steps as GetBySerialization(SqlCommand); only the scalar call differs, using
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<ParametriWatermark> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			cmd.CommandText = "SELECT '<ArrayOfParametriWatermark>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('ParametriWatermark'), ELEMENTS), '') + '</ArrayOfParametriWatermark>' array";
			string xmlText = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));			
			List<ParametriWatermark> l = (List<ParametriWatermark>)TnetByteArray.StringToObject(typeof(List<ParametriWatermark>), xmlText);
			l.ForEach(delegate(ParametriWatermark r) { r.IsNew = false; });
            return l;
		}

		#endregion "GetBySerialization"

        #region " Internal "

        /// <summary>
        /// Builds one object from the reader's current row. Each column is read by name, so the
        /// result set must contain all thirteen, or the SqlDataReader indexer throws. A DBNull
        /// column is skipped, so the constructor default stays.
        /// </summary>
        private static ParametriWatermark GetByReaderRow(SqlDataReader rd)
        {
            ParametriWatermark o = new ParametriWatermark();
            if(rd["CodCategoria"] != DBNull.Value)
                o.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);

            if(rd["Progressivo"] != DBNull.Value)
                o.Progressivo = Convert.ToInt32(rd["Progressivo"]);

            if(rd["Utilizzo"] != DBNull.Value)
                o.Utilizzo = Convert.ToString(rd["Utilizzo"]);

            if(rd["Valore"] != DBNull.Value)
                o.Valore = Convert.ToString(rd["Valore"]);

            if(rd["NumCampo"] != DBNull.Value)
                o.NumCampo = Convert.ToInt32(rd["NumCampo"]);

            if(rd["Lunghezza"] != DBNull.Value)
                o.Lunghezza = Convert.ToInt32(rd["Lunghezza"]);

            if(rd["FontWatermark"] != DBNull.Value)
                o.FontWatermark = Convert.ToString(rd["FontWatermark"]);

            if(rd["ArgbFontWatermark"] != DBNull.Value)
                o.ArgbFontWatermark = Convert.ToInt32(rd["ArgbFontWatermark"]);

            if(rd["Pagina"] != DBNull.Value)
                o.Pagina = Convert.ToInt32(rd["Pagina"]);

            if(rd["Pos_X"] != DBNull.Value)
                o.Pos_X = Convert.ToInt32(rd["Pos_X"]);

            if(rd["Pos_Y"] != DBNull.Value)
                o.Pos_Y = Convert.ToInt32(rd["Pos_Y"]);

            if(rd["FlTuttePagine"] != DBNull.Value)
                o.FlTuttePagine = Convert.ToString(rd["FlTuttePagine"]);

            if(rd["FlPrompt"] != DBNull.Value)
                o.FlPrompt = Convert.ToString(rd["FlPrompt"]);

			// Marked as stored so that a later Save updates the row rather than inserting it.
			o.IsNew = false;
            return o;
         
        }

        /// <summary>
        /// Accepts only letters, digits, underscore, comma, space, brackets and dot, making up a
        /// comma-separated list of column names each optionally followed by ASC or DESC, because
        /// the ORDER BY text is concatenated into SQL rather than passed as a parameter. Null or empty
        /// input passes through unchanged, which leaves a bare ORDER BY and fails in SQL.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder))
            {
                // The character filter runs first. For example, "Progressivo;x" fails on the
                // semicolon, while "Progressivo DESC" passes it and must then still match the
                // TnetSql.ColonneOrdinamento pattern.
                foreach (char ch in ColsOrder)
                {
                    if (!char.IsLetterOrDigit(ch) && ch != '_' && ch != ',' && ch != ' ' && ch != '[' && ch != ']' && ch != '.')
                        throw new Exception("Ordinamento non valido");
                }
                if (!System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                    throw new Exception("Ordinamento non valido");
            }
            return ColsOrder;
        }
        #endregion " Internal "

        #region " GetAllCollection "
        /// <summary>
        /// Ritorna la lista di tutti gli oggetti ParametriWatermark
        /// </summary>
        public static ParametriWatermark_Collection GetAllCollection()
        {
            // No filter and no ORDER BY, so the rows come in whatever order SQL Server returns
            // them.
            return GetByDataReader(new SqlCommand("SELECT * FROM ParametriWatermark "));
        }

        public static ParametriWatermark_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is validated before it is concatenated, so an invalid value throws before
            // any connection is opened.
            return GetByDataReader(new SqlCommand("SELECT * FROM ParametriWatermark ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns a DataTable through TnetSql.ExecuteReader, so rows are not turned into
            // entities and no IsNew flag applies.
            return TnetSql.ExecuteReader("SELECT * FROM ParametriWatermark");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM ParametriWatermark ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        #endregion " GetAllCollection "

        #region " GetByDataReader "
        /// <summary>
        /// Runs cmd on a new connection built from TnetSql.ConnectionString, replacing any
        /// connection already set on cmd. The finally block closes the reader and the connection
        /// whether or not reading succeeds.
        /// </summary>
        public static ParametriWatermark_Collection GetByDataReader(SqlCommand cmd)
        {
            ParametriWatermark_Collection InsRes = new ParametriWatermark_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            // The paging total is looked for only on the first row; with no rows the collection
            // stays empty and TotaleRighePerPaginazione stays 0.
            bool scriviTotaleRighe = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (scriviTotaleRighe)
                    {
                        scriviTotaleRighe = false;
                        // The cast needs a totaleRigheQuery column that holds an int. If the
                        // column is absent, as in the plain SELECT * of GetAllCollection, or holds
                        // another type, the exception is swallowed and the total stays 0.
                        try { InsRes.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    InsRes.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SqlExc)
            {
                // SQL errors and any other failure, including a column missing in GetByReaderRow,
                // are rethrown as a plain Exception with the same message and the original
                // exception as InnerException.
                throw new Exception(SqlExc.Message, SqlExc);
            }
            catch (Exception Exc)
            {
                throw new Exception(Exc.Message, Exc);
            }
            finally 
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return InsRes;
        }
        #endregion " GetByDataReader "

        #region " columns "

        /// <summary>
        /// Column names as constants; they are the same strings used by GetByReaderRow and by the
        /// SQL text in this class.
        /// </summary>
        public struct Columns
        {
            public const string CodCategoria = "CodCategoria";
            public const string Progressivo = "Progressivo";
            public const string Utilizzo = "Utilizzo";
            public const string Valore = "Valore";
            public const string NumCampo = "NumCampo";
            public const string Lunghezza = "Lunghezza";
            public const string FontWatermark = "FontWatermark";
            public const string ArgbFontWatermark = "ArgbFontWatermark";
            public const string Pagina = "Pagina";
            public const string Pos_X = "Pos_X";
            public const string Pos_Y = "Pos_Y";
            public const string FlTuttePagine = "FlTuttePagine";
            public const string FlPrompt = "FlPrompt";

        }
        #endregion " columns "

        #region " GetByPk "
        /// <summary>
        /// Both key parts are equality filters passed to the query as object values; the first row
        /// found is returned, or null if there is none.
        /// </summary>
        public static ParametriWatermark GetByPk
        (
            object par_CodCategoria
            ,object par_Progressivo
        )
        {
            ParametriWatermark_Query Wh = new ParametriWatermark_Query();
            Wh.AddWhereUguale("CodCategoria", par_CodCategoria);
            Wh.AddWhereUguale("Progressivo", par_Progressivo);
            ParametriWatermark_Collection c = Wh.GetCollection();
            if (c.Count > 0)
                return c[0];
            else
                return null;
        }
		#endregion " GetByPk "

        #region " Insert - Update - Delete - Save "
        /// <summary>
        /// Adds one typed parameter for each of the thirteen columns, so the INSERT and the UPDATE
        /// text share one set. A null field becomes DBNull.Value because ADO.NET treats a parameter
        /// whose Value is null as not supplied.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter ParCodCategoria;
            if (!_CodCategoria.HasValue)
                ParCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                ParCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            // SqlDbType is set after construction, so a DBNull parameter still carries the Int
            // type.
            ParCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParCodCategoria);
            
            SqlParameter ParProgressivo;
            if (!_Progressivo.HasValue)
                ParProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
            else
                ParProgressivo = new SqlParameter("@Progressivo", _Progressivo);
            ParProgressivo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParProgressivo);
            
            SqlParameter ParUtilizzo;
            if (_Utilizzo == null)
                ParUtilizzo = new SqlParameter("@Utilizzo", DBNull.Value);
            else
                ParUtilizzo = new SqlParameter("@Utilizzo", _Utilizzo);
            ParUtilizzo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(ParUtilizzo);
            
            SqlParameter ParValore;
            if (_Valore == null)
                ParValore = new SqlParameter("@Valore", DBNull.Value);
            else
                ParValore = new SqlParameter("@Valore", _Valore);
            ParValore.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(ParValore);
            
            SqlParameter ParNumCampo;
            if (!_NumCampo.HasValue)
                ParNumCampo = new SqlParameter("@NumCampo", DBNull.Value);
            else
                ParNumCampo = new SqlParameter("@NumCampo", _NumCampo);
            ParNumCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParNumCampo);
            
            SqlParameter ParLunghezza;
            if (!_Lunghezza.HasValue)
                ParLunghezza = new SqlParameter("@Lunghezza", DBNull.Value);
            else
                ParLunghezza = new SqlParameter("@Lunghezza", _Lunghezza);
            ParLunghezza.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParLunghezza);
            
            SqlParameter ParFontWatermark;
            if (_FontWatermark == null)
                ParFontWatermark = new SqlParameter("@FontWatermark", DBNull.Value);
            else
                ParFontWatermark = new SqlParameter("@FontWatermark", _FontWatermark);
            ParFontWatermark.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(ParFontWatermark);
            
            SqlParameter ParArgbFontWatermark;
            if (!_ArgbFontWatermark.HasValue)
                ParArgbFontWatermark = new SqlParameter("@ArgbFontWatermark", DBNull.Value);
            else
                ParArgbFontWatermark = new SqlParameter("@ArgbFontWatermark", _ArgbFontWatermark);
            ParArgbFontWatermark.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParArgbFontWatermark);

            SqlParameter ParPagina;
            if (!_Pagina.HasValue)
                ParPagina = new SqlParameter("@Pagina", DBNull.Value);
            else
                ParPagina = new SqlParameter("@Pagina", _Pagina);
            ParPagina.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParPagina);

            SqlParameter ParPos_X;
            if (!_Pos_X.HasValue)
                ParPos_X = new SqlParameter("@Pos_X", DBNull.Value);
            else
                ParPos_X = new SqlParameter("@Pos_X", _Pos_X);
            ParPos_X.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParPos_X);

            SqlParameter ParPos_Y;
            if (!_Pos_Y.HasValue)
                ParPos_Y = new SqlParameter("@Pos_Y", DBNull.Value);
            else
                ParPos_Y = new SqlParameter("@Pos_Y", _Pos_Y);
            ParPos_Y.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParPos_Y);

            SqlParameter ParFlTuttePagine;
            if (_FlTuttePagine == null)
                ParFlTuttePagine = new SqlParameter("@FlTuttePagine", DBNull.Value);
            else
                ParFlTuttePagine = new SqlParameter("@FlTuttePagine", _FlTuttePagine);
            ParFlTuttePagine.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(ParFlTuttePagine);

            SqlParameter ParFlPrompt;
            if (_FlPrompt == null)
                ParFlPrompt = new SqlParameter("@FlPrompt", DBNull.Value);
            else
                ParFlPrompt = new SqlParameter("@FlPrompt", _FlPrompt);
            ParFlPrompt.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(ParFlPrompt);
        }

        public SqlCommand GetInsertCommand()
        {
            // Verifica runs before the command is built, so a string that is too long throws
            // before anything reaches the database.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The column list and the VALUES list are in the same order. The command has no
            // connection; Insert passes it to TnetSql.ExecuteNonQuery to run it.
            cmd.CommandText = "INSERT INTO ParametriWatermark(" +
                "CodCategoria, " +
                "Progressivo, " +
                "Utilizzo, " +
                "Valore, " +
                "NumCampo, " +
                "Lunghezza, " +
                "FontWatermark, " +
                "ArgbFontWatermark, " +
                "Pagina, " +
                "Pos_X, " +
                "Pos_Y, " +
                "FlTuttePagine, " +
                "FlPrompt) " +
                "VALUES(@CodCategoria, @Progressivo, @Utilizzo, @Valore, @NumCampo, @Lunghezza, @FontWatermark, @ArgbFontWatermark, @Pagina, @Pos_X, @Pos_Y, @FlTuttePagine, @FlPrompt)";
            return (cmd);
        }

        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery returns for the command, and leaves IsNew
        /// unchanged.
        /// </summary>
        public Int32 Insert()
        {
            return (TnetSql.ExecuteNonQuery(GetInsertCommand()));
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The key columns appear only in WHERE. Changing CodCategoria or Progressivo on a
            // loaded object therefore makes Update target the row with the new key instead of
            // renaming the old one, and if no row matches, nothing is updated.
            cmd.CommandText = "UPDATE ParametriWatermark SET " +
                "Utilizzo=@Utilizzo, " +
                "Valore=@Valore, " +
                "NumCampo=@NumCampo, " +
                "Lunghezza=@Lunghezza, " +
                "FontWatermark=@FontWatermark, " +
                "ArgbFontWatermark=@ArgbFontWatermark, " +
                "Pagina=@Pagina, " +
                "Pos_X=@Pos_X, " +
                "Pos_Y=@Pos_Y, " +
                "FlTuttePagine=@FlTuttePagine, " +
                "FlPrompt=@FlPrompt " +
                "WHERE " +
                "CodCategoria=@CodCategoria AND " +
                "Progressivo=@Progressivo";
            return (cmd);
        }

        public Int32 Update()
        {
            return (TnetSql.ExecuteNonQuery(GetUpdateCommand()));
        }

        public SqlCommand GetDeleteCommand()
        {
            // Only the two key parameters are added, and Verifica is not called, so a delete goes
            // ahead even when string fields exceed their limits. A null key part is sent as NULL,
            // which the = comparison does not match under default ANSI_NULLS settings, so no row
            // is deleted.
            SqlCommand cmd = new SqlCommand();
            SqlParameter ParCodCategoria;
            if (!_CodCategoria.HasValue)
                ParCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                ParCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            ParCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParCodCategoria);
            
            SqlParameter ParProgressivo;
            if (!_Progressivo.HasValue)
                ParProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
            else
                ParProgressivo = new SqlParameter("@Progressivo", _Progressivo);
            ParProgressivo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParProgressivo);
            
            cmd.CommandText = "DELETE ParametriWatermark WHERE " +
                    "CodCategoria=@CodCategoria AND " +
                    "Progressivo=@Progressivo";
            return (cmd);
        }

        public Int32 Delete()
        {
            return (TnetSql.ExecuteNonQuery(GetDeleteCommand()));
        }

        /// <summary>
        /// IsNew is left as it is, so a new object keeps choosing INSERT on every Save until a
        /// caller sets the flag to false.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                this.Insert();
            else
            this.Update() ;
        }

        /// <summary>
        /// Makes the same choice as Save but returns the command without running it, so the caller
        /// decides how and when it runs.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        #endregion Insert - Update - Delete - Save

        /// <summary>
        /// The limits match GetLength: Utilizzo 4, FontWatermark 255, FlTuttePagine and FlPrompt 1;
        /// Valore is not checked. Null and empty strings skip the check. For example, Utilizzo
        /// "ABCDE" has length 5, which is over 4, so it throws, while "ABCD" passes.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Utilizzo) && _Utilizzo.Length > 4)
                 throw new Exception("Campo Utilizzo: la lunghezza eccede i 4 caratteri consentiti");
            if (!string.IsNullOrEmpty(_FontWatermark) && _FontWatermark.Length > 255)
                 throw new Exception("Campo FontWatermark: la lunghezza eccede i 255 caratteri consentiti");
            if (!string.IsNullOrEmpty(_FlTuttePagine) && _FlTuttePagine.Length > 1)
                 throw new Exception("Campo FlTuttePagine: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_FlPrompt) && _FlPrompt.Length > 1)
                 throw new Exception("Campo FlPrompt: la lunghezza eccede i 1 caratteri consentiti");

        }

        #region " GetLength "
        /// <summary>
        /// Gives the maximum length of each string column, matching Verifica. Valore returns 0. Any
        /// other name returns -1, including the int columns and names in a different letter case,
        /// because the comparisons are exact and case-sensitive.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Utilizzo") return 4;
            if (campo == "Valore") return 0;
            if (campo == "FontWatermark") return 255;
            if (campo == "FlTuttePagine") return 1;
            if (campo == "FlPrompt") return 1;
            return -1;
        }
        #endregion
    }

    /// <summary>
    /// Empty class with only a parameterless constructor.
    /// </summary>
    public class ParametriWatermark_Validation
    {
        public ParametriWatermark_Validation()
        {
        }
    }

    #endregion

    #region " class ParametriWatermark_Collection"
    /// <summary>
    /// A list of entities plus a paging total. GetByDataReader fills TotaleRighePerPaginazione from
    /// the first row when a totaleRigheQuery column is present; otherwise it stays 0.
    /// </summary>
    [Serializable()]
    public class ParametriWatermark_Collection : List<ParametriWatermark>
    {
        public ParametriWatermark_Collection() {}

        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion " class ParametriWatermark_Collection"

}
