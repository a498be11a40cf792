/*
 * Links an email category and email type to default business objects, converting between these
 * objects and Outlook_Business_Default records. Lookups by full key, by category and type, or by
 * object and type all go through ValorizzaClasseByDB. That method maps each record and turns its
 * Selezionato text into a bool. Salva goes the other way: it keeps the selected items from a list,
 * stamps them with the category and type being saved, and passes them to the model in one call.
 */
using System;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Model = Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Selezionato and Descrizione are read from the database but are not written back.
    /// ValorizzaRecord copies only the three key fields.
    /// </summary>
    public class ClsOutlook_Business_Default : Cls_Base
    {
        #region Proprietà

        private int _Codicecategoria;
        private string _TipoEmail;
        private string _CodiceBusOggetti;

        //GESTIONE SELEZIONE PER PAGINA
        private bool _Selezionato;
        private string _Descrizione;
        private const string NomeClasse = "ClsOutlook_Business_Default";

        public int Codicecategoria { get => _Codicecategoria; set => _Codicecategoria = value; }
        public string TipoEmail { get => _TipoEmail; set => _TipoEmail = value; }
        public string CodiceBusOggetti { get => _CodiceBusOggetti; set => _CodiceBusOggetti = value; }
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }

        #endregion Proprietà
        /// <summary>
        /// Drives Salva: only items with this set to true are saved.
        /// </summary>
        public bool Selezionato { get => _Selezionato; set => _Selezionato = value; }

        #region Costruttori 

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsOutlook_Business_Default() : base() { }

        /// <summary>
        /// Costruttore.
        /// </summary>
        public ClsOutlook_Business_Default(object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion Costruttori

        #region Metodi
        /// <summary>
        /// Valorizza un ClsOutlook_Business_Default.
        /// </summary>
        private Model.DB.Outlook_Business_Default ValorizzaRecord()
        {
            // Copies only Codicecategoria, TipoEmail and CodiceBusOggetti. The record built here
            // is the only form in which Salva sends items to the model.
            Model.DB.Outlook_Business_Default objDb = new Model.DB.Outlook_Business_Default();

            objDb.Codicecategoria = this.Codicecategoria;
            objDb.TipoEmail = this.TipoEmail;
            objDb.CodiceBusOggetti = this.CodiceBusOggetti;

            return objDb;
        }


        /// <summary>
        /// Valorizza un ClsOutlook_Business_Default partendo da un oggetto restituito da DB.
        /// </summary>
        private static ClsOutlook_Business_Default ValorizzaClasseByDB(Model.DB.Outlook_Business_Default objDb)
        {
            // Each column is copied only when it is not null, so a null leaves the property at its
            // default (0, null or false).
            ClsOutlook_Business_Default objClasse = new ClsOutlook_Business_Default();

            if (objDb.Codicecategoria != null)
                objClasse.Codicecategoria = ((int)objDb.Codicecategoria);

            if (objDb.TipoEmail != null)
                objClasse.TipoEmail = objDb.TipoEmail;

            if (objDb.CodiceBusOggetti != null)
                objClasse.CodiceBusOggetti = objDb.CodiceBusOggetti;
            if (objDb.Descrizione != null)
                objClasse.Descrizione = objDb.Descrizione;
            if (objDb.Selezionato != null)
            {
                // Only the exact text "S" gives true; any other value, such as lower-case "s",
                // gives false.
                objClasse.Selezionato = (objDb.Selezionato == "S" ? true : false);
            }
            return objClasse;
        }
        #endregion Metodi

        #region Static Methods
        /// <summary>
		/// Restituisce un ClsOutlook_Business_Default in base alla sua PK. 
		/// Se non trova alcun record restituisce null.
        /// </summary>
		public static ClsOutlook_Business_Default GetByPk(int codice, string Tipo, string busOggetti)
        {
            try
            {
                // Returns null both when no row matches and when an exception is caught and
                // logged.
                var objDb = Model.DB.Outlook_Business_Default.GetByPk(codice, Tipo, busOggetti);

                if (objDb != null) return ClsOutlook_Business_Default.ValorizzaClasseByDB(objDb);

                return null;

            }
            catch (Exception ex)
            {
				BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
							"GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Restituisce tutti i ClsOutlook_Business_Default presenti sul DB, nella tabella [Outlook_Business_Default].
        /// </summary>
        public static ClsOutlook_Business_Default_Collection GetAllCollection()
        {
            try
            {
                // An empty collection means the model returned null or no rows; null means an
                // exception was logged.
                var objDb = Model.DB.Outlook_Business_Default.GetAllCollection();
                ClsOutlook_Business_Default_Collection objColl = new ClsOutlook_Business_Default_Collection();

                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsOutlook_Business_Default.ValorizzaClasseByDB(objDbRecord));


                return objColl;
            }
            catch (Exception ex)
            {
				BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
							"GetAllCollection");
                return null;
            }
        }



        /// <summary>
        /// Returns the defaults stored for one category and email type. Records are mapped as in
        /// GetAllCollection, with the same meaning for an empty collection versus null.
        /// </summary>
        public static ClsOutlook_Business_Default_Collection GetDefaultBusinessForCategoriaTipo(int Codicecategoria, string TipoEmail)
        {
            try
            {
                var objDb = Model.DB.Outlook_Business_Default.GetDefaultBusinessForCategoriaTipo(Codicecategoria, TipoEmail);
                ClsOutlook_Business_Default_Collection objColl = new ClsOutlook_Business_Default_Collection();
                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsOutlook_Business_Default.ValorizzaClasseByDB(objDbRecord));


                return objColl;
            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetDefaultBusinessForCategoriaTipo");
                return null;
            }
        }



        /// <summary>
        /// Same as the category lookup, but keyed by business object code and email type.
        /// </summary>
        public static ClsOutlook_Business_Default_Collection GetDefaultBusinessForOggettoTipo(string CodiceOggetto, string TipoEmail)
        {
            try
            {
                var objDb = Model.DB.Outlook_Business_Default.GetDefaultBusinessForOggettoTipo(CodiceOggetto, TipoEmail);
                ClsOutlook_Business_Default_Collection objColl = new ClsOutlook_Business_Default_Collection();
                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsOutlook_Business_Default.ValorizzaClasseByDB(objDbRecord));


                return objColl;
            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetDefaultBusinessForOggettoTipo");
                return null;
            }
        }


        /// <summary>
        /// Items not marked Selezionato are dropped, and the kept ones are changed in place: their
        /// Codicecategoria and TipoEmail are overwritten with the arguments before being copied
        /// into records. For example, two selected items and one unselected item give a two-record
        /// collection. A null input still calls the model, with an empty collection.
        /// </summary>
        public static bool Salva(ClsOutlook_Business_Default_Collection colloutlookBusiness, int Codicecategoria, string TipoEmail, out string errore)
        {
            try
            {
                errore = "";
                Model.DB.Outlook_Business_Default_Collection collOutlookBusines = new Model.DB.Outlook_Business_Default_Collection();
                if (colloutlookBusiness != null)
                {
                    foreach (ClsOutlook_Business_Default objBusiness in colloutlookBusiness)
                    {
                        if (objBusiness.Selezionato)
                        {
                            objBusiness.Codicecategoria = Codicecategoria;
                            objBusiness.TipoEmail = TipoEmail;
                            collOutlookBusines.Add(objBusiness.ValorizzaRecord());
                        }
                    }
                }


                // The category and type are passed separately from the records, so the model
                // receives them even when no item was selected.
                Model.DB.Outlook_Business_Default.Salva(collOutlookBusines, Codicecategoria, TipoEmail);

                return true;
            }
            catch (Exception ex)
            {
                // Any exception, from mapping or from the model, returns false with the full
                // exception text in errore.
                errore = ex.ToString();
                return false;
            }
        }


        #endregion Static Methods
    }

}
