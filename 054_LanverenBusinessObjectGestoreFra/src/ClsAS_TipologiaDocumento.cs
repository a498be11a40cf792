/*
 * Wraps the document-type table AS_TipologiaDocumento, a Tipologiadocumentale code with a
 * Descrizione, as a business object. Writes copy both properties into a new data-layer record via
 * ValorizzaRecord and call its Insert, Update or Delete. Reads turn fetched records into new
 * instances via ValorizzaClasseByDB. Failures do not propagate: instance methods return false, and
 * static ones log through ClsException.GestException and return null.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_TipologiaDocumento : Cls_Base
    {
        #region  ATTRIBUTI

        private const string NomeClasse = "ClsAS_TipologiaDocumento";

        #endregion

        #region  ATTRIBUTES AS_TipologiaDocumento

        string _Tipologiadocumentale;
        string _Descrizione;

        public string Tipologiadocumentale
        {
            get { return _Tipologiadocumentale; }
            set { _Tipologiadocumentale = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        #endregion


        #region COSTRUTTORI

        public ClsAS_TipologiaDocumento() { }

        /// <summary>
        /// The sender goes to Cls_Base; instances loaded by the static methods use the
        /// parameterless constructor and carry no sender.
        /// </summary>
        public ClsAS_TipologiaDocumento(object senderPerGestore)
            : base(senderPerGestore) { }

        #endregion

        #region METODI PRIVATI

        /// <summary>
        /// Builds a record from the two property values at call time, so each write acts on
        /// whatever the properties hold then.
        /// </summary>
        AS_TipologiaDocumento ValorizzaRecord()
        {

            AS_TipologiaDocumento objRecord = new AS_TipologiaDocumento
            {
                Tipologiadocumentale = Tipologiadocumentale,
                Descrizione = Descrizione
            };
            return objRecord;
        }

        /// <summary>
        /// objDb must not be null; GetByPk checks it and GetAllCollection only passes items it
        /// iterates.
        /// </summary>
        static ClsAS_TipologiaDocumento ValorizzaClasseByDB(AS_TipologiaDocumento objDb)
        {
            ClsAS_TipologiaDocumento objClasse = new ClsAS_TipologiaDocumento()
            {
                Tipologiadocumentale = objDb.Tipologiadocumentale,
                Descrizione = objDb.Descrizione
            };
            return objClasse;
        }
        #endregion

        #region METODI PUBBLICI
        /// <summary>
        /// Any exception yields false with no message and no logging, unlike Update and Delete.
        /// </summary>
        public bool Insert()
        {
            try
            {
                AS_TipologiaDocumento ObjRecord = ValorizzaRecord();
                ObjRecord.Insert();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// On failure erroreRet is replaced by the full exception text; success leaves it
        /// unchanged.
        /// </summary>
        public bool Update(ref string erroreRet)
        {
            try
            {
                AS_TipologiaDocumento objAS_TipologiaDocumento = ValorizzaRecord();
                objAS_TipologiaDocumento.Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The failure message puts the full exception text in quotes after a fixed prefix,
        /// replacing any earlier value of erroreRet.
        /// </summary>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                AS_TipologiaDocumento objAS_TipologiaDocumento = ValorizzaRecord();
                objAS_TipologiaDocumento.Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        #endregion

        #region METODI STATICI

        /// <summary>
        /// Null either for an unknown codice or after an exception logged as GetByPk; the caller
        /// cannot tell which.
        /// </summary>
        public static ClsAS_TipologiaDocumento GetByPk(string codice)
        {
            try
            {
                AS_TipologiaDocumento objAS_TipologiaDocumento = AS_TipologiaDocumento.GetByPk(codice);

                //Verifica stato null
                if (objAS_TipologiaDocumento != null)
                {
                    ClsAS_TipologiaDocumento objClasse = ValorizzaClasseByDB(objAS_TipologiaDocumento);

                    return objClasse;
                }
                return null;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection if the data layer returns null, and null only after a logged
        /// exception.
        /// </summary>
        public static ClsAS_TipologiaDocumento_Collection GetAllCollection()
        {
            try
            {
                AS_TipologiaDocumento_Collection objAS_TipologiaDocumento_Collection = AS_TipologiaDocumento.GetAllCollection();

                //Verifica stato null
                ClsAS_TipologiaDocumento_Collection objClasse_Collection = new ClsAS_TipologiaDocumento_Collection();
                if (objAS_TipologiaDocumento_Collection != null)
                {
                    //Valorizza classe dal DB
                    foreach (AS_TipologiaDocumento objDB in objAS_TipologiaDocumento_Collection)
                    {
                        ClsAS_TipologiaDocumento objClasse = ValorizzaClasseByDB(objDB);
                        objClasse_Collection.Add(objClasse);
                    }
                }

                return objClasse_Collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// List of document types; TotaleRighePerPaginazione stays 0 unless a caller sets it.
    /// </summary>
    [Serializable]
    public class ClsAS_TipologiaDocumento_Collection : List<ClsAS_TipologiaDocumento>
    {
        public ClsAS_TipologiaDocumento_Collection() { }

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }


}
