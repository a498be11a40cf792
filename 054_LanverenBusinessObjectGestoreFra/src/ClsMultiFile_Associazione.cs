namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Classe che rappresenta una psoizione in multifile
    /// </summary>
    public class ClsMultiFile_Associazione : Cls_Base
    {
        public static object senderStatico;
        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsMultiFile_Associazione";

        #region [Costruttori]

        /// <summary>
        /// Istanzia la classe ClsMultiFile_Associazione
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_Associazione()
        {
        }

        /// <summary>
        /// Istanzia la classe ClsMultiFile_Associazione
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_Associazione(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion [Costruttori]

        #region [Attributi]

        /// <summary>
        /// Attributo per il campo IdAssociazione
        /// </summary>
        /// <remarks></remarks>
        private int _IdAssociazione;

        /// <summary>
        /// Attributo per il campo CodiceCategoria
        /// </summary>
        /// <remarks></remarks>
        private int _CodiceCategoria;

        /// <summary>
        /// Attributo per il campo CodCampoCategoria
        /// </summary>
        private int _CodCampoCategoria;

        /// <summary>
        /// Attributo per il campo CodiceDittaCategoria
        /// </summary>
        /// <remarks></remarks>
        private string _CodiceDittaCategoria;

        /// <summary>
        /// Attributo per il campo CodiceTabBase
        /// </summary>
        /// <remarks></remarks>
        private int _CodiceTabBase;

        /// <summary>
        /// Attributo per il campo CodiceDittaTabBase
        /// </summary>
        /// <remarks></remarks>
        private string _CodiceDittaTabBase;

        /// <summary>
        /// Attributo per il campo ValoreKeyTabBase
        /// </summary>
        /// <remarks></remarks>
        private string _ValoreKeyTabBase;
        /// <summary>
        /// SE TRUE CANCELLA IL RECORD 
        /// </summary>
        private bool bCancella;

        #region [Proprieta]

        /// <summary>
        /// Proprietà per il campo IdAssociazione
        /// </summary>
        public int IdAssociazione
        {
            get
            {
                return this._IdAssociazione;
            }

            set
            {
                this._IdAssociazione = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo CodiceCategoria
        /// </summary>
        public int CodiceCategoria
        {
            get
            {
                return this._CodiceCategoria;
            }

            set
            {
                this._CodiceCategoria = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo CodCampoCategoria
        /// </summary>
        public int CodCampoCategoria
        {
            get
            {
                return this._CodCampoCategoria;
            }

            set
            {
                this._CodCampoCategoria = value;
            }
        }


        /// <summary>
        /// Proprietà per il campo CodiceDittaCategoria
        /// </summary>
        public string CodiceDittaCategoria
        {
            get
            {
                return this._CodiceDittaCategoria;
            }

            set
            {
                this._CodiceDittaCategoria = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo CodiceTabBase
        /// </summary>
        public int CodiceTabBase
        {
            get
            {
                return this._CodiceTabBase;
            }

            set
            {
                this._CodiceTabBase = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo CodiceDittaTabBase
        /// </summary>
        public string CodiceDittaTabBase
        {
            get
            {
                return this._CodiceDittaTabBase;
            }

            set
            {
                this._CodiceDittaTabBase = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo ValoreKeyTabBase
        /// </summary>
        public string ValoreKeyTabBase
        {
            get
            {
                return this._ValoreKeyTabBase;
            }

            set
            {
                this._ValoreKeyTabBase = value;
            }
        }

        /// <summary>
        /// RITORNA SE È DA CANCELLARE O MENO IL RECORD
        /// </summary>
        public bool Cancella
        {
            get
            {
                return this.bCancella;
            }

            set
            {
                this.bCancella = value;
            }
        }
        #endregion [Proprieta]

        #endregion [Attributi]

        #region Metodi Statici/Condivisi

        /// <summary>
        /// Restituisce l'oggetto ClsMultiFile_Associazione dal record di database
        /// </summary>
        /// <remarks></remarks>
        public static ClsMultiFile_Associazione GetDB(Lanveren.Model.DB.MultiFile_Associazione db)
        {
            try
            {
                // Every nullable column is read with .Value, so a record with a null
                // IdAssociazione, CodiceCategoria, CodCampoCategoria or CodiceTabBase throws here;
                // the exception is logged and the caller gets null instead of an object.
                return new ClsMultiFile_Associazione() { IdAssociazione = db.IdAssociazione.Value, CodiceCategoria = db.CodiceCategoria.Value, CodCampoCategoria = db.CodCampoCategoria.Value, CodiceDittaCategoria = db.CodiceDittaCategoria, CodiceTabBase = db.CodiceTabBase.Value, CodiceDittaTabBase = db.CodiceDittaTabBase, ValoreKeyTabBase = db.ValoreKeyTabBase };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                // Returning null from here means the collection builders below can add null
                // entries, so callers iterating their result must expect them.
                return null;
            }
        }

        #endregion Metodi Statici/Condivisi

        #region Metodi


        /// <summary>
        /// Valorizza il record MultiFile_Associazione per l'uso su Database
        /// </summary>
        /// <returns>Istanza del record di database</returns>
        public Lanveren.Model.DB.MultiFile_Associazione ValorizzaRecordByDB()
        {
            try
            {
                // The record is built from the current property values only; the Cancella flag has
                // no column here and is never written to the database.
                return new Lanveren.Model.DB.MultiFile_Associazione() { IdAssociazione = this.IdAssociazione, CodiceCategoria = this.CodiceCategoria, CodCampoCategoria = this.CodCampoCategoria, CodiceDittaCategoria = this.CodiceDittaCategoria, CodiceTabBase = this.CodiceTabBase, CodiceDittaTabBase = this.CodiceDittaTabBase, ValoreKeyTabBase = this.ValoreKeyTabBase };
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
        /// Effettua insert dell'associazione
        /// </summary>
        /// <returns></returns>
        public bool Insert(out string err)
        {
            try
            {
                err = "";

                // Valida always returns true, so this branch is never taken as the code stands.
                if (!this.Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }

                //la chiave di questa tabella non è autoincrementale come nelle altre quindi risolvo in questo modo
                // The new id is the current maximum plus one. When another user's insert has taken
                // that id in the meantime, the key refuses ours (2627) and the maximum is read again.
                while (true)
                {
                    this.IdAssociazione = Lanveren.Model.DB.MultiFile_Associazione.GetMax() + 1;
                    try
                    {
                        ValorizzaRecordByDB().InsertWithBus();
                        break;
                    }
                    catch (Exception ex) when ((ex.InnerException as System.Data.SqlClient.SqlException)?.Number == 2627)
                    {
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, stack trace included, goes back to the caller in err
                // rather than to the error log used by the other methods.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Effettua update dell'associazione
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

                // The value returned by the record's Update is passed through; -1 is reserved here
                // for a failed validation or an exception.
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
        /// Effettua cancellazione dell'associazione
        /// </summary>
        /// <returns></returns>
        public bool Delete(out string err)
        {
            try
            {
                err = "";

                if (this.ValidaCancellazione())
                {
                    // The deletion works from a record rebuilt from the current properties, so
                    // IdAssociazione must already be set, for example by GetByPk.
                    ValorizzaRecordByDB().DeleteWithBus();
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
        /// Restituisce un enumerato con le pospizioni in Multifile associate a determinato documento
        /// </summary>
        /// <returns>Enumerazione di oggetti ClsMultiFile_Associazione</returns>
        /// <remarks></remarks>
        public static ClsMultiFile_Associazione_Collection GetByKeyDocumento(int idCategoria, int idDocumento)
        {
            try
            {
                ClsMultiFile_Associazione_Collection collection = new ClsMultiFile_Associazione_Collection();

                // Rows are filtered by the current company code taken from ClsFramework, not by a
                // parameter, so the result depends on the session state.
                Lanveren.Model.DB.MultiFile_Associazione_Collection db =  Lanveren.Model.DB.MultiFile_Associazione.GetByKeyDocumento(idCategoria, idDocumento, ClsFramework.CodiceDitta);

                // An empty or null result from the database gives back an empty collection; only
                // an exception gives null.
                if (db != null && db.Count > 0)
                {
                    foreach (Lanveren.Model.DB.MultiFile_Associazione item in db)
                    {
                        collection.Add(GetDB(item));
                    }
                }

                return collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByKeyDocumento");
                // Unlike GetAll, which returns an empty collection on error, this method returns
                // null, so callers need both checks.
                return null;

            }
        }


        /// <summary>
        /// Restituisce l'associazione con l'identificativo indicato
        /// </summary>
        /// <returns>Oggetto ClsMultiFile_Associazione</returns>
        /// <remarks></remarks>
        public static ClsMultiFile_Associazione GetByPk(int idAssociazione)
        {
            try
            {
                // A missing record and a failed conversion both end as null, so the caller cannot
                // tell them apart.
                var rec = Lanveren.Model.DB.MultiFile_Associazione.GetByPk(idAssociazione );
                if (rec != null)
                {
                    return GetDB(rec);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;

            }
        }

        /// <summary>
        /// Returns every association with no company filter, unlike GetByKeyDocumento.
        /// </summary>
        public static ClsMultiFile_Associazione_Collection GetAll()
        {
            ClsMultiFile_Associazione_Collection collection = new ClsMultiFile_Associazione_Collection();
            try
            {
                Lanveren.Model.DB.MultiFile_Associazione_Collection db = Lanveren.Model.DB.MultiFile_Associazione.GetAllCollection();

                if (db != null )
                {
                    foreach (Lanveren.Model.DB.MultiFile_Associazione item in db)
                    {
                        collection.Add(GetDB(item));
                    }
                }
                return collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                // On error the collection may already hold the items added before the failure, so
                // a partial list can come back without any sign other than the log.
                return collection;
            }
        }
        #endregion Metodi
    }

    /// <summary>
    /// Classe custom rappresentante Collection ClsMultiFile_Associazione
    /// </summary>
    [Serializable()]
    public class ClsMultiFile_Associazione_Collection : List<ClsMultiFile_Associazione>
    {
        /// <summary>
        /// Variabile per il numero totale di righe ritornate prima della paginazione.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Istanza la classe
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_Associazione_Collection()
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
