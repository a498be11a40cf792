/*
 * Records the log of one processing run, both as an in-memory list and as rows written to a
 * database table through DIFF_log. Callers must call begin first, which creates the list, stamps
 * the run time, gets the run id and logs the start message. appendW, appendE and appendI then turn
 * a code into a message from the matching template table, keep the entry and try to insert it at
 * once. If a direct insert throws, direct writing stops for the rest of the run, and commit later
 * sends every entry from the failed one onward as one set of insert commands. commit also logs the
 * end message and is the closing call of a run.
 */
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Collections.Generic;

namespace VelnoZo
{
    /// <summary>
    /// Holds the state of one run at a time; calling begin again starts a new list and id, and the
    /// entries of the previous run are dropped from memory.
    /// </summary>
    public class clsGestione_Diff_Log : Cls_Base
    {
        /// <summary>
        /// Set once by begin and copied into DataElab of every entry, so all rows of a run carry
        /// the same start time; the actual start and end times go into the I1 and I33 message text.
        /// </summary>
        DateTime log_data;
        /// <summary>
        /// Every entry appended since begin, in order, including those already written; commit uses
        /// an entry's position in this list to find the unwritten ones. It is null until begin
        /// runs, so appending earlier throws NullReferenceException.
        /// </summary>
        List<clsDiff_log> lDIFFlog;
        /// <summary>
        /// Position counter that only commit reads while walking lDIFFlog; begin sets it to 1 so it
        /// lines up with the row numbers Insert hands out.
        /// </summary>
        int _index = 0;
        /// <summary>
        /// Row number for the next direct insert; Insert increments it only after a successful
        /// write, so after a failure it equals the position of the first entry that did not reach
        /// the database.
        /// </summary>
        int _indexInsert = 0;

        #region "Errori"
        /// <summary>
        /// Warning codes; each one is both the key into alert and the Esito value stored on the
        /// row.
        /// </summary>
        public const string W20 = "W20";
        public const string W25 = "W25";
        public const string W26 = "W26";

        /// <summary>
        /// Warning templates keyed by the W codes, filled by inizializeComponent and read by
        /// appendW and get_Alert.
        /// </summary>
        public Dictionary<string, string> alert;
        #endregion
        #region "Infos"

        public const string I1 = "I1";
        public const string I9 = "I9";
        public const string I31 = "I31";
        public const string I31A = "I31A";
        public const string I32A = "I32A";
        public const string I32B = "I32B";
        public const string I33 = "I33";

        /// <summary>
        /// Informational templates read by appendI; begin and commit use I1 and I33 with the
        /// current time as their single argument.
        /// </summary>
        public Dictionary<string, string> info;
        #endregion

        #region "Errori"

        public const string E2 = "E2";
        public const string E3 = "E3";
        public const string E4 = "E4";
        public const string E5 = "E5";
        public const string E6 = "E6";
        public const string E7 = "E7";
        public const string E8 = "E8";

        public const string E9A = "E9A";
        public const string E9B = "E9B";
        public const string E10 = "E10";

        public const string E10A = "E10A";

        public const string E11 = "E11";
        public const string E12 = "E12";

        public const string E13 = "E13";
        public const string E14 = "E14";
        public const string E15 = "E15";
        public const string E16 = "E16";
        public const string E17 = "E17";
        public const string E18 = "E18";
        public const string E19 = "E19";

        public const string E21 = "E21";
        public const string E22 = "E22";

        public const string E23 = "E23";
        public const string E24 = "E24";
        public const string E26 = "E26";
        public const string E27 = "E27";
        public const string E27A = "E27A";
        public const string E28 = "E28";
        public const string E29 = "E29";
        public const string E30 = "E30";

        public const string E34 = "E34";
        public const string E35 = "E35";
        public const string E36 = "E36";
        public const string E37 = "E37";
        public const string E38 = "E38";
        public const string E39 = "E39";

        /// <summary>
        /// Error templates keyed by the E codes and read by appendE; a code declared here without a
        /// template is logged with the code itself as its note.
        /// </summary>
        public Dictionary<string, string> error;
        #endregion

        /// <summary>
        /// Becomes true the first time a direct insert throws, and nothing in this class sets it
        /// back to false, so from then on Insert writes nothing and commit takes the batched path.
        /// </summary>
        bool bStampaLog = false;

        public clsGestione_Diff_Log()
        {
            // The template tables are ready after construction, but the entry list only exists
            // after begin.
            inizializeComponent();
        }

        /// <summary>
        /// Returns a new dictionary with an extra "&lt;Tutti&gt;" entry plus every warning, each
        /// template formatted with an empty argument so a {0} placeholder disappears; for example
        /// W25 becomes "Documento non presente in BF  " with both spaces kept.
        /// </summary>
        public Dictionary<string, string> get_Alert()
        {
            Dictionary<string, string> dictionary = new Dictionary<string, string>();
            dictionary.Add("", "<Tutti>");

            foreach (KeyValuePair<string, string> kvp in alert)
            {
                dictionary.Add(kvp.Key, String.Format(kvp.Value, ""));
            }
            return dictionary;
        }

        /// <summary>
        /// Fills the three template tables; placeholders use composite formatting and are filled by
        /// position from the args array passed to the append methods.
        /// </summary>
        private void inizializeComponent()
        {
            string singleString = "";

            #region "ALERT"
            alert = new Dictionary<string, string>();

            alert.Add(W20, "Documenti Business non trovati");
            alert.Add(W25, "Documento non presente in BF {0} ");
            alert.Add(W26, "Anomalia collegamento : Documento con presenza multipla in BF:{0}");
            #endregion
            #region "INFO"
            info = new Dictionary<string, string>();

            singleString = "Inizio elaborazione: {0} ";
            info.Add(I1, singleString);
            singleString = "Login= {0} ,        dataInizio={1}, dataFine={3},',   Oggetto={4}, TipiDocumento={5}";
            info.Add(I9, singleString);
            singleString = "Sono stati collegati: {0} documenti";
            info.Add(I31, singleString);
            singleString = " Non sono stati collegati: {0} documenti";
            info.Add(I31A, singleString);
            singleString = "Elaborazione terminata con successo";
            info.Add(I32A, singleString);
            singleString = "Elaborazione terminata con errori";
            info.Add(I32B, singleString);
            singleString = " Fine elaborazione: {0} ";
            info.Add(I33, singleString);
            #endregion

            #region "ERROR"
            error = new Dictionary<string, string>();

            singleString = "Parametro batch: {0} non è un numero";
            error.Add(E2, singleString);
            singleString = "Id schedula: {0} non definito sulla tabella di schedulazione";
            error.Add(E3, singleString);
            singleString = "Login non specificato per Id schedulazione: {0}";
            error.Add(E4, singleString);
            singleString = "Password non specificato per Id schedulazione: {0}";
            error.Add(E5, singleString);
            singleString = "DittaBF non specificata per Id schedula: {0}";
            error.Add(E6, singleString);
            singleString = "Elenco Tipi documento non specificato per Id schedulazione: {0} ";
            error.Add(E7, singleString);
            singleString = "Data inizio deve essere precendente alla data fine per Id schedulazione: {0}";
            error.Add(E8, singleString);
            singleString = "Data inizio non valida: {0}";
            error.Add(E9A, singleString);
            singleString = "Data fine non valida: {0}";
            error.Add(E9B, singleString);
            singleString = "DittaBF={0} inesistente ";
            error.Add(E10, singleString);

            singleString = "Tabella in datatabase alternativo non presente";
            error.Add(E10A, singleString);

            singleString = "Non esistono Oggetti Business";
            error.Add(E11, singleString);
            singleString = "Oggetto Business: {0} inesistente";
            error.Add(E12, singleString);

            singleString = "Nessuna delle ditte di Business File non è associata ad una ditta di Business";
            error.Add(E13, singleString);
            singleString = "DittaBF= {0} non associata ad una ditta di Business";
            error.Add(E14, singleString);
            singleString = "L'oggetto Business={0} non include i tipi di documento - {1} ";
            error.Add(E15, singleString);
            singleString = "Stringa di Connessione mancante per l'azienda Business= {0} associata alla dittaBF= {1}";
            error.Add(E16, singleString);
            singleString = "Password non corretta per la connessione con l'azienda Business= {0} dalla dittaBF={1} ";
            error.Add(E17, singleString);
            singleString = "Errore di connessione alla azienda Business= {0} dalla dittaBF={1} ";
            error.Add(E18, singleString);
            singleString = "Tabella= {0} inesistente nella ditta Business={1} associata alla DittaBF = {2} ";
            error.Add(E19, singleString);

            singleString = "Associazione mancante per Oggetti-Categorie: Azienda Business= {0} ', Oggetto Business={1} - {2} serie= {3} ";
            error.Add(E21, singleString);
            singleString = "Associazione mancante per CampiOggetti-CampiCategorie: Azienda Business={0} , Oggetto Business= {1} serie= {2} ";
            error.Add(E22, singleString);


            singleString = "Codice categoria non trovato nel db";
            error.Add(E23, singleString);

            singleString = "La Categoria non possiede nessun record per la dittaBF={1} ";
            error.Add(E24, singleString);
            singleString = "Anomalia collegamento : Documento con presenza multipla in BF!{0}";
            error.Add(E26, singleString);

            singleString = "Errore durante l'associazione del documento: Ditta BF= {0}, Tipo documento={1} --> Categoria= {2} (numero={3})";
            error.Add(E27, singleString);

            singleString = "Errore durante l'associazione del documento: Conto= {0}, Data Documento={1}  Numero partita= {2}";
            error.Add(E27A, singleString);

            singleString = "Associazione errata Documento BF: {0} associato ad un altro documento di Business";
            error.Add(E28, singleString);
            singleString = "Associazione errata, documento BF: Categoria={0} (numero={1}) con chiave business: Tipo documento={2}'  è associato a più documenti di Business diversi dalla chiave cercata";
            error.Add(E29, singleString);
            singleString = "Associazione errata, documento BF: Categoria={0} (numero= {1} ) con chaive business: Tipo documento={2}   è associato a più documenti di Business, fra quali la chiave cercata";
            error.Add(E30, singleString);
            singleString = "Errore durante login dell'utente: '{0}' sulla ditta BusinessFile: '{1}'";
            error.Add(E34, singleString);

            singleString = "Errore durante lettura dettaglio articoli.{0}";
            error.Add(E35, singleString);
            singleString = "Errore durante lettura dettaglio commesse.{0}";
            error.Add(E36, singleString);
            singleString = "Errore lettura dettaglio clienti/Fornitori.{0}";
            error.Add(E37, singleString);
            singleString = "Errore lettura dati registro.{0}";
            error.Add(E38, singleString);
            #endregion
        }

        /// <summary>
        /// Looks up constAlert in alert: an unknown code becomes the note itself and args are
        /// ignored; a known code with no args keeps its placeholders unfilled; otherwise
        /// String.Format fills them, and a FormatException from too few args reaches the caller.
        /// The entry is added to lDIFFlog before Insert is tried, so commit can still send it if
        /// the write fails. Always returns true.
        /// </summary>
        public bool appendW(string constAlert, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string messaggio = "";
            clsDiff_log oDiff_log;

            if (!this.alert.TryGetValue(constAlert, out messaggio))
            {
                #region N/A
                messaggio = constAlert;
                #endregion
            }
            else if (args.Length > 0)
            {
                #region Formattazione dinamica messaggio
                messaggio = String.Format(messaggio, args);
                #endregion
            }
            oDiff_log = new clsDiff_log();

            oDiff_log.DittaBusiness = dittaBusiness;
            oDiff_log.CodCategoria = codCategoria;
            oDiff_log.DataElab = log_data;
            oDiff_log.Esito = constAlert;
            oDiff_log.Note = messaggio;
            oDiff_log.TipoElab = tipoElab;
            oDiff_log.Utente = utente;
            lDIFFlog.Add(oDiff_log);

            // Insert catches its own exceptions, so a failed write does not stop the caller.
            this.Insert(oDiff_log);

            return true;
        }

        /// <summary>
        /// Same flow as appendW against the error table, except that a formatting failure is
        /// caught: the unformatted template is kept and every argument is appended to it with no
        /// separator, so template "X {1}" with args ["a"] gives "X {1}a".
        /// </summary>
        public bool appendE(string constErr, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string messaggio = "";
            clsDiff_log oDiff_log;

            if (!this.error.TryGetValue(constErr, out messaggio))
            {
                #region N/A
                messaggio = constErr;
                #endregion
            }
            else if (args.Length > 0)
            {
                #region Formattazione dinamica messaggio
                try
                {
                    messaggio = String.Format(messaggio, args);
                }
                catch { foreach (string s in args) { messaggio += s; } }
                #endregion
            }
            oDiff_log = new clsDiff_log();

            oDiff_log.DittaBusiness = dittaBusiness;
            oDiff_log.CodCategoria = codCategoria;
            oDiff_log.DataElab = log_data;
            oDiff_log.Esito = constErr;
            oDiff_log.Note = messaggio;
            oDiff_log.TipoElab = tipoElab;
            oDiff_log.Utente = utente;
            lDIFFlog.Add(oDiff_log);

            this.Insert(oDiff_log);

            return true;
        }

        /// <summary>
        /// Same flow as appendW against the info table; formatting errors reach the caller.
        /// </summary>
        public bool appendI(string constInfo, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string messaggio = "";
            clsDiff_log oDiff_log;

            if (!this.info.TryGetValue(constInfo, out messaggio))
            {
                #region N/A
                messaggio = constInfo;
                #endregion
            }
            else if (args.Length > 0)
            {
                #region Formattazione dinamica messaggio
                messaggio = String.Format(messaggio, args);
                #endregion
            }
            oDiff_log = new clsDiff_log();

            oDiff_log.DittaBusiness = dittaBusiness;
            oDiff_log.CodCategoria = codCategoria;
            oDiff_log.DataElab = log_data;
            oDiff_log.Esito = constInfo;
            oDiff_log.Note = messaggio;
            oDiff_log.TipoElab = tipoElab;
            oDiff_log.Utente = utente;
            lDIFFlog.Add(oDiff_log);

            Insert(oDiff_log);

            return true;
        }

        /// <summary>
        /// Writes one row keyed by Id_Elab and _indexInsert. Once bStampaLog is set it does
        /// nothing; the first exception sets the flag and is swallowed, leaving _indexInsert on the
        /// failed entry so that commit resends it under the same number.
        /// </summary>
        public void Insert(clsDiff_log odiff)
        {
            try
            {
                if (bStampaLog == false)                {
                    new DIFF_log(Id_Elab, this._indexInsert, odiff.DataElab, odiff.TipoElab, odiff.Utente, odiff.Esito, odiff.Note, odiff.CodCategoria, odiff.DittaBusiness).Insert();
                    _indexInsert++;
                }

            }
            catch (Exception)
            {
                bStampaLog = true;
            }
        }

        /// <summary>
        /// Must be called before any append. It resets row numbering and the list, fixes the run
        /// timestamp and gets a new Id_Elab before logging I1, so the I1 row is inserted as row 1
        /// of the new run.
        /// </summary>
        public void begin(string dittaBusiness, string Utente, int codCategoria, string tipoElab)
        {
            _indexInsert = 1;
            lDIFFlog = new List<clsDiff_log>();
            log_data = DateTime.Now;
            // The id has to be set before appendI, because Insert uses it as part of the row key.
            Id_Elab = DIFF_log.GetProgressivoDIFF_log();

            this.appendI(clsGestione_Diff_Log.I1, dittaBusiness, Utente, codCategoria, tipoElab, new string[] { DateTime.Now.ToString() });
            // Setting this after the first append does not affect the I1 row, since Insert never
            // reads _index.
            _index = 1;
        }

        /// <summary>
        /// Id elaborazione
        /// </summary>
        public int Id_Elab { get; set; }

        /// <summary>
        /// Logs I33 and finishes the run. If every direct insert succeeded, I33 is inserted the
        /// same way and nothing else happens. Otherwise the entries from the first failed one
        /// onward, I33 included, become insert commands executed through
        /// TnetSql.ExecuteTransaction. On failure the error is rethrown wrapped, so a normal return
        /// always carries true.
        /// </summary>
        public bool commit(string dittaBusiness, string Utente, int codCategoria, string tipoElab)
        {
            TnetSqlCommandCollection LogCommands = null;//per eseguire la INSERT
            bool commitOK = false;

            if (bStampaLog == false)
            {
                // On this path bStampaLog is false, so this appendI writes I33 directly like every
                // earlier entry.
                this.appendI(clsGestione_Diff_Log.I33, dittaBusiness, Utente, codCategoria, tipoElab, new string[] { DateTime.Now.ToString() });
                return true;
            }
            try
            {
                // With bStampaLog set, Insert skips this entry; it reaches the database only
                // through the commands collected below.
                this.appendI(clsGestione_Diff_Log.I33, dittaBusiness, Utente, codCategoria, tipoElab, new string[] { DateTime.Now.ToString() });
                LogCommands = new TnetSqlCommandCollection();

                foreach (clsDiff_log oDIFF_logs in this.lDIFFlog)
                {
                    // Only entries whose position is at or past _indexInsert go into the batch.
                    // _indexInsert is one past the rows already written directly, starting at 1.
                    // For example, if _indexInsert is 4, the entries at positions 1 to 3 are
                    // skipped and positions 4 onward are batched.
                    if (_index >= _indexInsert)
                    {//quelli non ancora stampati
                        // The row number is _index, the entry's position in the list, so batched
                        // rows continue the numbering used by the direct inserts.
                        DIFF_log oDiff_log = new DIFF_log(Id_Elab, this._index, oDIFF_logs.DataElab, oDIFF_logs.TipoElab, oDIFF_logs.Utente, oDIFF_logs.Esito, oDIFF_logs.Note, oDIFF_logs.CodCategoria, oDIFF_logs.DittaBusiness);
                        LogCommands.AddCommand(oDiff_log.GetInsertCommand());
                    }
                    this._index++;
                }
                // Sends all collected insert commands in a single TnetSql.ExecuteTransaction call.
                TnetSql.ExecuteTransaction(LogCommands);
                commitOK = true;
            }
            catch (Exception ex)
            {
                commitOK = false;
                // Wraps the error with a newline added to its message and the original kept as
                // inner exception; the finally block below runs before it reaches the caller.
                throw new Exception(ex.Message + Environment.NewLine, ex);
            }
            finally
            {
                // Runs only after a failed batch. Replacing lDIFFlog leaves I32B as its only
                // entry, and because bStampaLog is set, appendI does not insert it.
                if (!commitOK)
                {
                    this.lDIFFlog = new List<clsDiff_log>();
                    this.appendI(clsGestione_Diff_Log.I32B, dittaBusiness, Utente, codCategoria, tipoElab, new string[] { this.log_data.ToString() });
                    foreach (clsDiff_log oDIFF_logs in this.lDIFFlog)
                    {
                        DIFF_log oDiff_log = new DIFF_log(Id_Elab, this._index, oDIFF_logs.DataElab, oDIFF_logs.TipoElab, oDIFF_logs.Utente, oDIFF_logs.Esito, oDIFF_logs.Note, oDIFF_logs.CodCategoria, oDIFF_logs.DittaBusiness);
                        LogCommands.AddCommand(oDiff_log.GetInsertCommand());

                        this._index++;
                    }
                }
            }
            return commitOK;
        }
    }
}
