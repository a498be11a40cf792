/*
 * Maps entries of the GDPR_ElencoPassword data-layer entity to and from an editable object holding
 * an id, a login and a password. Insert, Update and Delete each rebuild a fresh entity from the
 * current properties through ValorizzaRecord, so the properties must be set before the call. Reads
 * go the other way: GetByLogin and GetAllCollection turn each fetched entity into an instance
 * through ValorizzaClasseByDB and gather them in ClsGDPR_ElencoPassword_Collection. Write failures
 * come back to the caller as false plus a ref error string, while read failures are logged and
 * signalled by a null result.
 */
using System;

using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsGDPR_ElencoPassword : Cls_Base
    {

        #region Members

        private const string NomeClasse = "ClsGDPR_ElencoPassword";

        private int _Id;
        private string _Login = "";
        private string _Password = "";
        #endregion

        #region Proprieta
        public int Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        public string Password
        {
            get { return _Password; }
            set { _Password = value; }
        }

        #endregion

        #region Costruttori

        public ClsGDPR_ElencoPassword() : base()
        {
        }

        public ClsGDPR_ElencoPassword(Object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion

        #region private Methods
        /// <summary>
        /// Builds a new entity on every call, so the record always reflects whatever was set on the
        /// instance just before Insert, Update or Delete.
        /// </summary>
        private GDPR_ElencoPassword ValorizzaRecord()
        {

            return new GDPR_ElencoPassword
                       {
                           Id = _Id,
                           Login = Login,
                           Password = this.Password,
                       };

        }

        /// <summary>
        /// A null Id in the entity leaves Id at 0, while Login and Password are copied as they are,
        /// null included.
        /// </summary>
        private static ClsGDPR_ElencoPassword ValorizzaClasseByDB(GDPR_ElencoPassword objDb)
        {
            var rec = new ClsGDPR_ElencoPassword();
            if (objDb.Id.HasValue)
                rec.Id = objDb.Id.Value;
            rec.Login = objDb.Login;
            rec.Password = objDb.Password;
            return rec;
        }
        #endregion

        #region Public Methods
        public bool Insert(ref string erroreRet)
        {
            try
            {

                // The id is the current maximum plus one, so a table whose highest Id is 41 gets
                // 42. The property is set before the record is built so that ValorizzaRecord
                // carries it, and it stays changed on the instance even if the insert then throws.
                Id = GDPR_ElencoPassword.GetMax() + 1;

                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                // On failure erroreRet receives an Italian prefix plus the full exception text and
                // false is returned; on success erroreRet is left untouched.
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Update(ref string erroreRet)
        {
            try
            {              
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                // Update reports the bare exception text, without the prefix that Insert and
                // Delete add.
                erroreRet = ex.ToString();
                return false;
            }
        }

        public bool Delete(ref string erroreRet)
        {
            try
            {
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns an empty collection when the data layer yields null or no entries, and null only
        /// after an exception has been caught and logged, so callers must test for null before
        /// iterating.
        /// </summary>
        public static ClsGDPR_ElencoPassword_Collection GetByLogin(string login)
        {
            try
            {
                var rec = GDPR_ElencoPassword.GetBylogin(login);
                var recC = new ClsGDPR_ElencoPassword_Collection();

                if (rec != null)
                {
                    foreach (GDPR_ElencoPassword  obj in rec)
                    {
                        recC.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByLogin");
                return null;
            }
        }

        public static ClsGDPR_ElencoPassword_Collection GetAllCollection()
        {
            try
            {
                var rec = GDPR_ElencoPassword.GetAllCollection();
                var recC = new ClsGDPR_ElencoPassword_Collection();

                if (rec != null)
                {
                    foreach (GDPR_ElencoPassword obj in rec)
                    {
                        recC.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        #endregion

    }

    #region Collection Class

    [Serializable()]
    public class ClsGDPR_ElencoPassword_Collection : List<ClsGDPR_ElencoPassword>
    {
        /// <summary>
        /// Holds a paging total kept apart from Count; no method here assigns it, so it stays 0 on
        /// collections built by GetByLogin and GetAllCollection.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsGDPR_ElencoPassword_Collection() : base()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion

}
