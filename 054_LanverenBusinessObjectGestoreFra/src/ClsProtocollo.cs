using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility=Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Definisce l'oggetto ClsProtocollo come classe generata dal tool Gen
    /// </summary>
	public class ClsProtocollo : Cls_Base
	{
		#region Const
		/// <summary>
		/// Name of this class, kept as a constant like the other business classes.
		/// </summary>
		private const string NomeClasse = "ClsProtocollo";
		#endregion

        #region Variabili membro
        private int? _ProtocoloID;
        private string _Tipo;
        private string _Serie;
        private string _CodiceDitta;
        private int? _Anno;
        private int? _NumeroProtocollo;
        private bool _DisbilitaUnivocitaUpdate;
        /// <summary>
        /// Starts true, so a new counter skips the document uniqueness check on insert unless a
        /// caller turns it off.
        /// </summary>
        private bool _DisabilitaUnivocitaInsert = true;
        #endregion

        #region Proprietà

		#region Proprietà pubbliche tipizzate
        /// <summary>
        /// Ritorna o imposta il valore di ProtocoloID
        /// </summary>
        public int? ProtocoloID
		{
            get { return _ProtocoloID; }
            set { _ProtocoloID = value;}
		}
		
        /// <summary>
        /// Ritorna o imposta il valore di Tipo
        /// </summary>
        public string Tipo
		{
            get { return _Tipo; }
            set { _Tipo = value;}
		}
		
        /// <summary>
        /// Ritorna o imposta il valore di Serie
        /// </summary>
        public string Serie
		{
            get { return _Serie; }
            set { _Serie = value;}
		}
		
        /// <summary>
        /// Ritorna o imposta il valore di Anno
        /// </summary>
        public int? Anno
		{
            get { return _Anno; }
            set { _Anno = value;}
		}
		
        /// <summary>
        /// Ritorna o imposta il valore di NumeroProtocollo
        /// </summary>
        public int? NumeroProtocollo
		{
            get { return _NumeroProtocollo; }
            set { _NumeroProtocollo = value;}
		}
		
        /// <summary>
        /// Ritorna o imposta il valore di CodiceDitta
        /// </summary>
        public string CodiceDitta
		{
            get { return _CodiceDitta; }
            set { _CodiceDitta = value;}
		}

        /// <summary>
        /// Ritorna o imposta il valore di DisbilitaUnivocitaUpdate
        /// </summary>
        public bool DisbilitaUnivocitaUpdate
        {
            get { return _DisbilitaUnivocitaUpdate; }
            set { _DisbilitaUnivocitaUpdate = value; }
        }
        /// <summary>
        /// Disabilita nella InserisciProtocollo il check di univocita relativo al documento
        /// </summary>
        public bool DisabilitaUnivocitaInsert
        {
            get { return _DisabilitaUnivocitaInsert; }
            set { _DisabilitaUnivocitaInsert = value; }
        }
        #endregion
        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore di base senza parametri
        /// </summary>
		public ClsProtocollo() : base()
		{ }

		/// <summary>
        /// Costruttore con valore del chiamante
        /// </summary>
        /// <param name="senderPerGestore">Il nome che assumerà questo sender per la classe di GestoreErrori</param>		
        public ClsProtocollo(object senderPerGestore) : base(senderPerGestore)
		{ }
        #endregion

        #region Funzioni private
        /// <summary>
        /// Funzione che ritorna un oggetto di tipo Protocollo valorizzato coi campi della classe
        /// </summary>
        private Protocollo ValorizzaRecord()
        {
            Protocollo objDb = new Protocollo();
            // Reads the field rather than the property; both hold the same value.
            objDb.ProtocoloID = this._ProtocoloID;
            objDb.Tipo = this.Tipo;
            objDb.Serie = this.Serie;
            // The record stores the counter as long; null stays null so an unset counter is not
            // written as zero.
            objDb.NumeroProtocollo = this.NumeroProtocollo == null ? (long?)null : Convert.ToInt64(this.NumeroProtocollo);
            objDb.CodiceDitta = this.CodiceDitta;
            objDb.Anno = this.Anno;
            // Flags are stored as "S"/"N" text; ValorizzaClasseByDB reads back only "S" as true,
            // so any other stored value becomes false.
            objDb.DisbilitaUnivocitaUpdate = this.DisbilitaUnivocitaUpdate ? "S" : "N";
            objDb.DisabilitaUnivocitaInsert = this.DisabilitaUnivocitaInsert ? "S" : "N";

            return objDb;
        }

        /// <summary>
        /// Funzione che ritorna i campi della classe ClsProtocollo sotto forma di classe di business valorizzandoli dai campi di un oggetto classe DB
        /// </summary>
        private static ClsProtocollo ValorizzaClasseByDB(Protocollo objDb)
        {
            // Anno is copied last; it stays null when the record has no year.
            ClsProtocollo objBusiness = new ClsProtocollo();
            objBusiness.ProtocoloID = objDb.ProtocoloID;
            objBusiness.Tipo = objDb.Tipo;
            objBusiness.Serie = objDb.Serie;
            // A null counter leaves NumeroProtocollo null instead of zero. A stored value above
            // int.MaxValue makes Convert.ToInt32 throw.
            if (objDb.NumeroProtocollo != null)
                objBusiness.NumeroProtocollo = Convert.ToInt32(objDb.NumeroProtocollo);
            objBusiness.CodiceDitta = objDb.CodiceDitta;
            objBusiness.DisbilitaUnivocitaUpdate = objDb.DisbilitaUnivocitaUpdate == "S";
            objBusiness.DisabilitaUnivocitaInsert = objDb.DisabilitaUnivocitaInsert == "S";
            objBusiness.Anno = objDb.Anno;

            return objBusiness;
        }
        #endregion

        #region Metodi di Istanza

		#region Convalida proprietà

		/// <summary>
        /// Inserisce un nuovo record sul database
        /// </summary>
        /// <param name="erroreRet">Riporta la descrizione dell'eventuale errore</param>
        public bool Insert(ref string erroreRet, ref int ProtocoloID)
        {
            try
            {
                // The company always comes from ClsFramework, overwriting whatever the caller set,
                // so a counter is only ever created for the logged-in company.
                this.CodiceDitta = ClsFramework.CodiceDitta;

                // Tipo is required; there is no default type.
                if (string.IsNullOrEmpty(this.Tipo))
                {
                    erroreRet = "Inserimento non effettuato. Inserire il tipo protocollo.";
                    return false;
                }
                // A missing series becomes an empty string, so "no series" is one key value and
                // the duplicate lookup below can match it.
                if (string.IsNullOrEmpty(this.Serie))
                {
                    this.Serie = "";
                }
                if (string.IsNullOrEmpty(this.CodiceDitta))
                {
                    this.CodiceDitta = ClsFramework.CodiceDitta;
                }
                // The year is required because counters restart per year and the duplicate check
                // needs it.
                if (this.Anno==null)
                {
                    erroreRet = "Inserimento non effettuato. Inserire anno protocollo.";
                    return false;
                }

                // Only one counter may exist per type, series, company and year; an existing one
                // rejects the insert instead of returning its id.
                if (GetByTipoSerie(this.Tipo, this.Serie, this.CodiceDitta, this.Anno.ToString()) != null)
                {
                    erroreRet = "Inserimento non effettuato. Tipo e serie già esistenti.";
                    return false;
                }


                // The new id is the highest existing id plus one, for example a maximum of 41
                // gives 42. It is assigned here, before the record is built, because
                // ValorizzaRecord copies it.
                this._ProtocoloID = Protocollo.GetMax() + 1;

                // The company is set again just before the record is built, so the record always
                // carries the session company.
                this.CodiceDitta = ClsFramework.CodiceDitta;
              


                // The record snapshot is taken only after all defaults above are applied.
                Protocollo db = ValorizzaRecord();

                // Returns false when the database insert fails; the data layer fills erroreRet.
                if (!db.Insert(ClsFramework.CodiceDitta, ClsFramework.Login, ref erroreRet))
                    return false;
                // Hands back the id chosen above, not one read back from the database.
                ProtocoloID = this._ProtocoloID.Value;

                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Aggiorna un record sul database
        /// </summary>
        /// <param name="erroreRet">Riporta la descrizione dell'eventuale errore</param>
        public bool Update(ref string erroreRet)
		{
			try
			{
                Protocollo db = ValorizzaRecord();

                // A negative last-used number is rejected; zero is allowed and means no number has
                // been used yet. A null counter is not negative, so it passes this check.
                if(db.NumeroProtocollo < 0)
                {
                    erroreRet = "Inserire un valore positivo per ultimo numeratore utilizato"; 
                    return false;
                }

                return db.Update(ClsFramework.CodiceDitta,ClsFramework.Login, ref erroreRet);
 
			}
			catch (Exception ex)
			{
				// Unlike Insert and Delete, the message here is the bare exception text with no
				// prefix.
				erroreRet = ex.ToString();
				return false;
			}
		}

		/// <summary>
		/// Cancella il record sul database 
		/// </summary>
        /// <param name="erroreRet">Riporta la descrizione dell'eventuale errore</param>		
        public bool Delete(ref string erroreRet)
		{   
			try
			{
                // Builds the record from the current fields; the data layer decides which of them
                // identify the row to remove.
                Protocollo db = ValorizzaRecord();
                return db.Delete(ClsFramework.CodiceDitta,ClsFramework.Login, ref erroreRet);

			}
			catch (Exception ex)
			{
				erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
				return false;
			}
		}
		#endregion
        #region Metodi di lettura
        /// <summary>
        /// Carica ClsProtocollo in base a tipo, serie, ditta e anno
        /// </summary>
        public static ClsProtocollo GetByTipoSerie(string Tipo,string Serie,string CodiceDitta,string Anno)
        {
            try
            {
                Protocollo db = Protocollo.GetByTipoSerie(Tipo, Serie, CodiceDitta,Anno);
                if (db != null)
                    return ValorizzaClasseByDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetByTipoSerie");
                return null;
            }
        }

        /// <summary>
        /// Carica in base alla chiave primaria ClsProtocollo
        /// </summary>
        public static ClsProtocollo GetByPk(int ProtocoloID)
        {
            try
            {
                Protocollo db = Protocollo.GetByPk(ProtocoloID);
                if (db != null)
                    return ValorizzaClasseByDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetByPk");
                return null;
            }
        }


        ///<summary>
        /// Carica in base al campo Tipo ClsProtocollo_Collection
        /// </summary>
        public static ClsProtocollo_Collection GetByTipo(object Tipo)
		{
			try
			{
                Protocollo_Collection db = Protocollo.GetByTipo(Tipo);
                ClsProtocollo_Collection coll = new ClsProtocollo_Collection();
                if (db != null)
                    foreach (Protocollo item in db)
                        coll.Add(ValorizzaClasseByDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetByTipo");
                return null;
            }
		}
        

        ///<summary>
        /// Carica ClsProtocollo
        /// </summary>
        public static ClsProtocollo_Collection GetAllCollectionByDitta()
        {
            try
            {
                Protocollo_Collection db = Protocollo.GetAllCollectionByDitta(ClsFramework.CodiceDitta);
                ClsProtocollo_Collection coll = new ClsProtocollo_Collection();
                if (db != null)
                    foreach (Protocollo item in db)
                        coll.Add(ValorizzaClasseByDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetAllCollectionByDitta");
                return null;
            }
        }

        ///<summary>
        /// Carica ClsProtocollo
        /// </summary>
        public static ClsProtocollo_Collection GetAllCollection()
        {
            try
            {
                Protocollo_Collection db = Protocollo.GetAllCollection();
                ClsProtocollo_Collection coll = new ClsProtocollo_Collection();
                if (db != null)
                    foreach (Protocollo item in db)
                        coll.Add(ValorizzaClasseByDB(item));
                return coll;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,"GetAllCollection");
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Makes sure a counter exists for the type, series and year in the current company, and
        /// returns its id in idProgressivo. An existing counter is reused as is; a missing one is
        /// created starting from 0.
        /// </summary>
        public static bool ChekEsistenzaInsertNew(string par_tipo, string par_serie, int par_Anno, ref int idProgressivo)
        {
            Protocollo dbProt = Protocollo.GetByTipoSerieDittaAnno(par_tipo, par_serie, ClsFramework.CodiceDitta, par_Anno);
            if (dbProt == null)
            {
                ClsProtocollo objProt = new ClsProtocollo();
                objProt.Anno = par_Anno;
                objProt.Serie = par_serie;
                objProt.CodiceDitta = ClsFramework.CodiceDitta;
                objProt.Tipo = par_tipo;
                // A new year's counter always starts at 0, whatever number the previous year
                // reached.
                objProt.NumeroProtocollo = 0;
                // Defaults used when there is no previous-year counter to copy from.
                objProt.DisbilitaUnivocitaUpdate = false;
                objProt.DisabilitaUnivocitaInsert = true;

                // Looks up the same type and series one year back, for example 2023 when par_Anno
                // is 2024, only to copy its two uniqueness flags.
                Protocollo dbLastProtocol = Protocollo.GetByTipoSerieDittaAnno(par_tipo, par_serie, ClsFramework.CodiceDitta, par_Anno - 1);

                if (dbLastProtocol != null)
                {
                    // Only the flags carry over from the previous year; the number does not.
                    objProt.DisbilitaUnivocitaUpdate = dbLastProtocol.DisbilitaUnivocitaUpdate == "S";
                    objProt.DisabilitaUnivocitaInsert = dbLastProtocol.DisabilitaUnivocitaInsert == "S";
                }


                string strErr = "";
                // Insert also checks for duplicates and reassigns the company. A failure is logged
                // as a business error and the method returns false, with idProgressivo left as it
                // was.
                if (!objProt.Insert(ref strErr, ref idProgressivo))
                {
                    Utility.ClsException.GestException(strErr, enumErrorType.ERRORE, "ChekEsistenzaInsertNew");
                    return false;
                }
            }
            else
            {
                // The existing counter's id is returned without changing its number.
                idProgressivo = dbProt.ProtocoloID.Value;
            }
            return true;
        }
        #endregion
    }
    /// <summary>
    /// List of counters; the page total is filled in only by queries that page their results.
    /// </summary>
    [Serializable()]
    public class ClsProtocollo_Collection : List<ClsProtocollo>
	{
        /// <summary>
        /// Total rows across all pages. It stays 0 unless the query that fills the list sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public ClsProtocollo_Collection() { }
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
