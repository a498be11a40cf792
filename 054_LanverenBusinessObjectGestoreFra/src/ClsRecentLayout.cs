/*
 * Stores layout strings per user and identifier through the data-layer record
 * Lanveren.Model.DB.RecentLayout. The lookup helpers and SetLayout use ClsFramework.Login as
 * Utente and the literal "*" as Ditta. GetLayoutByIdentificatore and GetByIdentificatore read
 * through the three-part GetByPk, and SetLayout replaces a row by deleting it and re-inserting it.
 * ResetFilterLayout deletes the records the data layer returns for an identifier alone. The
 * instance methods convert to a record with ValorizzaRecordByDB and call its Insert, Update or
 * Delete, logging failures and returning -1 or false.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    public class ClsRecentLayout : Cls_Base
    {
        public static Object senderStatico;

        private const String NomeClasse = "ClsRecentLayout";

        #region ***** Contructor *****
        public ClsRecentLayout() { }

        public ClsRecentLayout(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion


        #region ***** Proprietà pubbliche *****
        private String _Utente;
        public String Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }

        private String _Ditta;
        public String Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }

        /// <summary>
        /// Identifier under which a layout is stored; SetLayout fills it from the identifier's
        /// ToString.
        /// </summary>
        private String _Identificatico;
        public String Identificatico
        {
            get { return _Identificatico; }
            set { _Identificatico = value; }
        }

        private String _LayoutStr;
        public String LayoutStr
        {
            get { return _LayoutStr; }
            set { _LayoutStr = value; }
        }
        #endregion

        #region Costruttore da DB
        /// <summary>
        /// Copies the four fields of a record; a null record is logged and gives null.
        /// </summary>
        public static ClsRecentLayout GetDB(Lanveren.Model.DB.RecentLayout db)
        {
            try
            {
                ClsRecentLayout item = new ClsRecentLayout
                {
                    Utente = db.Utente,
                    Ditta = db.Ditta,
                    Identificatico = db.Identificatico,
                    LayoutStr = db.LayoutStr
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
        /// Builds a record from the four properties for the data-layer write methods; logs and
        /// returns null on an exception.
        /// </summary>
        public Lanveren.Model.DB.RecentLayout ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.RecentLayout item = new Lanveren.Model.DB.RecentLayout
                {
                    Utente = Utente,
                    Ditta = Ditta,
                    Identificatico = Identificatico,
                    LayoutStr = LayoutStr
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
        /// Returns the data layer's insert result, or -1 on refusal or after a logged exception.
        /// </summary>
        public Int32 Insert()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.RecentLayout RecentLayoutItem = ValorizzaRecordByDB();

                return RecentLayoutItem.Insert();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Appends any error text to strError and ignores the record's Update result, so false
        /// means a refusal or an exception.
        /// </summary>
        public Boolean Update(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.RecentLayout RecentLayoutItem = ValorizzaRecordByDB();

                RecentLayoutItem.Update();

                return true;


            }

            catch (Exception err)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + err.Message;
                return false;
            }
        }

        public Int32 Update()
        {
            try
            {

                if (!Valida())
                    return -1;

                Lanveren.Model.DB.RecentLayout RecentLayoutItem = ValorizzaRecordByDB();

                return RecentLayoutItem.Update();

            }

            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes the row matching the current Utente, Ditta and Identificatico; returns -1 on
        /// refusal or after a logged exception.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    Lanveren.Model.DB.RecentLayout RecentLayoutItem = ValorizzaRecordByDB();

                    return RecentLayoutItem.Delete();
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

        /// <summary>
        /// Returns the stored layout for the current login, or "" when there is none or when the
        /// lookup failed, since GetByPk returns null in both cases.
        /// </summary>
        public static string GetLayoutByIdentificatore(Object Identificatore)
        {
            ClsRecentLayout rowRecentLayout = GetByPk(ClsFramework.Login,
                                            "*",
                                            Identificatore);

            if (rowRecentLayout != null)
                return rowRecentLayout.LayoutStr;

            return "";
        }

        /// <summary>
        /// Get by identificatore
        /// </summary>
        public static ClsRecentLayout GetByIdentificatore(Object Identificatore)
        {
            return GetByPk(ClsFramework.Login,
                                            "*",
                                            Identificatore);
        }

        /// <summary>
        /// Replaces the current login's layout for an identifier; with brest true it only removes
        /// it. When brest is false, Identificatore and Valore must be non-null, because ToString is
        /// called on both with no try around the calls.
        /// </summary>
        public static void SetLayout(Object Identificatore, Object Valore, bool brest)
        {

            ClsRecentLayout rowRecentLayout = GetByIdentificatore(Identificatore);

            if (rowRecentLayout != null)
            {
                // The old row is removed first, so if the following Insert fails, which logs and
                // returns -1, no layout remains for this key.
                rowRecentLayout.Delete();
            }

            // With brest true the method ends after the delete, so it acts as a reset of this
            // user's layout for the identifier.
            if (brest)
                return;

            rowRecentLayout = new ClsRecentLayout();
            rowRecentLayout.Ditta = "*";
            rowRecentLayout.Identificatico = Identificatore.ToString();
            rowRecentLayout.LayoutStr = Valore.ToString();
            rowRecentLayout.Utente = ClsFramework.Login;

            rowRecentLayout.Insert();
        }

        /// <summary>
        /// Deletes every record the data layer returns for the identifier; unlike the "*"-based
        /// helpers above, the lookup gets no Utente or Ditta. Deletion runs on the raw records
        /// rather than through ClsRecentLayout.Delete, so its results are neither checked nor
        /// logged here.
        /// </summary>
        public static void ResetFilterLayout(Object Identificatore)
        {
            Lanveren.Model.DB.RecentLayout_Collection rowColRecentLayout = GetRecordByIdentificatore(Identificatore);

            if (rowColRecentLayout != null)
            {
                foreach(Lanveren.Model.DB.RecentLayout rw in rowColRecentLayout)
                {
                    rw.Delete();
                }
            }
        }

        #region Statici

        private static Lanveren.Model.DB.RecentLayout_Collection GetRecordByIdentificatore(Object Identificatore)
        {
            return GetByPk(Identificatore);
        }

        /// <summary>
        /// One-argument overload returning the raw data-layer collection. Returns null when nothing
        /// is found or when an exception is logged.
        /// </summary>
        private static Lanveren.Model.DB.RecentLayout_Collection GetByPk(Object Identificatore)
        {
            try
            {
                Lanveren.Model.DB.RecentLayout_Collection RecentLayoutItem = Lanveren.Model.DB.RecentLayout.GetByPk(Identificatore);

                if (RecentLayoutItem != null)
                    return RecentLayoutItem;
                else
                    return null;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Three-part key lookup wrapped through GetDB; the Object parameters are passed unchanged
        /// to the data layer.
        /// </summary>
        public static ClsRecentLayout GetByPk(Object Utente, Object Ditta, Object Identificatore)
        {
            try
            {
                Lanveren.Model.DB.RecentLayout RecentLayoutItem = Lanveren.Model.DB.RecentLayout.GetByPk(Utente, Ditta, Identificatore);

                if (RecentLayoutItem != null)
                    return GetDB(RecentLayoutItem);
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
}
