/*
 * Wraps rows of the AS_Lotti_Corpo table, keyed by CodLotto, CodCategoria and CodCampo, in
 * business objects and moves them between the data layer and callers. The static loaders fetch
 * data-layer records and convert each one through GetDB. Insert, Update and Delete go the other
 * way: they first pass Valida, then build a fresh record with ValorizzaRecordByDB and call the
 * matching method on it. Every public method except the document-count one catches its own
 * exceptions, logs them through ClsException.GestException with the method name, and returns
 * false, null or -1 instead of rethrowing.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Keeps the four column values as nullable fields, so a record with missing codes can be
    /// copied in either direction without conversion; each property simply reads or writes its
    /// field.
    /// </summary>
    public class ClsASLottiCorpo : Cls_Base
    {
        
        public static System.Object senderStatico;
        private const string NomeClasse = "ClsASLottiCorpo";  
        private System.Nullable<int> _CodLotto;
        private System.Nullable<int> _CodCategoria;
        private System.Nullable<int> _CodCampo;
        private string _RespintoDaPostel;

        public ClsASLottiCorpo() { }
        public ClsASLottiCorpo(object sender): base(sender) { }

        public System.Nullable<int> CodLotto
        {
            set { _CodLotto = value; }

            get { return _CodLotto; }

        }
        public System.Nullable<int> CodCategoria
        {
            set { _CodCategoria = value; }

            get { return _CodCategoria; }

        }
        public System.Nullable<int> CodCampo
        {
            set { _CodCampo = value; }

            get { return _CodCampo; }

        }
        public string RespintoDaPostel
        {
            set { _RespintoDaPostel = value; }

            get { return _RespintoDaPostel; }

        }

        /// <summary>
        /// Returns true when the data layer finds at least one row for the category and false for
        /// zero rows. Any exception is logged and also gives false, so a false result does not tell
        /// an empty category from a failed query.
        /// </summary>
        public static bool IsLottiInCategoria(int codiceCategoria)
        {
            try
            {
                List<AS_Lotti_Corpo> Coll = AS_Lotti_Corpo.GetByCodCategoria(codiceCategoria);
                if (Coll.Count <= 0)
                    return false;


                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsLottiInCategoria");
                return false;
            }
        }
        /// <summary>
        /// The open-lot test runs entirely in the data layer; this wrapper only turns an exception
        /// into a logged false.
        /// </summary>
        public static bool IsLottiApertiInCategoria(int codiceCategoria)
        {
            try
            {
                return AS_Lotti_Corpo.IsLottiApertiInCategoria(codiceCategoria);         
        
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsLottiApertiInCategoria");
                return false;
            }
        }

        /// <summary>
        /// Copies the four columns of one data-layer record into a new business object. A null
        /// record throws on the first property access and comes back as null after logging.
        /// </summary>
        private static ClsASLottiCorpo GetDB(Lanveren.Model.DB.AS_Lotti_Corpo db)
        {
            try
            {
                return new ClsASLottiCorpo()
                 {
                    CodCampo = db.CodCampo,
                    CodCategoria = db.CodCategoria,
                    CodLotto = db.CodLotto,
                    RespintoDaPostel = db.RespintoDaPostel
                 };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }

        }

        /// <summary>
        /// Does the reverse of GetDB and builds a new data-layer record from this object's current
        /// values on every call. Insert, Update and Delete act on that copy and pass back only its
        /// integer result, so nothing the data layer changes on the record is copied back here.
        /// </summary>
        private AS_Lotti_Corpo ValorizzaRecordByDB()
        {
            try
            {
                return new AS_Lotti_Corpo()
                {
                    CodCampo = this.CodCampo,
                    CodCategoria = this.CodCategoria,
                    CodLotto = this.CodLotto,
                    RespintoDaPostel = this.RespintoDaPostel
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }

        }

        /// <summary>
        /// The three key values go to the data layer as objects, unchanged. A missing row and a
        /// caught failure both return null, so a null result alone does not show which one
        /// happened.
        /// </summary>
        public static ClsASLottiCorpo GetByPk(object CodLotto, object CodCategoria, object CodCampo)
        {
            try
            {
                AS_Lotti_Corpo BOTable;
                BOTable = AS_Lotti_Corpo.GetByPk(CodLotto, CodCategoria, CodCampo);
                if (BOTable != null)
                    return GetDB(BOTable);
                else
                    return null;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }


        /// <summary>
        /// Valida runs first, and a failure returns -1 without touching the database. Otherwise the
        /// record's Insert result is returned as is; a caught exception also gives -1.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (Valida() == false)
                    return -1;
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }
        /// <summary>
        /// Follows the same flow as Insert: -1 after failed validation or an exception, otherwise
        /// the record's Update result.
        /// </summary>
        public int Update()
        {
            try
            {
                if (Valida() == false)
                    return -1;

                return ValorizzaRecordByDB().Update();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }
        /// <summary>
        /// Deleting is also gated by Valida, so the same check that blocks writes blocks deletes.
        /// The row to remove is identified only by the values copied in ValorizzaRecordByDB.
        /// </summary>
        public int Delete()
        {
            try
            {
                if (Valida() == false)
                    return -1;

                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Validation never looks at the field values. It only asks
        /// ClsASLottiTestata.IsUtenteAbilitatoLotti, and when that returns false it logs the
        /// message the call left in stringaErrore and returns false.
        /// </summary>
        public bool Valida()
        {
            try
            {
                string stringaErrore = "";
                if (ClsASLottiTestata.IsUtenteAbilitatoLotti(out stringaErrore) == false)
                {
                    ClsException.GestException(stringaErrore, enumErrorType.ERRORE, "Valida");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// On success this always returns a collection, empty when the data layer gives null or no
        /// rows; it returns null only after a logged exception. Records keep the order in which the
        /// data layer returns them.
        /// </summary>
        public static ClsASLottiCorpo_Collection GetByLotto(object CodLotto)
        {
            try
            {
                Lanveren.Model.DB.AS_Lotti_Corpo_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_Lotti_Corpo.GetByCodLotto(CodLotto);

                ClsASLottiCorpo_Collection TmpCollection = new ClsASLottiCorpo_Collection();
                if (Coll != null)
                { 
                    foreach (Lanveren.Model.DB.AS_Lotti_Corpo BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetDB(BOTableElement));
                    }            
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByLotto");
                return null;
            }
        }
        
        /// <summary>
        /// Loads the rows for one category and document pair and converts each with GetDB. An
        /// exception while loading or converting is logged and discards the whole list, so the
        /// caller gets null rather than a partial result.
        /// </summary>
        public static ClsASLottiCorpo_Collection GetByCategoriaDocumento(int CodCategoria, int codDocumento)
        {
            try
            {
                Lanveren.Model.DB.AS_Lotti_Corpo_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_Lotti_Corpo.GetByCategoriaDocumento(CodCategoria, codDocumento);

                ClsASLottiCorpo_Collection TmpCollection = new ClsASLottiCorpo_Collection();
                if (TmpCollection != null)
                { 
                    foreach (Lanveren.Model.DB.AS_Lotti_Corpo BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetDB(BOTableElement));
                    }            
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCategoriaDocumento");
                return null;
            }
        }
        
        /// <summary>
        /// Converts every row of the table one by one. As with the other loaders, a logged error
        /// gives null rather than an empty list.
        /// </summary>
        public static ClsASLottiCorpo_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_Lotti_Corpo_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_Lotti_Corpo.GetAllCollection();

                ClsASLottiCorpo_Collection TmpCollection = new ClsASLottiCorpo_Collection();
                if (TmpCollection != null)
                { 
                    foreach (Lanveren.Model.DB.AS_Lotti_Corpo BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetDB(BOTableElement));
                    }
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");

                return null;
            }
        }

        

        /// <summary>
        /// Restituisce il  numero di documenti associati ai lotti relativi  ad un anno rateo di una ditta,
        /// ad una anagrafe impronta informatica ditta e ad una tipologia documento dell'impronta informatica.
        /// Se il numero restituito è maggiore di 0 vorrà dire che ci sono documenti associati 
        /// ad un lotto della ditta avente le caratteristiche passate per parametro.
        /// </summary>
        /// <param name="annoFiscale">Anno fiscale dei documenti nel lotto</param>
        /// <param name="codiceDitta">Codice della ditta</param>
        /// <param name="codAnagrafeDittaImprInf">Codice dell'anagrafe ditta impronta informatica</param>
        /// <param name="codTipoDocImpronta">Codice della tipologia dei documenti impronta informatica.</param>
        /// <returns>Numero di documenti presenti nei lotti aventi le caratteristiche indicate</returns>

        public static int GetNumDocAssociatiALottiDiUnaTipologiaZalveNixormatica(
            int annoFiscale,
            string codiceDitta,
            string codAnagrafeDittaImprInf,
            int codTipoDocImpronta
            )
        {
            // This method has no try/catch, so unlike the rest of the class it lets a data-layer
            // exception reach the caller.
            return AS_Lotti_Corpo.GetNumDocAssociatiALottiDiUnaTipologiaZalveNixormatica(
                 annoFiscale,
            codiceDitta,
            codAnagrafeDittaImprInf,
            codTipoDocImpronta);
        }

    
    }

    
    /// <summary>
    /// A list of lot-body objects that also carries a paging total kept apart from Count, so one
    /// page of rows can report the overall row count. The loaders in this class never set it, so it
    /// stays 0 unless a caller fills it.
    /// </summary>
    [Serializable()]
    public class ClsASLottiCorpo_Collection : System.Collections.Generic.List<ClsASLottiCorpo>
    {
        private int _totaleRighePerPaginazione;
        public ClsASLottiCorpo_Collection() { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
