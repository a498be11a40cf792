/*
 * Keeps, per company and category, a minimum certificate expiry date stored in
 * Lanveren.Model.DB.AS_CheckScadenzaCertificato. Writes copy the properties into a new DB record
 * through ValorizzaRecord, and reads copy records into new instances through ValorizzaClasseByDB.
 * GetByPk shows that a row is found by company code plus category code, and Insert generates no
 * key, so the caller sets both. ChekScadenzaValorizzata combines the lookup, insert and update for
 * the current company so that the stored date can only move earlier.
 */
using System;
using System.Data.Common;
using System.Collections.Generic;




using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities.Utility;




namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_CheckScadenzaCertificato : Cls_Base
    {

        #region COSTANTI NOMECLASSE
        private const string NomeClasse = "ClsAS_CheckScadenzaCertificato";
        #endregion
        #region MEMBRI
        private String _CodiceDitta;
        private Nullable<Int32> _CodiceCategoria;
        private Nullable<DateTime> _DataMinimaScadenzaCertificato;
        #endregion
        #region PROPRIETA

        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
      
        public Nullable<Int32> CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
      
        public Nullable<DateTime> DataMinimaScadenzaCertificato
        {
            get { return _DataMinimaScadenzaCertificato; }
            set { _DataMinimaScadenzaCertificato = value; }
        }
        #endregion
        #region Costruttori
        public ClsAS_CheckScadenzaCertificato()
        {

        }
        public ClsAS_CheckScadenzaCertificato(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion
        /// <summary>
        /// The record carries both key fields, so Update and Delete act on the row named by
        /// CodiceDitta and CodiceCategoria as they stand on this object.
        /// </summary>
        private Lanveren.Model.DB.AS_CheckScadenzaCertificato ValorizzaRecord()
        {
            Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb = new Lanveren.Model.DB.AS_CheckScadenzaCertificato();
            objDb.CodiceCategoria = this.CodiceCategoria;
            objDb.CodiceDitta = this.CodiceDitta;
            objDb.DataMinimaScadenzaCertificato = this.DataMinimaScadenzaCertificato;
            return objDb;
        }
        /// <summary>
        /// Uses the parameterless constructor, so instances read from the DB carry no
        /// senderPerGestore.
        /// </summary>
        private static ClsAS_CheckScadenzaCertificato ValorizzaClasseByDB(Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb)
        {
            ClsAS_CheckScadenzaCertificato newClasse = new ClsAS_CheckScadenzaCertificato();
            newClasse.CodiceCategoria = objDb.CodiceCategoria;
            newClasse.CodiceDitta = objDb.CodiceDitta;
            newClasse.DataMinimaScadenzaCertificato = objDb.DataMinimaScadenzaCertificato;
            return newClasse;
        }
        /// <summary>
        /// No key is computed here, unlike the other classes of this kind, so CodiceDitta and
        /// CodiceCategoria must be set first. A DB result of -1 or an exception gives false and
        /// appends text to strError.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb = ValorizzaRecord();
                // INSERT
                if (objDb.Insert() != -1)
                {
                    return true;
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The result of objDb.Update is not inspected, so true only means that no exception was
        /// thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }
       
        /// <summary>
        /// err is cleared on success; on an exception it receives the full exception text.
        /// </summary>
        public bool Delete(out String err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb = ValorizzaRecord();
                objDb.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
       
        /// <summary>
        /// Returns null when no row matches and also when the lookup throws, after passing the
        /// exception to ClsException.GestException as ERRORE.
        /// </summary>
        public static ClsAS_CheckScadenzaCertificato GetByPk(String par_CodiceDitta, Int32 par_CodiceCategoria)
        {
            try
            {
                Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb = Lanveren.Model.DB.AS_CheckScadenzaCertificato.GetByPk(par_CodiceDitta, par_CodiceCategoria);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
       
        /// <summary>
        /// A null DB collection gives an empty list, while an exception gives null.
        /// </summary>
        public static ClsAS_CheckScadenzaCertificato_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_CheckScadenzaCertificato_Collection coll = Lanveren.Model.DB.AS_CheckScadenzaCertificato.GetAllCollection();
                ClsAS_CheckScadenzaCertificato_Collection classecoll = new ClsAS_CheckScadenzaCertificato_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_CheckScadenzaCertificato objDb in coll)
                    {
                        classecoll.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return classecoll;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }


        /// <summary>
        /// Records a certificate expiry date for a category of the current company, keeping only
        /// the earliest date seen. If the stored date is ten days ahead and the new one five days
        /// ahead, the row is updated; a new date twenty days ahead leaves it unchanged.
        /// </summary>
        public static void ChekScadenzaValorizzata(int CodCategoria, DateTime? dataScadenzaCertificato)
        {
            // se non é stata messa data esco
            if (!dataScadenzaCertificato.HasValue)
                return;

            // controllo se č giä inserito il meccanismo per effettuare un aggiornamento 
            string err = "";
            // GetByPk also returns null after a lookup error, and in that case the code goes on to
            // attempt an insert.
            ClsAS_CheckScadenzaCertificato objRecord = ClsAS_CheckScadenzaCertificato.GetByPk(ClsFramework.CodiceDitta, CodCategoria);
            // non č giä inserito
            if (objRecord == null)
            {
                // inserisco i nuovi dati
                objRecord = new ClsAS_CheckScadenzaCertificato();
                objRecord.CodiceCategoria = CodCategoria;
                objRecord.CodiceDitta = ClsFramework.CodiceDitta;
                objRecord.DataMinimaScadenzaCertificato = dataScadenzaCertificato;
                // The outcome of Insert and the text in err are not checked.
                objRecord.Insert(ref err);
            }
            else
            {
                // ci sono giä, controllo se sono da aggirnare
                if (objRecord.DataMinimaScadenzaCertificato > dataScadenzaCertificato)
                {
                    // aggiorno la data
                    objRecord.DataMinimaScadenzaCertificato = dataScadenzaCertificato;
                    // The update runs only when the stored date is later than the new one. If the
                    // stored date is null, the lifted > comparison is false, so a null is never
                    // replaced here.
                    objRecord.Update(ref err);
                }
            }
        }


    }

    /// <summary>
    /// List of these records with a paging total that no method here sets.
    /// </summary>
    [Serializable()]
    public class ClsAS_CheckScadenzaCertificato_Collection : List<ClsAS_CheckScadenzaCertificato>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        public ClsAS_CheckScadenzaCertificato_Collection() : base()
        {
        }
    }
}
