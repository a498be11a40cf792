/*
 * Wraps one row of the document metadata table, AS_MetadatiDocumentoInformatico, as a business
 * object that keeps its own copy of the column values. Writes go through ValorizzaRecord, which
 * copies the current properties into a fresh data-layer record; Insert, Update or Delete is then
 * called on that record. Reads go the other way through ValorizzaClasseByDB, which turns each
 * fetched record into a new instance. Errors are not thrown to the caller: instance methods return
 * false, and the static lookups log through ClsException.GestException and return null.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_MetadatiDocumentoInformatico : Cls_Base
    {
        private int? _idMetadatoDocumentoInformatico;
        private string _MetadatoDocumentoInformatico;
        private string _Tipo;
        private string _Obbligatorio;
        private string _ObbligatorietaDipendente;
        private int? _idCampoObbligatorieta;
        private string _Univoco;
        /// <summary>
        /// Only a flag on the object: neither ValorizzaRecord nor ValorizzaClasseByDB copies it, so
        /// it is false on every instance returned by the lookups and has no effect on what is
        /// written.
        /// </summary>
        private bool _IsNew;

        public int? idMetadatoDocumentoInformatico
        {
            get { return _idMetadatoDocumentoInformatico; }
            set { _idMetadatoDocumentoInformatico = value; }
        }

        public string MetadatoDocumentoInformatico
        {
            get { return _MetadatoDocumentoInformatico; }
            set { _MetadatoDocumentoInformatico = value; }
        }

        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        public string Obbligatorio
        {
            get { return _Obbligatorio; }
            set { _Obbligatorio = value; }
        }

        public string ObbligatorietaDipendente
        {
            get { return _ObbligatorietaDipendente; }
            set { _ObbligatorietaDipendente = value; }
        }

        public int? idCampoObbligatorieta
        {
            get { return _idCampoObbligatorieta; }
            set { _idCampoObbligatorieta = value; }
        }

        public string Univoco
        {
            get { return _Univoco; }
            set { _Univoco = value; }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #region COSTRUTTORI

        public ClsAS_MetadatiDocumentoInformatico() { }

        /// <summary>
        /// Passes the sender to Cls_Base; instances built by ValorizzaClasseByDB use the
        /// parameterless constructor instead, so they carry no sender.
        /// </summary>
        public ClsAS_MetadatiDocumentoInformatico(object senderPerGestore)
            : base(senderPerGestore) { }

        #endregion

        #region METODI PRIVATI

        /// <summary>
        /// Builds a new data-layer record from the seven current property values. Each write method
        /// calls it again, so property changes made between calls are picked up by the next write.
        /// </summary>
        AS_MetadatiDocumentoInformatico ValorizzaRecord()
        {

            AS_MetadatiDocumentoInformatico objRecord = new AS_MetadatiDocumentoInformatico
            {
                idMetadatoDocumentoInformatico = idMetadatoDocumentoInformatico,
                MetadatoDocumentoInformatico = MetadatoDocumentoInformatico,
                Tipo = Tipo,
                Obbligatorio = Obbligatorio,
                ObbligatorietaDipendente = ObbligatorietaDipendente,
                idCampoObbligatorieta = idCampoObbligatorieta,
                Univoco = Univoco
            };
            return objRecord;
        }

        /// <summary>
        /// Inverse of ValorizzaRecord: creates a detached business object from a fetched record,
        /// field for field. objDb must not be null, and every caller here checks or iterates before
        /// calling.
        /// </summary>
        static ClsAS_MetadatiDocumentoInformatico ValorizzaClasseByDB(AS_MetadatiDocumentoInformatico objDb)
        {
            ClsAS_MetadatiDocumentoInformatico objClasse = new ClsAS_MetadatiDocumentoInformatico()
            {
                idMetadatoDocumentoInformatico = objDb.idMetadatoDocumentoInformatico,
                MetadatoDocumentoInformatico = objDb.MetadatoDocumentoInformatico,
                Tipo = objDb.Tipo,
                Obbligatorio = objDb.Obbligatorio,
                ObbligatorietaDipendente = objDb.ObbligatorietaDipendente,
                idCampoObbligatorieta = objDb.idCampoObbligatorieta,
                Univoco = objDb.Univoco
            };
            return objClasse;
        }
        #endregion

        #region METODI PUBBLICI
        /// <summary>
        /// Any exception yields false, but unlike Update and Delete the caller gets no message and
        /// nothing is logged.
        /// </summary>
        public bool Insert()
        {
            try
            {
                AS_MetadatiDocumentoInformatico ObjRecord = ValorizzaRecord();
                ObjRecord.Insert();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// On failure erroreRet is overwritten, not appended to, with the full exception text
        /// including the stack trace; on success it is left untouched.
        /// </summary>
        public bool Update(ref string erroreRet)
        {
            try
            {
                AS_MetadatiDocumentoInformatico objAS_MetadatiDocumentoInformatico = ValorizzaRecord();
                objAS_MetadatiDocumentoInformatico.Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The record passed to the data layer's Delete is rebuilt from whatever the properties
        /// hold at call time, so they should match the row that was loaded.
        /// </summary>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                AS_MetadatiDocumentoInformatico objAS_MetadatiDocumentoInformatico = ValorizzaRecord();
                objAS_MetadatiDocumentoInformatico.Delete();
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
        /// Returns null in two cases the caller cannot tell apart: no row matches codice, or an
        /// exception occurred, which is logged under the name GetByPk.
        /// </summary>
        public static ClsAS_MetadatiDocumentoInformatico GetByPk(string codice)
        {
            try
            {
                AS_MetadatiDocumentoInformatico objAS_MetadatiDocumentoInformatico = AS_MetadatiDocumentoInformatico.GetByPk(codice);

                //Verifica stato null
                if (objAS_MetadatiDocumentoInformatico != null)
                {
                    ClsAS_MetadatiDocumentoInformatico objClasse = ValorizzaClasseByDB(objAS_MetadatiDocumentoInformatico);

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
        /// Same flow as GetByPk, but through the data layer's lookup of the same name; exceptions
        /// are logged under this method's name.
        /// </summary>
        public static ClsAS_MetadatiDocumentoInformatico GetByPk__ByMetadatoDocumentoInformatico(string codice)
        {
            try
            {
                AS_MetadatiDocumentoInformatico objAS_MetadatiDocumentoInformatico = AS_MetadatiDocumentoInformatico.GetByPk__ByMetadatoDocumentoInformatico(codice);
            
            //Verifica stato null
            if (objAS_MetadatiDocumentoInformatico != null)
            {
                ClsAS_MetadatiDocumentoInformatico objClasse = ValorizzaClasseByDB(objAS_MetadatiDocumentoInformatico);

                return objClasse;
            }
            return null;
        }
        catch (Exception ex)
        {
            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk__ByMetadatoDocumentoInformatico");
                return null;
        }
    }


        /// <summary>
        /// Returns an empty collection when the data layer yields null, and null only after a
        /// logged exception, so callers iterating the result must handle null.
        /// </summary>
        public static ClsAS_MetadatiDocumentoInformatico_Collection GetAllCollection()
        {
            try
            {
                AS_MetadatiDocumentoInformatico_Collection objAS_MetadatiDocumentoInformatico_Collection = AS_MetadatiDocumentoInformatico.GetAllCollection();

                //Verifica stato null
                ClsAS_MetadatiDocumentoInformatico_Collection objClasse_Collection = new ClsAS_MetadatiDocumentoInformatico_Collection();
                if (objAS_MetadatiDocumentoInformatico_Collection != null)
                {
                    //Valorizza classe dal DB
                    foreach (AS_MetadatiDocumentoInformatico objDB in objAS_MetadatiDocumentoInformatico_Collection)
                    {
                        ClsAS_MetadatiDocumentoInformatico objClasse = ValorizzaClasseByDB(objDB);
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
    /// List of business objects with a paging total; nothing in this file sets
    /// TotaleRighePerPaginazione, so it stays 0 unless a caller assigns it.
    /// </summary>
    [Serializable]
    public class ClsAS_MetadatiDocumentoInformatico_Collection : List<ClsAS_MetadatiDocumentoInformatico>
    {
        public ClsAS_MetadatiDocumentoInformatico_Collection() { }

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
