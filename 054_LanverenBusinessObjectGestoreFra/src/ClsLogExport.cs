/*
 * Maps rows of the LogExport table to and from ClsLogExport objects, and wraps their insert,
 * update, delete and filtered listing. GetDB builds an object from a database record, and
 * ValorizzaRecordByDB builds a fresh record from the object, so Insert, Update and Delete all act
 * on a new record built from the current property values. Insert chooses the next ID_Log itself
 * before saving. GetAllLog passes its filters straight to the data layer and converts each
 * returned row with GetDB. Each data method catches its own exceptions and reports failure through
 * err, a -1 result, or a null return after logging with ClsException.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Della collezione LogExport
    /// </summary>
    public class ClsLogExport : Cls_Base
    {
        public static object senderStatico;
        private const String NomeClasse = "ClsLogExport";

        Int32? _ID_Log;
        String _login;
        DateTime? _DataEstrazione;
        Int32? _NumeroFiles;
        Int32? _CategoriaEstratta;

        public ClsLogExport() : base()
        {
        }
        public ClsLogExport(object senderPerGestore) : base(senderPerGestore)
        { }

        public Int32? ID_Log { get { return _ID_Log; } set { _ID_Log = value; } }

        public String login { get { return _login; } set { _login = value; } }

        public DateTime? DataEstrazione { get { return _DataEstrazione; } set { _DataEstrazione = value; } }
        /// <summary>
        /// String view of DataEstrazione: the getter formats the stored date through
        /// TnetConvert.ToDataString, and the setter replaces the stored date with whatever
        /// TnetConvert.ToDatetimeOrNull makes of the text.
        /// </summary>
        public String DataEstrazione_Str { get { return TnetConvert.ToDataString(_DataEstrazione); } set { _DataEstrazione = TnetConvert.ToDatetimeOrNull(value); } }

        public Int32? NumeroFiles { get { return _NumeroFiles; } set { _NumeroFiles = value; } }

        public Int32? CategoriaEstratta { get { return _CategoriaEstratta; } set { _CategoriaEstratta = value; } }
      
        #region Metodi di gestione classi
        /// <summary>
        /// Ritorna il record GetDB
        /// </summary>
        /// <param name="db"></param>
        /// <returns></returns>
        public static ClsLogExport GetDB(Lanveren.Model.DB.LogExport db)
        {
            // Any exception while copying, such as one from a null db, is logged and turns into a
            // null result, so callers of GetDB must be ready for null.
            try
            {
                return new ClsLogExport()
                {
                    ID_Log = db.ID_Log,
                    login = db.login,
                    DataEstrazione = db.DataEstrazione,
                    NumeroFiles = db.NumeroFiles,                    
                    CategoriaEstratta = db.CategoriaEstratta
                };
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
        /// <summary>
        /// ValorizzaRecordByDB()
        /// </summary>
        /// <returns></returns>
        public Lanveren.Model.DB.LogExport ValorizzaRecordByDB()
        {
            try
            {
                // A new record is built on each call, so changes made later to a returned record
                // do not flow back into this object.
                Lanveren.Model.DB.LogExport db = new Lanveren.Model.DB.LogExport();
                db.ID_Log = ID_Log;
                db.login = login;
                db.DataEstrazione = DataEstrazione;
                db.NumeroFiles = NumeroFiles;
                db.CategoriaEstratta = CategoriaEstratta;

                return db;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        /// <summary>
        /// Validazione
        /// </summary>
        /// <returns></returns>
        private Boolean Valida()
        {
            // Valida accepts every record, so Insert and Update never take their refusal branch.
            return true;
        }
        /// <summary>
        /// Cancellazione
        /// </summary>
        /// <returns></returns>
        private Boolean ValidaCancellazione()
        {
            // Every deletion is accepted, so Delete always reaches the database call.
            return true;
        }
        /// <summary>
        /// Inserimento
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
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

                // The key is the current maximum plus one and is written into this object before
                // the save; for example, a table whose highest ID_Log is 41 gives the new row 42.
                // If the save then throws, ID_Log keeps the new value.
                ID_Log = Lanveren.Model.DB.LogExport.GetMax() + 1;

                // Esegui il salvataggio
                ValorizzaRecordByDB().Insert();

                return true;
            }
            catch (Exception ex)
            {
                // On failure err carries the full exception text, and the method returns false
                // instead of rethrowing.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Aggiornamento
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            try
            {
                // A result of -1 marks both a refused validation and a caught exception; any other
                // value is whatever the record's Update returns.
                if (!Valida()) { return -1; }
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }

        }
        /// <summary>
        /// Cancellazione
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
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
                err = "Cancellazione non possibile.";
                return false;
            }
            catch (Exception ex)
            {
                // As in Insert, err receives the full exception text, and nothing is rethrown.
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Ritorna la lista dei log di esportazione secondo i filtri
        /// </summary>
        /// <param name="Login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="dt1"></param>
        /// <param name="dt2"></param>
        /// <param name="operatoreData"></param>
        /// <param name="numFile1"></param>
        /// <param name="numFile2"></param>
        /// <param name="operatoreNumFile"></param>
        /// <returns></returns>
        public static ClsLogExport_Collection GetAllLog(String Login, Int32? idCategoria, DateTime? dt1, DateTime? dt2, 
                                                String operatoreData, Int32? numFile1, Int32? numFile2, String operatoreNumFile)
        {
            try
            {
                ClsLogExport_Collection coll = new ClsLogExport_Collection();

                Lanveren.Model.DB.LogExport_Collection elencoLog = Lanveren.Model.DB.LogExport.GetAllLog(Login, idCategoria, dt1, dt2, operatoreData, numFile1,numFile2,operatoreNumFile);
                // A null or empty result from the data layer yields an empty collection, not null;
                // null is returned only when an exception is caught.
                if (elencoLog != null)
                {
                    if (elencoLog.Count > 0 )
                    {
                        foreach (Lanveren.Model.DB.LogExport item in elencoLog)
                        {
                            // A row that GetDB fails to convert is added as a null entry.
                            coll.Add(GetDB(item));
                        }
                    }
                }
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllLog");
                return null;
            }
        }
        #endregion
    }
    #region ClsLogExport_Collection
    [Serializable]
    public class ClsLogExport_Collection : List<ClsLogExport>
    {
        int _totaleRighePerPaginazione;
        public ClsLogExport_Collection() { }
        /// <summary>
        /// This is separate from Count, and GetAllLog never sets it, so it stays 0 unless a caller
        /// assigns it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
