/*
 * Links an activity (wmc_codice) to a user group, with a permission flag and the group
 * description, converting between the Model.DB.WF_Attivita_Gruppi record and a business object.
 * The static GetByPk and GetByAttivita load records and convert each one through GetDB. Insert,
 * Update and Delete go the other way: each builds a fresh record with ValorizzaRecordByDB and
 * calls that record's own method. The collection class converts every item the same way and hands
 * the whole list, for one activity, to the record collection's SaveCollection. Every method
 * catches its own exceptions and returns -1, false or null instead of throwing.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsWF_Attivita_Gruppi : Cls_Base
    {
        #region Variabili pubbliche di sessione

        public static object senderStatico;

        #endregion

        #region Variabili private

        private const string NomeClasse = "ClsWF_Attivita_Gruppi";

        /// <summary>
        /// Activity code; holds -1 when the database value was null (see GetDB).
        /// </summary>
        private int _wmc_codice;

        private string _CodGruppo;
        private bool _Permesso;
        private string _GruppoDescrizione = "";
        #endregion

        #region Costruttori
        public ClsWF_Attivita_Gruppi()
            : base()
        {


        }
        public ClsWF_Attivita_Gruppi(object senderPerGestore)
            : base(senderPerGestore)
        {

        }
        #endregion

        #region variabili proprietà
        public int wmc_codice
        {
            set { _wmc_codice = value; }
            get { return _wmc_codice; }
        }

        public string CodGruppo
        {
            set { _CodGruppo = value; }
            get { return _CodGruppo; }
        }
        public bool Permesso
        {
            set { _Permesso = value; }
            get { return _Permesso; }
        }
        public string GruppoDescrizione
        {
            get
            {
                return _GruppoDescrizione;
            }

            set
            {
                _GruppoDescrizione = value;
            }
        }
        #endregion
        #region Funzioni di gestione dati con database

        /// <summary>
        /// Builds a business object from a database record. A null wmc_codice becomes -1. Permesso
        /// is true only for the exact string "S", so "s", "N" or null all give false. Any
        /// exception, such as one from a null db, is logged and null is returned.
        /// </summary>
        public static ClsWF_Attivita_Gruppi GetDB(Model.DB.WF_Attivita_Gruppi db)
        {
            try
            {
                var obj = new ClsWF_Attivita_Gruppi();

                obj.CodGruppo = db.CodGruppo;
                if (db.wmc_codice != null)
                    obj.wmc_codice = db.wmc_codice.Value;
                else
                    obj.wmc_codice = -1;

                obj.Permesso = (db.Permesso == "S" ? true : false);
                obj.GruppoDescrizione = db.GruppoDescrizione;

                return obj;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }

        }

        /// <summary>
        /// Builds a new record from the current properties, writing Permesso as "S" or "N".
        /// wmc_codice is written as a plain int, so an object loaded with a null code is written
        /// back with -1, not null.
        /// </summary>
        public Model.DB.WF_Attivita_Gruppi ValorizzaRecordByDB()
        {
            try
            {
                var obj2 = new Model.DB.WF_Attivita_Gruppi();
                obj2.CodGruppo = CodGruppo;
                obj2.wmc_codice = wmc_codice;
                obj2.Permesso = Permesso ? "S" : "N";
                obj2.GruppoDescrizione = GruppoDescrizione;
                return obj2;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }


        /// <summary>
        /// Returns true in every case, so the early-return branches of Insert and both Update
        /// overloads are never taken because of it.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true in every case, so Delete always goes on to the record's Delete.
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
        /// <summary>
        /// Reports failure through strError instead of ClsException. The message is appended to
        /// whatever text the caller passed in, and the integer result of the record's Update is
        /// discarded, so true only means no exception was thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                if (!Valida())
                {
                    return false;
                }

                ValorizzaRecordByDB().Update();

                return true;

            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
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
        /// Looks up by activity code and group code together. A null result means either no record
        /// or a logged error, and the caller cannot tell which.
        /// </summary>
        public static ClsWF_Attivita_Gruppi GetByPk(object CodiceAttivita, object CodiceGruppo)
        {
            try
            {
                var db = Model.DB.WF_Attivita_Gruppi.GetByPk(CodiceAttivita, CodiceGruppo);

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
        /// Returns null, not an empty collection, when the database layer gives null, and also on
        /// any exception. An item whose conversion fails is added as a null entry rather than
        /// skipped.
        /// </summary>
        public static ClsWF_Attivita_Gruppi_Collection GetByAttivita(object CodiceAttivita)
        {
            try
            {
                var colldb = Model.DB.WF_Attivita_Gruppi.GetAllCollection_ByAttivita(CodiceAttivita);
                var coll = new ClsWF_Attivita_Gruppi_Collection();

                if (colldb != null)
                {
                    foreach (var db in colldb)
                    {
                        coll.Add(GetDB(db));
                    }
                }
                else
                {
                    return null;
                }

                return coll;
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByAttivita");
                return null;
            }

        }

        #endregion


    }

    [Serializable]
    public class ClsWF_Attivita_Gruppi_Collection : List<ClsWF_Attivita_Gruppi>
    {
        /// <summary>
        /// Total row count kept for paging; it is 0 unless set.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsWF_Attivita_Gruppi_Collection()
            : base()
        {


        }
        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }

        }

        /// <summary>
        /// Converts every item with ValorizzaRecordByDB and passes the full list, together with
        /// idAttivita, to the record collection's SaveCollection in one call. err is always
        /// assigned: empty on success, or the full exception text on failure. A null item makes the
        /// conversion throw, which ends in the catch.
        /// </summary>
        public bool SaveCollection(int idAttivita, out string err)
        {
            err = "";
            try
            {
                var c = new Model.DB.WF_Attivita_Gruppi_Collection();
                foreach (var att in this)
                {
                    var DB = att.ValorizzaRecordByDB();
                    c.Add(DB);

                }

                c.SaveCollection(idAttivita);
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }
    }


}
