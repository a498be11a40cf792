/*
 * Wraps rows of the AS_CampiCategorie model table in a business object keyed by three nullable
 * codes: category, category field and document-type field. Reads go through static methods that
 * call the model layer and turn each model record into a new instance via GetDB. Writes build a
 * fresh model record from the instance's current properties with ValorizzaRecordByDB, then call
 * its Insert, Update or Delete. Each data-access method except
 * GetCodCampiCategoriaDateValiditaDocumenti catches exceptions, reports them through
 * ClsException.GestException under the method's name, and returns null or 0 instead of throwing.
 * The collection class is a list of these objects with an extra total-row count for paging.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsASCampiCategorie : Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsASCampiCategorie";
        /// <summary>
        /// Together the three codes form the key that GetByPk receives, and a null value is copied
        /// unchanged into the model record on every write.
        /// </summary>
        private int? _CodCategoria;
        private int? _CodCampoCategoria;
        private int? _CodCampoTipoDocumento;


        #region Costruttori

        public ClsASCampiCategorie()
        { }
        /// <summary>
        /// Passes the sender to Cls_Base; instances built by GetDB use the parameterless
        /// constructor, so objects returned from reads carry no sender.
        /// </summary>
        public ClsASCampiCategorie(Object sender)
            : base(sender)
        { }
        #endregion

        #region Metodi/Funzioni - Pubblici

        #region Get/Set

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public int? CodCampoCategoria
        {
            get { return _CodCampoCategoria; }
            set { _CodCampoCategoria = value; }
        }
        
        public int? CodCampoTipoDocumento
        {
            get { return _CodCampoTipoDocumento; }
            set { _CodCampoTipoDocumento = value; }
        }

        #endregion
        #region PK

        /// <summary>
        ///   <para>Select </para>
        /// </summary>
        /// <returns>Return Object</returns>
        public static ClsASCampiCategorie GetByPk(object par_CodCategoria, object par_CodCampoCategoria, object par_CodCampoTipoDocumento)
        {
            try
            {
                // The arguments are typed as object and are passed straight to the model layer
                // without conversion or checks here.
                Lanveren.Model.DB.AS_CampiCategorie db = Lanveren.Model.DB.AS_CampiCategorie.GetByPk(par_CodCategoria, par_CodCampoCategoria, par_CodCampoTipoDocumento);
                // A null result means either that no row matched or, through the catch block, that
                // the lookup failed; callers cannot tell these apart.
                return db == null ? null : GetDB(db);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        #endregion
        #region Ins/Upd/Del

        /// <summary>
        /// <para>Insert di un elemento in tabella.</para>
        /// </summary>
        /// <returns>Return rows affected.</returns>
        public int Insert()
        {
            try
            {
                // Returns the model layer's affected-row count, so 0 can mean either that nothing
                // was inserted or that an exception was caught and logged.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// <para>Update di un elemento in tabella.</para>
        /// </summary>
        /// <returns>Return rows affected.</returns>
        public int Update()
        {
            try
            {
                // Only the three codes are copied into the record, so the update has no other
                // column values to send.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// <para>Delete di un elemento da tabella.</para>
        /// </summary>
        /// <returns>Return rows affected.</returns>
        public int Delete()
        {
            try
            {
                // As with Insert, a caught failure also returns 0, the same value as a delete that
                // matched no row.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        #endregion
        #endregion

        #region Metodi/Funzioni - Private

        /// <summary>
        /// <para>Valorizza l'oggetto Lanveren.Model.DB per manipolazione DB di un elemento.</para>
        /// </summary>
        /// <returns>Return Oggetto Lanveren.Model.DB con la struttura della tabella.</returns>
        private Lanveren.Model.DB.AS_CampiCategorie ValorizzaRecordByDB()
        {
            try
            {
                // The object initializer sets only the key codes; a new record is built on every
                // call, so changes made after a write are not carried over.
                return new Lanveren.Model.DB.AS_CampiCategorie
                           {
                               CodCampoCategoria = this.CodCampoCategoria,
                               CodCampoTipoDocumento = this.CodCampoTipoDocumento,
                               CodCategoria = this.CodCategoria
                           };
            }
            catch (Exception ex)
            {
                // Returning null here makes the calling Insert, Update or Delete throw a
                // NullReferenceException, which their own catch turns into 0.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        #endregion

        #region Metodi/Funzioni - Publiche

        public static ClsASCampiCategorie_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_CampiCategorie_Collection dbcoll = Lanveren.Model.DB.AS_CampiCategorie.GetAllCollection();
                ClsASCampiCategorie_Collection coll = new ClsASCampiCategorie_Collection();
                if (coll != null)
                {
                    // A query with no rows yields an empty collection, while a null dbcoll makes
                    // the foreach throw, so the method returns null instead.
                    foreach (Lanveren.Model.DB.AS_CampiCategorie t in dbcoll)
                        coll.Add(GetDB(t));
                }
                return coll;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public static ClsASCampiCategorie_Collection GetByCodiceCategoriaCodCampoTipoDocumento(int CodCategoria, int CodCampoTipoDocumento)
        {
            try
            {
                // The same conversion loop as GetAllCollection, applied to rows filtered by
                // category and document-type field code.
                Lanveren.Model.DB.AS_CampiCategorie_Collection dbcoll = Lanveren.Model.DB.AS_CampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(CodCategoria, CodCampoTipoDocumento);
                ClsASCampiCategorie_Collection coll = new ClsASCampiCategorie_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_CampiCategorie t in dbcoll)
                        coll.Add(GetDB(t));
                }
                return coll;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceCategoriaCodCampoTipoDocumento");
                return null;
            }
        }

        #endregion

        #region Metodi/Funzioni - Private

        /// <summary>
        /// <para>Valorizza l'oggetto from db.</para>
        /// </summary>
        private static ClsASCampiCategorie GetDB(Lanveren.Model.DB.AS_CampiCategorie t)
        {
            try
            {
                // Each model record becomes an independent instance whose three codes are copied
                // one by one from the record.
                ClsASCampiCategorie o = new ClsASCampiCategorie();
                if (o != null)
                {
                    o.CodCampoCategoria = t.CodCampoCategoria;
                    o.CodCampoTipoDocumento = t.CodCampoTipoDocumento;
                    o.CodCategoria = t.CodCategoria;
                }
                return o;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        #endregion

        #region Metodi/Funzioni - Publiche

        /// <summary>
        /// Has no try/catch, so exceptions from the model layer reach the caller; the two ref
        /// values and the boolean result come straight from the model method.
        /// </summary>
        public static bool GetCodCampiCategoriaDateValiditaDocumenti(int codCategoria, ref int codCampoCategoriaDataInizioValidita, ref int codCampoCategoriaDataFineValidita)
        {
            return Lanveren.Model.DB.AS_CampiCategorie.GetCodCampiCategoriaDateValiditaDocumenti(codCategoria, ref codCampoCategoriaDataInizioValidita, ref codCampoCategoriaDataFineValidita);
        }
        #endregion
    }

    [Serializable]
    public class ClsASCampiCategorie_Collection : List<ClsASCampiCategorie>
    {
        /// <summary>
        /// None of the loaders in this file set this count, so it stays 0 unless a caller assigns
        /// it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
