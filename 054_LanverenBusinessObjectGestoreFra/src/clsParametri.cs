/*
 * Holds the application's single settings record in typed form and converts it to and from the
 * database row type Parametri. GetRecordParametri loads the first row, turns each "S"/"N" column
 * into a bool, casts the revision-deletion codes to enumTipoCancellazione, and decodes the SMTP
 * and security passwords according to their ConveritaSMTP and ConveritaSicurezza markers. Update
 * goes the other way through ValorizzaRecordByDB, which re-encodes both passwords and sets the
 * markers to 2 when encoding succeeds. Most static get helpers reload the whole record through
 * GetRecordParametri on every call and fall back to "", 0 or false when it yields null or throws.
 * ValidaDati checks the values a settings form has put on an instance before it is saved, and
 * reports which field should get focus.
 */
using System;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// An instance is a snapshot of the row at the time it was loaded; nothing in the class
    /// refreshes it when the row changes, so code that needs current values calls
    /// GetRecordParametri again.
    /// </summary>
    public class ClsParametri : Cls_Base
    {
        #region"Costanti"
        private const string NomeClasse = "ClsParametri";
        #endregion

        #region"Variabili"
        /// <summary>
        /// Static and shared by all callers. GetRecordParametri passes whatever it holds at that
        /// moment to the constructor of the instance it builds, so each loaded instance carries the
        /// sender assigned most recently, or null if none was ever set.
        /// </summary>
        public static object senderStatico;
        #endregion

        #region"Construttor"
        /// <summary>
        /// Leaves every field at its declared default, for example
        /// MantieniNomeFileOriginaleInRevisione and AbilitaCreazioneAnteprime at true and the
        /// web-service URLs at "".
        /// </summary>
        public ClsParametri()
        { }

        /// <summary>
        /// Hands the sender to Cls_Base; GetRecordParametri always builds through this constructor,
        /// passing senderStatico.
        /// </summary>
        public ClsParametri(object senderPerGestore)
            :base(senderPerGestore)
        { }
        #endregion

        #region"Metodi statici"

        /// <summary>
        /// Reads only this one column instead of loading the whole record. The match is exact and
        /// case-sensitive: "S" gives true, while null, "N", "s" or " S" give false.
        /// GetValidazioneUtentiBusiness, by contrast, trims and upper-cases before comparing.
        /// </summary>
        public static bool GetMantieniNomeFileOriginaleInRevisione()
        {
            var testo = Parametri.GetMantieniNomeFileOriginaleInRevisione();
            if (testo == null)
                return false;
            else if (testo.Equals("S"))
                return true;

            return false;
        }

        /// <summary>
        /// Builds an instance from the first row returned by Parametri.GetAllCollection; any
        /// further rows are ignored. It returns null when there are no rows, and also when anything
        /// throws (after logging through ClsException.GestException), so callers cannot tell an
        /// empty table from a failure. Every call runs the query and the password decoding again.
        /// The static helpers below rely on this and keep no cache.
        /// </summary>
        public static ClsParametri GetRecordParametri()
        {
            try
            {
                #region"Settaggio del tipo di utente"
                var parametri = Parametri.GetAllCollection();

                // The guard keeps parametri[0] from being read on an empty result; an empty
                // collection falls through to the null return below.
                if (parametri.Count() > 0)
                {
                    var record = parametri[0];
                    // Scratch buffers for DecryptData, reset to "" before each use below.
                    var tmpPassword = string.Empty;
                    var tmpKey = string.Empty;

                    ClsParametri ac = new ClsParametri(senderStatico);

                    // Flag columns use "S" for true. Anything else becomes false, including null,
                    // "N" or a lowercase "s", and the same rule holds for every other flag line
                    // here. ValorizzaRecordByDB writes back only "S" or "N", so a null flag that
                    // loads as false is saved as "N".
                    ac.AggiornamentiAutomatici = record.AggiornamentiAutomatici == "S" ? true : false;
                    ac.CartellaAggiornamenti = record.CartellaAggiornamenti;
                    ac.CartellaAppoggioBackupDb = record.CartellaAppoggioBackupDb;
                    ac.ComprimiFileInArchiviazione = record.ComprimiFileInArchiviazione == "S" ? true : false;
                    ac.DestinazioneBackup = record.DestinazioneBackup;
                    ac.Fascicoli_VisibilitaDefault = record.Fascicoli_VisibilitaDefault == "S" ? true : false;
                    ac.FiltroAutomaticoInRicercaInCategoria = record.FiltroAutomaticoInRicercaInCategoria == "S" ? true : false;
                    ac.id = record.id;
                    ac.instid = record.instid;
                    ac.IdRicercaEstesa = record.IdRicercaEstesa;
                    ac.MaxFileIndicizzatiSuCartella = record.MaxFileIndicizzatiSuCartella;
                    ac.MessaggioAvvenutaIndicizzazione = record.MessaggioAvvenutaIndicizzazione == "S" ? true : false;
                    ac.MessaggioCompressioneNonRiuscita = record.MessaggioCompressioneNonRiuscita == "S" ? true : false;
                    ac.MessaggioIndicizzazioneNonRiuscita = record.MessaggioIndicizzazioneNonRiuscita == "S" ? true : false;
                    ac.PathBaseFileIndicizzati = record.PathBaseFileIndicizzati;
                    ac.RicercaAutomaticamenteFascicoli = record.RicercaAutomaticamenteFascicoli == "S" ? true : false;
                    ac.SmtpHost = record.SmtpHost;
                    ac.SmtpPassword = record.SmtpPassword;
                    ac.SmtpUsername = record.SmtpUserName;
                    ac.SicurezzaUtente = record.SicurezzaUtente;
                    ac.SicurezzaDominio = record.SicurezzaDominio;
                    ac.SicurezzaAbilitata = record.SicurezzaAbilitata == "S" ? true : false;
                    ac.SmtpPorta = record.SmtpPorta;
                    ac.SmtpEmailFrom = record.SmtpEmailFrom;
                    ac.MantieniNomeFileOriginaleInRevisione = record.MantieniNomeFileOriginaleInRevisione == "S" ? true : false;
                    //impostato codice del gruppo per la ricerca
                    ac.CodGruppoRicerca = record.CodGruppoRicerca;
                    ac.CodGruppoSuperWF = record.CodGruppoSuperWF;
                    ac.SogliaCompressione = record.SogliaCompressione;
                    ac.VisualizzaTutteCategorieInRicerca = record.VisualizzaTutteCategorieInRicerca == "S" ? true : false;
                    ac.TopGriglia = record.TopGriglia;
                    ac.ValidazioneUtentiBusiness = record.ValidazioneUtentiBusiness == "S" ? true : false;
                    ac.Versione = record.Versione;
                    // CancellaRevisioni is read with .Value, so a null column throws
                    // InvalidOperationException; the catch then logs it and the whole load returns
                    // null. The batch variant on the next line instead maps null to the enum value
                    // 0.
                    ac.CancellaRevisioni = (ClsStrutture.enumTipoCancellazione)record.CancellaRevisioni.Value;
                    ac.CancellaRevisioniBatch = (ClsStrutture.enumTipoCancellazione)(record.CancellaRevisioniBatch.HasValue ? record.CancellaRevisioniBatch.Value : 0);
                    ac.BloccaModificheRevisioni = record.BloccaModificheRevisioni == "S" ? true : false;
                    ac.ChiudiFormRicerca = record.ChiudiFormRicerca == "S" ? true : false;
                    ac.NumeroGiorniRecuperoEmail = record.NumeroGiorniRecuperoEmail;
                    ac.idCategoriaNotifiche = record.idCategoriaNotifiche;
                    ac.idCategoriaFePassive = record.idCategoriaFePassive;
                    ac.idCategoriaNotifichePassive = record.idCategoriaNotifichePassive;
                    // The row's columns are named idCategorieAllegati and
                    // idCategorieAllegatiAutofatture while the properties say idCategoria;
                    // ValorizzaRecordByDB maps them back across the same pair of names.
                    ac.idCategoriaAllegati = record.idCategorieAllegati;
                    ac.idCategoriaAllegatiAutofatture = record.idCategorieAllegatiAutofatture;
                    ac.idCategoriaManuale = record.idCategoriaManuale;

                    ac.AbilitaModicheStatoFE = record.AbilitaModicheStatoFE == "S" ? true : false;
                    ac.ControllaValidazioneXml = record.ControllaValidazioneXml == "S" ? true : false;
                    ac.AbilitaActiveDirectory = record.AbilitaActiveDirectory == "S" ? true : false;
                    ac.AbilitaCheckInOut = record.AbilitaCheckInOut == "S" ? true : false;
                    ac.AbilitaCheckInOutFileGrafici = record.AbilitaCheckInOutFileGrafici == "S" ? true : false;
                    ac.AbilitaCheckInOutMantieniTipoFile = record.AbilitaCheckInOutMantieniTipoFile == "S" ? true : false;
                    ac.urlWsDocEasy = record.urlWsDocEasy;
                    ac.AggiornaStatoDocEasyAutomatico = record.AggiornaStatoDocEasyAutomatico == "S" ? true : false;
                    ac.urlWsArancia = record.urlWsArancia;
                    ac.AggiornaStatoAranciaAutomatico = record.AggiornaStatoAranciaAutomatico == "S" ? true : false;
                    ac.urlWsDocEasyApi = record.urlWsDocEasyApi;
                    ac.AbilitaCreazioneAnteprime = record.AbilitaCreazioneAnteprime == "S" ? true : false;

                    ac.CodGruppoProtocollo = record.CodGruppoProtocollo;
                    ac.ProduttoSoftware = record.ProduttoSoftware;
                    ac.NomeSoftware = record.NomeSoftware;
                    ac.ConveritaSicurezza = record.ConveritaSicurezza;
                    ac.ConveritaSMTP = record.ConveritaSMTP;
                    ac.SmtpPassword = record.SmtpPassword;
                    ac.CodiceChk = record.CodiceChk;

                    // ConveritaSMTP tells how SmtpPassword was stored. With 2 the text goes
                    // through ClsEncryptionSecurity.DecryptData, and this code takes the decoded
                    // result from its second argument, tmpKey. With 1 it goes through
                    // ClsCrypt.GetPasswordDecrypt. A null or any other marker leaves the stored
                    // text unchanged. After this step SmtpPassword holds the decoded value, which
                    // is what ValorizzaRecordByDB encodes again on save.
                    if (ac.ConveritaSMTP == 2)
                    {
                        tmpKey = "";
                        tmpPassword = "";

                        ClsEncryptionSecurity.DecryptData(ac.SmtpPassword, ref tmpKey, ref tmpPassword);

                        ac.SmtpPassword = tmpKey;
                    }

                    if (ac.ConveritaSMTP == 1)
                    {
                        ac.SmtpPassword = ClsCrypt.GetPasswordDecrypt(ac.SmtpPassword);
                    }

                    ac.SicurezzaPassword = record.SicurezzaPassword;
                    // Unlike the SMTP step, decoding is skipped when the stored security password
                    // is null or empty, so such a value stays as loaded whatever
                    // ConveritaSicurezza says. Only one of the two marker branches can run,
                    // because neither changes the marker.
                    if (!string.IsNullOrEmpty(record.SicurezzaPassword))
                    {
                        if (ac.ConveritaSicurezza == 2)
                        {
                            tmpKey = "";
                            tmpPassword = "";
                            ClsEncryptionSecurity.DecryptData(ac.SicurezzaPassword, ref tmpKey, ref tmpPassword);
                            ac.SicurezzaPassword = tmpKey;
                        }

                        //se era la vecchia conversione
                        if (ac.ConveritaSicurezza == 1)
                        {
                            ac.SicurezzaPassword = ClsCrypt.GetPasswordDecrypt(ac.SicurezzaPassword);
                        }
                    }

                    ac.NumeroGiorniRecuperoEmailFePassive = record.NumeroGiorniRecuperoEmailFePassive;
                    ac.VersioneComp = record.VersioneComp;
                    ac.VersioneCompDb = record.VersioneCompDb;

                    return ac;
                }

                // Reached only when the collection is empty.
                return null;

                #endregion

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecordParametri");
                return null;
            }
        }
        /// <summary>
        /// E' il numero di record che deve caricare la griglia dalla prima lettura
        /// </summary>
        /// <returns></returns>
        public static int? GetTopGriglia()
        {
            // Reads only this value through Parametri and does no null or range handling of its
            // own, so the caller gets the int? exactly as returned.
            return Parametri.GetTopGriglia();

        }

        /// <summary>
        /// Trims and upper-cases before comparing, so "S", "s" and " s " all give true, while null
        /// or any other text gives false. This is looser than the exact "S" test GetRecordParametri
        /// applies to the same column, so the two can disagree on values such as "s".
        /// </summary>
        public static bool GetValidazioneUtentiBusiness()
        {
            bool retorno = false;
            string Valore = Parametri.GetValidazioneUtentiBusiness();

            if ((Valore != null) && ((Valore.Trim().ToUpper() == "S")))
            {
                retorno = true;
            }

            return retorno;
        }
        #endregion

        #region "Proprieta"

        private int? _id;
        public int? id
        {
            get { return _id; }
            set { _id = value; }
        }

        private decimal? _Versione;
        /// <summary>
        /// GetVersionedb and GetVersionedbCompleta do not use this property; they read Versione on
        /// their own through Parametri.GetParametriAggiornamento.
        /// </summary>
        public decimal? Versione
        {
            get { return _Versione; }
            set { _Versione = value; }
        }

        private int? _instid;
        public int? instid
        {
            get { return _instid; }
            set { _instid = value; }
        }

        private int? _IdRicercaEstesa;
        public int? IdRicercaEstesa
        {
            get { return _IdRicercaEstesa; }
            set { _IdRicercaEstesa = value; }
        }

        private string _CartellaAppoggioBackupDb;
        public string CartellaAppoggioBackupDb
        {
            get { return _CartellaAppoggioBackupDb; }
            set { _CartellaAppoggioBackupDb = value; }
        }

        private string _DestinazioneBackup;
        public string DestinazioneBackup
        {
            get { return _DestinazioneBackup; }
            set { _DestinazioneBackup = value; }
        }

        private bool _MessaggioAvvenutaIndicizzazione;
        public bool MessaggioAvvenutaIndicizzazione
        {
            get { return _MessaggioAvvenutaIndicizzazione; }
            set { _MessaggioAvvenutaIndicizzazione = value; }
        }

        private string _PathBaseFileIndicizzati;
        public string PathBaseFileIndicizzati
        {
            get { return _PathBaseFileIndicizzati; }
            set { _PathBaseFileIndicizzati = value; }
        }

        private bool _MessaggioIndicizzazioneNonRiuscita;
        public bool MessaggioIndicizzazioneNonRiuscita
        {
            get { return _MessaggioIndicizzazioneNonRiuscita; }
            set { _MessaggioIndicizzazioneNonRiuscita = value; }
        }

        private bool _Fascicoli_VisibilitaDefault;
        public bool Fascicoli_VisibilitaDefault
        {
            get { return _Fascicoli_VisibilitaDefault; }
            set { _Fascicoli_VisibilitaDefault = value; }
        }

        private int? _MaxFileIndicizzatiSuCartella;
        public int? MaxFileIndicizzatiSuCartella
        {
            get { return _MaxFileIndicizzatiSuCartella; }
            set { _MaxFileIndicizzatiSuCartella = value; }
        }

        private bool _ComprimiFileInArchiviazione;
        public bool ComprimiFileInArchiviazione
        {
            get { return _ComprimiFileInArchiviazione; }
            set { _ComprimiFileInArchiviazione = value; }
        }

        private int? _SogliaCompressione;
        public int? SogliaCompressione
        {
            get { return _SogliaCompressione; }
            set { _SogliaCompressione = value; }
        }

        private bool _MessaggioCompressioneNonRiuscita;
        public bool MessaggioCompressioneNonRiuscita
        {
            get { return _MessaggioCompressioneNonRiuscita; }
            set { _MessaggioCompressioneNonRiuscita = value; }
        }

        private bool _FiltroAutomaticoInRicercaInCategoria;
        public bool FiltroAutomaticoInRicercaInCategoria
        {
            get { return _FiltroAutomaticoInRicercaInCategoria; }
            set { _FiltroAutomaticoInRicercaInCategoria = value; }
        }

        private bool _RicercaAutomaticamenteFascicoli;
        public bool RicercaAutomaticamenteFascicoli
        {
            get { return _RicercaAutomaticamenteFascicoli; }
            set { _RicercaAutomaticamenteFascicoli = value; }
        }

        private bool _ValidazioneUtentiBusiness;
        public bool ValidazioneUtentiBusiness
        {
            get { return _ValidazioneUtentiBusiness; }
            set { _ValidazioneUtentiBusiness = value; }
        }

        private string _CartellaAggiornamenti;
        public string CartellaAggiornamenti
        {
            get { return _CartellaAggiornamenti; }
            set { _CartellaAggiornamenti = value; }
        }

        private bool _AggiornamentiAutomatici;
        public bool AggiornamentiAutomatici
        {
            get { return _AggiornamentiAutomatici; }
            set { _AggiornamentiAutomatici = value; }
        }

        private int? _TopGriglia;
        public int? TopGriglia
        {
            get { return _TopGriglia; }
            set { _TopGriglia = value; }
        }

        private string _SmtpHost;
        public string SmtpHost
        {
            get { return _SmtpHost; }
            set { _SmtpHost = value; }
        }

        /// <summary>
        /// After GetRecordParametri this holds the decoded password, not the stored form, and
        /// ValorizzaRecordByDB encodes it again when the instance is saved.
        /// </summary>
        private string _SmtpPassword;
        public string SmtpPassword
        {
            get { return _SmtpPassword; }
            set { _SmtpPassword = value; }
        }

        private string _SmtpUsername;
        public string SmtpUsername
        {
            get { return _SmtpUsername; }
            set { _SmtpUsername = value; }
        }

        private string _SmtpPorta;
        public string SmtpPorta
        {
            get { return _SmtpPorta; }
            set { _SmtpPorta = value; }
        }

        /// <summary>
        /// True only on instances that were never loaded. GetRecordParametri overwrites it from the
        /// column, where null or anything but "S" becomes false.
        /// </summary>
        private bool _MantieniNomeFileOriginaleInRevisione = true;
        public bool MantieniNomeFileOriginaleInRevisione
        {
            get { return _MantieniNomeFileOriginaleInRevisione; }
            set { _MantieniNomeFileOriginaleInRevisione = value; }
        }

        private string _SmtpEmailFrom;
        public string SmtpEmailFrom
        {
            get { return _SmtpEmailFrom; }
            set { _SmtpEmailFrom = value; }
        }

        private string _CodGruppoRicerca;
        public string CodGruppoRicerca
        {
            get { return _CodGruppoRicerca; }
            set { _CodGruppoRicerca = value; }
        }

        private bool _VisualizzaTutteCategorieInRicerca;
        public bool VisualizzaTutteCategorieInRicerca
        {
            get { return _VisualizzaTutteCategorieInRicerca; }
            set { _VisualizzaTutteCategorieInRicerca = value; }
        }

        private int? _idCategoriaNotifiche;
        public int? idCategoriaNotifiche
        {
            get { return _idCategoriaNotifiche; }
            set { _idCategoriaNotifiche = value; }
        }

        private int? _idCategoriaFePassive;
        public int? idCategoriaFePassive
        {
            get { return _idCategoriaFePassive; }
            set { _idCategoriaFePassive = value; }
        }

        private int? _idCategoriaNotifichePassive;
        public int? idCategoriaNotifichePassive
        {
            get { return _idCategoriaNotifichePassive; }
            set { _idCategoriaNotifichePassive = value; }
        }

        private int? _idCategoriaAllegati;
        public int? idCategoriaAllegati
        {
            get { return _idCategoriaAllegati; }
            set { _idCategoriaAllegati = value; }
        }

        private int? _idCategoriaAllegatiAutofatture;
        public int? idCategoriaAllegatiAutofatture
        {
            get { return _idCategoriaAllegatiAutofatture; }
            set { _idCategoriaAllegatiAutofatture = value; }
        }

        private int? _idCategoriaManuale;
        public int? idCategoriaManuale
        {
            get { return _idCategoriaManuale; }
            set { _idCategoriaManuale = value; }
        }
        private int? _NumeroGiorniRecuperoEmail;
        public int? NumeroGiorniRecuperoEmail
        {
            get { return _NumeroGiorniRecuperoEmail; }
            set { _NumeroGiorniRecuperoEmail = value; }
        }
        /// <summary>
        /// Stored in the row as an int. GetRecordParametri casts that int to the enum and
        /// ValorizzaRecordByDB casts it back with (Int32), so the enum's numeric values have to
        /// match the stored codes.
        /// </summary>
        private ClsStrutture.enumTipoCancellazione _CancellaRevisioni;
        public ClsStrutture.enumTipoCancellazione CancellaRevisioni
        {
            get { return _CancellaRevisioni; }
            set { _CancellaRevisioni = value; }
        }
        private ClsStrutture.enumTipoCancellazione _CancellaRevisioniBatch;
        public ClsStrutture.enumTipoCancellazione CancellaRevisioniBatch
        {
            get { return _CancellaRevisioniBatch; }
            set { _CancellaRevisioniBatch = value; }
        }

        private bool _BloccaModificheRevisioni;
        public bool BloccaModificheRevisioni
        {
            get { return _BloccaModificheRevisioni; }
            set { _BloccaModificheRevisioni = value; }
        }
        private bool _ChiudiFormRicerca;
        public bool ChiudiFormRicerca
        {
            get { return _ChiudiFormRicerca; }
            set { _ChiudiFormRicerca = value; }
        }

        private bool _AbilitaModicheStatoFE;
        public bool AbilitaModicheStatoFE
        {
            get { return _AbilitaModicheStatoFE; }
            set { _AbilitaModicheStatoFE = value; }
        }

        private bool _ControllaValidazioneXml;
        public bool ControllaValidazioneXml
        {
            get { return _ControllaValidazioneXml; }
            set { _ControllaValidazioneXml = value; }
        }

        private string _CodGruppoSuperWF;
        public string CodGruppoSuperWF
        {
            get { return _CodGruppoSuperWF; }
            set { _CodGruppoSuperWF = value; }
        }


        private bool _AbilitaActiveDirectory;
        public bool AbilitaActiveDirectory
        {
            get { return _AbilitaActiveDirectory; }
            set { _AbilitaActiveDirectory = value; }
        }
        #endregion

        #region"Metodi"

        /// <summary>
        /// Converts this instance with ValorizzaRecordByDB and returns the int result of Update on
        /// the resulting row. If the conversion fails it returns null, the Update call then throws
        /// NullReferenceException, and the catch logs it and returns 0, the same value given for
        /// any other failure.
        /// </summary>
        public int Update()
        {
            try
            {
                var record = ValorizzaRecordByDB();

                return record.Update();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Builds a new Parametri instead of loading the existing row, so whatever a fresh
        /// Parametri holds is what Update receives for any column not assigned here. The id, instid
        /// and every other value come from this instance, which normally came from
        /// GetRecordParametri. Bools go out as "S" or "N", and the enums as their int codes.
        /// </summary>
        private Parametri ValorizzaRecordByDB()
        {
            try
            {
                Parametri prm = new Parametri();

                prm.AggiornamentiAutomatici = _AggiornamentiAutomatici ? "S" : "N";
                prm.CartellaAggiornamenti = _CartellaAggiornamenti;
                prm.ComprimiFileInArchiviazione = _ComprimiFileInArchiviazione ? "S" : "N";
                prm.Fascicoli_VisibilitaDefault = _Fascicoli_VisibilitaDefault ? "S" : "N";
                prm.FiltroAutomaticoInRicercaInCategoria = _FiltroAutomaticoInRicercaInCategoria ? "S" : "N";
                prm.id = _id;
                prm.IdRicercaEstesa = _IdRicercaEstesa;
                prm.instid = _instid;
                prm.MaxFileIndicizzatiSuCartella = _MaxFileIndicizzatiSuCartella;
                prm.MessaggioAvvenutaIndicizzazione = _MessaggioAvvenutaIndicizzazione ? "S" : "N";
                prm.MessaggioCompressioneNonRiuscita = _MessaggioCompressioneNonRiuscita ? "S" : "N";
                prm.MessaggioIndicizzazioneNonRiuscita = _MessaggioIndicizzazioneNonRiuscita ? "S" : "N";
                prm.PathBaseFileIndicizzati = _PathBaseFileIndicizzati;
                prm.RicercaAutomaticamenteFascicoli = _RicercaAutomaticamenteFascicoli ? "S" : "N";
                prm.SmtpHost = _SmtpHost;
                prm.SmtpPassword = _SmtpPassword;
                prm.SmtpUserName = _SmtpUsername;
                prm.SmtpPorta = SmtpPorta;
                prm.SmtpEmailFrom = SmtpEmailFrom;
                prm.SogliaCompressione = _SogliaCompressione;
                prm.TopGriglia = _TopGriglia;
                prm.ValidazioneUtentiBusiness = _ValidazioneUtentiBusiness ? "S" : "N";
                prm.Versione = _Versione;
                // Enum-to-int casts mirror the int-to-enum casts made when loading.
                prm.CancellaRevisioniBatch = (Int32)CancellaRevisioniBatch;
                prm.CancellaRevisioni = (Int32)CancellaRevisioni;
                prm.CodGruppoRicerca = CodGruppoRicerca;
                prm.CodGruppoSuperWF = CodGruppoSuperWF;
                prm.MantieniNomeFileOriginaleInRevisione = MantieniNomeFileOriginaleInRevisione ? "S" : "N";
                prm.VisualizzaTutteCategorieInRicerca = VisualizzaTutteCategorieInRicerca ? "S" : "N";
                prm.BloccaModificheRevisioni = BloccaModificheRevisioni ? "S" : "N";
                prm.ChiudiFormRicerca = ChiudiFormRicerca ? "S" : "N";
                prm.AbilitaModicheStatoFE = AbilitaModicheStatoFE ? "S" : "N";
                prm.NumeroGiorniRecuperoEmail = NumeroGiorniRecuperoEmail;
                prm.idCategoriaNotifiche = idCategoriaNotifiche;
                prm.idCategoriaFePassive = idCategoriaFePassive;
                prm.idCategoriaNotifichePassive = idCategoriaNotifichePassive;
                prm.idCategorieAllegati = idCategoriaAllegati;
                prm.idCategorieAllegatiAutofatture = idCategoriaAllegatiAutofatture;
                prm.idCategoriaManuale = idCategoriaManuale;
                prm.ControllaValidazioneXml = ControllaValidazioneXml ? "S" : "N";
                prm.AbilitaActiveDirectory = AbilitaActiveDirectory ? "S" : "N";
                prm.AbilitaCheckInOut = AbilitaCheckInOut ? "S" : "N";
                prm.AbilitaCheckInOutFileGrafici = AbilitaCheckInOutFileGrafici ? "S" : "N";
                prm.AbilitaCheckInOutMantieniTipoFile = AbilitaCheckInOutMantieniTipoFile ? "S" : "N";
                prm.urlWsDocEasy = urlWsDocEasy;
                prm.AggiornaStatoDocEasyAutomatico = AggiornaStatoDocEasyAutomatico ? "S" : "N";
                prm.urlWsArancia = urlWsArancia;
                prm.AggiornaStatoAranciaAutomatico = AggiornaStatoAranciaAutomatico ? "S" : "N";
                prm.urlWsDocEasyApi = urlWsDocEasyApi;
                prm.SicurezzaUtente = SicurezzaUtente;
                prm.SicurezzaDominio = SicurezzaDominio;
                prm.SicurezzaAbilitata = SicurezzaAbilitata ? "S" : "N";
                prm.AbilitaCreazioneAnteprime = AbilitaCreazioneAnteprime ? "S" : "N";
                prm.CodGruppoProtocollo = CodGruppoProtocollo;
                prm.ProduttoSoftware = ProduttoSoftware;
                prm.NomeSoftware = NomeSoftware;
                prm.ConveritaSicurezza = ConveritaSicurezza;
                prm.ConveritaSMTP = ConveritaSMTP;
                prm.SmtpPassword = SmtpPassword;
                prm.CodiceChk = CodiceChk;

                // Both encryption calls below use these buffers by ref, and they are not reset
                // between the SMTP call and the security call.
                string tmpkey = "";
                string tmpPassword = "";

                // On success the encoded text is taken from tmpPassword and the marker is set to
                // 2, the value GetRecordParametri reads back through DecryptData. When the call
                // returns false the password goes out as held in memory, and ConveritaSMTP keeps
                // the value copied above from this instance.
                if (ClsEncryptionSecurity.EncryptDataDouble(prm.SmtpPassword, ref tmpPassword, ref tmpkey))
                {
                    prm.SmtpPassword = tmpPassword;
                    prm.ConveritaSMTP = 2;
                }

                // Assigned after the SMTP step so that the security password goes through the same
                // encode-and-mark sequence, with ConveritaSicurezza as its marker.
                prm.SicurezzaPassword = SicurezzaPassword;

                if (ClsEncryptionSecurity.EncryptDataDouble(prm.SicurezzaPassword, ref tmpPassword, ref tmpkey))
                {
                    prm.SicurezzaPassword = tmpPassword;
                    prm.ConveritaSicurezza = 2;
                }

                prm.NumeroGiorniRecuperoEmailFePassive = NumeroGiorniRecuperoEmailFePassive;
                prm.VersioneComp = VersioneComp;
                prm.VersioneCompDb = VersioneCompDb;
                return prm;
            }
            catch (Exception ex)
            {
                // A null return here is turned into a 0 result by Update's own catch.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Nome software da indicare all'agenzia delle entrate
        /// </summary>
        /// <returns></returns>
        public static string getNomeSoftware()
        {
            // Reloads the full record on each call. A missing record, an empty name or any
            // exception all give "", so one value covers both "not configured" and "could not be
            // read".
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.NomeSoftware))
                {
                    return "";
                }

                return parametri.NomeSoftware;
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Produttore nome software da indicare all'agenzia delle entrate
        /// </summary>
        /// <returns></returns>
        public static string getProduttoSoftware()
        {
            // Same pattern as getNomeSoftware, applied to ProduttoSoftware.
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.ProduttoSoftware))
                {
                    return "";
                }

                return parametri.ProduttoSoftware;
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Indica se è abilitata la creazione delle anteprime.
        /// </summary>
        /// <returns></returns>
        public static bool getControlloAbilitaCreazioneAnteprime()
        {
            // A missing record or an exception gives false even though the property's own default
            // is true, so only a loaded record whose column is "S" yields true.
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AbilitaCreazioneAnteprime;

            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the leading part of the stored Versione as a decimal, or 0 when there is no row
        /// or Versione is null. Which part is kept depends only on the length of the text
        /// Convert.ToString produces: up to 5 characters keeps the first character, and longer
        /// keeps the first two. For example "3.15" (4 characters) gives 3 and "10.015" (6
        /// characters) gives 10. The text follows the current culture, and there is no catch here,
        /// so a conversion error reaches the caller.
        /// </summary>
        public static decimal GetVersionedb()
        {
            decimal risultato = new decimal();
            var valore = string.Empty;
            var prm = Parametri.GetParametriAggiornamento();
            if (prm != null)
            {
                if (prm.Versione != null)
                {
                    valore = Convert.ToString(prm.Versione);

                    if (valore.Length <= 5)
                    {
                        valore = valore.Substring(0, 1);
                    }

                    else
                    {
                        valore = valore.Substring(0, 2);
                    }
                    risultato = Convert.ToDecimal(valore);
                }
            }

            return risultato;
        }

        /// <summary>
        /// Same source as GetVersionedb, but it returns the full text of Versione, or "" when the
        /// row or the value is missing; exceptions are not caught.
        /// </summary>
        public static string GetVersionedbCompleta()
        {
            var risultato = string.Empty;
            var prm = Parametri.GetParametriAggiornamento();
            if (prm != null)
            {
                if (prm.Versione != null)
                {
                    risultato = Convert.ToString(prm.Versione);
                }
            }

            return risultato;
        }

        /// <summary>
        /// Returns 0 for a missing record, a null column and a failure alike, and callers cannot
        /// tell these apart from a stored 0.
        /// </summary>
        public static int getNumeroGiorniRecuperoEmail()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.NumeroGiorniRecuperoEmail == null)
                {
                    return 0;
                }

                return parametri.NumeroGiorniRecuperoEmail.Value;

            }

            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Reads the flag from a fresh load and returns false when the record cannot be obtained.
        /// </summary>
        public static bool getControllaValidazioneXml()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.ControllaValidazioneXml;

            }

            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Mapped in both directions as an "S"/"N" column; getControlloCheckInOut exposes it
        /// without an instance.
        /// </summary>
        private bool _AbilitaCheckInOut;
        public bool AbilitaCheckInOut
        {
            get { return _AbilitaCheckInOut; }
            set { _AbilitaCheckInOut = value; }
        }

        /// <summary>
        /// Reloads the record and returns false when none is available or the load throws.
        /// </summary>
        public static bool getAbilitaActiveDirectory()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AbilitaActiveDirectory;

            }

            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Same reload-or-false pattern, returning AbilitaCheckInOut.
        /// </summary>
        public static bool getControlloCheckInOut()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AbilitaCheckInOut;

            }

            catch
            {
                return false;
            }
        }

        private bool _AbilitaCheckInOutFileGrafici;
        public bool AbilitaCheckInOutFileGrafici
        {
            get { return _AbilitaCheckInOutFileGrafici; }
            set { _AbilitaCheckInOutFileGrafici = value; }
        }

        private bool _AbilitaCheckInOutMantieniTipoFile;
        public bool AbilitaCheckInOutMantieniTipoFile
        {
            get { return _AbilitaCheckInOutMantieniTipoFile; }
            set { _AbilitaCheckInOutMantieniTipoFile = value; }
        }

        /// <summary>
        /// Same reload-or-false pattern, returning AbilitaCheckInOutFileGrafici.
        /// </summary>
        public static bool getControlloCheckInOut_FileGrafici()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AbilitaCheckInOutFileGrafici;

            }

            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Starts as "", but GetRecordParametri copies the column in unchanged, which may be null;
        /// getUrlWsDocEasy turns null and empty back into "".
        /// </summary>
        private string _urlWsDocEasy = "";
        public string urlWsDocEasy
        {
            get { return _urlWsDocEasy; }
            set { _urlWsDocEasy = value; }
        }

        /// <summary>
        /// A null and an empty URL both come back as "", so callers need to test only for an empty
        /// string.
        /// </summary>
        public static string getUrlWsDocEasy()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.urlWsDocEasy))
                {
                    return "";
                }

                return parametri.urlWsDocEasy;
            }
            catch
            {
                return "";
            }
        }

        private string _urlWsDocEasyApi = "";
        public string urlWsDocEasyApi
        {
            get { return _urlWsDocEasyApi; }
            set { _urlWsDocEasyApi = value; }
        }

        /// <summary>
        /// Same null-or-empty-to-"" handling as getUrlWsDocEasy, applied to the API URL.
        /// </summary>
        public static string getUrlWsDocEasyApi()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.urlWsDocEasyApi))
                {
                    return "";
                }

                return parametri.urlWsDocEasyApi;
            }
            catch
            {
                return "";
            }
        }

        private bool _AggiornaStatoDocEasyAutomatico;
        public bool AggiornaStatoDocEasyAutomatico
        {
            get { return _AggiornaStatoDocEasyAutomatico; }
            set { _AggiornaStatoDocEasyAutomatico = value; }
        }

        /// <summary>
        /// Reloads the record and returns false when none is available or the load throws.
        /// </summary>
        public static bool getAggiornaStatoDocEasyAutomatico()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AggiornaStatoDocEasyAutomatico;

            }

            catch
            {
                return false;
            }
        }

        private string _urlWsArancia = string.Empty;
        public string urlWsArancia
        {
            get { return _urlWsArancia; }
            set { _urlWsArancia = value; }
        }

        /// <summary>
        /// The catch returns string.Empty, the same value the "" returns give, so every non-URL
        /// outcome looks the same to the caller.
        /// </summary>
        public static string getUrlWsArancia()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.urlWsArancia))
                {
                    return "";
                }

                return parametri.urlWsArancia;
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        private bool _AggiornaStatoAranciaAutomatico;
        public bool AggiornaStatoAranciaAutomatico
        {
            get { return _AggiornaStatoAranciaAutomatico; }
            set { _AggiornaStatoAranciaAutomatico = value; }
        }

        private string _SicurezzaUtente = string.Empty;
        public string SicurezzaUtente
        {
            get { return _SicurezzaUtente; }
            set { _SicurezzaUtente = value; }
        }

        /// <summary>
        /// Starts empty, but a load copies the column in before deciding whether to decode it, so a
        /// null column leaves this null. A non-empty column is decoded according to
        /// ConveritaSicurezza.
        /// </summary>
        private string _SicurezzaPassword = string.Empty;
        public string SicurezzaPassword
        {
            get { return _SicurezzaPassword; }
            set { _SicurezzaPassword = value; }
        }

        private string _SicurezzaDominio = string.Empty;
        public string SicurezzaDominio
        {
            get { return _SicurezzaDominio; }
            set { _SicurezzaDominio = value; }
        }


        private bool _SicurezzaAbilitata;
        public bool SicurezzaAbilitata
        {
            get { return _SicurezzaAbilitata; }
            set { _SicurezzaAbilitata = value; }
        }

        /// <summary>
        /// True on fresh instances; a load sets it from the column, and
        /// getControlloAbilitaCreazioneAnteprime returns false, not this default, when no record is
        /// loaded.
        /// </summary>
        private bool _AbilitaCreazioneAnteprime = true;
        public bool AbilitaCreazioneAnteprime
        {
            get { return _AbilitaCreazioneAnteprime; }
            set { _AbilitaCreazioneAnteprime = value; }
        }

        private string _CodGruppoProtocollo = "";
        public string CodGruppoProtocollo
        {
            get { return _CodGruppoProtocollo; }
            set { _CodGruppoProtocollo = value; }
        }

        private string _ProduttoSoftware = "";
        public string ProduttoSoftware
        {
            get { return _ProduttoSoftware; }
            set { _ProduttoSoftware = value; }
        }

        private string _NomeSoftware = "";
        public string NomeSoftware
        {
            get { return _NomeSoftware; }
            set { _NomeSoftware = value; }
        }

        private string _CodiceChk = "";
        public string CodiceChk
        {
            get { return _CodiceChk; }
            set { _CodiceChk = value; }
        }

        /// <summary>
        /// Marker for how SicurezzaPassword is stored: 1 and 2 select the two decoders in
        /// GetRecordParametri, and ValorizzaRecordByDB sets it to 2 whenever encoding succeeds.
        /// </summary>
        private int? _ConveritaSicurezza;
        public int? ConveritaSicurezza
        {
            get { return _ConveritaSicurezza; }
            set { _ConveritaSicurezza = value; }
        }

        /// <summary>
        /// Marker for how SmtpPassword is stored, used the same way as ConveritaSicurezza.
        /// </summary>
        private int? _ConveritaSMTP;
        public int? ConveritaSMTP
        {
            get { return _ConveritaSMTP; }
            set { _ConveritaSMTP = value; }
        }

        public string DittaBfCodice { get; set; }

        public string DittaBfDescr { get; set; }

        /// <summary>
        /// Reloads the record and returns false when none is available or the load throws.
        /// </summary>
        public static bool getAbilitaModicheStatoFE()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                return parametri.AbilitaModicheStatoFE;

            }

            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns 0 for a missing record, a null column or a failure, which callers cannot tell
        /// apart from a stored category id 0.
        /// </summary>
        public static int getIdCategoriaNotifichePassive()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.idCategoriaNotifichePassive == null)
                {
                    return 0;
                }

                return parametri.idCategoriaNotifichePassive.Value;

            }

            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Same 0 fallbacks as getIdCategoriaNotifichePassive, applied to idCategoriaFePassive.
        /// </summary>
        public static int getIdCategoriaFePassive()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.idCategoriaFePassive == null)
                {
                    return 0;
                }

                return parametri.idCategoriaFePassive.Value;

            }

            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Same 0 fallbacks, applied to idCategoriaNotifiche.
        /// </summary>
        public static int getIdCategoriaNotifiche()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.idCategoriaNotifiche == null)
                {
                    return 0;
                }

                return parametri.idCategoriaNotifiche.Value;
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Returns the base folder only when it is set and ClsGestoreFiles.EsistenzaCartella
        /// accepts it; otherwise it returns "" and puts a message in errore. errore is assigned
        /// first because an out parameter must be set on every path, including the catch. A missing
        /// record and an empty path produce the same message.
        /// </summary>
        public static string getPathBaseFileIndicizzati(out string errore)
        {
            errore = "";
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }

                if (string.IsNullOrEmpty(parametri.PathBaseFileIndicizzati))
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }

                if (!ClsGestoreFiles.EsistenzaCartella(parametri.PathBaseFileIndicizzati, true))
                {
                    errore = "ATTENZIONE: La cartella impostata come base per i lotti firmati non è più esistente";
                    return "";
                }

                return parametri.PathBaseFileIndicizzati;

            }

            catch (Exception e)
            {
                errore = "ATTENZIONE: errore nella lettura dei dati:" + e.Message;
                return "";
            }
        }

        /// <summary>
        /// Loads the current record, changes only PathBaseFileIndicizzati and saves through Update.
        /// The other settings are therefore written back as just loaded, with both passwords
        /// encoded again. The new folder must pass EsistenzaCartella before anything is written.
        /// True means Update was called.
        /// </summary>
        public static bool setPathBaseFileIndicizzati(string nuovoPath)
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaCartella(nuovoPath, true))
                {
                    return false;
                }

                parametri.PathBaseFileIndicizzati = nuovoPath;
                parametri.Update();

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Runs its checks in a fixed order and stops at the first failure. On failure it sets
        /// focus to the field to select: "CartellaBaseFileIndicizzati", "PathBaseFileIndicizzati",
        /// "CartellaAggiornamenti", "MaxFileIndicizzatiSuCartella", "SogliaCompressione" or
        /// "TopGriglia", or "errore" after an exception. On success focus is string.Empty. The
        /// folder checks read this instance's fields, while the numeric checks take the raw text
        /// the user typed. Each failing check reports its own message through
        /// ClsException.GestException.
        /// </summary>
        public bool ValidaDati(ClsStrutture.enumOperazione operazione, string oldPathFileIndicizzati, string numFileIndicizzati, string soglia, string topGriglia, out string focus)
        {
            try
            {
                // Runs first because it may copy the old path back into _PathBaseFileIndicizzati,
                // and the existence check below must see the restored value.
                if (!ValidaCartellaBaseFileIndicizzati(oldPathFileIndicizzati))
                {
                    focus = "CartellaBaseFileIndicizzati";
                    return false;
                }

                // An empty base path is accepted and skips the existence check. A null one makes
                // Equals throw, which ends in the catch with focus "errore"; the same holds for
                // _CartellaAggiornamenti below.
                if (!_PathBaseFileIndicizzati.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(_PathBaseFileIndicizzati, true))
                    {
                        focus = "PathBaseFileIndicizzati";
                        ClsException.GestException("La cartella " + _PathBaseFileIndicizzati + " non esiste ", enumErrorType.ERRORE, "ValidaDati");
                        return false;
                    }
                }

                // A non-empty update folder must exist (checked with false as the second argument,
                // where the indexed-files path uses true). An empty one is accepted only while
                // AggiornamentiAutomatici is off.
                if (!_CartellaAggiornamenti.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(_CartellaAggiornamenti, false))
                    {
                        focus = "CartellaAggiornamenti";
                        ClsException.GestException("La cartella " + _CartellaAggiornamenti + " non esiste ", enumErrorType.ERRORE, "ValidaDati");
                        return false;
                    }
                }
                else
                {
                    if (AggiornamentiAutomatici)
                    {
                        focus = "CartellaAggiornamenti";
                        ClsException.GestException("Per abilitare l'aggiornamento automatico è necessario valorizzare la cartella Cartella che distribuisce gli aggiornamenti.", enumErrorType.ERRORE, "ValidaDati");
                        return false;
                    }
                }

                // Unlike the threshold and grid checks that follow, this one rejects zero.
                if (!ValidaMaxFileIndicizzatiSuCartella(numFileIndicizzati))
                {
                    focus = "MaxFileIndicizzatiSuCartella";
                    return false;

                }

                if (!ValidazioneSogliaCompressione(soglia))
                {
                    focus = "SogliaCompressione";
                    return false;
                }

                if (!ValidaTopGriglia(topGriglia))
                {
                    focus = "TopGriglia";
                    return false;
                }

                // Reached only when every check has passed.
                focus = string.Empty;

                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                focus = "errore";
                return false;
            }
        }

        /// <summary>
        /// The text must be numeric and not negative.
        /// </summary>
        private bool ValidaTopGriglia(string topGriglia)
        {
            // Zero is accepted. If the text passes IsNumeric but Convert.ToInt32 cannot parse it,
            // for example "3000000000", which is beyond the int range, the exception lands in the
            // catch, is logged with its details, and the result is false.
            try
            {
                if (!ClsFunzioni.IsNumeric(topGriglia))
                {
                    ClsException.GestException("Immettere un valore numerico nel campo max record visibili sulla griglia", enumErrorType.ERRORE, "ValidaTopGriglia");
                    return false;
                }

                else if (Convert.ToInt32(topGriglia) < 0)
                {
                    ClsException.GestException("Immettere un valore maggiore o uguale a zero nel campo max record visibili sulla griglia", enumErrorType.ERRORE, "ValidaTopGriglia");
                    return false;
                }

                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione max record visibili sulla griglia:" + ex.ToString(), enumErrorType.ERRORE, "ValidaTopGriglia");
                return false;
            }
        }

        /// <summary>
        /// The compression threshold must be numeric and not negative.
        /// </summary>
        private bool ValidazioneSogliaCompressione(string numeroImmesso)
        {
            // Same checks and outcomes as ValidaTopGriglia, with messages naming the compression
            // threshold: "0" passes and "-1" fails the second test.
            try
            {
                if (!ClsFunzioni.IsNumeric(numeroImmesso))
                {
                    ClsException.GestException("Immettere un valore numerico nel campo soglia compressione file", enumErrorType.ERRORE, "ValidazioneSogliaCompressione");
                    return false;
                }

                else if (Convert.ToInt32(numeroImmesso) < 0)
                {
                    ClsException.GestException("Immettere un valore maggiore o uguale a zero nel campo soglia compressione file", enumErrorType.ERRORE, "ValidazioneSogliaCompressione");
                    return false;
                }

                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione soglia compressione file:" + ex.ToString(), enumErrorType.ERRORE, "ValidazioneSogliaCompressione");
                return false;
            }
        }

        /// <summary>
        /// Requires a whole number strictly above zero: "0" and "-5" fail the second test and "10"
        /// passes. Text that IsNumeric accepts but Convert.ToInt32 rejects ends in the catch and
        /// returns false.
        /// </summary>
        private bool ValidaMaxFileIndicizzatiSuCartella(string numeroImmesso)
        {
            try
            {
                if (!ClsFunzioni.IsNumeric(numeroImmesso))
                {
                    ClsException.GestException("Immettere un valore numerico nel campo massimo numero di file in cartelle", enumErrorType.ERRORE, "ValidaMaxFileIndicizzatiSuCartella");
                    return false;
                }

                else if (Convert.ToInt32(numeroImmesso) <= 0)
                {
                    ClsException.GestException("Immettere un valore maggiore di zero nel campo massimo numero di file in cartelle", enumErrorType.ERRORE, "ValidaMaxFileIndicizzatiSuCartella");
                    return false;
                }
                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di validazione massimo numero di file in cartella:" + ex.ToString(), enumErrorType.ERRORE, "ValidaMaxFileIndicizzatiSuCartella");
                return false;
            }
        }

        /// <summary>
        /// Refuses to clear the base path. When the new value is empty and the old one is not, it
        /// reports the error and copies the old path back into the field, yet still returns true,
        /// so ValidaDati carries on with the restored value. For example, old "A" and new "" leaves
        /// the field as "A". The old path is compared only when the new one is empty; a null there
        /// throws in Equals, and the catch returns false.
        /// </summary>
        private bool ValidaCartellaBaseFileIndicizzati(string oldPathFileIndicizzati)
        {
            try
            {
                if (_PathBaseFileIndicizzati.Equals(string.Empty) && !oldPathFileIndicizzati.Equals(string.Empty))
                {
                    ClsException.GestException("Non è possibile azzerare la cartella base dei file indicizzati", enumErrorType.ERRORE, "ValidaCartellaBaseFileIndicizzati");
                    _PathBaseFileIndicizzati = oldPathFileIndicizzati;
                }

                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nel controllo valore della cartella base dei file indicizzati:" + ex.ToString(), enumErrorType.ERRORE, "ValidaCartellaBaseFileIndicizzati");
                return false;
            }
        }

        /// <summary>
        /// Returns 0 for a missing record, a null column or a failure, the same as
        /// getNumeroGiorniRecuperoEmail.
        /// </summary>
        public static int getNumeroGiorniRecuperoEmailFePassive()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.NumeroGiorniRecuperoEmailFePassive == null)
                {
                    return 0;
                }

                return parametri.NumeroGiorniRecuperoEmailFePassive.Value;

            }

            catch
            {
                return 0;
            }
        }

        private int? _NumeroGiorniRecuperoEmailFePassive;
        public int? NumeroGiorniRecuperoEmailFePassive
        {
            get { return _NumeroGiorniRecuperoEmailFePassive; }
            set { _NumeroGiorniRecuperoEmailFePassive = value; }
        }
        /// <summary>
        /// Read and written with the rest of the record; getVersioneComp exposes it, while
        /// SetVersioneComp writes through Parametri without going through an instance.
        /// </summary>
        private int? _VersioneComp;
        public int? VersioneComp
        {
            get { return _VersioneComp; }
            set { _VersioneComp = value; }
        }

        private int? _VersioneCompDb;
        public int? VersioneCompDb
        {
            get { return _VersioneCompDb; }
            set { _VersioneCompDb = value; }
        }

        /// <summary>
        /// Reloads the record and returns 0 when it, or VersioneComp, is missing, or when the load
        /// throws.
        /// </summary>
        public static int getVersioneComp()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.VersioneComp == null)
                {
                    return 0;
                }

                return parametri.VersioneComp.Value;

            }

            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Same 0 fallbacks as getVersioneComp, applied to VersioneCompDb.
        /// </summary>
        public static int getVersioneCompDb()
        {
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                if (parametri == null)
                {
                    return 0;
                }

                if (parametri.VersioneCompDb == null)
                {
                    return 0;
                }

                return parametri.VersioneCompDb.Value;

            }

            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// err is set before the try because an out parameter must be assigned on every path.
        /// Parametri.SetVersioneComp then receives it as its own out argument and fills it. An
        /// exception replaces it with the exception text and falls through to the final false.
        /// </summary>
        public static bool SetVersioneComp(int versione, out string err)
        {
            err = string.Empty;
            try
            {
                if (Parametri.SetVersioneComp(versione, out err))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Reads the value straight through Parametri without loading the full record; any
        /// exception becomes string.Empty.
        /// </summary>
        public static string GetCodiceControllo()
        {
            try
            {
                return Parametri.GetCodiceControllo();
            }

            catch
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Same pattern as SetVersioneComp: errore is preset, then filled by
        /// Parametri.SetCodiceControllo or, after an exception, replaced by the exception text
        /// before the method returns false.
        /// </summary>
        public static bool SetCodiceControllo(string codice, out string errore)
        {
            errore = string.Empty;
            try
            {
                if (Parametri.SetCodiceControllo(codice, out errore))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            return false;
        }

        #endregion
    }
}
