/*
 * Maps rows of the SQL Server table AS_TipiDocumento_Corpo to objects and writes them back. Reads
 * take one of two routes. GetByDataReader runs a command and turns each row into an entity through
 * GetByReaderRow, while GetBySerialization wraps a query in FOR XML RAW and deserializes the
 * resulting XML into a list. Writes share AddParameters, which binds all twenty columns, and
 * Insert and Update first run Verifica to enforce the string length limits that GetLength also
 * reports. The IsNew flag links the two sides: the constructor sets it, each load path clears it,
 * and Save and GetSaveCommand read it to choose INSERT or UPDATE.
 */
using System.Data;
using System.Linq;

namespace Lanveren.Model.DB
{
    public class AS_TipiDocumento_Corpo : EntityGeneric
    {
        #region Columns Struct
        /// <summary>
        /// The constant values double as the whitelist for ORDER BY text. VerificaOrdinamento reads
        /// every public literal field here by reflection, so adding or renaming a constant changes
        /// which columns callers may sort by.
        /// </summary>
        public struct Columns
        {
            public const string CodTipoDocumento = "CodTipoDocumento";
            public const string CodCampo = "CodCampo";
            public const string Descrizione = "Descrizione";
            public const string Tipo = "Tipo";
            public const string Lunghezza = "Lunghezza";
            public const string ProgressivoNumerico = "ProgressivoNumerico";
            public const string ProgressivoDataDa = "ProgressivoDataDa";
            public const string ProgressivoDataA = "ProgressivoDataA";
            public const string CampoRottura = "CampoRottura";
            public const string Obbligatorio = "Obbligatorio";
            public const string CampoControlloProgrLottoPrecedenti = "CampoControlloProgrLottoPrecedenti";
            public const string CodiceMetadatoPostel = "CodiceMetadatoPostel";
            public const string DataInizioValiditaDocumenti = "DataInizioValiditaDocumenti";
            public const string DataFineValiditaDocumenti = "DataFineValiditaDocumenti";
            public const string CodCampoObbligatorietaAlternativa = "CodCampoObbligatorietaAlternativa";
            public const string AttributoDocEasy = "AttributoDocEasy";
            public const string AttributoConservazione = "AttributoConservazione";
            public const string AmmettiSpazio = "AmmettiSpazio";
            public const string AttributoArancia = "AttributoArancia";
            public const string MetadatoDocumentoInformatico = "MetadatoDocumentoInformatico";
        }
        #endregion
        #region Private Declaration
        /// <summary>
        /// CodTipoDocumento and CodCampo together identify a row. GetByPk filters on both, and the
        /// UPDATE and DELETE statements use both in their WHERE clause. Neither is set by the
        /// constructor, so both start as null.
        /// </summary>
        private System.Nullable<int> _CodTipoDocumento;
        private System.Nullable<int> _CodCampo;
        private string _Descrizione;
        private string _Tipo;
        private System.Nullable<short> _Lunghezza;
        private string _ProgressivoNumerico;
        private string _ProgressivoDataDa;
        private string _ProgressivoDataA;
        private string _CampoRottura;
        private string _Obbligatorio;
        private string _CampoControlloProgrLottoPrecedenti;
        private string _CodiceMetadatoPostel;
        private string _DataInizioValiditaDocumenti;
        private string _DataFineValiditaDocumenti;
        private System.Nullable<int> _CodCampoObbligatorietaAlternativa;
        private string _AttributoDocEasy;
        private string _AttributoConservazione;
        private string _AmmettiSpazio;
        private string _AttributoArancia;
        private string _MetadatoDocumentoInformatico;
        /// <summary>
        /// Set to true by the constructor and to false by GetByReaderRow and by both serialization
        /// loaders. Save and GetSaveCommand branch on it.
        /// </summary>
        private bool _IsNew;
        #endregion
        #region Public Properties
        public System.Nullable<int> CodTipoDocumento
        {
            get
            {
                return _CodTipoDocumento;
            }
            set
            {
                _CodTipoDocumento = value;
            }
        }
        public System.Nullable<int> CodCampo
        {
            get
            {
                return _CodCampo;
            }
            set
            {
                _CodCampo = value;
            }
        }
        public string Descrizione
        {
            get
            {
                return _Descrizione;
            }
            set
            {
                _Descrizione = value;
            }
        }
        /// <summary>
        /// Defaults to "A", and Verifica rejects anything longer than one character. A row read
        /// with a NULL Tipo keeps that default rather than becoming null.
        /// </summary>
        public string Tipo
        {
            get
            {
                return _Tipo;
            }
            set
            {
                _Tipo = value;
            }
        }
        /// <summary>
        /// Starts at 0, not null. GetByReaderRow converts with Convert.ToInt16, so a database value
        /// outside -32768..32767 raises an OverflowException, which GetByDataReader then rewraps.
        /// </summary>
        public System.Nullable<short> Lunghezza
        {
            get
            {
                return _Lunghezza;
            }
            set
            {
                _Lunghezza = value;
            }
        }
        /// <summary>
        /// This field defaults to "N", as do ProgressivoDataDa, ProgressivoDataA, CampoRottura,
        /// Obbligatorio, CampoControlloProgrLottoPrecedenti, DataInizioValiditaDocumenti,
        /// DataFineValiditaDocumenti and AmmettiSpazio. Verifica checks only that each holds at
        /// most one character, not which letter it is.
        /// </summary>
        public string ProgressivoNumerico
        {
            get
            {
                return _ProgressivoNumerico;
            }
            set
            {
                _ProgressivoNumerico = value;
            }
        }
        public string ProgressivoDataDa
        {
            get
            {
                return _ProgressivoDataDa;
            }
            set
            {
                _ProgressivoDataDa = value;
            }
        }
        public string ProgressivoDataA
        {
            get
            {
                return _ProgressivoDataA;
            }
            set
            {
                _ProgressivoDataA = value;
            }
        }
        public string CampoRottura
        {
            get
            {
                return _CampoRottura;
            }
            set
            {
                _CampoRottura = value;
            }
        }
        public string Obbligatorio
        {
            get
            {
                return _Obbligatorio;
            }
            set
            {
                _Obbligatorio = value;
            }
        }
        public string CampoControlloProgrLottoPrecedenti
        {
            get
            {
                return _CampoControlloProgrLottoPrecedenti;
            }
            set
            {
                _CampoControlloProgrLottoPrecedenti = value;
            }
        }
        /// <summary>
        /// Defaults to an empty string and may hold up to 10 characters. An empty value is sent as
        /// an empty string, not NULL, because AddParameters maps only null to DBNull.
        /// </summary>
        public string CodiceMetadatoPostel
        {
            get
            {
                return _CodiceMetadatoPostel;
            }
            set
            {
                _CodiceMetadatoPostel = value;
            }
        }
        /// <summary>
        /// Stored as a string that Verifica caps at one character, with "N" as the constructor
        /// default.
        /// </summary>
        public string DataInizioValiditaDocumenti
        {
            get
            {
                return _DataInizioValiditaDocumenti;
            }
            set
            {
                _DataInizioValiditaDocumenti = value;
            }
        }
        public string DataFineValiditaDocumenti
        {
            get
            {
                return _DataFineValiditaDocumenti;
            }
            set
            {
                _DataFineValiditaDocumenti = value;
            }
        }
        /// <summary>
        /// Left null by the constructor. GetByCodiceObbligatorieta filters on this value together
        /// with CodTipoDocumento.
        /// </summary>
        public System.Nullable<int> CodCampoObbligatorietaAlternativa
        {
            get
            {
                return _CodCampoObbligatorietaAlternativa;
            }
            set
            {
                _CodCampoObbligatorietaAlternativa = value;
            }
        }
        /// <summary>
        /// Left null by the constructor, so a new object writes NULL here unless the caller sets
        /// it. Verifica caps it at 200 characters, and
        /// getElencoCampiAssociatiByCategoriaByDocumentoDocEasy reads it as the dictionary value.
        /// </summary>
        public string AttributoDocEasy
        {
            get
            {
                return _AttributoDocEasy;
            }
            set
            {
                _AttributoDocEasy = value;
            }
        }
        /// <summary>
        /// Capped at 200 characters by Verifica. GetByCodiceAttributoConservazione looks a row up
        /// by this value and the document type.
        /// </summary>
        public string AttributoConservazione
        {
            get
            {
                return _AttributoConservazione;
            }
            set
            {
                _AttributoConservazione = value;
            }
        }
        public string AmmettiSpazio
        {
            get
            {
                return _AmmettiSpazio;
            }
            set
            {
                _AmmettiSpazio = value;
            }
        }
        /// <summary>
        /// Null by default and capped at 200 characters.
        /// getElencoCampiAssociatiByCategoriaByDocumentoArancia uses it as the dictionary value.
        /// </summary>
        public string AttributoArancia
        {
            get
            {
                return _AttributoArancia;
            }
            set
            {
                _AttributoArancia = value;
            }
        }
        /// <summary>
        /// Defaults to an empty string. chekTipoDocumentoAndMetadatiObbligatori compares it with
        /// the names in AS_MetadatiDocumentoInformatico, and GetByCodTipoDocumentoAndSoggetti
        /// selects rows whose value matches Soggetto%.
        /// </summary>
        public string MetadatoDocumentoInformatico
        {
            get
            {
                return _MetadatoDocumentoInformatico;
            }
            set
            {
                _MetadatoDocumentoInformatico = value;
            }
        }
        /// <summary>
        /// Read-only view of the nullable key as a plain int. The nullable is boxed into
        /// Convert.ToInt32(object), which returns 0 for null, so an unset key reads as 0. The catch
        /// turns any other conversion failure into 0 as well.
        /// </summary>
        public int NN_CodTipoDocumento
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._CodTipoDocumento);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion as NN_CodTipoDocumento, applied to CodCampo.
        /// </summary>
        public int NN_CodCampo
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._CodCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same pattern through Convert.ToInt16, so a null Lunghezza reads as 0, which is also its
        /// constructor default.
        /// </summary>
        public short NN_Lunghezza
        {
            get
            {
                try
                {
                    return System.Convert.ToInt16(this._Lunghezza);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion, applied to CodCampoObbligatorietaAlternativa.
        /// </summary>
        public int NN_CodCampoObbligatorietaAlternativa
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._CodCampoObbligatorietaAlternativa);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Indica se l'oggetto corrente e' nuovo (se non ha relazioni nel db)
        /// </summary>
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
        #endregion
        #region Entity Constructor
        /// <summary>
        /// Sets the values an INSERT writes when the caller changes nothing: an empty Descrizione,
        /// Tipo "A", Lunghezza 0, "N" flags and empty Postel and metadata codes. The two keys,
        /// CodCampoObbligatorietaAlternativa, AttributoDocEasy, AttributoConservazione and
        /// AttributoArancia stay null and become DBNull parameters. GetByReaderRow also starts from
        /// these values, so a NULL database column leaves the default in place.
        /// </summary>
        public AS_TipiDocumento_Corpo()
        {
            _IsNew = true;
            _Descrizione = "";
            _Tipo = "A";
            _Lunghezza = 0;
            _ProgressivoNumerico = "N";
            _ProgressivoDataDa = "N";
            _ProgressivoDataA = "N";
            _CampoRottura = "N";
            _Obbligatorio = "N";
            _CampoControlloProgrLottoPrecedenti = "N";
            _CodiceMetadatoPostel = "";
            _DataInizioValiditaDocumenti = "N";
            _DataFineValiditaDocumenti = "N";
            _AmmettiSpazio = "N";
            _MetadatoDocumentoInformatico = "";
        }
        #endregion
        #region Serialization Static Methods
        /// <summary>
        /// Wraps the SQL text in a new SqlCommand with no parameters and delegates to the command
        /// overload.
        /// </summary>
        public static System.Collections.Generic.List<AS_TipiDocumento_Corpo> GetBySerialization(string sql)
        {
            return GetBySerialization(new System.Data.SqlClient.SqlCommand(sql));
        }
        /// <summary>
        /// The caller's query must be a SELECT that still works as a subquery with FOR XML
        /// appended. Its CommandText is overwritten in place, so passing the same command object
        /// again would wrap it twice. Each row becomes an AS_TipiDocumento_Corpo element with one
        /// child per column, and with ELEMENTS SQL Server omits NULL columns. When no rows come
        /// back, ISNULL replaces the missing XML with an empty string, leaving only the opening and
        /// closing ArrayOf tags.
        /// </summary>
        public static System.Collections.Generic.List<AS_TipiDocumento_Corpo> GetBySerialization(System.Data.SqlClient.SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfAS_TipiDocumento_Corpo>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipiDocumento_Corpo'), ELEMENTS), '') + '</ArrayOfAS_TipiDocumento_Corpo>' array";
            // The whole result is a single value aliased array, so ExecuteScalar is enough.
            // Convert.ToString turns a null object into an empty string.
            string xml = System.Convert.ToString(TnetSql.ExecuteScalar(cmd));
            System.Collections.Generic.List<AS_TipiDocumento_Corpo> objList = (System.Collections.Generic.List<AS_TipiDocumento_Corpo>)TnetByteArray.StringToObject(typeof(System.Collections.Generic.List<AS_TipiDocumento_Corpo>), xml);
            // Loaded objects stand for existing rows, so IsNew is cleared. Without this step, Save
            // would try to INSERT them again.
            objList.ForEach(obj => obj.IsNew = false);
            return objList;
        }
        /// <summary>
        /// Same wrapping as GetBySerialization, but the command runs through
        /// TnetSql.ExecuteScalarNoTimeout.
        /// </summary>
        public static System.Collections.Generic.List<AS_TipiDocumento_Corpo> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new System.Data.SqlClient.SqlCommand(sql));
        }
        /// <summary>
        /// Identical XML wrapping, deserialization and IsNew clearing as GetBySerialization. Only
        /// the execution call differs.
        /// </summary>
        public static System.Collections.Generic.List<AS_TipiDocumento_Corpo> GetBySerializationNoTimeout(System.Data.SqlClient.SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfAS_TipiDocumento_Corpo>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipiDocumento_Corpo'), ELEMENTS), '') + '</ArrayOfAS_TipiDocumento_Corpo>' array";
            string xml = System.Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
            System.Collections.Generic.List<AS_TipiDocumento_Corpo> objList = (System.Collections.Generic.List<AS_TipiDocumento_Corpo>)TnetByteArray.StringToObject(typeof(System.Collections.Generic.List<AS_TipiDocumento_Corpo>), xml);
            objList.ForEach(obj => obj.IsNew = false);
            return objList;
        }
        #endregion
        #region Reader
        /// <summary>
        /// Builds one entity from the reader's current row. Each of the twenty columns is read by
        /// name, so the query must return all of them; a missing column makes the SqlDataReader
        /// indexer throw IndexOutOfRangeException. DBNull values are skipped, which keeps the
        /// constructor defaults.
        /// </summary>
        private static AS_TipiDocumento_Corpo GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
        {
            AS_TipiDocumento_Corpo obj = new AS_TipiDocumento_Corpo();
            if (rd["CodTipoDocumento"] != System.DBNull.Value)
            {
                obj.CodTipoDocumento = System.Convert.ToInt32(rd["CodTipoDocumento"]);
            }
            if (rd["CodCampo"] != System.DBNull.Value)
            {
                obj.CodCampo = System.Convert.ToInt32(rd["CodCampo"]);
            }
            if (rd["Descrizione"] != System.DBNull.Value)
            {
                obj.Descrizione = System.Convert.ToString(rd["Descrizione"]);
            }
            if (rd["Tipo"] != System.DBNull.Value)
            {
                obj.Tipo = System.Convert.ToString(rd["Tipo"]);
            }
            if (rd["Lunghezza"] != System.DBNull.Value)
            {
                obj.Lunghezza = System.Convert.ToInt16(rd["Lunghezza"]);
            }
            if (rd["ProgressivoNumerico"] != System.DBNull.Value)
            {
                obj.ProgressivoNumerico = System.Convert.ToString(rd["ProgressivoNumerico"]);
            }
            if (rd["ProgressivoDataDa"] != System.DBNull.Value)
            {
                obj.ProgressivoDataDa = System.Convert.ToString(rd["ProgressivoDataDa"]);
            }
            if (rd["ProgressivoDataA"] != System.DBNull.Value)
            {
                obj.ProgressivoDataA = System.Convert.ToString(rd["ProgressivoDataA"]);
            }
            if (rd["CampoRottura"] != System.DBNull.Value)
            {
                obj.CampoRottura = System.Convert.ToString(rd["CampoRottura"]);
            }
            if (rd["Obbligatorio"] != System.DBNull.Value)
            {
                obj.Obbligatorio = System.Convert.ToString(rd["Obbligatorio"]);
            }
            if (rd["CampoControlloProgrLottoPrecedenti"] != System.DBNull.Value)
            {
                obj.CampoControlloProgrLottoPrecedenti = System.Convert.ToString(rd["CampoControlloProgrLottoPrecedenti"]);
            }
            if (rd["CodiceMetadatoPostel"] != System.DBNull.Value)
            {
                obj.CodiceMetadatoPostel = System.Convert.ToString(rd["CodiceMetadatoPostel"]);
            }
            if (rd["DataInizioValiditaDocumenti"] != System.DBNull.Value)
            {
                obj.DataInizioValiditaDocumenti = System.Convert.ToString(rd["DataInizioValiditaDocumenti"]);
            }
            if (rd["DataFineValiditaDocumenti"] != System.DBNull.Value)
            {
                obj.DataFineValiditaDocumenti = System.Convert.ToString(rd["DataFineValiditaDocumenti"]);
            }
            if (rd["CodCampoObbligatorietaAlternativa"] != System.DBNull.Value)
            {
                obj.CodCampoObbligatorietaAlternativa = System.Convert.ToInt32(rd["CodCampoObbligatorietaAlternativa"]);
            }
            if (rd["AttributoDocEasy"] != System.DBNull.Value)
            {
                obj.AttributoDocEasy = System.Convert.ToString(rd["AttributoDocEasy"]);
            }
            if (rd["AttributoConservazione"] != System.DBNull.Value)
            {
                obj.AttributoConservazione = System.Convert.ToString(rd["AttributoConservazione"]);
            }
            if (rd["AmmettiSpazio"] != System.DBNull.Value)
            {
                obj.AmmettiSpazio = System.Convert.ToString(rd["AmmettiSpazio"]);
            }
            if (rd["AttributoArancia"] != System.DBNull.Value)
            {
                obj.AttributoArancia = System.Convert.ToString(rd["AttributoArancia"]);
            }
            if (rd["MetadatoDocumentoInformatico"] != System.DBNull.Value)
            {
                obj.MetadatoDocumentoInformatico = System.Convert.ToString(rd["MetadatoDocumentoInformatico"]);
            }
            // Marks the object as an existing row so that a later Save issues an UPDATE.
            obj.IsNew = false;
            return obj;
        }
        #endregion
        #region Collection Base Method
        /// <summary>
        /// Loads every row through GetByDataReader, in whatever order the server returns them.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetAllCollection()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_TipiDocumento_Corpo ");
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// VerificaOrdinamento checks ColsOrder before it is concatenated into the ORDER BY clause.
        /// Invalid text throws ArgumentException before any database call is made.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_TipiDocumento_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// Runs the same unfiltered query but returns the DataTable from TnetSql.ExecuteReader
        /// instead of entities. Neither IsNew nor the constructor defaults apply to its rows.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Corpo");
        }
        /// <summary>
        /// DataTable counterpart of GetAllCollection_Ord, guarded by the same VerificaOrdinamento
        /// check.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        /// <summary>
        /// Accepts a comma-separated list. Each item is a column, optionally prefixed by this
        /// table's name and optionally bracketed, followed by an optional ASC or DESC. For example,
        /// "Descrizione DESC, [AS_TipiDocumento_Corpo].[CodCampo]" passes, while "Descrizione,"
        /// fails because the empty item after the comma has no tokens. Every failure throws
        /// ArgumentException with the parameter name ColsOrder.
        /// </summary>
        private static string VerificaOrdinamento(string colsOrder)
        {
            // Null, empty and whitespace-only input are rejected outright, so there is no unsorted
            // fallback.
            if (string.IsNullOrWhiteSpace(colsOrder))
            {
                throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            // Collects the values of the public const strings in Columns, currently twenty names,
            // as the list of allowed columns.
            System.Collections.Generic.List<string> colonne = typeof(Columns).GetFields(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static).Where(f => f.IsLiteral).Select(f => (string)f.GetRawConstantValue()).ToList();
            foreach (string parte in colsOrder.Split(','))
            {
                // Splitting on whitespace with empty entries removed tolerates extra spaces, tabs
                // and newlines around each item. After the split, only one or two tokens are
                // legal.
                string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, System.StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length == 0 || tokens.Length > 2)
                {
                    throw new System.ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
                }
                string col = tokens[0];
                // Only the last dot separates table from column. For
                // "dbo.AS_TipiDocumento_Corpo.CodCampo", tabella becomes
                // "dbo.AS_TipiDocumento_Corpo", which fails the name comparison.
                int punto = col.LastIndexOf('.');
                if (punto >= 0)
                {
                    // Trim removes brackets only at the ends of the prefix, so
                    // "[AS_TipiDocumento_Corpo]" becomes the bare table name. That name is then
                    // compared without regard to case.
                    string tabella = col.Substring(0, punto).Trim('[', ']');
                    if (!string.Equals(tabella, "AS_TipiDocumento_Corpo", System.StringComparison.OrdinalIgnoreCase))
                    {
                        throw new System.ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
                    }
                    col = col.Substring(punto + 1);
                }
                // Strips one pair of surrounding brackets. "[]" alone is left as it is and then
                // fails the column check.
                if (col.StartsWith("[") && col.EndsWith("]") && col.Length > 2)
                {
                    col = col.Substring(1, col.Length - 2);
                }
                // Column names match without regard to case, so "codcampo" is accepted.
                if (!colonne.Any(c => string.Equals(c, col, System.StringComparison.OrdinalIgnoreCase)))
                {
                    throw new System.ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
                }
                // A second token must be ASC or DESC in any letter case. Longer clauses such as
                // NULLS LAST have already failed the token-count test.
                if (tokens.Length == 2 && !string.Equals(tokens[1], "ASC", System.StringComparison.OrdinalIgnoreCase) && !string.Equals(tokens[1], "DESC", System.StringComparison.OrdinalIgnoreCase))
                {
                    throw new System.ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
                }
            }
            // The original string is returned unchanged, not a normalised form, so the SQL
            // receives the caller's spelling, casing and brackets.
            return colsOrder;
        }
        #endregion
        #region Collection DataReader Method
        /// <summary>
        /// Maps every row of the command's result with GetByReaderRow. Because GetByReaderRow reads
        /// all twenty columns by name, the command must return them; extra columns are ignored.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {
            AS_TipiDocumento_Corpo_Collection rv = new AS_TipiDocumento_Corpo_Collection();
            // Each call opens a connection of its own. Assigning cmd.Connection replaces any
            // connection the caller had already set on the command.
            System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
            System.Data.SqlClient.SqlDataReader rd = null;
            cmd.Connection = conn;
            // Open runs before the try block, so a failure to connect propagates as the original
            // exception, not as the rewrapped System.Exception below.
            conn.Open();
            // The paging total is probed only on the first row, and this flag stops it from being
            // read again for later rows.
            bool pagingInfoRead = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (pagingInfoRead)
                    {
                        pagingInfoRead = false;
                        // If the query lacks a totaleRigheQuery column, or returns it as a type
                        // other than int, the read throws here. The empty catch swallows that and
                        // leaves TotaleRighePerPaginazione at whatever value the collection starts
                        // with.
                        try
                        {
                            rv.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    rv.Add(GetByReaderRow(rd));
                }
                // An empty result yields an empty collection, never null, unlike the custom lookup
                // methods further down.
                return rv;
            }
            catch (System.Data.SqlClient.SqlException e)
            {
                throw new System.Exception(e.Message, e);
            }
            catch (System.Exception e)
            {
                throw new System.Exception(e.Message, e);
            }
            finally
            {
                // Closes the reader before the connection whatever the outcome. The value returned
                // from the try block is still returned.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                conn.Close();
                conn.Dispose();
            }
        }
        #endregion
        #region Load By Pk
        /// <summary>
        /// Filters on both key columns through AS_TipiDocumento_Corpo_Query. Returns the first row
        /// of the result, or null when nothing matches.
        /// </summary>
        public static AS_TipiDocumento_Corpo GetByPk(object par_CodTipoDocumento, object par_CodCampo)
        {
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();
            q.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            q.AddWhereUguale("CodCampo", par_CodCampo);
            AS_TipiDocumento_Corpo_Collection objs = q.GetCollection();
            if (objs.Count > 0)
                return objs[0];
            else
                return null;
        }
        #endregion
        #region Insert, Update, Upsert, Delete
        /// <summary>
        /// Binds all twenty columns as @-named parameters with explicit SQL types: Int for the keys
        /// and CodCampoObbligatorietaAlternativa, SmallInt for Lunghezza and NVarChar for the rest.
        /// A null string, or a nullable without a value, becomes DBNull.Value. Insert and Update
        /// share this parameter set, so a new column must be added here and in both statements.
        /// </summary>
        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {
            System.Data.SqlClient.SqlParameter CodTipoDocumento_par;
            if (!_CodTipoDocumento.HasValue)
            {
                CodTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@CodTipoDocumento", System.DBNull.Value);
            }
            else
            {
                CodTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
            }
            CodTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(CodTipoDocumento_par);
            System.Data.SqlClient.SqlParameter CodCampo_par;
            if (!_CodCampo.HasValue)
            {
                CodCampo_par = new System.Data.SqlClient.SqlParameter("@CodCampo", System.DBNull.Value);
            }
            else
            {
                CodCampo_par = new System.Data.SqlClient.SqlParameter("@CodCampo", _CodCampo);
            }
            CodCampo_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(CodCampo_par);
            System.Data.SqlClient.SqlParameter Descrizione_par;
            if (_Descrizione == null)
            {
                Descrizione_par = new System.Data.SqlClient.SqlParameter("@Descrizione", System.DBNull.Value);
            }
            else
            {
                Descrizione_par = new System.Data.SqlClient.SqlParameter("@Descrizione", _Descrizione);
            }
            Descrizione_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Descrizione_par);
            System.Data.SqlClient.SqlParameter Tipo_par;
            if (_Tipo == null)
            {
                Tipo_par = new System.Data.SqlClient.SqlParameter("@Tipo", System.DBNull.Value);
            }
            else
            {
                Tipo_par = new System.Data.SqlClient.SqlParameter("@Tipo", _Tipo);
            }
            Tipo_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Tipo_par);
            System.Data.SqlClient.SqlParameter Lunghezza_par;
            if (!_Lunghezza.HasValue)
            {
                Lunghezza_par = new System.Data.SqlClient.SqlParameter("@Lunghezza", System.DBNull.Value);
            }
            else
            {
                Lunghezza_par = new System.Data.SqlClient.SqlParameter("@Lunghezza", _Lunghezza);
            }
            Lunghezza_par.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(Lunghezza_par);
            System.Data.SqlClient.SqlParameter ProgressivoNumerico_par;
            if (_ProgressivoNumerico == null)
            {
                ProgressivoNumerico_par = new System.Data.SqlClient.SqlParameter("@ProgressivoNumerico", System.DBNull.Value);
            }
            else
            {
                ProgressivoNumerico_par = new System.Data.SqlClient.SqlParameter("@ProgressivoNumerico", _ProgressivoNumerico);
            }
            ProgressivoNumerico_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(ProgressivoNumerico_par);
            System.Data.SqlClient.SqlParameter ProgressivoDataDa_par;
            if (_ProgressivoDataDa == null)
            {
                ProgressivoDataDa_par = new System.Data.SqlClient.SqlParameter("@ProgressivoDataDa", System.DBNull.Value);
            }
            else
            {
                ProgressivoDataDa_par = new System.Data.SqlClient.SqlParameter("@ProgressivoDataDa", _ProgressivoDataDa);
            }
            ProgressivoDataDa_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(ProgressivoDataDa_par);
            System.Data.SqlClient.SqlParameter ProgressivoDataA_par;
            if (_ProgressivoDataA == null)
            {
                ProgressivoDataA_par = new System.Data.SqlClient.SqlParameter("@ProgressivoDataA", System.DBNull.Value);
            }
            else
            {
                ProgressivoDataA_par = new System.Data.SqlClient.SqlParameter("@ProgressivoDataA", _ProgressivoDataA);
            }
            ProgressivoDataA_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(ProgressivoDataA_par);
            System.Data.SqlClient.SqlParameter CampoRottura_par;
            if (_CampoRottura == null)
            {
                CampoRottura_par = new System.Data.SqlClient.SqlParameter("@CampoRottura", System.DBNull.Value);
            }
            else
            {
                CampoRottura_par = new System.Data.SqlClient.SqlParameter("@CampoRottura", _CampoRottura);
            }
            CampoRottura_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(CampoRottura_par);
            System.Data.SqlClient.SqlParameter Obbligatorio_par;
            if (_Obbligatorio == null)
            {
                Obbligatorio_par = new System.Data.SqlClient.SqlParameter("@Obbligatorio", System.DBNull.Value);
            }
            else
            {
                Obbligatorio_par = new System.Data.SqlClient.SqlParameter("@Obbligatorio", _Obbligatorio);
            }
            Obbligatorio_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Obbligatorio_par);
            System.Data.SqlClient.SqlParameter CampoControlloProgrLottoPrecedenti_par;
            if (_CampoControlloProgrLottoPrecedenti == null)
            {
                CampoControlloProgrLottoPrecedenti_par = new System.Data.SqlClient.SqlParameter("@CampoControlloProgrLottoPrecedenti", System.DBNull.Value);
            }
            else
            {
                CampoControlloProgrLottoPrecedenti_par = new System.Data.SqlClient.SqlParameter("@CampoControlloProgrLottoPrecedenti", _CampoControlloProgrLottoPrecedenti);
            }
            CampoControlloProgrLottoPrecedenti_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(CampoControlloProgrLottoPrecedenti_par);
            System.Data.SqlClient.SqlParameter CodiceMetadatoPostel_par;
            if (_CodiceMetadatoPostel == null)
            {
                CodiceMetadatoPostel_par = new System.Data.SqlClient.SqlParameter("@CodiceMetadatoPostel", System.DBNull.Value);
            }
            else
            {
                CodiceMetadatoPostel_par = new System.Data.SqlClient.SqlParameter("@CodiceMetadatoPostel", _CodiceMetadatoPostel);
            }
            CodiceMetadatoPostel_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(CodiceMetadatoPostel_par);
            System.Data.SqlClient.SqlParameter DataInizioValiditaDocumenti_par;
            if (_DataInizioValiditaDocumenti == null)
            {
                DataInizioValiditaDocumenti_par = new System.Data.SqlClient.SqlParameter("@DataInizioValiditaDocumenti", System.DBNull.Value);
            }
            else
            {
                DataInizioValiditaDocumenti_par = new System.Data.SqlClient.SqlParameter("@DataInizioValiditaDocumenti", _DataInizioValiditaDocumenti);
            }
            DataInizioValiditaDocumenti_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(DataInizioValiditaDocumenti_par);
            System.Data.SqlClient.SqlParameter DataFineValiditaDocumenti_par;
            if (_DataFineValiditaDocumenti == null)
            {
                DataFineValiditaDocumenti_par = new System.Data.SqlClient.SqlParameter("@DataFineValiditaDocumenti", System.DBNull.Value);
            }
            else
            {
                DataFineValiditaDocumenti_par = new System.Data.SqlClient.SqlParameter("@DataFineValiditaDocumenti", _DataFineValiditaDocumenti);
            }
            DataFineValiditaDocumenti_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(DataFineValiditaDocumenti_par);
            System.Data.SqlClient.SqlParameter CodCampoObbligatorietaAlternativa_par;
            if (!_CodCampoObbligatorietaAlternativa.HasValue)
            {
                CodCampoObbligatorietaAlternativa_par = new System.Data.SqlClient.SqlParameter("@CodCampoObbligatorietaAlternativa", System.DBNull.Value);
            }
            else
            {
                CodCampoObbligatorietaAlternativa_par = new System.Data.SqlClient.SqlParameter("@CodCampoObbligatorietaAlternativa", _CodCampoObbligatorietaAlternativa);
            }
            CodCampoObbligatorietaAlternativa_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(CodCampoObbligatorietaAlternativa_par);
            System.Data.SqlClient.SqlParameter AttributoDocEasy_par;
            if (_AttributoDocEasy == null)
            {
                AttributoDocEasy_par = new System.Data.SqlClient.SqlParameter("@AttributoDocEasy", System.DBNull.Value);
            }
            else
            {
                AttributoDocEasy_par = new System.Data.SqlClient.SqlParameter("@AttributoDocEasy", _AttributoDocEasy);
            }
            AttributoDocEasy_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(AttributoDocEasy_par);
            System.Data.SqlClient.SqlParameter AttributoConservazione_par;
            if (_AttributoConservazione == null)
            {
                AttributoConservazione_par = new System.Data.SqlClient.SqlParameter("@AttributoConservazione", System.DBNull.Value);
            }
            else
            {
                AttributoConservazione_par = new System.Data.SqlClient.SqlParameter("@AttributoConservazione", _AttributoConservazione);
            }
            AttributoConservazione_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(AttributoConservazione_par);
            System.Data.SqlClient.SqlParameter AmmettiSpazio_par;
            if (_AmmettiSpazio == null)
            {
                AmmettiSpazio_par = new System.Data.SqlClient.SqlParameter("@AmmettiSpazio", System.DBNull.Value);
            }
            else
            {
                AmmettiSpazio_par = new System.Data.SqlClient.SqlParameter("@AmmettiSpazio", _AmmettiSpazio);
            }
            AmmettiSpazio_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(AmmettiSpazio_par);
            System.Data.SqlClient.SqlParameter AttributoArancia_par;
            if (_AttributoArancia == null)
            {
                AttributoArancia_par = new System.Data.SqlClient.SqlParameter("@AttributoArancia", System.DBNull.Value);
            }
            else
            {
                AttributoArancia_par = new System.Data.SqlClient.SqlParameter("@AttributoArancia", _AttributoArancia);
            }
            AttributoArancia_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(AttributoArancia_par);
            System.Data.SqlClient.SqlParameter MetadatoDocumentoInformatico_par;
            if (_MetadatoDocumentoInformatico == null)
            {
                MetadatoDocumentoInformatico_par = new System.Data.SqlClient.SqlParameter("@MetadatoDocumentoInformatico", System.DBNull.Value);
            }
            else
            {
                MetadatoDocumentoInformatico_par = new System.Data.SqlClient.SqlParameter("@MetadatoDocumentoInformatico", _MetadatoDocumentoInformatico);
            }
            MetadatoDocumentoInformatico_par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(MetadatoDocumentoInformatico_par);
        }
        /// <summary>
        /// Runs Verifica first, so an overlong string throws before any command exists. The
        /// returned command has no connection; Insert hands it to TnetSql.ExecuteNonQuery.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetInsertCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_TipiDocumento_Corpo(CodTipoDocumento, CodCampo, Descrizione, Tipo, Lunghezza, ProgressivoNumerico, ProgressivoDataDa, ProgressivoDataA, CampoRottura, Obbligatorio, CampoControlloProgrLottoPrecedenti, CodiceMetadatoPostel, DataInizioValiditaDocumenti, DataFineValiditaDocumenti, CodCampoObbligatorietaAlternativa, AttributoDocEasy, AttributoConservazione, AmmettiSpazio, AttributoArancia, MetadatoDocumentoInformatico) VALUES (@CodTipoDocumento, @CodCampo, @Descrizione, @Tipo, @Lunghezza, @ProgressivoNumerico, @ProgressivoDataDa, @ProgressivoDataA, @CampoRottura, @Obbligatorio, @CampoControlloProgrLottoPrecedenti, @CodiceMetadatoPostel, @DataInizioValiditaDocumenti, @DataFineValiditaDocumenti, @CodCampoObbligatorietaAlternativa, @AttributoDocEasy, @AttributoConservazione, @AmmettiSpazio, @AttributoArancia, @MetadatoDocumentoInformatico)";
            return cmd;
        }
        /// <summary>
        /// Executes the INSERT through TnetSql.ExecuteNonQuery and returns its result. IsNew is not
        /// changed here.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        /// <summary>
        /// All non-key columns are overwritten with the current field values, nulls included, so a
        /// partly filled object clears every column it left unset. The keys appear only in the
        /// WHERE clause.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetUpdateCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            // A null key is bound as DBNull, and "= NULL" matches no row under SQL Server's
            // default ANSI_NULLS setting, so nothing is updated in that case.
            cmd.CommandText = "UPDATE AS_TipiDocumento_Corpo SET Descrizione = @Descrizione,Tipo = @Tipo,Lunghezza = @Lunghezza,ProgressivoNumerico = @ProgressivoNumerico,ProgressivoDataDa = @ProgressivoDataDa,ProgressivoDataA = @ProgressivoDataA,CampoRottura = @CampoRottura,Obbligatorio = @Obbligatorio,CampoControlloProgrLottoPrecedenti = @CampoControlloProgrLottoPrecedenti,CodiceMetadatoPostel = @CodiceMetadatoPostel,DataInizioValiditaDocumenti = @DataInizioValiditaDocumenti,DataFineValiditaDocumenti = @DataFineValiditaDocumenti,CodCampoObbligatorietaAlternativa = @CodCampoObbligatorietaAlternativa,AttributoDocEasy = @AttributoDocEasy,AttributoConservazione = @AttributoConservazione,AmmettiSpazio = @AmmettiSpazio,AttributoArancia = @AttributoArancia,MetadatoDocumentoInformatico = @MetadatoDocumentoInformatico WHERE CodTipoDocumento = @CodTipoDocumento AND CodCampo = @CodCampo";
            return cmd;
        }
        /// <summary>
        /// Returns what TnetSql.ExecuteNonQuery returns. This code raises no error of its own when
        /// no row matches the key.
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        /// <summary>
        /// Binds only the two key parameters and skips Verifica, since no other column is sent.
        /// Null keys match no row, as in the UPDATE.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter CodTipoDocumento_par;
            if (!_CodTipoDocumento.HasValue)
            {
                CodTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@CodTipoDocumento", System.DBNull.Value);
            }
            else
            {
                CodTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
            }
            CodTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(CodTipoDocumento_par);
            System.Data.SqlClient.SqlParameter CodCampo_par;
            if (!_CodCampo.HasValue)
            {
                CodCampo_par = new System.Data.SqlClient.SqlParameter("@CodCampo", System.DBNull.Value);
            }
            else
            {
                CodCampo_par = new System.Data.SqlClient.SqlParameter("@CodCampo", _CodCampo);
            }
            CodCampo_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(CodCampo_par);
            cmd.CommandText = "DELETE AS_TipiDocumento_Corpo WHERE CodTipoDocumento = @CodTipoDocumento AND CodCampo = @CodCampo";
            return cmd;
        }
        /// <summary>
        /// Runs whatever IsNew holds and leaves IsNew unchanged.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        /// <summary>
        /// Chooses INSERT for new objects and UPDATE for loaded ones. Insert does not clear IsNew,
        /// so calling Save twice on a newly built object issues two INSERTs unless IsNew is set to
        /// false in between.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }
        /// <summary>
        /// Makes the same choice as Save without executing anything. The command has no connection,
        /// so the caller must attach one before running it.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }
        #endregion
        #region TnProperty
        /// <summary>
        /// Enforces the string length limits that GetLength reports. Fields are checked in
        /// declaration order, and a System.Exception is thrown for the first violation only. Null
        /// and empty strings are skipped, and numeric fields are not checked. For example, a
        /// 51-character Descrizione throws while a 50-character one passes, and Tipo "AB" throws
        /// because its limit is 1.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(this._Descrizione))
            {
                if (this._Descrizione.Length > 50)
                {
                    throw new System.Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._Tipo))
            {
                if (this._Tipo.Length > 1)
                {
                    throw new System.Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._ProgressivoNumerico))
            {
                if (this._ProgressivoNumerico.Length > 1)
                {
                    throw new System.Exception("Campo ProgressivoNumerico: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._ProgressivoDataDa))
            {
                if (this._ProgressivoDataDa.Length > 1)
                {
                    throw new System.Exception("Campo ProgressivoDataDa: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._ProgressivoDataA))
            {
                if (this._ProgressivoDataA.Length > 1)
                {
                    throw new System.Exception("Campo ProgressivoDataA: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._CampoRottura))
            {
                if (this._CampoRottura.Length > 1)
                {
                    throw new System.Exception("Campo CampoRottura: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._Obbligatorio))
            {
                if (this._Obbligatorio.Length > 1)
                {
                    throw new System.Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._CampoControlloProgrLottoPrecedenti))
            {
                if (this._CampoControlloProgrLottoPrecedenti.Length > 1)
                {
                    throw new System.Exception("Campo CampoControlloProgrLottoPrecedenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._CodiceMetadatoPostel))
            {
                if (this._CodiceMetadatoPostel.Length > 10)
                {
                    throw new System.Exception("Campo CodiceMetadatoPostel: la lunghezza eccede i 10 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._DataInizioValiditaDocumenti))
            {
                if (this._DataInizioValiditaDocumenti.Length > 1)
                {
                    throw new System.Exception("Campo DataInizioValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._DataFineValiditaDocumenti))
            {
                if (this._DataFineValiditaDocumenti.Length > 1)
                {
                    throw new System.Exception("Campo DataFineValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._AttributoDocEasy))
            {
                if (this._AttributoDocEasy.Length > 200)
                {
                    throw new System.Exception("Campo AttributoDocEasy: la lunghezza eccede i 200 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._AttributoConservazione))
            {
                if (this._AttributoConservazione.Length > 200)
                {
                    throw new System.Exception("Campo AttributoConservazione: la lunghezza eccede i 200 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._AmmettiSpazio))
            {
                if (this._AmmettiSpazio.Length > 1)
                {
                    throw new System.Exception("Campo AmmettiSpazio: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._AttributoArancia))
            {
                if (this._AttributoArancia.Length > 200)
                {
                    throw new System.Exception("Campo AttributoArancia: la lunghezza eccede i 200 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._MetadatoDocumentoInformatico))
            {
                if (this._MetadatoDocumentoInformatico.Length > 200)
                {
                    throw new System.Exception("Campo MetadatoDocumentoInformatico: la lunghezza eccede i 200 caratteri consentiti");
                }
            }
        }
        /// <summary>
        /// Returns the maximum length of the string columns that Verifica checks, matching names
        /// exactly and with case. A limit changed here must also be changed in Verifica, which
        /// holds its own copy of each number.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Descrizione")
            {
                return 50;
            }
            if (campo == "Tipo")
            {
                return 1;
            }
            if (campo == "ProgressivoNumerico")
            {
                return 1;
            }
            if (campo == "ProgressivoDataDa")
            {
                return 1;
            }
            if (campo == "ProgressivoDataA")
            {
                return 1;
            }
            if (campo == "CampoRottura")
            {
                return 1;
            }
            if (campo == "Obbligatorio")
            {
                return 1;
            }
            if (campo == "CampoControlloProgrLottoPrecedenti")
            {
                return 1;
            }
            if (campo == "CodiceMetadatoPostel")
            {
                return 10;
            }
            if (campo == "DataInizioValiditaDocumenti")
            {
                return 1;
            }
            if (campo == "DataFineValiditaDocumenti")
            {
                return 1;
            }
            if (campo == "AttributoDocEasy")
            {
                return 200;
            }
            if (campo == "AttributoConservazione")
            {
                return 200;
            }
            if (campo == "AmmettiSpazio")
            {
                return 1;
            }
            if (campo == "AttributoArancia")
            {
                return 200;
            }
            if (campo == "MetadatoDocumentoInformatico")
            {
                return 200;
            }
            // Any other name returns -1, including the numeric columns and differently cased names
            // such as "descrizione".
            return -1;
        }
        #endregion
        #region Custom Methods
        /// <summary>
        /// Returns false and fills errore when the document type has no body row for some mandatory
        /// metadata, and true otherwise. The query takes each name in
        /// AS_MetadatiDocumentoInformatico with Obbligatorio = 'S' that no body row of this type
        /// carries. It skips names starting with Soggetto, and skips
        /// DatiDiRegistrazione.NumeroDocumento when the AS_TipiDocumento_Testata row with this
        /// Codice has LUL = 'S'.
        /// </summary>
        public static bool chekTipoDocumentoAndMetadatiObbligatori(object par_CodTipoDocumento, ref string errore)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT        M.[MetadatoDocumentoInformatico]    FROM[AS_MetadatiDocumentoInformatico] M   where[MetadatoDocumentoInformatico]  not in (select MetadatoDocumentoInformatico From AS_TipiDocumento_Corpo c  where c.CodTipoDocumento = @codice) and M.[Obbligatorio]= 'S'  and M.[MetadatoDocumentoInformatico] not like 'Soggetto%'   and M.MetadatoDocumentoInformatico not in    (select 'DatiDiRegistrazione.NumeroDocumento' from AS_TipiDocumento_Testata t where t.Codice = @codice and t.LUL = 'S')");
            // The same @codice value serves as CodTipoDocumento in the body table and as Codice in
            // the header table.
            System.Data.SqlClient.SqlParameter codice_par = new System.Data.SqlClient.SqlParameter("@codice", par_CodTipoDocumento);
            codice_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codice_par);

            var rv = TnetSql.ExecuteReader(cmd);

            // A null table and an empty one both count as success, and errore is then left exactly
            // as the caller passed it.
            if (rv != null && rv.Rows.Count > 0)
            {
                // errore is replaced, not appended to. For example, two missing names produce the
                // heading line followed by each name, with every line ending in
                // Environment.NewLine.
                errore = "Valorizzare i metadati del documento informatico:" + System.Environment.NewLine;
                foreach (System.Data.DataRow row in rv.Rows)
                {
                    // A DBNull cell converts to an empty string, which adds an empty line.
                    errore += row["MetadatoDocumentoInformatico"]?.ToString() + System.Environment.NewLine;
                }
                return false;
            }
            else
            {
                return true;
            }
        }
        /// <summary>
        /// Returns the body rows of the type whose MetadatoDocumentoInformatico matches the LIKE
        /// pattern Soggetto%, the same names the mandatory-metadata check leaves out. An empty
        /// result comes back as null, not as an empty collection, so callers must test for null.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetByCodTipoDocumentoAndSoggetti(object par_CodTipoDocumento)
        {
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();
            q.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            q.AddWhereLike("MetadatoDocumentoInformatico", "Soggetto%");
            AS_TipiDocumento_Corpo_Collection objs = q.GetCollection();
            if (objs.Count > 0)
                return objs;
            else
                return null;
        }
        /// <summary>
        /// Returns all body rows of the given document type, or null when there are none.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetByCodice(object par_CodTipoDocumento)
        {
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();
            q.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            AS_TipiDocumento_Corpo_Collection objs = q.GetCollection();
            if (objs.Count > 0)
                return objs;
            else
                return null;
        }
        /// <summary>
        /// Returns the first row with the given document type and AttributoConservazione, or null.
        /// If several rows share the value, which one comes first depends on the order the query
        /// returns.
        /// </summary>
        public static AS_TipiDocumento_Corpo GetByCodiceAttributoConservazione(object par_CodTipoDocumento, object par_AttributoConservazione)
        {
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();
            q.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            q.AddWhereUguale("AttributoConservazione", par_AttributoConservazione);
            AS_TipiDocumento_Corpo_Collection objs = q.GetCollection();
            if (objs.Count > 0)
                return objs[0];
            else
                return null;
        }
        /// <summary>
        /// Returns the rows of the type that share the given CodCampoObbligatorietaAlternativa
        /// value, or null when there are none.
        /// </summary>
        public static AS_TipiDocumento_Corpo_Collection GetByCodiceObbligatorieta(object par_CodTipoDocumento, object par_CodCampoObbligatorietaAlternativa)
        {
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();
            q.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            q.AddWhereUguale("CodCampoObbligatorietaAlternativa", par_CodCampoObbligatorietaAlternativa);
            AS_TipiDocumento_Corpo_Collection objs = q.GetCollection();
            if (objs.Count > 0)
                return objs;
            else
                return null;
        }
        /// <summary>
        /// Maps each CodCampoCategoria of a category to the Descrizione of the body field it points
        /// to. AS_CampiCategorie is joined to the body on CodCampoTipoDocumento = CodCampo and
        /// narrowed to the document type in WHERE. StrutturaProspettive matches CodScheda to the
        /// category and numCampo to CodCampoCategoria, and supplies posizione for sorting. With
        /// DISTINCT, SQL Server requires ORDER BY columns to appear in the select list, so
        /// posizione is selected even though it is never read.
        /// </summary>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumento(object codCategoria, object codTipoDocumento)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(" SELECT  distinct  AS_TipiDocumento_Corpo.Descrizione, AS_CampiCategorie.CodCampoCategoria , StrutturaProspettive.posizione " +
            "  FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  " +
            "  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo " +
            "  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento " +
            "  order by StrutturaProspettive.posizione");

            // Both parameters are typed Int, so the object arguments must convert to integers when
            // the command runs.
            System.Data.SqlClient.SqlParameter codCategoria_par = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            codCategoria_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codCategoria_par);
            System.Data.SqlClient.SqlParameter codTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            codTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codTipoDocumento_par);
            // ToDictionary throws ArgumentException if one CodCampoCategoria appears in two rows.
            // DISTINCT does not prevent this when the rows differ in Descrizione or posizione. A
            // NULL Descrizione makes the string cast throw InvalidCastException, and
            // CodCampoCategoria must be an int column for the unboxing cast to work.
            return TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr => new { key = (int)dr["CodCampoCategoria"], value = (string)dr["Descrizione"] }).ToDictionary(kvp => kvp.key, kvp => kvp.value);
        }
        /// <summary>
        /// Uses the same joins and filter as the previous method, but the value is
        /// AttributoDocEasy, aliased as Descrizione so that the shared lambda can read it.
        /// </summary>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(object codCategoria, object codTipoDocumento)
        {
            // CodCampo is part of the DISTINCT row here. Two body fields linked to the same
            // CodCampoCategoria therefore give two rows with one key, and building the dictionary
            // throws.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(" SELECT  distinct StrutturaProspettive.posizione, AS_TipiDocumento_Corpo.AttributoDocEasy as Descrizione, AS_CampiCategorie.CodCampoCategoria , AS_TipiDocumento_Corpo.CodCampo " +
            "  FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  " +
            "  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo " +
            "  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento " +
            "  order by StrutturaProspettive.posizione");

            System.Data.SqlClient.SqlParameter codCategoria_par = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            codCategoria_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codCategoria_par);
            System.Data.SqlClient.SqlParameter codTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            codTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codTipoDocumento_par);
            // AttributoDocEasy is null by default on new objects, so any such row that reaches
            // this cast throws InvalidCastException.
            return TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr => new { key = (int)dr["CodCampoCategoria"], value = (string)dr["Descrizione"] }).ToDictionary(kvp => kvp.key, kvp => kvp.value);
        }
        /// <summary>
        /// Same shape, ordered by CodCampo. The value comes from an AttributoFenberia column, which
        /// this class neither maps nor validates.
        /// </summary>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoFenberia(object codCategoria, object codTipoDocumento)
        {
            // Because ORDER BY uses CodCampo, posizione is not selected, and StrutturaProspettive
            // only restricts which category fields appear.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(" SELECT  distinct  AS_TipiDocumento_Corpo.AttributoFenberia as Descrizione, AS_CampiCategorie.CodCampoCategoria , AS_TipiDocumento_Corpo.CodCampo " +
            "  FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  " +
            "  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo " +
            "  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento " +
            "  order by AS_TipiDocumento_Corpo.CodCampo");

            System.Data.SqlClient.SqlParameter codCategoria_par = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            codCategoria_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codCategoria_par);
            System.Data.SqlClient.SqlParameter codTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            codTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codTipoDocumento_par);
            // Duplicate CodCampoCategoria keys and NULL values fail the dictionary build here as
            // they do in the other variants.
            return TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr => new { key = (int)dr["CodCampoCategoria"], value = (string)dr["Descrizione"] }).ToDictionary(kvp => kvp.key, kvp => kvp.value);
        }

        /// <summary>
        /// Same joins and filter again, with the value taken from AttributoArancia, which this
        /// class maps and caps at 200 characters. Rows are ordered by CodCampo, as in the Fenberia
        /// variant.
        /// </summary>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoArancia(object codCategoria, object codTipoDocumento)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(" SELECT  distinct  AS_TipiDocumento_Corpo.AttributoArancia as Descrizione, AS_CampiCategorie.CodCampoCategoria , AS_TipiDocumento_Corpo.CodCampo " +
            "  FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  " +
            "  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo " +
            "  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento " +
            "  order by AS_TipiDocumento_Corpo.CodCampo");

            System.Data.SqlClient.SqlParameter codCategoria_par = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            codCategoria_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codCategoria_par);
            System.Data.SqlClient.SqlParameter codTipoDocumento_par = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            codTipoDocumento_par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(codTipoDocumento_par);
            // AttributoArancia is null by default on new objects, so rows saved without it make
            // the string cast throw.
            return TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr => new { key = (int)dr["CodCampoCategoria"], value = (string)dr["Descrizione"] }).ToDictionary(kvp => kvp.key, kvp => kvp.value);
        }
        #endregion
    }
}
