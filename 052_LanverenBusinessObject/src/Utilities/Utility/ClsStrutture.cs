/*
 * Collects the enumerations and small value types that the program's parts pass to each other,
 * plus one helper that turns an enum value into display text. Many enums give one number several
 * names by setting a member equal to another, and the compiler resolves the whole chain. So
 * SOLOWARNING, Standard and Gui are all 18 and compare equal to WINDOWS, and a switch may list
 * only one of them. Prefisso does the same for strings: its aliases are shared instances rather
 * than shared numbers.
 */
using System;
using System.ComponentModel;
using System.Reflection;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Strutture comuni: gli enumeratori condivisi da tutte le parti del programma.
    /// Dove un chiamante usa un'altra grafia di un membro, quella grafia vale come lo stesso valore.
    /// </summary>
    public class ClsStrutture
    {
        /// <summary>
        /// Every member in these enums has a written number, so a new member needs a number of its
        /// own; reusing a number makes it an alias of the member that already has it.
        /// </summary>
        public enum CampiBase
        {
            CodiceDitta = 0,
            IdCampo = 1,
        }

        /// <summary>
        /// default(FormChiamante), the value of an unset field of this type, is Archive (0).
        /// </summary>
        public enum FormChiamante
        {
            Archive = 0,
            A = 1,
            Sdk = 2,
            WorkFlow = 3,
            IndicizzazioneWorkFlow = 4,
            FRM_RICERCA_ESTESA_DETTAGLIO_FILTRO = 5,
            Ricerca = 6,
            VISUALIZZATORE = 7,
            DA_RICERCA_ESTESA = 8,
            FORM_ASLOTTI = 9,
            FORM_FASCICOLO = 10,
            frm_SAL_DocEasy = 11,
        }

        /// <summary>
        /// Prefisso del nome delle tabelle dinamiche: il testo di ogni membro (ToString, o unito a una stringa) è quello che
        /// precede la descrizione nel nome della tabella. Fascicoli, Categoria, Cat e DATIDINAMICI sono la tabella della
        /// categoria (P_), Tabelle e TabellaBase quella della tabella base (T_).
        /// </summary>
        public sealed class Prefisso
        {
            private readonly string testo;
            /// <summary>
            /// The constructor is private, so the static fields below are the only instances and
            /// callers pick one rather than build a prefix from text.
            /// </summary>
            private Prefisso(string testo) { this.testo = testo; }
            public override string ToString() { return testo; }

            /// <summary>
            /// Static initializers run in the order they are written, so these fields are set
            /// before the aliases on the next line read them; moving the aliases above this line
            /// would leave them null.
            /// </summary>
            public static readonly Prefisso P_ = new Prefisso("P_"), PAGINE = new Prefisso("PAGINE"), P = new Prefisso("P"), B = new Prefisso("B"),
                T_ = new Prefisso("T_"), TD_ = new Prefisso("TD_"), TB_ = new Prefisso("TB_"), Tabella = new Prefisso("Tabella"), _BF_ = new Prefisso("_BF_");
            /// <summary>
            /// Each alias holds the same object as its target, so Prefisso.Cat == Prefisso.P_ is
            /// true; the class overrides neither Equals nor ==, so that test compares references.
            /// </summary>
            public static readonly Prefisso Fascicoli = P_, Categoria = P_, Cat = P_, DATIDINAMICI = P_, Tabelle = T_, TabellaBase = T_;
        }

        public enum TipoLog
        {
            Normale = 0,
            Admin = 1,
            SoloDisabilitati = 2,
            SoloAmministratori = 3,
            TutteleAttivita = 4,
        }

        public enum enumDirezioni
        {
            Su = 0,
            SpostaSu = 1,
            Alto = 2,
            Basso = 3,
        }

        /// <summary>
        /// Each event has its own number from 0 to 17 and there are no aliases, so names that read
        /// alike stay apart: visualizza is 0 but VISUALIZZAZIONE is 8, and stampato is 4 but Stampa
        /// is 16.
        /// </summary>
        public enum enumEventoLog
        {
            visualizza = 0,
            inserito = 1,
            modificato = 2,
            cancellato = 3,
            stampato = 4,
            esportazione = 5,
            accesso_negato = 6,
            accessso_al_database = 7,
            VISUALIZZAZIONE = 8,
            FIRMA_DIGITALE = 9,
            DocumentoNuovoCrempa = 10,
            DocumentoModificato = 11,
            Cancellazione = 12,
            EstrazioneFile = 13,
            Uscita_dal_programma = 14,
            VistaFileXSL_FatturaElettronica = 15,
            Stampa = 16,
            FileEsportato = 17,
        }

        /// <summary>
        /// NESSUNA_NOTA (0) and Nessuna (4) are separate values, so a test for one does not match
        /// the other.
        /// </summary>
        public enum enumEventoLogNote
        {
            NESSUNA_NOTA = 0,
            FIRMA_AGGIORNATA = 1,
            VisualizzaCancella = 2,
            AggiornaDocEasy = 3,
            Nessuna = 4,
            DettaglioDocumento = 5,
        }

        public enum enumFlagBrowseForFile
        {
            FILES = 0,
        }

        /// <summary>
        /// A member may name one declared later, as SOLOWARNING takes WINDOWS's 18. No member is 0,
        /// so default(enumMessaggeType) has no name and prints as "0".
        /// </summary>
        public enum enumMessaggeType
        {
            SOLOWARNING = WINDOWS, // 002 BFLive's settings window shows its warnings
            Standard = WINDOWS, // 010 FEGateway's settings window shows its messages
            // Shown in a window, as WINDOWS (the login and the main window set these before a message).
            MessageBox = WINDOWS,
            MB_Windows = 3,
            ControlloValore = DB, // the silent runs (AggiornaDatabase /s) read the messages back from the list, as DB keeps them
            Gui = WINDOWS, // 033's interactive run
            Testuale = FILE, // 033's batch run writes to the log file it creates
            Batch = 7,
            Interattiva = 8,
            LogSoloFile = FILE, // written to the log file only (035's argument-count message, 038's log)
            PopUp = 10,
            Log = 11,
            Notifica = FILE,
            /// <summary>
            /// Testuale, LogSoloFile, Notifica, G and file all resolve to this 13, so a handler
            /// that checks FILE also handles each of them.
            /// </summary>
            FILE = 13,
            Visibile = WINDOWS,
            EsceptionEvent = 15,
            FinestraErrori = 16,
            NoInterface = 17,
            /// <summary>
            /// SOLOWARNING, Standard, MessageBox, Gui and Visibile all equal 18 through this
            /// member; ToString on any of them gives one of these names, and .NET does not fix
            /// which one.
            /// </summary>
            WINDOWS = 18,
            DB = 19,
            UTENTE = 20,
            CodiceHtml = 21,
            Nulla = 22,
            G = FILE, // the archiving runs' per-file log lines (ClsArchiviazioneMassiva)
            A = DB, // kept in the list, read back as the last error's description
            MessageBoxOnError = 25,
            Nothing = 26,
            showInStack = 27,
            NoMessaggio = 28,
            Nessuno = 29,
            INFO = 30,
            JavaScript = 31,
            Tray = 32,
            DatabaseError = 33,
            modAllierta = 34,
            NoMsg = 35,
            FormBox = 36,
            Silent = 37,
            Normale = 38,
            ErroreValidazione = 39,
            ErroreCompleto = 40,
            CONSOLELOG = 41,
            Inline = 42,
            Gestisci = 43,
            StautsBar = 44,
            TextBox = 45,
            FINALMESSAGE = 46,
            CICLEMESSAGE = 47,
            ShowWithTimeStampNotClear = 48,
            Conferma = 49,
            Stack = 50,
            MSG = 51,
            enMsgConsolle = 52,
            NoPopup = 53,
            OggettoConSolaDescrizioneSDK = 54,
            /// <summary>
            /// LOG and file differ from Log and FILE only in case and carry the same numbers, 11
            /// and 13.
            /// </summary>
            LOG = Log,
            file = FILE,
        }

        /// <summary>
        /// Aliases are resolved in full, so NSO goes through NsoMod to SopPortDistribDigitali and
        /// is 30. The numbers 3, 12, 13 and 15 to 19 have no member of their own, because the
        /// members in those places take other members' values.
        /// </summary>
        public enum enumModuli
        {
            BASE = 0,
            ARCH_SUP = 1,
            ARCH_SOST = 2,
            MAIL_MAN = AddInOutlook, // mail: "Integrazione con MS Outlook e E-Mail Integrata"
            PEC_MAN = 4,
            DATASYNCH = 5,
            WORKFLOW = 6,
            FEXWEB = 7,
            LINKDIFF = 8,
            ModuloAnagrafiche = 9,
            ModuloDifferito = 10,
            ADMIN_BF = 11,
            SistemAteco = ModuloBase, // 033's "Archiviazione Tabella di base"
            CompensiINAIL = Business, // 033's "verifica modulo business"
            /// <summary>
            /// CompensiINAIL and IntegrazioneBusiness resolve to this 14, so a check for Business
            /// also passes for them.
            /// </summary>
            Business = 14,
            ArchBarcode = ModuloBase, // archiving by barcode
            IntegrazioneBusiness = Business, // "BF10 (Integrazione Business)"
            Archiviazione = ModuloBase, // archiving: "Modulo Base"
            BusinessFile = ModuloBase, // the program's base module
            ArchiviazionePec = AddInOutlook, // mail archiving
            ArchivioFatturazioneElettronica = 20,
            GDPR_Privacy = 21,
            GESTIONE_BAK_UTENTI = 22,
            Visualizzatore = 23,
            /// <summary>
            /// SistemAteco, ArchBarcode, Archiviazione and BusinessFile all resolve to this 24;
            /// MAIL_MAN and ArchiviazionePec resolve to AddInOutlook's 25.
            /// </summary>
            ModuloBase = 24,
            AddInOutlook = 25,
            FirmaDigitale = 26,
            FatturaElettronicaActive = 27,
            WorkflowDocumentale = 28,
            Intermediari = 29,
            SopPortDistribDigitali = 30,
            BFModuloAppServer = 31,
            GestConsFE = 32,
            GestioneFEBundle = 33,
            Nessuno = 34,
            /// <summary>
            /// Names that read alike are separate modules unless one is written equal to the other.
            /// ARCHIVIAZIONE_SOSTITUTIVA (35) is not ARCH_SOST (2), and GDPR (44) is not
            /// GDPR_Privacy (21).
            /// </summary>
            ARCHIVIAZIONE_SOSTITUTIVA = 35,
            ModuloFirmaDigitale = 36,
            GestioneLotti = 37,
            ArchiviazioneMultifile = 38,
            Protocollo = 39,
            MODULO_DOCUMENTALE = 40,
            MODULO_WEB = 41,
            GFD_FirmaDigitale = 42,
            GestioneFascicolo = 43,
            GDPR = 44,
            BF = 45,
            BP = 46,
            MENUConservazioneIndipendente = 47,
            WFL = 48,
            E_DocEASY = 49,
            BF_FIRMA_DIGITALE = 50,
            Fascicoli = 51,
            Conservazione = 52,
            GestDocAlmeniGDPR = 53,
            NextStorageOnlineFatture = 54,
            BfilePortable = 55,
            FacilityReports = 56,
            BClientWeb = 57,
            FullText = 58,
            Documenti = 59,
            Gestionale = 60,
            Digital_Sign = 61,
            FattureElettroniche = 62,
            UAP_BusinessXML = 63,
            BF01 = 64,
            BF04 = 65,
            Admin = 66,
            BusinessFileDocument = 67,
            ProtocolloInformatico = 68,
            GalraRioRecuperi = 69,
            FirmaQualificataArchivio = 70,
            FirmaQualificataProtocollo = 71,
            FirmaQualificataProtocolloNODES = 72,
            ProtocolloPec = 73,
            SICUREZZAESTESA = 74,
            ParamIntegrBus = 75,
            Worklist = 76,
            PredicatedCoding = 77,
            Archivi_Studio_Risonanza = 78,
            Archivi_Conservazione_Piano_Conservazione = 79,
            ArchiviNC_PianoConservazione = 80,
            ArchiviNC_Archiviazione = 81,
            Configurazioni = 82,
            MODENTE = 83,
            Framework = 84,
            ModuloAmministrazione = 85,
            TabelleBaseCollegamentoGestionale = 86,
            FattElPE = 87,
            GestioneDocumentaleLight = 88,
            FatturaElettronicaAttiva = 89,
            FatturaElettronicaAttivaCliente = 90,
            SOSTITUTIVA_GESDOC = 91,
            GestioneFatture = 92,
            GestioneAssociazioneDoc = 93,
            Documento = 94,
            Lotti = 95,
            GestDocEasy = 96,
            Firma = 97,
            modulo_docEasy = 98,
            MR_BusinessFilePlus = 99,
            ENTERPRISE_SUITE = 100,
            VENDITE = 101,
            NsoMod = SopPortDistribDigitali, // "Console NSO"
            BundleArchAutom94Mod = GestConsFE, // BF94
            BundleArchAutom96Mod = GestioneFEBundle, // BF96
            SicurezzaEstesa = SICUREZZAESTESA,
            NSO = NsoMod,
        }

        /// <summary>
        /// CATEGORIE and categorie are Categorie (4), while Categoria is 0. Likewise fascicoli is
        /// FASCICOLI (5) but Fascicolo is 2, and tabelleDiBase is TabelleDiBase (3) but
        /// TABELLA_BASE is 6.
        /// </summary>
        public enum enumOggettiPerDiritti
        {
            Categoria = 0,
            Tabella = 1,
            Fascicolo = 2,
            TabelleDiBase = 3,
            Categorie = 4,
            FASCICOLI = 5,
            TABELLA_BASE = 6,
            CATEGORIE = Categorie,
            categorie = Categorie,
            fascicoli = FASCICOLI,
            tabelleDiBase = TabelleDiBase,
        }

        /// <summary>
        /// Inserimento, Nuovo, INSERIMENTO and NUOVO are all 0, but Insert is 6, so a value set as
        /// Insert fails a test for Inserimento. Likewise Update is 7, not Modifica's 1, and
        /// Eliminazione is 8, not CANCELLAZIONE's 3. No member is 4 or 9.
        /// </summary>
        public enum enumOperazione
        {
            Inserimento = 0,
            Modifica = 1,
            Copia = 2,
            CANCELLAZIONE = 3,
            CAT_ELIMINA = CANCELLAZIONE,
            NOPERAZIONE = 5,
            Insert = 6,
            Update = 7,
            Eliminazione = 8,
            Nuovo = Inserimento,
            ASSOCIA = 10,
            INSERIMENTO = Inserimento,
            MODIFICA = Modifica,
            NUOVO = Nuovo,
            insert = Insert,
            update = Update,
        }

        /// <summary>
        /// Many names resolve to SCRITTURA (14), among them TOTALE, ControlloCompleto, Write,
        /// Modifica and AutorizzazioneConPaternita. They do not equal FullControl (1),
        /// ControlloTotale (3) or completo (17), so a test against FullControl fails for a value
        /// set as TOTALE.
        /// </summary>
        public enum enumPermessi
        {
            ReadWrite = 0,
            FullControl = 1,
            LetturaAssociata = 2,
            ControlloTotale = 3,
            Administrator = 4,
            Tutti = 5,
            Fascicolo = 6,
            Nessuno = 7,
            modifica = SCRITTURA,
            copia = 9,
            LETTURA = 10,
            varianti = 11,
            ModificaSenzaCancella = 12,
            SoloLettura = 13,
            SCRITTURA = 14,
            NEGATO = 15,
            CopiaFILE = 16,
            completo = 17,
            AMMINISTRATORE = 18,
            AutorizzazioneConPaternita = SCRITTURA,
            /// <summary>
            /// Vietato shares NEGATO's 15. Nessuno (7), NessunAccesso (27), NESSUN_PERMESSO (38)
            /// and NoPermessi (40) are each separate values.
            /// </summary>
            Vietato = NEGATO,
            TOTALE = SCRITTURA,
            Scrive = SCRITTURA,
            Execute = 23,
            ControlloCompleto = SCRITTURA,
            Proprietario = 25,
            Gestione = 26,
            NessunAccesso = 27,
            ConLettura = 28,
            ConScrittura = 29,
            SoloPropri = 30,
            Base = 31,
            Esteso = 32,
            Write = SCRITTURA,
            Nothing = 34,
            LETTURA_COPIA_FILE = 35,
            SCRITTURA_LETTURAProprieta = 36,
            SCRITTURA_LETTURA = 37,
            NESSUN_PERMESSO = 38,
            FUL = 39,
            NoPermessi = 40,
            FC_Leggere = 41,
            FC_Eseguire = 42,
            READ_ONLY = 43,
            VISUALIZZAZIONE = 44,
            Lettura = LETTURA,
            Modifica = modifica,
            NESSUNO = Nessuno,
            Scrittura = SCRITTURA,
            gestione = Gestione,
            lettura = LETTURA,
            nessuno = Nessuno,
            scrittura = SCRITTURA,
        }

        public enum enumProvenienzaAlimentaTabelleBase
        {
            Gestione = 0,
            Documenti = 1,
        }

        public enum enumProvenienzaChiamataDirittiLotti
        {
            GRUPPO_GRID = 0,
        }

        /// <summary>
        /// Ditte and its alias ditte are 3.
        /// </summary>
        public enum enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie
        {
            Ditta = 0,
            Gruppo = 1,
            Gruppi = 2,
            Ditte = 3,
            GruppidaTabellebase = 4,
            DitteDaTabellebase = 5,
            FORM_GRUPPI = 6,
            ditte = Ditte,
        }

        /// <summary>
        /// The same names carry other numbers here: ditte is its own member (2) and Ditta is 1. A
        /// cast from enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie keeps the number, not
        /// the name, so its ditte (3) becomes FORM_GRUPPI.
        /// </summary>
        public enum enumProvenienzaChiamataMascheraDirittiGruppiDitte
        {
            Gruppo = 0,
            Ditta = 1,
            ditte = 2,
            FORM_GRUPPI = 3,
        }

        public enum enumProvenienzaFormAssociazioneGruppi
        {
            Gruppi = 0,
            Utenti = 1,
            FORM_GRUPPO = 2,
            FrmUtenti = 3,
        }

        public enum enumProvenienzaFormRichiestaPassword
        {
            Categoria = 0,
            ConnessionePropsBF = 1,
            ditte = 2,
            FrmUtenti = 3,
            canc = 4,
            BT_OGGETTI = 5,
            CancellazioneMassiva = 6,
            ApriLottiFirmati = 7,
        }

        /// <summary>
        /// The first two members alias DUPLICA_OGGETTO (8) and AZIENDA (7), declared below. No
        /// member is 0 or 1, so the default value has no name. Gruppo is GRUPPO (3), not
        /// GRUPPO_DA_GRUPPO (6).
        /// </summary>
        public enum enumProvenienzaFormSeleziona
        {
            DuplicaAssocCategoriaOggetti = DUPLICA_OGGETTO,
            DuplicaAziendeOggetto = AZIENDA,
            Utenti = 2,
            GRUPPO = 3,
            UTENTE = 4,
            MODELLO_UTENTE = 5,
            GRUPPO_DA_GRUPPO = 6,
            AZIENDA = 7,
            DUPLICA_OGGETTO = 8,
            TipiFileGestiti = 9,
            btn_NuovoPerConfigCateg = 10,
            btn_PropagaNuovaImpostOggett = 11,
            Gruppo = GRUPPO,
        }

        /// <summary>
        /// No member is 4: DOCUMENTI stands where 4 would fall but takes Categoria's 2.
        /// </summary>
        public enum enumProvenienzaZoom
        {
            Generico = 0,
            Griglia = 1,
            Categoria = 2,
            TabellaBase = 3,
            // The viewer opens the filter of its category's documents with it (frmFiltroDinamico reads a category).
            DOCUMENTI = Categoria,
            Fascicolo_Browser = 5,
        }

        /// <summary>
        /// NonEsistente, InviatoAFtp and NR carry no Description, so GetDescriptionFromEnumValue
        /// returns their names, such as "NR"; Chiuso gives "C" and Firmato gives "F".
        /// </summary>
        public enum enumStatoLotto
        {
            NonEsistente = 0,
            // Description: the letter the lot header stores in Stato (ClsASLottiTestata).
            [Description("A")] Aperto = 1,
            [Description("C")] Chiuso = 2,
            InviatoAFtp = 3,
            NR = 4,
            [Description("F")] Firmato = 5,
            APERTO = Aperto,
        }

        /// <summary>
        /// Whether the users are told of the documents in view of a category (its NotificheUtenti).
        /// </summary>
        public enum TipoNotificheVisione
        {
            /// <summary>
            /// GetDescriptionFromEnumValue(TipoNotificheVisione.Utenti) returns "Notifica agli
            /// utenti", while ToString returns "Utenti".
            /// </summary>
            [Description("Nessuna notifica")] Nessuna = 0,
            [Description("Notifica agli utenti")] Utenti = 1,
        }

        public enum enumTipoCancellazione
        {
            Cancellazione_Storico = 0,
            NonCancellare = 1,
            Cancellare = 2,
            Fisica = 3,
            Agli_stati_definitivi = 4,
            MAI = 5,
            Batch = 6,
            RevisioniTutte = 7,
            SoloRevisioneCorrente = 8,
            Chiedi = 9,
            multipla = 10,
            semplice = 11,
            AUTOMATICO = 12,
        }

        /// <summary>
        /// Categoria is categoriaUII (1), not CategoriaFascicolo (2) or categoriaTabellaDiBase (0).
        /// No member is 3.
        /// </summary>
        public enum enumTipoDiOggetto
        {
            categoriaTabellaDiBase = 0,
            categoriaUII = 1,
            CategoriaFascicolo = 2,
            Categoria = categoriaUII,
            Documento = 4,
            ENTITY = 5,
        }

        public enum enumTipoProgramma
        {
            StandAlone_Esterno = 0,
            windows = 1,
        }

        /// <summary>
        /// BatchProfilo takes ProgramSetup's 0, so no member holds 22 and the two sources cannot be
        /// told apart by value. login is Login's 17.
        /// </summary>
        public enum enumTipoProvenienzaLog
        {
            ProgramSetup = 0,
            ExternalEXE = 1,
            BF = 2,
            ROBOT_DIFFERITO = 3,
            UTENTE_INTERATTIVO = 4,
            DA_DESKTOP_A_DB = 5,
            Install = 6,
            gui = 7,
            batch = 8,
            Schedulatore = 9,
            ProgrammaView = 10,
            ProgrammaBatch = 11,
            Frontend = 12,
            Schedulazione = 13,
            ConsoleExe = 14,
            TipoEXE = 15,
            Accesso = 16,
            Login = 17,
            LogFile = 18,
            Desktop = 19,
            BtnChiudiClick_frmarchiviabarcode = 20,
            ArchiviaBarcode_StopSchedulazioneAvanzata = 21,
            BatchProfilo = ProgramSetup, // 001's batch run from a parameters file with its profile
            Framework = 23,
            MAIN = 24,
            CMD_OpenDocument = 25,
            FromCommandLine = 26,
            Solo = 27,
            Enterprice_Suite_Desktop = 28,
            SDK = 29, // the integration SDK (058) logging in for the program that drives it
            login = Login,
        }

        public enum enumTipoScollegamento
        {
            svuotaCartellaScollegamentoPrimaScollegamento = 0,
            CancellaRecord = 1,
            Cancellazione = 2,
            Deassociazione = 3,
        }

        public enum enumTipoStringaDaValori
        {
            STRINGA_SQL_INSERT_CAMPI_GESTIONALE = 0,
            STRINGA_NULL_PER_UPDATE = 1,
            STRINGA_SQL_SELECT_WHERE_CAMPO = 2,
            STRINGA_SQL_INSERT_VALORI_SENZA_ID = 3,
        }

        /// <summary>
        /// IDCampo is RC's 1, and no member holds 8.
        /// </summary>
        public enum enumTipologiaProgressivo
        {
            Categorie = 0,
            RC = 1,
            RT = 2,
            T = 3,
            C = 4,
            F = 5,
            B = 6,
            L = 7,
            IDCampo = RC,
            BUS_SALVATAGGIODOC = 9,
        }

        /// <summary>
        /// Valori del flag Versioning della testata categoria (gestione delle revisioni).
        /// </summary>
        public enum Versioning
        {
            /// <summary>
            /// With no written numbers, S is 0 and N is 1 by position, and reordering them swaps
            /// the values. ToString gives "S" or "N", the same text as ClsStringhe.Esito.S and .N.
            /// </summary>
            S,
            N,
        }

        /// <summary>
        /// Coppia gruppo/tabella di base: due coppie con gli stessi codici sono uguali.
        /// </summary>
        public class clsGruppoTabella
        {
            /// <summary>
            /// Both codes feed Equals and GetHashCode, so changing one after the pair is stored in
            /// a HashSet or as a Dictionary key leaves it under its old hash, where lookups no
            /// longer find it.
            /// </summary>
            public int CodGruppo { get; set; }
            public int CodTabella { get; set; }

            public override bool Equals(object obj)
            {
                // as gives null for null or for another type, so those comparisons return false
                // instead of throwing.
                clsGruppoTabella altro = obj as clsGruppoTabella;
                return altro != null && altro.CodGruppo == CodGruppo && altro.CodTabella == CodTabella;
            }

            public override int GetHashCode()
            {
                // * binds before ^, so this is (CodGruppo * 397) ^ CodTabella; group 1 with table
                // 2 gives 397 ^ 2 = 399. Unless the build turns on overflow checking, overflow
                // wraps without error. Equal pairs always get equal hashes.
                return CodGruppo * 397 ^ CodTabella;
            }
        }

        /// <summary>
        /// Dati dell'accesso riuscito (utente, ditta), come la login li rende ai chiamanti.
        /// </summary>
        public struct DatiIniziali
        {
            /// <summary>
            /// Assigning the struct copies all four fields; an unset instance has null strings and
            /// bAmministratore false.
            /// </summary>
            public string Login;
            public string CodiceDitta;
            public string NomeDitta;
            public bool bAmministratore;
        }

        /// <summary>
        /// Restituisce il testo dell'attributo Description del valore, o il suo nome se non ne ha.
        /// </summary>
        public static string GetDescriptionFromEnumValue(Enum value)
        {
            // A null argument gives an empty string rather than an exception.
            if (value == null) return string.Empty;
            // For a defined value, ToString gives the member's name and GetField finds the field
            // that carries the attribute. For an undefined number such as (enumStatoLotto)9,
            // ToString gives "9" and GetField returns null.
            FieldInfo campo = value.GetType().GetField(value.ToString());
            if (campo != null)
            {
                DescriptionAttribute attr = Attribute.GetCustomAttribute(campo, typeof(DescriptionAttribute)) as DescriptionAttribute;
                if (attr != null) return attr.Description;
            }
            // Members without a Description fall back to their name, and undefined values to their
            // number as text.
            return value.ToString();
        }
    }
}
