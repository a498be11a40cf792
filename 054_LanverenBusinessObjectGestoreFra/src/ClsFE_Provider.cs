using System;
using System.Collections.Generic;
using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility=Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Definisce l'oggetto ClsFE_Provider come classe generata dal tool Gen
    /// </summary>
    public class ClsFE_Provider : Cls_Base
    {

        #region Const
        /// <summary>
        /// Name of this class, kept as a constant like the other business classes.
        /// </summary>
        private const string NomeClasse = "ClsFE_Provider";
        #endregion
        #region Variabili membro
        
        private int _Codice;
        private string _Descrizione;
        private Boolean _flServizioFirma;
        private Boolean _flServizioInvio;
        private Boolean _flServizioRicezione;
        /// <summary>
        /// Starts as an empty string instead of null, until a value is loaded from the database.
        /// </summary>
        string _classe = "";
        #endregion
        #region Costruttori

        /// <summary>
        /// Costruttore di base senza parametri
        /// </summary>
        public ClsFE_Provider() : base()
        { }

        /// <summary>
        /// Costruttore con valore del chiamante
        /// </summary>
        /// <param name="senderPerGestore">Il nome che assumerà questo sender per la classe di GestoreErrori</param>		
        public ClsFE_Provider(Object senderPerGestore) : base(senderPerGestore)
        { }

        #endregion
        #region Proprietà
        
		#region Proprietà pubbliche tipizzate
        /// <summary>
		/// Ritorna o imposta il valore di Codice
		/// </summary>
		public int Codice
		{
			get{ return _Codice; }
			set{ _Codice = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di Descrizione
		/// </summary>
		public string Descrizione
		{
			get{ return _Descrizione; }
			set{ _Descrizione = value;}
		}

        /// <summary>
        /// Ritorna o imposta il valore di flServizioFirma
        /// </summary>
        public Boolean flServizioFirma
        {
            get { return _flServizioFirma; }
            set { _flServizioFirma = value; }
        }

        /// <summary>
        /// Ritorna o imposta il valore di flServizioInvio
        /// </summary>
        public Boolean flServizioInvio
        {
            get { return _flServizioInvio; }
            set { _flServizioInvio = value; }
        }

        /// <summary>
        /// Ritorna o imposta il valore di flServizioRicezione
        /// </summary>
        public Boolean flServizioRicezione
        {
            get { return _flServizioRicezione; }
            set { _flServizioRicezione = value; }
        }

        /// <summary>
        /// Ritorna o imposta il valore di classe
        /// </summary>
        public string classe
        {
            get { return _classe; }
            set { _classe = value; }
        }
        #endregion

        /// <summary>
		/// Ritorna o imposta il valore di statico sender
		/// </summary>
		public static Object senderStatico;

        #endregion
        #region Funzioni private

        /// <summary>
        /// Ritorna un oggetto della classe ClsFE_Provider
        /// </summary>
        /// <param name="db">I dati in una classe DAL</param>
        public static ClsFE_Provider GetDB(FE_Provider db)
        {
            try
            {
                ClsFE_Provider retObj = new ClsFE_Provider();
                retObj.Codice = db.Codice.Value;
                retObj.Descrizione = db.Descrizione;
                // Service flags are stored as "S"/"N"; only "S" counts as enabled.
                retObj.flServizioFirma = db.flServizioFirma == "S";
                retObj.flServizioInvio = db.flServizioInvio == "S";
                retObj.flServizioRicezione = db.flServizioRicezione == "S";
                retObj.classe = db.classe;
                return retObj;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Ritorna un oggetto DB FE_Provider valorizzato con i campi della classe
        /// </summary>
        public FE_Provider ValorizzaRecordByDB()
		{
            try
            {
                FE_Provider db = new FE_Provider();
                db.Codice = this.Codice;
                db.Descrizione = this.Descrizione;
                db.flServizioFirma = this.flServizioFirma ? "S" : "N";
                db.flServizioInvio = this.flServizioInvio ? "S" : "N";
                db.flServizioRicezione = this.flServizioRicezione ? "S" : "N";
                db.classe = this.classe;
                return db;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        #endregion
        #region Metodi di Istanza
        #region Convalida proprietà

        /// <summary>
        /// Funzione per validazione
        /// </summary>
        private bool Valida()
        {
            return true;
        }

        /// <summary>
        /// Funzione per validazione cancellazione
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// Inserisce ClsFE_Provider
        /// </summary>
        public int Insert()
        {
            try
            {
                 if (!Valida()) return -1;
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }
        /// <summary>
        /// Aggiorna ClsFE_Provider
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                if (!Valida()) return false;
                ValorizzaRecordByDB().Update();
                return true;
            }
            catch (Exception ex)
            {
                // Only ex.Message is appended; the full exception is not logged here.
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Aggiorna ClsFE_Provider
        /// </summary>
        public int Update()
        {
            try
            {
                if (!Valida()) return -1;
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Cancella ClsFE_Provider
        /// </summary>
        public int Delete()
        {
            try
            {
                // Returns -1 if the delete is not allowed or it fails.
                if (ValidaCancellazione()) return ValorizzaRecordByDB().Delete();
                return -1;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }
        
        #endregion
        #region Metodi di lettura
        /// <summary>
        /// Ritorna un oggetto ClsFE_Provider_Collection valorizzandolo con tutti i valori della tabella sul DB
        /// </summary>
        public static ClsFE_Provider_Collection GetAllCollection()
		{

            try
            {
                FE_Provider_Collection db = FE_Provider.GetAllCollection();
                ClsFE_Provider_Collection coll = new ClsFE_Provider_Collection();
                if (db != null)
                    foreach (FE_Provider item in db)
                        coll.Add(GetDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
		}

        /// <summary>
        /// Ritorna un oggetto ClsFE_Provider_Collection con i provider filtrati per servizio di invio e ricezione
        /// </summary>
        public static ClsFE_Provider_Collection GetAllCollection(Boolean bInvio, Boolean bRicezione)
        {

            try
            {
                FE_Provider_Collection db = FE_Provider.GetAllCollection(bInvio,bRicezione);
                ClsFE_Provider_Collection coll = new ClsFE_Provider_Collection();
                if (db != null)
                    foreach (FE_Provider item in db)
                        coll.Add(GetDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Ritorna il ClsFE_Provider con il codice indicato
        /// </summary>
        public static ClsFE_Provider GetByPk(int CodiceProvider)
        {

            try
            {
                FE_Provider db = FE_Provider.GetByPk(CodiceProvider);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Ritorna il ClsFE_Provider con la descrizione indicata
        /// </summary>
        public static ClsFE_Provider GetByDescrizione(string DescProvider)
        {

            try
            {
                FE_Provider db = FE_Provider.GetByDescrizione(DescProvider);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByDescrizione");
                return null;
            }
        }
        #endregion

        #endregion
    }
    /// <summary>
    /// List of providers; the page total is filled in only by paged queries.
    /// </summary>
    [Serializable()]
    public class ClsFE_Provider_Collection : List<ClsFE_Provider>
    {
        private int _totaleRighePerPaginazione;
        public ClsFE_Provider_Collection() { }
        //nei casi in cui la query che deve fornire la collection supporta la funzionalità di paginazione
        //e cioè usiamo quando si deve composte a mano (attraverso StoreProcedure) e non con gli oggest di 
        //parsing del modello contenitore, allora la proprietà TotaleRighePerPaginazione ci deve sempre
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }

}
