/*
 * Wraps AS_Categorie data records as editable business objects holding three codes and an IsNew
 * flag. Instance methods copy the current codes into a fresh AS_Categorie through
 * ValorizzaRecordByDB and let that record insert, update or delete itself. Static methods run an
 * AS_Categorie query and turn each row into a ClsCategorieAs through GetDB. Every public method
 * catches any exception and hands its text to ClsException.GestException with the method name. It
 * then returns 0, false or null instead of throwing, so callers must check results rather than
 * catch.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework {
    public class ClsCategorieAs : Cls_Base {
        /// <summary>
        /// Nome Classe per la gestione delle eccezioni
        /// </summary>
        new private const string NomeClasse = "ClsCategorieAs";

        /// <summary>
        /// Nullable, so a category object can exist before its code is known; the value, null
        /// included, is copied as is into the data record.
        /// </summary>
        private int? _CodCategoria;
        public static object senderStatico;
        private int? _CodTipoDocumento;
        private string _CodClasseRaggruppamento;
        /// <summary>
        /// GetDB sets this to false for objects loaded from the database; ValorizzaRecordByDB does
        /// not copy it, so it has no effect on Insert, Update or Delete.
        /// </summary>
        private bool _IsNew;

        #region Constructor

        public ClsCategorieAs() : base() { }

        public ClsCategorieAs(object sender) : base(sender) { }

        #endregion Constructor

        #region Property

        public int? CodCategoria {
            get {
                return this._CodCategoria;
            }
            set {
                this._CodCategoria = value;
            }
        }

        public int? CodTipoDocumento {
            get {
                return this._CodTipoDocumento;
            }
            set {
                this._CodTipoDocumento = value;
            }
        }

        public string CodClasseRaggruppamento {
            get {
                return this._CodClasseRaggruppamento;
            }
            set {
                this._CodClasseRaggruppamento = value;
            }
        }

        public bool IsNew {
            get {
                return this._IsNew;
            }
            set {
                this._IsNew = value;
            }
        }

        #endregion Property


        #region Metodi

        /// <summary>
        /// Inserimento 
        /// </summary>
        /// La funzione torna il valore 0 in caso di eccezione
        /// <returns>0: Caso di errore o non inserimento, altrimenti numero record inseriti </returns>
        public int Insert() {
            // Any failure while building or inserting the record is reported and mapped to 0. A
            // data-layer insert that touches no rows gives the same value, so 0 alone does not
            // tell the two apart.
            try {
                AS_Categorie code = this.ValorizzaRecordByDB();
                return code.Insert();
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Aggiornamento 
        /// </summary>
        /// La funzione torna il valore 0 in caso di eccezione
        /// <returns>0: Caso di errore o non aggiornamento, altrimenti numero record aggiornati </returns>
        public int Update() {
            // Update sends all three codes of this object; which row is matched is decided inside
            // AS_Categorie.Update, not here.
            try {
                AS_Categorie code = ValorizzaRecordByDB();
                return code.Update();
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Cancellazione
        /// </summary>
        /// La funzione torna il valore 0 in caso di eccezione
        /// <returns>0: Caso di errore o non cancellazione, altrimenti numero record cancellati </returns>
        public int Delete() {
            // Only the three codes copied by ValorizzaRecordByDB reach AS_Categorie.Delete; any
            // other state on this object is ignored.
            try {
                AS_Categorie code = this.ValorizzaRecordByDB();
                return code.Delete();
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        /// <summary>
        /// Valorizza il record per aggiornare il db
        /// </summary>
        private AS_Categorie ValorizzaRecordByDB() {
            // Builds a new, detached AS_Categorie on each call, so later changes to this object
            // are not reflected in a record already returned. If this returned null, the caller's
            // method call on it would throw, be reported there and end in 0.
            try {
                AS_Categorie _AS_Categorie = new AS_Categorie() {
                    CodCategoria = this.CodCategoria,
                    CodClasseRaggruppamento = this.CodClasseRaggruppamento,
                    CodTipoDocumento = this.CodTipoDocumento
                };
                return _AS_Categorie;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Recupera tutte le categorie
        /// </summary>
        public static ClsCategorieAs_Collection GetAllCollection() {
            // The data-layer result is not checked for null: a null collection throws in the
            // foreach, is reported, and the method returns null. An empty collection yields an
            // empty result.
            try {
                AS_Categorie_Collection tempColl = AS_Categorie.GetAllCollection();
                ClsCategorieAs_Collection ret = new ClsCategorieAs_Collection();
                foreach (AS_Categorie item in tempColl) {
                    ret.Add(GetDB(item));
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Recupera le categorie per tipo documento e codice campo
        /// </summary>
        /// <param name="CodTipoDocumento"></param>
        /// <param name="CodCampoTipoDocumento"></param>
        public static ClsCategorieAs_Collection GetAllCollection(int CodTipoDocumento, int CodCampoTipoDocumento) {
            // Same conversion as the parameterless overload, filtered by document type and field
            // code. Errors are logged under the name GetAllCollection, so the log does not show
            // which overload failed.
            try {
                AS_Categorie_Collection tempColl = AS_Categorie.GetByCodDocumentoCodiceCampo(CodTipoDocumento, CodCampoTipoDocumento);
                ClsCategorieAs_Collection ret = new ClsCategorieAs_Collection();
                foreach (AS_Categorie item in tempColl) {
                    ret.Add(GetDB(item));
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Return a class from data base
        /// </summary>
        public static ClsCategorieAs GetByCodCategoria(int codicecategoria) {
            // Two cases end in null: no row for the code, or an exception, which is also reported.
            // Callers can tell them apart only through the error log.
            try {
                AS_Categorie cdb = AS_Categorie.GetByCodCategoria(codicecategoria);
                if (cdb is null)
                    return null;
                return GetDB(cdb);
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByCodCategoria");
                return null;
            }
        }

        /// <summary>
        /// Passes the question straight to AS_Categorie; an exception also gives false, so false
        /// means either not associated or the check failed.
        /// </summary>
        public static bool ChekCodCategoriaAssociata(int codicecategoria) {
            try {
                return AS_Categorie.ChekCodCategoriaAssociata(codicecategoria);
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ChekCodCategoriaAssociata");
                return false;
            }
        }

        /// <summary>
        /// Returns the data layer's list of category descriptions for the document type unchanged,
        /// or null after an error.
        /// </summary>
        public static List<string> GetCategorieByTipoDocumento(int CodTipoDocumento) {
            try {
                return AS_Categorie.GetDescrizioneCategorieByTipoDocumento(CodTipoDocumento);
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetCategorieByTipoDocumento");
                return null;
            }
        }

        /// <summary>
        /// Recupera collezione classi by codice Tipo documentot
        /// </summary>
        public static ClsCategorieAs_Collection GetByCodTipoDocumento(int CodTipoDocumento) {
            // Unlike GetAllCollection, a null data-layer result is treated as no rows and gives an
            // empty collection; null is returned only after an exception.
            try {
                AS_Categorie_Collection TempWebtable_Colce = AS_Categorie.GetByCodTipoDocumento(CodTipoDocumento);
                ClsCategorieAs_Collection ret = new ClsCategorieAs_Collection();
                if (!(TempWebtable_Colce is null)) {
                    foreach (AS_Categorie item in TempWebtable_Colce) {
                        ret.Add(GetDB(item));
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByCodTipoDocumento");
                return null;
            }
        }

        /// <summary>
        /// Recupera tutte le collegate a lotti aperti o chiusi
        /// </summary>
        /// <param name="CodTipoDocumento"></param>
        public static ClsCategorieAs_Collection GetAllCollectionCollegateALottiApertiOChiusi(int CodTipoDocumento) {
            // The query result is not checked for null, so a null from the data layer is reported
            // as an error and the method returns null.
            try {
                AS_Categorie_Collection tempColl = AS_Categorie.GetCollegateALottiApertiOChiusiByCodDocumento(CodTipoDocumento);
                ClsCategorieAs_Collection ret = new ClsCategorieAs_Collection();
                foreach (AS_Categorie item in tempColl) {
                    ret.Add(GetDB(item));
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollectionCollegateALottiApertiOChiusi");
                return null;
            }
        }

        /// <summary>
        /// Return a class
        /// </summary>
        private static ClsCategorieAs GetDB(AS_Categorie cdb) {
            // Marks the object IsNew = false because it mirrors an existing row. A null cdb throws
            // on the first property read, is reported, and null is returned; the list-building
            // callers then add that null as an element.
            try {
                return new ClsCategorieAs() {
                    CodCategoria = cdb.CodCategoria,
                    CodClasseRaggruppamento = cdb.CodClasseRaggruppamento,
                    CodTipoDocumento = cdb.CodTipoDocumento,
                    IsNew = false
                };
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
        #endregion Metodi
    }

    /// <summary>
    /// Serializable list of categories; TotaleRighePerPaginazione is a separate paging number,
    /// independent of Count, and starts at 0.
    /// </summary>
    [System.Serializable]
    public class ClsCategorieAs_Collection : System.Collections.Generic.List<ClsCategorieAs> {
        private int _totaleRighePerPaginazione;

        public ClsCategorieAs_Collection() : base() { }

        public int TotaleRighePerPaginazione {
            get {
                return this._totaleRighePerPaginazione;
            }
            set {
                this._totaleRighePerPaginazione = value;
            }
        }
    }
}
