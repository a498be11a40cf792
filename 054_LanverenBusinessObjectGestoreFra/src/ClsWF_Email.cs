/*
 * Wraps an email record (code, Testo and Corpo) from Model.DB.WF_Email as a business object.
 * GetByPk and GetAll read records and convert them through GetDB. Insert, Update and Delete build
 * a fresh record with ValorizzaRecordByDB and call the matching method on it. Each method catches
 * its own exceptions and logs them through ClsException, returning -1 or null. GetAll is the
 * exception to this: it still returns a collection.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsWF_Email : Cls_Base
    {
        #region Variabili pubbliche di sessione

        public static object senderStatico;

        #endregion

        #region Variabili private

        private const string NomeClasse = "ClsWF_Email";

        /// <summary>
        /// Code that identifies the email; it is copied unchanged in both directions.
        /// </summary>
        private string _wfe_CodiceEmail;
        private string _Testo;
        private string _Corpo;
        #endregion

        #region Costruttori
        public ClsWF_Email()
            : base()
        {


        }
        public ClsWF_Email(object senderPerGestore)
            : base(senderPerGestore)
        {

        }
        #endregion

        #region variabili proprietà
        public string wfe_CodiceEmail
        {
            set { _wfe_CodiceEmail = value; }
            get { return _wfe_CodiceEmail; }
        }

        public string Testo
        {
            set { _Testo = value; }
            get { return _Testo; }
        }
        public string Corpo
        {
            set { _Corpo = value; }
            get { return _Corpo; }
        }
        #endregion
        #region Funzioni di gestione dati con database

        /// <summary>
        /// Copies the three fields one to one with no conversion. An exception, such as one from a
        /// null db, is logged and null is returned.
        /// </summary>
        public static ClsWF_Email GetDB(Model.DB.WF_Email db)
        {
            try
            {
                var obj = new ClsWF_Email();

                obj.Corpo = db.Corpo;
                obj.Testo = db.Testo;
                obj.wfe_CodiceEmail = db.wfe_CodiceEmail;

                return obj;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }

        }

        /// <summary>
        /// Creates a new record on each call, so changes made to the returned record do not flow
        /// back into this object.
        /// </summary>
        public Model.DB.WF_Email ValorizzaRecordByDB()
        {
            try
            {
                var obj2 = new Model.DB.WF_Email();
                obj2.Corpo = Corpo;
                obj2.Testo = Testo;
                obj2.wfe_CodiceEmail = wfe_CodiceEmail;
                return obj2;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }


        /// <summary>
        /// Returns true in every case, so Insert and Update never stop at the validation step.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true in every case, so Delete always reaches the record's Delete.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }

        public int Insert()
        {
            try
            {
                if (!Valida())
                {
                    return -1;
                }
                // If ValorizzaRecordByDB returned null, this call throws and the catch below turns
                // the failure into -1.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        public int Update()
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
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        public int Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    return ValorizzaRecordByDB().Delete();
                }
                return -1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// A null result means either no matching record or a logged error.
        /// </summary>
        public static ClsWF_Email GetByPk(object Codice)
        {
            try
            {
                var db = Model.DB.WF_Email.GetByPk(Codice);
                if (db != null)
                {
                    return GetDB(db);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Never returns null. The collection is created before the try, so a null database result
        /// gives an empty collection, and an exception returns whatever items were added before it.
        /// An item whose conversion fails is added as a null entry.
        /// </summary>
        public static ClsWF_Email_Collection GetAll()
        {
            var coll = new ClsWF_Email_Collection();
            try
            {
                var colldb = Model.DB.WF_Email.GetAllCollection();

                if (colldb != null)
                {
                    foreach (var db in colldb)
                    {
                        coll.Add(GetDB(db));
                    }
                }
                return coll;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAll");
                return coll;
            }
        }
        #endregion


    }

    [Serializable]
    public class ClsWF_Email_Collection : List<ClsWF_Email>
    {
        /// <summary>
        /// Total row count kept for paging; it is 0 unless set.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsWF_Email_Collection()
            : base()
        {


        }
        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }

        }
    }


}
