namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Classe che rappresenta un campo visibile di una tabella base in multifile
    /// </summary>
    public class ClsMultiFile_ViewCampiTabBase : Cls_Base
    {
        public static object senderStatico;
        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsMultiFile_ViewCampiTabBase";

        #region [Costruttori]

        /// <summary>
        /// Istanzia la classe ClsMultiFile_ViewCampiTabBase
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_ViewCampiTabBase()
        {
        }

        /// <summary>
        /// Istanzia la classe ClsMultiFile_ViewCampiTabBase
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_ViewCampiTabBase(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion [Costruttori]

        #region [Attributi]

        /// <summary>
        /// attributo rappresentante il campo della categoria che si vede in multifile
        /// </summary>
        private int _CodiceCategoria;

        /// <summary>
        /// Attributo per il campo CodiceTabBase
        /// </summary>
        /// <remarks></remarks>
        private int _CodiceTabBase;

        /// <summary>
        /// Attributo per il campo CodCampo
        /// </summary>
        private int _CodCampo;
        

        #region [Proprieta]

        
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
        /// Proprietà per il campo CodCampo
        /// </summary>
        public int CodCampo
        {
            get
            {
                return this._CodCampo;
            }

            set
            {
                this._CodCampo = value;
            }
        }


        #endregion [Proprieta]

        #endregion [Attributi]

        #region Metodi Statici/Condivisi

        /// <summary>
        /// Restituisce l'oggetto ClsMultiFile_ViewCampiTabBase dal record di database
        /// </summary>
        /// <remarks></remarks>
        public static ClsMultiFile_ViewCampiTabBase GetDB(Lanveren.Model.DB.MultiFile_ViewCampiTabBase db)
        {
            try
            {
                // A null column in the record makes .Value throw, and the object comes back as
                // null.
                return new ClsMultiFile_ViewCampiTabBase() { CodiceCategoria = db.CodiceCategoria.Value, CodiceTabBase = db.CodiceTabBase.Value, CodCampo = db.CodCampo.Value };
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
        /// Valorizza il record MultiFile_ViewCampiTabBase per l'uso su Database
        /// </summary>
        /// <returns>Istanza del record di database</returns>
        public Lanveren.Model.DB.MultiFile_ViewCampiTabBase ValorizzaRecordByDB()
        {
            try
            {
                // All three fields together identify the visible field, so Update cannot change
                // any of them on an existing row.
                return new Lanveren.Model.DB.MultiFile_ViewCampiTabBase() { CodiceCategoria = this.CodiceCategoria, CodiceTabBase = this.CodiceTabBase, CodCampo = this.CodCampo };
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
        /// Effettua insert del campo visibile
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            try
            {
                if (!this.Valida())
                {
                    return -1;
                }

                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                // Gestione errore
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Effettua update del campo visibile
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
        /// Effettua cancellazione del campo visibile
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            try
            {
                if (this.ValidaCancellazione())
                {
                    // Deletes only the single field named by the three keys; CancellaCampiTabBase
                    // removes all fields of a table at once.
                    return ValorizzaRecordByDB().Delete();
                }

                return -1;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Returns the list straight from the data layer, with no exception handling.
        /// </summary>
        public static System.Collections.Generic.List<string> GetElencoCampiVisibili(int CodiceCategoria, int CodiceTabBase)
        {
            return Lanveren.Model.DB.MultiFile_ViewCampiTabBase.GetElencoCampiVisibili(CodiceCategoria, CodiceTabBase);
        }


        /// <summary>
        /// Restituisce il campo visibile per categoria, tabella base e campo
        /// </summary>
        /// <returns>Oggetto ClsMultiFile_ViewCampiTabBase</returns>
        /// <remarks></remarks>
        public static ClsMultiFile_ViewCampiTabBase GetByPk(string CodiceCategoria, string CodiceTabBase, string CodiceCampo)
        {
            try
            {
                // Codes are passed as strings although the properties are int; a missing record
                // gives null.
                var rec = Lanveren.Model.DB.MultiFile_ViewCampiTabBase.GetByPk(CodiceCategoria, CodiceTabBase, CodiceCampo);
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

        public static ClsMultiFile_ViewCampiTabBase_Collection GetAll()
        {
            ClsMultiFile_ViewCampiTabBase_Collection collection = new ClsMultiFile_ViewCampiTabBase_Collection();
            try
            {
                Lanveren.Model.DB.MultiFile_ViewCampiTabBase_Collection db = Lanveren.Model.DB.MultiFile_ViewCampiTabBase.GetAllCollection();

                if (db != null)
                {
                    foreach (Lanveren.Model.DB.MultiFile_ViewCampiTabBase item in db)
                    {
                        collection.Add(GetDB(item));
                    }
                }
                // Returns every visible field of every category without a filter.
                return collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                // After an error the collection may contain only part of the rows.
                return collection;
            }
        }

        /// <summary>
        /// Restituisce la datatable contente i campi della tabella scelta da applicare
        /// </summary>
        /// <returns>Datatable contente i campi della tabella</returns>
        public static System.Data.DataTable GetDatatableCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            // No try block: database errors reach the caller.
            return Lanveren.Model.DB.MultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(par_CodiceCategoria, par_CodiceTabBase);
        }

        /// <summary>
        /// Cancella tutti i campi della tab base associata ad una categoria
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_CodiceTabBase"></param>
        /// <returns>Restituisce true se query eseguita con successo</returns>
        public static bool CancellaCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            // Removes every visible field of the pair, which is needed before the table link
            // itself is deleted or the field list is saved again.
            return Lanveren.Model.DB.MultiFile_ViewCampiTabBase.CancellaCampiTabBase(par_CodiceCategoria, par_CodiceTabBase);
        }


        #endregion Metodi
    }

    /// <summary>
    /// Classe custom rappresentante Collection ClsMultiFile_ViewCampiTabBase
    /// </summary>
    [Serializable()]
    public class ClsMultiFile_ViewCampiTabBase_Collection : List<ClsMultiFile_ViewCampiTabBase>
    {
        /// <summary>
        /// Variabile per il numero totale di righe ritornate prima della paginazione.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Istanza la classe
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_ViewCampiTabBase_Collection()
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
