namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Classe che rappresenta una la tabella temppranea per multifile
    /// </summary>
    public class ClsT_Tmp_Multifile : Cls_Base
    {
        public static object senderStatico;
        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsT_Tmp_Multifile";

        #region [Costruttori]

        /// <summary>
        /// Istanzia la classe ClsT_Tmp_Multifile
        /// </summary>
        /// <remarks></remarks>
        public ClsT_Tmp_Multifile()
        {
        }

        /// <summary>
        /// Istanzia la classe ClsT_Tmp_Multifile
        /// </summary>
        /// <remarks></remarks>
        public ClsT_Tmp_Multifile(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion [Costruttori]

        #region [Attributi]

        /// <summary>
        /// attributo rappresentante guid identificativo dell'utenza
        /// </summary>
        private Guid? _Id_Key_Tmp;

        /// <summary>
        /// attributo rappresentante login dell'utenza
        /// </summary>
        private string _Utente;

        /// <summary>
        /// attributo rappresentante il valore numerico del record di multifile
        /// </summary>
        private int? _ValoreNumerico;

        /// <summary>
        /// attributo rappresentante il valore stringa del record di multifile
        /// </summary>
        private string _ValoreStringa;

        /// <summary>
        /// attributo rappresentante il valore decimale del record di multifile
        /// </summary>
        private decimal? _ValoreDecimale;
        /// <summary>
        /// attributo rappresentante il valore data del record di multifile
        /// </summary>
        private DateTime? _ValoreData;

        #region [Proprieta]

        /// <summary>
        /// Proprietà per il campo Id_Key_Tmp
        /// </summary>
        public Guid? Id_Key_Tmp
        {
            get
            {
                return this._Id_Key_Tmp;
            }

            set
            {
                this._Id_Key_Tmp = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo Utente
        /// </summary>
        public string Utente
        {
            get
            {
                return this._Utente;
            }

            set
            {
                this._Utente = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo ValoreNumerico
        /// </summary>
        public int? ValoreNumerico
        {
            get
            {
                return this._ValoreNumerico;
            }

            set
            {
                this._ValoreNumerico = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo ValoreStrina
        /// </summary>
        public string ValoreStringa
        {
            get
            {
                return this._ValoreStringa;
            }

            set
            {
                this._ValoreStringa = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo ValoreDecimale
        /// </summary>
        public decimal? ValoreDecimale
        {
            get
            {
                return this._ValoreDecimale;
            }

            set
            {
                this._ValoreDecimale = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo ValoreData
        /// </summary>
        public DateTime? ValoreData
        {
            get
            {
                return this._ValoreData;
            }

            set
            {
                this._ValoreData = value;
            }
        }

        #endregion [Proprieta]

        #endregion [Attributi]

        #region Metodi Statici/Condivisi

        /// <summary>
        /// Restituisce l'oggetto ClsT_Tmp_Multifile dal record di database
        /// </summary>
        /// <remarks></remarks>
        public static ClsT_Tmp_Multifile GetDB(Lanveren.Model.DB.T_Tmp_Multifile db)
        {
            try
            {
                // All value fields are nullable here, so a record with empty columns converts
                // without error.
                return new ClsT_Tmp_Multifile() { Id_Key_Tmp = db.Id_Key_Tmp, Utente = db.Utente, ValoreNumerico = db.ValoreNumerico, ValoreStringa = db.ValoreStringa, ValoreDecimale = db.ValoreDecimale, ValoreData = db.ValoreData };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        #endregion Metodi Statici/Condivisi

        #region Metodi

        /// <summary>
        /// Valorizza il record T_Tmp_Multifile per l'uso su Database
        /// </summary>
        /// <returns>Istanza del record di database</returns>
        public Lanveren.Model.DB.T_Tmp_Multifile ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.T_Tmp_Multifile() { Id_Key_Tmp = this.Id_Key_Tmp, Utente = this.Utente, ValoreNumerico = this.ValoreNumerico, ValoreStringa = this.ValoreStringa, ValoreDecimale = this.ValoreDecimale, ValoreData = this.ValoreData };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Validazione prima dell'inserimento ed aggiornamento dell'oggetto
        /// </summary>
        /// <returns>Boolen che conferma l'inserimento e aggiornamento dell'oggetto</returns>
        private bool Valida()
        {
            bool bRet = true;
            return bRet;
        }

        /// <summary>
        /// Validazione prima della cancellazione dell'oggetto
        /// </summary>
        /// <returns>Boolen che conferma la cancellazione dell'oggetto</returns>
        private bool ValidaCancellazione()
        {
            bool bRet = true;
            return bRet;
        }

        /// <summary>
        /// Effettua insert nella tabella temporanea
        /// </summary>
        /// <returns></returns>
        public bool Insert(out string err)
        {
            try
            {
                err = "";

                if (!this.Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }

                // The record's Insert result is ignored; success is reported whenever no exception
                // is thrown.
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
        /// Effettua update nella tabella temporanea
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            try
            {
                if (!this.Valida())
                {
                    return -1;
                }

                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                // Gestione errore
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Effettua cancellazione nella tabella temporanea
        /// </summary>
        /// <returns></returns>
        public bool Delete(out string err)
        {
            try
            {
                err = "";

                if (this.ValidaCancellazione())
                {
                    // The row is found from the values rebuilt from the properties; the return
                    // value of Delete is ignored.
                    ValorizzaRecordByDB().Delete();
                    return true;
                }

                err = "Cancellazione non possibile.";

                return false;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Restituisce tru se la tabella temporanea è stata aggirnata
        /// </summary>
        /// <param name="objInserire"></param>
        /// <param name="guidID"></param>
        /// <returns></returns>
        public static bool AggiornaTabTemporanea(ClsMultiFile_Associazione_Collection objInserire, Guid guidID)
        {
            try
            {
                 // All rows for this guid are removed first, so repeated calls replace the
                 // previous selection instead of adding to it.
                 Lanveren.Model.DB.T_Tmp_Multifile.Delete(guidID);

                // An empty collection leaves the table with no rows for the guid, which clears the
                // filter.
                foreach(var item in objInserire)
                {
                    // Only the key value goes into ValoreStringa; the numeric, decimal and date
                    // columns stay null for these rows.
                    Lanveren.Model.DB.T_Tmp_Multifile temp = new Lanveren.Model.DB.T_Tmp_Multifile() {Id_Key_Tmp = guidID, Utente = ClsFramework.Login, ValoreStringa = item.ValoreKeyTabBase };
                    // Each row is inserted on its own with no transaction, so an exception midway
                    // leaves the earlier rows in place and the method returns false.
                    temp.Insert();
                }

                return true;
            }
            catch
            {
                return false;
            }
            
        }


        /// <summary>
        /// Removes the rows of one guid only; rows of other users or sessions are not touched.
        /// </summary>
        public static bool DeleteTabTemporanea(Guid guidID)
        {
            try
            {
                Lanveren.Model.DB.T_Tmp_Multifile.Delete(guidID);
                return true;
            }
            catch  {
                return false;
            }

        }

        #endregion Metodi
    }

    /// <summary>
    /// Classe custom rappresentante Collection ClsT_Tmp_Multifile
    /// </summary>
    [Serializable()]
    public class ClsT_Tmp_Multifile_Collection : List<ClsT_Tmp_Multifile>
    {
        /// <summary>
        /// Variabile per il numero totale di righe ritornate prima della paginazione.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Istanza la classe
        /// </summary>
        /// <remarks></remarks>
        public ClsT_Tmp_Multifile_Collection()
        {
        }

        /// <summary>
        /// Proprietà che tiene traccia del numero di righe trovate prima della paginazione.
        /// 
        /// Nota: il valore di questa proprietà nella maggior parte deli casi è inferiore degli elementi
        ///       restituiti se è presente la paginazione. Se non è presente la paginazione, allora il
        ///       valore è esattamente pari a numero di elementi presenti nella collection.
        /// </summary>
        /// <remarks></remarks>
        public int TotaleRighePerPaginazione
        {
            get
            {
                return this._totaleRighePerPaginazione;
            }

            set
            {
                this._totaleRighePerPaginazione = value;
            }
        }
    }
}
