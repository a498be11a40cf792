/*
 * Holds one settings record as a business object and moves it to and from the
 * Lanveren.Model.DB.GDPR_Parametri data record. ValorizzaRecord turns the current properties into
 * a data record for Insert, Update and Delete. ValorizzaClasseByDB builds a new instance from a
 * loaded record for GetAllCollection and Get. Boolean flags are stored as the strings "S" and "N",
 * and nullable numbers are unwrapped only when present. Data methods report failure through a
 * false return with a message, while the loaders log the exception and return null.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsGDPR_Parametri : Cls_Base
    {
        #region " Members "

        private int _ID;
        private bool _ModuloGDPR;
        private bool _PasswordStrong;
        private int _LunghezzaMinimaPassword;
        private int _GiorniScadenzaPassword;
        private int _NumeroPasswordUsate;
        private bool _SchedulazioniCriptate;
        private int _TipologiaLogAccessi;
        /// <summary>
        /// Defaults to an empty string, but ValorizzaClasseByDB copies the stored value straight
        /// in, so a loaded instance can hold null.
        /// </summary>
        private string _PathCestinoCondiviso = "";
        private int _GiorniMaxNoLogin;

        #endregion

        #region " Fields "

        private const string NomeClasse = "ClsGDPR_Parametri";

        public int ID
        {
            set { _ID = value; }
            get { return _ID; }
        }
        public bool ModuloGDPR
        {
            set { _ModuloGDPR = value; }
            get { return _ModuloGDPR; }
        }
        public bool PasswordStrong
        {
            set { _PasswordStrong = value; }
            get { return _PasswordStrong; }
        }
        public int LunghezzaMinimaPassword
        {
            set { _LunghezzaMinimaPassword = value; }
            get { return _LunghezzaMinimaPassword; }
        }
        public int GiorniScadenzaPassword
        {
            set { _GiorniScadenzaPassword = value; }
            get { return _GiorniScadenzaPassword; }
        }
        public int NumeroPasswordUsate
        {
            set { _NumeroPasswordUsate = value; }
            get { return _NumeroPasswordUsate; }
        }
        public bool SchedulazioniCriptate
        {
            set { _SchedulazioniCriptate = value; }
            get { return _SchedulazioniCriptate; }
        }
        public int TipologiaLogAccessi
        {
            set { _TipologiaLogAccessi = value; }
            get { return _TipologiaLogAccessi; }
        }
        public string PathCestinoCondiviso
        {
            set { _PathCestinoCondiviso = value; }
            get { return _PathCestinoCondiviso; }
        }
        public int GiorniMaxNoLogin
        {
            set { _GiorniMaxNoLogin = value; }
            get { return _GiorniMaxNoLogin; }
        }


        #endregion

        #region " Constructors "

        public ClsGDPR_Parametri()
        {
            
        }

        public ClsGDPR_Parametri(System.Object senderPerGestore) : base(senderPerGestore)
        {
            
        }

        #endregion

        #region " Methods "

        /// <summary>
        /// Builds a fresh data record on each call, so Insert, Update and Delete always send the
        /// state at the moment of the call. Each bool becomes "S" for true and "N" for false; for
        /// example, ModuloGDPR true is stored as "S".
        /// </summary>
        private Lanveren.Model.DB.GDPR_Parametri ValorizzaRecord()
        {
            Lanveren.Model.DB.GDPR_Parametri objDb = new Lanveren.Model.DB.GDPR_Parametri();

            objDb.ID = ID;
            objDb.ModuloGDPR = (ModuloGDPR ? "S" : "N");
            objDb.PasswordStrong = (PasswordStrong ? "S" : "N");
            objDb.LunghezzaMinimaPassword = LunghezzaMinimaPassword;
            objDb.GiorniScadenzaPassword = GiorniScadenzaPassword;
            objDb.NumeroPasswordUsate = NumeroPasswordUsate;
            objDb.SchedulazioniCriptate = (SchedulazioniCriptate ? "S" : "N");
            objDb.TipologiaLogAccessi = TipologiaLogAccessi;
            objDb.PathCestinoCondiviso = PathCestinoCondiviso;
            objDb.GiorniMaxNoLogin = GiorniMaxNoLogin;
            
            return objDb;
        }

        /// <summary>
        /// Static so the loaders can use it without an instance. A flag is true only when the
        /// stored string is exactly "S"; "N", null or a lowercase "s" all read as false.
        /// </summary>
        private static ClsGDPR_Parametri ValorizzaClasseByDB(Lanveren.Model.DB.GDPR_Parametri objDb)
        {
            ClsGDPR_Parametri objClasse = new ClsGDPR_Parametri();

            // Nullable numeric columns are copied only when they hold a value; otherwise the
            // property keeps its default of 0, so a missing value and a stored 0 look the same
            // after loading.
            if (objDb.ID != null)
            {
                objClasse.ID = objDb.ID.Value;
            }
            objClasse.ModuloGDPR = (objDb.ModuloGDPR == "S");
            objClasse.PasswordStrong = (objDb.PasswordStrong == "S");
            if (objDb.LunghezzaMinimaPassword != null)
            {
                objClasse.LunghezzaMinimaPassword = objDb.LunghezzaMinimaPassword.Value;
            }
            if (objDb.GiorniScadenzaPassword != null)
            {
                objClasse.GiorniScadenzaPassword = objDb.GiorniScadenzaPassword.Value;
            }
            if (objDb.NumeroPasswordUsate != null)
            {
                objClasse.NumeroPasswordUsate = objDb.NumeroPasswordUsate.Value;
            }
            objClasse.SchedulazioniCriptate = (objDb.SchedulazioniCriptate == "S");
            if (objDb.TipologiaLogAccessi != null)
            {
                objClasse.TipologiaLogAccessi = objDb.TipologiaLogAccessi.Value;
            }
            objClasse.PathCestinoCondiviso = objDb.PathCestinoCondiviso;
            if (objDb.GiorniMaxNoLogin != null)
            {
                objClasse.GiorniMaxNoLogin = objDb.GiorniMaxNoLogin.Value;
            }

            return objClasse;
        }

        #region " Dati "

        /// <summary>
        /// Inserimento corrente oggetto
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Insert(ref string erroreRet)
        {
            try
            {
                // The new ID is one more than the current maximum; for example, a table whose
                // highest ID is 4 gets 5. ID is set on this instance before the insert, so it
                // keeps the new value even if the insert then fails.
                ID = Lanveren.Model.DB.GDPR_Parametri.GetMax() + 1;
                Lanveren.Model.DB.GDPR_Parametri objDb = ValorizzaRecord();

                objDb.Insert();
                return true;
            }
            catch (Exception eccezione)
            {
                // erroreRet is overwritten, not appended, and carries the whole exception text.
                erroreRet = "Inserimento non effettuato. Err: '" + eccezione.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Aggiorna oggetto corrente
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Update(ref string erroreRet)
        {
            try
            {
                // Every property is copied into the record sent, including those the caller did
                // not change.
                Lanveren.Model.DB.GDPR_Parametri objDb = ValorizzaRecord();

                objDb.Update();
                return true;
            }
            catch (Exception eccezione)
            {
                // Unlike Insert and Delete, the message here is the bare exception text without a
                // prefix.
                erroreRet = eccezione.ToString();
                return false;
            }
        }

        /// <summary>
        /// Elimina oggetto corrente
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                // The record for deletion is built the same way as for Update, from every current
                // property.
                Lanveren.Model.DB.GDPR_Parametri objDb = ValorizzaRecord();

                objDb.Delete();
                return true;
            }
            catch (Exception eccezione)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + eccezione.ToString() + "'";
                return false;
            }
        }

        public static ClsGDPR_Parametri_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.GDPR_Parametri_Collection collection = Lanveren.Model.DB.GDPR_Parametri.GetAllCollection();
                ClsGDPR_Parametri_Collection newCollection = new ClsGDPR_Parametri_Collection();

                // A null result from the data layer gives an empty collection, whereas an
                // exception gives null, so callers must handle both.
                if (collection != null)
                {
                    foreach (Lanveren.Model.DB.GDPR_Parametri objDb in collection)
                    {
                        newCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return newCollection;
            }
            catch (Exception eccezione)
            {
                // The exception goes to the shared handler, tagged with the method name, and is
                // not rethrown.
                Utility.ClsException.GestException(eccezione.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        
        /// <summary>
        /// Returns the record from GDPR_Parametri.GetFirst mapped to a new instance, or null when
        /// there is no record or loading fails; only the logged error tells the two cases apart.
        /// </summary>
        public static ClsGDPR_Parametri Get()
        {
            try
            {
                Lanveren.Model.DB.GDPR_Parametri objDb = Lanveren.Model.DB.GDPR_Parametri.GetFirst();
                ClsGDPR_Parametri newClass = new ClsGDPR_Parametri();

                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception eccezione)
            {
                Utility.ClsException.GestException(eccezione.ToString(), Utility.enumErrorType.ERRORE, "Get");
                return null;
            }
        }

        #endregion

        #endregion

    }

    /// <summary>
    /// List of settings objects with a paging total; the loaders in this file leave
    /// TotaleRighePerPaginazione at 0.
    /// </summary>
    [Serializable]
    public class ClsGDPR_Parametri_Collection : System.Collections.Generic.List<ClsGDPR_Parametri>
    {
        private int _totaleRighePerPaginazione = 0;
        public ClsGDPR_Parametri_Collection()
        {
        }

        #region " Properties "

        /// <summary>
        /// Valore totale delle righe per la paginazione
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        
        #endregion
    }

}
