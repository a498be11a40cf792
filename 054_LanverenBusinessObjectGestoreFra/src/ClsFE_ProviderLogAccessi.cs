/*
 * Wraps one provider access-log row, moving data between the data-layer record
 * Lanveren.Model.DB.FE_ProviderLogAccessi and a business object with the same fields. GetDB copies
 * a record into a new instance, and ValorizzaRecordByDB copies an instance back into a fresh
 * record. Insert, both Update overloads and Delete each build such a record and hand it to the
 * data layer. The static InsertLog overloads fill a new entry from their arguments, the current
 * time, ClsFramework.Login and ClsFramework.CodiceDitta, then insert it. Errors are logged through
 * Utility.ClsException.GestException and turned into null or -1, except in Update(ref string),
 * which appends to the caller's message, and in InsertLog, which discards whatever reaches it.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    public class ClsFE_ProviderLogAccessi: Cls_Base
    {
        public static Object senderStatico;

        private const String NomeClasse = "ClsFE_ProviderLogAccessi";

        #region ***** Contructor *****
        public ClsFE_ProviderLogAccessi() { }

        public ClsFE_ProviderLogAccessi(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion


        #region ***** Proprietà pubbliche *****
        private Int32? _CodiceProvider;
        public Int32? CodiceProvider
        {
            get
            {
                return _CodiceProvider;
            }
            set
            {
                _CodiceProvider = value;
            }
        }

        private Int64? _idLog;
        public Int64? idLog
        {
            get { return _idLog; }
            set { _idLog = value; }
        }

        private String _LogChiamata;
        public String LogChiamata
        {
            get { return _LogChiamata; }
            set { _LogChiamata = value; }
        }

        private String _DettaglioLog;
        public String DettaglioLog
        {
            get { return _DettaglioLog; }
            set { _DettaglioLog = value; }
        }

        private String _DataDocumento;
        public String DataDocumento
        {
            get { return _DataDocumento; }
            set { _DataDocumento = value; }
        }

        private String _NumeroDocumento;
        public String NumeroDocumento
        {
            get { return _NumeroDocumento; }
            set { _NumeroDocumento = value; }
        }

        private DateTime? _DataOperazione;
        public DateTime? DataOperazione
        {
            get { return _DataOperazione; }
            set { _DataOperazione = value; }
        }

        /// <summary>
        /// String view over the same backing field as DataOperazione: setting it overwrites
        /// DataOperazione with the result of TnetConvert.ToDatetimeOrNull. It is not linked to
        /// sDataOperazione, which is stored separately.
        /// </summary>
        public String DataOperazione_Str
        {
            get { return TnetConvert.ToDataString(_DataOperazione); }
            set { _DataOperazione = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// Free-text operation date kept in its own column; InsertLog fills it from its argument
        /// or, when that argument is empty, from DataOperazione.
        /// </summary>
        private String _sDataOperazione;
        public String sDataOperazione
        {
            get { return _sDataOperazione; }
            set { _sDataOperazione = value; }
        }

        private String _utente;
        public String utente
        {
            get { return _utente; }
            set { _utente = value; }
        }

        private String _codiceDitta;
        public String codiceDitta
        {
            get { return _codiceDitta; }
            set { _codiceDitta = value; }
        }
        #endregion

        #region Costruttore da DB
        /// <summary>
        /// Builds a business object from a data-layer record by copying the ten fields one to one.
        /// A null record throws inside the try, which is logged under "GetDB" and yields null, so
        /// callers must check the result.
        /// </summary>
        public static ClsFE_ProviderLogAccessi GetDB(Lanveren.Model.DB.FE_ProviderLogAccessi db)
        {
            try
            {
                ClsFE_ProviderLogAccessi item = new ClsFE_ProviderLogAccessi
                {
                    CodiceProvider = db.CodiceProvider,
                    idLog = db.idLog,
                    LogChiamata = db.LogChiamata,
                    DettaglioLog = db.DettaglioLog,
                    DataDocumento = db.DataDocumento,
                    NumeroDocumento = db.NumeroDocumento,
                    DataOperazione = db.DataOperazione,
                    utente = db.utente,
                    codiceDitta = db.codiceDitta,
                    sDataOperazione = db.sDataOperazione
                };

                return item;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: a new data-layer record carrying the current property values, ready
        /// for that record's own Insert, Update or Delete. On an exception it logs and returns
        /// null.
        /// </summary>
        public Lanveren.Model.DB.FE_ProviderLogAccessi ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderLogAccessi item = new Lanveren.Model.DB.FE_ProviderLogAccessi
                {
                    CodiceProvider = CodiceProvider,
                    idLog = idLog,
                    LogChiamata = LogChiamata,
                    DettaglioLog = DettaglioLog,
                    DataDocumento = DataDocumento,
                    NumeroDocumento = NumeroDocumento,
                    DataOperazione = DataOperazione,
                    utente = utente,
                    codiceDitta = codiceDitta,
                    sDataOperazione = sDataOperazione
                };


                return item;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion

        #region Valida e Validadel
        private bool Valida()
        {
            return true;
        }
        private bool ValidaCancellazione()
        {
            return true;
        }
        #endregion

        #region Metodi public per Insert, Update e Delete

        /// <summary>
        /// Returns -1 when Valida rejects the data or when an exception is caught and logged;
        /// otherwise it returns whatever the record's Insert returns.
        /// </summary>
        public Int32 Insert()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.FE_ProviderLogAccessi FE_ProviderLogAccessiItem = ValorizzaRecordByDB();

                // If ValorizzaRecordByDB returned null, this call throws, and the catch below
                // turns that into -1.
                return FE_ProviderLogAccessiItem.Insert();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Reports success as a Boolean and failure through strError. The message is appended to
        /// the existing text rather than replacing it, so one string can collect errors from
        /// several calls. The value returned by the record's Update is ignored, so only a refused
        /// validation or an exception makes this return false. Nothing goes through GestException
        /// here.
        /// </summary>
        public Boolean Update(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.FE_ProviderLogAccessi FE_ProviderLogAccessiItem = ValorizzaRecordByDB();

                FE_ProviderLogAccessiItem.Update();

                return true;


            }

            catch (Exception err)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + err.Message;
                return false;
            }
        }

        /// <summary>
        /// Integer form of the update: it passes through the data layer's result, and returns -1 on
        /// a refused validation or a logged exception.
        /// </summary>
        public Int32 Update()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.FE_ProviderLogAccessi FE_ProviderLogAccessiItem = ValorizzaRecordByDB();

                return FE_ProviderLogAccessiItem.Update();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes the row matching this object's fields through a freshly built record; -1 means
        /// ValidaCancellazione refused or an exception was logged.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    Lanveren.Model.DB.FE_ProviderLogAccessi FE_ProviderLogAccessiItem = ValorizzaRecordByDB();

                    return FE_ProviderLogAccessiItem.Delete();
                }
                else
                    return -1;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }
        #endregion

        #region Statici

        /// <summary>
        /// Short form without a textual operation date: the empty string it passes makes the full
        /// overload derive sDataOperazione from the current time.
        /// </summary>
        public static void InsertLog(Int32 CodiceProvider, String LogChiamata, String DettaglioLog,
                String DataDocumento, String NumeroDocumento)
        {
            InsertLog(CodiceProvider, LogChiamata, DettaglioLog, DataDocumento, "", NumeroDocumento);
        }
        /// <summary>
        /// Creates and inserts one log entry. idLog comes from the data layer's GetMax, the
        /// timestamp from DateTime.Now, and user and company from ClsFramework.Login and
        /// ClsFramework.CodiceDitta. Exceptions that escape here, for example from GetMax or the
        /// ClsFramework reads, are caught and discarded, so they never reach the caller.
        /// </summary>
        public static void InsertLog(Int32 CodiceProvider, String LogChiamata, String DettaglioLog,
                String DataDocumento, String sDataOperazione, String NumeroDocumento)
        {
            try

            {
                ClsFE_ProviderLogAccessi log = new ClsFE_ProviderLogAccessi();
                log.CodiceProvider = CodiceProvider;
                log.idLog = Lanveren.Model.DB.FE_ProviderLogAccessi.GetMax();
                log.LogChiamata = LogChiamata;
                log.DettaglioLog = DettaglioLog;
                log.DataDocumento = DataDocumento;
                log.NumeroDocumento = NumeroDocumento;
                log.DataOperazione = DateTime.Now;
                log.utente = ClsFramework.Login;
                log.codiceDitta = ClsFramework.CodiceDitta;
                // Only the empty string selects the fallback; a null argument goes to the else
                // branch and is stored as null.
                if (sDataOperazione == "")
                {
                    // Nullable<DateTime>.ToString formats the non-null value with the current
                    // culture's default pattern, so the stored text depends on the machine's
                    // culture settings.
                    log.sDataOperazione = log.DataOperazione.ToString();
                }
                else
                {
                    log.sDataOperazione = sDataOperazione;
                }
                // The integer returned by Insert, which is -1 on failure, is not checked.
                log.Insert();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Looks the row up by provider code and log id. It returns null both when no row exists
        /// and when an exception is logged.
        /// </summary>
        public static ClsFE_ProviderLogAccessi GetByPk(Int32 CodiceProvider, String idLog)
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderLogAccessi FE_ProviderLogAccessiItem = Lanveren.Model.DB.FE_ProviderLogAccessi.GetByPk(CodiceProvider, idLog);

                if (FE_ProviderLogAccessiItem != null)
                    return GetDB(FE_ProviderLogAccessiItem);
                else
                    return null;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Maps every data-layer record to a business object. A null collection from the data layer
        /// gives an empty result, while an exception gives null, so callers can tell the two apart.
        /// An item whose GetDB call fails is added as a null entry.
        /// </summary>
        public static ClsFE_ProviderLogAccessi_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderLogAccessi_Collection dbCollection = Lanveren.Model.DB.FE_ProviderLogAccessi.GetAllCollection();

                ClsFE_ProviderLogAccessi_Collection collection = new ClsFE_ProviderLogAccessi_Collection();

                if (dbCollection != null)
                {
                    foreach (Lanveren.Model.DB.FE_ProviderLogAccessi db in dbCollection)
                    {
                        collection.Add(GetDB(db));
                    }
                }
                return collection;

            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        #endregion

        #region Collection
        /// <summary>
        /// List of log entries nested inside the business class, with a plain settable
        /// TotaleRighePerPaginazione count carried alongside the items for paging.
        /// </summary>
        [Serializable]
        public class ClsFE_ProviderLogAccessi_Collection : List<ClsFE_ProviderLogAccessi>
        {
            private Int32 _totaleRighePerPaginazione;

            public ClsFE_ProviderLogAccessi_Collection() { }
            public Int32 TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}
