/*
 * Maps provider parameter definitions between the data-layer record
 * Lanveren.Model.DB.FE_ProviderParametri and a business object. It converts the "S"/"N" text flags
 * to Booleans and the nullable order to an int. GetDB and ValorizzaRecordByDB are the two
 * conversion directions. Insert, both Update overloads and Delete rebuild a record from the
 * current properties and call the data layer. The static lookups return one definition by provider
 * and parameter name, all definitions, or the definitions for one provider, wrapping each record
 * through GetDB. Failures are logged via GestException and become null or -1, or become false with
 * an appended message.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    public class ClsFE_ProviderParametri : Cls_Base
    {
        public static Object senderStatico;

        private const String NomeClasse = "ClsFE_ProviderParametri";

        #region ***** Contructor *****
        public ClsFE_ProviderParametri() { }

        public ClsFE_ProviderParametri(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion


        #region ***** Proprietà pubbliche *****
        /// <summary>
        /// Non-nullable here, while GetDB reads the record's field through .Value, so a record
        /// without a provider code cannot be converted.
        /// </summary>
        private Int32 _CodiceProvider;
        public Int32 CodiceProvider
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

        private String _DescrizioneParametro;
        public String DescrizioneParametro
        {
            get { return _DescrizioneParametro; }
            set { _DescrizioneParametro = value; }
        }

        private String _Tipo;
        public String Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        /// <summary>
        /// Stored as "S" or "N" in the record; GetDB and ValorizzaRecordByDB do the conversion.
        /// </summary>
        private Boolean _flCriptato;
        public Boolean flCriptato
        {
            get { return _flCriptato; }
            set { _flCriptato = value; }
        }

        /// <summary>
        /// Stays at 0 when the record has no order value.
        /// </summary>
        private int _ordine;
        public int ordine
        {
            get { return _ordine; }
            set { _ordine = value; }
        }

        private String _DescrizioneLabel;
        public String DescrizioneLabel
        {
            get { return _DescrizioneLabel; }
            set { _DescrizioneLabel = value; }
        }

        private Boolean _flObbligatorio;
        public Boolean flObbligatorio
        {
            get { return _flObbligatorio; }
            set { _flObbligatorio = value; }
        }

        private String _ValoreIniziale;
        public String ValoreIniziale
        {
            get { return _ValoreIniziale; }
            set { _ValoreIniziale = value; }
        }

        private String _ListaValoriAmmessi;
        public String ListaValoriAmmessi
        {
            get { return _ListaValoriAmmessi; }
            set { _ListaValoriAmmessi = value; }
        }
        #endregion

        #region Costruttore da DB
        /// <summary>
        /// Converts a record, translating the text flags to Booleans. db.CodiceProvider.Value
        /// throws InvalidOperationException when the code is null; that exception is logged and the
        /// whole result becomes null. Only an exact uppercase "S" gives true: "s", "N", null or any
        /// other text all give false.
        /// </summary>
        public static ClsFE_ProviderParametri GetDB(Lanveren.Model.DB.FE_ProviderParametri db)
        {
            try
            {
                ClsFE_ProviderParametri item = new ClsFE_ProviderParametri
                {
                    CodiceProvider = db.CodiceProvider.Value,
                    Parametro = db.Parametro,
                    DescrizioneParametro = db.DescrizioneParametro,
                    Tipo = db.Tipo,
                    flCriptato = (db.flCriptato == "S") ? true : false,
                    DescrizioneLabel = db.DescrizioneLabel,
                    ValoreIniziale = db.ValoreIniziale,
                    ListaValoriAmmessi = db.ListaValoriAmmessi
                };

                // A null order leaves ordine at its default of 0. Because ValorizzaRecordByDB
                // writes ordine back unconditionally, a record read with no order and then saved
                // again gets 0.
                if (db.ordine != null)
                    item.ordine = db.ordine.Value;

                item.flObbligatorio = (db.flObbligatorio == "S") ? true : false;



                return item;
            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Builds a record from the properties, writing each Boolean flag as "S" for true and "N"
        /// for false. For example, flCriptato true and flObbligatorio false give "S" and "N". Logs
        /// and returns null on an exception.
        /// </summary>
        public Lanveren.Model.DB.FE_ProviderParametri ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametri item = new Lanveren.Model.DB.FE_ProviderParametri
                {
                    CodiceProvider = CodiceProvider,
                    Parametro = Parametro,
                    DescrizioneParametro = DescrizioneParametro,
                    Tipo = Tipo,
                    flCriptato = (flCriptato) ? "S" : "N",
                    DescrizioneLabel = DescrizioneLabel,
                    ordine = ordine,
                    flObbligatorio = (flObbligatorio) ? "S" : "N",
                    ValoreIniziale = ValoreIniziale,
                    ListaValoriAmmessi = ListaValoriAmmessi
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
        /// The result comes from the record's Insert. -1 means validation refused the data or an
        /// exception was logged, including the one raised when ValorizzaRecordByDB has returned
        /// null.
        /// </summary>
        public Int32 Insert()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.FE_ProviderParametri FE_ProviderParametriItem = ValorizzaRecordByDB();

                return FE_ProviderParametriItem.Insert();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Appends any error text to strError instead of overwriting it. It ignores the count
        /// returned by the record's Update, so false means only a refused validation or a caught
        /// exception.
        /// </summary>
        public Boolean Update(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.FE_ProviderParametri FE_ProviderParametriItem = ValorizzaRecordByDB();

                FE_ProviderParametriItem.Update();

                return true;


            }

            catch (Exception err)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + err.Message;
                return false;
            }
        }

        /// <summary>
        /// Same update, but returning the data layer's integer result, or -1 after logging.
        /// </summary>
        public Int32 Update()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.FE_ProviderParametri FE_ProviderParametriItem = ValorizzaRecordByDB();

                return FE_ProviderParametriItem.Update();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes the row identified by the current properties; returns -1 on refusal or on a
        /// logged exception.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    Lanveren.Model.DB.FE_ProviderParametri FE_ProviderParametriItem = ValorizzaRecordByDB();

                    return FE_ProviderParametriItem.Delete();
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
        #endregion

        #region Statici

        /// <summary>
        /// Wraps all parameter definitions. An empty collection means the data layer returned null,
        /// while a null result means an exception was logged. Rows whose GetDB call fails, such as
        /// those with a null CodiceProvider, appear as null entries.
        /// </summary>
        public static ClsFE_ProviderParametri_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametri_Collection dbCollection = Lanveren.Model.DB.FE_ProviderParametri.GetAllCollection();

                ClsFE_ProviderParametri_Collection collection = new ClsFE_ProviderParametri_Collection();

                if (dbCollection != null)
                {
                    foreach (Lanveren.Model.DB.FE_ProviderParametri db in dbCollection)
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
        /// Same mapping over the records the data layer selects for codProvider; bInvio is passed
        /// through unchanged to that query.
        /// </summary>
        public static ClsFE_ProviderParametri_Collection GetAllCollectionByProvider(int codProvider, bool bInvio)
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametri_Collection dbCollection =
                    Lanveren.Model.DB.FE_ProviderParametri.GetAllCollectionByProvider(codProvider, bInvio);

                ClsFE_ProviderParametri_Collection collection = new ClsFE_ProviderParametri_Collection();

                if (dbCollection != null)
                {
                    foreach (Lanveren.Model.DB.FE_ProviderParametri db in dbCollection)
                    {
                        collection.Add(GetDB(db));
                    }
                }
                return collection;

            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE,
                    "GetAllCollectionByProvider");
                return null;
            }
        }

        /// <summary>
        /// Returns null when no definition matches the provider and parameter name, or when the
        /// lookup throws. A found record with a null provider code also yields null, through GetDB.
        /// </summary>
        public static ClsFE_ProviderParametri GetByPk(Int32 CodiceProvider, String Parametro)
        {
            try
            {
                Lanveren.Model.DB.FE_ProviderParametri FE_ProviderParametriItem =
                    Lanveren.Model.DB.FE_ProviderParametri.GetByPk(CodiceProvider, Parametro);

                if (FE_ProviderParametriItem != null)
                    return GetDB(FE_ProviderParametriItem);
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
    }

    #region Collection
    /// <summary>
    /// Top-level list of parameter definitions, with a settable TotaleRighePerPaginazione count for
    /// paging.
    /// </summary>
    [Serializable]
    public class ClsFE_ProviderParametri_Collection : List<ClsFE_ProviderParametri>
    {
        private Int32 _totaleRighePerPaginazione;

        public ClsFE_ProviderParametri_Collection() { }
        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
