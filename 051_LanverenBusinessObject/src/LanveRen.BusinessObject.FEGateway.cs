/*
 * Moves Italian electronic invoices between local working folders, a consolle database, a document
 * archive and two delivery channels: a provider web API (DOC) and PEC mail with SDI notifications
 * (PEC). Each public SDK_ entry point sets ImpostaFlussoElabDati, initialises the SDK object and
 * takes a file semaphore. It then loops over the configured companies and, in its finally block,
 * releases the semaphore and stamps ULTIME_ELABORAZIONI.xml. Outgoing files are parsed, matched to
 * a company, imported and sent. Incoming files are downloaded or taken from mail, split per
 * invoice body, protocolled, archived and rendered to PDF, with progress kept in a daily text log
 * and two XML logs keyed by invoice name.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using FattElettr_1_2_1;
using FattElettr_Semplificata_1_0_1;
using Lanveren.Sdk.IntegrazioneSdk;
using NTSConvPdf;
using ZalvoLia;
using Newtonsoft.Json;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using WelreNia.Json;

namespace Lanveren.BusinessObject
{   
    public partial class FEGateway : IFE_Gateway, IDisposable
    {   
        #region Enum
        
        /// <summary>
        /// Picks which pair of semaphore files ControlloSemaforoBloccoElaborazione uses. Through
        /// its ToString it also gives the prefix of the daily text log, so received-invoice runs
        /// and emitted-invoice runs write separate log files and hold separate locks.
        /// </summary>
        public enum EnumTipoElabSemaforo
        {   
            FE_RICEVUTE = 1,
            FE_EMESSE = 2
        }
        /// <summary>
        /// Tipo driver del fornitore per l'invio e la ricezione delle fatture elettroniche
        /// </summary>
        public enum EnumTipoDriverFornitore
        {   
            /// <summary>
            /// The numeric values matter. Setting_IdProviderInvioFattureEmesse is compared with
            /// Convert.ToInt32(DOC), so a configured 2 selects DOC. Any other number, including the
            /// 0 that a missing setting converts to, falls back to PEC. The name (DOC or PEC) is
            /// also what gets stored as provider text in the database and in the emitted-invoice
            /// log.
            /// </summary>
            PEC = 1,
            DOC = 2
        }
        /// <summary>
        /// CREA takes the lock before any work starts, and ELIMINA releases it in every entry
        /// point's finally block. These are the two operations the semaphore method distinguishes.
        /// </summary>
        protected enum EnumTipoOperSemaforo
        {   
            CREA = 1,
            ELIMINA = 2
        }

        #endregion

        #region Proprieta statiche

        /// <summary>
        /// Settings file kept next to the entry assembly. The constructor creates it with an empty
        /// configuration root when it is absent, and AggiornaSchemaLog then adds every missing key
        /// with its default value.
        /// </summary>
        protected const string FILE_PARAMETER = "FEGateway.xml";

        /// <summary>
        /// The three XML logs live in FE Log under the root folder. They hold one row per received
        /// invoice, one row per emitted invoice, and one timestamp node per flow recording the last
        /// run and its outcome.
        /// </summary>
        protected const string FILE_LOGS_FE_RICEVUTE = "FATTURE_RICEVUTE.xml";
        protected const string FILE_LOGS_FE_EMESSE = "FATTURE_EMESSE.xml";
        protected const string FILE_LOGS_ULTIME_ELABO = "ULTIME_ELABORAZIONI.xml";

        /// <summary>
        /// Semaphore files in the root folder. The GES pair is only tested for existence, so an
        /// external program can block a run by creating one of them. The BF pair is created and
        /// deleted by this class. ACQUISTI files guard the received-invoice flow and VENDITE files
        /// guard the emitted one.
        /// </summary>
        protected const string SEMAFORO_BLOCCO_GES_ACQUISTI = "BLOCCO_GES_A.txt";
        protected const string SEMAFORO_BLOCCO_BF_ACQUISTI = "BLOCCO_BF_A.txt";
        protected const string SEMAFORO_BLOCCO_GES_VENDITE = "BLOCCO_GES_V.txt";
        protected const string SEMAFORO_BLOCCO_BF_VENDITE = "BLOCCO_BF_V.txt";

        /// <summary>
        /// Working tree created under ApplicationDirectory by SDK_CreaRootCartelle. FE Emesse is
        /// the inbox for outgoing files. The Elaborate and Scartate folders collect processed and
        /// rejected files, FE Ricevute collects exported incoming files and their PDFs, and FE Log
        /// holds all logs.
        /// </summary>
        protected const string FOLDER_ROOT = "VELTADEX_FE_Gateway";
        protected const string FOLDER_EMESSE = "FE Emesse";
        protected const string FOLDER_RICEVUTE = "FE Ricevute";
        protected const string FOLDER_EMESSE_ELABORATE = "FE Emesse Elaborate";
        protected const string FOLDER_RICEVUTE_ELABORATE = "FE Ricevute Elaborate";
        protected const string FOLDER_EMESSE_SCARTATE = "FE Emesse Scartate";
        protected const string FOLDER_RICEVUTE_SCARTATE = "FE Ricevute Scartate";
        protected const string FOLDER_LOGS = "FE Log";
        /// <summary>
        /// Hidden scratch area. __temp\FE Ricevute holds downloaded or extracted incoming files and
        /// is emptied at the start of each read, with an Sdi subfolder for raw mail files.
        /// __temp\FE Notifiche has the same role for notifications of emitted invoices.
        /// </summary>
        protected const string FOLDER_HIDDEN_TMP = "__temp";
        protected const string FOLDER_HIDDEN_TMP_SDI = "Sdi";
        protected const string FOLDER_HIDDEN_NOTIFICHE_EMESSE = "FE Notifiche";
        protected const string FOLDER_HIDDEN_NOTIFICHE_RICEVUTE = "FE Ricevute";

        /// <summary>
        /// Directory of the entry assembly, fixed at construction. Every folder, log and settings
        /// path is built from it, so the gateway works relative to the running executable rather
        /// than the current directory.
        /// </summary>
        protected readonly string ApplicationDirectory;
        
        /// <summary>
        /// SDK object used for initialisation, sending, archiving, file moves and signature
        /// extraction. Dispose sets it to null, so the instance must not be used after disposal.
        /// </summary>
        protected ClsIntegrazioneSdk oSdk;
        
        /// <summary>
        /// Status texts written into the elaborazione/stato element of the received-invoice log. OK
        /// and KO also appear as plain literals in other methods. K1 appears as a literal for
        /// emitted invoices whose send failed after they were imported into the consolle.
        /// </summary>
        protected static class StatoElabFepaLog
        {   
            public const string OK = "OK";
            public const string KO = "KO";
            public const string K1 = "K1";
        }

        #endregion

        #region Proprieta pubbliche

        public FEGateway()
        {   
            LeggiParametri_FEGATEWAY_ABILITA_MASCHERA_FILE(); //lettura della configurazione di abilitazione della feature di mascheramento nomi file
            // The flags start false, so a fresh instance lists only documents newer than the last
            // imported id, checks only the restricted set of emitted states and runs the state
            // checks after sending. Callers change them through the public setters before calling
            // an SDK_ method.
            semaforoCreato = false;
            ElaboraFepaMancantiDoceasy = false;
            ElaboraTuttiStatiFeemDoceasy = false;
            SaltaControlloStatoDocEasy = false;
            ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;
            oSdk = new ClsIntegrazioneSdk();
            // Must be assigned before SDK_CreaRootCartelle runs, because every path that method
            // builds starts from this directory. The class therefore requires a managed entry
            // assembly whose location can be read.
            ApplicationDirectory = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
            String err;
            // Any folder or file creation error is caught into err and not acted upon here. A
            // problem with the tree shows up later, when a log or folder is first used.
            SDK_CreaRootCartelle(out err);
        }
        /// <summary>
        /// Each Setting_ property rereads FEGateway.xml through SDK_GetSetting, so edits to the
        /// file apply on the next access. Convert turns the null returned for a missing key into 0
        /// or false, while text that is not a number or boolean throws FormatException to the
        /// caller.
        /// </summary>
        public string Setting_Username { get { return SDK_GetSetting("username"); } }
        public string Setting_Password { get { return SDK_GetSetting("password"); } }
        public string Setting_Ditta { get { return SDK_GetSetting("ditta"); } }
        public string Setting_PathCartellaLavoro { get { return SDK_GetSetting("path_cartella_lavoro"); } }
        public Int32 Setting_IntervalloMinFatture { get { return Convert.ToInt32(SDK_GetSetting("intervallo_min_fatture")); } }
        public Int32 Setting_IntervalloMinFattureRic { get { return Convert.ToInt32(SDK_GetSetting("intervallo_min_fatture_ricevute")); } }
        /// <summary>
        /// Days of mail history scanned for notifications of emitted invoices. The reading window
        /// runs from today minus this value up to tomorrow, so 60 covers the last sixty days and
        /// today.
        /// </summary>
        public Int32 Setting_NumeroGiorniIndieFattureSdiPecEmesse { get { return Convert.ToInt32(SDK_GetSetting("numero_gg_indietro_fatture_sdi_pec_emesse")); } }
        /// <summary>
        /// Provider selector compared with EnumTipoDriverFornitore.DOC. When AggiornaSchemaLog
        /// creates the key it writes 2, which selects DOC.
        /// </summary>
        public Int32 Setting_IdProviderInvioFattureEmesse { get { return Convert.ToInt32(SDK_GetSetting("id_provider_invio_fatture_emesse")); } }
        /// <summary>
        /// When true, InvioFattElettEmesse skips the PEC send. The file is only moved to FE Emesse
        /// Elaborate, with a message explaining the skip.
        /// </summary>
        public bool Setting_FirmaFattElettrEmessa { get { return Convert.ToBoolean(SDK_GetSetting("firma_fatt_elettr_emesse")); } }
        /// <summary>
        /// Seconds to wait before each PEC send. The value is multiplied by 1000 for Thread.Sleep,
        /// so 5 pauses five seconds per invoice and 0 disables the pause.
        /// </summary>
        public Int32 Setting_IntervalloRitSecInvioFattureEmessa { get { return Convert.ToInt32(SDK_GetSetting("intervallo_ritardo_sec_invio_fatture")); } }
        /// <summary>
        /// Archive category for received invoices. It is used when archiving them, when retrying
        /// rejected ones and when deleting them; the default written by AggiornaSchemaLog is 61.
        /// </summary>
        public Int32 Setting_IdCategFeRicevute { get { return Convert.ToInt32(SDK_GetSetting("id_categ_fe_ricevute")); } }
        /// <summary>
        /// Field numbers handed to the archive call for storing the protocol year and number. The
        /// defaults 53 and 54 come from AggiornaSchemaLog.
        /// </summary>
        public Int32 Setting_NumCampoAnnoProtocollo { get { return Convert.ToInt32(SDK_GetSetting("numcampo_anno_protocollo")); } }
        public Int32 Setting_NumCampoNumeroProtocollo { get { return Convert.ToInt32(SDK_GetSetting("numcampo_numero_protocollo")); } }
        /// <summary>
        /// Days of mail history scanned for incoming invoices over PEC. The window rule is the same
        /// as for the emitted-side setting: from today minus this value up to tomorrow.
        /// </summary>
        public Int32 Setting_NumeroGiorniIndieFattureSdiPecRicevute { get { return Convert.ToInt32(SDK_GetSetting("numero_gg_indietro_fatture_sdi_pec_ricevute")); } }
        /// <summary>
        /// Turns on archiving of each received invoice body inside AnalizzaFatture and
        /// AnalizzaFattureFSM10. It defaults to False.
        /// </summary>
        public bool Setting_ArchiviaFepaBf { get { return Convert.ToBoolean(SDK_GetSetting("archivia_fepa_bf")); } }
        /// <summary>
        /// When true, GestException also passes errors to the utility exception handler in
        /// message-box mode. Otherwise errors only go to the text log.
        /// </summary>
        public bool GetWindowStateNormal { get; set; }
        /// <summary>
        /// Current company code and description, reassigned at the top of each company loop. Later
        /// helpers read them as implicit arguments, so their values are only meaningful inside a
        /// running loop.
        /// </summary>
        public string GetDittaBfCod { get; set; }
        public string GetDittaBfDescr { get; set; }
        /// <summary>
        /// Name of the current daily text log. It is recomputed on every SDK_ScriviLog call and
        /// stored in the XML log rows, so each row points back to the run files that touched it.
        /// </summary>
        public string GetNomeFileLog { get; private set; }
        /// <summary>
        /// VAT code (country plus code) and fiscal code of the current company in its role as
        /// recipient. They are set per company in SDK_ElaboraFattureRicevute and compared with the
        /// recipient block of every received invoice in AnalizzaFatture.
        /// </summary>
        public string GetCessionarioCommPivaDittaImpInf { get; set; }
        public string GetCessionarioCommCodFiscDittaImpInf { get; set; }
        /// <summary>
        /// True when the company's recipient code has exactly six characters (see IsCodUffPa). It
        /// is forwarded to the consolle read of emitted invoices and to both mailbox readers.
        /// </summary>
        public bool IsPubbAmm { get; set; }
        /// <summary>
        /// Forza l'ELABORAZIONE delle fatture ancora non scaricate dal DocEasy, se False scarica soltanto quelle con identificativo maggiore dell'ultimo importato a db. 
        /// (DEVE SEMPRE E COMUNQUE ESSERE DISABILITATO)
        /// </summary>
        public bool ElaboraFepaMancantiDoceasy { get; set; }
        /// <summary>
        /// Se False elabora soltanto gli stati SCA e DUP della fattura emessa, se True elabora tutti gli stati della fattura emessa.
        /// </summary>
        public bool ElaboraTuttiStatiFeemDoceasy { get; set; }
        /// <summary>
        /// Skips the per-company pass at the end of SDK_ElaboraFattureEmesse that refreshes
        /// provider states or PEC notifications. SDK_ElaboraNotificheFattureEmesse runs that pass
        /// without looking at this flag.
        /// </summary>
        public bool SaltaControlloStatoDocEasy { get; set; }
        /// <summary>
        /// Current flow. Every entry point sets it before its first log line, because it selects
        /// both the semaphore pair and the log file name.
        /// </summary>
        protected EnumTipoElabSemaforo ImpostaFlussoElabDati { get; set; }
        /// <summary>
        /// PEC/SDI connection values copied from the company record by
        /// LeggiParametriFattElettrRicevutePecSdi or LeggiParametriFattElettrEmessePecSdi. They are
        /// read by the matching mailbox reader. The two loaders share several of these fields, so
        /// each reader must run right after its own loader.
        /// </summary>
        private string codDest { get; set; }
        private string codTrasm { get; set; }
        private string nomeXmlCert { get; set; }
        private string imapAddress { get; set; }
        private string userPec { get; set; }
        private string pwdPec { get; set; }
        private string mailbox { get; set; }
        private string indirizzoPec { get; set; }
        private string indirizzoSdi { get; set; }
        private string strPreavvisoNonConsegna { get; set; }
        private string smtpAddress { get; set; }
        private int imapPort { get; set; }
        private int maxDimInBytes { get; set; }
        private int protSmtp { get; set; }
        private int smtpPort { get; set; }
        
        /// <summary>
        /// Records whether this instance created the BF semaphore. The release in finally then
        /// deletes only a file this run owns, and a run refused because of an existing lock leaves
        /// the other run's file in place.
        /// </summary>
        private bool semaforoCreato { get; set; }
        //parametri richiesti per ws DocEasy api
        private string userApiDocEasy { get; set; }
        /// <summary>
        /// API credentials and base address filled in by LeggiParametriFattElettrRicevuteDocEasy.
        /// They are used by the login, client switch, list and download calls, which all build
        /// their endpoint from urlApiDocEasy.
        /// </summary>
        private string pwdApiDocEasy { get; set; }
        private string urlApiDocEasy { get; set; }

        /// <summary>
        /// Set by LeggiParametri_FEGATEWAY_ABILITA_MASCHERA_FILE. When true, files moved into FE
        /// Ricevute get a case-mask suffix, and files read back from FE Ricevute Scartate have that
        /// suffix stripped and are renamed on disk.
        /// </summary>
        private bool IsAbilitaMascheraFile { get; set; }

        #endregion

        #region Metodi

        /// <summary>
        /// Runs the outgoing flow. ElaboraFattureEmesse handles all files first; then, unless
        /// SaltaControlloStatoDocEasy is set, a per-company pass refreshes provider states or reads
        /// PEC notifications. The result is true only if err is null at the end. Each helper
        /// overwrites err, so a later success can clear an earlier message, and per-invoice
        /// problems are visible only in the logs.
        /// </summary>
        public bool SDK_ElaboraFattureEmesse(out string err)
        {   
            List<ClsFE_Parametri> fe_parametri = null;
            err = null;
            try
            {   
                //Imposto la variabile globale enum in Emesse per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;
                // Written before initialisation, so this line appears in the log even when
                // Initialize then fails.
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                //Inizializzo l'oggetto SDK e FunzioniGestione
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    //Lettura parametri della ditta della stringa di connessione
                    if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                    {   
                        SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                        // Called once with the full company list, because each file is matched to
                        // its company by VAT or fiscal code inside ElaboraFattureEmesse rather
                        // than inside a company loop.
                        if (ElaboraFattureEmesse(fe_parametri, out err))
                        {   
                            SDK_ScriviLog("ElaboraFattureEmesse(). Elaborazione fatture elettroniche attive completata con successo");
                            if (!SaltaControlloStatoDocEasy)
                            {   
                                //lettura fatture inviate a doceasy da verificare per ottenere Id Sdi e data accettazione
                                foreach (var dit in fe_parametri)
                                {   
                                    GetDittaBfCod = dit.DittaBfCod; //codice ditta inserita nella setting
                                    GetDittaBfDescr = dit.DittaBfDescr; //descrizione ditta
                                    // Computed per company before the consolle read, which
                                    // receives it as a filter argument.
                                    IsPubbAmm = IsCodUffPa(dit.Passive_CodDest);
                                    // The channel comes from the global setting, not from the
                                    // company record, so every company is checked on the same
                                    // channel in one run.
                                    EnumTipoDriverFornitore tipoDriverFornitore =
                                        Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC)
                                            ? EnumTipoDriverFornitore.DOC
                                            : EnumTipoDriverFornitore.PEC;
                                    if (tipoDriverFornitore == EnumTipoDriverFornitore.DOC)
                                    {   
                                        List<ClsFE_Consolle> fE_Consolle;
                                        // Reads the consolle records of emitted invoices that
                                        // still need a state update. With
                                        // ElaboraTuttiStatiFeemDoceasy false, the property's
                                        // documentation limits these to the SCA and DUP states.
                                        if (LeggiFattElettEmesseConsolle(GetDittaBfCod, Setting_Username, IsPubbAmm, ElaboraTuttiStatiFeemDoceasy,
                                        out fE_Consolle, out err))
                                        {   
                                            SDK_ScriviLog("LeggiFattElettEmesseConsolle(). Lettura Fatt Elettr Emesse da consolle completata con successo");
                                            foreach (var fe in fE_Consolle)
                                            {   
                                                // Key for FATTURE_EMESSE.xml: the original file name
                                                // without its last extension, the same key
                                                // ElaboraFattureEmesse uses when it writes the row.
                                                String nomeFatturaEstensioneLog = Path.GetFileNameWithoutExtension(fe.NomeFileOriginale);
                                                String statoDocEasy, ultimoMessaggioDocEasy, errore;
                                                // ID_Record is converted to int for the SDK call. A
                                                // failed check appends its message to err after a
                                                // newline, and the loop goes on with the next
                                                // record.
                                                if (ControllaStatoDocEasy(GetDittaBfCod, Setting_Username, Convert.ToInt32(fe.ID_Record), fe.NomeFileOriginale,
                                                    out statoDocEasy, out ultimoMessaggioDocEasy, out errore)
                                                )
                                                {   
                                                    SDK_ScriviLog("Fattura: " + fe.NomeFileOriginale + ". Controllo stato Doceasy avvenuto con successo: " + statoDocEasy);
                                                    // Null status and description leave the elaborazione
                                                    // block untouched. Only the archiviazione block is
                                                    // refreshed, with the provider state, its last
                                                    // message and the time of the check.
                                                    SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null,tipoDriverFornitore, statoDocEasy, ultimoMessaggioDocEasy,
                                                        DateTime.Now, GetNomeFileLog);
                                                }
                                                else
                                                {   
                                                    err += Environment.NewLine + errore;
                                                }
                                            }
                                        }
                                    }
                                    // se l'invio delle fatt elettr. e' Sdi/Pec controlla le notifiche corrispondenti
                                    if (tipoDriverFornitore == EnumTipoDriverFornitore.PEC)
                                    {   
                                        // Loads the emitted-side PEC parameters into the shared
                                        // fields. ControllaNotifichePecSdi then reads mail with
                                        // those values, so these two calls must stay in this
                                        // order.
                                        if (LeggiParametriFattElettrEmessePecSdi(dit, out err))
                                        {   
                                            SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                            if (ControllaNotifichePecSdi(GetDittaBfCod, Setting_Username, out err))
                                            {   
                                                SDK_ScriviLog("ControllaNotifichePecSdi(). Controlla lettura Notifiche Fatt Elettr Emesse completata con successo");
                                            }
                                        }
                                    }
                                    // err holds whatever the last helper left, plus any appended
                                    // state-check errors. The log line therefore reports the
                                    // latest failure for this company, not all of them.
                                    if (!String.IsNullOrEmpty(err))
                                    {   
                                        SDK_ScriviLog("Errore elaborazione per ditta: " + GetDittaBfCod + ". " + err);
                                    }
                                }
                            }
                        }
                    }
                }
                // Success means no message survived the chain. The finally block still runs before
                // the value is returned.
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                String errore;
                // Always attempts the release. The BF file is deleted only when this instance
                // created it. Any release error is appended to err and logged, so it also turns
                // the recorded outcome into KO.
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                // SDK_ScriviLog ignores null or empty text, so a clean run adds no line here.
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                // dt_fa is the key for emitted-invoice runs. The node gets the current time, with
                // stato KO and the message whenever err is non-empty.
                SDK_ScriviUltimoAggLog("dt_fa", err);
            }
            return false;
        }
        /// <summary>
        /// Runs the same per-company pass as the end of SDK_ElaboraFattureEmesse, refreshing
        /// provider states or reading PEC/SDI notifications. It processes no new files and ignores
        /// SaltaControlloStatoDocEasy. The run is stamped under dt_na.
        /// </summary>
        public bool SDK_ElaboraNotificheFattureEmesse(out string err)
        {   
            List<ClsFE_Parametri> fe_parametri = null;
            err = null;
            try
            {   
                //Imposto la variabile globale enum in Emesse per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                //Inizializzo l'oggetto SDK e FunzioniGestione
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    //Lettura parametri della ditta della stringa di connessione
                    if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                    {   
                        SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                        //lettura fatture inviate a doceasy da verificare per ottenere Id Sdi e data accettazione
                        foreach (var dit in fe_parametri)
                        {   
                            GetDittaBfCod = dit.DittaBfCod; //codice ditta inserita nella setting
                            GetDittaBfDescr = dit.DittaBfDescr; //descrizione ditta
                            // Set per company before the consolle read and the mailbox read, both
                            // of which receive it.
                            IsPubbAmm = IsCodUffPa(dit.Passive_CodDest);
                            EnumTipoDriverFornitore tipoDriverFornitore =
                                Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC)
                                    ? EnumTipoDriverFornitore.DOC
                                    : EnumTipoDriverFornitore.PEC;
                            if (tipoDriverFornitore == EnumTipoDriverFornitore.DOC)
                            {   
                                List<ClsFE_Consolle> fE_Consolle;
                                // Same consolle read as in the outgoing flow. Its boolean result
                                // decides whether the state checks run for this company.
                                if (LeggiFattElettEmesseConsolle(GetDittaBfCod, Setting_Username, IsPubbAmm, ElaboraTuttiStatiFeemDoceasy,
                                    out fE_Consolle, out err)
                                )
                                {   
                                    SDK_ScriviLog("LeggiFattElettEmesseConsolle(). Lettura Fatt Elettr Emesse da consolle completata con successo");
                                    foreach (var fe in fE_Consolle)
                                    {   
                                        String nomeFatturaEstensioneLog = Path.GetFileNameWithoutExtension(fe.NomeFileOriginale);
                                        String statoDocEasy, ultimoMessaggioDocEasy, errore;
                                        // Each record is refreshed through the SDK and then read
                                        // back from the database. A failure is collected in err
                                        // and the loop keeps going.
                                        if (ControllaStatoDocEasy(GetDittaBfCod, Setting_Username,
                                                Convert.ToInt32(fe.ID_Record), fe.NomeFileOriginale, out statoDocEasy,
                                                out ultimoMessaggioDocEasy, out errore)
                                        )
                                        {   
                                            SDK_ScriviLog("Fattura: " + fe.NomeFileOriginale + ". Controllo stato Doceasy avvenuto con successo: " +
                                                          statoDocEasy + " per la ditta " + GetDittaBfCod);
                                            // Updates only the archiviazione block of the
                                            // emitted-invoice row, leaving processing status and
                                            // VAT as they were.
                                            SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, tipoDriverFornitore,
                                                statoDocEasy, ultimoMessaggioDocEasy, DateTime.Now, GetNomeFileLog);
                                        }
                                        else
                                        {   
                                            err += Environment.NewLine + errore;
                                        }
                                    }
                                }
                            }
                            // se l'invio delle fatt elettr. e' Sdi/Pec controlla le notifiche corrispondenti
                            if (tipoDriverFornitore == EnumTipoDriverFornitore.PEC)
                            {   
                                // PEC notifications need the emitted-side loader first, because
                                // ControllaNotifichePecSdi reads the mailbox with the shared
                                // fields it fills.
                                if (LeggiParametriFattElettrEmessePecSdi(dit, out err))
                                {   
                                    SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    if (ControllaNotifichePecSdi(GetDittaBfCod, Setting_Username, out err))
                                    {   
                                        SDK_ScriviLog("ControllaNotifichePecSdi(). Controlla lettura Notifiche Fatt Elettr Emesse completata con successo");
                                    }
                                }
                            }
                        }
                    }
                }
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                String errore;
                // Same release and recording steps as the other entry points. A release error is
                // appended to the returned message.
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                // dt_na is the node for emitted-invoice notifications in ULTIME_ELABORAZIONI.xml.
                SDK_ScriviUltimoAggLog("dt_na", err);
            }
            return false;
        }
        /// <summary>
        /// Runs the incoming flow per company. With the DOC provider it logs into the API, switches
        /// the session to the company's VAT code, lists and downloads the documents into the hidden
        /// work folder and imports them. With PEC it reads the mailbox, keeps the invoice-metadata
        /// notifications and imports their files. The provider is chosen from the same setting that
        /// drives emitted invoices.
        /// </summary>
        public bool SDK_ElaboraFattureRicevute(out string err)
        {   
            List<ClsFE_Parametri> fe_parametri = null;
            err = null;
            List<DocumentoPassivoApiModel> fatturePassive = null;
            try
            {   
                //Imposto la variabile globale enum in Ricevute per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");

                //Inizializzo l'oggetto SDK
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    //Lettura parametri della ditta della stringa di connessione 

                    if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                    {   
                        SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                        foreach (var dit in fe_parametri)
                        {   
                            GetDittaBfCod = dit.DittaBfCod; //codice ditta inserita nella setting
                            GetDittaBfDescr = dit.DittaBfDescr; //descrizione ditta
                            IsPubbAmm = IsCodUffPa(dit.Passive_CodDest);
                            // Piva e codice fiscale del Cessionario Committente presi dai dati del Cedente della ditta
                            GetCessionarioCommPivaDittaImpInf =
                                String.IsNullOrEmpty(dit.Cedente_IdPaese + dit.Cedente_IdCodice) ? "" : dit.Cedente_IdPaese + dit.Cedente_IdCodice;
                            GetCessionarioCommCodFiscDittaImpInf =
                                String.IsNullOrEmpty(dit.Cedente_CodiceFiscale) ? "" : dit.Cedente_CodiceFiscale;
                            // lettura fatture tramite cal driver fornitori DocEasy o Pec/Sdi
                            int idxProvider = Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC)
                                                    ? Convert.ToInt32(EnumTipoDriverFornitore.DOC)
                                                    : Convert.ToInt32(EnumTipoDriverFornitore.PEC);
                            //verifica se l'invio delle fatt elettr. e' tramite doceasy
                            if (idxProvider == Convert.ToInt32(EnumTipoDriverFornitore.DOC))
                            {   
                                // Copies the API user and password of this company plus the global
                                // base address into the shared fields. Login cannot run without
                                // them.
                                if (LeggiParametriFattElettrRicevuteDocEasy(dit, out err))
                                {   
                                    SDK_ScriviLog("LeggiParametriDocEasy(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    //login api DocEasy e reperimento del authorization code
                                    string authorizationToken;
                                    // Each company gets its own login, and the token it returns is
                                    // passed to every later API call for that company.
                                    if (LoginApiDocEasy(out authorizationToken, out err))
                                    {   
                                        SDK_ScriviLog("LoginApiDocEasy(). Login completato con successo per ditta: " + GetDittaBfCod);
                                        // The session must be switched to the company's VAT code
                                        // before listing, because the list call carries no company
                                        // argument.
                                        if (CambioClientiApiDocEasy(authorizationToken, dit.Cedente_IdCodice, out err))
                                        {   
                                            SDK_ScriviLog("CambioClientiApiDocEasy(). Impostazione P.Iva: " + dit.Cedente_IdCodice +
                                                          " su Ambiente DocEasy completato con successo per ditta: " + GetDittaBfCod);
                                            // With ElaboraFepaMancantiDoceasy false, the list
                                            // starts after the last provider id stored in the
                                            // database. With true it starts from id 0 and is then
                                            // reduced by FiltraFattureNonElaborate.
                                            if (LeggiElencoFattureRicevuteDocEasy(authorizationToken, ref fatturePassive, ElaboraFepaMancantiDoceasy, out err))
                                            {   
                                                SDK_ScriviLog("LeggiElencoFatturePassiveDocEasy(). Elenco fatture elettroniche passive completato. Count: " +
                                                              fatturePassive.Count + " per ditta: " + GetDittaBfCod);
                                                //Filtra solo le fatture non elaborate solo se ElaboraFepaMancantiDoceasy = true
                                                if (ElaboraFepaMancantiDoceasy && FiltraFattureNonElaborate(ref fatturePassive, out err))
                                                {   
                                                    SDK_ScriviLog("FiltraFattureNonElaborate(). Elaborazione fatture passive non ancora scaricate. Count: " +
                                                                  fatturePassive.Count + " per ditta: " + GetDittaBfCod);
                                                }
                                                // Receives the emptied hidden download folder. It is
                                                // not needed afterwards, because each document model
                                                // carries its own PathFile.
                                                string cartellaLavoro;
                                                if (LeggiFattureRicevuteDocEasy(authorizationToken, out cartellaLavoro, ref fatturePassive, out err))
                                                {   
                                                    SDK_ScriviLog("LeggiFatturePassiveDocEasy(). Elaborazione fatture elettroniche passive completato. Count: " +
                                                                  fatturePassive.Count + " per ditta: " + GetDittaBfCod);
                                                    // Import runs even when some downloads failed. Those
                                                    // documents have no PathFile and are logged KO
                                                    // during import.
                                                    if (ImportaFattElettrRicevuteDocEasy(fatturePassive, out err))
                                                    {   
                                                        SDK_ScriviLog("ImportaFattElettrRicevuteDocEasy(). Elaborazione fatture elettroniche passive completata con successo per ditta: " +
                                                                      GetDittaBfCod);
                                                    }
                                                }
                                            }
                                        }
                                    }
                                    // Logged only for the DOC branch. A PEC failure leaves its
                                    // message in err for the final check.
                                    if (!String.IsNullOrEmpty(err))
                                    {   
                                        SDK_ScriviLog("Errore elaborazione per ditta: " + GetDittaBfCod + ". " + err);
                                    }
                                }
                            }
                            // verifica se attiva la lettura di fatture elettroniche passive tramite Sdi/Pec
                            if (idxProvider == Convert.ToInt32(EnumTipoDriverFornitore.PEC))
                            {   
                                // Loads the receive-side PEC parameters, overwriting shared fields
                                // that the emitted-side loader may have set earlier.
                                if (LeggiParametriFattElettrRicevutePecSdi(dit, out err))
                                {   
                                    SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    // Invoices and pure notifications come back together.
                                    // LetturaNotificheOggettoFattElettrRicevute separates them,
                                    // and only the invoice list is imported.
                                    DatiNotifiche notifiche = null;
                                    string mailNonCorrettamenteTrattate = null;
                                    if (LetturaNotificheFattElettrRicevutePecSdi(ref notifiche, ref mailNonCorrettamenteTrattate, out err))
                                    {   
                                        SDK_ScriviLog("LetturaNotificheDaSdiTramitePec(). Elenco fatture elettroniche passive da Sdi/Pec completato. Count: " +
                                                      notifiche.notifichePec.Count + " per ditta: " + GetDittaBfCod);
                                        List<DatiNotificheSdi> fatturePassive2;
                                        List<DatiNotificheSdi> notifichePure;
                                        // notifichePure is produced but only fatturePassive2, the
                                        // invoice-metadata entries, goes on to the import.
                                        if (LetturaNotificheOggettoFattElettrRicevute(notifiche, out fatturePassive2, out notifichePure, out err))
                                        {   
                                            SDK_ScriviLog("LetturaNotificheFatture(). Elaborazione fatture elettroniche passive da Sdi/Pec completato. Count: " +
                                                          fatturePassive2.Count + " per ditta: " + GetDittaBfCod);
                                            if (ImportaFattElettrRicevutePecSdi(fatturePassive2, out err))
                                            {   
                                                SDK_ScriviLog("ImportaFatturePassive(). Elaborazione fatture elettroniche passive Sdi/Pec completata con successo per ditta: " +
                                                              GetDittaBfCod);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                // As in the other entry points, the outcome depends only on whether err is still
                // null after the last helper.
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            finally
            {   
                string errore;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                // Empties the downloaded list in every case, including when an exception stopped
                // the loop.
                if (fatturePassive != null) { fatturePassive.Clear(); }
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                // Received invoices, retries of rejected files, deletion and synchronisation all
                // stamp the same dt_fp node, so it shows the latest of any of these runs.
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }
        /// <summary>
        /// Retries every file in FE Ricevute Scartate for each company by archiving it again. The
        /// folder is shared, so each company scans all files and only those found in its own table
        /// are processed. ElaboraFattureRicevuteScartate clears err before returning, so per-file
        /// failures appear only in the logs.
        /// </summary>
        public bool SDK_ElaboraFattureRicevuteScartate(out string err)
        {   
            List<ClsFE_Parametri> fe_parametri = null;
            err = null;
            try
            {   
                //Imposto la variabile globale enum in Ricevute per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                //Inizializzo l'oggetto SDK
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    //Lettura parametri della ditta della stringa di connessione 
                    if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                    {   
                        SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                        //Rielaborazione delle fatture presenti nella cartella delle ricevute scartate
                        foreach (var dit in fe_parametri)
                        {   
                            GetDittaBfCod = dit.DittaBfCod; //codice ditta inserita nella setting
                            GetDittaBfDescr = dit.DittaBfDescr; //descrizione ditta
                            IsPubbAmm = IsCodUffPa(dit.Passive_CodDest);
                            // Runs once per company on the same folder. A file archived for one
                            // company is deleted and no longer seen by the next company.
                            if (ElaboraFattureRicevuteScartate(GetDittaBfCod, Setting_Username, out err))
                            {   
                                SDK_ScriviLog("ElaboraFattureRicevuteScartate(). Elaborazione fatture ricevute scartate completata con successo per ditta: " +
                                              GetDittaBfCod);
                            }
                        }
                    }
                }
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                String errore;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                // Stamped under dt_fp, the same node as the main received-invoice flow.
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }

        /// <summary>
        /// Elimina una fattura/documento ricevuta e l'eventuale archiviazione in Business File
        /// </summary>
        /// <param name="nomeFattura">Il nome della fattura elettronica ricevuta</param>
        /// <param name="err">Variabile di output del messaggio</param>
        /// <returns>True in caso di cancellazione corretta</returns>
        public bool SDK_EliminaFatturaRicevuta(string nomeFattura, out string err)
        {   
            err = null;
            try
            {   
                //Imposto la variabile globale enum in Ricevute per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                //Inizializzo l'oggetto SDK
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    // Uses Setting_Ditta, the login company, instead of looping over companies.
                    // The helper can return true while leaving a message in err, and the null
                    // check below turns that into a false result.
                    if (EliminaFatturaRicevuta(Setting_Ditta, nomeFattura, out err))
                    {   
                        // The log text names the rejected-invoice method, but the line is written
                        // after a deletion.
                        SDK_ScriviLog("ElaboraFattureRicevuteScartate(). Elaborazione fatture ricevute eliminate completata con successo");
                    }
                }
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                String errore;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }

        /// <summary>
        /// Sincronizza lo stato delle fatture nell'xml delle ricevute con quelle presenti nel db consolle nella data e ditta specificate.
        /// </summary>
        /// <param name="dataRicezione">La data di ricezione delle fatture elettroniche nel db consolle</param>
        /// <param name="err">Variabile di output del messaggio</param>
        /// <returns>True in caso di sincronizzazione corretta</returns>
        public bool SDK_SincronizzaFatture_RicevuteXml(DateTime dataRicezione, out string err)
        {   
            err = null;
            try
            {   
                //Imposto la variabile globale enum in Ricevute per la creazione del semaforo e per il file di log nella funzione SDK_ScriviLog()
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                //Inizializzo l'oggetto SDK
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err)
                    && ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                {   
                    // Rewrites the FATTURE_RICEVUTE.xml rows of the given reception date from
                    // consolle data, restoring protocol year and number as well.
                    if (SincronizzaFatture_RicevuteXml(Setting_Ditta, dataRicezione, out err))
                    {   
                        SDK_ScriviLog("SincronizzaFatture_RicevuteXml(). Elaborazione sincronizzazione Fatture_Ricevute.xml da database completata con successo");
                    }
                }
                if (err == null)
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                String errore;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errore))
                    if (!String.IsNullOrEmpty(errore))
                    {   
                        err += errore;
                        SDK_ScriviLog(errore);
                    }
                SDK_ScriviLog(err);
                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }

        /// <summary>
        /// Connectivity check only. It initialises the SDK and returns true when the company list
        /// of the archive environment has at least one entry. It takes no semaphore and writes no
        /// ULTIME_ELABORAZIONI stamp.
        /// </summary>
        public bool SDK_Handshake(out string err)
        {   
            err = null;
            var ditte = new ClsDitte.Ditte_Collection();
            try
            {   
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {   
                    SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                    // lettura dell'elenco delle ditte di Business File
                    if (oSdk.SDK_BFile_GetElencoDitte(out ditte, out err))
                    {   
                        SDK_ScriviLog("SDK_Handshake(). Collegamento con Ambiente di Business File avvenuto con successo");
                        // An empty or null company list means the environment answered but has
                        // nothing usable, so the handshake counts as failed.
                        if (ditte != null && ditte.Count > 0)
                        {   
                            return true;
                        }
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Only initialises the SDK with the given credentials, without loading company parameters
        /// or taking a lock. An exception is reported through GestException and gives false.
        /// </summary>
        public bool SDK_Login(string username, string password, string ditta, out string err)
        {   
            bool esito = true;
            err = null;
            try
            {   
                esito = oSdk.SDK_FEGateway_Initialize(username, password, ditta, out err);
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
                esito = false;
            }
            return err.Length >= 0 && esito;
        }

        /// <summary>
        /// Searches FEGateway.xml for the first element named after the lower-cased key, anywhere
        /// in the document, and returns its inner text. The result is null when the key is empty,
        /// the element is missing or loading fails; a load failure is also logged. The file is
        /// loaded on every call, which is why the Setting_ properties see edits without a restart.
        /// </summary>
        public string SDK_GetSetting(string key)
        {   
            String nomeFileConfig = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            String valore = null;
            try
            {   
                if (!String.IsNullOrEmpty(key))
                {   
                    XmlDocument doc = new XmlDocument();
                    doc.Load(nomeFileConfig);
                    doc.GetElementsByTagName(key.ToLower());
                    if (doc != null
                        && doc.GetElementsByTagName(key.ToLower()) != null
                        && doc.GetElementsByTagName(key.ToLower()).Item(0) != null)
                    {   
                        valore = doc.GetElementsByTagName(key.ToLower()).Item(0).InnerText;
                    }
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
            return valore;
        }

        /// <summary>
        /// Writes value into the first element named after the lower-cased key and saves the file.
        /// A key that does not exist is not added, so only keys already in the file, such as those
        /// written by AggiornaSchemaLog, can be set.
        /// </summary>
        public void SDK_SetSetting(string key, string value)
        {   
            String nomeFileConfig = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            try
            {   
                if (!String.IsNullOrEmpty(key))
                {   
                    XmlDocument doc = new XmlDocument();
                    doc.Load(nomeFileConfig);
                    if (doc != null
                        && doc.GetElementsByTagName(key.ToLower()) != null
                        && doc.GetElementsByTagName(key.ToLower()).Item(0) != null
                    )
                    {   
                        doc.GetElementsByTagName(key.ToLower()).Item(0).InnerText = value;
                        doc.Save(nomeFileConfig);
                    }
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
        }

        /// <summary>
        /// Creates the folder tree and the four files when they are missing. Existing folders and
        /// files are kept, but CreaFileLog always runs AggiornaSchemaLog afterwards, which is how
        /// new settings keys reach an existing FEGateway.xml.
        /// </summary>
        public bool SDK_CreaRootCartelle(out string err)
        {   
            err = null;
            String FEGatewayDirectory = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
            try
            {   
                CreaCartellaRoot(FEGatewayDirectory);
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_EMESSE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_RICEVUTE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_EMESSE_ELABORATE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_RICEVUTE_ELABORATE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_EMESSE_SCARTATE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_RICEVUTE_SCARTATE));
                CreaCartellaRoot(Path.Combine(FEGatewayDirectory, FOLDER_LOGS));

                // The logs are created after FE Log exists, since CreaFileLog writes the file
                // directly into that folder.
                CreaFileLog(Path.Combine(Path.Combine(FEGatewayDirectory, FOLDER_LOGS), FILE_LOGS_FE_EMESSE));
                CreaFileLog(Path.Combine(Path.Combine(FEGatewayDirectory, FOLDER_LOGS), FILE_LOGS_FE_RICEVUTE));
                CreaFileLog(Path.Combine(Path.Combine(FEGatewayDirectory, FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO));

                CreaFileLog(Path.Combine(ApplicationDirectory, FILE_PARAMETER));
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Overload that drops the error text, so failures to write the log go unreported.
        /// </summary>
        public bool SDK_ScriviLog(string testo)
        {   
            String err;
            return SDK_ScriviLog(testo, out err);
        }

        /// <summary>
        /// Appends one timestamped, tab-separated line to FE
        /// Log\&lt;flow&gt;_&lt;day&gt;_&lt;month&gt;_&lt;year&gt;.txt. Day, month and hour are not
        /// zero-padded, but minutes and seconds are, so a time at hour 9, minute 5, second 7 prints
        /// as 9:05:07. GetNomeFileLog is refreshed here, and empty text writes nothing and returns
        /// true.
        /// </summary>
        public bool SDK_ScriviLog(string testo, out string err)
        {   
            err = null;
            if (!String.IsNullOrEmpty(testo))
            {   
                String dataFile = DateTime.Now.Day + "_" + DateTime.Now.Month + "_" + DateTime.Now.Year;
                // The '00.##' format pads an integer to two digits and adds no fraction, so 5
                // becomes 05 and 42 stays 42.
                String dataLog = DateTime.Now.Day + "/" + DateTime.Now.Month + "/" + DateTime.Now.Year + " " + DateTime.Now.Hour + ":"
                                 + DateTime.Now.Minute.ToString("00.##") + ":" + DateTime.Now.Second.ToString("00.##");
                String appDirLogDir = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS);

                dataLog = dataLog + "\t" + testo + Environment.NewLine;
                // The flow enum's name is the prefix, so emitted and received runs on the same day
                // write to different files.
                GetNomeFileLog = ImpostaFlussoElabDati + "_" + dataFile + ".txt";
                // The two false flags are passed to the SDK writer as they stand. The text already
                // ends with a newline, so each call adds exactly one line.
                if (!ClsIntegrazioneSdk.ScriviFile(appDirLogDir, GetNomeFileLog, dataLog, false, false, ref err))
                {   
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Removes the row of nomeFattura from FATTURE_RICEVUTE.xml when elimina is true. The file
        /// is saved even when no row was found, and nomeFileLog is not used by this overload.
        /// </summary>
        public bool SDK_ScriviFepaLog(String nomeFattura, string nomeFileLog, bool elimina)
        {   
            String percorso = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS),
                FILE_LOGS_FE_RICEVUTE);
            try
            {   
                XmlDocument doc = new XmlDocument();
                doc.Load(percorso);
                if (doc != null    //Aggiornamento del log file
                    && doc.GetElementsByTagName("fatture_ricevute") != null
                )
                {   
                    var fatt = TrovaFatturaLog(doc, "fatture_ricevute", nomeFattura);
                    if (fatt != null & elimina)
                    {   
                        fatt.ParentNode.RemoveChild(fatt);
                    }
                    doc.Save(percorso);
                    return true;
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
            return false;
        }

        /// <summary>
        /// Overload for ordinary progress rows: protocol year and number are written only when the
        /// row is new, never on an update.
        /// </summary>
        public bool SDK_ScriviFepaLog(String nomeFattura, int posFattinLotto, String piva, DateTime dataRicezioneFatt, String statoElaborazione,
            String descrStatoElaborazione, int annoProtocollo, int progProtocollo, string nomeFileLog)
        {   
            bool bAggiornaTuttiCampi = false;
            return SDK_ScriviFepaLog(nomeFattura, posFattinLotto, piva, dataRicezioneFatt, statoElaborazione, descrStatoElaborazione,
                annoProtocollo, progProtocollo, nomeFileLog, bAggiornaTuttiCampi);
        }

        /// <summary>
        /// Inserts or updates one received-invoice row. An existing row gets the new status,
        /// cleaned description, VAT and reception date, the protocol fields only when
        /// bAggiornaTuttiCampi is set, and the current log name appended if absent. A missing row
        /// is created with every field. The updates assume the layout this method creates, so a row
        /// lacking one of those children throws and is reported through GestException.
        /// </summary>
        public bool SDK_ScriviFepaLog(String nomeFattura, int posFattinLotto, String piva, DateTime dataRicezioneFatt, String statoElaborazione,
            String descrStatoElaborazione, int annoProtocollo, int progProtocollo, string nomeFileLog, bool bAggiornaTuttiCampi)
        {   
            String percorso = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS),
                FILE_LOGS_FE_RICEVUTE);
            try
            {   
                XmlDocument doc = new XmlDocument();
                doc.Load(percorso);
                if (doc != null    //Aggiornamento del log file
                    && doc.GetElementsByTagName("fatture_ricevute") != null
                )
                {   
                    var fatt = TrovaFatturaLog(doc, "fatture_ricevute", nomeFattura);
                    if (fatt != null)
                    {   
                        (fatt.SelectSingleNode(".//elaborazione/stato")).InnerXml = statoElaborazione;
                        (fatt.SelectSingleNode(".//elaborazione/descrizione")).InnerXml = PulisciCaratteriSpeciali(descrStatoElaborazione);
                        (fatt.SelectSingleNode(".//partita_iva")).InnerXml = String.IsNullOrEmpty(piva) ? "" : piva;
                        (fatt.SelectSingleNode(".//data_ricezione")).InnerXml = dataRicezioneFatt.ToString();
                        if (bAggiornaTuttiCampi)
                        {   
                            (fatt.SelectSingleNode(".//anno_protocollo")).InnerXml = annoProtocollo.ToString();
                            (fatt.SelectSingleNode(".//progressivo_protocollo")).InnerXml = progProtocollo.ToString();
                        }
                        // The check is a substring test on the whole list. With "A.txt" stored and
                        // nomeFileLog "B.txt" the list becomes "A.txt, B.txt"; a second call with
                        // "B.txt" leaves it unchanged.
                        if (!(fatt.SelectSingleNode(".//elaborazione/log")).InnerXml.Contains(nomeFileLog))
                        {   
                            (fatt.SelectSingleNode(".//elaborazione/log")).InnerXml = (fatt.SelectSingleNode(".//elaborazione/log")).InnerXml + ", " + nomeFileLog;
                        }
                    }
                    else
                    {   
                        // New rows follow the layout id_fattura, posizione_lotto, partita_iva,
                        // data_ricezione, anno_protocollo, progressivo_protocollo, then
                        // elaborazione with stato, descrizione and log. That is the shape the
                        // update branch selects from.
                        fatt = doc.CreateElement("fattura");
                        XmlElement idFattura = doc.CreateElement("id_fattura");
                        idFattura.InnerText = nomeFattura;
                        XmlElement posLotto = doc.CreateElement("posizione_lotto");
                        posLotto.InnerText = posFattinLotto.ToString();
                        XmlElement partitaIva = doc.CreateElement("partita_iva");
                        partitaIva.InnerText = String.IsNullOrEmpty(piva) ? "" : piva;
                        XmlElement dataRicezione = doc.CreateElement("data_ricezione");
                        // DateTime.ToString() without a format uses the current culture, so the
                        // stored date format follows the machine's regional settings.
                        dataRicezione.InnerText = dataRicezioneFatt.ToString();
                        XmlElement annoProt = doc.CreateElement("anno_protocollo");
                        annoProt.InnerText = annoProtocollo.ToString();
                        XmlElement progProt = doc.CreateElement("progressivo_protocollo");
                        progProt.InnerText = progProtocollo.ToString();
                        XmlElement elaborazione = doc.CreateElement("elaborazione");
                        XmlElement stato = doc.CreateElement("stato");
                        stato.InnerText = statoElaborazione;
                        XmlElement descrizione = doc.CreateElement("descrizione");
                        // Descriptions go through PulisciCaratteriSpeciali here as in the update
                        // branch, so both paths store the same cleaned text.
                        descrizione.InnerText = PulisciCaratteriSpeciali(descrStatoElaborazione);
                        XmlElement log = doc.CreateElement("log");
                        log.InnerText = nomeFileLog;
                        elaborazione.AppendChild(stato);
                        elaborazione.AppendChild(descrizione);
                        elaborazione.AppendChild(log);
                        fatt.AppendChild(idFattura);
                        fatt.AppendChild(posLotto);
                        fatt.AppendChild(partitaIva);
                        fatt.AppendChild(dataRicezione);
                        fatt.AppendChild(annoProt);
                        fatt.AppendChild(progProt);
                        fatt.AppendChild(elaborazione);
                        // Appended to the document root, which CreaFileLog creates as
                        // fatture_ricevute.
                        doc.DocumentElement.AppendChild(fatt);
                    }
                    // The whole document is saved back on each call, so concurrent writers of this
                    // file would overwrite one another; the BF semaphore keeps runs of one flow
                    // apart.
                    doc.Save(percorso);
                    return true;
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
            return false;
        }

        /// <summary>
        /// Inserts or updates one emitted-invoice row in FATTURE_EMESSE.xml. On an existing row
        /// each group changes only when its inputs are present: status and description together,
        /// VAT alone, and the archiviazione block only when provider, state and check date are all
        /// given. Passing nulls therefore leaves a group untouched. The log name is appended as in
        /// the received-invoice log.
        /// </summary>
        public bool SDK_ScriviFeemLog(String nomeFattura, String piva, String statoElaborazione, String descrStatoElaborazione,
            EnumTipoDriverFornitore? providerArchiviazione, String statoArchiviazione, String messaggioProvider, DateTime? dataControlloArchiviazione,
            string nomeFileLog)
        {   
            String percorso = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS),
                FILE_LOGS_FE_EMESSE);
            try
            {   
                XmlDocument doc = new XmlDocument();
                doc.Load(percorso);
                if (doc != null    //Aggiornamento del log file
                    && doc.GetElementsByTagName("fatture_emesse") != null
                )
                {   
                    var fatt = TrovaFatturaLog(doc, "fatture_emesse", nomeFattura);
                    if (fatt != null)
                    {   
                        // Callers that only report a provider state pass null here, so the last
                        // processing status survives.
                        if (!String.IsNullOrEmpty(statoElaborazione) && !String.IsNullOrEmpty(descrStatoElaborazione))
                        {   
                            (fatt.SelectSingleNode(".//elaborazione/stato")).InnerXml = statoElaborazione;
                            (fatt.SelectSingleNode(".//elaborazione/descrizione")).InnerXml = PulisciCaratteriSpeciali(descrStatoElaborazione);
                        }
                        // An empty VAT leaves the stored VAT as it is, so a failure before the
                        // data was read does not erase a known value.
                        if (!String.IsNullOrEmpty(piva))
                        {   
                            (fatt.SelectSingleNode(".//partita_iva")).InnerXml = piva;
                        }
                        // Same substring rule as the received-invoice log: the current log name is
                        // appended once, separated by a comma.
                        if (!(fatt.SelectSingleNode(".//elaborazione/log")).InnerXml.Contains(nomeFileLog))
                        {   
                            (fatt.SelectSingleNode(".//elaborazione/log")).InnerXml = (fatt.SelectSingleNode(".//elaborazione/log")).InnerXml + ", " + nomeFileLog;
                        }
                        //Verifica se era stata o è attiva l'archiviazione
                        if (providerArchiviazione != null && !String.IsNullOrEmpty(statoArchiviazione) && dataControlloArchiviazione != null)
                        {   
                            (fatt.SelectSingleNode(".//archiviazione/provider")).InnerXml = providerArchiviazione.ToString();
                            (fatt.SelectSingleNode(".//archiviazione/stato")).InnerXml = statoArchiviazione.ToString();
                            (fatt.SelectSingleNode(".//archiviazione/data_controllo")).InnerXml = dataControlloArchiviazione.ToString();
                            // Rows that were written without a messaggio_provider child get one on
                            // their first archiviazione update.
                            if (fatt.SelectSingleNode(".//archiviazione/messaggio_provider") == null)
                            {   
                                var archi = fatt.SelectSingleNode(".//archiviazione");
                                var messaggioProvider2 = doc.CreateElement("messaggio_provider");
                                messaggioProvider2.InnerText = String.IsNullOrEmpty(messaggioProvider) ? "" : PulisciCaratteriSpeciali(messaggioProvider);
                                archi.AppendChild(messaggioProvider2);
                            }
                            else
                            {   
                                (fatt.SelectSingleNode(".//archiviazione/messaggio_provider")).InnerXml = String.IsNullOrEmpty(messaggioProvider)
                                                                                                               ? ""
                                                                                                               : PulisciCaratteriSpeciali(messaggioProvider);
                            }
                        }
                    }
                    else
                    {   
                        // New rows always carry an archiviazione block, even an empty one, so
                        // later updates can select its children.
                        fatt = doc.CreateElement("fattura");
                        XmlElement idFattura = doc.CreateElement("id_fattura");
                        idFattura.InnerText = String.IsNullOrEmpty(nomeFattura) ? "" : nomeFattura;
                        XmlElement partitaIva = doc.CreateElement("partita_iva");
                        partitaIva.InnerText = String.IsNullOrEmpty(piva) ? "" : piva;
                        XmlElement elaborazione = doc.CreateElement("elaborazione");
                        XmlElement stato = doc.CreateElement("stato");
                        stato.InnerText = String.IsNullOrEmpty(statoElaborazione) ? "" : statoElaborazione;
                        XmlElement descrizione = doc.CreateElement("descrizione");
                        descrizione.InnerText = String.IsNullOrEmpty(descrStatoElaborazione)
                                                    ? ""
                                                    : PulisciCaratteriSpeciali(descrStatoElaborazione);
                        XmlElement log = doc.CreateElement("log");
                        log.InnerText = String.IsNullOrEmpty(nomeFileLog) ? "" : nomeFileLog;
                        XmlElement archiv = doc.CreateElement("archiviazione");
                        XmlElement provider = doc.CreateElement("provider");
                        // A nullable enum's ToString gives the member name, for example DOC, and
                        // the ternary gives an empty text when no provider is passed.
                        provider.InnerText = providerArchiviazione != null ? providerArchiviazione.ToString() : "";
                        XmlElement statoArchiv = doc.CreateElement("stato");
                        statoArchiv.InnerText = String.IsNullOrEmpty(statoArchiviazione) ? "" : statoArchiviazione.ToString();
                        XmlElement dataControlloArchiv = doc.CreateElement("data_controllo");
                        dataControlloArchiv.InnerText = dataControlloArchiviazione != null ? dataControlloArchiviazione.ToString() : "";
                        XmlElement messaggioProvider2 = doc.CreateElement("messaggio_provider");
                        messaggioProvider2.InnerText = String.IsNullOrEmpty(messaggioProvider) ? "" : messaggioProvider;
                        elaborazione.AppendChild(stato);
                        elaborazione.AppendChild(descrizione);
                        elaborazione.AppendChild(log);
                        archiv.AppendChild(provider);
                        archiv.AppendChild(statoArchiv);
                        archiv.AppendChild(dataControlloArchiv);
                        archiv.AppendChild(messaggioProvider2);
                        fatt.AppendChild(idFattura);
                        fatt.AppendChild(partitaIva);
                        fatt.AppendChild(elaborazione);
                        fatt.AppendChild(archiv);
                        doc.DocumentElement.AppendChild(fatt);
                    }
                    doc.Save(percorso);
                    return true;
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
            return false;
        }

        /// <summary>
        /// Cerca nel log il nodo fattura con l'id_fattura indicato confrontando il testo, senza comporre query XPath con il nome
        /// </summary>
        private static XmlNode TrovaFatturaLog(XmlDocument doc, string nodoRadice, string nomeFattura)
        {   
            // A null name is compared as empty text, so it matches a row whose id_fattura is
            // empty.
            String idCercato = nomeFattura ?? "";
            // Selects fattura children of the given root element at any depth. nodoRadice is
            // always a fixed element name supplied by the callers in this class.
            XmlNodeList fatture = doc.SelectNodes("//" + nodoRadice + "/fattura");
            if (fatture == null)
            {   
                return null;
            }
            foreach (XmlNode fattura in fatture)
            {   
                XmlNode idFattura = fattura.SelectSingleNode("id_fattura");
                // The exact text comparison is case-sensitive, so names that differ only in letter
                // case are kept as separate rows.
                if (idFattura != null && idFattura.InnerText == idCercato)
                {   
                    return fattura;
                }
            }
            return null;
        }

        /// <summary>
        /// Inserisce o aggiorna alla fine del Log la data e l'ora dell'ultima elaborazione per il tipo di flusso passato
        /// </summary>
        /// <param name="key"> Chiave può essere: "dt_fa"-Data_Fatture_Attive, "dt_na"-Data_Notifiche_Attive, "dt_fp"-Data_Fatture_Passive, "dt_np"-Data_Notifiche_Passive </param>
        public bool SDK_ScriviUltimoAggLog(String key, string errore)
        {   
            String percorso = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO);
            try
            {   
                if (!String.IsNullOrEmpty(key))
                {   
                    XmlDocument doc = new XmlDocument();
                    doc.Load(percorso);
                    if (doc != null
                        && doc.GetElementsByTagName(key.ToLower()) != null
                        && doc.GetElementsByTagName(key.ToLower()).Item(0) != null
                    )
                    {   
                        // Overwrites the node text with the current time in dd/MM/yyyy HH:mm:ss
                        // and resets the attributes to OK and an empty error. A non-empty errore
                        // then switches them to KO with the message. A key whose node is missing
                        // returns false and changes nothing.
                        XmlNode nde = doc.GetElementsByTagName(key.ToLower()).Item(0);
                        nde.InnerText = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");
                        (nde as XmlElement).SetAttribute("stato", "OK");
                        (nde as XmlElement).SetAttribute("errore", "");
                        if (!String.IsNullOrEmpty(errore))
                        {   
                            (nde as XmlElement).SetAttribute("stato", "KO");
                            (nde as XmlElement).SetAttribute("errore", errore);
                        }
                        doc.Save(percorso);
                        return true;
                    }
                }
            }catch (Exception ex)
            {   
                GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERROR);
            }
            return false;
        }

        public string LeggiParametriVersione()
        {   
            return ClsFramework.VersioneConFix_StringConPunto();
        }

        /// <summary>
        /// Recupera la configurazione per abilitare o meno la mascheratura del nome file delle fatture ricevute e scartate.
        /// </summary>
        public void LeggiParametri_FEGATEWAY_ABILITA_MASCHERA_FILE()
        {   
            var valore = "N";
            // valore is preset to N, but the out parameter of GetValore overwrites it. A null
            // result leaves masking off.
            ClsElencoParametriValori.GetValore(Utilities.Utility.ClsParametriPersonalizzazioni.Paramtri.FEGATEWAY_ABILITA_MASCHERA_FILE, ClsFramework.CodiceDitta,
                ClsFramework.Login, out valore);
            if (valore != null)
            {   
                // The comparison is case-insensitive on S. Any other value leaves the flag as it
                // was, which on a new instance is false.
                if (valore.ToUpper() == "S")
                    IsAbilitaMascheraFile = true;
            }
        }

        /// <summary>
        /// Turns a signed .p7m into a deserialized invoice object. The SDK extracts the embedded
        /// XML to a file, its schema version is detected, and its text is re-encoded as UTF-8 bytes
        /// and deserialized. The extracted file is deleted only on success. versione starts as
        /// Versione133 and is overwritten by detection.
        /// </summary>
        protected bool FattElettr_GetFattElettrFromP7m(string pathFileP7m, ref Object objFattElettr, out Utility.ClsVersione.VersioneFatturaElettronica versione, ref string err)
        {   
            String pathXml = "";
            byte[] stream = null;
            versione = Utility.ClsVersione.VersioneFatturaElettronica.Versione133;
            try
            {   
                if (FattElettr_GetXmlFattElettrFromP7m(pathFileP7m, ref pathXml, ref err))
                {   
                    // A file whose version cannot be detected stops here, with the extracted XML
                    // left on disk.
                    if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, out versione))
                    {   
                        return false;
                    }
                    // ReadAllText decodes the file as UTF-8 unless a byte-order mark says
                    // otherwise, and the text is re-encoded as UTF-8 for the deserializer.
                    stream = Encoding.UTF8.GetBytes(File.ReadAllText(pathXml));
                    if (FattElettr_GetObjFattElettrStreamXml(versione, ref stream, ref objFattElettr, out err))
                    {   
                        File.Delete(pathXml);
                        return true;
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Thin wrapper. pathXml receives the path of the extracted plain XML chosen by the SDK.
        /// </summary>
        protected bool FattElettr_GetXmlFattElettrFromP7m(string pathFileP7m, ref string pathXml, ref string err)
        {   
            try
            {   
                if (EstraiFileOriginarioDaFileFirmato(pathFileP7m, ref pathXml, ref err))
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Loads an invoice file by its extension. For .p7m the raw signed bytes go into
        /// streamFatturaFirmata and the object comes from FattElettr_GetFattElettrFromP7m. For .xml
        /// the text is re-encoded to UTF-8 bytes and deserialized when its detected version is
        /// Versione120 or Versione133. Other extensions or versions are logged and return false.
        /// Callers map Versione120 to the simplified schema type.
        /// </summary>
        protected bool EstraiFileByteDaFileEstensione(string pathFile, ref Object oFattElettr,
            out Utility.ClsVersione.VersioneFatturaElettronica versione, out byte[] streamFatturaFirmata, out string err)
        {   
            Utility.ClsVersione.VersioneFatturaElettronica tipo = default(Utility.ClsVersione.VersioneFatturaElettronica);
            streamFatturaFirmata = null;
            err = null;
            versione = Utility.ClsVersione.VersioneFatturaElettronica.Versione133;
            try
            {   
                String estensione = Path.GetExtension(pathFile);
                // The extension test is case-insensitive, so .P7M and .XML are accepted as well.
                if (estensione.ToLower() == ".p7m")
                {   
                    //leggo il file p7m in byte per controllo DocEasy
                    streamFatturaFirmata = File.ReadAllBytes(pathFile);
                    if (!FattElettr_GetFattElettrFromP7m(pathFile, ref oFattElettr, out tipo, ref err))
                    {   
                        SDK_ScriviLog("Errore estrazione fattura elettronica Sdi/Pec da .p7m " + err);
                        return false;
                    }
                    versione = tipo;
                }
                else if (estensione.ToLower() == ".xml")
                {   
                    //leggo il file xml in byte per controllo DocEasy
                    streamFatturaFirmata = Encoding.UTF8.GetBytes(File.ReadAllText(pathFile));
                    if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathFile, out tipo))
                    {   
                        SDK_ScriviLog("Errore estrazione tipo fattura elettronica Sdi/Pec da .xml " + err);
                        return false;
                    }
                    // Only the two versions listed reach deserialization; every other detected
                    // value ends in the default branch.
                    switch (tipo)
                    {   
                        case Utility.ClsVersione.VersioneFatturaElettronica.Versione120:
                        case Utility.ClsVersione.VersioneFatturaElettronica.Versione133:
                            if (!FattElettr_GetObjFattElettrStreamXml(tipo, ref streamFatturaFirmata, ref oFattElettr, out err))
                            {   
                                SDK_ScriviLog("Errore estrazione fattura elettronica Sdi/Pec da .xml " + err);
                                return false;
                            }
                            versione = tipo;
                            break;
                        default:
                            SDK_ScriviLog("Errore estrazione tipo fattura elettronica Sdi/Pec da .xml " + err);
                            return false;
                    }
                }
                else
                {   
                    SDK_ScriviLog("Errore nel controllo del file fattura elettronica Sdi/Pec. Il file non è .p7m o .xml ma " + estensione.ToLower());
                    return false;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return true;
        }

        /// <summary>
        /// Clears err first, then delegates to the SDK. pathFileEstratto receives the extracted
        /// file's path by ref.
        /// </summary>
        protected bool EstraiFileOriginarioDaFileFirmato(string pathFileFirmato, ref string pathFileEstratto, ref string err)
        {   
            err = null;
            try
            {   
                if (oSdk.SDK_EstraiFileOriginarioDaFileFirmato(pathFileFirmato, ref pathFileEstratto, ref err))
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Processes one received invoice file, which may hold several bodies (a batch). For each
        /// body it writes a KO placeholder row, extracts data, checks the recipient against the
        /// current company, writes a single-body XML, takes a protocol number, stores the invoice
        /// in the database (plus the batch on body 0), optionally archives it, then renders and
        /// moves it. A failure before or at the database writes, or in the export, returns false
        /// and skips the remaining bodies. An archive failure only copies the file to FE Ricevute
        /// Scartate.
        /// </summary>
        protected bool AnalizzaFatture(FattElettr_1_2_1.FatturaElettronicaType objFattElettr, string cessionarioPivaDittaImpInf, string cessionarioCodFiscDittaImpInf,
            string dittabf, string utenteBf, string nomeFattura, byte[] streamFile, string pathFile, DatiNotificheSdi notifica, int codCateg, out string err,
            string idSdi, string versioneTracciato, DateTime dataRicezione, string fatturaPassivaNote,
            EnumTipoDriverFornitore enumTipoProvider, string idDocProvider, int numCampoAnnoProtocollo, int numCampoNumProtocollo)
        {   
            err = null;
            FattElettr_1_2_1.TipoDocumentoType tipoDoc = FattElettr_1_2_1.TipoDocumentoType.TD01; //Per determinare il tipo di fattura da fe_consolle
            String codFiscale = null, partIva = null, ragSociale = null, nome = null, cognome = null, numDoc = null;
            String numPar = null, partIvaCessComm = null, codFiscaleCessComm = null, nomeFattSolaXml = null, nomeXmlSenzaPath = null;
            String strExt = null, suffissoLotto = null;
            // 1900-01-01 serves as the empty date for document and linked-invoice dates.
            // RecuperaDatiFattura resets both to it for every body.
            DateTime dataDoc = new DateTime(1900, 1, 1), dataPar = new DateTime(1900, 1, 1);
            decimal Totale = 0;
            int primoIntProtocollo = 0, secondoIntProtocollo = 0, annoProtocollo = 0, progrProtocollo = 0;
            bool ciclaPerLoop = false;
            try
            {   
                //Controllo se il file è un lotto di fatture (più FatturaElettronicaBody)
                ciclaPerLoop = objFattElettr.FatturaElettronicaBody.Length > 1;
                for (int i = 0; i <= objFattElettr.FatturaElettronicaBody.Length - 1; i++)
                {   
                    if (ciclaPerLoop)
                    {   
                        //Elimino la riga di log del lotto di riferimento
                        SDK_ScriviFepaLog(nomeFattura, GetNomeFileLog, true);
                        // Body index i becomes a one-based, four-digit suffix: i = 0 gives _0001
                        // and i = 11 gives _0012. The invoice key becomes name_0001 and so on.
                        suffissoLotto = "_" + (i + 1).ToString("0000");
                        nomeFattSolaXml = nomeFattura + suffissoLotto;
                        nomeXmlSenzaPath = Path.GetDirectoryName(pathFile) + "\\" + nomeFattSolaXml + ".xml";
                    }
                    else
                    {   
                        nomeFattSolaXml = nomeFattura;
                        nomeXmlSenzaPath = pathFile;
                    }
                    //Aggiungo una riga di log dove traccio il nome della fattura
                    SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                    // Called through the received-side overload, so sender fields always come from
                    // CedentePrestatore, with no swap for self-invoices.
                    if (!RecuperaDatiFattura(objFattElettr, i, ref codFiscale, ref partIva, ref ragSociale, ref nome, ref cognome, ref tipoDoc,
                            ref numDoc, ref dataDoc, ref numPar, ref dataPar, ref Totale, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err)
                    )
                    {   
                        err = "Errore nel recupero dati fattura: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (ciclaPerLoop)
                    {   
                        // For batches, the document number is stored as the extension, and the
                        // document year plus the one-based position as the two protocol integers;
                        // body 2 dated in a given year gives that year and 2. Single files pass a
                        // space and two zeros.
                        strExt = numDoc;
                        primoIntProtocollo = dataDoc.Year;
                        secondoIntProtocollo = (i + 1);
                    }
                    else
                    {   
                        strExt = " "; //Passo uno spazio in caso di singola fattura xml
                        primoIntProtocollo = 0;
                        secondoIntProtocollo = 0;
                    }
                    // RecuperaDatiFattura fills either the recipient VAT or, when that is absent,
                    // its fiscal code, so only one of these two checks applies. The comparison
                    // ignores case and surrounding spaces: "it0123 " equals "IT0123".
                    if (partIvaCessComm != null && partIvaCessComm.Trim().ToLower() != cessionarioPivaDittaImpInf.Trim().ToLower())
                    {   
                        err = "Fattura: " + nomeFattSolaXml + " errore nel controllo coerenza. La piva del Cessionario/Committente del file xml ("
                              + partIvaCessComm.Trim().ToUpper() + "), differisce da quella censita nella della Ditta Impronta Informatica ("
                              + cessionarioPivaDittaImpInf.Trim().ToUpper() + ")";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (codFiscaleCessComm != null && codFiscaleCessComm.Trim().ToLower() != cessionarioCodFiscDittaImpInf.Trim().ToLower())
                    {   
                        err = "Fattura: " + nomeFattSolaXml + " errore nel controllo coerenza. Il codice fiscale del Cessionario/Committente del file xml ("
                              + codFiscaleCessComm.Trim().ToUpper() + "), differisce da quello censito nella Ditta Impronta Informatica ("
                              + cessionarioCodFiscDittaImpInf.Trim().ToUpper() + ")";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    //Anno del protocollo dalla data di ricezione
                    annoProtocollo = Convert.ToInt32((dataRicezione.Year != 1 ? dataRicezione.Year : DateTime.Now.Year));
                    if (ciclaPerLoop)
                    {   
                        //File allegato per ogni fattura del lotto
                        nomeXmlSenzaPath = GeneraNomeFileAllegatoLotto(pathFile, suffissoLotto, out err);
                        File.WriteAllBytes(nomeXmlSenzaPath, streamFile);
                    }
                    string basisXmlFilePathChiaro;
                    // Writes the single-body plain XML derived from nomeXmlSenzaPath. Its path is
                    // then reused for archiving, HTML rendering and PDF creation.
                    if (!EstraiFatturaDaArchiviare(streamFile, objFattElettr, i, nomeXmlSenzaPath, out basisXmlFilePathChiaro, out err))
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + nomeFattSolaXml + ". Pos: " + i.ToString() +
                              ". Estrazione fallita: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    // A new protocol number is requested for each body, for the year computed
                    // above, and is written into the invoice record and the archive fields.
                    if (!ClsFEGateway.LeggiNuovoProtocollo(dittabf, annoProtocollo, out progrProtocollo, out err))
                    {   
                        err = "Errore nella lettura del db per il protocollo interno: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    // For batches, the batch name is passed so each body row is linked to its
                    // batch; single invoices pass null. The zeros, empty texts and two N flags are
                    // fixed values for received invoices.
                    if (!ClsFEGateway.ScriviFatturaElettrImportata(dittabf, nomeFattSolaXml, ciclaPerLoop ? nomeFattura : null, idSdi, strExt,
                            primoIntProtocollo, secondoIntProtocollo, codFiscale, partIva, ragSociale, nome,
                            cognome, 0, "" + tipoDoc.ToString(), "",
                            numDoc, 0, "", dataDoc, numPar, 0, "", dataPar, Totale, dataRicezione, "N", "N", Path.GetFileName(pathFile), versioneTracciato,
                            fatturaPassivaNote,
                            enumTipoProvider.ToString(), idDocProvider,
                            annoProtocollo, progrProtocollo, notifica, out err)
                    )
                    {   
                        err = "Errore nella scrittura della fattura nel db: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    // The batch itself, with the complete original bytes, is written once, on the
                    // first body.
                    if (ciclaPerLoop && i == 0)
                    {   
                        if (!ClsFEGateway.ScriviLottoImportato(nomeFattura, idSdi, streamFile, Path.GetFileName(pathFile), enumTipoProvider.ToString(), idDocProvider, versioneTracciato, out err))
                        {   
                            err = "Errore nella scrittura del lotto nel db: " + err;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                            return false;
                        }
                    }
                    // An archive failure is not fatal. The plain single-body XML is copied from
                    // the hidden temp FE Ricevute folder to FE Ricevute Scartate, where
                    // SDK_ElaboraFattureRicevuteScartate can retry it, and processing continues
                    // with the export.
                    if (Setting_ArchiviaFepaBf)
                    {   
                        String fileNameFattDaArchiviare = Path.GetFileName(basisXmlFilePathChiaro);
                        int idDocumento;
                        string messaggioProv;
                        if (ArchiviaAutomaticamenteInBF(dittabf, utenteBf, nomeXmlSenzaPath, basisXmlFilePathChiaro, codCateg,
                            annoProtocollo, progrProtocollo, numCampoAnnoProtocollo, numCampoNumProtocollo, out idDocumento, out messaggioProv))
                        {   
                            err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(nomeXmlSenzaPath) + ". Archiviata in Business File con successo";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "OK", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                        else
                        {   
                            //Copio il file non archiviato sotto la cartella FE Ricevute Scartate
                            String nomeFePath = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                            String app = Path.Combine(Path.Combine(Path.Combine(nomeFePath, FOLDER_HIDDEN_TMP), "FE Ricevute"), fileNameFattDaArchiviare);
                            CopiaFile(app, Path.Combine(nomeFePath, FOLDER_RICEVUTE_SCARTATE));
                            err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + fileNameFattDaArchiviare + ". Non archiviata in Business File e spostata sotto la cartella FE Ricevute Scartate: " + messaggioProv;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                    }
                    // Renders the body to PDF and moves the files into FE Ricevute. For body 0 it
                    // also moves the received file itself, which is why later bodies only produce
                    // PDFs.
                    if (ElaboraFatturaDaArchiviare(basisXmlFilePathChiaro, pathFile, i, out err))
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(nomeXmlSenzaPath) + ". Esportazione della fattura nella cartella FE RICEVUTE con successo";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "OK", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                    }
                    else
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + nomeFattSolaXml + ". Errore nell'esportazione della fattura nella cartella FE RICEVUTE: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                }
                // Reached only when every body got through the export. The log rows then end with
                // the export's OK status for each body.
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Same per-body pipeline as AnalizzaFatture, for the simplified invoice schema. Only data
        /// extraction and single-body extraction use the simplified types, and the stored document
        /// type is the simplified enum's name.
        /// </summary>
        protected bool AnalizzaFattureFSM10(FattElettr_Semplificata_1_0_1.FatturaElettronicaType objFattElettr, string cessionarioPivaDittaImpInf, string cessionarioCodFiscDittaImpInf,
            string dittabf, string utenteBf, string nomeFattura, byte[] streamFile, string pathFile, DatiNotificheSdi notifica, int codCateg, out string err,
            string idSdi, string versioneTracciato, DateTime dataRicezione, string fatturaPassivaNote,
            EnumTipoDriverFornitore enumTipoProvider, string idDocProvider, int numCampoAnnoProtocollo, int numCampoNumProtocollo)
        {   
            err = null;
            FattElettr_Semplificata_1_0_1.TipoDocumentoType tipoDoc = default(FattElettr_Semplificata_1_0_1.TipoDocumentoType); //Per determinare il tipo di fattura da fe_consolle

            String codFiscale = null, partIva = null, ragSociale = null, nome = null, cognome = null, numDoc = null;
            String numPar = null, partIvaCessComm = null, codFiscaleCessComm = null, nomeFattSolaXml = null, nomeXmlSenzaPath = null; 
            String strExt = null, suffissoLotto = null;
            DateTime dataDoc = new DateTime(1900, 1, 1), dataPar = new DateTime(1900, 1, 1);
            decimal Totale = 0;
            int primoIntProtocollo = 0, secondoIntProtocollo = 0, annoProtocollo = 0, progrProtocollo = 0;

            bool ciclaPerLoop = false;
            try
            {   
                //Controllo se il file è un lotto di fatture (più FatturaElettronicaBody)
                ciclaPerLoop = objFattElettr.FatturaElettronicaBody.Length > 1;
                for (int i = 0; i <= objFattElettr.FatturaElettronicaBody.Length - 1; i++)
                {   
                    if (ciclaPerLoop)
                    {   
                        //Elimino la riga di log del lotto di riferimento
                        SDK_ScriviFepaLog(nomeFattura, GetNomeFileLog, true);
                        suffissoLotto = "_" + (i + 1).ToString("0000");
                        nomeFattSolaXml = nomeFattura + suffissoLotto;
                        nomeXmlSenzaPath = Path.GetDirectoryName(pathFile) + "\\" + nomeFattSolaXml + ".xml";
                    }
                    else
                    {   
                        nomeFattSolaXml = nomeFattura;
                        nomeXmlSenzaPath = pathFile;
                    }
                    //Aggiungo una riga di log dove traccio il nome della fattura
                    SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                    // The simplified extractor never swaps sender and recipient, so the recipient
                    // check below always uses the invoice's CessionarioCommittente identifiers.
                    if (!RecuperaDatiFatturaFSM10(objFattElettr, i, ref codFiscale, ref partIva, ref ragSociale, ref nome, ref cognome, ref tipoDoc,
                            ref numDoc, ref dataDoc, ref numPar, ref dataPar, ref Totale, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err)
                    )
                    {   
                        err = "Errore nel recupero dati fattura: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (ciclaPerLoop)
                    {   
                        strExt = numDoc;
                        primoIntProtocollo = dataDoc.Year;
                        secondoIntProtocollo = (i + 1);
                    }
                    else
                    {   
                        strExt = " "; //Passo uno spazio in caso di singola fattura xml
                        primoIntProtocollo = 0;
                        secondoIntProtocollo = 0;
                    }

                    if (partIvaCessComm != null && partIvaCessComm.Trim().ToLower() != cessionarioPivaDittaImpInf.Trim().ToLower())
                    {   
                        err = "Fattura: " + nomeFattSolaXml + " errore nel controllo coerenza. La piva del Cessionario/Committente del file xml ("
                              + partIvaCessComm.Trim().ToUpper() + "), differisce da quella censita nella della Ditta Impronta Informatica ("
                              + cessionarioPivaDittaImpInf.Trim().ToUpper() + ")";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (codFiscaleCessComm != null && codFiscaleCessComm.Trim().ToLower() != cessionarioCodFiscDittaImpInf.Trim().ToLower())
                    {   
                        err = "Fattura: " + nomeFattSolaXml + " errore nel controllo coerenza. Il codice fiscale del Cessionario/Committente del file xml ("
                              + codFiscaleCessComm.Trim().ToUpper() + "), differisce da quello censito nella Ditta Impronta Informatica ("
                              + cessionarioCodFiscDittaImpInf.Trim().ToUpper() + ")";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    //Anno del protocollo dalla data di ricezione
                    annoProtocollo = Convert.ToInt32((dataRicezione.Year != 1 ? dataRicezione.Year : DateTime.Now.Year));
                    if (ciclaPerLoop)
                    {   
                        //File allegato per ogni fattura del lotto
                        nomeXmlSenzaPath = GeneraNomeFileAllegatoLotto(pathFile, suffissoLotto, out err);
                        File.WriteAllBytes(nomeXmlSenzaPath, streamFile);
                    }
                    string basisXmlFilePathChiaro;
                    // Single-body extraction for the simplified type, writing the plain XML used
                    // by archiving and PDF rendering.
                    if (!EstraiFatturaDaArchiviareFSM10(streamFile, objFattElettr, i, nomeXmlSenzaPath, out basisXmlFilePathChiaro, out err))
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + nomeFattSolaXml + ". Pos: " + i.ToString() +
                              ". Estrazione fallita: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (!ClsFEGateway.LeggiNuovoProtocollo(dittabf, annoProtocollo, out progrProtocollo, out err))
                    {   
                        err = "Errore nella lettura del db per il protocollo interno: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (!ClsFEGateway.ScriviFatturaElettrImportata(dittabf, nomeFattSolaXml, ciclaPerLoop ? nomeFattura : null, idSdi, strExt,
                            primoIntProtocollo, secondoIntProtocollo, codFiscale, partIva, ragSociale, nome,
                            cognome, 0, "" + tipoDoc.ToString(), "",
                            numDoc, 0, "", dataDoc, numPar, 0, "", dataPar, Totale, dataRicezione, "N", "N", Path.GetFileName(pathFile), versioneTracciato,
                            fatturaPassivaNote, enumTipoProvider.ToString(), idDocProvider,
                            annoProtocollo, progrProtocollo, notifica, out err)
                    )
                    {   
                        err = "Errore nella scrittura della fattura nel db: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                    if (ciclaPerLoop && i == 0)
                    {   
                        if (!ClsFEGateway.ScriviLottoImportato(nomeFattura, idSdi, streamFile, Path.GetFileName(pathFile), enumTipoProvider.ToString(), idDocProvider, versioneTracciato, out err))
                        {   
                            err = "Errore nella scrittura del lotto nel db: " + err;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                            return false;
                        }
                    }
                    // Same non-fatal archive step as in AnalizzaFatture: on failure the plain XML
                    // is copied to FE Ricevute Scartate and the export still runs.
                    if (Setting_ArchiviaFepaBf)
                    {   
                        String fileNameFattDaArchiviare = Path.GetFileName(basisXmlFilePathChiaro);
                        int idDocumento;
                        string messaggioProv;
                        if (ArchiviaAutomaticamenteInBF(dittabf, utenteBf, nomeXmlSenzaPath, basisXmlFilePathChiaro, codCateg,
                            annoProtocollo, progrProtocollo, numCampoAnnoProtocollo, numCampoNumProtocollo, out idDocumento, out messaggioProv))
                        {   
                            err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(nomeXmlSenzaPath) + ". Archiviata in Business File con successo";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "OK", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                        else
                        {   
                            //Copio il file non archiviato sotto la cartella FE Ricevute Scartate
                            String nomeFePath = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                            String app = Path.Combine(Path.Combine(Path.Combine(nomeFePath, FOLDER_HIDDEN_TMP), "FE Ricevute"), fileNameFattDaArchiviare);
                            CopiaFile(app, Path.Combine(nomeFePath, FOLDER_RICEVUTE_SCARTATE));
                            err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + fileNameFattDaArchiviare + ". Non archiviata in Business File e spostata sotto la cartella FE Ricevute Scartate: " + messaggioProv;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                    }
                    // The export step is shared with the full-schema path, since it works on the
                    // plain XML file rather than on the object.
                    if (ElaboraFatturaDaArchiviare(basisXmlFilePathChiaro, pathFile, i, out err))
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(nomeXmlSenzaPath) + ". Esportazione della fattura nella cartella FE RICEVUTE con successo";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "OK", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                    }
                    else
                    {   
                        err = (ciclaPerLoop ? "Fattura_Lotto: " : "Fattura: ") + nomeFattSolaXml + ". Errore nell'esportazione della fattura nella cartella FE RICEVUTE: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattSolaXml, i, partIva, dataRicezione, "KO", err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// True when the first body's TipoDocumento is one of TD16 to TD23. Only body 0 is
        /// inspected, so a batch is classified by its first invoice. It is used only on the
        /// outgoing side, to swap sender and recipient.
        /// </summary>
        private bool GetFeAutofattureOrIntegrazioni(FattElettr_1_2_1.FatturaElettronicaType objFattElettr)
        {   
            var tipoDoc = objFattElettr.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
            bool bAutofattureOrIntegrazioni = false;
            switch (tipoDoc)
            {   
                case FattElettr_1_2_1.TipoDocumentoType.TD16:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD17:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD18:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD19:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD20:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD21:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD22:
                    bAutofattureOrIntegrazioni = true;
                    break;
                case FattElettr_1_2_1.TipoDocumentoType.TD23:
                    bAutofattureOrIntegrazioni = true;
                    break;
                default:
                    bAutofattureOrIntegrazioni = false;
                    break;
            }
            return bAutofattureOrIntegrazioni;
        }

        /// <summary>
        /// Received-side overload: it passes false for bCicloAttivo, so no sender/recipient swap
        /// takes place.
        /// </summary>
        protected bool RecuperaDatiFattura(FattElettr_1_2_1.FatturaElettronicaType objFattElettr, int posizione,
            ref string codFiscale, ref string partIva, ref string ragSociale, ref string nome, ref string cognome,
            ref FattElettr_1_2_1.TipoDocumentoType tipoDoc, ref string numDoc, ref DateTime dataDoc, ref string numPar, ref DateTime dataPar, ref decimal totale, ref string versioneTracciato,
            ref string partIvaCessComm, ref string codFiscaleCessComm, out string err)
        {   
            return RecuperaDatiFattura(false, objFattElettr, posizione, ref codFiscale, ref partIva, ref ragSociale, ref nome, ref cognome, ref tipoDoc, ref numDoc, ref dataDoc, ref numPar,
                ref dataPar, ref totale, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err);
        }

        /// <summary>
        /// Fills the ref outputs from one body of a full-schema invoice. Sender fields are reset
        /// first, so nothing carries over from another body. The recipient identity comes from its
        /// VAT block when present, otherwise from its fiscal code, and the method returns false
        /// with err null when it has neither. With bCicloAttivo and a TD16–TD23 first body,
        /// identities and name fields come from the recipient, because there the company appears as
        /// recipient.
        /// </summary>
        protected bool RecuperaDatiFattura(bool bCicloAttivo, FattElettr_1_2_1.FatturaElettronicaType objFattElettr, int posizione,
            ref string codFiscale, ref string partIva, ref string ragSociale, ref string nome, ref string cognome,
            ref FattElettr_1_2_1.TipoDocumentoType tipoDoc, ref string numDoc, ref DateTime dataDoc, ref string numPar, ref DateTime dataPar, ref decimal totale, ref string versioneTracciato,
            ref string partIvaCessComm, ref string codFiscaleCessComm, out string err)
        {   
            err = null;
            String[] items = null;
            FattElettr_1_2_1.ItemsChoiceType3[] itemsElementName = null;
            decimal totStandard = 0;

            try
            {   
                //Reset del codice fiscale cedente e della partita iva
                codFiscale = "";
                partIva = "";
                ragSociale = "";
                nome = "";
                cognome = "";
                numDoc = "";
                dataDoc = new DateTime(1900, 1, 1);
                numPar = "";
                dataPar = new DateTime(1900, 1, 1);
                totale = 0;
                //Controllo se il TD è di tipo autofattura o integrazione
                bool bAutofattureOrIntegrazioni = false;
                if (bCicloAttivo) { bAutofattureOrIntegrazioni = GetFeAutofattureOrIntegrazioni(objFattElettr); }
                //Formato di trasmissione della fattura
                versioneTracciato = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione.ToString();
                //Recupero della P.Iva e CodFiscale dell'emittente
                if (objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale != null)
                {   
                    codFiscale = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale;
                }
                if (objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA != null)
                {   
                    // VAT is the country code plus the code, each trimmed: " IT" and "0123 " give
                    // IT0123.
                    partIva = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim()
                              + objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim();
                }

                if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA != null)
                {   
                    partIvaCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim()
                                      + objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim();
                }
                else if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale != null)
                {   
                    codFiscaleCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim();
                }
                else
                {   
                    return false;
                }
                // Swap example: for a self-invoice where the company is the recipient, the
                // company's VAT moves from partIvaCessComm into partIva, which
                // ElaboraFattureEmesse then matches against the configured companies.
                if (bAutofattureOrIntegrazioni)
                {   
                    //Autofatture o Integrazioni si invertono i dati tra Cedente_Prestatore e Committente
                    String app = codFiscale;
                    codFiscale = codFiscaleCessComm;
                    codFiscaleCessComm = app;
                    app = partIva;
                    partIva = partIvaCessComm;
                    partIvaCessComm = app;
                }
                //Recupero ragione/denom sociale
                itemsElementName = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName;
                items = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items;
                if (bAutofattureOrIntegrazioni)
                {   
                    //Autofatture o Integrazioni si invertono i dati tra Cedente_Prestatore e Committente
                    itemsElementName = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName;
                    items = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items;
                }
                // ItemsElementName and Items are parallel arrays from the XML choice element. The
                // name at index j tells what the value at the same index holds.
                for (int j = 0; j <= itemsElementName.Length - 1; j++)
                {   
                    //Cerco Denominazione, Nome e Cognome
                    if (itemsElementName[j] == FattElettr_1_2_1.ItemsChoiceType3.Denominazione)
                    {   
                        ragSociale = items[j];
                        if (!String.IsNullOrEmpty(ragSociale))
                        {   
                            // Line breaks are removed from the company name, so the stored name is
                            // a single line.
                            ragSociale = ragSociale.Replace("\r", "").Replace("\n", "").Replace("\r\n", "");
                        }
                    }
                    else if (itemsElementName[j] == FattElettr_1_2_1.ItemsChoiceType3.Nome)
                    {   
                        nome = items[j];
                    }
                    else if (itemsElementName[j] == FattElettr_1_2_1.ItemsChoiceType3.Cognome)
                    {  //cognome
                        cognome = items[j];
                    }
                }
                //Recupero totale e tipo documento
                tipoDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Numero != null)
                {   //Prendo il numero fattura
                    numDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Numero;
                }
                dataDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Data; //Data del documento
                //Recupera la lista degli importi
                FattElettr_1_2_1.DatiRiepilogoType[] riepilogoBeni = objFattElettr.FatturaElettronicaBody[posizione].DatiBeniServizi.DatiRiepilogo;
                //Scorro ogni riepilogo, sommando imponibile, imposta e spese accessorie
                foreach (FattElettr_1_2_1.DatiRiepilogoType prov in riepilogoBeni)
                {   
                    totStandard += prov.ImponibileImporto + prov.Imposta;
                    if (prov.SpeseAccessorieSpecified)
                        totStandard += prov.SpeseAccessorie;
                }
                //Verifica se specificato ImportoTotaleDocumento
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified)
                {   
                    totale = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento;
                }
                else
                {   
                    totale = totStandard;
                }
                //Recupera i dati delle fatture collegate
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate != null)
                {   
                    // Only the first linked invoice is kept: its id goes to numPar and, when
                    // specified, its date to dataPar.
                    numPar = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].IdDocumento;
                    if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].DataSpecified)
                    {   
                        dataPar = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].Data;
                    }
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Simplified-schema counterpart. There is no self-invoice swap, name items are read
        /// directly from CedentePrestatore, and the total is always the sum of Importo over
        /// DatiBeniServizi, so 50 and 72.50 give 122.50. Like the full version, it returns false
        /// with err null when the recipient has neither VAT nor fiscal code.
        /// </summary>
        protected bool RecuperaDatiFatturaFSM10(FattElettr_Semplificata_1_0_1.FatturaElettronicaType objFattElettr, int posizione,
            ref string codFiscale, ref string partIva, ref string ragSociale, ref string nome, ref string cognome,
            ref FattElettr_Semplificata_1_0_1.TipoDocumentoType tipoDoc, ref string numDoc, ref DateTime dataDoc, ref string numPar, ref DateTime dataPar, ref decimal totale, ref string versioneTracciato,
            ref string partIvaCessComm, ref string codFiscaleCessComm, out string err)
        {   
            err = null;
            FattElettr_Semplificata_1_0_1.ItemsChoiceType3[] itemsElementName = null;
            decimal totStandard = 0;

            try
            {   
                //Reset del codice fiscale cedente e della partita iva
                codFiscale = "";
                partIva = "";
                ragSociale = "";
                nome = "";
                cognome = "";
                numDoc = "";
                dataDoc = new DateTime(1900, 1, 1);
                numPar = "";
                dataPar = new DateTime(1900, 1, 1);
                totale = 0;
                //Formato di trasmissione della fattura
                versioneTracciato = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione.ToString();
                //Recupero della P.Iva e CodFiscale dell'emittente
                if (objFattElettr.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale != null)
                {   
                    // The fiscal code goes through ToString and the VAT parts through ToString
                    // before trimming; the resulting text has the same shape as in the full-schema
                    // extractor.
                    codFiscale = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale.ToString();
                }
                if (objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA != null)
                {   
                    partIva = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese.ToString().Trim()
                              + objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice.ToString().Trim();
                }

                if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA != null)
                {   
                    partIvaCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese.Trim()
                                      + objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice.Trim();
                }
                else if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale != null)
                {   
                    codFiscaleCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale.Trim();
                }
                else
                {   
                    return false;
                }
                //Recupero ragione/denom sociale
                itemsElementName = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName;
                for (int j = 0; j <= itemsElementName.Length - 1; j++)
                {   
                    //Cerco Denominazione, Nome e Cognome
                    if (itemsElementName[j] == FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Denominazione)
                    {   
                        ragSociale = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items[j];
                    }
                    else if (itemsElementName[j] == FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Nome)
                    {   
                        nome = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items[j];
                    }
                    else if (itemsElementName[j] == FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Cognome)
                    {  //cognome
                        cognome = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items[j];
                    }
                }
                //Recupero totale e tipo documento
                tipoDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Numero != null)
                {   //Prendo il numero fattura
                    numDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Numero;
                }
                dataDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Data; //Data del documento
                //Recupera la lista degli importi
                FattElettr_Semplificata_1_0_1.DatiBeniServiziType[] riepilogoBeni = objFattElettr.FatturaElettronicaBody[posizione].DatiBeniServizi;
                //Scorro ogni riga sommando gli importi
                foreach (FattElettr_Semplificata_1_0_1.DatiBeniServiziType prov in riepilogoBeni)
                {   
                    totStandard += prov.Importo;
                }
                totale = totStandard;
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Delegates to the SDK archive call. It passes the file as received, its plain XML, the
        /// category, and the protocol year and number with the field numbers that store them.
        /// idDocumento receives the new document id.
        /// </summary>
        protected bool ArchiviaAutomaticamenteInBF(string dittabf, String utenteBf, string pathFile, string pathFileXmlChiaro, int codCateg, int vAnnoProtocollo, int vNumProtocollo,
            int numCampoAnnoProtocollo, int numCampoNumProtocollo, out int idDocumento, out string err)
        {   
            err = null;
            idDocumento = 0;
            try
            {   
                if (oSdk.SDK_FEGateway_ArchiviaDocumento(dittabf, utenteBf, codCateg, pathFile, pathFileXmlChiaro,
                        vAnnoProtocollo, vNumProtocollo, numCampoAnnoProtocollo, numCampoNumProtocollo, out idDocumento, out err))
                {   
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Builds the per-body file name of a batch. For .p7m the suffix is inserted before every
        /// dot of the name without its last extension: dir\AB_CD.xml.p7m with _0002 becomes
        /// dir\AB_CD_0002.xml.p7m. For other extensions it goes before the extension: dir\AB_CD.xml
        /// becomes dir\AB_CD_0002.xml. On an exception it returns an empty text with err set.
        /// </summary>
        protected string GeneraNomeFileAllegatoLotto(String strPathNomeFile, string strProgrNomeFileLotto, out string err)
        {   
            err = null;
            var newPathFile = "";
            try
            {   
                if (Path.GetExtension(strPathNomeFile).ToLower() == ".p7m")
                {   
                    newPathFile = Path.GetDirectoryName(strPathNomeFile) + "\\" + Path.GetFileNameWithoutExtension(strPathNomeFile).Replace(".", strProgrNomeFileLotto + ".") + Path.GetExtension(strPathNomeFile);
                }
                else
                {   
                    newPathFile = Path.GetDirectoryName(strPathNomeFile) + "\\" + Path.GetFileNameWithoutExtension(strPathNomeFile) + strProgrNomeFileLotto +
                                  Path.GetExtension(strPathNomeFile);
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return newPathFile;
        }

        /// <summary>
        /// Deserializes the XML bytes, decoded as UTF-8, into an object of the given type, and
        /// returns the whitespace-preserving document text through innerXml.
        /// </summary>
        protected object ByteArrayToObject(Type type, byte[] byteArray, ref string innerXml)
        {   
            XmlDocument xml = new XmlDocument();
            xml.PreserveWhitespace = true;
            xml.LoadXml(new UTF8Encoding().GetString(byteArray));
            innerXml = xml.InnerXml;
            var xnr = new XmlNodeReader(xml.DocumentElement);
            var sr = new XmlSerializer(type);
            var obj = sr.Deserialize(xnr);
            return obj;
        }

        /// <summary>
        /// Serializes the object with XmlSerializer into a UTF-8 stream, reads it back as text and
        /// re-encodes it. StreamReader consumes the writer's byte-order mark, so the returned bytes
        /// start directly with the XML declaration.
        /// </summary>
        protected byte[] ObjectToByteArray(Type type, object oggetto)
        {   
            //serializza l'oggetto in xml
            MemoryStream ms = new MemoryStream();
            StreamWriter sw = new StreamWriter(ms, Encoding.UTF8);
            var sr = new XmlSerializer(type);
            sr.Serialize(sw, oggetto);
            ms.Seek(0, SeekOrigin.Begin);
            var activityXml = new StreamReader(ms).ReadToEnd();
            return new UTF8Encoding().GetBytes(activityXml);
        }

        /// <summary>
        /// Writes one body of a batch as a standalone invoice. The object is deep-copied by
        /// serializing and deserializing it, and the copy's body array is resized to one element
        /// holding body indexBody. The copy is then written to destFileOutput with a trailing .p7m
        /// removed, so X.xml.p7m becomes X.xml. The incoming sFile bytes are replaced by the
        /// serialization.
        /// </summary>
        protected bool EstraiFatturaDaArchiviare(byte[] sFile, FattElettr_1_2_1.FatturaElettronicaType oFattElettr, int indexBody, String destFileOutput,
            out string destFileOutputXmlInChiaro, out string err)
        {   
            err = null;
            destFileOutputXmlInChiaro = null;
            FattElettr_1_2_1.FatturaElettronicaType oFatturaElettronTemp = null; //Uso temporaneo
            FattElettr_1_2_1.FatturaElettronicaBodyType[] listaFattElettrBody = null;
            String basisXmlFileChiaro = null;
            try
            {   
                sFile = ObjectToByteArray(oFattElettr.GetType(), oFattElettr);
                oFatturaElettronTemp = ByteArrayToObject(oFattElettr.GetType(), sFile, ref basisXmlFileChiaro) as FattElettr_1_2_1.FatturaElettronicaType;
                //Imposto il body singolo
                listaFattElettrBody = oFatturaElettronTemp.FatturaElettronicaBody;
                Array.Resize(ref oFatturaElettronTemp.FatturaElettronicaBody, 1);
                oFatturaElettronTemp.FatturaElettronicaBody[0] = listaFattElettrBody[indexBody];
                // Only the last extension is removed, so a signed file's plain copy lands next to
                // it under its inner .xml name.
                if (Path.GetExtension(destFileOutput).ToLower() == ".p7m")
                {   
                    destFileOutputXmlInChiaro = Path.Combine(Path.GetDirectoryName(destFileOutput), Path.GetFileNameWithoutExtension(destFileOutput));
                }
                else
                {   
                    destFileOutputXmlInChiaro = destFileOutput;
                }
                File.WriteAllBytes(destFileOutputXmlInChiaro, ObjectToByteArray(oFatturaElettronTemp.GetType(), oFatturaElettronTemp));
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Simplified-schema twin of EstraiFatturaDaArchiviare, using the same deep copy, resize
        /// and write steps.
        /// </summary>
        protected bool EstraiFatturaDaArchiviareFSM10(byte[] sFile, FattElettr_Semplificata_1_0_1.FatturaElettronicaType oFattElettr, int indexBody, String destFileOutput,
            out string destFileOutputXmlInChiaro, out string err)
        {   
            err = null;
            destFileOutputXmlInChiaro = null;
            FattElettr_Semplificata_1_0_1.FatturaElettronicaType oFatturaElettronTemp = null; //Uso temporaneo
            FattElettr_Semplificata_1_0_1.FatturaElettronicaBodyType[] listaFattElettrBody = null;
            String basisXmlFileChiaro = null;
            try
            {   
                sFile = ObjectToByteArray(oFattElettr.GetType(), oFattElettr);
                oFatturaElettronTemp = ByteArrayToObject(oFattElettr.GetType(), sFile, ref basisXmlFileChiaro) as FattElettr_Semplificata_1_0_1.FatturaElettronicaType;
                //Imposto il body singolo
                listaFattElettrBody = oFatturaElettronTemp.FatturaElettronicaBody;
                // Same resize rule: listaFattElettrBody still points at the full array, so the
                // selected body can be copied into the new single slot.
                Array.Resize(ref oFatturaElettronTemp.FatturaElettronicaBody, 1);
                oFatturaElettronTemp.FatturaElettronicaBody[0] = listaFattElettrBody[indexBody];
                if (Path.GetExtension(destFileOutput).ToLower() == ".p7m")
                {   
                    destFileOutputXmlInChiaro = Path.Combine(Path.GetDirectoryName(destFileOutput), Path.GetFileNameWithoutExtension(destFileOutput));
                }
                else
                {   
                    destFileOutputXmlInChiaro = destFileOutput;
                }
                File.WriteAllBytes(destFileOutputXmlInChiaro, ObjectToByteArray(oFatturaElettronTemp.GetType(), oFatturaElettronTemp));
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Produces the outputs of one body. StampaHtml renders the plain XML to HTML and returns
        /// the HTML path through its ref argument, and the HTML is converted to a PDF of the same
        /// name. The HTML and plain XML are then deleted, and the PDF is moved under its masked
        /// name into FE Ricevute\PDF. For body 0 the received file is first moved into FE Ricevute.
        /// Returns false when rendering or conversion fails.
        /// </summary>
        protected bool ElaboraFatturaDaArchiviare(string sourceFileXml, string sourceFileXmlSpostare, int indexFatturaElettronicaBody, out string err)
        {   
            err = null;
            string sourceFileHtml = Path.GetDirectoryName(sourceFileXml);
            string sourceFileHtmlFilename = Path.GetFileName(sourceFileXml);
            try
            {   //Converte il file xml in html
                if (Cls_FE_GestioneNotifiche.StampaHtml(sourceFileXml, sourceFileHtmlFilename, ref sourceFileHtml, ref err, false, 0, 0))
                {   
                    string sourceFileHtmlToConvert = sourceFileHtml;
                    String destFilename = Path.Combine(Path.GetDirectoryName(sourceFileHtml),
                        Path.GetFileNameWithoutExtension(sourceFileHtml) + ".pdf");
                    var pathRootFE = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                    var pathRootFERicevute = Path.Combine(pathRootFE, FOLDER_RICEVUTE);
                    //Controlla se è il primo body di una fattura (nel caso di lotti di fatture) e sposta il file
                    if (indexFatturaElettronicaBody == 0)
                    {   
                        // For a signed original, the .p7m is deleted and the plain XML of body 0
                        // takes its place in FE Ricevute.
                        if (Path.GetExtension(sourceFileXmlSpostare).ToLower() == ".p7m")
                        {   
                            //Cancello il file .p7m e sposto al suo posto l'xml in chiaro
                            ClsGestoreFiles.CancellaFile(sourceFileXmlSpostare, false);
                            sourceFileXmlSpostare = sourceFileXml;
                        }
                        var fileToSpostare = sourceFileXmlSpostare == null
                                                 ? sourceFileXml
                                                 : sourceFileXmlSpostare;
                        // The masked name is used only for the destination; the source file keeps
                        // its name until the move.
                        var fileToSpostareMaskered = AggiungiNumMaskFile(fileToSpostare, ref err);
                        SpostaFileToFolder(fileToSpostare, Path.Combine(pathRootFERicevute, Path.GetFileName(fileToSpostareMaskered)), ref err);
                    } //Converte l'html in pdf
                    // The PDF is produced after the optional move, and a conversion failure
                    // returns false even if the received file was already moved.
                    if (ConvertiHtmlToPdf(sourceFileHtmlToConvert, destFilename, out err))
                    {   
                        ClsGestoreFiles.CancellaFile(sourceFileHtmlToConvert, false);
                        ClsGestoreFiles.CancellaFile(sourceFileXml, false);
                        var fileToSpostare = destFilename;
                        var fileToSpostareMaskered = AggiungiNumMaskFile(fileToSpostare, ref err);
                        // CreaCartellaRoot returns its argument, so the PDF folder is created on
                        // demand and its path used directly.
                        var pdfCreato = CreaCartellaRoot(Path.Combine(pathRootFERicevute, "PDF"));
                        SpostaFileToFolder(fileToSpostare, Path.Combine(pdfCreato, Path.GetFileName(fileToSpostareMaskered)), ref err);
                        return true;
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Aggiunge al nome del file una bit mask che indica con 1 le maiuscole e con 0 le minuscole della parte del nome dopo il primo '_'
        /// </summary>
        /// <param name="sourceNewFileName">Nome file da manipolare</param>
        /// <param name="err">Messaggio di errore</param>
        /// <returns>Nome del file con la bit mask</returns>
        protected string AggiungiNumMaskFile(string sourceNewFileName, ref string err)
        {   
            var nomeFile = Path.GetFileName(sourceNewFileName);
            try
            {   if (IsAbilitaMascheraFile)
                {   var fileNameForMaskered = Path.GetFileNameWithoutExtension(nomeFile).Split('_')[1];
                    char[] caratteriNomeFile = fileNameForMaskered.ToCharArray();
                    fileNameForMaskered = "";
                    for (var i = 0; i < caratteriNomeFile.Length; i++)
                    {   var carattere = caratteriNomeFile[i];
                        // A character counts as upper case only when lower-casing changes it, so
                        // digits and symbols give 0.
                        if (carattere.ToString() == carattere.ToString().ToLower())
                        {   //minuscolo
                            fileNameForMaskered += "0";
                        }
                        else //maiuscolo
                        {   
                            fileNameForMaskered += "1";
                        }
                    }
                    // Masks shorter than five characters are padded with zeros on the right;
                    // longer masks are kept whole.
                    if (fileNameForMaskered.Length < 5)
                    {   fileNameForMaskered += new string('0', 5 - fileNameForMaskered.Length);
                    }
                    // The returned value is the file name only, without directory; callers combine
                    // it with the target folder.
                    nomeFile = Path.GetFileNameWithoutExtension(nomeFile) + "_" + fileNameForMaskered + Path.GetExtension(nomeFile);
                }
            }catch (Exception ex)
            {   err = string.Format("La funzione ElaboraNumMaskFile() non ha modificato il nome del file {0} con la bit mask univoca. {1}",
                    nomeFile, ex.ToString());
            }
            return nomeFile;
        }

        /// <summary>
        /// Rimuove la bit mask aggiunta con il metodo AggiungiNumMaskFile() dal nome del file
        /// </summary>
        /// <param name="sourceNewFileName">Nome file da manipolare</param>
        /// <param name="err">Messaggio di errore</param>
        /// <returns>Nome del file prima dell'aggiunta della mascheratura</returns>
        protected string RimuoviNumMaskFile(string sourceNewFileName, ref string err)
        {   
            var nomeFile = Path.GetFileName(sourceNewFileName);
            var estFile = Path.GetExtension(sourceNewFileName);
            var directory = Path.GetDirectoryName(sourceNewFileName);
            try
            {   
                if (IsAbilitaMascheraFile)
                {   
                    nomeFile = Path.GetFileNameWithoutExtension(sourceNewFileName);
                    // Removes the last six characters of the name without extension, that is the
                    // underscore and a five-character mask: dir\AB_cDe_01000.xml becomes
                    // dir\AB_cDe.xml. When masking is off, the return value is only the file name,
                    // without directory.
                    nomeFile = nomeFile.Remove(nomeFile.Length - 6, 6);
                    nomeFile = Path.Combine(directory, nomeFile + estFile);
                }
            }
            catch (Exception ex)
            {   
                err = string.Format("La funzione ElaboraNumMaskFile() non ha ripristinato il nome del file {0} rimuovendo la bit mask univoca. {1}", nomeFile, ex.ToString());
            }
            return nomeFile;
        }

        /// <summary>
        /// Converts with the PDF library: the HTML path is given as the document URL and the output
        /// path as the target file. On an exception, err gets the exception text and both paths,
        /// and false is returned.
        /// </summary>
        public bool ConvertiHtmlToPdf(string sourceFileHtml, string destPdfFilename, out string err)
        {   
            err = null;
            try
            {   
                //Converte il file html in pdf
                PdfDocument oDoc = new PdfDocument {Url = sourceFileHtml};
                PdfOutput opt = new PdfOutput
                                {   
                                    OutputFilePath = destPdfFilename
                                };
                PdfConvert.ConvertHtmlToPdf(oDoc, opt);
                return true;
            }
            catch (Exception ex)
            {   
                err = err + ex + Environment.NewLine + sourceFileHtml + Environment.NewLine + destPdfFilename + Environment.NewLine;
            }
            return false;
        }

        /// <summary>
        /// With GetWindowStateNormal set, the message also goes through the utility exception
        /// handler in message-box mode. The text log always receives it.
        /// </summary>
        protected void GestException(string messaggio, Utilities.Utility.enumErrorType enumTipoErrore)
        {   
            if (GetWindowStateNormal)
            {   
                Utilities.Utility.ClsException.TipoMessaggio = Utilities.Utility.ClsStrutture.enumMessaggeType.MessageBox;
                Utilities.Utility.ClsException.VisualizzaMessaggio = true;
                Utilities.Utility.ClsException.GestException(messaggio, enumTipoErrore, "GestException");
            }
            SDK_ScriviLog(messaggio);
        }

        protected string CreaCartellaRoot(string nomeCartella)
        {   
            // The visible variant; CreaCartellaRoot(nomeCartella, true) is used for the hidden
            // scratch folders.
            return CreaCartellaRoot(nomeCartella, false);
        }

        /// <summary>
        /// Creates the folder when missing and returns the path, so calls can be chained. The
        /// hidden attribute is applied only at creation, so an existing visible folder stays
        /// visible.
        /// </summary>
        protected string CreaCartellaRoot(string nomeCartella, bool hidden)
        {   
            if (!Directory.Exists(nomeCartella))
            {   
                //Crea la cartella principale
                DirectoryInfo dirInfo = Directory.CreateDirectory(nomeCartella);
                if (hidden)
                    dirInfo.Attributes |= FileAttributes.Hidden;
            }
            return nomeCartella;
        }

        /// <summary>
        /// Creates filePath when missing and seeds the known files with an XML declaration and a
        /// root: fatture_emesse, fatture_ricevute, ultime_elaborazioni with empty dt_fa, dt_na,
        /// dt_fp and dt_np, or configuration. Names are compared case-insensitively.
        /// AggiornaSchemaLog runs afterwards for new and existing files alike.
        /// </summary>
        protected string CreaFileLog(string filePath)
        {   
            if (!File.Exists(filePath))
            {   
                //Crea il file
                FileStream fs = File.Create(filePath);
                fs.Close();
                fs.Dispose();
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_FE_EMESSE.ToLower())
                {   
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {   
                        //XML Prolog
                        XmlDeclaration xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root = doc.CreateElement("fatture_emesse");
                        doc.AppendChild(xmldecl);
                        doc.AppendChild(root);
                        doc.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_FE_RICEVUTE.ToLower())
                {   
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {   
                        //XML Prolog
                        XmlDeclaration xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root = doc.CreateElement("fatture_ricevute");
                        doc.AppendChild(xmldecl);
                        doc.AppendChild(root);
                        doc.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_ULTIME_ELABO.ToLower())
                {   
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {   
                        //XML Prolog
                        XmlDeclaration xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root = doc.CreateElement("ultime_elaborazioni");
                        XmlElement flussoDtFa = doc.CreateElement("dt_fa");
                        XmlElement flussoDtNa = doc.CreateElement("dt_na");
                        XmlElement flussoDtFp = doc.CreateElement("dt_fp");
                        XmlElement flussoDtNp = doc.CreateElement("dt_np");
                        doc.AppendChild(xmldecl);
                        root.AppendChild(flussoDtFa);
                        root.AppendChild(flussoDtNa);
                        root.AppendChild(flussoDtFp);
                        root.AppendChild(flussoDtNp);
                        doc.AppendChild(root);
                        doc.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
                {   
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {   
                        //XML Prolog
                        XmlDeclaration xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root = doc.CreateElement("configuration");
                        doc.AppendChild(xmldecl);
                        doc.AppendChild(root);
                        doc.Save(filePath);
                    }
                }
            }
            AggiornaSchemaLog(filePath);
            return filePath;
        }

        /// <summary>
        /// Brings existing files up to the current layout. For FEGateway.xml it adds each missing
        /// key with its default and removes intervallo_ss_conf. For ULTIME_ELABORAZIONI.xml it adds
        /// empty stato and errore attributes where they are missing. Other files are left alone,
        /// and the two recognised files are always rewritten by Save.
        /// </summary>
        private void AggiornaSchemaLog(string filePath)
        {   
            if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
            {   
                XmlDocument doc = new XmlDocument();
                XmlNode nde = null;
                String keyNameNode = null;
                doc.Load(filePath);
                XmlNode config = doc.SelectSingleNode("//configuration");
                if (config != null)
                {   
                    keyNameNode = "username";
                    // "//" plus the key searches the whole document, not only below configuration,
                    // so a key nested anywhere counts as present.
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "password";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "ditta";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "path_cartella_lavoro";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "";
                        config.AppendChild(nde);
                    }
                    // These defaults are what the Setting_ properties see after a first start: 30
                    // for the interval keys, 60 days of mail history on each side, provider 2
                    // (DOC), category 61, signing True, protocol fields 53 and 54, archiving False
                    // and a 0-second delay.
                    keyNameNode = "intervallo_min_fatture";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "30";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "intervallo_min_fatture_ricevute";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "30";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "intervallo_ss_conf";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    // Removed rather than added: an existing settings file loses this key on the
                    // next start.
                    if (nde != null)
                    {   
                        nde.ParentNode.RemoveChild(nde);
                    }
                    keyNameNode = "intervallo_min_notifiche_emesse";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "30";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "numero_gg_indietro_fatture_sdi_pec_emesse";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "60";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "id_provider_invio_fatture_emesse";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        //Provider: Doceasy
                        nde.InnerXml = "2";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "id_categ_fe_ricevute";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "61";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "firma_fatt_elettr_emesse";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "True";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "numcampo_anno_protocollo";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "53";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "numcampo_numero_protocollo";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "54";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "numero_gg_indietro_fatture_sdi_pec_ricevute";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "60";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "archivia_fepa_bf";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "False";
                        config.AppendChild(nde);
                    }
                    keyNameNode = "intervallo_ritardo_sec_invio_fatture";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde == null)
                    {   
                        nde = doc.CreateElement(keyNameNode);
                        nde.InnerXml = "0";
                        config.AppendChild(nde);
                    }
                }
                doc.Save(filePath);
            }
            if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_ULTIME_ELABO.ToLower())
            {   
                XmlDocument doc = new XmlDocument();
                XmlNode nde = null;
                String keyNameNode = null;
                doc.Load(filePath);
                XmlNode config = doc.SelectSingleNode("//ultime_elaborazioni");
                if (config != null)
                {   
                    keyNameNode = "dt_fa";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde != null)
                    {   
                        // A node counts as upgraded only when both attributes exist; otherwise
                        // both are set to empty.
                        if (nde.Attributes["stato"] == null || nde.Attributes["errore"] == null)
                        {   //Aggiunge gli attributi stato ed errore
                            (nde as XmlElement).SetAttribute("stato", "");
                            (nde as XmlElement).SetAttribute("errore", "");
                            // AppendChild on a node already in the tree moves it, so an upgraded
                            // node becomes the last child of ultime_elaborazioni. Readers look
                            // nodes up by name, so the order does not matter to them.
                            config.AppendChild(nde);
                        }
                    }
                    keyNameNode = "dt_na";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde != null)
                    {   
                        if (nde.Attributes["stato"] == null || nde.Attributes["errore"] == null)
                        {   //Aggiunge gli attributi stato ed errore
                            (nde as XmlElement).SetAttribute("stato", "");
                            (nde as XmlElement).SetAttribute("errore", "");
                            config.AppendChild(nde);
                        }
                    }
                    keyNameNode = "dt_fp";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde != null)
                    {   
                        if (nde.Attributes["stato"] == null || nde.Attributes["errore"] == null)
                        {   //Aggiunge gli attributi stato ed errore
                            (nde as XmlElement).SetAttribute("stato", "");
                            (nde as XmlElement).SetAttribute("errore", "");
                            config.AppendChild(nde);
                        }
                    }
                    keyNameNode = "dt_np";
                    nde = config.SelectSingleNode("//" + keyNameNode);
                    if (nde != null)
                    {   
                        if (nde.Attributes["stato"] == null || nde.Attributes["errore"] == null)
                        {   //Aggiunge gli attributi stato ed errore
                            (nde as XmlElement).SetAttribute("stato", "");
                            (nde as XmlElement).SetAttribute("errore", "");
                            config.AppendChild(nde);
                        }
                    }
                }
                doc.Save(filePath);
            }
        }

        /// <summary>
        /// Deletes every file and, recursively, every subfolder inside nomeCartella but keeps the
        /// folder itself. It returns the path so it can be chained with CreaCartellaRoot.
        /// </summary>
        protected string EliminaFile(string nomeCartella)
        {   
            //Controlla se la cartella contiene file e sottocartelle e li cancella
            DirectoryInfo info = new DirectoryInfo(nomeCartella);
            foreach (FileInfo file in info.GetFiles())
            {   
                file.Delete();
            }
            foreach (DirectoryInfo dir in info.GetDirectories())
            {   
                dir.Delete(true);
            }
            return nomeCartella;
        }

        protected void CopiaFile(string sourceFileToCopy, string destDirectoryToCopy)
        {   //Compone il path completo per la copia
            // The destination argument is a folder; the source's file name is appended to form the
            // target path before copying with no impersonation.
            destDirectoryToCopy = Path.Combine(destDirectoryToCopy, Path.GetFileName(sourceFileToCopy));
            ClsGestoreFiles.CopiaFile(sourceFileToCopy, destDirectoryToCopy, TipoImpersonator.Nessuno);
        }

        /// <summary>
        /// Moves the file through the SDK with the keep-original flag set to true. On failure a
        /// prefix is put in front of the SDK's message in err.
        /// </summary>
        protected void SpostaFile(string sourceFileToMove, string destDirectoryToCopy, ref string err)
        {   
            bool bMantieniFileOriginale = true;
            if (!oSdk.SpostaFile(sourceFileToMove, destDirectoryToCopy, bMantieniFileOriginale, ref err))
            {   
                err = " Non è stato possibile spostare il file. " + err;
            }
        }

        /// <summary>
        /// Funzione che sposta il file di origine nel percorso di destinazione, eliminando prima l'eventuale file già presente.
        /// </summary>
        /// <param name="sourceFileToMove"></param>
        /// <param name="destFileToCopy"></param>
        protected void SpostaFileToFolder(string sourceFileToMove, string destFileToCopy, ref string err)
        {   
            try
            {   
                // File.Delete does nothing when the file is missing, so a first move works.
                // Deleting first lets File.Move take a name that already exists, which it would
                // otherwise refuse. Errors are appended to err.
                File.Delete(destFileToCopy);
                File.Move(sourceFileToMove, destFileToCopy);
            }
            catch (Exception ex)
            {   
                err = err +
                      String.Format("Non è stato possibile eliminare/copiare il file {0}. {1}", sourceFileToMove, ex.ToString());
            }
        }

        /// <summary>
        /// Aggiunge o elimina un semaforo nel'Applicazione per evitare un reimportazione da parte di BF o del Gestionale 
        /// </summary>
        /// <param name="enumTipoElabSemaforo">Specifica il tipo di elaborazione dati</param>
        /// <param name="enumTipoOperSemaforo">Specifica l'operazione</param>
        protected bool ControlloSemaforoBloccoElaborazione(EnumTipoElabSemaforo enumTipoElabSemaforo, EnumTipoOperSemaforo enumTipoOperSemaforo, out string err)
        {   
            err = null;
            try
            {   
                String fepaRootDir = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                String nomeFileSemaforoGestionale = Path.Combine(fepaRootDir,
                    enumTipoElabSemaforo == EnumTipoElabSemaforo.FE_RICEVUTE ? SEMAFORO_BLOCCO_GES_ACQUISTI : SEMAFORO_BLOCCO_GES_VENDITE);
                String nomeFileSemaforoBf = Path.Combine(fepaRootDir, enumTipoElabSemaforo == EnumTipoElabSemaforo.FE_RICEVUTE ? SEMAFORO_BLOCCO_BF_ACQUISTI : SEMAFORO_BLOCCO_BF_VENDITE);

                // The external program's lock is tested first, and its presence refuses the run. A
                // leftover BF lock, from a run still going or from a process that ended before its
                // finally block, also refuses the run until the file is removed.
                if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA && File.Exists(nomeFileSemaforoGestionale))
                {   
                    SDK_ScriviLog("ControlloSemaforoBloccoElaborazione(). Presenza del Semaforo del Gestionale. Impossibile continuare");
                    return false;
                }
                else if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA && File.Exists(nomeFileSemaforoBf))
                {   
                    err = String.Format("Attenzione! E' in corso una precedente elaborazione ({0}). Attendere il suo completamento e verificare la schedulazione del servizio", Path.GetFileName(nomeFileSemaforoBf));
                    SDK_ScriviLog(err);
                    return false;
                }
                else if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA)
                {   
                    // Creates an empty lock file. semaforoCreato marks ownership, so only this
                    // instance's release deletes it.
                    using (FileStream fs = File.Create(nomeFileSemaforoBf)){ fs.Close(); }
                    semaforoCreato = true;
                }
                else if (enumTipoOperSemaforo == EnumTipoOperSemaforo.ELIMINA)
                {   
                    // The release deletes the file only when this instance created it, then clears
                    // the flag so a second release does nothing.
                    if (semaforoCreato) { File.Delete(nomeFileSemaforoBf); semaforoCreato = false; }
                }
                else
                {   
                    using (FileStream fs = File.Create(nomeFileSemaforoBf)){ fs.Close(); }
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Retries archiving for each file in FE Ricevute Scartate. With masking on, the mask is
        /// stripped and the file renamed on disk first. The name without extension is looked up in
        /// the given company's table to recover SDI id, protocol, VAT and reception date. Archived
        /// files are deleted and logged OK, failures stay and are logged KO, and unknown files are
        /// skipped. err is cleared before returning true.
        /// </summary>
        protected bool ElaboraFattureRicevuteScartate(string dittabf, string utenteBf, out string err)
        {   
            err = null;
            var nomeEst = "";
            var nomeEstMaskered = "";
            string idSdi = null, piva = null;
            int annoProtocollo = 0, progrProtocollo = 0;
            DateTime dataDbInLettura = default(DateTime);
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Scartate");
                String sFepaWorkingDir = Path.Combine(ApplicationDirectory, FOLDER_ROOT), sFepaRicevScartateDir = Path.Combine(sFepaWorkingDir, FOLDER_RICEVUTE_SCARTATE);
                nomeEst = null;
                nomeEstMaskered = null;
                DirectoryInfo di = new DirectoryInfo(sFepaRicevScartateDir);
                //Rielabora ogni file presente nella cartella FE Ricevute Scartate
                foreach (FileInfo fInfo in di.GetFiles())
                {   
                    nomeEst = fInfo.FullName;
                    // nomeEstMaskered feeds the messages and nomeEstReportMaskered, the name
                    // without extension, is the database and log key. Both are replaced by the
                    // unmasked names when masking is on.
                    nomeEstMaskered = Path.GetFileName(fInfo.FullName); //Per Gestioni Errore
                    var nomeEstReportMaskered = Path.GetFileNameWithoutExtension(fInfo.FullName); //Per Report
                    if (IsAbilitaMascheraFile)
                    {   
                        //Rimuove la mascheratura dal nome del file
                        nomeEst = RimuoviNumMaskFile(nomeEst, ref err);
                        // Renamed in place so the archive receives the original name. If the
                        // rename throws, the whole method stops with that exception.
                        File.Move(fInfo.FullName, nomeEst);
                        nomeEstMaskered = Path.GetFileName(nomeEst);
                        nomeEstReportMaskered = Path.GetFileNameWithoutExtension(nomeEst);
                    }
                    //Lettura dei dati della fattura scartata dal db
                    if (ClsFEGateway.LeggiFattureScartate(dittabf, nomeEstReportMaskered, out idSdi, out annoProtocollo, out progrProtocollo, out piva, out dataDbInLettura, out err))
                    {   
                        SDK_ScriviLog("Fattura: " + nomeEstReportMaskered + " Ditta: " + dittabf + " idSdi: " + idSdi + " Anno Protocollo: " + annoProtocollo
                                      + " Progr Protocollo: " + progrProtocollo + " in elaborazione");
                        int idDocumento;
                        // Both file arguments are the same path, because files in this folder are
                        // already the plain single-body XML copied there by AnalizzaFatture.
                        if (ArchiviaAutomaticamenteInBF(dittabf, utenteBf, nomeEst, nomeEst, Setting_IdCategFeRicevute,
                            annoProtocollo, progrProtocollo, Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo, out idDocumento, out err))
                        {   //Fattura archiviata: elimino la fattura nella cartella FE Ricevute Scartate
                            ClsGestoreFiles.CancellaFile(nomeEst, false);
                            err = "Fattura: " + nomeEstMaskered + ". Archiviata in Business File con successo";
                            SDK_ScriviLog(err);
                            // The row is updated with the protocol recovered from the database,
                            // keeping the XML log in line with the archive.
                            SDK_ScriviFepaLog(nomeEstReportMaskered, 0, piva, dataDbInLettura, StatoElabFepaLog.OK, err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                        else
                        {   //Fattura non archiviata: resta nella cartella FE Ricevute Scartate
                            err = "Fattura: " + nomeEstMaskered + ". Non archiviata in Business File e spostata sotto la cartella FE Ricevute Scartate Err: " + err;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeEstReportMaskered, 0, piva, dataDbInLettura, StatoElabFepaLog.KO, err, annoProtocollo, progrProtocollo, GetNomeFileLog);
                        }
                    }
                    else
                    {   
                        //La fattura non esiste
                        SDK_ScriviLog("Fattura: " + nomeEstReportMaskered + " file non trovata nella tabella del db");
                    }
                }
                err = null;
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Processes every file in FE Emesse. Each file is loaded by extension and its data
        /// extracted, swapping identities for self-invoices. It must match exactly one configured
        /// company, is imported into the consolle when not there yet, and is sent unless provider
        /// archiving applies. Failures before import move the file to FE Emesse Scartate; a failed
        /// send deletes the consolle record and marks the row K1. err is cleared and true returned
        /// unless an exception escapes.
        /// </summary>
        protected bool ElaboraFattureEmesse(List<ClsFE_Parametri> fe_parametri, out string err)
        {   
            err = null;
            FattElettr_1_2_1.TipoDocumentoType tipoDoc = FattElettr_1_2_1.TipoDocumentoType.TD01;
            FattElettr_Semplificata_1_0_1.TipoDocumentoType tipoDocSemplificata = default(FattElettr_Semplificata_1_0_1.TipoDocumentoType);
            var nomeEst = "";
            var nomeEstReport = "";
            var codFiscale = "";
            var partIva = "";
            var ragSociale = "";
            var nome = "";
            var cognome = "";
            var numDoc = "";
            var dataDoc = new DateTime(1900, 1, 1);
            var numPar = "";
            var dataPar = new DateTime(1900, 1, 1);
            var partIvaCessComm = "";
            var codFiscaleCessComm = "";
            var versioneTracciato = "";
            var TotaleBigDec = new decimal();
            var nomeEstChiave = "";
            var nomeEstErr = "";
            int idConsolleEsistenza = 0;
            bool esistenzaFattElettr = false, isAbilitaArchiviazioneDoceasy = false;
            object objFattElettr = null;
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Emesse");
                String fepaRootDir = Path.Combine(ApplicationDirectory, FOLDER_ROOT),
                    fepaEmesseDir = Path.Combine(fepaRootDir, FOLDER_EMESSE);
                nomeEst = null;
                nomeEstReport = null;
                DirectoryInfo di = new DirectoryInfo(fepaEmesseDir);
                foreach (FileInfo fInfo in di.GetFiles())
                {   
                    nomeEst = fInfo.FullName;
                    // nomeEstReport, the file name with extension, is the consolle key;
                    // nomeEstChiave, without extension, is the log key.
                    nomeEstReport = Path.GetFileName(fInfo.FullName);
                    nomeEstChiave = Path.GetFileNameWithoutExtension(fInfo.FullName);
                    nomeEstErr = Path.Combine(fepaRootDir, FOLDER_EMESSE_SCARTATE);
                    Console.WriteLine("CMD -> ({0}) Fattura: {1} in elaborazione", DateTime.Now.ToString("HH:mm:ss"), nomeEstReport);
                    SDK_ScriviLog("Fattura: " + nomeEstReport + " in elaborazione");
                    // Placeholder KO row keyed by the name without extension, overwritten by the
                    // later outcomes.
                    SDK_ScriviFeemLog(nomeEstChiave, "", "KO", err, null, null, null, null, GetNomeFileLog);
                    Utility.ClsVersione.VersioneFatturaElettronica tipoVersioneFatturaElettro;
                    //Reperimento del formato della fattura elettronica (xml) tramite estensione
                    byte[] streamFatturaFirmata;
                    // A load failure moves the file to FE Emesse Scartate right away and no
                    // further step runs for it.
                    if (!EstraiFileByteDaFileEstensione(nomeEst, ref objFattElettr, out tipoVersioneFatturaElettro, out streamFatturaFirmata, out err))
                    {   
                        SpostaFile(nomeEst, nomeEstErr, ref err);
                        SDK_ScriviLog("Fattura: " + nomeEstReport + ". Errore nella lettura del file xml: " + err);
                        SDK_ScriviFeemLog(nomeEstChiave, "", "KO", err, null, null, null, null, GetNomeFileLog);
                    }
                    else
                    {   
                        // Versione133 goes through the full schema and Versione120 through the
                        // simplified one, each with its own document-type variable.
                        if (tipoVersioneFatturaElettro == Utility.ClsVersione.VersioneFatturaElettronica.Versione133)
                        {   
                            // bCicloAttivo is true: for TD16–TD23 documents the company's identity
                            // sits in the recipient block and is swapped into codFiscale and
                            // partIva for the company match below.
                            if (!RecuperaDatiFattura(true, objFattElettr as FattElettr_1_2_1.FatturaElettronicaType, 0,
                                    ref codFiscale, ref partIva, ref ragSociale, ref nome, ref cognome, ref tipoDoc, ref numDoc, ref dataDoc, ref numPar, ref dataPar, ref TotaleBigDec, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err)
                            )
                            {    
                                err = "Fattura: " + nomeEstReport + ". Errore nella lettura dei dati del file xml: " + err;
                                SpostaFile(nomeEst, nomeEstErr, ref err);
                                SDK_ScriviLog(err);
                                SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                                continue;
                            }
                        }
                        else
                        {
                            if (tipoVersioneFatturaElettro == Utility.ClsVersione.VersioneFatturaElettronica.Versione120)
                            {    
                                if (!RecuperaDatiFatturaFSM10(objFattElettr as FattElettr_Semplificata_1_0_1.FatturaElettronicaType, 0,
                                        ref codFiscale, ref partIva, ref ragSociale, ref nome, ref cognome, ref tipoDocSemplificata, ref numDoc, ref dataDoc, ref numPar, ref dataPar, ref TotaleBigDec, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err)
                                )
                                {    
                                    err = "Fattura: " + nomeEstReport + ". Errore nella lettura dei dati del file xml: " + err;
                                    SpostaFile(nomeEst, nomeEstErr, ref err);
                                    SDK_ScriviLog(err);
                                    SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                                    continue;
                                }
                            }
                        }
                        //Controllo se la Partita Iva o il Codice Fiscale corrisponde a quello di una ditta configurata
                        List<ClsFE_Parametri> parametroDittImpInf;
                        // Exactly one matching company is required; zero or several matches send
                        // the file to FE Emesse Scartate.
                        if (!ControllaValiditaFattEmessa(fe_parametri, codFiscale, partIva, nomeEst, out parametroDittImpInf, out err))
                        {   
                            err = "Fattura: " + nomeEstReport + ". Errore nella convalida della Ditta Impr Informatica: " + err;
                            SpostaFile(nomeEst, nomeEstErr, ref err);
                            SDK_ScriviLog(err);
                            SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                        }
                        else
                        {   
                            // The single match supplies the company code used for the consolle
                            // lookup, the import and the send.
                            var dittaBf = parametroDittImpInf[0].DittaBfCod;
                            var utenteBfEm = Setting_Username;
                            // Looks up the file name with extension in the matched company's
                            // consolle. The out values report whether the record exists, its id,
                            // and whether provider archiving applies to it.
                            if (ClsFEGateway.VerificaEsistenzaFattElettrEmessa(dittaBf, nomeEstReport, out idConsolleEsistenza, out esistenzaFattElettr, out isAbilitaArchiviazioneDoceasy, out err))
                            {   
                                if (!esistenzaFattElettr)
                                {   
                                    // The manual import fills idConsolleEsistenza. On failure the
                                    // file is moved to the rejected folder and esistenzaFattElettr
                                    // stays false, so no send is attempted.
                                    esistenzaFattElettr = ImportaFattElettManuale(dittaBf, utenteBfEm, nomeEst, nomeEstReport, out idConsolleEsistenza, out err);
                                    if (esistenzaFattElettr)
                                    {   
                                        err = "Fattura: " + nomeEstReport + ". Importazione file xml in consolle avvenuta con successo";
                                        SDK_ScriviLog(err);
                                        SDK_ScriviFeemLog(nomeEstChiave, partIva, "OK", err, null, null, null, null, GetNomeFileLog);
                                    }
                                    else
                                    {   
                                        SpostaFile(nomeEst, nomeEstErr, ref err);
                                        err = "Fattura: " + nomeEstReport + ". Errore nell'importazione del file xml nella consolle: " + err;
                                        SDK_ScriviLog(err);
                                        SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                                    }
                                }
                                else
                                {   
                                    // An existing record is logged KO with the lookup message, but
                                    // the send below still runs for it.
                                    SDK_ScriviLog("Fattura: " + nomeEstReport + ". Errore nell'importazione del file xml nella consolle: " + err);
                                    SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                                }
                            }
                            else
                            {   
                                SDK_ScriviLog("Fattura: " + nomeEstReport + ". Errore nella verifica esistenza del file xml in consolle: " + err);
                                SDK_ScriviFeemLog(nomeEstChiave, partIva, "KO", err, null, null, null, null, GetNomeFileLog);
                            } //Provider di invio configurato
                            EnumTipoDriverFornitore tipoDriverFornitore =
                                Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC)
                                    ? EnumTipoDriverFornitore.DOC
                                    : EnumTipoDriverFornitore.PEC;
                            // Only invoices present in the consolle and not marked for provider
                            // archiving are sent.
                            if (esistenzaFattElettr && !isAbilitaArchiviazioneDoceasy)
                            {   
                                int idFattElettEmessa;
                                if (InvioFattElettEmesse(dittaBf, utenteBfEm, idConsolleEsistenza, nomeEstReport, nomeEst,
                                    Path.Combine(fepaRootDir, FOLDER_EMESSE_ELABORATE), versioneTracciato, tipoDriverFornitore,
                                    out idFattElettEmessa, out err))
                                {   
                                    // idFattElettEmessa is the count reported by the send. 0 means
                                    // processing succeeded without sending, for example when the
                                    // PEC branch skipped because signing is required, and err then
                                    // carries that reason.
                                    if (idFattElettEmessa > 0)
                                    {   
                                        err = "Fattura: " + nomeEstReport + ". Invio fattura elettronica emessa avvenuta con successo utilizzando: " +
                                              tipoDriverFornitore.ToString();
                                    }
                                    else
                                    {   
                                        err = "Fattura: " + nomeEstReport + ". Elaborazione fattura elettronica avvenuta con successo: " + err;
                                    }
                                    SDK_ScriviLog(err);
                                    SDK_ScriviFeemLog(nomeEstChiave, partIva, "OK", err, null, null, null, null, GetNomeFileLog);
                                }
                                else
                                {    
                                    err = "Fattura: " + nomeEstReport + ". Errore nell'invio della fattura elettronica emessa: " + err + ". Utilizzando: " +
                                          tipoDriverFornitore.ToString();
                                    //Elimina il record della consolle poiché l'invio non è riuscito
                                    ClsFEGateway.EliminaFattElettrEmessaConsolle(idConsolleEsistenza, ref err);
                                    SDK_ScriviLog(err);
                                    SDK_ScriviFeemLog(nomeEstChiave, partIva, "K1", err, null, null, null, null, GetNomeFileLog);
                                    continue;
                                }
                                // For DOC sends the provider state is checked at once and written
                                // to the archiviazione block. A failed check stores the error text
                                // as both state and message.
                                if (tipoDriverFornitore == EnumTipoDriverFornitore.DOC)
                                {   //verifica dello stato della fattura inviata DocEasy
                                    String statoDocEasy, ultimoMessaggioDocEasy;
                                    if (ControllaStatoDocEasy(dittaBf, utenteBfEm, idConsolleEsistenza, nomeEstReport,
                                        out statoDocEasy, out ultimoMessaggioDocEasy, out err))
                                    {   
                                        SDK_ScriviLog("Fattura: " + nomeEstReport + ". Controllo stato Doceasy avvenuto con successo: " + statoDocEasy);
                                        SDK_ScriviFeemLog(nomeEstChiave, partIva, null, ///Salta Elaborazione
                                            null, ///Salta elaborazione
                                            tipoDriverFornitore, statoDocEasy, ultimoMessaggioDocEasy, DateTime.Now, GetNomeFileLog);
                                    }
                                    else
                                    {   
                                        SDK_ScriviLog("Fattura: " + nomeEstReport + ". Errore nel controllo stato Doceasy: " + err);
                                        SDK_ScriviFeemLog(nomeEstChiave, partIva, null, ///Salta Elaborazione
                                            null, ///Salta Elaborazione
                                            tipoDriverFornitore, err, err, DateTime.Now, GetNomeFileLog);
                                    }
                                }
                            }
                        }
                    }
                } //Fine foreach
                err = null;
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Deletes a received invoice by name. The consolle record goes first; when the database
        /// call reports a deletion, the matching archive document is looked up by SDI id in the
        /// received-invoice category and removed. A database failure is reported through err while
        /// the method still returns true, and SDK_EliminaFatturaRicevuta turns the non-null err
        /// into false.
        /// </summary>
        protected bool EliminaFatturaRicevuta(string dittabf, string nomeFattura, out string err)
        {   
            err = null;
            string idSdi = null;
            bool eliminaFatturaElettronica = false, eliminaArchiviazioneBf = false;
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche da Eliminare");
                // An empty name is rejected before any database access, with false and a message.
                if (String.IsNullOrEmpty(nomeFattura))
                {   
                    err = "Il parametro 'Nome Fattura' è un campo obbligatorio per eseguire l'operazione di cancellazione";
                    return false;
                }
                Console.WriteLine("CMD -> ({0}) Fattura: {1} in elaborazione", DateTime.Now.ToString("HH:mm:ss"), nomeFattura);
                //Elimino la fattura dal database consolle
                if (ClsFEGateway.EliminaFattElettrRicevuta(nomeFattura, out idSdi, out eliminaFatturaElettronica, out err))
                {   //Fattura trovata
                    if (eliminaFatturaElettronica)
                    {   
                        //Cancellazione in Business File dell'oggetto
                        if (ClsFEGateway.VerificaEsistenzaInBf(dittabf, idSdi, Setting_IdCategFeRicevute, true, out eliminaArchiviazioneBf, out err))
                        {   
                            if (eliminaArchiviazioneBf)
                            {   
                                Console.WriteLine("CMD -> ({0}) Fattura: {1} trovata in Business File ed eliminata", DateTime.Now.ToString("HH:mm:ss"),
                                    nomeFattura);
                                SDK_ScriviLog("Fattura: " + nomeFattura + " trovata in Business File ed eliminata");
                            }
                        }
                        Console.WriteLine("CMD -> ({0}) Fattura: {1} elaborata correttamente", DateTime.Now.ToString("HH:mm:ss"), nomeFattura);
                        SDK_ScriviLog("Fattura: " + nomeFattura + " elaborata correttamente");
                    }
                    else
                    {   
                        Console.WriteLine("CMD -> ({0}) Fattura: {1} non trovata del db. Impossibile eliminare il record", DateTime.Now.ToString("HH:mm:ss"), nomeFattura);
                        SDK_ScriviLog("Fattura: " + nomeFattura + "  non trovata del db. Impossibile eliminare il record");
                    }
                }
                else
                {   //Errore nella lettura
                    err = "Fattura: " + nomeFattura + ". Il processo di cancellazione è terminato senza con errori. " + err;
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Loads the consolle invoices with the given reception date and rewrites their
        /// FATTURE_RICEVUTE.xml rows as OK with full protocol data, printing a percentage to the
        /// console. A failed load is only printed, so the method still returns true with the
        /// message in err.
        /// </summary>
        protected bool SincronizzaFatture_RicevuteXml(string dittabf, DateTime dataRicezione, out string err)
        {   
            err = null;
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche da sincronizzare");
                //Lettura delle fatture dal database consolle
                ClsFE_FEPA_Fatture_Collection fatture = new ClsFE_FEPA_Fatture_Collection();
                if (ClsFEGateway.SincronizzaFatture_RicevuteXmlConsolle(dittabf, dataRicezione, out fatture, out err))
                {   
                    if (fatture.Count > 0)
                    {   
                        int progr = 1;
                        foreach (var fattura in fatture)
                        {   
                            // Percentage of rows done. Convert.ToInt32 rounds half to even, so 1
                            // of 8 (12.5) prints 12 and 3 of 8 (37.5) prints 38.
                            int p = Convert.ToInt32((Convert.ToDouble(progr) / Convert.ToDouble(fatture.Count) * 100));
                            var descrStatoElaborazione = "Fattura: " + fattura.ie_file_name + " aggiornata correttamente da Business File";
                            bool bAggiornaTuttiCampi = true; //Si scrive True per ripristinare i dati del protocollo dal Database
                            SDK_ScriviFepaLog(fattura.ie_nome_fattura, (int) fattura.NN_ie_lotto_posizFatt, fattura.ie_piva, fattura.NN_ie_dataScarico, "OK",
                                descrStatoElaborazione, fattura.NN_ie_anno_protocollo, fattura.NN_ie_progr_protocollo, GetNomeFileLog, bAggiornaTuttiCampi);
                            SDK_ScriviLog("Fattura: " + fattura.ie_nome_fattura + " aggiornata correttamente da Business File");
                            Console.WriteLine("CMD -> ({0}) Fattura: {1} aggiornata correttamente da Business File. ({2}%)", DateTime.Now.ToString("HH:mm:ss"),
                                fattura.ie_nome_fattura, p);
                            progr++;
                        }
                    }
                    else
                    {   //Nessuna fattura trovata
                        Console.WriteLine("CMD -> ({0}) Non sono state trovate fatture da sincronizzare per la Data di Scarico inserita", DateTime.Now.ToString("HH:mm:ss"));
                    }
                }
                else
                {   
                    //Errore nella lettura
                    Console.WriteLine("CMD -> ({0}) Errore nel controllo di sincronizzazione del log Fatture_Ricevute.xml: {1}", DateTime.Now.ToString("HH:mm:ss"), err);
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Sends one imported consolle record. PEC waits the configured delay and then sends
        /// through SDI, unless signing is required for all outgoing invoices or the format is
        /// FPA12, in which case err explains the skip. DOC always sends through the SDK. Either way
        /// the source file then moves to FE Emesse Elaborate; a move failure only changes err and
        /// still returns true. An unknown driver returns false.
        /// </summary>
        protected bool InvioFattElettEmesse(string dittaBf, string utenteBf, int idConsolle, string nomeFatturaEstensione, string nomeFatturaCompleto,
            string folderEmesseElaborate, string versioneTracciato, EnumTipoDriverFornitore enumTipoDriver, out int fattElettrInviate, out string err)
        {   
            err = null;
            fattElettrInviate = 0;
            try
            {   
                switch (enumTipoDriver)
                {   
                    case EnumTipoDriverFornitore.PEC:
                        // versioneTracciato comes from FormatoTrasmissione, for example FPA12 or
                        // FPR12, and is compared case-insensitively.
                        if (!Setting_FirmaFattElettrEmessa && versioneTracciato.ToUpper() != "FPA12")
                        {   
                            //Intervallo di attesa per l'invio di ogni singolo file fattura elettronica
                            if (Setting_IntervalloRitSecInvioFattureEmessa > 0)
                                System.Threading.Thread.Sleep(Setting_IntervalloRitSecInvioFattureEmessa * 1000);
                            if (!oSdk.SDK_FEGateway_InviaFattElettSdi(dittaBf, utenteBf, idConsolle, out fattElettrInviate, out err))
                            {   
                                err = "Errore invio a Sdi da consolle: " + err;
                                return false;
                            }
                        }
                        else
                        {   
                            err = "Il file è stato archiviato e non inviato, perchè è stato selezionato l'obbligo di firma su tutte le fatture in uscita. Oppure la fattura elaborata è destinata ad una PA";
                        }
                        //Elaborazione andata a buon fine, sposto la fattura elettronica nella directory FE Emesse Elaborate
                        if (!oSdk.SpostaFile(nomeFatturaCompleto, folderEmesseElaborate, true, ref err))
                        {   
                            err = "Non è stato possibile spostare il file: " + err;
                        }
                        break;
                    case EnumTipoDriverFornitore.DOC:
                        // The provider send reports how many invoices it sent through
                        // fattElettrInviate, which the caller uses to choose its log message.
                        if (!oSdk.SDK_FEGateway_InviaFattElettDocEasy(dittaBf, utenteBf, idConsolle, out fattElettrInviate, out err))
                        {   
                            err = "Errore invio a DocEasy da consolle: " + err;
                            return false;
                        }
                        //Elaborazione andata a buon fine, sposto la fattura elettronica nella directory FE Emesse Elaborate
                        if (!oSdk.SpostaFile(nomeFatturaCompleto, folderEmesseElaborate, true, ref err))
                        {   
                            err = "Non è stato possibile spostare il file: " + err;
                        }
                        break;
                    default:
                        err = "Errore nessun provider abilitato";
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Keeps the companies whose sender fiscal code equals codFiscale or whose country plus
        /// code equals partIva; partIva IT0123 matches IdPaese IT with IdCodice 0123. The
        /// comparison is exact and case-sensitive, unlike the received-side recipient check.
        /// </summary>
        protected bool ControllaValiditaFattEmessa(List<ClsFE_Parametri> fe_parametri, string codFiscale, string partIva, string nomeFatturaCompleto,
            out List<ClsFE_Parametri> parametroDittImpInf, out string err)
        {   
            err = null;
            parametroDittImpInf = null;
            try
            {   
                parametroDittImpInf = fe_parametri.Where(item => (item.Cedente_CodiceFiscale == codFiscale) || ((item.Cedente_IdPaese + item.Cedente_IdCodice) == partIva)).ToList();
                if (parametroDittImpInf.Count > 1)
                {   
                    err = "Ci sono corrispondenze multiple con la Ditta Impronta Informatica. Spostata nella cartella: " + FOLDER_EMESSE_SCARTATE;
                    return false;
                }
                else if (parametroDittImpInf.Count == 0)
                {   
                    err = "Non ci sono corrispondenze con la Ditta Impronta Informatica. Spostata nella cartella: " + FOLDER_EMESSE_SCARTATE;
                    return false;
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Imports the file into the consolle through the SDK under its name with extension.
        /// idConsolle is the new record id used for sending and state checks.
        /// </summary>
        protected bool ImportaFattElettManuale(string dittaBf, string utenteBf, string nomeFatturaCompleto, string nomeFatturaEstensione, out int idConsolle, out string err)
        {   
            err = null;
            idConsolle = 0;
            try
            {   
                if (!oSdk.SDK_FEGateway_ImportaFattElettManuale(dittaBf, utenteBf, nomeFatturaCompleto, nomeFatturaEstensione, out idConsolle, out err))
                {   
                    err = "Errore importazione manuale nella consolle: " + err;
                    return false;
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Thin wrapper; the SDK returns the records to update in fE_Consolle, and exceptions
        /// become false with err set.
        /// </summary>
        protected bool LeggiFattElettEmesseConsolle(string dittaBf, string utenteBf, bool isPubbAmm, bool elaboraTuttiStati, out List<ClsFE_Consolle> fE_Consolle, out string err)
        {   
            err = null;
            fE_Consolle = null;
            try
            {   
                return oSdk.SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(dittaBf, utenteBf, isPubbAmm, elaboraTuttiStati, out fE_Consolle, out err);
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        ///Ritorna true se è un codice ufficio pa
        /// </summary>
        /// <param name="coddest">Il codice Ufficio</param>
        /// <returns>True se il codice ufficio corrisponde a quello della pa</returns>
        protected bool IsCodUffPa(String coddest)
        {   
            // Only the length is checked: ABC123 gives true, while a seven-character code, an
            // empty text or null gives false.
            if (!String.IsNullOrEmpty(coddest) && coddest.Length == 6) { return true; }
            return false;
        }

        /// <summary>
        /// Makes text safe to place in InnerXml by removing &amp;, &lt; and &gt; and all line
        /// breaks: "a&lt;b&gt;\r\nc &amp; d" becomes "abc  d". Null becomes an empty text.
        /// </summary>
        protected string PulisciCaratteriSpeciali(String descrizioneStato)
        {   
            string txt = descrizioneStato;
            if (!String.IsNullOrEmpty(txt))
            {   
                txt = txt.Replace("&", "");
                txt = txt.Replace("\r\n", "");
                txt = txt.Replace("\r", "");
                txt = txt.Replace("\n", "");
                txt = txt.Replace("<", "");
                txt = txt.Replace(">", "");
            }
            if (txt == null)
            {   
                txt = "";
            }
            return txt;
        }

        /// <summary>
        /// Copies the API user and password from the company record and the base address from the
        /// global parameters into the shared fields; all three must be non-empty. A null record
        /// returns false with err null.
        /// </summary>
        protected bool LeggiParametriFattElettrRicevuteDocEasy(ClsFE_Parametri fe_parametri, out string err)
        {   
            err = null;
            try
            {   
                if (fe_parametri != null)
                {   
                    userApiDocEasy = fe_parametri.UtenteDocEasyApi;
                    pwdApiDocEasy = fe_parametri.PasswordDocEasyApi;
                    urlApiDocEasy = ClsParametri.getUrlWsDocEasyApi();
                    if (userApiDocEasy != null && pwdApiDocEasy != null && urlApiDocEasy != null && userApiDocEasy.Length > 0 && pwdApiDocEasy.Length > 0 && urlApiDocEasy.Length > 0)
                    {   
                        return true;
                    }
                    else
                    {   
                        err = "LeggiParametriDocEasy(). Impossibile leggere i parametri per il Provider DocEasy. Controllare in Business File";
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Imports each downloaded provider document. The download index is stripped from the file
        /// name and the file renamed, a missing SDI id is replaced by a generated one, and
        /// documents already imported under the same name are deleted. The rest are loaded by
        /// extension and analysed with DOC as provider and the API id as provider document id.
        /// Per-document failures are logged and skipped; at the end err is cleared and true
        /// returned.
        /// </summary>
        protected bool ImportaFattElettrRicevuteDocEasy(List<DocumentoPassivoApiModel> fatturePassive, out string err)
        {   
            err = null;
            EnumTipoDriverFornitore tipoDriverFornitore = EnumTipoDriverFornitore.DOC;
            String nomeEstChiave = null;
            String identificativoSdI = "";
            bool gia_importata = false;
            object objFattElettr = null;
            byte[] streamFatturaFirmata = null;
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Passive");
                foreach (DocumentoPassivoApiModel dc in fatturePassive)
                {   
                    objFattElettr = null;
                    nomeEstChiave = dc.NomeFile;
                    Console.WriteLine("CMD -> ({0}) Fattura: {1} ID: {2} in elaborazione", DateTime.Now.ToString("HH:mm:ss"), String.IsNullOrEmpty(Path.GetFileName(dc.PathFile)) ? "non presente" : nomeEstChiave, dc.ID.ToString());
                    SDK_ScriviLog("Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(dc.PathFile)) ? "non presente" : nomeEstChiave) + " ID: " + dc.ID.ToString() + " in elaborazione");
                    // Placeholder KO row under the name without extension. For batches,
                    // AnalizzaFatture later replaces it with per-body rows.
                    SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.DataRicezione, "KO", err, 0, 0, GetNomeFileLog);
                    //rimozione del progressivo dal nome del file scaricato
                    String unmaskedNomeFile;
                    // A document whose download was skipped has no PathFile.
                    // Path.GetFileName(null) returns null, Substring then throws, and the catch
                    // turns that into false, so the document is logged as not found.
                    if (UnmaskedNomeFile(dc.PathFile, out unmaskedNomeFile, out err))
                    {
                        // Renamed before the existence check so the file keeps its original name
                        // from here on: 0000003_AB_CD.xml becomes AB_CD.xml.
                        ClsGestoreFiles.RenameFile(dc.PathFile, unmaskedNomeFile, false);
                        dc.PathFile = Path.GetDirectoryName(dc.PathFile) + "\\" + unmaskedNomeFile;    
                    }
                    else
                    {
                        err = "Fattura: " + nomeEstChiave + " ID: " + dc.ID.ToString() + " file non trovato / raggiungibile";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.DataRicezione, "KO", err, 0, 0, GetNomeFileLog);
                        continue;
                    }
                    if (!File.Exists(dc.PathFile))
                    {   
                        err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(dc.PathFile)) ? "non presente" : nomeEstChiave) + " ID: " + dc.ID.ToString() + " file non trovato / raggiungibile";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.DataRicezione, "KO", err, 0, 0, GetNomeFileLog);
                    }
                    else
                    {   
                        Utility.ClsVersione.VersioneFatturaElettronica tipoVersioneFatturaElettro;
                        identificativoSdI = dc.IdentificativoSdI;
                        if (String.IsNullOrEmpty(identificativoSdI))
                        {   
                            // Generates an id for documents the API returned without one, so the
                            // database write always has an SDI id.
                            if (!ClsFEGateway.LeggiNuovoIdSdi(GetDittaBfCod, out identificativoSdI, out err))
                            {   
                                err = "Errore lettura nuovo Id SDI " + err;
                                SDK_ScriviLog(err);
                                SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.DataRicezione, "KO", err, 0, 0, GetNomeFileLog);
                                continue;
                            }
                        }
                        // The duplicate check is by name only for provider downloads. A lookup
                        // error is logged, and the document is then neither imported nor deleted.
                        if (!ClsFEGateway.VerificaGiaImportataProvider(GetDittaBfCod, nomeEstChiave, out gia_importata, out err))
                        {   
                            err = "Errore nel controllo esistenza fattura importata. " + err;
                            SDK_ScriviLog(err);
                        }
                        else if (gia_importata)
                        {   
                            err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(dc.PathFile)) ? "non presente" : nomeEstChiave) + " ID: " + dc.ID.ToString()
                                  + " non è stata importata in quanto già presente";
                            SDK_ScriviLog(err);
                            ClsGestoreFiles.CancellaFile(dc.PathFile, false);
                        }
                        else
                        {   
                            if (!EstraiFileByteDaFileEstensione(dc.PathFile, ref objFattElettr, out tipoVersioneFatturaElettro, out streamFatturaFirmata, out err))
                            {   
                                SDK_ScriviLog(err);
                                SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.DataRicezione, "KO", err, 0, 0, GetNomeFileLog);
                                continue;
                            }
                            // The analysis records its own outcome in the logs, so its return
                            // value is not needed here.
                            switch (tipoVersioneFatturaElettro)
                            {   
                                case Utility.ClsVersione.VersioneFatturaElettronica.Versione133:
                                    //Analisi lettura xml
                                    AnalizzaFatture(objFattElettr as FattElettr_1_2_1.FatturaElettronicaType,
                                        GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeEstChiave,
                                        streamFatturaFirmata, dc.PathFile, null, Setting_IdCategFeRicevute, out err,
                                        identificativoSdI, "",
                                        dc.DataRicezione, "", tipoDriverFornitore, dc.ID.ToString(),
                                        Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo);
                                    break;
                                case Utility.ClsVersione.VersioneFatturaElettronica.Versione120:
                                    //Analisi lettura xml
                                    AnalizzaFattureFSM10(objFattElettr as FattElettr_Semplificata_1_0_1.FatturaElettronicaType,
                                        GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeEstChiave,
                                        streamFatturaFirmata, dc.PathFile, null, Setting_IdCategFeRicevute, out err,
                                        identificativoSdI, "",
                                        dc.DataRicezione, "", tipoDriverFornitore, dc.ID.ToString(),
                                        Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo);
                                    break;
                            }
                        }
                    }
                }
                err = null;
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Works in two steps. The SDK refreshes the provider state of consolle record idConsolle,
        /// then the stored state and last message are read back by file name. Either failure is
        /// logged and returns false.
        /// </summary>
        protected bool ControllaStatoDocEasy(string dittaBf, string utenteBf, int idConsolle, string nomeFatturaEstensione, out string statoDocEasy, out string ultimoMessaggioDocEasy, out string err)
        {   
            err = null;
            statoDocEasy = null;
            ultimoMessaggioDocEasy = null;
            SDK_ScriviLog("----------Inizio elaborazione Stato DocEasy Fatture Elettroniche Emesse");
            try
            {   
                if (!oSdk.SDK_FEGateway_ControllaStatoDocEasy(dittaBf, utenteBf, idConsolle, out err))
                {   
                    SDK_ScriviLog("ControllaStatoDocEasy(). Errore nel controllo stato DocEasy " + err);
                    return false;
                }
                if (!ClsFEGateway.LeggiStatoDocEasy(dittaBf, nomeFatturaEstensione, out statoDocEasy, out ultimoMessaggioDocEasy, out err))
                {   
                    SDK_ScriviLog("LeggiStatoDocEasy(). Errore nella lettura stato DocEasy " + err);
                    return false;
                }
                Console.WriteLine("CMD -> ({0}) Fattura: {1} in elaborazione. Controllo Stato Doceasy: {2} per la ditta {3}", DateTime.Now.ToString("HH:mm:ss"), 
                    nomeFatturaEstensione, statoDocEasy, dittaBf);
                err = null;
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Posts the JSON user name and password to the login endpoint and returns the session's
        /// AuthenticationToken, which later calls send in an Authentication header. HTTP errors
        /// become messages, with 401 meaning wrong or missing credentials, and the server's error
        /// text is appended by TryCatchApiErroreDoceasy.
        /// </summary>
        protected bool LoginApiDocEasy(out string authCode, out string err)
        {   
            err = null;
            authCode = null;
            Uri uri = new Uri("http://webapi.de.aliasgrouplab.it");
            LoginRequestApiModel LoginRequest = new LoginRequestApiModel();
            try
            {   
                // The endpoint is built from the configured base address, replacing the initial
                // Uri value.
                uri = new Uri(urlApiDocEasy + "/api/identita/login");
                LoginRequest.Username = userApiDocEasy;
                LoginRequest.Password = pwdApiDocEasy;
                String json = JsonConvert.SerializeObject(LoginRequest);
                SessionApiModel SessionApiRequest = new SessionApiModel();
                using (System.Net.WebClient webClient = new System.Net.WebClient())
                {   
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add(HttpRequestHeader.Accept, "application/json");
                    byte[] LoginRequestBytes = Encoding.UTF8.GetBytes(json);
                    byte[] LoginResponseBytes = webClient.UploadData(uri, "POST", LoginRequestBytes);
                    SessionApiRequest = JsonConvert.DeserializeObject<SessionApiModel>(Encoding.UTF8.GetString(LoginResponseBytes));
                }
                //Recupero del codice di autenticazione dalla risposta web
                authCode = SessionApiRequest.AuthenticationToken;
                return true;
            }
            catch (WebException webexc)
            {   
                using (var reader = new StreamReader(webexc.Response.GetResponseStream()))
                {   
                    var httpResponse = webexc.Response as HttpWebResponse;
                    if (httpResponse?.StatusCode != null)
                    {   
                        if (Convert.ToInt32(httpResponse.StatusCode) == 401)
                            err = "Login errato o in caso di mancanza di uno dei dati (username e/o password).";
                        else
                            err = string.Format("Errore generico Code ({0}) in /api/identita/login", Convert.ToInt32(httpResponse.StatusCode));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(httpResponse.StatusCode), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Calls the logout endpoint with the token. The body is parsed as an error response and
        /// not inspected further. Failures write their message into the caller's err, which is
        /// passed by ref.
        /// </summary>
        protected bool LogoutApiDocEasy(string authorizationToken, ref string err)
        {   
            Uri uri = new Uri("http://webapi.de.aliasgrouplab.it");
            try
            {   
                uri = new Uri(urlApiDocEasy + "/api/Identita/logout");
                ApiErroreRisposta messageApiErr = new ApiErroreRisposta();
                using (System.Net.WebClient webClient = new System.Net.WebClient())
                {   
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] LoginResponseBytes = webClient.DownloadData(uri);
                    messageApiErr = JsonConvert.DeserializeObject<ApiErroreRisposta>(Encoding.UTF8.GetString(LoginResponseBytes));
                }
                return true;
            }
            catch (WebException webexc)
            {   
                using (var reader = new StreamReader(webexc.Response.GetResponseStream()))
                {   
                    var httpResponse = webexc.Response as HttpWebResponse;
                    if (httpResponse?.StatusCode != null)
                    {   
                        if (Convert.ToInt32(httpResponse.StatusCode) == 401)
                            err = "Errore di autenticazione.";
                        else
                            err = string.Format("Errore generico Code ({0}) in /api/Identita/logout", Convert.ToInt32(httpResponse.StatusCode));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(httpResponse.StatusCode), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {   
                err = err + ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Lists passive documents from the list endpoint with an id appended. With scaricaTutte
        /// false the id is the last provider document id stored for the company, so only newer
        /// documents come back; with true the id is 0 and the whole list returns. The JSON array
        /// replaces the caller's list.
        /// </summary>
        protected bool LeggiElencoFattureRicevuteDocEasy(string authorizationToken, ref List<DocumentoPassivoApiModel> notifiche, bool scaricaTutte, out string err)
        {   
            err = null;
            int idNotifica = 0;
            if (!scaricaTutte)
            {   
                if (!ClsFEGateway.LeggiNuovoIdDocProvider(GetDittaBfCod, EnumTipoDriverFornitore.DOC.ToString(), out idNotifica, out err))
                {   
                    return false;
                }
            }
            Uri uri = new Uri(urlApiDocEasy + "/api/DocumentoPassivo/elenco/" + idNotifica);
            try
            {   //Dispose WebClient
                using (System.Net.WebClient webClient = new System.Net.WebClient())
                {   
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] DownResponseBytes = webClient.DownloadData(uri);
                    //Risposta di errore o di successo
                    string responseAPI = Encoding.UTF8.GetString(DownResponseBytes);
                    notifiche = JsonConvert.DeserializeObject<List<DocumentoPassivoApiModel>>(responseAPI);
                }
                return true;
            }
            catch (WebException webexc)
            {   
                using (var reader = new StreamReader(webexc.Response.GetResponseStream()))
                {   
                    var httpResponse = webexc.Response as HttpWebResponse;
                    if (httpResponse?.StatusCode != null)
                    {   
                        // 401, 422 and other codes each get their own message, and the server's
                        // text is then appended.
                        switch (Convert.ToInt32(httpResponse.StatusCode))
                        {   
                            case 401:
                                err = "Richiesta non autorizzata.";
                                break;
                            case 422:
                                err = "Client Error.";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/elenco/(id)", Convert.ToInt32(httpResponse.StatusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(httpResponse.StatusCode), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Downloads each listed document's file into the hidden __temp\FE Ricevute folder, which
        /// is emptied first. Files are saved as a seven-digit list index, an underscore and the
        /// provider file name, so index 3 and AB_CD.xml give 0000003_AB_CD.xml and equal names
        /// cannot overwrite each other. NomeFile is then cut at its first dot to AB_CD. A failed
        /// download or empty body leaves that document without PathFile.
        /// </summary>
        protected bool LeggiFattureRicevuteDocEasy(string authorizationToken, out string cartellaLavoro, ref List<DocumentoPassivoApiModel> fatturePassive, out string err)
        {   
            err = null;
            cartellaLavoro = null;
            try
            {   //Recupero della cartella di lavoro in cui salvare le fatture scaricate dal servizio web DocEasy
                string hiddenFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);
                CreaCartellaRoot(hiddenFolder, true);
                cartellaLavoro = EliminaFile(CreaCartellaRoot(Path.Combine(hiddenFolder, FOLDER_RICEVUTE), true)); //Fatture da importare nell'ambiente BF
                for (int i = 0; i <= fatturePassive.Count - 1; i++)
                {   
                    DocumentoPassivoApiModel fattPass = fatturePassive[i];
                    Uri uri = new Uri(urlApiDocEasy + "/api/DocumentoPassivo/" + fattPass.ID + "/file");
                    //Stream dell'xml
                    byte[] xmlStreamFile = null;
                    using (System.Net.WebClient webClient = new System.Net.WebClient())
                    {   
                        webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                        webClient.Headers.Add("Authentication", authorizationToken);
                        // Download errors are swallowed per document, so one bad file does not
                        // stop the rest.
                        try { xmlStreamFile = webClient.DownloadData(uri); } catch (Exception) { continue; }
                    }
                    //Verifico la correttezza dello stream e lo salvo nel percorso di lavoro
                    if (fattPass.NomeFile != null && fattPass.NomeFile.Length > 0 && xmlStreamFile != null && xmlStreamFile.Length > 0)
                    {   
                        //Il nome file è preceduto da un progressivo per evitare sovrascritture
                        string fileName = string.Format("{0:0000000}_{1}", i, Path.GetFileName(fattPass.NomeFile));
                        File.WriteAllBytes(cartellaLavoro + "\\" + fileName, xmlStreamFile);
                        //Aggiorno i dati nell'array oggetto
                        fattPass.PathFile = cartellaLavoro + "\\" + fileName;
                        // The provider name is cut at the first dot, so AB_CD.xml.p7m and
                        // AB_CD.xml both become AB_CD, the key used by the logs and the duplicate
                        // check.
                        fattPass.NomeFile = fattPass.NomeFile.Substring(0, fattPass.NomeFile.IndexOf("."));
                    }
                    fatturePassive[i] = fattPass;
                }
                return true;
            }
            catch (WebException webexc)
            {   
                using (var reader = new StreamReader(webexc.Response.GetResponseStream()))
                {   
                    var httpResponse = webexc.Response as HttpWebResponse;
                    if (httpResponse?.StatusCode != null)
                    {   
                        switch (Convert.ToInt32(httpResponse.StatusCode))
                        {   
                            case 401:
                                err = "Richiesta non autorizzata.";
                                break;
                            case 404:
                                err = "Il documento da notificare non è stato trovato.";
                                break;
                            case 422:
                                err = "La notifica passata non è valida.";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/file", Convert.ToInt32(httpResponse.StatusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(httpResponse.StatusCode), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Switches the API session to the client with the given VAT code through the client-switch
        /// endpoint. A response with a non-empty Messaggio is copied into err while the method
        /// still returns true. In SDK_ElaboraFattureRicevute the next call resets err, so that
        /// message only lives until then.
        /// </summary>
        protected bool CambioClientiApiDocEasy(string authorizationToken, string cedente_piva, out string err)
        {   
            err = null;
            Uri uri = new Uri("http://webapi.de.aliasgrouplab.it");
            try
            {   
                uri = new Uri(urlApiDocEasy + string.Format("{0}{1}", "/api/Identita/cambiocliente/", cedente_piva));
                ApiErroreRisposta messageApiErr = new ApiErroreRisposta();
                using (System.Net.WebClient webClient = new System.Net.WebClient())
                {   
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add(HttpRequestHeader.Accept, "application/json");
                    webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] LoginResponseBytes = webClient.DownloadData(uri);
                    messageApiErr = JsonConvert.DeserializeObject<ApiErroreRisposta>(Encoding.UTF8.GetString(LoginResponseBytes));
                    if (messageApiErr != null && !string.IsNullOrEmpty(messageApiErr.Messaggio))
                    {   
                        err = messageApiErr.Messaggio;
                    }
                }
                return true;
            }
            catch (WebException webexc)
            {   
                using (var reader = new StreamReader(webexc.Response.GetResponseStream()))
                {   
                    var httpResponse = webexc.Response as HttpWebResponse;
                    if (httpResponse?.StatusCode != null)
                    {   
                        if (Convert.ToInt32(httpResponse.StatusCode) == 422)
                            err = "Si sono verificati degli errori durante la fase di cambio.";
                        else
                            err = string.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(id)", Convert.ToInt32(httpResponse.StatusCode));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(httpResponse.StatusCode), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Keeps only documents whose name before the first dot is not yet recorded as imported for
        /// the company. Items with a null model or name, and items whose lookup fails, are dropped.
        /// The caller's list is cleared and refilled in place.
        /// </summary>
        protected bool FiltraFattureNonElaborate(ref List<DocumentoPassivoApiModel> notifiche, out string err)
        {   
            err = null;
            List<DocumentoPassivoApiModel> notOld = new List<DocumentoPassivoApiModel>();
            bool giaImportata = false;
            try
            {   
                if (notifiche != null && notifiche.Count > 0)
                {   //Mantiene solo le fatture non ancora importate
                    string nomeEstSoloChiave = null;
                    foreach (DocumentoPassivoApiModel dpm in notifiche)
                    {   //Reperimento del nome file senza estensione
                        if (dpm != null && dpm.NomeFile != null)
                        {   
                            nomeEstSoloChiave = dpm.NomeFile.Substring(0, dpm.NomeFile.IndexOf("."));
                            if (ClsFEGateway.VerificaGiaImportataProvider(GetDittaBfCod, nomeEstSoloChiave, out giaImportata, out err))
                            {   //La fattura non è mai stata importata
                                if (!giaImportata) { notOld.Add(dpm); }
                            }
                        }
                    }
                    //Sostituisco l'elenco originale
                    notifiche.Clear();
                    // notOld is copied into notifiche before the finally block clears it, so
                    // clearing it does not touch the result.
                    notifiche.AddRange(notOld);
                }
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }finally
            {   
                notOld.Clear();
            }
            return false;
        }

        /// <summary>
        /// Appends the server's error text. For codes other than 500 the body is parsed as a JSON
        /// error and its Messaggio appended; if parsing fails, the raw body is appended instead.
        /// For 500 nothing is added.
        /// </summary>
        protected void TryCatchApiErroreDoceasy(int code, string response, ref string err)
        {   
            try
            {   
                if (code != 500)
                {   
                    ApiErroreRisposta messageApiErrore = JsonConvert.DeserializeObject<ApiErroreRisposta>(response);
                    err = err + Environment.NewLine + "Server Response: " + messageApiErrore.Messaggio;
                }
            }
            catch
            {   
                err = err + Environment.NewLine + "Server Response: " + response;
            }
        }

        protected bool UnmaskedNomeFile(string maskedFileName, out string unmaskedFileName, out string err)
        {   err = null;
            unmaskedFileName = null;
            try
            {   //Il nome del file senza il progressivo che precede il primo '_'
                // Returns the text after the first underscore, dropping the download index:
                // 0000012_AB_CD.xml gives AB_CD.xml. A name without an underscore comes back
                // whole, because IndexOf gives -1 and Substring(0) keeps everything.
                unmaskedFileName = Path.GetFileName(maskedFileName).Substring(Path.GetFileName(maskedFileName).IndexOf("_") + 1);
                return true;
            }
            catch (Exception ex)
            {   err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Copies the receive-side PEC/SDI parameters of one company into the shared fields. Every
        /// text must be non-empty and every number positive; Convert.ToInt32 of a null value gives
        /// 0, which fails the check. A null record returns false with err null.
        /// </summary>
        protected bool LeggiParametriFattElettrRicevutePecSdi(ClsFE_Parametri fe_parametri, out string err)
        {   
            err = null;
            try
            {   
                if (fe_parametri != null)
                {   
                    codDest = fe_parametri.Passive_CodDest;
                    nomeXmlCert = fe_parametri.Passive_NomeAllegatoCert;
                    imapAddress = fe_parametri.Passive_ImapAddress;
                    imapPort = Convert.ToInt32(fe_parametri.Passive_ImapPort);
                    userPec = fe_parametri.Passive_UsernamePec;
                    pwdPec = fe_parametri.Passive_PasswordPec;
                    mailbox = fe_parametri.Passive_Mailbox;
                    indirizzoPec = fe_parametri.Passive_IndirizzoPec;
                    indirizzoSdi = fe_parametri.Passive_IndirizzoPecSdi;
                    strPreavvisoNonConsegna = fe_parametri.Passive_PreavvisoIsNonConsegna;
                    maxDimInBytes = Convert.ToInt32(fe_parametri.Passive_MaxDimFattInBytes);
                    protSmtp = Convert.ToInt32(fe_parametri.Passive_ProtocolloSmtp);
                    smtpAddress = fe_parametri.Passive_SmtpPec;
                    smtpPort = Convert.ToInt32(fe_parametri.Passive_PortaPec);
                    // Lengths are read directly, so a null text field throws and the catch reports
                    // it through err.
                    if (codDest.Length > 0 && nomeXmlCert.Length > 0 && imapAddress.Length > 0
                     && imapPort > 0 && userPec.Length > 0 && pwdPec.Length > 0 && mailbox.Length > 0
                     && indirizzoPec.Length > 0 && indirizzoSdi.Length > 0 && strPreavvisoNonConsegna.Length > 0
                     && maxDimInBytes > 0 && smtpAddress.Length > 0 && smtpPort > 0
                    )
                    {   
                        return true;
                    }
                    else
                    {   
                        err = "LeggiParametriPecSdi(). Impossibile leggere i parametri per il Provider Sdi/Pec FE Ricevute. Controllare in Business File";
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Reads the company mailbox for incoming invoices over the window from today minus
        /// Setting_NumeroGiorniIndieFattureSdiPecRicevute days to tomorrow; 60 gives the last sixty
        /// days plus today. The hidden work folders are emptied first. The reader gets the
        /// recipient code, an empty name prefix and false as its first flag, and fills notifiche.
        /// </summary>
        protected bool LetturaNotificheFattElettrRicevutePecSdi(ref DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, out string err)
        {   
            err = null;
            String pathEmlNotifS = null;
            String pathXmlNotifS = null;
            // Today and the day count are taken once per call, so a run near midnight uses the
            // date of its start.
            DateTime dIniz = DateTime.Today.AddDays(-Setting_NumeroGiorniIndieFattureSdiPecRicevute), dFin = DateTime.Today;
            try
            {   
                //File appoggio per la cache PEC (lettura delle mail della PEC Trasmissione)
                String hiddenFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);

                CreaCartellaRoot(hiddenFolder, true);
                pathXmlNotifS = EliminaFile(CreaCartellaRoot(Path.Combine(hiddenFolder, FOLDER_RICEVUTE), true));
                //File appoggio per la cache SDI (lettura delle mail della PEC SDI)
                pathEmlNotifS = EliminaFile(CreaCartellaRoot(Path.Combine(pathXmlNotifS, FOLDER_HIDDEN_TMP_SDI), true));
                var ges = new GestorePEC {PathChilkatAssembly = (oSdk.PathChilkatBF())};
                if (!ges.LetturaNotifiche(false, imapAddress, imapPort, userPec, pwdPec, mailbox, dIniz, dFin.AddDays(1), "", nomeXmlCert, indirizzoSdi, pathXmlNotifS, pathEmlNotifS, codDest, strPreavvisoNonConsegna, IsPubbAmm, out notifiche, ref mailNonCorrettamenteTrattate, ref err))
                {   
                    return false;
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Splits SDI notifications: METADATI_FATTURA entries, which carry an invoice, go to
        /// notificheFatture and all others to notifichePure. A null input gives two empty lists and
        /// true.
        /// </summary>
        protected bool LetturaNotificheOggettoFattElettrRicevute(DatiNotifiche notifiche, out List<DatiNotificheSdi> notificheFatture, out List<DatiNotificheSdi> notifichePure, out string err)
        {   
            err = null;
            notificheFatture = new List<DatiNotificheSdi>();
            notifichePure = new List<DatiNotificheSdi>();
            try
            {   
                if (notifiche != null && notifiche.notificheSdi != null)
                {   
                    foreach (DatiNotificheSdi d in notifiche.notificheSdi)
                    {   
                        if (d.tipo == DatiNotificheSdi.TipoNotifica.METADATI_FATTURA)
                        {   
                            notificheFatture.Add(d);
                        }
                        else
                        {   
                            notifichePure.Add(d);
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Imports invoices received through PEC. For each metadata notification, the file name
        /// without extension and the SDI id identify the invoice. After the duplicate check the
        /// file is loaded by extension and analysed with PEC as provider, no provider document id,
        /// and the mail arrival date as reception date.
        /// </summary>
        protected bool ImportaFattElettrRicevutePecSdi(List<DatiNotificheSdi> fatturePassive, out string err)
        {   
            err = null;
            EnumTipoDriverFornitore tipoDriverFornitore = EnumTipoDriverFornitore.PEC;
            String nomeEstChiave = null;
            String identificativoSdI = "";
            bool gia_importata = false;
            object objFattElettr = null;
            try
            {   
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Passive Sdi/Pec");
                foreach (DatiNotificheSdi dc in fatturePassive)
                {
                    FatturePassive fatture = dc.fatturaPassiva; 
                    objFattElettr = null;
                    nomeEstChiave = fatture.nomeFileNoExt;
                    identificativoSdI = dc.idSdi;
                    Console.WriteLine("CMD -> ({0}) Fattura: {1}. ID: {2} in elaborazione", DateTime.Now.ToString("HH:mm:ss"),  String.IsNullOrEmpty(Path.GetFileName(fatture.pathFile)) ? "non presente" : Path.GetFileName(fatture.pathFile), identificativoSdI);
                    SDK_ScriviLog("Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fatture.pathFile)) ? "non presente" : Path.GetFileName(fatture.pathFile)) + ". ID: " + identificativoSdI + " in elaborazione");
                    // This duplicate check uses both the name and the SDI id, unlike the name-only
                    // check on the provider side.
                    if (!ClsFEGateway.VerificaGiaImportata(GetDittaBfCod, nomeEstChiave, identificativoSdI, out gia_importata, out err))
                    {   
                        err = "Errore nel controllo esistenza fattura importata " + err;
                        SDK_ScriviLog(err);
                        Console.WriteLine("CMD -> ({0}) Fattura: {1}. ID: {2} {3}", DateTime.Now.ToString("HH:mm:ss"),  String.IsNullOrEmpty(Path.GetFileName(fatture.pathFile)) ? "non presente" : Path.GetFileName(fatture.pathFile), identificativoSdI, err);
                        // When the lookup fails, the file is deleted only if the out flag came
                        // back set; otherwise a KO row records the error.
                        if (gia_importata) { ClsGestoreFiles.CancellaFile(fatture.pathFile, false); }
                        else { SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.dataArrivoMail, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog); }
                    }
                    else
                    {   
                        // Placeholder KO row before loading, as on the provider side.
                        SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.dataArrivoMail, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        if (!File.Exists(fatture.pathFile))
                        {   
                            err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fatture.pathFile)) ? "non presente" : Path.GetFileName(fatture.pathFile)) + ". ID: " + identificativoSdI + " file non trovato/raggiungibile";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.dataArrivoMail, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        }
                        else
                        {   
                            Utility.ClsVersione.VersioneFatturaElettronica tipoVersioneFatturaElettro;
                            byte[] streamFatturaFirmata;
                            if (!EstraiFileByteDaFileEstensione(fatture.pathFile, ref objFattElettr, out tipoVersioneFatturaElettro, out streamFatturaFirmata, out err))
                            {   
                                SDK_ScriviLog(err);
                                SDK_ScriviFepaLog(nomeEstChiave, 0, "", dc.dataArrivoMail, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                                continue;
                            }
                            switch (tipoVersioneFatturaElettro)
                            {   
                                case Utility.ClsVersione.VersioneFatturaElettronica.Versione133:
                                    //Analisi lettura xml
                                    AnalizzaFatture(objFattElettr as FattElettr_1_2_1.FatturaElettronicaType,
                                        GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeEstChiave,
                                        streamFatturaFirmata, fatture.pathFile, null, Setting_IdCategFeRicevute, out err,
                                        identificativoSdI, "",
                                        dc.dataArrivoMail, "", tipoDriverFornitore, null,
                                        Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo);
                                    break;
                                case Utility.ClsVersione.VersioneFatturaElettronica.Versione120:
                                    //Analisi lettura xml
                                    AnalizzaFattureFSM10(objFattElettr as FattElettr_Semplificata_1_0_1.FatturaElettronicaType,
                                        GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeEstChiave,
                                        streamFatturaFirmata, fatture.pathFile, null, Setting_IdCategFeRicevute, out err,
                                        identificativoSdI, "",
                                        dc.dataArrivoMail, "", tipoDriverFornitore, null,
                                        Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo);
                                    break;
                            }
                        }
                    }
                }
                err = null;
                return true;
            }
            catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Copies the emitted-side parameters of one company. The transmitter code is IdPaese plus
        /// IdCodice, so IT and 0123 give IT0123, later used as the file-name prefix IT0123_ when
        /// reading notifications. Every listed value must be non-empty or positive.
        /// </summary>
        protected bool LeggiParametriFattElettrEmessePecSdi(ClsFE_Parametri fe_parametri, out string err)
        {   
            err = null;
            try
            {   
                if (fe_parametri != null)
                {   
                    codTrasm = fe_parametri.Tramisttente_IdPaese + fe_parametri.Tramisttente_IdCodice;
                    nomeXmlCert = fe_parametri.nomeXMLAllegatoCertificazione;
                    imapAddress = fe_parametri.imapAddress;
                    imapPort = Convert.ToInt32(fe_parametri.imapPort);
                    userPec = fe_parametri.userNamePec;
                    pwdPec = fe_parametri.passwordPec;
                    mailbox = fe_parametri.mailbox;
                    indirizzoSdi = fe_parametri.indirizzoPecSdi;
                    strPreavvisoNonConsegna = fe_parametri.testoPreavvisoIsNonConsegna;
                    if (codTrasm.Length > 0 && nomeXmlCert.Length > 0 && imapAddress.Length > 0 && imapPort > 0 && userPec.Length > 0
                     && pwdPec.Length > 0 && mailbox.Length > 0 && indirizzoSdi.Length > 0
                    )
                    {   
                        return true;
                    }
                    else
                    {   
                        err = "LeggiParametriFattElettrEmessePecSdi(). Impossibile leggere i parametri per il Provider Sdi/Pec FE Emesse. Controllare in Business File";
                    }
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Reads notifications for emitted invoices from the company mailbox over
        /// Setting_NumeroGiorniIndieFattureSdiPecEmesse days up to tomorrow, restricted by the
        /// transmitter prefix, and applies them with AggiornaNotifica, keeping the mail files. An
        /// AggiornaNotifica failure and the list of mails not handled correctly are only logged;
        /// once reading succeeded the method returns true.
        /// </summary>
        protected bool LetturaNotificheFattElettrEmessePecSdi(out string err)
        {   
            err = null;
            String pathEmlNotifS = null;
            String pathXmlNotifS = null;
            String mailNonCorrettamenteTrattate = null;
            DatiNotifiche notifiche = null;
            DateTime dIniz = DateTime.Today.AddDays(-Setting_NumeroGiorniIndieFattureSdiPecEmesse), dFin = DateTime.Today;
            try
            {   
                //File appoggio per la cache PEC (lettura delle mail della PEC Trasmissione)
                var hiddenFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);
                CreaCartellaRoot(hiddenFolder, true);
                pathXmlNotifS = EliminaFile(CreaCartellaRoot(Path.Combine(hiddenFolder, FOLDER_HIDDEN_NOTIFICHE_EMESSE), true));
                //File appoggio per la cache SDI (lettura delle mail della PEC SDI)
                pathEmlNotifS = EliminaFile(CreaCartellaRoot(Path.Combine(pathXmlNotifS, FOLDER_HIDDEN_TMP_SDI), true));
                var ges = new GestorePEC {PathChilkatAssembly = (oSdk.PathChilkatBF())};
                if (!ges.LetturaNotifiche(true, imapAddress, imapPort, userPec, pwdPec, mailbox, dIniz, dFin.AddDays(1), codTrasm + "_", nomeXmlCert,
                        indirizzoSdi, pathXmlNotifS, pathEmlNotifS, "", strPreavvisoNonConsegna, IsPubbAmm, out notifiche, ref mailNonCorrettamenteTrattate, ref err))
                {   
                    return false;
                }
                if (!AggiornaNotifica(notifiche, true, out err))
                {   
                    SDK_ScriviLog(err);
                }
                if (!String.IsNullOrEmpty(mailNonCorrettamenteTrattate))
                    SDK_ScriviLog(mailNonCorrettamenteTrattate);
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Applies PEC receipts before SDI notifications, logging each result message. When an SDI
        /// notification fails and overwrite is still true with a known invoice key, the error is
        /// also written to the archiviazione block of FATTURE_EMESSE.xml. Returns true unless an
        /// exception escapes, for example when notifiche is null.
        /// </summary>
        protected bool AggiornaNotifica(DatiNotifiche notifiche, bool mantieniFile, out string err)
        {   
            err = null;
            try
            {   
                //Gestisce per prime le Notifiche PEC (rispetto a quelle SDI)
                foreach (DatiNotificaPec p in notifiche.notifichePec)
                {   
                    AggiornaNotificaPec(p, mantieniFile, out err);
                    SDK_ScriviLog(err);
                }
                //Gestisce per seconde le Notifiche SDI
                foreach (DatiNotificheSdi s in notifiche.notificheSdi)
                {   
                    String nomeFatturaEstensioneLog;
                    bool aggFileLogConsolleOk;
                    if (!AggiornaNotificaSdi(s, mantieniFile, out nomeFatturaEstensioneLog, out aggFileLogConsolleOk, out err))
                    {   
                        if (aggFileLogConsolleOk && nomeFatturaEstensioneLog != null)
                        {   
                            SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, err, err, DateTime.Now, GetNomeFileLog);
                        }
                    }
                    SDK_ScriviLog(err);
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Links one PEC receipt to its consolle record. The record is found by the message id of
        /// the invoice mail and must be unique, belong to the current company, not be in a final
        /// state (ACC, ADT, RIF, SCA) and not already have this receipt. The mail is archived
        /// through InsertFileNotifica, the XML content read when present, and a type P notification
        /// row inserted. err carries the outcome text on success too.
        /// </summary>
        protected bool AggiornaNotificaPec(DatiNotificaPec datiNotificaPec, bool bMantieniFile, out string err)
        {   
            err = null;
            try
            {   
                var fe_consolle = ClsFE_Consolle.GetByU_MsgIdPec(datiNotificaPec.uniqueMessageId_EmailFattura, ClsFramework.CodiceDitta);
                //Controlla se si ha a disposizione un solo record per l'aggiornamento in consolle
                if (fe_consolle == null || fe_consolle.Count == 0)
                {   
                    err = "Nel sistema non è stata trovata nessuna fattura con id messaggio  = " + datiNotificaPec.uniqueMessageId_EmailFattura;
                    return false;
                }
                else if (fe_consolle.Count > 1)
                {   
                    err = "Nel sistema è stata trovata più di una fattura con id messaggio = " + datiNotificaPec.uniqueMessageId_EmailFattura;
                    return false;
                }
                //Controlla se trattasi della stessa ditta
                ClsFE_Consolle fc = fe_consolle[0];
                if (ClsFramework.CodiceDitta.Trim().ToUpper() != fc.CodiceDitta.Trim().ToUpper())
                {   
                    err = "La notifica è legata ad una fattura di un'altra ditta Business File";
                    return false;
                }
                int idRecord = fc.ID_Record.Value;
                //Controlla se è già in uno stato stato "finale"
                if (fc.StatoCodice == "ACC" || fc.StatoCodice == "ADT" || fc.StatoCodice == "RIF" || fc.StatoCodice == "SCA")
                {   
                    err = "La notifica è legata alla fattura con id record console: " + idRecord + " che si trova già in uno stato finale";
                    return false;
                }
                //Controlla se la notifica di aggiornamento stato è stata già trattata la volta precedente
                int codiceTipoPec = Convert.ToInt16(datiNotificaPec.tipo);
                ClsFE_Consolle_Notifiche_Collection notPrec = ClsFE_Consolle_Notifiche.GetnotifichePAByIdRecordTipoU_IdNotifica(idRecord, codiceTipoPec, datiNotificaPec.uniqueMessageId_EmailNotifica);
                if (notPrec != null && notPrec.Count > 0)
                {   
                    err = "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato PEC della fattura con id record console: " + idRecord;
                    return false;
                }
                //Controlla se esiste il file xml associato alla notifica
                String fileXmlNotifica = "";
                if (ClsGestoreFiles.EsistenzaFile(datiNotificaPec.pathFileXml, false))
                {   //C'è il file occorre recuperare il suo contenuto
                    fileXmlNotifica = ClsGestoreFiles.GetContentFromFile(datiNotificaPec.pathFileXml);
                }
                //Recupero idCategoria e idDocumento
                int idCat = 0;
                int idDoc = 0;
                //Inserisce l'archivio
                if (!InsertFileNotifica(datiNotificaPec.pathFileEml, ref idCat, ref idDoc, bMantieniFile, out err))
                {   
                    return false;
                }
                //Inserisco dati nella tabella delle notifiche
                ClsFE_Consolle_Notifiche nuovaNotifica = new ClsFE_Consolle_Notifiche
                                                         {   
                                                             ID_Record = idRecord,
                                                             Tipo = "P",
                                                             DataArrivoMail = datiNotificaPec.dataArrivoMail,
                                                             FileXml = fileXmlNotifica,
                                                             TipoPec = Convert.ToInt16(datiNotificaPec.tipo),
                                                             Errori = "",
                                                             Oggetto = datiNotificaPec.oggetto,
                                                             U_IdNotifica = datiNotificaPec.uniqueMessageId_EmailNotifica,
                                                             CodiceCategoria = idCat,
                                                             ChiaveRecordCategoria = idDoc
                                                         };
                if (!nuovaNotifica.Insert(null, false, ref err))
                {   
                    err = "Errore in salvataggio notifica nella tabella Business File delle notifiche: " + err;
                    return false;
                }
                err = "La notifica ha AGGIORNATO CORRETTAMENTE lo stato PEC della fattura con id record console: " + idRecord;
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Applies one SDI notification to an emitted invoice found by file name. After the same
        /// uniqueness, company, final-state and duplicate checks as the PEC variant, it updates the
        /// state in memory, archives the mail, inserts the type S notification with the changed
        /// record and refreshes the invoice's log row. overwrite stays true only for failures where
        /// the row was not already refreshed.
        /// </summary>
        protected bool AggiornaNotificaSdi(DatiNotificheSdi datiNotificaSdi, bool bMantieniFile, out string nomeFatturaEstensioneLog, out bool overwrite, out string err)
        {   
            err = null;
            overwrite = true;
            nomeFatturaEstensioneLog = null;
            try
            {   //Riepilogo dei valori della notifica
                // Summary block appended to the success message for the log.
                var t = String.Format(@"
                                                -----------------------------------------------
                                                Notifica SDI
                                                Tipo notifica: {0}
                                                Fattura di riferimento: {1}
                                                Id SDI: {2}
                                                Path file EML: {3}
                                                Path file XML: {4}", datiNotificaSdi.tipo.ToString(),
                    Path.GetFileNameWithoutExtension(datiNotificaSdi.nomeFileFattura), datiNotificaSdi.idSdi, datiNotificaSdi.pathFileEml,
                    datiNotificaSdi.pathFileXml);
                // Name used for the lookup. By default it comes from
                // GetNomeFilesFromPathWithoutEst, but a name with exactly one dot, such as
                // AB_CD.xml, is kept whole.
                String nomeFatturaEstensionepassiva = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(datiNotificaSdi.nomeFileFattura);
                if (!String.IsNullOrEmpty(datiNotificaSdi.nomeFileFattura))
                {   //Controlla se è presente un file con una sola estensione
                    if (datiNotificaSdi.nomeFileFattura.Count(x => x == '.') == 1) { nomeFatturaEstensionepassiva = datiNotificaSdi.nomeFileFattura; }
                }
                if (nomeFatturaEstensionepassiva != null)
                {   
                    // The log key is the text before the first dot, so AB_CD.xml gives AB_CD. A
                    // dot at position 0 or 1 leaves the key null, which turns off the error write
                    // in AggiornaNotifica.
                    if (nomeFatturaEstensionepassiva.IndexOf(".") > 1)
                        nomeFatturaEstensioneLog = nomeFatturaEstensionepassiva.Substring(0, nomeFatturaEstensionepassiva.IndexOf("."));
                }
                var fe_consolle = ClsFE_Consolle.GetByNomeFile(nomeFatturaEstensionepassiva, ClsFramework.CodiceDitta);
                //Controlla se si ha a disposizione un solo record per l'aggiornamento in consolle
                if (fe_consolle == null || fe_consolle.Count == 0)
                {   
                    err = "Nel sistema non è stata trovata nessuna fattura con nome: " + nomeFatturaEstensionepassiva;
                    return false;
                }
                else if (fe_consolle.Count > 1)
                {   
                    err = "Nel sistema è stata trovata più di una fattura con nome: " + nomeFatturaEstensionepassiva;
                    return false;
                }
                //Controlla se trattasi della stessa ditta
                ClsFE_Consolle fc = fe_consolle[0];
                if (ClsFramework.CodiceDitta.Trim().ToUpper() != fc.CodiceDitta.Trim().ToUpper())
                {   
                    err = "La notifica è legata ad una fattura di un'altra ditta di Business File";
                    return false;
                }
                int idRecord = fc.ID_Record.Value;
                //Controlla se è già in uno stato stato "finale"
                if (fc.StatoCodice == "ACC" || fc.StatoCodice == "ADT" || fc.StatoCodice == "RIF" || fc.StatoCodice == "SCA")
                {   
                    err = "La notifica è legata alla fattura con id record console: " + idRecord + " che si trova già in uno stato finale";
                    SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fc.StatoCodice, fc.UltimoMessaggioDocEasy,
                        DateTime.Now, string.Empty);
                    // The row was just refreshed with the record's current state, so the caller
                    // must not overwrite it with this error.
                    overwrite = false;
                    return false;
                }
                //Controlla se la notifica di aggiornamento stato è stata già trattata la volta precedente
                int codiceTipoSDI = Convert.ToInt32(datiNotificaSdi.tipo);
                ClsFE_Consolle_Notifiche_Collection notPrec = ClsFE_Consolle_Notifiche.GetNotificheSDI_ByIdRecordTipoU_IdNotifica(idRecord, codiceTipoSDI,
                    datiNotificaSdi.uniqueMessageId_EmailNotifica);
                if (notPrec != null && notPrec.Count > 0)
                {   
                    err = "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato SDI della fattura con id record console: " + idRecord;
                    SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fc.StatoCodice, fc.UltimoMessaggioDocEasy,
                        DateTime.Now, string.Empty);
                    overwrite = false;
                    return false;
                }
                //Controlla se esiste il file xml associato alla notifica
                String fileXmlNotifica = "";
                if (ClsGestoreFiles.EsistenzaFile(datiNotificaSdi.pathFileXml, false))
                {   //C'è il file occorre recuperare il suo contenuto
                    fileXmlNotifica = ClsGestoreFiles.GetContentFromFile(datiNotificaSdi.pathFileXml);
                }
                //Gestione degli errori
                String erroriDaNotifica = "";
                // Notification errors are joined one per line, skipping empty entries.
                if (datiNotificaSdi.errori != null)
                {   
                    foreach (String er in datiNotificaSdi.errori)
                    {     
                        if (!String.IsNullOrEmpty(er))
                        {   
                            erroriDaNotifica = erroriDaNotifica + er + Environment.NewLine;
                        }
                    }
                }
                bool bAggConsolle = false;
                // AggiornaConsolle only changes fields of fc in memory, and bAggConsolle tells the
                // insert below whether anything changed. An unknown notification type stops here.
                if (!AggiornaConsolle(datiNotificaSdi, fc, out bAggConsolle, out err))
                {   
                    return false;
                }
                int idCat = 0;
                int idDoc = 0;
                if (!InsertFileNotifica(datiNotificaSdi.pathFileEml, ref idCat, ref idDoc, bMantieniFile, out err))
                {   
                    return false;
                }
                if (!ArchivioNotifica(datiNotificaSdi, fc, idRecord, codiceTipoSDI, fileXmlNotifica, erroriDaNotifica, bAggConsolle, idCat, idDoc, out err))
                {   
                    return false;
                }
                // Refreshes the log row with fc's state, which AggiornaConsolle has already
                // updated in memory.
                SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fc.StatoCodice, fc.UltimoMessaggioDocEasy,
                    DateTime.Now, GetNomeFileLog);
                overwrite = false;
                err = "La procedura di aggiornamento Notifica SDI è andata a buon fine. " + t;
                if (bAggConsolle) { err = err + Environment.NewLine + "AGGIORNATO CORRETTAMENTE lo stato SDI della fattura con id record console: " + idRecord; }
                else { err = err + Environment.NewLine + "Tuttavia la procedura non ha aggiornato lo stato SDI della fattura con id record console: " + idRecord + " perché già si trova in uno stato successivo rispetto a quello della notifica; stato SDI fattura = " + fc.StatoSDI; }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Stores a notification mail file as a document in the notifications category and returns
        /// its ids. Category 0 means not configured and fails. While saving, the utility exception
        /// handler is switched to event mode and its message list cleared, so errors are collected
        /// into err instead of shown; the previous mode is restored on both the success and the
        /// failure path.
        /// </summary>
        protected bool InsertFileNotifica(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, out string err)
        {   
            err = null;
            try
            {   
                idCategoria = ClsParametri.getIdCategoriaNotifiche();
                if (idCategoria == 0)
                {   
                    idDocumento = 0;
                    err = "La Categoria per le Notifiche non risulta associata";
                    return false;
                }
                // The document is created in the category with id 0, and the saved document's id
                // comes back through IdDocumento after SalvaDocumento.
                using (var oDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, false))
                {   
                    oDoc.LoadStreamFromfile(pathFile, false);
                    oDoc.PathCompletoFile = pathFile;
                    String nomeFile_NomeEst = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                    oDoc.SetNomeFile(nomeFile_NomeEst);
                    oDoc.MantieniFileOriginale = bMantieniFile;
                    //Imposta la gestione dei messaggi di errore tramite evento
                    Utilities.Utility.ClsStrutture.enumMessaggeType errorePrec = Utilities.Utility.ClsException.TipoMessaggio;
                    Utilities.Utility.ClsException.TipoMessaggio = Utilities.Utility.ClsStrutture.enumMessaggeType.EsceptionEvent;
                    Utilities.Utility.ClsException.AzzeraListaMessaggiErrore();
                    if (!oDoc.SalvaDocumento())
                    {   
                        var messaggiErr = Utilities.Utility.ClsException.GetListaMessaggiErrore();
                        if (messaggiErr != null)
                        {   
                            foreach (var mes in messaggiErr)
                            {   
                                err = err + mes.Descrizione + Environment.NewLine;
                            }
                        }
                        Utilities.Utility.ClsException.AzzeraListaMessaggiErrore();
                        Utilities.Utility.ClsException.TipoMessaggio = errorePrec;
                        return false;
                    }
                    Utilities.Utility.ClsException.AzzeraListaMessaggiErrore();
                    Utilities.Utility.ClsException.TipoMessaggio = errorePrec;
                    idDocumento = oDoc.IdDocumento.Value;
                }
                return true;
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Maps an SDI notification type to new consolle states, applying each change only when the
        /// current StatoSDI allows it, so a late notification cannot move a record to an earlier
        /// state. The PA outcome types change StatoPA, the others StatoSDI, and StatoCodice follows
        /// in every case. Unlisted types return false with a message.
        /// </summary>
        protected bool AggiornaConsolle(DatiNotificheSdi nSDI, ClsFE_Consolle fe_consolle, out bool bAggConsolle, out string err)
        {   
            err = null;
            bAggConsolle = false;
            switch (nSDI.tipo)
            {   
                case DatiNotificheSdi.TipoNotifica.SCARTO_SDI:
                    //Aggiorna solo se stato SDI è INV
                    if (fe_consolle.StatoSDI == "INV")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "SCA";
                        fe_consolle.StatoCodice = "SCA";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA:
                    //Aggiorna solo se stato SDI è INV o MAN
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "CON";
                        fe_consolle.StatoCodice = "CON";
                        fe_consolle.DataPresaInCaricoPA = nSDI.dataConsegna;
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.CONSEGNA_PA:
                    //Aggiorna solo se stato SDI è INV
                    if (fe_consolle.StatoSDI == "INV")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "MAN";
                        fe_consolle.StatoCodice = "MAN";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.ESITO_PA_ACCETTATA:
                    //Aggiorna solo se stato SDI è CON, INV o MAN
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "ACC";
                        fe_consolle.StatoCodice = "ACC";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.ESITO_PA_RIFIUTATA:
                    //Aggiorna solo se stato SDI è CON, INV o MAN
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "RIF";
                        fe_consolle.StatoCodice = "RIF";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI:
                    //Aggiorna solo se stato SDI è CON, INV o MAN
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "ADT";
                        fe_consolle.StatoCodice = "ADT";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA:
                    //Aggiorna solo se stato SDI è INV o MAN
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {   
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "AMC";
                        fe_consolle.StatoCodice = "AMC";
                        bAggConsolle = true;
                    }
                    break;
                default:
                    err = "La notifica contiene un codice tipo notifica: " + nSDI.tipo.ToString() + " che non è gestito dalla procedura";
                    return false;
            }
            return true;
        }

        /// <summary>
        /// Builds the type S notification row with the XML content, joined errors, description and
        /// archive ids. It is inserted together with the consolle record and bAggConsolle, so the
        /// record's changed states are handed over with the insert.
        /// </summary>
        protected bool ArchivioNotifica(DatiNotificheSdi nSDI, ClsFE_Consolle fe_consolle, int idFattura, int iSDI, string strXml,
            string erroriDaNotifica, bool bAggConsolle, int idCat, int idDoc, out string err)
        {   
            err = null;
            ClsFE_Consolle_Notifiche nuovaNotificaSDI = new ClsFE_Consolle_Notifiche
                                                        {   
                                                            ID_Record = idFattura,
                                                            Tipo = "S",
                                                            DataArrivoMail = nSDI.dataArrivoMail,
                                                            FileXml = strXml,
                                                            TipoSDI = Convert.ToInt16(iSDI),
                                                            Errori = erroriDaNotifica,
                                                            Descrizione = nSDI.descrizione,
                                                            U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica,
                                                            CodiceCategoria = idCat,
                                                            ChiaveRecordCategoria = idDoc
                                                        };
            if (!nuovaNotificaSDI.Insert(fe_consolle, bAggConsolle, ref err))
            {   
                err = "Errore in salvataggio notifica nella tabella Business File delle notifiche: " + err;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Initialises the SDK management functions for the company and user with an empty password
        /// argument, then reads and applies the PEC/SDI notifications. A false from the
        /// initialisation returns false with its message.
        /// </summary>
        protected bool ControllaNotifichePecSdi(string dittaBf, string utenteBf, out string err)
        {   
            err = null;
            SDK_ScriviLog("----------Inizio elaborazione Notifiche Fatture Elettroniche Emesse Pec/Sdi");
            try
            {   
                if (oSdk.InitFunzioniGestione(utenteBf, "", dittaBf, false, out err))
                {   
                    if (!LetturaNotificheFattElettrEmessePecSdi(out err))
                    {   
                        SDK_ScriviLog("LetturaNotificheFattElettrEmessePecSdi(). Errore nella lettura delle notifiche Pec/Sdi " + err);
                        return false;
                    }
                    err = null;
                    return true;
                }
            }catch (Exception ex)
            {   
                err = ex.ToString();
            }
            return false;

        }

        #region IDisposable Members  

        /// <summary>
        /// Dispose pattern: releases the SDK reference and suppresses finalisation.
        /// </summary>
        public void Dispose()
        {   
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Only drops the reference to the SDK object; no other resource of this class is closed
        /// here.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                oSdk = null;
            }
        }
        #endregion  

        #endregion
    }
}
