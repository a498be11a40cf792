/*
 * Reads and writes rows of DIFF_Link_CampiOggetto_CampiCategoria, each matched in update, delete
 * and GetByPk on company, object, object type, category, category field number, series and
 * register, and carrying NomeCampoBus. Static readers build SQL and pass it either to
 * GetByDataReader, which opens its own connection and turns each row into an instance through
 * GetByReaderRow, or to TnetSql for a DataTable. Instance methods build insert, update and delete
 * commands from the fields, and IsNew chooses between insert and update. Two copy methods replace
 * a target company's rows here and in DIFF_LinkOggettiCategorie with a source company's rows.
 */
namespace Lanveren.Model.DB {
    using System;
    using System.Data.SqlClient;
    using Lanveren.BusinessObject.Utilities.Utility;
    
    
    public class DIFF_Link_CampiOggetto_CampiCategoria : EntityGeneric {
        
        #region Private Fields 
        
        /// <summary>
        /// Backing fields for the eight mapped columns. CodCategoria and CodiceCampoBed are
        /// nullable ints, so a NULL read from the database leaves them null instead of 0;
        /// NN_CodCategoria and NN_CodiceCampoBed give the 0-based view.
        /// </summary>
        private string _AziendaBusiness;         private string _CodOggetto;         private string _TipologiaOggetto;         private Nullable<int> _CodCategoria;         private string _NomeCampoBus;         private Nullable<int> _CodiceCampoBed;         private string _Serie;     private string _Registro; 
        /// IsNew rappresenta lo stato dell'entità, se true significa
        /// che l'oggetto non rappresenta una riga di tabella
        /// </summary>
        private bool _IsNew;
        #endregion
        
        #region strutture per il ciclo della classe 
        /// <summary>
        /// Struttura contenente i possibili valori di ordinamento 
        /// </summary>
        public struct Columns {
            
            /// <summary>
            /// Each constant is the literal SQL column name, so it serves both as a filter key in
            /// GetByPk and as an allowed ORDER BY term in ColonneOrdinabili.
            /// </summary>
            public const string AziendaBusiness = "AziendaBusiness";
            
            public const string CodOggetto = "CodOggetto";
            
            public const string TipologiaOggetto = "TipologiaOggetto";
            
            public const string CodCategoria = "CodCategoria";
            
            public const string NomeCampoBus = "NomeCampoBus";
            
            public const string CodiceCampoBed = "CodiceCampoBed";
            
            public const string Serie = "Serie";
            
            public const string Registro = "Registro"; } 
        #endregion 
        #region factory methods 

        /// <summary>
        /// Binds a string filter and turns null into an empty string, so a null argument matches
        /// rows holding '' and never rows whose column is NULL. AddWithValue infers the parameter
        /// type from the value, which for a string is nvarchar.
        /// </summary>
        private static void AddStringParameter(SqlCommand cmd, string name, string value) {
            cmd.Parameters.AddWithValue(name, value ?? string.Empty);
        }

        /// <summary>
        /// Factory method per referenziare i dati di tabella in una collection di 
        /// tipo DIFF_Link_CampiOggetto_CampiCategoria_Collection 
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByAziendaBusCodOggetto(object AziendaBus, object CodOggettoBus, string TipologiaOggetto, Nullable<int> codiceCategoria, string serie) {
            // Filters by company, object and object type, optionally by category, and always by
            // series. Company and object arrive as object and pass through Convert.ToString, which
            // gives an empty string for null.
            string query = "SELECT *  " + 
                "FROM DIFF_Link_CampiOggetto_CampiCategoria  " + 
                "WHERE AziendaBusiness = @AziendaBusiness " + 
                "AND CodOggetto = @CodOggetto " + 
                "AND TipologiaOggetto = @TipologiaOggetto";
            // Category is written into the SQL text as an integer literal rather than bound, and
            // only when it has a value: for 12 the text gains " AND CodCategoria = 12", while null
            // leaves category out of the filter so rows of every category match.
            if (codiceCategoria.HasValue) {
                query = query + " AND CodCategoria = " + codiceCategoria.ToString();
            }
            // Serie is appended after the optional category test, so the WHERE clause stays well
            // formed whether or not that test was added.
            query = query + " AND Serie = @Serie";
            SqlCommand cmd = new SqlCommand(query);
            AddStringParameter(cmd, "@AziendaBusiness", Convert.ToString(AziendaBus));
            AddStringParameter(cmd, "@CodOggetto", Convert.ToString(CodOggettoBus));
            AddStringParameter(cmd, "@TipologiaOggetto", TipologiaOggetto);
            AddStringParameter(cmd, "@Serie", serie);
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Works like the overload above but also filters on Registro, takes the category as an
        /// untyped object, and puts series and register in the fixed part of the query.
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByAziendaBusCodOggetto(object AziendaBus, object CodOggettoBus, object codiceCategoria, string tipologiaOggetto, string serie, string registro)
        {
            string query = "SELECT *  " +
                "FROM DIFF_Link_CampiOggetto_CampiCategoria  " +
                "WHERE AziendaBusiness = @AziendaBusiness " +
                "AND CodOggetto = @CodOggetto " +
                "AND Serie = @Serie " +
                "AND Registro = @Registro " + 
                "AND TipologiaOggetto = @TipologiaOggetto";

            if (codiceCategoria != null)
            {
                // Convert.ToInt32 accepts an int, a numeric string or other convertible values. A
                // string such as "abc" throws FormatException before any query is built.
                // DBNull.Value is not null here, so it passes this test and reaches the
                // conversion.
                query = query + " AND CodCategoria = " + Convert.ToInt32(codiceCategoria).ToString();
            }
          
            SqlCommand cmd = new SqlCommand(query);
            AddStringParameter(cmd, "@AziendaBusiness", Convert.ToString(AziendaBus));
            AddStringParameter(cmd, "@CodOggetto", Convert.ToString(CodOggettoBus));
            AddStringParameter(cmd, "@Serie", serie);
            AddStringParameter(cmd, "@Registro", registro);
            AddStringParameter(cmd, "@TipologiaOggetto", tipologiaOggetto);
            return GetByDataReader(cmd);
        }
        
        /// <summary>
        /// Returns one column of select-list fragments, built by joining each link row to
        /// StrutturaProspettive on category and field number. For a StrutturaProspettive.nome of
        /// Data and a NomeCampoBus of DtDoc, the row holds "[Data] as DtDoc".
        /// </summary>
        public static System.Data.DataTable GetByAziendaBusCodOggetto_GETCAMPIBUSBED(object AziendaBus, object CodOggettoBus,  object codiceCategoria, string tipologiaOggetto, string serie, string registro) {
            // Category is not optional here: Convert.ToInt32 turns a null argument into 0, so null
            // filters on CodCategoria = 0.
            SqlCommand cmd = new SqlCommand("SELECT  " + 
                        "\'[\'+    StrutturaProspettive.nome+\'] as \'+  NomeCampoBus " + 
                        "  FROM DIFF_Link_CampiOggetto_CampiCategoria   " +
                        " inner join StrutturaProspettive on       DIFF_Link_CampiOggetto_CampiCategoria.CodCategoria = StrutturaProspettive.CodScheda " + 
                        "     and DIFF_Link_CampiOggetto_CampiCategoria.CodiceCampoBed = StrutturaProspettive.NumCampo WHERE AziendaBusiness = @AziendaBusiness " + 
                        "AND CodOggetto = @CodOggetto " + 
                        "AND Serie = @Serie " + 
                        "AND Registro = @Registro " + 
                        "AND TipologiaOggetto = @TipologiaOggetto " +
                        "AND CodCategoria = "+Convert.ToInt32(codiceCategoria).ToString());
            AddStringParameter(cmd, "@AziendaBusiness", Convert.ToString(AziendaBus));
            AddStringParameter(cmd, "@CodOggetto", Convert.ToString(CodOggettoBus));
            AddStringParameter(cmd, "@Serie", serie);
            AddStringParameter(cmd, "@Registro", registro);
            AddStringParameter(cmd, "@TipologiaOggetto", tipologiaOggetto);
            // The result comes back as a DataTable from TnetSql rather than as entities, since its
            // single computed column does not carry the columns GetByReaderRow reads.
            return TnetSql.ExecuteReader(cmd);
        }
        
        /// <summary>
        /// Metodo che rimuove le associazioni campi scheda ad un oggetto e le rimpiazza con quelle di un altro oggetto 
        /// </summary>
        public static bool DuplicaAssociazioniOggettoAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, string codiceOggetto) {
            string errore = string.Empty;
            bool result = true;
            try {
                // All four commands are collected first and then run together by
                // TnetSql.ExecuteTransaction. Their order matters: the destination rows must be
                // gone before the copies are inserted, otherwise existing destination links would
                // remain beside the new copies.
                TnetSqlCommandCollection transaction = new TnetSqlCommandCollection();
                // Clears the destination company's field links for this object across every object
                // type, category, series and register, not only the ones present in the source.
                SqlCommand delteCmd = new SqlCommand("DELETE DIFF_Link_CampiOggetto_CampiCategoria  " + 
                        "WHERE AziendaBusiness = @AziendaBusinessDestinazione " + 
                        "AND CodOggetto = @CodOggetto");
                AddStringParameter(delteCmd, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(delteCmd, "@CodOggetto", codiceOggetto);
                transaction.AddCommand(delteCmd);

                // The same clearing is applied to DIFF_LinkOggettiCategorie, so both tables end up
                // holding the source's set for this object.
                SqlCommand delteCmdlnk = new SqlCommand("DELETE FROM DIFF_LinkOggettiCategorie "+"WHERE AziendaBusiness = @AziendaBusinessDestinazione AND CodOggetto = @CodOggetto");
                AddStringParameter(delteCmdlnk, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(delteCmdlnk, "@CodOggetto", codiceOggetto);

                transaction.AddCommand(delteCmdlnk);

                // Copies every DIFF_LinkOggettiCategorie row of the source company for this
                // object, changing only AziendaBusiness to the destination; the other columns,
                // ProgressivoTipo included, keep the source values. If origin and destination are
                // the same company and the commands run in this order, the deletes have already
                // removed those rows, so nothing is copied back and the object's links end up
                // removed.
                SqlCommand insertCmd = new SqlCommand("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness,CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro) SELECT " + 
                        "@AziendaBusinessDestinazione," + 
                        "CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro FROM DIFF_LinkOggettiCategorie "+ 
                        "WHERE AziendaBusiness = @AziendaBusinessOrigine " + 
                        "AND CodOggetto = @CodOggetto");
                AddStringParameter(insertCmd, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(insertCmd, "@AziendaBusinessOrigine", AziendaBusinessOrigine);
                AddStringParameter(insertCmd, "@CodOggetto", codiceOggetto);
                transaction.AddCommand(insertCmd);

                // TipologiaOggetto is copied along with the other columns of the field mappings.
                SqlCommand insertCmdLink = new SqlCommand("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro) SELECT " +
                        "@AziendaBusinessDestinazione, " +
                        "CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro FROM DIFF_Link_CampiOggetto_CampiCategoria " +
                        "WHERE AziendaBusiness = @AziendaBusinessOrigine " +
                        "AND CodOggetto = @CodOggetto");
                AddStringParameter(insertCmdLink, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(insertCmdLink, "@AziendaBusinessOrigine", AziendaBusinessOrigine);
                AddStringParameter(insertCmdLink, "@CodOggetto", codiceOggetto);
                transaction.AddCommand(insertCmdLink);

                // Any exception raised while building or running the batch is caught below, and
                // the caller sees it only as a false result.
                TnetSql.ExecuteTransaction(transaction);
                result = true;
            } catch (Exception ex) {
                errore = ex.Message;
                result = false;
            }
            return result;
        }
        
        /// <summary>
        /// Company-wide form of the copy above. Every destination row in both tables is deleted,
        /// then every source row is copied with AziendaBusiness replaced. On failure the exception
        /// message comes back through errore with false; errore stays empty whenever true is
        /// returned.
        /// </summary>
        public static bool DuplicaAssociazioneTraAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, out string errore) {
            errore = string.Empty;
            bool result = true;
            try {
                TnetSqlCommandCollection transactionCmd = new TnetSqlCommandCollection();
                // These deletes carry no object filter, so every object of the destination company
                // loses its links, including objects the source company has none for.
                SqlCommand delteCmd = new SqlCommand("DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness=@AziendaBusinessDestinazione");
                AddStringParameter(delteCmd, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                transactionCmd.AddCommand(delteCmd);

                SqlCommand delteCmdLnk = new SqlCommand("DELETE FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness=@AziendaBusinessDestinazione");
                AddStringParameter(delteCmdLnk, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                transactionCmd.AddCommand(delteCmdLnk);

                // The INSERT and SELECT column lists are written in the same order, and that order
                // is what pairs each copied value with its column. Reordering one list without the
                // other would shift values into the wrong columns.
                SqlCommand insertCmd = new SqlCommand("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro) " + 
                        "  Select @AziendaBusinessDestinazione ,CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro FROM DIFF_LinkOggettiCategorie " + 
                        " WHERE AziendaBusiness=@AziendaBusinessOrigine");
                AddStringParameter(insertCmd, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(insertCmd, "@AziendaBusinessOrigine", AziendaBusinessOrigine);
                transactionCmd.AddCommand(insertCmd);

                // TipologiaOggetto is copied here as well.
                SqlCommand insertCmdLink = new SqlCommand("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) SELECT " +
                        "@AziendaBusinessDestinazione, " +                        
                        "CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness=@AziendaBusinessOrigine");
                AddStringParameter(insertCmdLink, "@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
                AddStringParameter(insertCmdLink, "@AziendaBusinessOrigine", AziendaBusinessOrigine);
                transactionCmd.AddCommand(insertCmdLink);


                // Deletes are queued before inserts for the same reason as in
                // DuplicaAssociazioniOggettoAziende.
                TnetSql.ExecuteTransaction(transactionCmd);
                result = true;
            } catch (Exception ex) {
                errore = ex.Message;
                result = false;
            }
            return result;
        }
        #endregion 
        #region Public Properties 
        public string AziendaBusiness {
            get {
                return _AziendaBusiness;
            }
            set {
                _AziendaBusiness = value;
            }
        }
        
        public string CodOggetto {
            get {
                return _CodOggetto;
            }
            set {
                _CodOggetto = value;
            }
        }
        
        public string TipologiaOggetto {
            get {
                return _TipologiaOggetto;
            }
            set {
                _TipologiaOggetto = value;
            }
        }
        
        public Nullable<int> CodCategoria {
            get {
                return _CodCategoria;
            }
            set {
                _CodCategoria = value;
            }
        }
        
        public string NomeCampoBus {
            get {
                return _NomeCampoBus;
            }
            set {
                _NomeCampoBus = value;
            }
        }
        
        public Nullable<int> CodiceCampoBed {
            get {
                return _CodiceCampoBed;
            }
            set {
                _CodiceCampoBed = value;
            }
        }
        
        public string Serie {
            get {
                return _Serie;
            }
            set {
                _Serie = value;
            }
        }

        public string Registro
        {
            get
            {
                return _Registro;
            }
            set
            {
                _Registro = value;
            }
        }

        /// <summary>
        /// Returns 0 when CodCategoria is null, because the null reaches Convert.ToInt32 as a null
        /// object, which converts to 0. Otherwise it returns the stored number.
        /// </summary>
        public int NN_CodCategoria {
            get {
                try {
                    return Convert.ToInt32(_CodCategoria);
                } catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Follows the same rule for CodiceCampoBed: null reads as 0, and any other value reads as
        /// itself.
        /// </summary>
        public int NN_CodiceCampoBed {
            get {
                try {
                    return Convert.ToInt32(_CodiceCampoBed);
                } catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// True for an object built in memory and false for one built by GetByReaderRow. Save and
        /// GetSaveCommand use it to choose INSERT or UPDATE, and neither method changes it
        /// afterwards.
        /// </summary>
        public bool IsNew {
            get {
                return _IsNew;
            }
            set {
                _IsNew = value;
            }
        }
        #endregion
        
        #region Ctor
        
        /// <summary>
        /// A new instance counts as not yet stored, so calling Save on it inserts.
        /// </summary>
        public DIFF_Link_CampiOggetto_CampiCategoria() {
            _IsNew = true;
            // NomeCampoBus starts as an empty string, so an insert without setting it stores ''
            // instead of NULL. GetByReaderRow also leaves '' when the column is NULL.
            _NomeCampoBus = "";
        }
        #endregion 
        #region Metodi Statici 
        /// <summary>
        /// Ritorna una collection di oggetti di business 
        /// </summary>
        /// <param name="cmd">SqlCommand</param>
        /// <remarks></remarks>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByDataReader(SqlCommand cmd) {
            // The collection starts empty, so a query with no rows returns an empty collection,
            // not null.
            DIFF_Link_CampiOggetto_CampiCategoria_Collection coll = new DIFF_Link_CampiOggetto_CampiCategoria_Collection();
            // Any connection already set on cmd is replaced by a fresh one built from
            // TnetSql.ConnectionString. The finally block closes and disposes it, so the caller
            // never holds this connection.
            SqlConnection connection = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader reader = null;
            cmd.Connection = connection;
            connection.Open();
            bool start = true;
            try {
                reader = cmd.ExecuteReader();
                while (reader.Read()) {
                    // TotaleRighePerPaginazione is reset to 0 on the first row only; with no rows,
                    // the collection keeps whatever value its constructor gives.
                    if (start) {
                        start = false;
                        try {
                            coll.TotaleRighePerPaginazione = 0;
                        } catch {
                        }
                    }
                    // Rows are added in reader order, so the collection follows the query's ORDER
                    // BY when there is one.
                    coll.Add(GetByReaderRow(reader));
                }
            } catch (SqlException ex) {
                // Both catches rethrow a plain Exception with the same message and the original as
                // InnerException, so callers looking for a SqlException must inspect
                // InnerException.
                throw new Exception(ex.Message, ex);
            } catch (Exception ex) {
                throw new Exception(ex.Message, ex);
            } finally {
                // The reader is closed before the connection, and only when it was created and is
                // still open.
                if (reader != null && !reader.IsClosed) {
                    reader.Close();
                }
                connection.Close();
                connection.Dispose();
            }
            return coll;
        }
        
        /// <summary>
        /// Ritorna un oggetto della classe
        /// </summary>
        /// <param name="rd">SqlDataReader</param>
        /// <remarks></remarks>
        public static DIFF_Link_CampiOggetto_CampiCategoria GetByReaderRow(SqlDataReader rd) {
            // Every column is read by name, so a SELECT feeding this method must return all eight
            // columns; SqlDataReader throws IndexOutOfRangeException for a missing one.
            DIFF_Link_CampiOggetto_CampiCategoria item = new DIFF_Link_CampiOggetto_CampiCategoria();
            // A NULL column leaves the field at its constructor default: null for most fields, an
            // empty string for NomeCampoBus.
            if ((rd["AziendaBusiness"] != DBNull.Value)) {
                item.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
            }
            if ((rd["CodOggetto"] != DBNull.Value)) {
                item.CodOggetto = Convert.ToString(rd["CodOggetto"]);
            }
            if ((rd["TipologiaOggetto"] != DBNull.Value)) {
                item.TipologiaOggetto = Convert.ToString(rd["TipologiaOggetto"]);
            }
            if ((rd["CodCategoria"] != DBNull.Value)) {
                item.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            }
            if ((rd["NomeCampoBus"] != DBNull.Value)) {
                item.NomeCampoBus = Convert.ToString(rd["NomeCampoBus"]);
            }
            if ((rd["CodiceCampoBed"] != DBNull.Value)) {
                item.CodiceCampoBed = Convert.ToInt32(rd["CodiceCampoBed"]);
            }
            if ((rd["Serie"] != DBNull.Value)) {
                item.Serie = Convert.ToString(rd["Serie"]);
            }
            if ((rd["Registro"] != DBNull.Value))
            {
                item.Registro = Convert.ToString(rd["Registro"]);
            }
            // The instance is marked as stored, so Save on it issues an UPDATE matched on the
            // values just read.
            item.IsNew = false;
            return item;
        }

        /// <summary>
        /// Reads the whole table without ordering, so row order is whatever the server returns.
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection() {
            return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader((new SqlCommand("SELECT * " + 
                            "FROM DIFF_Link_CampiOggetto_CampiCategoria ")));
        }
        
        /// <summary>
        /// Whitelist of column names that VerificaOrdinamento accepts in ORDER BY text. A column
        /// added to the table must be added here before it can be sorted on.
        /// </summary>
        private static readonly string[] ColonneOrdinabili = new string[] {
            Columns.AziendaBusiness, Columns.CodOggetto, Columns.TipologiaOggetto, Columns.CodCategoria,
            Columns.NomeCampoBus, Columns.CodiceCampoBed, Columns.Serie, Columns.Registro };

        /// <summary>
        /// Accepts a comma-separated ORDER BY list and returns it unchanged if every item is a
        /// known column, optionally in brackets, followed at most by ASC or DESC; otherwise it
        /// throws ArgumentException. "Serie DESC, [CodOggetto]" passes, "Serie DESC NULLS" fails on
        /// three tokens, and "Serie,,CodOggetto" fails on the empty middle item.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder) {
            if (string.IsNullOrWhiteSpace(ColsOrder)) {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            foreach (string parte in ColsOrder.Split(',')) {
                // Splitting on blanks, tabs and line breaks with empty entries removed lets
                // several spaces separate a name from its direction.
                string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length < 1 || tokens.Length > 2) {
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                }
                string nome = tokens[0];
                // Brackets are stripped only around a name longer than two characters, so "[]"
                // stays as it is and fails the lookup below.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]")) {
                    nome = nome.Substring(1, nome.Length - 2);
                }
                // The match ignores case, so "serie" is accepted and passed to SQL in that form.
                if (!Array.Exists(ColonneOrdinabili, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase))) {
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                }
                if (tokens.Length == 2
                    && !string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase)
                    && !string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase)) {
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                }
            }
            // The caller's text is returned as given, spacing and brackets included, not rebuilt
            // from the checked parts.
            return ColsOrder;
        }

        /// <summary>
        /// Validation runs before the command is built, so an invalid order throws
        /// ArgumentException and no query is sent.
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection_Ord(string ColsOrder) {
            return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader((new SqlCommand("SELECT * " + 
                            "FROM DIFF_Link_CampiOggetto_CampiCategoria " + 
                            "ORDER BY " + 
                            VerificaOrdinamento(ColsOrder) + 
                            " ")));
        }
        
        /// <summary>
        /// Returns the whole table as a DataTable from TnetSql instead of as entities.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable() {
            return TnetSql.ExecuteReader(@"SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria");
        }
        
        /// <summary>
        /// Applies the same ORDER BY check as GetAllCollection_Ord but returns a DataTable.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder) {
            return TnetSql.ExecuteReader(@"SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Looks up one row by the seven columns that update and delete match on, leaving out
        /// NomeCampoBus. The conditions are collected in a
        /// DIFF_Link_CampiOggetto_CampiCategoria_Query and run through its GetCollection.
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria GetByPk(
                    object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
                    {
            DIFF_Link_CampiOggetto_CampiCategoria_Query query = new DIFF_Link_CampiOggetto_CampiCategoria_Query();
            query.AddWhereUguale(Columns.AziendaBusiness, par_AziendaBusiness);
            query.AddWhereUguale(Columns.CodOggetto, par_CodOggetto);
            query.AddWhereUguale(Columns.TipologiaOggetto, par_TipologiaOggetto);
            query.AddWhereUguale(Columns.CodCategoria, par_CodCategoria);
            query.AddWhereUguale(Columns.CodiceCampoBed, par_CodiceCampoBed);
            query.AddWhereUguale(Columns.Serie, par_Serie);
            query.AddWhereUguale(Columns.Registro, par_Registro);

            DIFF_Link_CampiOggetto_CampiCategoria_Collection coll = query.GetCollection();
            // If more than one row matches, the first one returned is used; no match yields null.
            if ((coll.Count > 0)) {
                return coll[0];
            } else {
                return null;
            }
        }

        #endregion

        #region Metodi dell'oggetto
        
        /// <summary>
        /// Adds one parameter per mapped field, turning null into DBNull.Value and setting an
        /// explicit type: VarChar for the six strings and Int for the two numbers. INSERT and
        /// UPDATE both use this list, and the UPDATE text refers to all eight parameters.
        /// </summary>
        private void AddParameters(SqlCommand cmd) {
            SqlParameter paramAziendaBusiness;
            if ((_AziendaBusiness == null)) {
                paramAziendaBusiness = new SqlParameter("@AziendaBusiness", System.DBNull.Value);
            } else {
                paramAziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            // The type is set after the value, so the explicit VarChar replaces the type that
            // would be inferred from a .NET string.
            paramAziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramAziendaBusiness);
            SqlParameter paramCodOggetto;
            if ((_CodOggetto == null)) {
                paramCodOggetto = new SqlParameter("@CodOggetto", System.DBNull.Value);
            } else {
                paramCodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
            }
            paramCodOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramCodOggetto);
            SqlParameter paramTipologiaOggetto;
            if ((_TipologiaOggetto == null)) {
                paramTipologiaOggetto = new SqlParameter("@TipologiaOggetto", System.DBNull.Value);
            } else {
                paramTipologiaOggetto = new SqlParameter("@TipologiaOggetto", _TipologiaOggetto);
            }
            paramTipologiaOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramTipologiaOggetto);
            SqlParameter paramCodCategoria;
            if ((_CodCategoria == null)) {
                paramCodCategoria = new SqlParameter("@CodCategoria", System.DBNull.Value);
            } else {
                paramCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            paramCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodCategoria);
            SqlParameter paramNomeCampoBus;
            if ((_NomeCampoBus == null)) {
                paramNomeCampoBus = new SqlParameter("@NomeCampoBus", System.DBNull.Value);
            } else {
                paramNomeCampoBus = new SqlParameter("@NomeCampoBus", _NomeCampoBus);
            }
            paramNomeCampoBus.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramNomeCampoBus);
            SqlParameter paramCodiceCampoBed;
            if ((_CodiceCampoBed == null)) {
                paramCodiceCampoBed = new SqlParameter("@CodiceCampoBed", System.DBNull.Value);
            } else {
                paramCodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
            }
            paramCodiceCampoBed.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodiceCampoBed);
            SqlParameter paramSerie;
            if ((_Serie == null)) {
                paramSerie = new SqlParameter("@Serie", System.DBNull.Value);
            } else {
                paramSerie = new SqlParameter("@Serie", _Serie);
            }
            paramSerie.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramSerie);

            SqlParameter paramRegistro;
            if ((_Registro == null))
            {
                paramRegistro = new SqlParameter("@Registro", System.DBNull.Value);
            }
            else
            {
                paramRegistro = new SqlParameter("@Registro", _Registro);
            }
            paramRegistro.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramRegistro);
        }
        
        /// <summary>
        /// Popola un command object per il metodo di insert
        /// </summary>
        /// <remarks></remarks>
        public SqlCommand GetInsertCommand() {
            // Length checks run before anything is built, so a field that is too long throws and
            // no command is returned.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            // Parameters are added before the text is set. The command carries no connection of
            // its own.
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria(" + 
                "AziendaBusiness, " + 
                "CodOggetto, " + 
                "TipologiaOggetto, " + 
                "CodCategoria, " + 
                "NomeCampoBus, " + 
                "CodiceCampoBed, " + 
                "Serie,Registro" + 
                ") " + 
                "VALUES (" + 
                "@AziendaBusiness, " + 
                "@CodOggetto, " + 
                "@TipologiaOggetto, " + 
                "@CodCategoria, " + 
                "@NomeCampoBus, " + 
                "@CodiceCampoBed, " + 
                "@Serie,@Registro" + 
                ")";
            return cmd;
        }

        /// <summary>
        /// Esegue il comando di insert
        /// </summary>
        /// <remarks></remarks>
        public int Insert() {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        
        /// <summary>
        /// Popola un command object per il metodo di update
        /// </summary>
        /// <remarks></remarks>
        public SqlCommand GetUpdateCommand() {
            // Runs the same length checks as the insert path before building the update.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only NomeCampoBus is changed; the other seven fields act as the row key. Changing
            // any of them before Update therefore targets a different row, or none, rather than
            // moving the row.
            cmd.CommandText = "UPDATE DIFF_Link_CampiOggetto_CampiCategoria SET NomeCampoBus = @NomeCampoBus " + 

                "WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro ";
            return cmd;
        }

        /// <summary>
        /// Esegue il comando di update
        /// </summary>
        /// <remarks></remarks>
        public int Update() {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Popola un command object per il metodo di delete
        /// </summary>
        /// <remarks></remarks>
        public SqlCommand GetDeleteCommand() {
            // Builds the seven key parameters with the same null and type rules as AddParameters
            // but leaves out NomeCampoBus, which the DELETE does not use. Verifica is not called,
            // so an over-long key value is only compared, never rejected.
            SqlCommand cmd = new SqlCommand();
            SqlParameter paramAziendaBusiness;
            if ((_AziendaBusiness == null)) {
                paramAziendaBusiness = new SqlParameter("@AziendaBusiness", System.DBNull.Value);
            } else {
                paramAziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            paramAziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramAziendaBusiness);
            SqlParameter paramCodOggetto;
            if ((_CodOggetto == null)) {
                paramCodOggetto = new SqlParameter("@CodOggetto", System.DBNull.Value);
            } else {
                paramCodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
            }
            paramCodOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramCodOggetto);
            SqlParameter paramTipologiaOggetto;
            if ((_TipologiaOggetto == null)) {
                paramTipologiaOggetto = new SqlParameter("@TipologiaOggetto", System.DBNull.Value);
            } else {
                paramTipologiaOggetto = new SqlParameter("@TipologiaOggetto", _TipologiaOggetto);
            }
            paramTipologiaOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramTipologiaOggetto);
            SqlParameter paramCodCategoria;
            if ((_CodCategoria == null)) {
                paramCodCategoria = new SqlParameter("@CodCategoria", System.DBNull.Value);
            } else {
                paramCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            paramCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodCategoria);
            SqlParameter paramCodiceCampoBed;
            if ((_CodiceCampoBed == null)) {
                paramCodiceCampoBed = new SqlParameter("@CodiceCampoBed", System.DBNull.Value);
            } else {
                paramCodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
            }
            paramCodiceCampoBed.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodiceCampoBed);
            SqlParameter paramSerie;
            if ((_Serie == null)) {
                paramSerie = new SqlParameter("@Serie", System.DBNull.Value);
            } else {
                paramSerie = new SqlParameter("@Serie", _Serie);
            }
            paramSerie.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramSerie);

            SqlParameter paramRegistro;
            if ((_Registro == null))
            {
                paramRegistro = new SqlParameter("@Registro", System.DBNull.Value);
            }
            else
            {
                paramRegistro = new SqlParameter("@Registro", _Registro);
            }
            paramRegistro.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramRegistro);


            cmd.CommandText = "DELETE DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro ";
            return cmd;
        }

        /// <summary>
        /// Esegue il comando di delete
        /// </summary>
        /// <remarks></remarks>
        public int Delete() {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Salva l'oggetto stabilendo se eseguire l'insert o l'update
        /// </summary>
        /// <remarks></remarks>
        public void Save() {
            // Save leaves IsNew unchanged, so unless IsNew is set between calls, a second Save on
            // a new instance inserts again.
            if (IsNew) {
                Insert();
            } else {
                Update();
            }
        }
        
        /// <summary>
        /// Makes the same insert-or-update choice as Save but returns the command without running
        /// it.
        /// </summary>
        public SqlCommand GetSaveCommand() {
            if (IsNew) {
                return this.GetInsertCommand();
            } else {
                return this.GetUpdateCommand();
            }
        }
        
        /// <summary>
        /// Effettua delle verifiche formali anagrafiche di base sull'oggetto
        /// </summary>
        /// <remarks></remarks>
        private void Verifica() {
            // Only string lengths are checked. Null strings are allowed, and CodCategoria and
            // CodiceCampoBed are not checked. The limits are 100 for company and NomeCampoBus, 16
            // for CodOggetto, 10 for TipologiaOggetto, 3 for Serie and 1 for Registro.
            if ((_AziendaBusiness != null)) {
                if ((_AziendaBusiness.Length > 100)) {
                    throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
                }
            }
            if ((_CodOggetto != null)) {
                if ((_CodOggetto.Length > 16)) {
                    throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
                }
            }
            if ((_TipologiaOggetto != null)) {
                if ((_TipologiaOggetto.Length > 10)) {
                    throw new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti");
                }
            }
            if ((_NomeCampoBus != null)) {
                if ((_NomeCampoBus.Length > 100)) {
                    throw new Exception("Campo NomeCampoBus: la lunghezza eccede i 100 caratteri consentiti");
                }
            }
            if ((_Serie != null)) {
                if ((_Serie.Length > 3)) {
                    throw new Exception("Campo Serie: la lunghezza eccede i 1 caratteri consentiti");
                }
            }

            if ((_Registro != null))
            {
                if ((_Registro.Length > 1))
                {
                    throw new Exception("Campo Registro: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
        }

        #endregion
    }
}
