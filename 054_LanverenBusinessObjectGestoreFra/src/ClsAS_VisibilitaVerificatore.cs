using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe che rappresenta AS_VisibilitaVerificatore.
    /// </summary>
    public class ClsAS_VisibilitaVerificatore : Cls_Base
    {
        private const string NomeClasse = "ClsAS_VisibilitaVerificatore";

        #region Constructor
        public ClsAS_VisibilitaVerificatore()
            : base()
        {
        }

        public ClsAS_VisibilitaVerificatore(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region Properties
        
		private System.Nullable<System.Int32> _CodiceTipoDocumento;				
        /// <summary>
        /// Proprietà dell'oggetto AS_VisibilitaVerificatore, mappa la colonna <b>CodiceTipoDocumento</b> all'interno della tabella AS_VisibilitaVerificatore. 
        /// </summary>
        public System.Nullable<System.Int32> CodiceTipoDocumento
        {
            get { return _CodiceTipoDocumento; }
            set { _CodiceTipoDocumento = value; }
        }

		private System.Nullable<System.Int32> _Anno;				
        /// <summary>
        /// Proprietà dell'oggetto AS_VisibilitaVerificatore, mappa la colonna <b>Anno</b> all'interno della tabella AS_VisibilitaVerificatore. 
        /// </summary>
        public System.Nullable<System.Int32> Anno
        {
            get { return _Anno; }
            set { _Anno = value; }
        }

		private string _Descrizione;				
        /// <summary>
        /// Proprietà dell'oggetto AS_VisibilitaVerificatore, mappa la colonna <b>Descrizione</b> all'interno della tabella AS_VisibilitaVerificatore. 
        /// </summary>
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

		#endregion
        #region Metodi Generati

        #region Private

        /// <summary>
        /// Valorizza gli attributi della classe ClsAS_VisibilitaVerificatore
        /// </summary>
        /// <returns>Classe Popolata</returns>
        private Lanveren.Model.DB.AS_VisibilitaVerificatore ValorizzaRecord()
        {
            // Only the key columns are copied; Descrizione is never sent to the model, so Insert
            // and Update cannot change it.
            Lanveren.Model.DB.AS_VisibilitaVerificatore objModel = new Lanveren.Model.DB.AS_VisibilitaVerificatore()
                 { CodiceTipoDocumento = this.CodiceTipoDocumento , Anno = this.Anno  };
            return objModel;
        }

        /// <summary>
        /// Metodo che consente di popolare un oggetto di tipo ClsAS_VisibilitaVerificatore.
        /// </summary>
        private static ClsAS_VisibilitaVerificatore ValorizzaClasseByDB(Lanveren.Model.DB.AS_VisibilitaVerificatore objDb)
        {
            // Descrizione is filled only when the source query returns it, as with
            // GetAllDatatableWithDesc; otherwise it keeps whatever the model holds.
            ClsAS_VisibilitaVerificatore objClasse = new ClsAS_VisibilitaVerificatore()
            {
                CodiceTipoDocumento = objDb.CodiceTipoDocumento,
                Anno = objDb.Anno,
                Descrizione = objDb.Descrizione
            };
            return objClasse;
        }
        #endregion

        #region Public

        /// <summary>
        /// Metodo che inserisce un record nel DB nella tabella AS_VisibilitaVerificatore
        /// </summary>
        public bool Insert(ref string strError)
        {
            int Result = -1;
            try
            {
                Lanveren.Model.DB.AS_VisibilitaVerificatore objModel = ValorizzaRecord();

                Result = objModel.Insert();
                // A result of -1 is the only failure signal checked here; any other value,
                // including 0, counts as success.
                if (Result == -1)
                {
                    // Messages are appended to strError, so a caller reusing the same string
                    // across calls collects every error in order.
                    strError = strError + "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Metodo che aggiorna un record nel DB nella tabella AS_VisibilitaVerificatore
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_VisibilitaVerificatore objModel = ValorizzaRecord();
                // The return value of Update is not checked, so this method returns true whenever
                // no exception is thrown, even if no row matched the key.
                objModel.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Metodo che cancella un record nel DB nella tabella AS_VisibilitaVerificatore
        /// </summary>
        public bool Delete(out string err)
        {
            try
            {
                // An out parameter must be assigned on every path, so it is cleared before any
                // call that could throw.
                err = "";
                Lanveren.Model.DB.AS_VisibilitaVerificatore objModel = ValorizzaRecord();

                // Se l'anno non è valorizzato si tratta del record di default
                if (!objModel.Anno.HasValue)
                {
                    // A null year is stored as 9999, the default record for the document type, so
                    // a delete without a year removes that default row and not a record with a
                    // null key.
                    objModel.Anno = 9999;
                }

                objModel.Delete();
                return true;
            }
            catch (Exception ex)
            {
                // Unlike Insert and Update, err is overwritten rather than appended to, and it
                // holds the full exception text including the stack trace.
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Metodo che consente di estrarre un record dal DB del tipo ClsAS_VisibilitaVerificatore
        /// </summary>
        public static ClsAS_VisibilitaVerificatore GetByPk(int par_CodiceTipoDocumento ,int par_Anno )
        {
            try
            {
                Lanveren.Model.DB.AS_VisibilitaVerificatore objModel = Lanveren.Model.DB.AS_VisibilitaVerificatore
                .GetByPk(par_CodiceTipoDocumento , par_Anno );
                // A missing record and a failed read both give null, so callers cannot tell them
                // apart from the return value.
                if (objModel != null)
                {
                    return ValorizzaClasseByDB(objModel);
                }
                else
                {
                    return null;
                }
               
            }
            catch (Exception ex)
            {
                // The exception is logged and swallowed; the caller only sees null.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Metodo che consente di estrarre tutti i record della tabella AS_VisibilitaVerificatore
        /// </summary>
        public static ClsAS_VisibilitaVerificatore_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_VisibilitaVerificatore_Collection collModel =
                    Lanveren.Model.DB.AS_VisibilitaVerificatore.GetAllCollection();

                ClsAS_VisibilitaVerificatore_Collection collRec = new ClsAS_VisibilitaVerificatore_Collection();

                // A null collection from the model gives an empty result rather than null, so null
                // from this method always means an exception was caught.
                if (collModel != null)
                {
                    foreach (Lanveren.Model.DB.AS_VisibilitaVerificatore objModel in collModel)
                    {
                        collRec.Add(ValorizzaClasseByDB(objModel));
                    }
                }

                return collRec;
            }
            catch (Exception ex)
            {
                // Returning null here, unlike the empty collection above, marks a failed read as
                // distinct from a table with no rows.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Metodo che consente di estrarre tutti i record dal DB del tipo ClsAS_VisibilitaVerificatore con la descrizione del tipo documento
        /// </summary>
        public static ClsAS_VisibilitaVerificatore_Collection GetAllDatatableWithDesc()
        {
            try
            {
                Lanveren.Model.DB.AS_VisibilitaVerificatore_Collection collModel =
                    Lanveren.Model.DB.AS_VisibilitaVerificatore.GetAllDatatableWithDesc();

                ClsAS_VisibilitaVerificatore_Collection collRec = new ClsAS_VisibilitaVerificatore_Collection();

                if (collModel != null)
                {
                    foreach (Lanveren.Model.DB.AS_VisibilitaVerificatore objModel in collModel)
                    {
                        // Each row becomes a new instance, so edits to the returned items do not
                        // touch the model objects.
                        collRec.Add(ValorizzaClasseByDB(objModel));
                    }
                }

                return collRec;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllDatatableWithDesc");
                return null;
            }
        }

        #endregion

        #endregion
    }

    #region Collection
    /// <summary>
    /// Collection di classi di tipo ClsAS_VisibilitaVerificatore.
    /// </summary>
    [Serializable()]
    public class ClsAS_VisibilitaVerificatore_Collection : List<ClsAS_VisibilitaVerificatore>
    {
        #region Properties
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// This value is never set by the methods in this file; it stays 0 unless a caller assigns
        /// it.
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
