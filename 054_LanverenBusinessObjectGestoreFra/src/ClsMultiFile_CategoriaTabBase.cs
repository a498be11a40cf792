namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Classe che rappresenta l'associazione tra categoria e tabella base
    /// </summary>
    public class ClsMultiFile_CategoriaTabBase : Cls_Base
    {
        public static object senderStatico;
        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsMultiFile_CategoriaTabBase";

        #region [Costruttori]

        /// <summary>
        /// Istanzia la classe ClsMultiFile_CategoriaTabBase
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_CategoriaTabBase()
        {
        }

        /// <summary>
        /// Istanzia la classe ClsMultiFile_CategoriaTabBase
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_CategoriaTabBase(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion [Costruttori]

        #region [Attributi]

        /// <summary>
        /// Attributo per il campo CodiceCategoria
        /// </summary>
        private int _CodiceCategoria;

        /// <summary>
        /// Attributo per il campo CodiceTabBase
        /// </summary>
        /// <remarks></remarks>
        private int _CodiceTabBase;

        /// <summary>
        /// Attributo per il campo ordine
        /// </summary>
        /// <remarks></remarks>
        private int _ordine;

        private string _descrTabBase;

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
        /// Proprietà per il campo ordine
        /// </summary>
        public int ordine
        {
            get
            {
                return this._ordine;
            }

            set
            {
                this._ordine = value;
            }
        }

        /// <summary>
        /// Proprietà per la descrizione della tabella base
        /// </summary>
        public string DescrTabBase
        {
            get
            {
                return this._descrTabBase;
            }

            set
            {
                this._descrTabBase = value;
            }
        }

        #endregion [Proprieta]

        #endregion [Attributi]

        #region Metodi Statici/Condivisi

        /// <summary>
        /// Restituisce l'oggetto ClsMultiFile_CategoriaTabBase dal record di database
        /// </summary>
        /// <remarks></remarks>
        public static ClsMultiFile_CategoriaTabBase GetDB(Lanveren.Model.DB.MultiFile_CategoriaTabBase db)
        {
            try
            {
                // DescrTabBase is not filled from the table record; it is set only by
                // GetDatatableJoinTabBase from the joined description column.
                return new ClsMultiFile_CategoriaTabBase() { CodiceCategoria = db.CodiceCategoria.Value, CodiceTabBase = db.CodiceTabBase.Value, ordine = db.ordine.Value};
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
        /// Valorizza il record MultiFile_CategoriaTabBase per l'uso su Database
        /// </summary>
        /// <returns>Istanza del record di database</returns>
        public Lanveren.Model.DB.MultiFile_CategoriaTabBase ValorizzaRecordByDB()
        {
            try
            {
                // DescrTabBase is not part of the stored record, so changing it has no effect on
                // Insert, Update or Delete.
                return new Lanveren.Model.DB.MultiFile_CategoriaTabBase() {CodiceCategoria =  this.CodiceCategoria, CodiceTabBase = this.CodiceTabBase, ordine = this.ordine};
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
        /// Effettua insert dell'associazione categoria - tabella base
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

                // Insert does not assign ordine; the caller has to set it, for example from
                // OrdineMax plus one, or the row keeps the default of 0 and sorts first.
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
        /// Effettua update dell'associazione categoria - tabella base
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
        /// Effettua cancellazione dell'associazione categoria - tabella base
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            try
            {
                if (this.ValidaCancellazione())
                {
                    // The key fields CodiceCategoria and CodiceTabBase pick the row to delete;
                    // ordine of the remaining rows is not compacted here, so gaps can stay in the
                    // sequence.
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
        /// Restituisce l'associazione per categoria e tabella base
        /// </summary>
        /// <returns>Oggetto ClsMultiFile_CategoriaTabBase</returns>
        /// <remarks></remarks>
        public static ClsMultiFile_CategoriaTabBase GetByPk(string CodiceCategoria, string CodiceTabBase)
        {
            try
            {
                // The two codes are passed as strings although the properties are int, so callers
                // must convert them before the lookup.
                var rec = Lanveren.Model.DB.MultiFile_CategoriaTabBase.GetByPk(CodiceCategoria, CodiceTabBase);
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
        /// Returns every category-table link without filtering or ordering.
        /// </summary>
        public static ClsMultiFile_CategoriaTabBase_Collection GetAll()
        {
            ClsMultiFile_CategoriaTabBase_Collection collection = new ClsMultiFile_CategoriaTabBase_Collection();
            try
            {
                Lanveren.Model.DB.MultiFile_CategoriaTabBase_Collection db = Lanveren.Model.DB.MultiFile_CategoriaTabBase.GetAllCollection();

                if (db != null)
                {
                    foreach (Lanveren.Model.DB.MultiFile_CategoriaTabBase item in db)
                    {
                        collection.Add(GetDB(item));
                    }
                }
                return collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAll");
                return collection;
            }
        }

        /// <summary>
        /// Restituisce le tabelle associate ad una determinata categoria per il multifile Ordinate per ordine
        /// </summary>
        /// <returns>Collection con le tabelle associate alla categoria</returns>
        public static ClsMultiFile_CategoriaTabBase_Collection GetDatatableJoinTabBase(int par_CodiceCategoria)
        {
            ClsMultiFile_CategoriaTabBase_Collection collection = new ClsMultiFile_CategoriaTabBase_Collection();
            try
            {
                // The rows come back already sorted by ordine from the joined query; the loop
                // keeps that order in the collection.
                var dt = Lanveren.Model.DB.MultiFile_CategoriaTabBase.GetDatatableJoinTabBase(par_CodiceCategoria);

                if (dt != null)
                {
                    foreach(System.Data.DataRow dr in dt.Rows)
                    {
                        ClsMultiFile_CategoriaTabBase temp = new ClsMultiFile_CategoriaTabBase();

                        // Each column is checked for DBNull before conversion, so a null column
                        // leaves the property at its default (0 or null) instead of throwing.
                        if(dr["CodiceCategoria"] != DBNull.Value)
                        {
                            temp.CodiceCategoria = Convert.ToInt32(dr["CodiceCategoria"]);
                        }

                        if(dr["CodiceTabBase"] != DBNull.Value)
                        {
                            temp.CodiceTabBase = Convert.ToInt32(dr["CodiceTabBase"]);
                        }

                        if(dr["ordine"] != DBNull.Value)
                        {
                            temp.ordine = Convert.ToInt32(dr["ordine"]);
                        }

                        // xx_descrizione is the description column of the joined table and is the
                        // only source of DescrTabBase.
                        if(dr["xx_descrizione"] != DBNull.Value)
                        {
                            temp.DescrTabBase = Convert.ToString(dr["xx_descrizione"]);
                        }

                        collection.Add(temp);
                    }

                }

                return collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDatatableJoinTabBase");
                // On error the rows already read are returned as a partial collection, and the
                // failure is only logged.
                return collection;
            }
        }


        /// <summary>
        /// Restituisce le tabelle che si possono associare alla categoria
        /// </summary>
        /// <returns>clsTabelle_Collection contenete le tabelle</returns>
        public static clsTabelle_Collection GetTabelleAssocibiliMultifile(int par_codCategoria)
        {
            try
            {
                // The codes returned for the category are turned into table objects; any
                // exception, including one from either call, results in null.
                return clsTabelle.GetTabelleByCodici(Lanveren.Model.DB.MultiFile_CategoriaTabBase.GetTabelleAssociateByCodCategoria(par_codCategoria));
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetTabelleAssocibiliMultifile");
                return null;
            }
        }

        /// <summary>
        /// Restituisce le tabelle che si possono associare 
        /// </summary>
        /// <returns>clsTabelle_Collection contenete le tabelle</returns>
        public static clsTabelle_Collection GetTabelleAssocibiliMultifile2(int par_codCategoria)
        {
            try
            {
                // Same body as GetTabelleAssocibiliMultifile, with its own name in the error log.
                return clsTabelle.GetTabelleByCodici(Lanveren.Model.DB.MultiFile_CategoriaTabBase.GetTabelleAssociateByCodCategoria(par_codCategoria));
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetTabelleAssocibiliMultifile2");
                return null;
            }
        }

        /// <summary>
        /// restituisce l'ORDINE MASSINO RELATIVO A UNA DETERMINATA CATEGORIA
        /// </summary>
        /// <returns></returns>
        public static int OrdineMax(int par_CodiceCategoria)
        {
            // No try block here: a database exception reaches the caller directly.
            return Lanveren.Model.DB.MultiFile_CategoriaTabBase.OrdineMax(par_CodiceCategoria);
        }


        /// <summary>
        /// RESITUISCE TRUE SE LO SWAP È ANDATO A BUON FINE
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_TabBase"></param>
        /// <param name="bMoveUp"></param>
        /// <returns></returns>
        public static bool SwapPosition(int par_CodiceCategoria, int par_TabBase, bool bMoveUp)
        {
            // Exchanges the ordine of the given table with its neighbour in the same category;
            // bMoveUp chooses the neighbour, and exceptions are not caught here.
            return Lanveren.Model.DB.MultiFile_CategoriaTabBase.SwapPosition(par_CodiceCategoria, par_TabBase, bMoveUp);
        }


        #endregion Metodi
    }

    /// <summary>
    /// Classe custom rappresentante Collection MultiFile_CategoriaTabBase
    /// </summary>
    [Serializable()]
    public class ClsMultiFile_CategoriaTabBase_Collection : List<ClsMultiFile_CategoriaTabBase>
    {
        /// <summary>
        /// Variabile per il numero totale di righe ritornate prima della paginazione.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Istanza la classe
        /// </summary>
        /// <remarks></remarks>
        public ClsMultiFile_CategoriaTabBase_Collection()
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
