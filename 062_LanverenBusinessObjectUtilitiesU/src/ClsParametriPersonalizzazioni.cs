/*
 * Names the configurable settings by number and reads one of them as a number. The enum Paramtri
 * gives each setting a fixed integer. RecuperaValoreNumerico passes the chosen member, with
 * ClsFramework.CodiceDitta and ClsFramework.Login, to ClsElencoParametriValori.GetValore and
 * converts the returned text to a double. Company code and login are read at each call, so the
 * value obtained depends on what those two hold at that moment.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ClsParametriPersonalizzazioni
    {
        /// <summary>
        /// A setting is known by its number. Every member has an explicit value, and a member that
        /// reuses another's number, as the aliases below do, is the same setting under a second
        /// name. Numbers 3, 21, 23, 39 to 41, 45 and 55 are unassigned, and 122 is the highest. For
        /// a number shared by two names, Enum.ToString may return either name.
        /// </summary>
        public enum Paramtri
        {
            PATH_BARCODE_SPEZZAFILE = 1,
            PATH_BARCODE_LAVORO = 2,
            LOG_BARCODE_UNICO = 4,
            CATEGORIA_DEFAULT_ALLEGATI_OUTLOOK = 5,
            CATEGORIA_DEFAULT_IMPEGNI_CLIENTI_OUTLOOK = 6,
            CATEGORIA_DEFAULT_CRM_OFFERTE_OUTLOOK = 7,
            PATH_ARCHIVIAZIONEXML_XML = 8,
            PATH_ARCHIVIAZIONEXML_PDF = 9,
            PATH_ARCHIVIAZIONEXML_LAVORO = 10,
            DATA_DEFAULT_FASCICOLI_NOW = 11,
            DOCUMENTI_VIEW_LISTA_ULTIMOINSERITO = 12,
            DOCUMENTI_VIEW_FILTRO_AUTOMATICO = 13,
            CATEGORIA_DEFAULT_INTEGRAZIONE_BUSINESS = 14,
            BARCODE_GENERAZIONE_CARTELLE_VUOTE = 15,
            SCANNER_MESSAGGIO_CONFERMA_ARCHIVIAZIONE = 16,
            MULTIFILE_FILTRO_CHIUSURA_AUTOMATICA = 17,
            MULTIFILE_VISUALIZZAZIONE_TABELLE_BASE_ALLINEATE = 18,
            LOG_EXPORT_MASSIVO = 19,
            FILTRO_DOCUMENTI_LARGHEZZA_TEXT = 20,
            FILTRO_DOCUMENTI_MULTIFILE_OR_TABELLE_BASE = 22,
            ASSOCIAZIONE_MULTIFILE_VISUALIZZAZIONE_DEFAULT = 24,
            DOCUMENTI_APRI_CON_PROGRAMMA = 25,
            RICERCA_ESTESA_VIS_RIGHE_ZERO = 26,
            DOCUMENTI_INS_MULTIFILE_DIS_MESSAGGIO = 27,
            SALVATAGGIO_AUTOMATICO_DOPO_SCANNERIZZAZIONE = 28,
            TIPIDOC_CONSOLE_FATT_ELETTR_SEMPL = 29,
            LOGCOMPLETOARCHIVIAZIONELOTTI = 30,
            LOG_OUTLOOK_ADDIN=31,
            /// <summary>
            /// This member is declared ahead of 32 and 33. Only the assigned numbers matter, so the
            /// order changes nothing.
            /// </summary>
            MANTIENIFILE_ATTIVO=34,
            FENBERIA_FILE_BYTE_SIZE=32,
            PATH_APPOGGIO_UTENTE=33,
            NUMERO_RECORD_IN_SPEZZA_LOTTO=35,
            LOTTO_ANNO_DOCUMENTO_SCARTO_ANNOLOTTO=36,
            LOTTO_TIME_OUT_RICHIESTA_RDV=37,
            OUTLOOK_AGGIUNGI_CLIENTI_FORNITORI_LEAD=38,
            DESTINATARI_EMAIL_PROB_ARCH_BARCODE=42,
            DUPLICAZIONE_GESTIONE_ASSOCIAZIONEBUSINESS=43,
            FE_ABILITA_MODIFICA_DOCUMENTO=44,
            CATEGORIA_DEFAULT_BFILE_UPLOAD=46,
            FE_VISUALIZZA_CONSOLE_IN_BUSINESS_FILE=47,
            FE_ABILITA_REINSERIMENTO_FATTURE_MANUALE=48,
            FE_ABILITA_CANCELLAZIONE_FE_RIFIUTATE_DOCEASY=49,
            AS_LOTTI_CONVERTI_FILE_NON_FIRMATI=50,
            PROTOCOLLO_ABILITA_PREASSEGNAZIONE=51,
            PERSONALIZZAZIONI_GARDENIA=52,
            PERSONALIZZAZIONI_FENBERIA=53,
            AS_LOTTI_LOADGRIGLIA_COMPLETA = 54,
            FE_RITARDO_SECONDI_INVIO_FE_EMESSE = 56,
            DISABILITA_ACCESSO_DOCEASY_APIKEY = 57,
            FE_RINOMINA_NOMEFILE_XML_IMPORT = 58,
            FE_SFTP_SERVER = 59,
            FE_SFTP_USER = 60,
            FE_SFTP_PASSWORD = 61,
            FE_SFTP_PORTA = 62,
            FE_SFTP_REMOTE_DIR = 63,
            FE_CONTROLLO_DOCEASY_BUSINESS_IMP_MANUALI = 64,
            PERSONALIZZAZIONI_ARANCIA = 65,
            PROTOCOLLO_ABILITA_RISERVA_NUMERO = 66,
            PROTOCOLLO_CONTROLLO_DOCUMENTI_IN_VISIONE = 67,
            FE_PATH_COPIA_FILE_XML = 68,
            GDPR_ABILITA_SENZA_EMAIL_UTENTI = 69,
            OUTLOOK_DEFAULT_AUTOMATICO = 70,
            DOCUMENTI_IN_VISIONE_MESSAGGIO = 71,
            PROTOCOLLO_NOME_FILE_RISERVA = 72,
            RICERCA_DOCUMENTI_VIS_PREDEFINITA = 73,
            RECENT_NUMERO_DOCUMENTI_VISUALIZZATI = 74,
            FEGATEWAY_ABILITA_MASCHERA_FILE = 75,
            WF_TASK_ABILITA_EDITING_DATE = 76,
            FILE_SYSTEM_LOG_SEPARATO = 77,
            FILE_SYSTEM_LOG_PATH = 78,
            FE_RANGE_DATE_MOD_MASS_STATI_FE_DOCEASY = 79,
            BARCODE_RIC_CODICE_SU_CAT_SPEC = 80,
            BARCODE_ELAB_MULTI_DOC = 81,
            STAMPA_IMPOSTA_MARGINI_VISUALIZZATORE=82,
            DOCUMENTI_VIEW_REV_DA_BUS = 83,
            BARCODE_COLLEGA_DOC_MAG_RIGHE_E_ORDINI = 84,
            BUS_FILTRA_OGGETTO_CATEGORIA = 85,

            // Names some screens use for settings listed above.
            P_ABILITATA_CONS_DOC_ARANCIA = PERSONALIZZAZIONI_ARANCIA,
            P_USO_FENBERIA = PERSONALIZZAZIONI_FENBERIA,
            IntegrazioneHHveloce = PERSONALIZZAZIONI_GARDENIA,
            PathLocalUser = PATH_APPOGGIO_UTENTE,
            FatturaPA_PermettiCancellazioneDocEasyDaRifiutate = FE_ABILITA_CANCELLAZIONE_FE_RIFIUTATE_DOCEASY,
            RegistraLogExportCategorie = LOG_EXPORT_MASSIVO,
            SFTP_FE_CLI_Server = FE_SFTP_SERVER,
            SFTP_FE_CLI_Server_User = FE_SFTP_USER,
            SFTP_FE_CLI_Server_Password = FE_SFTP_PASSWORD,
            SFTP_FE_CLI_Server_Porta = FE_SFTP_PORTA,
            SFTP_FE_CLI_Server_RemoteDir = FE_SFTP_REMOTE_DIR,

            // Settings read by the business classes that the list above lacks.
            AnniPrecedentiChiusuraLotti = 86,
            ARCH_MASS_AZZERA_FILE_LOG = 87,
            ARCH_MASS_PATH_FILE_LOG = 88,
            Stato_Fatture_Elettroniche = 89,
            FE_RinominaFileAggiungendoProgressivoAInvio = 90,
            VisualizzaCampoKeyEoriNulla = 91,
            ModalitaGestioneProcessoAttivo = 92,
            BCI_CartellaBase = 93,
            BCI_CartellaInputSpz = 94,
            MilliSecondiDiAttesaInvioFattElettr = 95,
            LimiteDocumentiRecentiDashboard = 96,
            pzProgramm_Documenti_GestisciIndirizziEmail = 97,

            // Settings read by the main window (022) that the list above lacks.
            TEMPO_REFRESH_RIQUADRO_DOCUMENTI = 98,
            FE_MOSTRA_FUNZIONALITA_POSTEITALANE = 99,

            // Settings read by 054, 056, 058 and 061 that the list above lacks.
            TracciaAssociazioneLotti = 100,
            SDK_BFILE_TRAFFICO_DATI = 101,
            IdNaturaOrdine = 102,
            IdNaturaOfferta = 103,
            ControllaFileFirmatiPrimaConservazioneDaWeb = 104,

            // Settings read by 047 and 058 (barcode archiving, viewer, document rows) that the list above lacks.
            Barcode_CategCollegabili = 105,
            AggiornaBarcodeAltreCategorie = 106,
            ElencoCategorieFiltrateVisualizzatore = 107,
            IdPostazioniArchSostitutivaBarCode = 108,
            BOLMAGPARTREF = 109,

            // Settings read by 061's screens (search view, viewer, protocol, lots, GDPR) that the list above lacks.
            LATERALE = 110,
            VIS_MODIFICA_RISULTATI_SDK = 111,
            PKJ_OpenInModifica = 112,
            SCA_AttivaSalvaIntera = 113,
            ProtocolloSNT = 114,
            ProtocolloImpegnativo = 115,
            ProtocolloImpegnativoSitoDoc = 116,
            AbilitaMessaggioNessunUtentePass = 117,
            AbilitaFinestraBus = 118,
            APERURA_INTERFACCIA_MULTIRICERCA = 119,
            AMMINISTRATORE_RICHIEDE_REGISTRAZIONE_NUOVI_UTENTI = 120,
            TimeOutStatoFenberia = 121,
            /// <summary>
            /// This is the last member. A new one needs a comma after this line and a number above
            /// 122 or in an unassigned gap, since reusing a number makes it an alias.
            /// </summary>
            VisualizzaLottiDiDefaultAprilottas = 122

        }

        /// <summary>
        /// The setting's value for the current company and user read as a number (0 when it is
        /// missing or not a number).
        /// </summary>
        public static double RecuperaValoreNumerico(Paramtri parametro)
        {
            string valore;
            // GetValore's bool tells whether a value was produced for this setting, company and
            // login. On false the method returns 0 without parsing.
            if (!Lanveren.BusinessObject.GestoreFramework.ClsElencoParametriValori.GetValore(parametro, Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta, Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, out valore))
                return 0;
            double numero;
            // The current culture is tried first, then the invariant one. NumberStyles.Float
            // allows a sign, a decimal point, an exponent and surrounding spaces, but no thousands
            // separator. Under an Italian culture, "1,5" gives 1.5 at once, "1.5" fails that try
            // and gives 1.5 from the invariant culture, and "1.000" gives 1. Under an English
            // culture, "1,5" fails both. Null or empty text fails both.
            if (double.TryParse(valore, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, out numero)
                || double.TryParse(valore, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out numero))
                return numero;
            // Reached when neither culture accepts the text, so an unreadable value, like a
            // missing one, comes back as 0, the same result as a stored 0.
            return 0;
        }
    }
}
