using System;
using System.Collections.Generic;
using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility=Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Definisce l'oggetto ClsFE_ProviderDittaImp come classe generata dal tool Gen
    /// </summary>
    public class ClsFE_ProviderDittaImp : Cls_Base 
    {
        #region Const
        /// <summary>
        /// Name of this class, kept as a constant like the other business classes.
        /// </summary>
        private const string NomeClasse = "ClsFE_ProviderDittaImp";
        #endregion
        #region Variabili membro
        private int _CodiceProvider;
        private string _CodiceDittaImp;
        private Boolean _flAttivoFirma;
        private Boolean _flAttivoRicezione;
        private Boolean _flAttivoInvio;
        /// <summary>
        /// A new instance counts as new until GetDB copies the state from the loaded record, so
        /// Salva inserts it.
        /// </summary>
        private Boolean _IsNew = true;
        #endregion
        #region Costruttori
        
        /// <summary>
        /// Costruttore di base senza parametri
        /// </summary>
        public ClsFE_ProviderDittaImp() : base()
		{ }

		/// <summary>
        /// Costruttore con valore del chiamante
        /// </summary>
        /// <param name="senderPerGestore">Il nome che assumerà questo sender per la classe di GestoreErrori</param>		
        public ClsFE_ProviderDittaImp(Object senderPerGestore) : base(senderPerGestore)
		{ }
        #endregion
        #region Proprietà
        
		#region Proprietà pubbliche tipizzate
        /// <summary>
		/// Ritorna o imposta il valore di CodiceProvider
		/// </summary>
		public int CodiceProvider
		{
			get{ return _CodiceProvider; }
			set{ _CodiceProvider = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di CodiceDittaImp
		/// </summary>
		public string CodiceDittaImp
		{
			get{ return _CodiceDittaImp; }
			set{ _CodiceDittaImp = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di flAttivoFirma
		/// </summary>
		public Boolean flAttivoFirma
		{
			get{ return _flAttivoFirma; }
			set{ _flAttivoFirma = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di flAttivoRicezione
		/// </summary>
		public Boolean flAttivoRicezione
		{
			get{ return _flAttivoRicezione; }
			set{ _flAttivoRicezione = value;}
		}
		
		/// <summary>
		/// Ritorna o imposta il valore di flAttivoInvio
		/// </summary>
		public Boolean flAttivoInvio
		{
			get{ return _flAttivoInvio; }
			set{ _flAttivoInvio = value;}
		}

        /// <summary>
		/// Ritorna o imposta il valore di IsNew
		/// </summary>
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        /// <summary>
		/// Ritorna o imposta il valore di statico sender
		/// </summary>
		public static Object senderStatico;

        #endregion
        #region Funzioni private

        /// <summary>
        /// Ritorna un oggetto della classe ClsFE_ProviderDittaImp
        /// </summary>
        /// <param name="db">I dati in una classe DAL</param>
        public static ClsFE_ProviderDittaImp GetDB(FE_ProviderDittaImp db)
        {
            try
            {
                ClsFE_ProviderDittaImp retObj = new ClsFE_ProviderDittaImp();
                retObj.CodiceProvider = db.CodiceProvider.Value;
                retObj.CodiceDittaImp = db.CodiceDittaImp;
                // Activation flags are stored as "S"/"N"; only "S" counts as active.
                retObj.flAttivoFirma = db.flAttivoFirma == "S";
                retObj.flAttivoRicezione = db.flAttivoRicezione == "S";
                retObj.flAttivoInvio = db.flAttivoInvio == "S";
                retObj.IsNew = db.IsNew;
                return retObj;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Ritorna un oggetto DB FE_ProviderDittaImp valorizzato con i campi della classe
        /// </summary>
        public FE_ProviderDittaImp ValorizzaRecordByDB()
		{
            try
            {
                // IsNew is not copied to the record; it only steers Salva here.
                FE_ProviderDittaImp db = new FE_ProviderDittaImp();
                db.CodiceProvider = this.CodiceProvider;
                db.CodiceDittaImp = this.CodiceDittaImp;
                db.flAttivoFirma = this.flAttivoFirma ? "S" : "N";
                db.flAttivoRicezione = this.flAttivoRicezione ? "S" : "N";
                db.flAttivoInvio = this.flAttivoInvio ? "S" : "N";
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
        /// Inserisce o aggiorna ClsFE_ProviderDittaImp
        /// </summary>
        public bool Salva(ref string strError)
		{
			if(IsNew)
			{
				return Insert(ref strError);
			}
			else
			{
				return Update(ref strError);
			}
		}

        /// <summary>
        /// Inserisce ClsFE_ProviderDittaImp
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                if (!Valida()) return false;
                // Success means only that no exception was thrown; the data layer's return value
                // is discarded.
                this.ValorizzaRecordByDB().Insert();
                return true;
            }
            catch (Exception ex)
            {
                // Appends to strError so earlier messages survive; only ex.Message is kept.
                strError += "Errore nell'inserimento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Aggiorna ClsFE_ProviderDittaImp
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
                strError += "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Aggiorna ClsFE_ProviderDittaImp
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
        /// Cancella ClsFE_ProviderDittaImp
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
        /// Ritorna un oggetto ClsFE_ProviderDittaImp_Collection con i provider della ditta indicata
        /// </summary>
        public static ClsFE_ProviderDittaImp_Collection GetProviderByDitta(string codiceDittaImpInf)
        {

            try
            {
                FE_ProviderDittaImp_Collection db = FE_ProviderDittaImp.GetProviderByDitta(codiceDittaImpInf);
                ClsFE_ProviderDittaImp_Collection coll = new ClsFE_ProviderDittaImp_Collection();
                if (db != null)
                    foreach (FE_ProviderDittaImp item in db)
                        coll.Add(GetDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetProviderByDitta");
                return null;
            }
        }
        /// <summary>
        /// Links of every company, with no company filter.
        /// </summary>
        public static ClsFE_ProviderDittaImp_Collection GetAllCollection()
        {

            try
            {
                FE_ProviderDittaImp_Collection db = FE_ProviderDittaImp.GetAllCollection();
                ClsFE_ProviderDittaImp_Collection coll = new ClsFE_ProviderDittaImp_Collection();
                if (db != null)
                    foreach (FE_ProviderDittaImp item in db)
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
        /// Ritorna il ClsFE_ProviderDittaImp per provider e ditta indicati
        /// </summary>
        public static ClsFE_ProviderDittaImp GetByPk(int CodiceProvider, string CodiceDittaImp)
        {

            try
            {
                FE_ProviderDittaImp db = FE_ProviderDittaImp.GetByPk(CodiceProvider,CodiceDittaImp);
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
        /// Finds the receiving provider for the company. Returns null when there is none or on
        /// error; on error it also appends the full exception to sErr, so callers can tell the two
        /// cases apart.
        /// </summary>
        public static ClsFE_ProviderDittaImp GetProviderRicezioneByDitta(string CodiceDittaImp, ref string sErr)
        {

            try
            {
                FE_ProviderDittaImp db = FE_ProviderDittaImp.GetProviderRicezioneByDitta(CodiceDittaImp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                sErr += ex.ToString();
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetProviderRicezioneByDitta");
                return null;
            }
        }

        /// <summary>
        /// Ritorna il provider di invio della ditta indicata
        /// </summary>
        public static ClsFE_ProviderDittaImp GetProviderInvioByDitta(string CodiceDittaImp)
        {

            try
            {
                FE_ProviderDittaImp db = FE_ProviderDittaImp.GetProviderInvioByDitta(CodiceDittaImp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetProviderInvioByDitta");
                return null;
            }
        }
        #endregion

        #endregion
    }
    /// <summary>
    /// List of company-provider links; the page total is filled in only by paged queries.
    /// </summary>
    [Serializable()]
    public class ClsFE_ProviderDittaImp_Collection : List<ClsFE_ProviderDittaImp>
    {
        /// <summary>
        /// Total rows across all pages. It stays 0 unless the query that fills the list sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public ClsFE_ProviderDittaImp_Collection() { }
        //nei casi in cui la query che deve fornire la collection supporta la funzionalità di paginazione
        //e cioè usiamo quando si deve composte a mano (attraverso StoreProcedure) e non con gli oggest di 
        //parsing del modello del modello container, allora la proprietà TotaleRighePerPaginazione ci deve sempre
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }

}
