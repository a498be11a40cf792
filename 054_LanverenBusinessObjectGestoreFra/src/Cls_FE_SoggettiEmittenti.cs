/*
 * Maps an issuing subject between the business object Cls_FE_SoggettiEmittenti and the database
 * entity FE_SoggettiEmittenti. ValorizzaRecord builds a new entity from the object's properties
 * for Insert, Update and Delete. ValorizzaClasseByDB builds an object from a loaded entity for
 * GetByPk, GetAllCollection and GetAllCollectionBySoggetto. Valida checks the subject code against
 * the VAT number, and IsNew separates objects created in memory from objects read from the
 * database.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region class Cls_FE_SoggettiEmittenti

    public class Cls_FE_SoggettiEmittenti: Cls_Base
    {
        #region Dichiarazione Variabili

        private Int32 _idSoggettoEmittente;
        private string _SoggettoEmittente;
        private string _PartitaIva;
        private Int32 _FE_Codice_Campo;

        private const string NomeClasse = "Cls_FE_SoggettiEmittenti";
        /// <summary>
        /// Starts true for any object created with new; only ValorizzaClasseByDB sets it to false.
        /// </summary>
        private bool _IsNew = true;
        #endregion


        #region Proprietà

		/// <summary>
        /// IdSoggettoEmittente 
        /// </summary>
        public Int32 idSoggettoEmittente
        {
            get { return _idSoggettoEmittente; }
            set { _idSoggettoEmittente = value; }
        }

        /// <summary>
        /// SoggettoEmittente: CP, TS
        /// </summary>
        public string SoggettoEmittente
        {
            get { return _SoggettoEmittente; }
            set {_SoggettoEmittente = value; }
        }

        /// <summary>
        /// Solo se SoggettoEmittente = TS; altrimenti NULL
        /// </summary>
        public string PartitaIva
        {
            get { return _PartitaIva; }
            set { _PartitaIva = value; }
        }

        /// <summary>
        /// Key field: GetByPk searches the database by this value.
        /// </summary>
        public Int32 FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set { _FE_Codice_Campo = value; }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion



        #region Costruttori

        /// <summary>
        /// Inizializza una nuova instanza della classe Cls_FE_SoggettiEmittenti.
        /// </summary>
        public Cls_FE_SoggettiEmittenti()
        {
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe Cls_FE_SoggettiEmittenti.
        /// </summary>
        /// <param name="senderPerGestore">oggetto di chiamata</param>
        public Cls_FE_SoggettiEmittenti(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion

        #region Metodi

        /// <summary>
        /// Inizializza e riempie un tipo <see cref="FE_SoggettiEmittenti">entità del DB</see> a partire da 
        /// questa istanza di	Cls_FE_SoggettiEmittenti
        /// </summary>
        private FE_SoggettiEmittenti ValorizzaRecord()
        {
            // A new entity is built on every call, so each write sends the object's current
            // property values and keeps no link to an earlier load.
            FE_SoggettiEmittenti objDb = new FE_SoggettiEmittenti();

            objDb.idSoggettoEmittente = idSoggettoEmittente;
            objDb.SoggettoEmittente = SoggettoEmittente;
            objDb.PartitaIva = PartitaIva;
            objDb.FE_Codice_Campo = FE_Codice_Campo;

            return objDb;
        }

        private static Cls_FE_SoggettiEmittenti ValorizzaClasseByDB(FE_SoggettiEmittenti objDb)  
        {
            Cls_FE_SoggettiEmittenti item = new Cls_FE_SoggettiEmittenti();

            item.idSoggettoEmittente = objDb.NN_idSoggettoEmittente;
            item.SoggettoEmittente = objDb.SoggettoEmittente;
            // An empty or null VAT number in the database leaves PartitaIva null, so an empty
            // string never comes back as "".
            if (!string.IsNullOrEmpty(objDb.PartitaIva))
                item.PartitaIva = objDb.PartitaIva;
            item.FE_Codice_Campo = objDb.NN_FE_Codice_Campo;

            // Marks the object as loaded from the database.
            item.IsNew = false;

            return item;
        }


        /// <summary>
        /// Esegue l'insert di un record di <see cref="FE_SoggettiEmittenti"/>
        /// </summary>
        /// <returns></returns>
        public bool Insert(ref string strError)
        {
            try
            {
                // A return value of -1 from the entity Insert is treated as a failed save, with no
                // exception raised.
                if (ValorizzaRecord().Insert() != -1)
                    return true;

                // The message is appended to whatever text the caller already put in strError.
                strError = strError + "Errore nel salvataggio dei dati . ";
                return false;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati . Err: " + ex.Message;
                return false;
            }

        }


        /// <summary>
        /// Esegue l'Update di un record di <see cref="FE_SoggettiEmittenti"/>
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                // Success is assumed unless Update throws; the number of rows affected is not
                // checked.
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Esegue la delete di un record di <see cref="FE_SoggettiEmittenti"/>
        /// </summary>
        public bool Delete(ref string strError)
        {
            try
            {
                // Unlike Insert and Update, Delete overwrites strError, clearing it first and
                // replacing it on failure.
                strError = "";
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                strError = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Metodo che si occupa di validare la classe
        /// </summary>
        /// <param name="bVisualizzaMsg">Flag visualizzazione messaggi</param>
        /// <returns>true, la validazione è andata a buon fine; false la validazione contiene almeno un errore</returns>
        public bool Valida(bool bVisualizzaMsg, out string error)
        {
            error = "";
            try
            {              

                // The checks run in order and the first failure returns, so only one message is
                // reported at a time.
                if (string.IsNullOrEmpty(SoggettoEmittente))
                {
                    if (bVisualizzaMsg)
                        ClsException.GestException("Soggetto obbligatorio", enumErrorType.ERRORE, "Valida");
                    error = "Soggetto obbligatorio";
                    return false;
                }

                // Subject codes are compared with the enum member names, so a CP subject passes
                // only with an empty or null VAT number.
                if (SoggettoEmittente == TipoSoggettoEmittente.CP.ToString() && !string.IsNullOrEmpty(PartitaIva))
                {
                    if (bVisualizzaMsg)
                        ClsException.GestException("La Partita iva non deve essere valorizzata", enumErrorType.ERRORE, "Valida");
                    error = "La Partita iva non deve essere valorizzata";
                    return false;
                }

                // A TS subject must carry a VAT number.
                if (SoggettoEmittente == TipoSoggettoEmittente.TS.ToString() && string.IsNullOrEmpty(PartitaIva))
                {
                    if (bVisualizzaMsg)
                        ClsException.GestException("Partita iva obbligatoria", enumErrorType.ERRORE, "Valida");
                    error = "Partita iva obbligatoria";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // On an exception error stays empty, and the message is always sent to
                // GestException whatever bVisualizzaMsg says.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Cerca un record di <see cref="Cls_FE_SoggettiEmittenti">Soggetti emittenti</see>
        /// a partire dai campi chiave.
        /// </summary>
        /// <param name="FE_Codice_Campo">codice campo</param>
        /// <returns></returns>
        public static Cls_FE_SoggettiEmittenti GetByPk(int FE_Codice_Campo)
        {
            try
            {                
                // A missing record gives null, and so does an exception, which is also reported
                // through GestException.
                FE_SoggettiEmittenti objDb = FE_SoggettiEmittenti.GetByPk(FE_Codice_Campo);
                if (objDb != null)                
                    return ValorizzaClasseByDB(objDb);                

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }        

        /// <summary>
        /// Estrae tutti i record di  <see cref="FE_SoggettiEmittenti">Soggetti emittenti</see>.
        /// </summary>
        /// <returns></returns>
        public static Cls_FE_SoggettiEmittenti_Collection GetAllCollection()
        {
            try
            {
                // Records come back sorted by subject code.
                string strOrd = "SoggettoEmittente";
                FE_SoggettiEmittenti_Collection objCollectionDb = FE_SoggettiEmittenti.GetAllCollection_Ord(strOrd);
                Cls_FE_SoggettiEmittenti_Collection objNuovaCollection = new Cls_FE_SoggettiEmittenti_Collection();                

                // A null result from the database gives an empty collection, while an exception
                // gives null, so callers should test for both.
                if (objCollectionDb != null)
                {
                    // Scorre la collection del DB
                    foreach (FE_SoggettiEmittenti objDb in objCollectionDb)
                    {
                        objNuovaCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objNuovaCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public static Cls_FE_SoggettiEmittenti GetAllCollectionBySoggetto(TipoSoggettoEmittente soggetto, string partitaIva)
        {
            try
            {
                // Looks up one record by subject code and VAT number, returning a mapped object or
                // null when there is no match or an error occurs.
                FE_SoggettiEmittenti objDb = FE_SoggettiEmittenti.GetBySoggettoPartitaIva(soggetto.ToString(), partitaIva);
                if (objDb != null)
                    return ValorizzaClasseByDB(objDb);

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionBySoggetto");
                return null;
            }
        }
        #endregion
    }
    #endregion


    #region class Cls_FE_SoggettiEmittenti_Collection

    /// <summary>
    /// Rappresenta una collezione di informazioni <see cref="Cls_FE_SoggettiEmittenti"/>.
    /// </summary>
    [Serializable()]    
    public class Cls_FE_SoggettiEmittenti_Collection : List<Cls_FE_SoggettiEmittenti>
    {

        #region
        /// <summary>
        /// Total row count kept for paging; the collection only stores and returns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Inizializza una nuova istanza della classe
        /// Cls_FE_SoggettiEmittenti_Collection.
        /// </summary>
        public Cls_FE_SoggettiEmittenti_Collection()
        { }

        

        /// <summary>
        /// TotaleRighePerPaginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}
