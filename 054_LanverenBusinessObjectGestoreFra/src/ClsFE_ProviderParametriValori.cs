/*
 * Holds per-company values of provider parameters and moves them to and from the data-layer record
 * Lanveren.Model.DB.FE_ProviderParametriValori. GetDB copies a record including its IsNew flag,
 * and ValorizzaRecordByDB copies the four key and value fields back without that flag. Save picks
 * Insert or Update from IsNew, and both of those rebuild a fresh record before calling the data
 * layer. Static lookups return all values, the values for one DittaZalveNix, or one value by its
 * three-part key. The Boolean methods turn errors into false with an appended message; the other
 * methods log errors and return null or -1.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    /// <summary>
    /// Value of one provider parameter for one company, keyed by DittaZalveNix, provider code
    /// and parameter name. IsNew chooses insert or update in Save.
    /// </summary>
    public class ClsFE_ProviderParametriValori : Cls_Base
    {
        public static Object senderStatico;

        private const String NomeClasse = "ClsFE_ProviderParametriValori";

        #region ***** Contructor *****
        public ClsFE_ProviderParametriValori() { }

        public ClsFE_ProviderParametriValori(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion

        /// <summary>
        /// Fills the key and value directly. It chains implicitly to the base parameterless
        /// constructor, and IsNew keeps its initializer value of true, so Save on an object built
        /// this way inserts.
        /// </summary>
        public ClsFE_ProviderParametriValori(string objDittaZalveNix, Int32? objCodiceProvider, string objParametro, string objValore)
        {
            this._DittaZalveNix = objDittaZalveNix;
            this._CodiceProvider = objCodiceProvider;
            this._Parametro = objParametro;
            this._Valore = objValore;
        }

        #region ***** Proprietà pubbliche *****
        private string _DittaZalveNix;
        public string DittaZalveNix
        {
            get
            {
                return _DittaZalveNix;
            }
            set
            {
                _DittaZalveNix = value;
            }
        }

        private Int32? _CodiceProvider;
        public Int32? CodiceProvider
        {
            get
            {
                return _CodiceProvider;
            }
            set
            {
                _CodiceProvider = value;
            }
        }

        private String _Parametro;
        public String Parametro
        {
            get { return _Parametro; }
            set { _Parametro = value; }
        }

        private String _Valore;
        public String Valore
        {
            get { return _Valore; }
            set { _Valore = value; }
        }

        /// <summary>
        /// Starts as true, so any instance not loaded through GetDB or explicitly flagged is
        /// treated as new by Save.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion

        #region Costruttore da DB
        /// <summary>
        /// Copies the record, taking IsNew from the record itself, so the record decides whether a
        /// later Save inserts or updates. A null record is caught, logged under "GetDB", and gives
        /// null.
        /// </summary>
        public static ClsFE_ProviderParametriValori GetDB(Lanveren.Model.DB.FE_ProviderParametriValori db)
        {
            try
            {
                ClsFE_ProviderParametriValori item = new ClsFE_ProviderParametriValori
                {
                    DittaZalveNix = db.DittaZalveNix,
                    CodiceProvider = db.CodiceProvider,
                    Parametro = db.Parametro,
                    Valore = db.Valore,
                    IsNew = db.IsNew
                };

                return item;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Copies only DittaZalveNix, CodiceProvider, Parametro and Valore. IsNew is not carried
        /// over, so the new record keeps whatever value the data layer gives it by default.
        /// </summary>
        public Lanveren.Model.DB.FE_ProviderParametriValori ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametriValori item = new Lanveren.Model.DB.FE_ProviderParametriValori
                {
                    DittaZalveNix = DittaZalveNix,
                    CodiceProvider = CodiceProvider,
                    Parametro = Parametro,
                    Valore = Valore
                };


                return item;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion

        #region Valida e Validadel
        private bool Valida()
        {
            return true;
        }
        private bool ValidaCancellazione()
        {
            return true;
        }
        #endregion

        #region Metodi public per Insert, Update e Delete
        /// <summary>
        /// Success here means only that no exception occurred: the record's Insert result is not
        /// inspected. Error text is appended to strError, and nothing is logged via GestException.
        /// </summary>
        public Boolean Insert(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.FE_ProviderParametriValori FE_ProviderParametriValoriItem = ValorizzaRecordByDB();

                FE_ProviderParametriValoriItem.Insert();

                return true;


            }

            catch (Exception err)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati. Err: " + err.Message;
                return false;
            }
        }

        /// <summary>
        /// Dispatches on IsNew: true inserts and false updates. For example, GetByPk returns an
        /// item whose IsNew came from the stored record; after Valore is changed, Save updates the
        /// row if that flag is false. The flag is not changed after a successful insert, so calling
        /// Save twice on a new object attempts two inserts.
        /// </summary>
        public Boolean Save(ref string strError)
        {
            if (this.IsNew)
            {
                return Insert(ref strError);
            }
            else
            {
                return Update(ref strError);
            }
        }

        /// <summary>
        /// Like Insert, this returns true unless Valida refuses or an exception is thrown, in which
        /// case the message is added to strError.
        /// </summary>
        public Boolean Update(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.FE_ProviderParametriValori FE_ProviderParametriValoriItem = ValorizzaRecordByDB();

                FE_ProviderParametriValoriItem.Update();

                return true;


            }

            catch (Exception err)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati. Err: " + err.Message;
                return false;
            }
        }

        /// <summary>
        /// Integer update returning the data layer's result, or -1 after a logged exception. Unlike
        /// the Boolean overload, it does not touch a caller string.
        /// </summary>
        public Int32 Update()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.FE_ProviderParametriValori FE_ProviderParametriValoriItem = ValorizzaRecordByDB();

                return FE_ProviderParametriValoriItem.Update();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes by the current key fields; returns -1 on refusal or on a logged exception.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    Lanveren.Model.DB.FE_ProviderParametriValori FE_ProviderParametriValoriItem = ValorizzaRecordByDB();

                    return FE_ProviderParametriValoriItem.Delete();
                }
                else
                    return -1;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        #region Statici

        /// <summary>
        /// An empty collection means the data layer returned null, while null means an exception
        /// was logged.
        /// </summary>
        public static ClsFE_ProviderParametriValori_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametriValori_Collection dbCollection = Lanveren.Model.DB.FE_ProviderParametriValori.GetAllCollection();

                ClsFE_ProviderParametriValori_Collection collection = new ClsFE_ProviderParametriValori_Collection();

                if (dbCollection != null)
                {
                    foreach (Lanveren.Model.DB.FE_ProviderParametriValori db in dbCollection)
                    {
                        collection.Add(GetDB(db));
                    }
                }
                return collection;

            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Collects the values for one company code, with the same empty-versus-null distinction as
        /// GetAllCollection.
        /// </summary>
        public static ClsFE_ProviderParametriValori_Collection GetByDittaZalveNix(string DittaZalveNix)
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametriValori_Collection dbCollection =
                    Lanveren.Model.DB.FE_ProviderParametriValori.GetByDittaZalveNix(DittaZalveNix);

                ClsFE_ProviderParametriValori_Collection collection = new ClsFE_ProviderParametriValori_Collection();

                if (dbCollection != null)
                {
                    foreach (Lanveren.Model.DB.FE_ProviderParametriValori db in dbCollection)
                    {
                        collection.Add(GetDB(db));
                    }
                }
                return collection;

            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetByDittaZalveNix");
                return null;
            }
        }

        /// <summary>
        /// Looks up one value by company code, provider and parameter. Returns null when there is
        /// no match or when the lookup throws.
        /// </summary>
        public static ClsFE_ProviderParametriValori GetByPk(string DittaZalveNix, Int32 CodiceProvider, String Parametro)
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametriValori FE_ProviderParametriValoriItem =
                    Lanveren.Model.DB.FE_ProviderParametriValori.GetByPk(DittaZalveNix, CodiceProvider, Parametro);

                if (FE_ProviderParametriValoriItem != null)
                    return GetDB(FE_ProviderParametriValoriItem);
                else
                    return null;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        #endregion

        #endregion
    }

    #region Collection
    /// <summary>
    /// List of parameter values with a settable TotaleRighePerPaginazione count for paging.
    /// </summary>
    [Serializable]
    public class ClsFE_ProviderParametriValori_Collection : List<ClsFE_ProviderParametriValori>
    {
        private Int32 _totaleRighePerPaginazione;

        public ClsFE_ProviderParametriValori_Collection() { }
        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
