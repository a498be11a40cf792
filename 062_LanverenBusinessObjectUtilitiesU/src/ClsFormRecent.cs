/*
 * Collects the text identifiers of the program's forms as public string constants in a static
 * class with no state and no methods, one constant per form. Nearly every value is its constant's
 * name spelled out. The one exception is FORM_PARAMETRI_BARCODE, so code that matches these
 * identifiers as text has to use the values rather than the names. Because the members are const,
 * C# copies each value into every assembly that uses it when that assembly is compiled, so a
 * changed value reaches a caller only after the caller is rebuilt.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Every value in the class is a different string, so each one stands for a single form. A new
    /// constant needs a value no other member has, or the two forms it names could not be told
    /// apart by their identifier.
    /// </summary>
    public static class ClsFormRecent
    {
        /// <summary>costante per specifare form di log</summary>
        public const string FORM_LOGIN = "FORM_LOGIN";
        /// <summary>
        /// Here and below, each value is the constant's name written out unless a comment on the
        /// member says otherwise, so an identifier met as text leads straight back to its constant.
        /// </summary>
        public const string FORM_METADATI = "FORM_METADATI";
        public const string FORM_ALIMENTA_TABELLE_BASE = "FORM_ALIMENTA_TABELLE_BASE";
        public const string FORM_TABELLE_BASE = "FORM_TABELLE_BASE";
        public const string FORM_CATEGORIE = "FORM_CATEGORIE";
        public const string FORM_GRUPPI = "FORM_GRUPPI";
        public const string FORM_DIRITTI_GRUPPI = "FORM_DIRITTI_GRUPPI";
        public const string FORM_DIRITTI_DITTA = "FORM_DIRITTI_DITTA";
        public const string FORM_ASSOCIAZIONE_GRUPPO_UTENTI = "FORM_ASSOCIAZIONE_GRUPPO_UTENTI";
        public const string FORM_UTENTI = "FORM_UTENTI";
        public const string FORM_DITTE = "FORM_DITTE";
        public const string FORM_ASSOCIAZIONE_IMPR_INF = "FORM_ASSOCIAZIONE_IMPR_INF";
        public const string FORM_DIRITTIGRUPPIDITTA = "FORM_DIRITTIGRUPPIDITTA";
        public const string FORM_DIRITTILOTTI = "FORM_DIRITTILOTTI";
        public const string FORM_SELEZIONA = "FORM_SELEZIONA";
        public const string FORM_RICHIEDI_PASSWORD = "FORM_RICHIEDI_PASSWORD";
        /// <summary>
        /// Visualizza Lista estensioni file gestiti nella erogazione del servizio
        /// </summary>
        public const string FORM_TIPI_FILE_GESTITI = "FORM_TIPI_FILE_GESTITI";
        /// <summary>
        /// COLLEGAMENTO UTENTI A CARTELLE DI LAVORO
        /// </summary>
        public const string FORM_CARTELLE_LAVORO_UTENTI = "FORM_CARTELLE_LAVORO_UTENTI";
        /// <summary>
        /// determina il nome del file rinominato dopo la scannerizzazione.
        /// </summary>
        public const string FORM_REGOLANOMEFILE = "FORM_REGOLANOMEFILE";
        public const string FORM_UTENTI_VISIBILITA = "FORM_UTENTI_VISIBILITA";
        /// <summary>
        /// Gestione campi tabella base da visualizzare nell'anagrafica utenti
        /// </summary>
        public const string FORM_SCELTA_CAMPI_TABELLABASE = "FORM_SCELTA_CAMPI_TABELLABASE";
        /// <summary>Gestione campi extra per categoria abilitata</summary>
        public const string FORM_INSERT_CAMPI_EXTRA_CATEGORIA = "FORM_INSERT_CAMPI_EXTRA_CATEGORIA";
        public const string FORM_ASSOCIAZIONE_CATEGORIE = "FORM_ASSOCIAZIONE_CATEGORIE";
        /// <summary>Associazione frammenti barcode a campi extra</summary>
        public const string FORM_BARCODE_MAPPATURA = "FORM_BARCODE_MAPPATURA";
        /// <summary>Form di analisi dati provenienti da gestionale</summary>
        public const string FORM_CONNESSIONEGESTIONALE = "FORM_CONNESSIONEGESTIONALE";
        /// <summary>
        /// FORM_PARAMETRI is the start of FORM_PARAMETRI_ZIP but not of the barcode parameters
        /// value. A test such as StartsWith("FORM_PARAMETRI") therefore finds this form and the ZIP
        /// one and misses FRM_PARAMETRIBARCODE.
        /// </summary>
        public const string FORM_PARAMETRI = "FORM_PARAMETRI";
        /// <summary>
        /// This is the one value that differs from its name: it begins with FRM_ instead of FORM_
        /// and has no underscore between PARAMETRI and BARCODE. Code that builds or compares
        /// identifiers from the constant's name will not meet this value, and changing it changes
        /// the identifier every user of the constant receives.
        /// </summary>
        public const string FORM_PARAMETRI_BARCODE = "FRM_PARAMETRIBARCODE";
        public const string FORM_ASSOCIA_CATEGORIE_OGGETTI = "FORM_ASSOCIA_CATEGORIE_OGGETTI";
        public const string FORM_FORMATO_FOGLI = "FORM_FORMATO_FOGLI";
        public const string FORM_MODULIMACCHINA = "FORM_MODULIMACCHINA";
        public const string FORM_VISUALIZZALOG = "FORM_VISUALIZZALOG";
        public const string FORM_SCHEDULA = "FORM_SCHEDULA";
        public const string FORM_ELABORALINK = "FORM_ELABORALINK";
        public const string FORM_DIFFASSOIACATEGORIELINK = "FORM_DIFFASSOIACATEGORIELINK";
        public const string FORM_TIPOLOGIE_DOCUMENTI = "FORM_TIPOLOGIE_DOCUMENTI";
        public const string FORM_DELEGATI_CONSERVAZIONE = "FORM_DELEGATI_CONSERVAZIONE";
        public const string FORM_CLASSI_RAGGRUPPAMENTO = "FORM_CLASSI_RAGGRUPPAMENTO";
        public const string FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO = "FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO";
        /// <summary>
        /// Three values share the FORM_DITTE_IMPRONTA_INFORMATICA_ stem and all of them start with
        /// FORM_DITTE, so a prefix match on FORM_DITTE takes in four forms while an equality test
        /// takes one.
        /// </summary>
        public const string FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE = "FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE";
        public const string FORM_DITTE_IMPRONTA_INFORMATICA_ASSOCIAZIONE_DELEGATO = "FORM_DITTE_IMPRONTA_INFORMATICA_ASSOCIAZIONE_DELEGATO";
        public const string FORM_AS_LOTTI = "FORM_AS_LOTTI";
        public const string FORM_CAMPI_NOTIFICHE = "FORM_CAMPI_NOTIFICHE";
        public const string FORM_PARAMETRI_ZIP = "FORM_PARAMETRI_ZIP";
        public const string FORM_EXPORT_FILE = "FORM_EXPORT_FILE";
        /// <summary>
        /// Filtri di ricerca estesa sui documenti sfruttando l'attributo recent_d.
        /// </summary>
        public const string FORM_RICERCA_ESTESA = "FORM_RICERCA_ESTESA";
        /// <summary>
        /// FORM_RICERCA_ESTESA, declared just above, is the start of this value and the next one,
        /// so only a whole-string comparison keeps the three apart.
        /// </summary>
        public const string FORM_RICERCA_ESTESA_ELENCO_CATEGORIE = "FORM_RICERCA_ESTESA_ELENCO_CATEGORIE";
        public const string FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO = "FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO";
        public const string FORM_SELEZIONA_VALORE_CAMPO_FILTRO = "FORM_SELEZIONA_VALORE_CAMPO_FILTRO";
        /// <summary>
        /// Selezione profili scanner associati agli utenti
        /// </summary>
        public const string FORM_SELEZIONA_UTENTI_PROFILO_SCANNER = "FORM_SELEZIONA_UTENTI_PROFILO_SCANNER";
        public const string FORM_FILTRO_CATEGORIA_EXPORT = "FORM_FILTRO_CATEGORIA_EXPORT";
        /// <summary>
        /// Eight values begin with FORM_FE_: these seven and FORM_FE_VISUALIZZA_ALLEGATI near the
        /// end of the class. FORM_IMPOSTAZIONI_MAPPATURA_FE_XML has FE inside its name but not that
        /// prefix.
        /// </summary>
        public const string FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE = "FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE";
        public const string FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE = "FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE";
        public const string FORM_FE_CONSOLLE_EDITNOTE = "FORM_FE_CONSOLLE_EDITNOTE";
        public const string FORM_FE_CONSOLLE = "FORM_FE_CONSOLLE";
        public const string FORM_FE_CONSOLLE_NOTIFICHE = "FORM_FE_CONSOLLE_NOTIFICHE";
        public const string FORM_FE_CONSOLLE_VIEW_HTML = "FORM_FE_CONSOLLE_VIEW_HTML";
        public const string FORM_FE_CONSOLLE_FILTRI = "FORM_FE_CONSOLLE_FILTRI";
        /// <summary>
        /// Ten values begin with FORM_WF_: the eight declared together here, plus
        /// FORM_WF_SELEZIONANUOVOFLUSSO and FORM_WF_PERMESSIGRUPPO_ATTIVITA further down. Any list
        /// of the WF_ forms must look past this block.
        /// </summary>
        public const string FORM_WF_MODELLI = "FORM_WF_MODELLI";
        public const string FORM_WF_TASK = "FORM_WF_TASK";
        public const string FORM_WF_CONSOLLE = "FORM_WF_CONSOLLE";
        public const string FORM_WF_ATTIVITA_FASCICOLO = "FORM_WF_ATTIVITA_FASCICOLO";
        public const string FORM_WF_ATTIVITA_EDITNOTE = "FORM_WF_ATTIVITA_EDITNOTE";
        public const string FORM_WF_SELEZIONA_ATTIVITA_LIBERA = "FORM_WF_SELEZIONA_ATTIVITA_LIBERA";
        public const string FORM_WF_CONFERMA_APERTURA_ATTIVITA = "FORM_WF_CONFERMA_APERTURA_ATTIVITA";
        public const string FORM_WF_GESTIONE_TIPO_EMAIL = "FORM_WF_GESTIONE_TIPO_EMAIL";
        /// <summary>
        /// FORM_VISUALIZZATORE is the start of the next three values, so a prefix test on it
        /// matches four forms.
        /// </summary>
        public const string FORM_VISUALIZZATORE = "FORM_VISUALIZZATORE";
        public const string FORM_VISUALIZZATORE_MASSIMIZZATA = "FORM_VISUALIZZATORE_MASSIMIZZATA";
        public const string FORM_VISUALIZZATORE_FILTRO_ALL_CATEGORIE = "FORM_VISUALIZZATORE_FILTRO_ALL_CATEGORIE";
        /// <summary>
        /// ATTRIBUTI XMP
        /// </summary>
        public const string FORM_VISUALIZZATORE_ATTRIBUTI = "FORM_VISUALIZZATORE_ATTRIBUTI";
        public const string FORM_WF_SELEZIONANUOVOFLUSSO = "FORM_WF_SELEZIONANUOVOFLUSSO";

        /// <summary>
        /// Personalizzazioni Archiviazione Massiva
        /// </summary>
        public const string FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI = "FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI";
        /// <summary>
        /// This value and the next share the FORM_ARCHIVIAZIONE_MASSIMA_ stem with the one above.
        /// FORM_ARCHIVIAZIONEMASSIVAXML_IMPOSTAZIONI further down is written without those
        /// underscores and with MASSIVA, so it does not carry that stem.
        /// </summary>
        public const string FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI = "FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI";
        public const string FORM_ARCHIVIAZIONE_MASSIMA_XML = "FORM_ARCHIVIAZIONE_MASSIMA_XML";


        /// <summary>
        /// Personalizzazioni Agg Massivo Tabelle base
        /// </summary>
        public const string FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI = "FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI";
        public const string FORM_ACTIVE_DIRECTORY = "FORM_ACTIVE_DIRECTORY";
        
        public const string FORM_PERSONALIZZAZIONI_PARAMETRI = "FORM_PERSONALIZZAZIONI_PARAMETRI";
        public const string FORM_ARCHIVIAZIONEMASSIVAXML_IMPOSTAZIONI = "FORM_ARCHIVIAZIONEMASSIVAXML_IMPOSTAZIONI";
        public const string FORM_ASSOCIAZIONE_MULTIPLA = "FORM_ASSOCIAZIONE_MULTIPLA";
        public const string FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA = "FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA";
        public const string FORM_LEGAME_TABBASE_OGGETTO_BUS = "FORM_LEGAME_TABBASE_OGGETTO_BUS";
        public const string FORM_VIEWCAMPI_MULTIFILE = "FORM_VIEWCAMPI_MULTIFILE";
        public const string FORM_WF_PERMESSIGRUPPO_ATTIVITA = "FORM_WF_PERMESSIGRUPPO_ATTIVITA";
        public const string FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI = "FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI";
        public const string FORM_ASSOCIATABELLEBASE = "FORM_ASSOCIATABELLEBASE";
        public const string FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA = "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA";
        public const string FORM_LOG_EXPORT_MASSIVO = "FORM_LOG_EXPORT_MASSIVO";
        /// <summary>
        /// FORM_LOG_EXPORT_DOCUMENTI is the start of the two values after it, so it must be
        /// compared whole to tell it from the PATH and DATA forms. All four lines here start with
        /// FORM_LOG_EXPORT_.
        /// </summary>
        public const string FORM_LOG_EXPORT_DOCUMENTI = "FORM_LOG_EXPORT_DOCUMENTI";
        public const string FORM_LOG_EXPORT_DOCUMENTI_PATH = "FORM_LOG_EXPORT_DOCUMENTI_PATH";
        public const string FORM_LOG_EXPORT_DOCUMENTI_DATA = "FORM_LOG_EXPORT_DOCUMENTI_DATA";
        public const string FORM_ALLINEAMENTO_LOTTI_IMPOSTAZIONI = "FORM_ALLINEAMENTO_LOTTI_IMPOSTAZIONI";
        public const string FORM_GET_DOCUMENTI = "FORM_GET_DOCUMENTI";
        /// <summary>
        /// FORM_IMPOSTAZIONI_OUTLOOK begins each of the next four values, and
        /// FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE begins the one after it. A prefix test on the first
        /// therefore matches five forms, and on the fourth it matches two.
        /// </summary>
        public const string FORM_IMPOSTAZIONI_OUTLOOK = "FORM_IMPOSTAZIONI_OUTLOOK";
        public const string FORM_IMPOSTAZIONI_OUTLOOK_DEFAULT = "FORM_IMPOSTAZIONI_OUTLOOK_DEFAULT";
        public const string FORM_IMPOSTAZIONI_OUTLOOK_CAMPI = "FORM_IMPOSTAZIONI_OUTLOOK_CAMPI";
        public const string FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE = "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE";
        public const string FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK = "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK";
        public const string FORM_IMPOSTAZIONI_BACKUP = "FORM_IMPOSTAZIONI_BACKUP";
        public const string FORM_IMPOSTAZIONI_NAVIGAZIONE = "FORM_IMPOSTAZIONI_NAVIGAZIONE";
        public const string FORM_PROTOCOLLO = "FORM_PROTOCOLLO";
        public const string FORM_PACCHETTO_DI_DISTRIBUZIONE = "FORM_PACCHETTO_DI_DISTRIBUZIONE";
        public const string FORM_VISIBILITA_VERIFICATORE = "FORM_VISIBILITA_VERIFICATORE";
        public const string FORM_CONFERMA_AGGIORNAMENTOBUSINESS = "FORM_CONFERMA_AGGIORNAMENTOBUSINESS";
        public const string FORM_IMPOSTAZIONI_MAPPATURA_FE_XML = "FORM_IMPOSTAZIONI_MAPPATURA_FE_XML";
        /// <summary>
        /// Serve per identificare il form di gestione del processo di invio documenti via pec o mail
        /// </summary>
        public const string FORM_IMPOSTAZIONI_PEC_MAIL = "FORM_IMPOSTAZIONI_PEC_MAIL";
        /// <summary>
        /// FORM_IMPOSTAZIONI_PEC_MAIL, above, is the start of this value, so the two forms differ
        /// only by the _GEST suffix.
        /// </summary>
        public const string FORM_IMPOSTAZIONI_PEC_MAIL_GEST= "FORM_IMPOSTAZIONI_PEC_MAIL_GEST";
        public const string FORM_IMPOSTAZIONI_GDPR = "FORM_IMPOSTAZIONI_GDPR";
        public const string FORM_LOG_GDPR = "FORM_LOG_GDPR";
        public const string FORM_MANAGER = "FORM_MANAGER";
        public const string FORM_DOCUMENTI_IN_VISONE_ASSEGNA = "FORM_DOCUMENTI_IN_VISONE_ASSEGNA";
        public const string FORM_DOCUMENTI_IN_VISONE_VISUALIZZA = "FORM_DOCUMENTI_IN_VISONE_VISUALIZZA";
        public const string FORM_RIEPILOGO_DATI_CONSERVAZIONE = "FORM_RIEPILOGO_DATI_CONSERVAZIONE";
        public const string FORM_UTENTE_MODULI_LICENZA = "FORM_UTENTE_MODULI_LICENZA";
        public const string FORM_UTENTE_ACCESSO_RAPIDO = "FORM_UTENTE_ACCESSO_RAPIDO";
        public const string FORM_RICERCA_DOCUMENTI = "FORM_RICERCA_DOCUMENTI";
        //Form di ricerca dinamica
        public const string FORM_FILTRO_DINAMICO = "FORM_FILTRO_DINAMICO";
        /// <summary>
        /// Despite OUTLOOK in its name, this value does not start with FORM_IMPOSTAZIONI_OUTLOOK,
        /// so it falls outside that group's prefix.
        /// </summary>
        public const string FORM_FILTRO_OUTLOOK_ADDIN = "FORM_FILTRO_OUTLOOK_ADDIN";
        public const string FORM_MAGIC_NUMBER = "FORM_MAGIC_NUMBER";
        ///Form di visulizzazione allegati delle fatture
        public const string FORM_FE_VISUALIZZA_ALLEGATI = "FORM_FE_VISUALIZZA_ALLEGATI";

        /// <summary>Form di visulizzazione filtri avanzati per la ricerca dei fascicoli</summary>
        public const string FORM_RICERCA_FASCICOLO = "FORM_RICERCA_FASCICOLO";

        /// <summary>
        /// Declaration order has no effect on const values, so a new identifier can be added
        /// anywhere in the class as long as its value is new.
        /// </summary>
        public const string FORM_WATERMARK = "FORM_WATERMARK";
    }
}
