/*
 * Converts between rows of the Lanveren.Model.DB.BUS_Oggetti data layer and an in-memory object
 * whose "S"/"N" text flags become bool properties. Every read method calls a static query on the
 * data layer and passes each returned row through GetBUS_OggettiGestitiByDB, collecting the
 * results in the nested BUS_Oggetti_Collection. Insert, Update and Delete go the other way:
 * ValorizzaRecordBUS_OggettiByDB builds a fresh record from the current field values, and the
 * matching data-layer method runs on that record. The three Is... checks load one object by key
 * through GetByPK and return a single flag. Every method catches its own exceptions, passes the
 * text to ClsException.GestException with its own name, and returns null, 0 or false.
 */
using Newtonsoft.Json;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe definita come BusOggetti
    /// </summary>
    public class ClsBusOggetti : Cls_Base
    {
        #region "Dichiarazioni"
        private const string NomeClasse = "ClsBusOggetti";
        #endregion

        #region "Costruttori"
        /// <summary>
        /// Leaves every flag false and every string field at its initializer.
        /// GetBUS_OggettiGestitiByDB and GetAllVisibleForCombo use this constructor and then fill
        /// the fields themselves.
        /// </summary>
        public ClsBusOggetti()
        { }
        /// <summary>
        /// Forwards sender to the Cls_Base constructor and sets nothing itself, so field defaults
        /// are the same as with the parameterless constructor.
        /// </summary>
        public ClsBusOggetti(object sender) : base(sender)
        { }
        /// <summary>
        /// Sets only these nine values. Visibile, Fl_Diff, the archiving, registry and where flags
        /// and IsNew stay false, so an Insert from an object built this way writes "N" for each of
        /// those flags.
        /// </summary>
        public ClsBusOggetti(string codice, string descrizione, string tabellaGestionale, string campoRicerca, string campoTipoDoc, bool ammetteTipoDoc, string campoSerie, bool ammetteSerie, string campiSalvataggioDoc)
        {
            Codice = codice;
            Descrizione = descrizione;
            TabellaGestionale = tabellaGestionale;
            CampoRicerca = campoRicerca;
            CampoTipoDoc = campoTipoDoc;
            _AmmetteTipoDoc = ammetteTipoDoc;
            _CampoSerie = campoSerie;
            _AmmetteSerie = ammetteSerie;
            _CampiSalvataggioDoc = campiSalvataggioDoc;
        }
        #endregion

        #region "Variabili Locali"
        /// <summary>
        /// Each bool below mirrors a text column. On read it becomes true only for the exact value
        /// "S", and on write it becomes "S" or "N".
        /// </summary>
        private bool _Visibile;
        private bool _Fl_Diff;
        private bool _AmmetteSerie;
        private bool _AmmetteTipoDoc;
        private bool _AmmetteArchAuto;
        private bool _AmmetteFascAuto;
        private bool _AmmetteArchConBarcode;
        private bool _AmmetteRegistro;
        private bool _IsNew;
        private bool _AmmetteWhere;
        private string _Codice = "";
        private string _Descrizione = "";
        private string _TabellaGestionale = "";
        private string _CampiSalvataggioDoc = "";
        private string _CampoRicerca = "";
        private string _CampoTipoDoc = "";
        private string _CampoSerie = "";
        private string _FunzioneNomeFascicolo = "";
        private string _CampoRegistro = "";
        private string _DescNomeCampoTabPrincipale = "";
        private string _DescTabDecodifica = "";
        private string _DescKeyTabDecodifica = "";
        private string _DescNomeCampoTabDecodifica = "";
        /// <summary>
        /// These three have no initializer, so they start as null, while the other strings start as
        /// "".
        /// </summary>
        private string _DescNomeCampoRestituito;
        private string _SelectCampiAggiuntivi;
        private string _WhereFiltro;
        #endregion

        #region "Proprietà classe"
        /// <summary>
        /// Codice oggetto
        /// </summary>
        public string Codice { get => _Codice; set => _Codice = value; }
        /// <summary>
        /// Descrizione oggetto
        /// </summary>
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }
        /// <summary>
        /// Descrizione visibilità (S/N)
        /// </summary>
        public bool Visibile { get => _Visibile; set => _Visibile = value; }
        public string TabellaGestionale { get => _TabellaGestionale; set => _TabellaGestionale = value; }
        /// <summary>
        /// Descrizione Fl_Diff? (S/N)
        /// </summary>
        public bool Fl_Diff { get => _Fl_Diff; set => _Fl_Diff = value; }
        /// <summary>
        /// Descrizione di ammette serie?(S/N)
        /// </summary>
        public bool AmmetteSerie { get => _AmmetteSerie; set => _AmmetteSerie = value; }
        public bool AmmetteTipoDoc { get => _AmmetteTipoDoc; set => _AmmetteTipoDoc = value; }
        /// <summary>
        /// Descrizione Archiviazione Automatica? (S/N)
        /// </summary>
        public bool AmmetteArchAuto { get => _AmmetteArchAuto; set => _AmmetteArchAuto = value; }
        /// <summary>
        /// Descrizione fascicolazione automatica? (S/N)
        /// </summary>
        public bool AmmetteFascAuto { get => _AmmetteFascAuto; set => _AmmetteFascAuto = value; }
        /// <summary>
        /// Descrizione campi per il salvataggio del documento (Porta, Inut, Desc)
        /// </summary>
        public string CampiSalvataggioDoc { get => _CampiSalvataggioDoc; set => _CampiSalvataggioDoc = value; }
        /// <summary>
        /// Descrizione archiviazione automatica con barcode ammessa? (S/N)
        /// </summary>
        public bool AmmetteArchConBarcode { get => _AmmetteArchConBarcode; set => _AmmetteArchConBarcode = value; }
        /// <summary>
        /// Descrizione il registro è gestito? (S/N)
        /// </summary>
        public bool AmmetteRegistro { get => _AmmetteRegistro; set => _AmmetteRegistro = value; }
        /// <summary>
        /// Descrizione record new (true/false)
        /// </summary>
        public bool IsNew { get => _IsNew; set => _IsNew = value; }
        /// <summary>
        /// Unlike the flags, these strings pass between record and object unchanged in both
        /// directions, including null.
        /// </summary>
        public string CampoRicerca { get => _CampoRicerca; set => _CampoRicerca = value; }
        public string CampoTipoDoc { get => _CampoTipoDoc; set => _CampoTipoDoc = value; }
        public string CampoSerie { get => _CampoSerie; set => _CampoSerie = value; }
        public bool AmmetteWhere { get => _AmmetteWhere; set => _AmmetteWhere = value; }
        public string FunzioneNomeFascicolo { get => _FunzioneNomeFascicolo; set => _FunzioneNomeFascicolo = value; }
        public string CampoRegistro { get => _CampoRegistro; set => _CampoRegistro = value; }
        public string DescNomeCampoTabPrincipale { get => _DescNomeCampoTabPrincipale; set => _DescNomeCampoTabPrincipale = value; }
        public string DescTabDecodifica { get => _DescTabDecodifica; set => _DescTabDecodifica = value; }
        public string DescKeyTabDecodifica { get => _DescKeyTabDecodifica; set => _DescKeyTabDecodifica = value; }
        public string DescNomeCampoTabDecodifica { get => _DescNomeCampoTabDecodifica; set => _DescNomeCampoTabDecodifica = value; }
        public string DescNomeCampoRestituito { get => _DescNomeCampoRestituito; set => _DescNomeCampoRestituito = value; }
        public string SelectCampiAggiuntivi { get => _SelectCampiAggiuntivi; set => _SelectCampiAggiuntivi = value; }
        public string WhereFiltro { get => _WhereFiltro; set => _WhereFiltro = value; }
        #endregion

        
        #region "Metodi Classe"

        /// <summary>
        /// The row filter is decided by the data layer's GetAllCollectionFascicolazione. If that
        /// call returns no rows the result is an empty collection, and if it throws the result is
        /// null, so callers must check for both.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllCollectionFascicolazione()
        {
            try
            {
                // Inside this class the unqualified BUS_Oggetti_Collection is the nested type,
                // because a nested type wins over the same name imported from Lanveren.Model.DB.
                // That is why the data-layer collection on the next line is fully qualified.
                BUS_Oggetti_Collection objCol = new BUS_Oggetti_Collection();
                Lanveren.Model.DB.BUS_Oggetti_Collection objOggetti = Lanveren.Model.DB.BUS_Oggetti.GetAllCollectionFascicolazione();

                foreach (Lanveren.Model.DB.BUS_Oggetti objLettera in objOggetti)
                {
                    // GetBUS_OggettiGestitiByDB returns null when a row fails to convert, and that
                    // null is added as an element rather than skipped.
                    objCol.Add(GetBUS_OggettiGestitiByDB(objLettera));
                }
                return objCol;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionFascicolazione");
                return null;
            }
        }
        /// <summary>
        /// Returns the visible (or non-visible) objects plus one blank entry for a combo box. If
        /// GetAllVisible returns null, the Add below throws, the exception is caught, and the
        /// method returns null.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllVisibleForCombo(bool bVisibile)
        {
            try
            {
                BUS_Oggetti_Collection objCol = GetAllVisible(bVisibile);
                // The placeholder has a single-space Codice and Descrizione with all flags false.
                // It is appended last, so it follows the loaded rows in list order.
                ClsBusOggetti objBusOggetti = new ClsBusOggetti();
                objBusOggetti.Codice = " ";
                objBusOggetti.Descrizione = " ";
                objCol.Add(objBusOggetti);
                return objCol;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllVisibleForCombo");
                return null;
            }
        }
        /// <summary>
        /// As written, the try body returns true with no checks, so Update's validation step passes
        /// whenever it is reached. Any rule added here also decides whether Update writes.
        /// </summary>
        public Boolean ValidaDati()
        {
            try
            {

                return true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");

                return false;
            }
        }

        /// <summary>
        /// Loads every row the data layer's GetAllCollection returns and converts each one in
        /// order. It returns an empty collection for no rows and null on an exception.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllCollection()
        {
            try
            {
                BUS_Oggetti_Collection objCol = new BUS_Oggetti_Collection();
                Lanveren.Model.DB.BUS_Oggetti_Collection objOggetti = Lanveren.Model.DB.BUS_Oggetti.GetAllCollection();

                foreach (Lanveren.Model.DB.BUS_Oggetti objLettera in objOggetti)
                {
                    objCol.Add(GetBUS_OggettiGestitiByDB(objLettera));
                }
                return objCol;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// par_Codice is passed to the data layer unchanged. Both "no row for this key" and "an
        /// exception occurred" give null, so the caller cannot tell them apart from the return
        /// value.
        /// </summary>
        public static ClsBusOggetti GetByPK(object par_Codice)
        {
            try
            {
                Lanveren.Model.DB.BUS_Oggetti objOggetti = Lanveren.Model.DB.BUS_Oggetti.GetByPk(par_Codice);
                if (objOggetti != null)
                {
                    return GetBUS_OggettiGestitiByDB(objOggetti);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        /// <summary>
        /// Same conversion as GetByPK, but the data layer's GetCollectionByPk returns a collection,
        /// so the caller gets a list. The list is empty when the key matches nothing.
        /// </summary>
        public static BUS_Oggetti_Collection GetCollectionByPk(object par_Codice)
        {
            try
            {
                BUS_Oggetti_Collection objColl = new BUS_Oggetti_Collection();

                Lanveren.Model.DB.BUS_Oggetti_Collection objOggettiColl = Lanveren.Model.DB.BUS_Oggetti.GetCollectionByPk(par_Codice);

                foreach (Lanveren.Model.DB.BUS_Oggetti _objOggetti in objOggettiColl)
                {
                    objColl.Add(GetBUS_OggettiGestitiByDB(_objOggetti));
                }
                return objColl;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCollectionByPk");
                return null;
            }
        }


        /// <summary>
        /// Turns the bool into the text flag the data layer filters on. For example, true becomes
        /// "S", so only rows stored with Visibile "S" are expected back.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllVisible(bool bVisibile )
        {
            try
            {
                BUS_Oggetti_Collection objCol = new BUS_Oggetti_Collection();
                // Declared as object because the data layer's GetAllVisibile takes an object. It
                // is always assigned either "S" or "N" before use.
                object o_Visibile=null;

                if (bVisibile)
                {
                    o_Visibile = "S";
                }
                else
                {
                    o_Visibile = "N";
                }  

                Lanveren.Model.DB.BUS_Oggetti_Collection objOggetti = Lanveren.Model.DB.BUS_Oggetti.GetAllVisibile(o_Visibile);

                foreach (Lanveren.Model.DB.BUS_Oggetti objLettera in objOggetti)
                {
                    objCol.Add(GetBUS_OggettiGestitiByDB(objLettera));
                }
                return objCol;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllVisible");
                return null;
            }
        }

        /// <summary>
        /// Same pattern as GetAllVisible, filtering on Fl_Diff. Here the flag is passed as a
        /// string, which is the type the data layer's GetAllFl_Diff receives.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllFl_Diff(bool par_Fl_Diff)
        {
            try
            {
                BUS_Oggetti_Collection objCol = new BUS_Oggetti_Collection();
               
                string o_Fl_Diff="";

                if (par_Fl_Diff)
                {
                    o_Fl_Diff = "S";
                }
                else
                {
                    o_Fl_Diff = "N";
                }

                Lanveren.Model.DB.BUS_Oggetti_Collection objOggetti = Lanveren.Model.DB.BUS_Oggetti.GetAllFl_Diff(o_Fl_Diff);

                foreach (Lanveren.Model.DB.BUS_Oggetti objLettera in objOggetti)
                {
                    objCol.Add(GetBUS_OggettiGestitiByDB(objLettera));
                }
                return objCol;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllFl_Diff");
                return null;
            }
        }

        #region "Archivio - Fascicolazione"

        /// <summary>
        /// Verifica se per l'oggetto, passato come parametro, è ammessa la gestione dell'archiviazione automatica.
        /// </summary>
        public static bool IsGestioneArchiviazioneAutomaticaAmmessa(string codOggetto)
        {
            try
            {
                // GetByPK has already turned the stored flag into a bool. For example, a row whose
                // AmmetteArchAuto is "s" or null reads as false.
                ClsBusOggetti _clsOggetto = ClsBusOggetti.GetByPK(codOggetto);
                if (_clsOggetto != null)
                {
                    // The answer is read from AmmetteArchAuto.
                    if (_clsOggetto.AmmetteArchAuto == true)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                // Reached when no object exists for the code or GetByPK failed. Missing object,
                // flag off and an exception all give false.
                return false;
            }
            catch (Exception ex)
            {
                // The full exception text is appended to a fixed Italian prefix, so the logged
                // message carries both the context and the stack trace.
                string msgErrore = "Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione automatica ammessa:" + ex.ToString();
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msgErrore, enumErrorType.ERRORE, "IsGestioneArchiviazioneAutomaticaAmmessa");
                return false;
            }
        }
        /// <summary>
        /// Verifica se per l'oggetto, passato come parametro, è ammessa la gestione dell'archiviazione tramite barcode
        /// </summary>
        public static bool IsGestioneArchiviazioneTramiteBarcodeAmmessa(string codOggetto)
        {
            try
            {
                // Same lookup as above, reading AmmetteArchConBarcode. An unknown code also gives
                // false.
                ClsBusOggetti _clsOggetto = ClsBusOggetti.GetByPK(codOggetto);
                if (_clsOggetto != null)
                {
                    if (_clsOggetto.AmmetteArchConBarcode == true)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                string msgErrore = "Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione tramite barcode ammessa:" + ex.ToString();
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msgErrore, enumErrorType.ERRORE, "IsGestioneArchiviazioneTramiteBarcodeAmmessa");
                return false;
            }
        }

        /// <summary>
        /// Verifica se per l'oggetto, passato come parametro, è ammessa la gestione della fascicolazione automatica
        /// </summary>
        public static bool IsGestioneFascicoloAutomaticoAmmesso(string codOggetto)
        {
            try
            {
                // Same lookup, reading AmmetteFascAuto. An unknown code also gives false.
                ClsBusOggetti _clsOggetto = ClsBusOggetti.GetByPK(codOggetto);
                if (_clsOggetto != null)
                {
                    if (_clsOggetto.AmmetteFascAuto == true)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                string msgErrore = "Si è verificata la seguente eccezione nella routine di verifica gestione fascicolazione automatica ammessa: " + ex.ToString();
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msgErrore, enumErrorType.ERRORE, "IsGestioneFascicoloAutomaticoAmmesso");
                return false;
            }
        }
        #endregion
        #endregion

        #region "Metodi comuni Classe"

        /// <summary>
        /// Writes the current state as a new record and returns whatever integer the data layer's
        /// Insert gives. ValidaDati is not called on this path. On an exception it returns 0, which
        /// looks the same to the caller as a data-layer result of 0.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                return ValorizzaRecordBUS_OggettiByDB().Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        public Int32 Update()
        {
            try
            {
                // The record is built from the current fields before validation. A false result
                // from ValidaDati returns 0 without touching the database.
                Lanveren.Model.DB.BUS_Oggetti objOggetti = ValorizzaRecordBUS_OggettiByDB();
                if (ValidaDati())
                {

                    return objOggetti.Update();
                }
                else
                {
                    return 0;
                }

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        public Int32 Delete()
        {
            try
            {
                // Builds the full record from the current state, not just the key. Which fields
                // the data layer's Delete uses to match the row is decided there. It returns 0 on
                // an exception.
                return ValorizzaRecordBUS_OggettiByDB().Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        #endregion

        #region "Metodi privati"

        // Popola  la classe ClsBusOggetti con i dati presenti nel database
        private static ClsBusOggetti GetBUS_OggettiGestitiByDB(Lanveren.Model.DB.BUS_Oggetti oggetti)
        {
            try
            {
                // Each row gets its own new object, so no state is shared between the elements of
                // a collection.
                ClsBusOggetti objOggetti = new ClsBusOggetti();

                // The comparison is exact and case-sensitive: only "S" gives true, and "N", "s",
                // "" or null all give false.
                objOggetti._AmmetteArchAuto = (oggetti.AmmetteArchAuto == "S") ? true : false;
                objOggetti._AmmetteArchConBarcode = (oggetti.AmmetteArchConBarcode == "S") ? true : false;
                objOggetti._AmmetteFascAuto = (oggetti.AmmetteFascAuto == "S") ? true : false;
                objOggetti._AmmetteSerie = (oggetti.AmmetteSerie == "S") ? true : false;
                objOggetti._AmmetteTipoDoc = (oggetti.AmmetteTipoDoc == "S") ? true : false;
                objOggetti._AmmetteRegistro = (oggetti.AmmetteRegistro == "S") ? true : false;
                objOggetti._CampiSalvataggioDoc = oggetti.CampiSalvataggioDoc;
                objOggetti._Codice = oggetti.Codice;
                objOggetti._Descrizione = oggetti.Descrizione;
                objOggetti._Fl_Diff = (oggetti.Fl_Diff == "S") ? true : false;
                objOggetti._TabellaGestionale = oggetti.TabellaGestionale;
                objOggetti._Visibile = (oggetti.Visibile == "S") ? true : false;
                // IsNew comes straight from the record. ValorizzaRecordBUS_OggettiByDB does not
                // set IsNew on the record it builds for writing.
                objOggetti._IsNew = oggetti.IsNew;
                objOggetti._CampoRicerca = oggetti.CampoRicerca;
                objOggetti._CampoTipoDoc = oggetti.CampoTipoDoc;
                objOggetti._CampoSerie = oggetti.CampoSerie;
                objOggetti._AmmetteWhere = (oggetti.AmmetteWhere == "S") ? true : false;
                objOggetti._FunzioneNomeFascicolo = oggetti.FunzioneNomeFascicolo;
                // From here on the public setters are used instead of the fields. Each setter only
                // assigns its field, so the effect is the same.
                objOggetti.CampoRegistro = oggetti.CampoRegistro;
                objOggetti.DescNomeCampoTabPrincipale = oggetti.DescNomeCampoTabPrincipale;
                objOggetti.DescTabDecodifica = oggetti.DescTabDecodifica;
                objOggetti.DescKeyTabDecodifica = oggetti.DescKeyTabDecodifica;
                objOggetti.DescNomeCampoTabDecodifica = oggetti.DescNomeCampoTabDecodifica;
                objOggetti.DescNomeCampoRestituito = oggetti.DescNomeCampoRestituito;
                objOggetti.SelectCampiAggiuntivi = oggetti.SelectCampiAggiuntivi;
                objOggetti.WhereFiltro = oggetti.WhereFiltro;

                return objOggetti;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBUS_OggettiGestitiByDB");
                return null;
            }
        }

        // Restituisce un record BUS_Oggetti da scrivere nel database
        private Lanveren.Model.DB.BUS_Oggetti ValorizzaRecordBUS_OggettiByDB()
        {
            try
            {
                // A new record is created on every call, so nothing from a record loaded earlier
                // carries over. Only the values held in this object reach the data layer.
                Lanveren.Model.DB.BUS_Oggetti objOggetti = new Lanveren.Model.DB.BUS_Oggetti();
                // Round trip example: a stored "S" reads as true and is written back as "S". A
                // stored "s" reads as false and is written back as "N".
                objOggetti.AmmetteArchAuto = (_AmmetteArchAuto == true) ? "S" : "N";
                objOggetti.AmmetteArchConBarcode = (_AmmetteArchConBarcode == true) ? "S" : "N";
                objOggetti.AmmetteFascAuto = (_AmmetteFascAuto == true) ? "S" : "N";
                objOggetti.AmmetteSerie = (_AmmetteSerie == true) ? "S" : "N";
                objOggetti.AmmetteTipoDoc = (_AmmetteTipoDoc == true) ? "S" : "N";
                objOggetti.AmmetteRegistro = (AmmetteRegistro == true) ? "S" : "N";
                objOggetti.CampiSalvataggioDoc = _CampiSalvataggioDoc;
                objOggetti.Codice = _Codice;
                objOggetti.Descrizione = _Descrizione;
                objOggetti.Fl_Diff = (_Fl_Diff == true) ? "S" : "N";
                objOggetti.TabellaGestionale = _TabellaGestionale;
                objOggetti.Visibile = (_Visibile == true) ? "S" : "N";
                // Strings are assigned as they are, so a null read from the database is passed
                // back to the record as null.
                objOggetti.CampoRicerca = CampoRicerca;
                objOggetti.CampoTipoDoc = CampoTipoDoc;
                objOggetti.CampoSerie = CampoSerie;
                objOggetti.AmmetteWhere = (AmmetteWhere == true) ? "S" : "N";
                objOggetti.FunzioneNomeFascicolo = FunzioneNomeFascicolo;
                objOggetti.CampoRegistro = CampoRegistro;
                objOggetti.DescNomeCampoTabPrincipale = DescNomeCampoTabPrincipale;
                objOggetti.DescTabDecodifica = DescTabDecodifica;
                objOggetti.DescKeyTabDecodifica = DescKeyTabDecodifica;
                objOggetti.DescNomeCampoTabDecodifica = DescNomeCampoTabDecodifica;
                objOggetti.DescNomeCampoRestituito = DescNomeCampoRestituito;
                objOggetti.SelectCampiAggiuntivi = SelectCampiAggiuntivi;
                objOggetti.WhereFiltro = WhereFiltro;

                return objOggetti;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordBUS_OggettiByDB");
                return null;
            }
        }

        /// <summary>
        /// Loads the object's record directly from the data layer and returns the comma-separated
        /// entries of CampiSalvataggioDoc, dropping every entry equal to "codditt" ignoring case.
        /// It returns null when the code is unknown or on an exception. The instance's own fields
        /// are not used.
        /// </summary>
        public string[] GetCampiOggettoPerAssociazioneMultifileTabBase(string codBusOggetto)
        {
            try
            {
                Lanveren.Model.DB.BUS_Oggetti oggettoObj = Lanveren.Model.DB.BUS_Oggetti.GetByPk(codBusOggetto);

                if (oggettoObj == null)
                {
                    return null;
                }

                // Example: "codditt,anno,numero" gives ["anno", "numero"]. Entries are not
                // trimmed, so " codditt" with a leading space is kept. An empty string gives one
                // empty entry. A null CampiSalvataggioDoc throws here, and the catch turns that
                // into a null result.
                return (from x in oggettoObj.CampiSalvataggioDoc.Split(',')
                        where String.Compare(x, "codditt", true) != 0
                        select x).ToArray();


            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCampiOggettoPerAssociazioneMultifileTabBase");
                return null;
            }
        }
        #endregion

        #region "Additional Classes"
        /// <summary>
        /// Used as the return type of every collection method in this class.
        /// TotaleRighePerPaginazione is an extra value carried alongside the list items.
        /// </summary>
        [Serializable()]
        public class BUS_Oggetti_Collection : List<ClsBusOggetti>
        {
            /// <summary>
            /// None of the methods in this class set it, so collections built here report 0 unless
            /// a caller assigns a value.
            /// </summary>
            private int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

        }
        #endregion
    }
}
