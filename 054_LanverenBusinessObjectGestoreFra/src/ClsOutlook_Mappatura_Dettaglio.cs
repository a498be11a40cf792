/*
 * Maps fields of an email category to Outlook fields, one row per category field, and converts
 * them to and from Outlook_Mappatura_Dettaglio records. Reads go through ValorizzaClasseByDB,
 * which also carries the category field number and name that Salva reads. Salva builds the rows to
 * store from the given list: it skips rows with no Outlook field, checks type compatibility for
 * some category fields, and refuses a second default category per email type. Only after these
 * checks does it hand everything to the model in one call. Any failed check returns before the
 * model is called.
 */
using System;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Model = Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;



namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// numCampoCategoria and nomeCampoCategoria come from the record on load but are not written by
    /// ValorizzaRecord. Salva copies numCampoCategoria into NumCampo before saving.
    /// </summary>
    public class ClsOutlook_Mappatura_Dettaglio : Cls_Base
    {
        #region Proprietà

        private int _Codicecategoria;
        private string _TipoEmail;
        private int _NumCampo;
        private string _CampoOutlook;


        private const string NomeClasse = "ClsOutlook_Mappatura_Dettaglio";
        public int Codicecategoria { get => _Codicecategoria; set => _Codicecategoria = value; }
        public string TipoEmail { get => _TipoEmail; set => _TipoEmail = value; }
        public int NumCampo { get => _NumCampo; set => _NumCampo = value; }
        public string CampoOutlook { get => _CampoOutlook; set => _CampoOutlook = value; }
        /// <summary>
        /// Salva uses this both to look up the category field definition and as the stored
        /// NumCampo.
        /// </summary>
        public int numCampoCategoria { get; set; }
        public string nomeCampoCategoria { get; set; }
        #endregion Proprietà

        #region Costruttori 
        /// <summary>
        /// Costruttore.
        /// </summary>
        public ClsOutlook_Mappatura_Dettaglio() : base() { }

        /// <summary>
        /// Costruttore.
        /// </summary> 
        public ClsOutlook_Mappatura_Dettaglio(object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion Costruttori

        #region Metodi
        /// <summary>
        /// Valorizza un ClsOutlook_Mappatura_Dettaglio.
        /// </summary>
        private Model.DB.Outlook_Mappatura_Dettaglio ValorizzaRecord()
        {
            // Copies the four stored columns only.
            Model.DB.Outlook_Mappatura_Dettaglio objDb = new Model.DB.Outlook_Mappatura_Dettaglio();

            objDb.Codicecategoria = this.Codicecategoria;
            objDb.TipoEmail = this.TipoEmail;
            objDb.NumCampo = this.NumCampo;
            objDb.CampoOutlook = this.CampoOutlook;

            return objDb;
        }


        /// <summary>
        /// Valorizza un ClsOutlook_Mappatura_Dettaglio partendo da un oggetto restituito da DB.
        /// </summary>
        private static ClsOutlook_Mappatura_Dettaglio ValorizzaClasseByDB(Model.DB.Outlook_Mappatura_Dettaglio objDb)
        {
            // Nullable columns are copied only when present; numCampoCategoria is copied
            // unconditionally.
            ClsOutlook_Mappatura_Dettaglio objClasse = new ClsOutlook_Mappatura_Dettaglio();
            if (objDb.Codicecategoria != null)
                objClasse.Codicecategoria = ((int)objDb.Codicecategoria);

            if (objDb.TipoEmail != null)
                objClasse.TipoEmail = objDb.TipoEmail;

            if (objDb.NumCampo != null)
                objClasse.NumCampo = ((int)objDb.NumCampo);

            if (objDb.CampoOutlook != null)
                objClasse.CampoOutlook = objDb.CampoOutlook;

            if (objDb.nomeCampoCategoria != null)
                objClasse.nomeCampoCategoria = objDb.nomeCampoCategoria;

            objClasse.numCampoCategoria = objDb.numCampoCategoria;

            return objClasse;
        }


        #endregion Metodi

        #region Static Methods

        /// <summary>
        /// Returns false with a message on the first failing check. Rows handled before that point
        /// have already been changed in place (category, type and NumCampo), although nothing has
        /// reached the model.
        /// </summary>
        public static bool Salva(ClsOutlook_Mappatura_Dettaglio_Collection listaDettaglio, int codice, string Tipo, bool bDefault, out string errore)
        {
            try
            {
                errore = "";
                Model.DB.Outlook_Mappatura_Dettaglio_Collection ModellistaDettaglio = new Model.DB.Outlook_Mappatura_Dettaglio_Collection();

                if (listaDettaglio != null)
                {
                    foreach (ClsOutlook_Mappatura_Dettaglio objDettaglio in listaDettaglio)
                    {
                        // Rows with a null or empty CampoOutlook are left out of the saved set.
                        if (!string.IsNullOrEmpty(objDettaglio.CampoOutlook))
                        {

                            // The category field definition is looked up by codice and the row's
                            // numCampoCategoria. When it exists with Tipo "D", the Outlook field
                            // must pass IsPropertyDataType; otherwise the whole save stops with an
                            // error naming both fields.
                            ClsStrutturaProspettive objProspGuidataDef = ClsStrutturaProspettive.GetByCodiceNumCampo(codice, objDettaglio.numCampoCategoria);
                            if (objProspGuidataDef != null && objProspGuidataDef.Tipo == "D")
                            {
                                if (!new ClsOutlook().IsPropertyDataType(objDettaglio.CampoOutlook))
                                {
                                    errore = "Tipo dato categoria: '" + objDettaglio.nomeCampoCategoria + "' non conforme al campo '" + objDettaglio.CampoOutlook + "'";
                                    return false;
                                }

                            }

                            objDettaglio.Codicecategoria = codice;
                            objDettaglio.TipoEmail = Tipo;
                            // The stored field number is taken from numCampoCategoria, so whatever
                            // NumCampo held before is overwritten.
                            objDettaglio.NumCampo = objDettaglio.numCampoCategoria;
                            ModellistaDettaglio.Add(objDettaglio.ValorizzaRecord());
                        }
                    }

                }
                //devo gestire la logica delle categorie di default
                //metto da prima il default a n per tutti i tipi
                string bParDefault = "N";
                // Marking this category as default passes only when GetDefaultByTipo returns null
                // or exactly one header whose Codicecategoria is codice. For example, if category
                // 5 is already default for the type, saving category 7 with bDefault fails, while
                // saving category 5 again passes with "S".
                if (bDefault)
                {
                    Model.DB.Outlook_Mappatura_Testata_Collection ModelmappaturaTestataCollection1 = Model.DB.Outlook_Mappatura_Testata.GetDefaultByTipo(Tipo);
                    if (ModelmappaturaTestataCollection1 != null && (ModelmappaturaTestataCollection1.Count != 1 || ModelmappaturaTestataCollection1[0].Codicecategoria != codice))
                    {
                        errore = "Esiste già una categoria di default per il tipo : '" + Tipo + "'"; return false;
                    }
                    else
                        bParDefault = "S";
                }
                // Passes the flag as "S" or "N" along with the collected rows, which may be empty
                // when every row lacked CampoOutlook.
                Model.DB.Outlook_Mappatura_Dettaglio.Salva(ModellistaDettaglio, codice, Tipo, bParDefault);

                return true;
            }
            catch (Exception ex)
            {
                // Exceptions, including those from the lookups inside the loop, return false with
                // the full exception text.
                errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Restituisce un ClsOutlook_Mappatura_Dettaglio in base alla sua PK. 
        /// Se non trova alcun record restituisce null.
        /// </summary>
        public static ClsOutlook_Mappatura_Dettaglio GetByPk(int codice, string Tipo, int numCampo)
        {
            try
            {
                // The key is category, email type and field number. Returns null both when no row
                // matches and when an exception is logged.
                var objDb = Model.DB.Outlook_Mappatura_Dettaglio.GetByPk(codice, Tipo, numCampo);

                if (objDb != null) return ClsOutlook_Mappatura_Dettaglio.ValorizzaClasseByDB(objDb);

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
        /// Restituisce tutti i ClsOutlook_Mappatura_Dettaglio presenti sul DB, nella tabella [Outlook_Mappatura_Dettaglio].
        /// </summary>
        public static ClsOutlook_Mappatura_Dettaglio_Collection GetAllCollection()
        {
            try
            {
                // Returns an empty collection when the model returns null, and null only after a
                // logged exception.
                var objDb = Model.DB.Outlook_Mappatura_Dettaglio.GetAllCollection();
                ClsOutlook_Mappatura_Dettaglio_Collection objColl = new ClsOutlook_Mappatura_Dettaglio_Collection();

                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsOutlook_Mappatura_Dettaglio.ValorizzaClasseByDB(objDbRecord));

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
        /// Returns the detail rows for one category and email type. They are mapped through
        /// ValorizzaClasseByDB, so they include the category field number and name that Salva
        /// relies on.
        /// </summary>
        public static ClsOutlook_Mappatura_Dettaglio_Collection GetCampiCategoriaOutlookDettagli(int par_Codicecategoria, string par_TipoEmail)
        {
            try
            {
                var objDb = Model.DB.Outlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(par_Codicecategoria, par_TipoEmail);
                ClsOutlook_Mappatura_Dettaglio_Collection objColl = new ClsOutlook_Mappatura_Dettaglio_Collection();

                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsOutlook_Mappatura_Dettaglio.ValorizzaClasseByDB(objDbRecord));

                return objColl;
            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetCampiCategoriaOutlookDettagli");
                return null;
            }
        }
        #endregion Static Methods 
    }

}
