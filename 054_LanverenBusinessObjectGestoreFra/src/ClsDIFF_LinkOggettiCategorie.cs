/*
 * Maps objects of the management system to document categories, keyed by company, object code,
 * object type, category, series and register, and wraps the data-layer class
 * DIFF_LinkOggettiCategorie. Instance members hold one link; Insert, Update and Delete turn it
 * into a data record through ValorizzaRecordByDB, and the readers turn data rows back into
 * instances and lists. Static members build or copy links and their field mappings through
 * DIFF_Link_CampiOggetto_CampiCategoria, validating first and creating the header link before its
 * field links. Almost every method catches its own exceptions, reports them through
 * ClsException.GestException and returns null, 0, false or an empty list, so callers must check
 * return values rather than expect exceptions.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One link between a management-system object and a category; the key fields must all be set
    /// before GetByPK, Update or Delete can find the right row.
    /// </summary>
    public class ClsDIFF_LinkOggettiCategorie : Cls_Base
    {
        private const string NomeClasse = "ClsDIFF_LinkOggettiCategorie";
        /// <summary>
        /// Static and shared by every instance; GetLinkCategoriaTabGestionaleGestitiByDB passes it
        /// as the sender of each item it builds, so whatever was last assigned here is used by all
        /// of them.
        /// </summary>
        public static object senderStatico;
        #region METODI E PROCEDURE PER LA CLASSE
        /// <summary>
        /// The parameterless form is the one the readers and static creators use, so those
        /// instances carry no sender.
        /// </summary>
        public ClsDIFF_LinkOggettiCategorie() { }
        /// <summary>
        /// Hands the sender to Cls_Base unchanged.
        /// </summary>
        public ClsDIFF_LinkOggettiCategorie(object sender)
            : base(sender) { }
        #endregion

        #region PROPRIETA' DELLA CLASSE

        string _AziendaBusiness;
        string _CodOggetto;
        string _TipologiaOggetto;
        /// <summary>
        /// Nullable: ValorizzaRecordByDB writes 0 to the record when it has no value, and
        /// NN_CodCategoria reads it as 0.
        /// </summary>
        int? _CodCategoria;
        string _Serie;
        string _Registro;
        string _TabellaGestionale;
        /// <summary>
        /// Starts true, so a fresh instance counts as new until a reader sets it from the data row
        /// or to false.
        /// </summary>
        bool _IsNew = true;

        public string AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }

        public string CodOggetto
        {
            get { return _CodOggetto; }
            set { _CodOggetto = value; }
        }

        /// <summary>
        /// The type is part of the key, so the setter refuses to move a link to another type once
        /// rows exist for its company and object.
        /// </summary>
        public string TipologiaOggetto
        {
            get { return _TipologiaOggetto; }
            set
            {
                // The guard runs only when a non-empty type already exists and the new value is
                // non-empty and different; the first assignment on a fresh instance, or clearing
                // to null or empty, goes straight through without a database lookup.
                if (value != string.Empty && value != null && value != _TipologiaOggetto && _TipologiaOggetto != null && _TipologiaOggetto != string.Empty)
                {
                    // The lookup uses the current company and object code, so AziendaBusiness and
                    // CodOggetto must be set before TipologiaOggetto for the guard to check the
                    // right rows.
                    var temp = DIFF_LinkOggettiCategorie.GetByAziendaBusCodOggetto(this._AziendaBusiness, this._CodOggetto);
                    // The change is dropped without any error: with type "A", setting "B" while
                    // one row exists for the company and object leaves the type at "A".
                    if (temp.Count > 0) return;
                }
                _TipologiaOggetto = value;
            }
        }

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        public string Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }
        public string Registro
        {
            get { return _Registro; }
            set { _Registro = value; }
        }
        public string TabellaGestionale
        {
            get { return _TabellaGestionale; }
            set { _TabellaGestionale = value; }
        }

        /// <summary>
        /// Convert.ToInt32 on the boxed nullable gives 0 for null, so a missing category reads as 0
        /// and a category of 5 reads as 5.
        /// </summary>
        public int NN_CodCategoria { get { try { return Convert.ToInt32(_CodCategoria); } catch { return 0; } } }

        /// <summary>
        /// Copied into the data record by ValorizzaRecordByDB, and set from the row or to false by
        /// the readers.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region OPERAZIONI GENERICHE

        /// <summary>
        /// Recupera l'associazione tra oggetti del gestionale e le categorie
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns>
        public ClsDIFF_LinkOggettiCategorie GetByPK(object codice)
        {
            try
            {
                // The row is looked up by this instance's own company, object, type, category,
                // series and register, so those fields must be filled before the call; a hit is
                // copied into a new instance rather than into this one.
                DIFF_LinkOggettiCategorie objDB = DIFF_LinkOggettiCategorie.GetByPk(this._AziendaBusiness, this._CodOggetto, this._TipologiaOggetto, this._CodCategoria, this._Serie, this.Registro);
                if (null != objDB)
                    return GetDitteGestitiByDB(objDB);
                else
                    return null;
            }
            catch (Exception ex)
            {
                // Errors are reported and turned into null, the same result as a missing row, so a
                // caller cannot tell the two apart.
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        #endregion

        #region operazioni di insert/update e delete
        public int Insert()
        {
            try
            {
                // Builds a data record from the current fields and returns the data layer's
                // integer result; an exception gives 0.
                DIFF_LinkOggettiCategorie objDB = ValorizzaRecordByDB();
                return objDB.Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        public int Update()
        {
            try
            {
                // Uses the same record as Insert, so the key fields identify the row to change.
                DIFF_LinkOggettiCategorie objDB = ValorizzaRecordByDB();
                return objDB.Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
        public bool Delete()
        {
            try
            {
                // Removal goes through DeletePers on a record built from the current fields; an
                // exception gives false.
                DIFF_LinkOggettiCategorie objDB = ValorizzaRecordByDB();
                return objDB.DeletePers();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return false;
            }
        }
        #endregion

        #region metodi di utilità della classe
        /// <summary>
        /// Writes the private fields directly, so the TipologiaOggetto guard and its database query
        /// are skipped while copying a row.
        /// </summary>
        private ClsDIFF_LinkOggettiCategorie GetDitteGestitiByDB(DIFF_LinkOggettiCategorie ditteDB)
        {
            try
            {
                return new ClsDIFF_LinkOggettiCategorie()
                {
                    _AziendaBusiness = ditteDB.AziendaBusiness,
                    _CodCategoria = ditteDB.CodCategoria,
                    _CodOggetto = ditteDB.CodOggetto,
                    _IsNew = ditteDB.IsNew,
                    _Serie = ditteDB.Serie,
                    _TipologiaOggetto = ditteDB.TipologiaOggetto,
                    _Registro = ditteDB.Registro,
                    _TabellaGestionale = ditteDB.TabellaGestionale
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDitteGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// The one conversion from this instance to a data record, shared by Insert, Update and
        /// Delete; a null category becomes 0 in the record.
        /// </summary>
        private DIFF_LinkOggettiCategorie ValorizzaRecordByDB()
        {
            try
            {
                return new DIFF_LinkOggettiCategorie()
                {
                    AziendaBusiness = this._AziendaBusiness,
                    CodCategoria = !this._CodCategoria.HasValue ? 0 : this._CodCategoria,
                    CodOggetto = this._CodOggetto,
                    IsNew = this._IsNew,
                    Serie = this._Serie,
                    TipologiaOggetto = this._TipologiaOggetto,
                    Registro = this._Registro,
                    TabellaGestionale = TabellaGestionale
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion

        #region Enumerazioni

        /// <summary>
        /// A list of links that also carries a total row count for paging alongside the items.
        /// </summary>
        [Serializable]
        public class ClsDIFF_LinkOggettiCategorie_Collection : List<ClsDIFF_LinkOggettiCategorie>
        {
            private const string NomeClasse = "ClsDIFF_LinkOggettiCategorie_Collection";
            public static object senderStatico;
            int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            
        }
        #endregion
        #region COLLECTION

        /// <summary>
        /// Recupera l'associazione tra oggetti del gestionale e le categorie.
        /// </summary>
        /// <param name="aziendaBusiness"></param>
        /// <param name="codOggetto"></param>
        /// <returns></returns>
        public ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection GetByAziendaBusCodOggetto(object aziendaBusiness, object codOggetto)
        {
            try
            {
                // The data layer filters by company and object code only, so the result can hold
                // several types, categories, series and registers.
                DIFF_LinkOggettiCategorie_Collection objColDB = DIFF_LinkOggettiCategorie.GetByAziendaBusCodOggetto(
                aziendaBusiness, codOggetto);
                ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection objColLibrary =
                    new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
                // A null result from the data layer gives an empty list, not null; null is
                // returned only from the catch.
                if (null == objColDB) return objColLibrary;

                foreach (DIFF_LinkOggettiCategorie objDB in objColDB)
                {
                    ClsDIFF_LinkOggettiCategorie obj = new ClsDIFF_LinkOggettiCategorie();
                    // ToString on the company throws if the row has none, and the catch then turns
                    // the whole call into null.
                    obj.AziendaBusiness = objDB.AziendaBusiness.ToString();
                    obj.CodCategoria = objDB.CodCategoria;
                    obj.CodOggetto = objDB.CodOggetto;
                    // Safe to assign after the other keys because _TipologiaOggetto is still null
                    // on the new instance, so the setter guard does not query.
                    obj.TipologiaOggetto = objDB.TipologiaOggetto;
                    obj.TabellaGestionale = objDB.TabellaGestionale;
                    obj.Serie = objDB.Serie;
                    obj.Registro = objDB.Registro;
                    // Marks items as existing rows; GetByAzCodOggTipOgg does not do this, so its
                    // items keep the default IsNew of true.
                    obj.IsNew = false;
                    objColLibrary.Add(obj);
                }
                return objColLibrary;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByAziendaBusCodOggetto");
                return null;
            }
        }

        public static ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection GetByAzCodOggTipOgg(object aziendaBusiness, object codOggetto, object tipologiaOggetto)
        {
            try
            {
                // Same copy as GetByAziendaBusCodOggetto, filtered by type as well, and static so
                // it needs no instance.
                DIFF_LinkOggettiCategorie_Collection objColDB = DIFF_LinkOggettiCategorie.GetByAzCodOggTipOgg(
                aziendaBusiness, codOggetto, tipologiaOggetto);
                ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection objColLibrary =
                    new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
                if (null == objColDB) return objColLibrary;

                foreach (DIFF_LinkOggettiCategorie objDB in objColDB)
                {
                    // Properties are set on a fresh instance, so the TipologiaOggetto guard does
                    // not fire, and IsNew stays true on every item.
                    ClsDIFF_LinkOggettiCategorie obj = new ClsDIFF_LinkOggettiCategorie();
                    obj.AziendaBusiness = objDB.AziendaBusiness.ToString();
                    obj.CodCategoria = objDB.CodCategoria;
                    obj.CodOggetto = objDB.CodOggetto;
                    obj.TipologiaOggetto = objDB.TipologiaOggetto;
                    obj.Serie = objDB.Serie;
                    obj.Registro = objDB.Registro;
                    obj.TabellaGestionale = objDB.TabellaGestionale;
                    objColLibrary.Add(obj);
                }
                return objColLibrary;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByAzCodOggTipOgg");
                return null;
            }
        }

        

        /// <summary>
        /// Recupera tutte le righe della testata.
        /// </summary>
        /// <returns></returns>
        public ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection GetAllCollection()
        {
            try
            {
                // Reads every row with no filter; a null result gives an empty list.
                DIFF_LinkOggettiCategorie_Collection objColDB = DIFF_LinkOggettiCategorie.GetAllCollection();
                ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection objColLibrary =
                    new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
                if (null == objColDB) return objColLibrary;
                foreach (var objDB in objColDB)
                {
                    // Items built here carry company, category, object, IsNew, series, type,
                    // register and table, as copied by GetDitteGestitiByDB.
                    objColLibrary.Add(GetDitteGestitiByDB(objDB));
                }
                return objColLibrary;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Duplica le associazioni tra l'oggetto del gestionale e le categorie dall'azienda di origine a quella di destinazione.
        /// </summary>
        /// <param name="dbBusinessOrigine"></param>
        /// <param name="dbBusinessDestinazione"></param>
        /// <param name="codOggetto"></param>
        /// <returns></returns>
        public static bool DuplicaAssociazioniOggettoAziende(string dbBusinessOrigine, string dbBusinessDestinazione, string codOggetto)
        {
            try
            {
                // Refuses to copy a company onto itself before touching the data layer.
                if (ValidaDuplicazione(dbBusinessOrigine, dbBusinessDestinazione))
                {
                    // The copy of the object's links is done entirely by the field-link data
                    // class; true means only that validation passed and the call threw nothing.
                    DIFF_Link_CampiOggetto_CampiCategoria.DuplicaAssociazioniOggettoAziende(dbBusinessOrigine, dbBusinessDestinazione, codOggetto);
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di inserimento duplicato Associazione Categorie-Oggetti x Ditte:"
                    + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "DuplicaAssociazioniOggettoAziende");
                return false;
            }
        }

        /// <summary>
        /// No ValidaDuplicazione check is made here, so the same company as origin and destination
        /// reaches the data layer.
        /// </summary>
        public static bool DuplicaAssociazioneTraAziende(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            try
            {
                string sOggDuplicati = string.Empty;
                // The out string collects objects the data layer reports as duplicated during the
                // copy.
                if (DIFF_Link_CampiOggetto_CampiCategoria.DuplicaAssociazioneTraAziende(dbBusinessOrigine, dbBusinessDestinazione, out sOggDuplicati))
                {
                    // Even when the data layer returns true, a non-empty list of duplicated
                    // objects is reported as OGGETTI_DUPLICATI and the method returns false.
                    if (!sOggDuplicati.Equals(string.Empty))
                    {
                        ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.OGGETTI_DUPLICATI, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                        return false;
                    }
                    else
                        return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di elaborazione duplicazione impostazioni associazione con gestionale tra aziende:"
                    + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "DuplicaAssociazioneTraAziende");
                return false;
            }
        }
        private static bool ValidaDuplicazione(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            try
            {
                // The comparison is ordinal and case-sensitive, so "Ditta" and "DITTA" count as
                // different; a null origin throws, and the catch returns false.
                if (dbBusinessOrigine.Equals(dbBusinessDestinazione))
                {
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRORE_DUPLICAZIONE_ASSOCIAZIONE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione duplicazione associazione categorie-oggetti tra aziende:"
                    + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaDuplicazione");
                return false;
            }
        }

        #endregion
        #region metodi da integrale solo sperimentali

        public bool ValidaDati(bool bTipoOggettoObbligatorio)
        {
            string sMessageError = "";
            // MessaggioValida returns an empty string only when every check passes, and returns
            // exception text when it fails, so an exception there also makes validation fail.
            sMessageError = MessaggioValida(bTipoOggettoObbligatorio);
            if (sMessageError == string.Empty)
            {
                // Success is only logged; failure is reported through GestException with the
                // joined messages.
                ClsGestoreFiles.CustomLog("Validazione corretta", false);
                return true;
            }
            else
            {
                ClsException.GestException(sMessageError,
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                "ValidaDati");
                return false;
            }
        }

        /// <summary>
        /// Copies one category link of an object from the source type, Serie and Registro to the
        /// target strTipologiaOggetto, serieSel and registroSel, together with its field mappings;
        /// company, object and category are the same on both sides.
        /// </summary>
        public static bool DuplicaAssociazioneCategorieOggetto(int iCategoriaSel, string aziendaBus, string codiceOggetto, string strTipologiaOggetto, int iProgressivo, string tabellaGestionale, string serieSel, string registroSel, string Serie, string Registro, string TipologiaOggetto)
        {
            bool bRet = true;

            try
            {
                // With the presence check on, the copy is refused if a link already exists for the
                // target type, series and register.
                if (!ValidateAssociazioneCategorie_OggettiGestionale(iCategoriaSel,
                                                                            aziendaBus,
                                                                            codiceOggetto,
                                                                            strTipologiaOggetto,
                                                                            serieSel,
                                                                            registroSel,
                                                                            true, true, false))
                {
                    return false;
                }
                // The header link is created before any field link; the three automation flags are
                // passed as false and the progressive number comes back through iProgressivo.
                if (!ClsDIFF_LinkOggettiCategorie.CreazioneAssociazioneCategorie_OggettiGestionale(
                                                         aziendaBus,
                                                         codiceOggetto,
                                                         iCategoriaSel,
                                                         strTipologiaOggetto,
                                                         tabellaGestionale,
                                                         serieSel,
                                                         registroSel,
                                                         false,
                                                         false,
                                                         false, out iProgressivo))
                {
                    return false;
                }
                #region CREO LE ASSOCIAZIONI PER DUPLICARE I CAMPI DELLA CATEGORIA
                // The field mappings are read from the source header, built from the last three
                // parameters, not from the target values.
                DIFF_Link_CampiOggetto_CampiCategoria_Collection objColDB = GetByTestata(
                    aziendaBus,
                    codiceOggetto,
                    iCategoriaSel,
                    TipologiaOggetto,
                    Serie,
                    Registro);
                // A null collection, whether from no rows or from an error in GetByTestata, skips
                // the field copy and the method still ends with true.
                if (null != objColDB)
                {
                    foreach (var obj in objColDB)
                    {
                        // Each field mapping is copied onto the target header; Convert.ToInt32
                        // throws on a code that is not numeric, which the outer catch turns into
                        // false. The method stops at the first failure, and inserts already made
                        // are not undone here.
                        if (!CreazioneAssociazioneCampiCategorie_CampiGestionale(aziendaBus, codiceOggetto, iCategoriaSel, strTipologiaOggetto, serieSel, registroSel, obj.NomeCampoBus, Convert.ToInt32(obj.CodiceCampoBed)))
                        {
                            return false;
                        }
                    }
                }

                #endregion

                bRet = true;
            }
            catch
            {
                bRet = false;
            }
            return bRet;
        }

        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByTestata(
            object par_AziendaBusiness,
            object par_CodOggetto,
            object par_CodCategoria,
            object par_TipologiaOggetto,
            object par_Serie,
            object par_Registro)
        {
            try
            {
                DIFF_Link_CampiOggetto_CampiCategoria_Collection objColDB = new DIFF_Link_CampiOggetto_CampiCategoria_Collection();

                // Type, series and register are converted with ToString, so a null in any of them
                // throws and the method reports the error and returns null.
                objColDB = DIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, par_TipologiaOggetto.ToString(), par_Serie.ToString(), par_Registro.ToString());

                return objColDB;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                "GetByTestata");
                return null;
            }
        }

        /// <summary>
        /// Inserisce l'associazione categorie del documentale - oggetto del gestionale
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codOggetto"></param>
        /// <param name="codCategoria"></param>
        /// <param name="tipologiaOggetto"></param>
        /// <param name="TabellaGestionale"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="bArchiviazioneAutomatica"></param>
        /// <param name="bFascicolazioneAutomatica"></param>
        /// <param name="bArchiviazioneTramiteBarcode"></param>
        /// <param name="progressivoReturned"></param>
        public static bool CreazioneAssociazioneCategorie_OggettiGestionale(
                    string codAzienda,
                    string codOggetto,
                    int codCategoria,
                    string tipologiaOggetto,
                    string TabellaGestionale,
                    string serie,
                    string registro,
                    bool bArchiviazioneAutomatica,
                    bool bFascicolazioneAutomatica,
                    bool bArchiviazioneTramiteBarcode,
                    out int progressivoReturned)
        {
            // The progressive number is never computed here; progressivoReturned is -1 on every
            // return path.
            int iReturnPrgressivoCategoriaDocumentaleOggettoBed = -1;
            try
            {
                //Prendo il riferimento della tabella dell'oggetto del gestionale

                //SE LA TABELLA NON E' INDICATA LA PRENDO DALL'OGGETTO DEL GESTIONALE
                ClsBusOggetti objBusOggetti = ClsBusOggetti.GetByPK(codOggetto);
                // A blank table falls back to the one defined on the object; a null table throws
                // on Trim and ends in the outer catch with false.
                if (TabellaGestionale.Trim().Equals(string.Empty))
                {
                    if (null != objBusOggetti)
                    {
                        TabellaGestionale = objBusOggetti.TabellaGestionale;
                    }
                    else
                    {
                        ClsException.GestException(
                        Lanveren.BusinessObject.Utilities.Utility.enumErrore.NO_TAB_GESTIONALE,
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        progressivoReturned = iReturnPrgressivoCategoriaDocumentaleOggettoBed;
                        return false;
                    }
                }

                // The properties are set on a fresh instance with company and object first, so the
                // TipologiaOggetto guard does not query.
                ClsDIFF_LinkOggettiCategorie objLting = new ClsDIFF_LinkOggettiCategorie();
                objLting.AziendaBusiness = codAzienda;
                objLting.CodOggetto = codOggetto;
                objLting.CodCategoria = codCategoria;
                objLting.TipologiaOggetto = tipologiaOggetto;
                objLting.Serie = serie;
                objLting.Registro = registro;
                objLting.TabellaGestionale = TabellaGestionale;
                try
                {
                    objLting.Insert();
                }
                catch
                {
                    ClsException.GestException(
                                        Lanveren.BusinessObject.Utilities.Utility.enumErrore.ASSOCIAZIONI_DUPLICATE,
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    progressivoReturned = iReturnPrgressivoCategoriaDocumentaleOggettoBed;
                    return false;
                }

                // Reaching this line means only that the insert did not throw out of Insert.
                progressivoReturned = iReturnPrgressivoCategoriaDocumentaleOggettoBed;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione associazione oggetti del gestionale - categorie "
                    + ClsFramework.TitoloProgramma + ":" + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                    "CreazioneAssociazioneCategorie_OggettiGestionale");
                progressivoReturned = -1;
                return false;
            }

        }

        /// <summary>
        /// Passes the six filters in this order to the data-layer method of the same name and wraps
        /// each row found; no rows gives an empty list, and an error gives null.
        /// </summary>
        public static ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_AziendaBusiness,
            object par_CodOggetto,
            object par_tipologiaOggetto,
            object par_Serie,
            object par_Registro,
            object par_CodCategoria)
        {
            try
            {
                ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection objColBus =
                                new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
                DIFF_LinkOggettiCategorie_Collection objColDB =
                    DIFF_LinkOggettiCategorie.GetByDiversoDaCategoria(par_AziendaBusiness,
                                                                    par_CodOggetto,
                                                                    par_tipologiaOggetto,
                                                                    par_Serie,
                                                                    par_Registro,
                                                                    par_CodCategoria);
                if (null != objColDB)
                {
                    if (objColDB.Count > 0)
                    {
                        foreach (var objDB in objColDB)
                        {
                            // Items are built with the shared senderStatico as their sender.
                            objColBus.Add(GetLinkCategoriaTabGestionaleGestitiByDB(objDB));
                        }
                    }
                }
                return objColBus;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                "GetByDiversoDaCategoria");
                return null;
            }
        }

        private static ClsDIFF_LinkOggettiCategorie GetLinkCategoriaTabGestionaleGestitiByDB(DIFF_LinkOggettiCategorie tipoDB)
        {
            try
            {
                // Like GetDitteGestitiByDB, it writes private fields directly and so skips the
                // TipologiaOggetto guard, but it also passes senderStatico to the base class.
                return new ClsDIFF_LinkOggettiCategorie(senderStatico)
                {
                    _AziendaBusiness = tipoDB.AziendaBusiness,
                    _CodCategoria = tipoDB.CodCategoria,
                    _CodOggetto = tipoDB.CodOggetto,
                    _IsNew = tipoDB.IsNew,
                    _Serie = tipoDB.Serie,
                    _TipologiaOggetto = tipoDB.TipologiaOggetto,
                    _Registro = tipoDB.Registro,
                    _TabellaGestionale = tipoDB.TabellaGestionale
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                    "GetLinkCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Only the presence check can make this return false, apart from an exception; with
        /// bControllaTipoOggettoNonPresente false it returns true without reading the database.
        /// </summary>
        public static bool ValidateAssociazioneCategorie_OggettiGestionale(
                                                                            int codCategoria,
                                                                            string codAziendaBusiness,
                                                                            string codOggetto,
                                                                            string tipologiaOggetto,
                                                                            string serie,
                                                                            string registro,
                                                                            bool bControllaTipoOggettoNonPresente,
                                                                            bool bValidaSingoleColonne,
                                                                            bool bChiamatoInternamenteAForm)
        {
            try
            {

                // The check reads the database directly, so it sees rows saved by others rather
                // than any in-memory list.
                if (bControllaTipoOggettoNonPresente)
                {
                    //devo leggere per procedura dal db in modo da avere dati giusti
                    DIFF_LinkOggettiCategorie_Collection collAssociazioni = DIFF_LinkOggettiCategorie.GetBy(
                                                                            codAziendaBusiness,
                                                                            codOggetto,
                                                                            tipologiaOggetto,
                                                                            codCategoria,
                                                                            serie,
                                                                            registro);
                    // A match on all six keys is reported as a warning,
                    // ASSOCIAZIONE_CAMPI_TIPO_OGGETTO_PRESENTE, and blocks the save.
                    if (collAssociazioni != null && collAssociazioni.Count > 0)
                    {
                        ClsException.GestException(
                        Lanveren.BusinessObject.Utilities.Utility.enumErrore.ASSOCIAZIONE_CAMPI_TIPO_OGGETTO_PRESENTE,
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        return false;
                    }

                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione salvataggio associazione categorie "
                    + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidateAssociazioneCategorie_OggettiGestionale");
                return false;
            }
        }

        /// <summary>
        /// Creates one mapping between a field of the management-system table and a field of the
        /// category, under the header keyed by the first six parameters.
        /// </summary>
        public static bool CreazioneAssociazioneCampiCategorie_CampiGestionale(string codAzienda, string codOggetto, int codCategoria, string tipologiaOggetto, string serie, string registro, string nomeCampoBusiness, int codCampoBusinessFile)
        {
            try
            {

                DIFF_Link_CampiOggetto_CampiCategoria objBusLingCampi = new DIFF_Link_CampiOggetto_CampiCategoria();
                objBusLingCampi.AziendaBusiness = codAzienda;
                objBusLingCampi.CodOggetto = codOggetto;
                objBusLingCampi.TipologiaOggetto = tipologiaOggetto;
                objBusLingCampi.CodCategoria = codCategoria;
                objBusLingCampi.Serie = serie;
                objBusLingCampi.Registro = registro;
                objBusLingCampi.NomeCampoBus = nomeCampoBusiness;
                objBusLingCampi.CodiceCampoBed = codCampoBusinessFile;

                // True whenever Insert completes without throwing; an exception is reported with
                // the program type and gives false.
                objBusLingCampi.Insert();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione associazione campi del gestionale - campi "
                    + ClsFramework.TipoProgramma.ToString() + ":" + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "CreazioneAssociazioneCampiCategorie_CampiGestionale");
                return false;
            }
        }
        /// <summary>
        /// Returns every validation error joined into one string, or an empty string when the link
        /// is valid; ValidaDati relies on that empty string.
        /// </summary>
        public string MessaggioValida(bool bTipoOggettoObbligatorio)
        {
            // The key fields are logged before checking so a failed validation can be traced from
            // the log.
            ClsGestoreFiles.CustomLog("Codice Oggetto:" + CodOggetto, false);
            ClsGestoreFiles.CustomLog("Serie:"+_Serie, false);
            ClsGestoreFiles.CustomLog("Registro:"+_Registro, false);
            ClsGestoreFiles.CustomLog("TipologiaOggetto:"+_TipologiaOggetto, false);
            String sMessaggioRitorno = string.Empty;
            try
            {
                // Messages are appended with no separator: an empty company and a missing table
                // give "Il nome azienda non può essere nullo.La tabella del gestionale  non può
                // essere nulla.".
                if (AziendaBusiness == null | AziendaBusiness == string.Empty)
                {
                    sMessaggioRitorno = sMessaggioRitorno + "Il nome azienda non può essere nullo.";
                }
                if (CodCategoria == null)
                {
                    sMessaggioRitorno = sMessaggioRitorno + "La categoria non può essere nulla.";
                }
                if (CodOggetto == null || CodOggetto.Equals(string.Empty))
                {
                    sMessaggioRitorno = sMessaggioRitorno + "Il codice oggetto non può essere nullo.";
                }
                if (CodCategoria == null || CodCategoria.Equals(string.Empty))
                {
                    sMessaggioRitorno = sMessaggioRitorno + "La categoria  non può essere nulla.";
                }
                if (bTipoOggettoObbligatorio)
                {
                    if (TipologiaOggetto == null || TipologiaOggetto.Equals(string.Empty))
                    {
                        sMessaggioRitorno = sMessaggioRitorno + "Il tipo oggetto non può essere nullo.";
                    }
                }

                if (TabellaGestionale == null || TabellaGestionale.Equals(string.Empty))
                {
                    sMessaggioRitorno = sMessaggioRitorno + "La tabella del gestionale  non può essere nulla.";
                }
                // The column checks run only when the basic checks passed, and are skipped when
                // the object is not found, so an unknown object code passes if the fields are
                // filled.
                if (sMessaggioRitorno == string.Empty)
                {
                    var objBusOggetti = ClsBusOggetti.GetByPK(CodOggetto);
                    if (objBusOggetti != null)
                    {
                        // CampiSalvataggioDoc is a comma-separated list of columns the table must
                        // contain; a null value makes Split throw, and the catch returns the
                        // exception text.
                        var arrayCampoGestionale = objBusOggetti.CampiSalvataggioDoc.Split(',');
                        ClsFiltro objlibFiltro = new ClsFiltro();
                        var collcampi = objlibFiltro.GetAllCololumns(AziendaBusiness, TabellaGestionale);
                        foreach (var item in arrayCampoGestionale)
                        {
                            // Names are compared trimmed and in lower case; one message is added
                            // for each missing column, each quoting the whole list, so with "A,B"
                            // and only A in the table one message naming 'A,B' is added.
                            if (collcampi.Find(x => x.Codice.Trim().ToLower() == item.Trim().ToLower()) == null)
                            {
                                sMessaggioRitorno = sMessaggioRitorno + "La tabella/vista del gestionale '" + TabellaGestionale +
                                    "' deve contenere i campi: '" + objBusOggetti.CampiSalvataggioDoc + "'";//non ha tutte le colonne importanti
                            }
                        }
                        // The search, series and document-type columns are optional and checked
                        // only when the object defines them.
                        if (objBusOggetti.CampoRicerca != null && objBusOggetti.CampoRicerca != string.Empty)
                        {
                            if (collcampi.Find(x => x.Codice.Trim().ToLower() == objBusOggetti.CampoRicerca.Trim().ToLower()) == null)
                            {
                                sMessaggioRitorno = sMessaggioRitorno + "La tabella/vista del gestionale '" + TabellaGestionale +
                                        "' deve contenere i campi: '" + objBusOggetti.CampoRicerca + "' necessari all'eventuali ricerca.";//non ha tutte le colonne importanti
                            }
                        }
                        if (objBusOggetti.CampoSerie != null && objBusOggetti.CampoSerie != string.Empty)
                        {
                            if (collcampi.Find(x => x.Codice.Trim().ToLower() == objBusOggetti.CampoSerie.Trim().ToLower()) == null)
                            {
                                sMessaggioRitorno = sMessaggioRitorno + "La tabella/vista del gestionale '" + TabellaGestionale +
                                    "' deve contenere i campi: '" + objBusOggetti.CampoSerie + "' necessari alla serie.";//non ha tutte le colonne importanti
                            }
                        }
                        if (objBusOggetti.CampoTipoDoc != null && objBusOggetti.CampoTipoDoc != string.Empty)
                        {
                            if (collcampi.Find(x => x.Codice.Trim().ToLower() == objBusOggetti.CampoTipoDoc.Trim().ToLower()) == null)
                            {
                                sMessaggioRitorno = sMessaggioRitorno + "La tabella/vista del gestionale '" + TabellaGestionale +
                                    "' deve contenere i campi: '" + objBusOggetti.CampoTipoDoc + "' necessari all'eventuale titpodocumento";
                            }
                        }
                    }
                }
                // The result is logged even when empty.
                ClsGestoreFiles.CustomLog(sMessaggioRitorno, false);
                return sMessaggioRitorno;
            }
            catch (Exception Ex)
            {
                // The exception text is returned as the message, so ValidaDati treats any
                // exception as a validation failure.
                return Ex.ToString();
            }
        }
        #endregion
    }
}
