/*
 * Describes one historical-archive job and runs it in both directions. ClsBackUpStorico holds the
 * job's settings: target server and credentials, archive folder, date range and flags choosing
 * what to archive. It converts them to and from the Model.DB.BackUpStorico record, where each
 * Boolean is stored as an "S"/"N" string. bEseguiBackUp creates and switches to a backup database,
 * copies the selected data into it, then saves the job record. bEseguiRestore switches to an
 * existing backup database, checks its code and copies data and files back. Both switches go
 * through one ClsGestioneDB object, and every exit after SetDbBackUp calls ResetDbBackUp.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// A single archive job: the backup and restore runs read their parameters from these
    /// properties, and the CRUD methods persist them through Model.DB.BackUpStorico.
    /// </summary>
    public class ClsBackUpStorico : Cls_Base
    {
        /// <summary>
        /// Static, so one value is shared by every instance of the class rather than set per job.
        /// </summary>
        public static Object senderStatico;
        const String NomeClasse = "ClsBackUpStorico";
        #region properties

        #region IdBAckUp
        /// <summary>
        /// Primary key of the job record; Insert overwrites it with the current maximum plus one
        /// before writing.
        /// </summary>
        private Int32? _IdBAckUp;
        public Int32? IdBAckUp
        {
            get { return _IdBAckUp; }
            set
            {
                _IdBAckUp = value;
            }
        }
        #endregion IdBAckUp

        #region CodiceBackUp
        /// <summary>
        /// Code that identifies the backup; restore refuses a database whose stored code differs
        /// from it, and backup passes it to the lotti, category and notification steps.
        /// </summary>
        private String _CodiceBackUp;
        public String CodiceBackUp
        {
            get { return _CodiceBackUp; }
            set
            {
                _CodiceBackUp = value;
            }
        }
        #endregion CodiceBackUp

        #region DataEsecuzione
        /// <summary>
        /// Moment the backup run completed; bEseguiBackUp sets it to DateTime.Now just before the
        /// record is inserted.
        /// </summary>
        private DateTime? _DataEsecuzione;
        public DateTime? DataEsecuzione
        {
            get { return _DataEsecuzione; }
            set
            {
                _DataEsecuzione = value;
            }
        }
        /// <summary>
        /// String view of the same backing field as DataEsecuzione, so setting it replaces
        /// DataEsecuzione with whatever TnetConvert.ToDatetimeOrNull returns for the text.
        /// </summary>
        public String DataEsecuzione_Str
        {
            get { return TnetConvert.ToDataString(_DataEsecuzione); }
            set
            {
                _DataEsecuzione = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        #endregion DataEsecuzione

        #region Server
        /// <summary>
        /// Server, Login, Password, Db and TipoAutenticazione together describe the backup
        /// database; both runs pass all five to ClsGestioneDB.SetDbBackUp.
        /// </summary>
        private String _Server;
        public String Server
        {
            get { return _Server; }
            set
            {
                _Server = value;
            }
        }
        #endregion Server

        #region Login
        private String _Login;
        public String Login
        {
            get { return _Login; }
            set
            {
                _Login = value;
            }
        }
        #endregion Login

        #region Password
        /// <summary>
        /// Kept and stored as given: GetDB and ValorizzaRecordByDB copy it unchanged between the
        /// model record and this object.
        /// </summary>
        private String _Password;
        public String Password
        {
            get { return _Password; }
            set
            {
                _Password = value;
            }
        }
        #endregion Password

        #region Db
        private String _Db;
        public String Db
        {
            get { return _Db; }
            set
            {
                _Db = value;
            }
        }
        #endregion Db


        #region TipoAutenticazione
        /// <summary>
        /// Passed as the authentication type to CreaNuovoDatabase and SetDbBackUp, and as
        /// TipoDatabase to ClsBusConnessioni in the restore connection test.
        /// </summary>
        private String _TipoAutenticazione;
        public String TipoAutenticazione
        {
            get { return _TipoAutenticazione; }
            set
            {
                _TipoAutenticazione = value;
            }
        }
        #endregion TipoAutenticazione

        #region CartellaBackupIndicizzati
        /// <summary>
        /// Root folder of the archived files; restore reads its "Cartella Indicizzati", "Cartella
        /// Firmati" and "LOTTI" subfolders.
        /// </summary>
        private String _CartellaBackupIndicizzati;
        public String CartellaBackupIndicizzati
        {
            get { return _CartellaBackupIndicizzati; }
            set
            {
                _CartellaBackupIndicizzati = value;
            }
        }
        #endregion CartellaBackupIndicizzati

        #region DataInizio
        /// <summary>
        /// With DataFine, bounds what is archived; both are read with .Value, so a null value makes
        /// the backup throw once fascicoli, lotti or any category code is processed.
        /// </summary>
        private DateTime? _DataInizio;
        public DateTime? DataInizio
        {
            get { return _DataInizio; }
            set
            {
                _DataInizio = value;
            }
        }
        #endregion DataInizio

        #region DataFine
        private DateTime? _DataFine;
        public DateTime? DataFine
        {
            get { return _DataFine; }
            set
            {
                _DataFine = value;
            }
        }
        #endregion DataFine

        #region CategorieFiltroDataCreazione
        /// <summary>
        /// Passed to BackUpCategorie as the creation-date filter switch for each category in
        /// ElencoCodiciCategorie.
        /// </summary>
        private Boolean _CategorieFiltroDataCreazione;
        public Boolean CategorieFiltroDataCreazione
        {
            get { return _CategorieFiltroDataCreazione; }
            set
            {
                _CategorieFiltroDataCreazione = value;
            }
        }
        #endregion CategorieFiltroDataCreazione

        #region CategorieFiltroDataModifica
        private Boolean _CategorieFiltroDataModifica;
        public Boolean CategorieFiltroDataModifica
        {
            get { return _CategorieFiltroDataModifica; }
            set
            {
                _CategorieFiltroDataModifica = value;
            }
        }
        #endregion CategorieFiltroDataModifica

        #region CategoriaCancellaRecord
        /// <summary>
        /// When true, documents collected into the delete list during the backup are removed
        /// through EntityDinamica after archiving.
        /// </summary>
        private Boolean _CategoriaCancellaRecord;
        public Boolean CategoriaCancellaRecord
        {
            get { return _CategoriaCancellaRecord; }
            set
            {
                _CategoriaCancellaRecord = value;
            }
        }
        #endregion CategoriaCancellaRecord

        #region ElencoCodiciCategorie
        /// <summary>
        /// Semicolon-separated numeric category ids, e.g. "12;7"; the backup appends each category
        /// that had notifications, and restore parses the list back with Int32.TryParse.
        /// </summary>
        private String _ElencoCodiciCategorie;
        public String ElencoCodiciCategorie
        {
            get { return _ElencoCodiciCategorie; }
            set
            {
                _ElencoCodiciCategorie = value;
            }
        }
        #endregion ElencoCodiciCategorie

        #region FascicoliStoricizzaManuali
        /// <summary>
        /// This flag and the next select manual and automatic fascicoli for BackFascicoli; they
        /// only take effect when FascicoliStoricizza is true.
        /// </summary>
        private Boolean _FascicoliStoricizzaManuali;
        public Boolean FascicoliStoricizzaManuali
        {
            get { return _FascicoliStoricizzaManuali; }
            set
            {
                _FascicoliStoricizzaManuali = value;
            }
        }
        #endregion FascicoliStoricizzaManuali

        #region FascicoliStoricizzaAutomatici
        private Boolean _FascicoliStoricizzaAutomatici;
        public Boolean FascicoliStoricizzaAutomatici
        {
            get { return _FascicoliStoricizzaAutomatici; }
            set
            {
                _FascicoliStoricizzaAutomatici = value;
            }
        }
        #endregion FascicoliStoricizzaAutomatici

        #region FascicoliFiltroDataApertura
        private Boolean _FascicoliFiltroDataApertura;
        public Boolean FascicoliFiltroDataApertura
        {
            get { return _FascicoliFiltroDataApertura; }
            set
            {
                _FascicoliFiltroDataApertura = value;
            }
        }
        #endregion FascicoliFiltroDataApertura

        #region FascicoliFiltroDataChiusura
        private Boolean _FascicoliFiltroDataChiusura;
        public Boolean FascicoliFiltroDataChiusura
        {
            get { return _FascicoliFiltroDataChiusura; }
            set
            {
                _FascicoliFiltroDataChiusura = value;
            }
        }
        #endregion FascicoliFiltroDataChiusura

        #region FascicoloCancellaNonVuoto
        private Boolean _FascicoloCancellaNonVuoto;
        public Boolean FascicoloCancellaNonVuoto
        {
            get { return _FascicoloCancellaNonVuoto; }
            set
            {
                _FascicoloCancellaNonVuoto = value;
            }
        }
        #endregion FascicoloCancellaNonVuoto

        #region FascicoliStoricizza
        /// <summary>
        /// Master switch for the fascicoli step in bEseguiBackUp.
        /// </summary>
        private Boolean _FascicoliStoricizza;
        public Boolean FascicoliStoricizza
        {
            get { return _FascicoliStoricizza; }
            set
            {
                _FascicoliStoricizza = value;
            }
        }
        #endregion FascicoliStoricizza

        #region LottiStoricizza
        /// <summary>
        /// Master switch for the lotti step; LottiCancellaDaDb is passed along to BackUpLotti.
        /// </summary>
        private Boolean _LottiStoricizza;
        public Boolean LottiStoricizza
        {
            get { return _LottiStoricizza; }
            set
            {
                _LottiStoricizza = value;
            }
        }
        #endregion LottiStoricizza

        #region LottiCancellaDaDb
        private Boolean _LottiCancellaDaDb;
        public Boolean LottiCancellaDaDb
        {
            get { return _LottiCancellaDaDb; }
            set
            {
                _LottiCancellaDaDb = value;
            }
        }
        #endregion LottiCancellaDaDb

        #region TabelleDiBaseStoricizza
        /// <summary>
        /// Passed to CreaTabelleBase together with the company code when the base tables are built
        /// in the backup database.
        /// </summary>
        private Boolean _TabelleDiBaseStoricizza;
        public Boolean TabelleDiBaseStoricizza
        {
            get { return _TabelleDiBaseStoricizza; }
            set
            {
                _TabelleDiBaseStoricizza = value;
            }
        }
        #endregion TabelleDiBaseStoricizza

        #region LogElaborazione
        /// <summary>
        /// Holds the log text of the run; it is a snapshot taken before the record is inserted, so
        /// insert errors appended to log afterwards are not in it.
        /// </summary>
        private String _LogElaborazione;
        public String LogElaborazione
        {
            get { return _LogElaborazione; }
            set
            {
                _LogElaborazione = value;
            }
        }
        #endregion LogElaborazione


        #region DBCorrente
        /// <summary>
        /// True only while InsertInBackUp runs in bEseguiBackUp, so the copy written there carries
        /// "S" and the copy from Insert carries "N".
        /// </summary>
        private Boolean _DBCorrente;
        public Boolean DBCorrente
        {
            get { return _DBCorrente; }
            set
            {
                _DBCorrente = value;
            }
        }
        #endregion DBCorrente

        #endregion properties

        #region Constructors
        /// <summary>
        /// Creates an empty job; every Boolean flag starts false and every reference starts null.
        /// </summary>
        public ClsBackUpStorico()
            : base()
        {
        }
        /// <summary>
        /// Passes the sender through to Cls_Base; bEseguiBackUp and bEseguiRestore hand this
        /// instance to ClsGestioneDB the same way.
        /// </summary>
        public ClsBackUpStorico(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }
        #endregion Constructors

        /// <summary>
        /// Converts a database row into a job object; returns null if the copy throws, after
        /// reporting through ClsException.
        /// </summary>
        public static ClsBackUpStorico GetDB(Model.DB.BackUpStorico db)
        {
            try
            {
                // Only the exact string "S" becomes true; "N", null, lower-case "s" or any other
                // value becomes false.
                ClsBackUpStorico clsBustruct = new ClsBackUpStorico
                {
                    IdBAckUp = db.IdBAckUp,
                    CodiceBackUp = db.CodiceBackUp,
                    DataEsecuzione = db.DataEsecuzione,
                    Server = db.Server,
                    Login = db.Login,
                    Password = db.Password,
                    Db=db.DB,
                    TipoAutenticazione = db.TipoAutenticazione,
                    CartellaBackupIndicizzati = db.CartellaBackupIndicizzati,
                    DataInizio = db.DataInizio,
                    DataFine = db.DataFine,
                    CategorieFiltroDataCreazione = db.CategorieFiltroDataCreazione == "S" ? true : false,
                    CategorieFiltroDataModifica = db.CategorieFiltroDataModifica == "S" ? true : false,
                    CategoriaCancellaRecord = db.CategoriaCancellaRecord == "S" ? true : false,
                    ElencoCodiciCategorie = db.ElencoCodiciCategorie,
                    FascicoliStoricizzaManuali = db.FascicoliStoricizzaManuali == "S" ? true : false,
                    FascicoliStoricizzaAutomatici = db.FascicoliStoricizzaAutomatici == "S" ? true : false,
                    FascicoliFiltroDataApertura = db.FascicoliFiltroDataApertura == "S" ? true : false,
                    FascicoliFiltroDataChiusura = db.FascicoliFiltroDataChiusura == "S" ? true : false,
                    FascicoloCancellaNonVuoto = db.FascicoloCancellaNonVuoto == "S" ? true : false,
                    FascicoliStoricizza = db.FascicoliStoricizza == "S" ? true : false,
                    LottiStoricizza = db.LottiStoricizza == "S" ? true : false,
                    LottiCancellaDaDb = db.LottiCancellaDaDb == "S" ? true : false,
                    TabelleDiBaseStoricizza = db.TabelleDiBaseStoricizza == "S" ? true : false,
                    LogElaborazione = db.LogElaborazione,
                    DBCorrente = db.DBCorrente == "S" ? true : false
                };
                // A new instance is returned for each row, so edits on it do not touch db.
                return clsBustruct;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
        /// <summary>
        /// Builds a fresh model record from the current properties, with each Boolean written back
        /// as "S" or "N"; returns null if building fails.
        /// </summary>
        public Model.DB.BackUpStorico ValorizzaRecordByDB()
        {
            try
            {
                // Round trip with GetDB is lossy for flags: a stored value other than "S" or "N"
                // comes back from this method as "N".
                BackUpStorico result = new BackUpStorico
                {
                    IdBAckUp = IdBAckUp,
                    CodiceBackUp = CodiceBackUp,
                    DataEsecuzione = DataEsecuzione,
                    Server = Server,
                    Login = Login,
                    Password = Password,
                    DB = Db,
                    TipoAutenticazione = TipoAutenticazione,
                    CartellaBackupIndicizzati = CartellaBackupIndicizzati,
                    DataInizio = DataInizio,
                    DataFine = DataFine,
                    CategorieFiltroDataCreazione = CategorieFiltroDataCreazione ? "S" : "N",
                    CategorieFiltroDataModifica = CategorieFiltroDataModifica ? "S" : "N",
                    CategoriaCancellaRecord = CategoriaCancellaRecord ? "S" : "N",
                    ElencoCodiciCategorie = ElencoCodiciCategorie,
                    FascicoliStoricizzaManuali = FascicoliStoricizzaManuali ? "S" : "N",
                    FascicoliStoricizzaAutomatici = FascicoliStoricizzaAutomatici ? "S" : "N",
                    FascicoliFiltroDataApertura = FascicoliFiltroDataApertura ? "S" : "N",
                    FascicoliFiltroDataChiusura = FascicoliFiltroDataChiusura ? "S" : "N",
                    FascicoloCancellaNonVuoto = FascicoloCancellaNonVuoto ? "S" : "N",
                    FascicoliStoricizza = FascicoliStoricizza ? "S" : "N",
                    LottiStoricizza = LottiStoricizza ? "S" : "N",
                    LottiCancellaDaDb = LottiCancellaDaDb ? "S" : "N",
                    TabelleDiBaseStoricizza = TabelleDiBaseStoricizza ? "S" : "N",
                    DBCorrente= DBCorrente ? "S" : "N",
                    LogElaborazione =LogElaborazione
                };
                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        /// <summary>
        /// Validation gate shared by InsertInBackUp, Insert and Update; as written it accepts every
        /// instance.
        /// </summary>
        private Boolean Valida()
        {
            return true;
        }
        /// <summary>
        /// Checked by Delete before removing the record; as written it allows every deletion.
        /// </summary>
        private Boolean ValidaCancellazione()
        {
            Boolean result = true;
            return result;
        }
        /// <summary>
        /// Writes the record through the model's InsertInBackUp using the existing IdBAckUp, so
        /// Insert must run first when a new key is needed, as bEseguiBackUp does.
        /// </summary>
        public Boolean InsertInBackUp(out String err)
        {
            try
            {
                // err starts as "" so callers can test it for emptiness on success.
                err = "";
                if (!Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }
                ValorizzaRecordByDB().InsertInBackUp();
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, stack trace included, is returned in err instead of
                // being thrown.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Assigns a new key and inserts the record; returns false with a message instead of
        /// throwing.
        /// </summary>
        public Boolean Insert(out String err)
        {
            try
            {
                err = "";
                if (!Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }
                // New key is the current maximum plus one: with a highest stored id of 41 this job
                // gets 42, and the assignment to this instance stays even if the insert then
                // fails.
                this.IdBAckUp = Model.DB.BackUpStorico.GetMax() + 1;
                ValorizzaRecordByDB().Insert();
                return true;
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns -1 when validation fails or an exception occurs, otherwise the value returned by
        /// the model's Update.
        /// </summary>
        public Int32 Update()
        {
            try
            {
                if (!Valida())
                {
                    return -1;
                }
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes the record that matches the current property values; errors come back in err
        /// rather than as exceptions.
        /// </summary>
        public Boolean Delete(out String err)
        {
            try
            {
                err = "";
                if (ValidaCancellazione())
                {
                    ValorizzaRecordByDB().Delete();
                    return true;
                }
                else
                {
                    err = "Cancellazione non possibile.";
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Returns null both when no row has the key and when the lookup throws, so callers cannot
        /// tell the two apart.
        /// </summary>
        public static ClsBackUpStorico GetByPk(Int32 idBackUp)
        {
            try
            {
                Model.DB.BackUpStorico db = Model.DB.BackUpStorico.GetByPk(idBackUp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        /// <summary>
        /// Looks up by CodiceBackUp instead of the key; same null handling as GetByPk.
        /// </summary>
        public static ClsBackUpStorico GetByCodice(String codiceBackUp)
        {
            try
            {
                Model.DB.BackUpStorico db = Model.DB.BackUpStorico.GetByCodice(codiceBackUp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetByCodice");
                return null;
            }
        }
        /// <summary>
        /// Always returns a collection, never null: an empty one when the model returns null, and
        /// whatever was added before an exception otherwise.
        /// </summary>
        public static ClsBackUpStorico_Collection GetAll()
        {
            ClsBackUpStorico_Collection collBackUp = new ClsBackUpStorico_Collection();
            try
            {
                Model.DB.BackUpStorico_Collection colldb = Model.DB.BackUpStorico.GetAllCollection();
                if (colldb != null)
                {
                    foreach (Model.DB.BackUpStorico db in colldb)
                    {
                        // GetDB returns null if a row fails to convert, and that null is added as
                        // an element.
                        collBackUp.Add(GetDB(db));
                    }
                }
                return collBackUp;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                return collBackUp;
            }

        }

        /// <summary>
        /// Runs a full backup and returns true once the job record has been saved; category,
        /// document-deletion and insert failures after the setup steps are only logged and do not
        /// change the result.
        /// </summary>
        public Boolean bEseguiBackUp(out String log)
        {
            log = "Inizio elaborazione"+ Environment.NewLine;
            // The same ClsGestioneDB instance must be used for SetDbBackUp and ResetDbBackUp, so
            // it is created before the try and reused in the catch.
            ClsGestioneDB dB = new ClsGestioneDB(this);
            try
            {

                log = String.Format("Creazione database, con parametri: Server='{0}' Database='{1}' utente='{2}' " + Environment.NewLine, Server, Db, Login);
                // The two false arguments are passed as given to CreaNuovoDatabase; on failure
                // nothing has been switched yet, so no reset is needed before returning.
                if (!dB.CreaNuovoDatabase(Server, Db, Login, Password, TipoAutenticazione, false, false))
                {
                    log = String.Format("Errore in fase di creazione database" + Environment.NewLine);
                    return false;
                }
                else
                    log = String.Format("Creazione database effettuata." + Environment.NewLine);
                // From here on every failing step calls ResetDbBackUp before returning, and the
                // success path does it after the record is saved.
                dB.SetDbBackUp(Server, Db, Login, Password, TipoAutenticazione);

                String err = "";

                // Base tables and categories are emptied first so that the configuration and
                // structures created next start from a blank state.
                if (!BackUpStorico.DeleteAllTabelleBase(out err))
                {
                    log = log + "Errore in fase di eliminazione valori iniziali,. Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                if (!BackUpStorico.DeleteAllCategorie(out err))
                {
                    log = log + "Errore in fase di eliminazione valori iniziali. Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                // The configuration file is expected directly in the application path; without it
                // the run stops before anything is copied.
                String cartella = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE,"VELTADEX_ELENCOTAB_NO_BACKUP.txt");
                if (!ClsGestoreFiles.EsistenzaFile(cartella,false))
                {
                    log = log + "Errore non è stato trovato il file di configurazione " + cartella + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                List<String> elenco = ClsGestoreFiles.ReadAllLinesFromfile(cartella,false);
                // This check runs before blank lines are removed, so a file that holds only blank
                // lines passes it and an empty list reaches InsertIntoTabelle.
                if (elenco==null || elenco.Count==0)
                {
                    log = log + "Errore non è stato valorizzato correttamente il file di configurazione " + cartella + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                // Drops lines that are empty after trimming, e.g. ["A", "  ", "B"] becomes ["A",
                // "B"]; the kept lines are not trimmed.
                elenco.RemoveAll(x=>x.Trim()=="");
                if (!BackUpStorico.InsertIntoTabelle(elenco,out err))
                {
                    log = log + "Errore in fase di insert dei valori di configurazione. Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }

                // Structural steps run in this order: base tables, categories, then the
                // fixed-table check; any failure aborts the whole run.
                if (!BackUpStorico.CreaTabelleBase(TabelleDiBaseStoricizza, ClsFramework.CodiceDitta, out err))
                {
                    log = log + "Errore in fase di creazione tabelle di base Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                else
                    log = log + "Creazione tabelle di base effettuata." + err + Environment.NewLine;
                if (!BackUpStorico.CreaCategorie(out err))
                {
                    log = log + "Errore in fase di creazione delle categorie. Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }
                else
                    log = log + "Creazione delle categorie effetuata." + err + Environment.NewLine;

                if (!BackUpStorico.BackUpVerificaTabelleFisse(out err))
                {
                    log = log + "Errore. Err:" + err + Environment.NewLine;
                    dB.ResetDbBackUp();
                    return false;
                }

                // Null is turned into "" so Split does not throw; "".Split(';') gives one empty
                // entry, which the category loop skips.
                if (String.IsNullOrEmpty(ElencoCodiciCategorie))
                    ElencoCodiciCategorie = "";

                // Example: "12;;7" splits into "12", "" and "7"; the empty entry is skipped and 12
                // and 7 are archived.
                List<String> elencoCodiciDaInsert = ElencoCodiciCategorie.Split(';').ToList();



                // Collects the documents archived by the lotti and category steps, passed by ref;
                // the notification step later groups them by category.
                List<Documento> elencoDocumenti = new List<Documento>();

                if (FascicoliStoricizza)
                {
                    // Only the manual, automatic, opening-date and non-empty-delete flags are
                    // passed here, together with the company code and date range.
                    if (!BackUpStorico.BackFascicoli(ClsFramework.CodiceDitta, DataInizio.Value, DataFine.Value, FascicoliStoricizzaManuali, FascicoliStoricizzaAutomatici, FascicoliFiltroDataApertura, FascicoloCancellaNonVuoto, out err))
                    {
                        log = log + "Errore in fase di storicizzazione dei fascicoli. Err:" + err + Environment.NewLine;
                        dB.ResetDbBackUp();
                        return false;
                    }
                    else
                        log = log + "Storicizzazione dei fascicoli effettuata." + err + Environment.NewLine;
                }

                // Collects documents to be deleted after archiving; BackUpLotti, BackUpCategorie
                // and BackUpNotifiche all add to it by ref.
                List<Documento> elencoDocumentiCategoriaCancella = new List<Documento>();

                if (LottiStoricizza)
                {
                    // log is passed by ref, so the step can append its own lines before the result
                    // line below is added.
                    if (!BackUpStorico.BackUpLotti(ClsFramework.CodiceDitta, CartellaBackupIndicizzati, DataInizio.Value, DataFine.Value, LottiCancellaDaDb, CategoriaCancellaRecord, CodiceBackUp, ref elencoDocumenti, ref elencoDocumentiCategoriaCancella, out err, ref log))
                    {
                        log = log + "Errore in fase di creazione delle categorie. Err:" + err + Environment.NewLine;
                        dB.ResetDbBackUp();
                        return false;
                    }
                    else
                        log = log + "Storicizzazione dei lotti effettuata." + err + Environment.NewLine;

                }

                // A failing category is logged and skipped, and the rest still run against the
                // backup database.
                foreach (String nuovoCodiceCateoria in elencoCodiciDaInsert)
                {
                    // A non-empty code that is not a number makes Convert.ToInt32 throw, which
                    // ends the whole run in the catch, unlike a BackUpCategorie failure, which
                    // only skips that category.
                    if (!String.IsNullOrEmpty(nuovoCodiceCateoria))
                    {
                        if (!BackUpStorico.BackUpCategorie(Convert.ToInt32(nuovoCodiceCateoria), ClsFramework.CodiceDitta, DataInizio.Value, DataFine.Value, CategorieFiltroDataCreazione, ref elencoDocumenti, CartellaBackupIndicizzati, CategoriaCancellaRecord, CodiceBackUp, ref elencoDocumentiCategoriaCancella, out err, ref log))
                        {
                            log = log + "Errore in fase di storicizzazione delle categorie. Err:" + err + Environment.NewLine;
                            continue;
                        }
                    }
                }

            /*gestione notifiche*/
            if (elencoDocumenti!=null && elencoDocumenti.Count>0)
            {
                    // Groups archived documents by category: entries (5,10), (5,11) and (8,3) give
                    // keys 5 and 8, and for key 5 the list "10, 11" is passed to BackUpNotifiche.
                    List<Int32> elKey = elencoDocumenti.Select(x => x.idCategoria).Distinct().ToList();
                    foreach(Int32 IdCategorie in elKey)
                    { 

                    List<String> elencoDocumentiInLista = elencoDocumenti.Where(x => x.idCategoria == IdCategorie).Select(x=>x.idDocumento.ToString()).ToList();
                    // Ids are joined with ", " into one string, which is what BackUpNotifiche
                    // receives.
                    String elencoDocumentiInSTring = String.Join(", ", elencoDocumentiInLista.ToArray());
                    if (!BackUpStorico.BackUpNotifiche(IdCategorie,ClsFramework.CodiceDitta,elencoDocumentiInSTring, CartellaBackupIndicizzati, CategoriaCancellaRecord, CodiceBackUp , ref elencoDocumentiCategoriaCancella, out err, ref log))
                    {
                        log = log + "Errore in fase di storicizzazione delle notifiche . Err:" + err + Environment.NewLine;
                        dB.ResetDbBackUp();
                        return false;
                    }
                        // Each category handled here is appended to ElencoCodiciCategorie with
                        // ';', the same separator used when the list is split on input and on
                        // restore.
                        ElencoCodiciCategorie = ElencoCodiciCategorie + ";" + IdCategorie.ToString();
                }

            }

            // Deletion runs only after every archive step has finished, so a document is removed
            // only after it has been copied.
            if (CategoriaCancellaRecord)
            {
                foreach (Documento doc in elencoDocumentiCategoriaCancella)
                {
                    // A category id that no longer resolves is skipped silently, with no log line.
                    TestaCategoria cat = TestaCategoria.GetByPk(Convert.ToInt32(doc.idCategoria));
                    if (cat != null)
                    {
                        String descrizioneCategoria = cat.Descrizione;
                                String errDoc = "";
                        // Deletion runs as the current login, with the admin flag taken from
                        // ClsSecurity; a failure is logged and the loop moves on to the next
                        // document.
                        if (!EntityDinamica.EseguiCancellazioneDocumento(ClsSecurity.IsUtenteAmministratore(ClsFramework.Login), ClsFramework.Login, ClsFramework.CodiceDitta, descrizioneCategoria, Convert.ToInt32(doc.idCategoria), Convert.ToInt32(doc.idDocumento), 0, out errDoc))
                                    log = log + " Errore nella cancellazione del documento con id: '" + doc.idDocumento.ToString() + "' della categoria: '" + descrizioneCategoria + "'. Err:" + errDoc + Environment.NewLine;    
                        }
                }
            }
                // The record is saved only at the end, so its log and execution time describe the
                // completed run.
                DataEsecuzione = DateTime.Now;
                LogElaborazione = log;
                String err1 = "";
                // Insert runs first because it assigns IdBAckUp, which InsertInBackUp then writes
                // again with DBCorrente set to true.
                if(!Insert(out err1))
                    log = log + err1+ Environment.NewLine;
                DBCorrente = true;
                InsertInBackUp(out err1);
                // DBCorrente is put back to false so the in-memory object matches the copy saved
                // by Insert.
                DBCorrente = false;
                dB.ResetDbBackUp();
                // The file name uses the application path, a Log subfolder and the current long
                // date, so runs on the same day target the same file.
                ClsDebug.ScriviLog(ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log") + "LogBachkUp_" + System.DateTime.Now.ToLongDateString() + ".txt", err);
                return true;
            }
            catch (Exception ex)
            {
                // Any exception in the steps above, such as a null DataInizio or a non-numeric
                // category code, ends here with a reset and a false result.
                log = log + "Errore in fase di storicizzazione  . Err:" + ex.ToString() + Environment.NewLine;
                dB.ResetDbBackUp();
                return false;
            }
        }

        /// <summary>
        /// Restores an existing backup: checks the connection and backup code, copies archived
        /// files back, then restores categories, lotti and fascicoli; once the checks pass it
        /// returns true even if single steps failed, and those failures are only logged.
        /// </summary>
        public Boolean bEseguiRestore(out String log)
        {
            ClsGestioneDB dB = new ClsGestioneDB(this);
            log = "Inizio elaborazione" + Environment.NewLine;
            try
            {

                log = String.Format("Controllo database, con parametri: Server='{0}' Database='{1}' utente='{2}' " + Environment.NewLine, Server, Db, Login);

                // The connection is tested with a separate ClsBusConnessioni object before
                // SetDbBackUp, so an unreachable database returns false without switching.
                ClsBusConnessioni conn = new ClsBusConnessioni();
                conn.DataBase = Db;
                conn.Server = Server;
                conn.Login = Login;
                conn.Password = Password;
                conn.TipoDatabase= TipoAutenticazione;
                String esito = "";
                if (!conn.TestIstanzaConnessione(out esito))
                {
                    log = log + String.Format("Database non accessibile o non trovato.");
                    return false;
                }
                    

                dB.SetDbBackUp(Server, Db, Login, Password, TipoAutenticazione);

            // The code read from the backup database must match CodiceBackUp after trimming and
            // lower-casing: "BK01 " matches "bk01", an empty stored code never matches, and a null
            // CodiceBackUp throws into the catch.
            String codeB = BackUpStorico.GetCodiceBAckUpCorrente();
            if (codeB.Trim().ToLower() == "" || codeB.Trim().ToLower() != CodiceBackUp.Trim().ToLower())
            {
                log = log + String.Format("Attenzione il databse selezionato non è coerente con il codice bachk up impostato, codice back up: '" + CodiceBackUp + "'");
                dB.ResetDbBackUp();
                return false;
            }

                // Null is replaced with "" so Split does not throw; empty and non-numeric entries
                // are then ignored by the TryParse checks.
                if (String.IsNullOrEmpty(ElencoCodiciCategorie))
                    ElencoCodiciCategorie = "";

                List<String> elencoCategorie = ElencoCodiciCategorie.Split(';').ToList();

                Int32 vInt;
                foreach (String cat in elencoCategorie)
                {
                    if (Int32.TryParse(cat, out vInt))
                        TestataProspettiva.GetByPk(vInt);
                }

                // Live folders sit under the configured base paths, backup folders under
                // CartellaBackupIndicizzati, and the copies below go from backup to live.
                String cartellaIndicizzati = System.IO.Path.Combine( Parametri.GetPathBaseFileIndicizzati(), "Cartella Indicizzati");

            String cartellaFirmati =  System.IO.Path.Combine( ASFD_Parametri.GetPathBaseFileFirmati(), "Cartella Firmati") ;

            String cartellaBackUpIndicizzati = System.IO.Path.Combine( CartellaBackupIndicizzati, "Cartella Indicizzati") ;

            String cartellaBackUpFirmati = System.IO.Path.Combine( CartellaBackupIndicizzati, "Cartella Firmati");


                // errLocal is passed by ref to both copy calls and checked once afterwards, so a
                // copy failure is logged as a warning and does not stop the restore.
                String errLocal = "";
                /*indicizzati e firmati*/
                ClsGestoreFiles.CopiaDirectory(cartellaBackUpIndicizzati, cartellaIndicizzati, true, ref errLocal, true, true);
                ClsGestoreFiles.CopiaDirectory(cartellaBackUpFirmati, cartellaFirmati, true, ref errLocal, true, true);
                if (!String.IsNullOrEmpty(errLocal))
                    log = log + "Copia file indicizzati e firmati non effettuata correttamente. " + "Errore : '" + errLocal + "'" + Environment.NewLine;

                // The batch files are read from the LOTTI subfolder of CartellaBackupIndicizzati.
                String cartellaStorageLottiFirmati = System.IO.Path.Combine( CartellaBackupIndicizzati, "LOTTI") ;
                // Batch files are copied from the LOTTI subfolder into the configured signed-batch
                // path.
                String cartellaLotti = ASFD_Parametri.GetPathBaseLottiFirmati();
                ClsGestoreFiles.CopiaDirectory(cartellaStorageLottiFirmati, cartellaLotti, true, ref errLocal, true, true);


                // Categories referenced by archived lotti and notifications are merged into the
                // list with a string comparison, e.g. list "3;7" plus lotti 7 and 9 gives 3, 7, 9.
                foreach (Int32 c in BackUpStorico.GetCategorieLotti())
                {
                    if (!(elencoCategorie.Contains(c.ToString())))
                        elencoCategorie.Add(c.ToString());
                }
                foreach (Int32 c in BackUpStorico.GetCategorieNotifiche())
                {
                    if (!(elencoCategorie.Contains(c.ToString())))
                        elencoCategorie.Add(c.ToString());
                }


                // Each category is restored on its own; a failure is logged and the next category
                // still runs.
                foreach (String nuovoCodiceCateoria in elencoCategorie)
                {
                    if (Int32.TryParse(nuovoCodiceCateoria.ToString(), out vInt))
                    {
                        if (BackUpStorico.RestoreCategorie(vInt, ClsFramework.CodiceDitta, out errLocal, ref log))
                            log = log + "Restore categoria: " + vInt.ToString() + " effettuato." + Environment.NewLine;
                        else
                            log = log + "Restore categoria: " + vInt.ToString() + " non effettuato correttamente." + "Errore : '" + errLocal + "'" + Environment.NewLine;
                    }
                }

            // Lotti and fascicoli are restored after the categories, and a failure is logged
            // without changing the returned value.
            if (BackUpStorico.restoreLotti(ClsFramework.CodiceDitta, out errLocal))
                    log = log + "Restore lotti effettuato." + Environment.NewLine;
                else
                    log = log + "Restore lotti non effettuato correttamente. " + "Errore : '" + errLocal + "'" + Environment.NewLine;

                if (BackUpStorico.restoreFascicoli(ClsFramework.CodiceDitta, out errLocal))
                        log = log + "Restore Fascicoli effettuato." + Environment.NewLine;
                else
                        log = log + "Restore Fascicoli non effettuato correttamente. " + "Errore : '" + errLocal + "'" + Environment.NewLine;

                // The database switch is undone before returning, on success as in the catch
                // below.
                dB.ResetDbBackUp();

                return true;
            }
            catch (Exception ex)
            {
                log = log + "Errore in fase di restore . Err:" + ex.ToString() + Environment.NewLine;
                dB.ResetDbBackUp();
                return false;
            }
        }
    }

    /// <summary>
    /// List of jobs with an extra paging total; GetAll does not set TotaleRighePerPaginazione, so
    /// it stays 0 there.
    /// </summary>
    [Serializable()]
    public class ClsBackUpStorico_Collection : System.Collections.Generic.List<ClsBackUpStorico>
    {
        private int _totaleRighePerPaginazione;
        public ClsBackUpStorico_Collection()
            : base()
        {
        }
        /// <summary>
        /// Total row count for paging, kept apart from Count, which only counts the rows loaded
        /// into this list.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
