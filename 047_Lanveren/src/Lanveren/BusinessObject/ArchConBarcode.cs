/*
 * Splits scanned files at the pages that carry a barcode and archives the resulting pieces through
 * the ClsIntegrazioneSdk object. ArchiviazioneTramiteBarcode drives a run. It builds dated work
 * folders and can run SpezzaFiles, which cuts each PDF at every page holding exactly one valid
 * barcode and copies other images whole. It can then run ArchiviazioneAutomatica, which reads each
 * resulting file's barcode and passes it to one of three archiving modes. Barcode detection goes
 * from PDF page to embedded images to frames, then through the Vintasoft reader and a filter. Each
 * phase fills text logs by ref, which the driver writes to per-phase or combined files and may
 * mail. Reader settings, tolerance and the page limit are reloaded from the SDK at the start of
 * each phase into fields that the filter reads.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.Sdk.IntegrazioneSdk;
using Vintasoft.Barcode;
using Vintasoft.Barcode.GS1;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using System.Collections;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject
{
    /// <summary>
    /// One instance keeps the SDK object, the batch flag and the reader limits. Each phase rewrites
    /// percTolleranza and numMaxPagine, so two runs sharing one instance would also share those
    /// values.
    /// </summary>
    public class ArchConBarcode
    {
        #region definizione costanti

        /// <summary>
        /// Every per-file log entry below ends with this line, which is wrapped in newlines.
        /// Entries stay separated even when the logs of several phases are concatenated into the
        /// single combined file.
        /// </summary>
        private static readonly string SEPARATORE_LOG = Environment.NewLine + "------------------------------------------------------------" + Environment.NewLine;

        /// <summary>
        /// Names of the subfolders that GetCartelleDiLavoro creates under the dated folder of a
        /// run. The split pieces, processed originals, rejected originals, logs and files that
        /// could not be archived each go to their own subfolder.
        /// </summary>
        private const string CARTELLA_SPEZZATI = "Spezzati";
        private const string CARTELLA_LAVORATI = "Lavorati";
        private const string CARTELLA_ESCLUSI = "Esclusi";
        private const string CARTELLA_LOG = "Log";
        private const string CARTELLA_ARCHIVIATI = "Archiviati";
        private const string CARTELLA_NON_ARCHIVIATI = "NonArchiviati";
        /// <summary>
        /// Fixed name used when a log folder exists. Without one, ScriviLogErroriBloccanti inserts
        /// the formatted system date before the extension and writes into the application log
        /// folder instead.
        /// </summary>
        private const string FILE_ERRORI_BLOCCANTI = "ErroriBloccanti.txt";
        /// <summary>
        /// The numeric prefixes make the per-phase log files list in the order the phases write
        /// them: split results, rejects, oversize pieces, archived files, files not archived.
        /// </summary>
        private const string FILE_LAVORATI = "1. Lavorati.txt";
        private const string FILE_ESCLUSI = "2. Esclusi.txt";
        private const string FILE_SUPERANO_MA_NUM_PAGINE = "3. SuperanoMaxNumPagine.txt";
        private const string FILE_ARCHIVIATI = "4. Archiviati.txt";
        private const string FILE_NON_ARCHIVIATI = "5. NonArchiviati.txt";
        /// <summary>
        /// Single log file used instead of the numbered ones whenever objSdk.ScriviUnicoFile
        /// answers true for the current login and company.
        /// </summary>
        private const string FILE_LOG_TOTALE = "BarcodeLog.txt";
        /// <summary>
        /// Target of the SDK message log that SettaTipoErroriBusinessFileALog creates. This happens
        /// only in batch runs.
        /// </summary>
        private const string FILE_MSG_BUSINESSFILE = "MessaggiSistema.txt";

        private const string PID = "bwOPkV34kS7gymMWzzvN3eP";
        private const string ESTENSIONE_PDF = ".pdf";
        private const string CRC = "fas56ytgre47h656hre45ygwn65468j7n54bssafxcw357k9kh038jb984tg9888tu48u85u48tdòsmkvmojw9urgv9349g939guj3mv34g5v0m290837mcgm7h2hghqefvmm8321f8mm12c8943jc10924tm90c1j59gh91j09gj9j8qoirj8gf1d38gf13rff90k3r1f0wefjjq84jfodajfdojs98f3jq94jfasjdfj99ajdfjcjvnmùz+mxcv90a08vujawdjfjlkasldfjkldfhhj764i76krthyjsgbzxbenòòàyfèqcfASDJFNNXCjnsdofj390fjlwkmdsdpfj0fdsjfsdjfiopjsdojfosigfajjhhygyugtfyawwadfgvhhbjpkèpikè0kèkdvfbnowjg394gh240hghuewufvnq2731148657850rnvq07cxjifkjqnlfdasdjcnlbdfexzw707234r1jgfekrgbmkxmfvbmnùthàgjrkeythe9trhsjgjsfgnv395nv24nnnsehnzdvfwqerglasdfgljkaetqrtuhhusdfgjnjvsdfvkllskjdvnimoxcvnvnwjknvsldfnvuinvir4enginwefvjnksldnvksjndvssmvdnvfrzxcnvunvwreuhvifovhsdkvhuiw499435thwerjkgjkesfnzzzriywerfywkerfhjefmnsdf5slekjghlwerughwoiertyjuluiopòr68e56uw4tgsefgwerg45y5utyuiwry3575i68iytetysaefrq356i8896tyuikrfnsfvadsfq34gwretgerhtjtyk7k874ejuertje658rhtjsfhwryaefrghngadhnfngnnerwagnuwu9serfugv98w4398y5893j084j9yjiavhzsncvnsgnèmdorfhjo0q97ergh7h07h07345gjajfdvdfjviua8874w78t6";

        #endregion

        #region delegati

        /// <summary>
        /// Raised with short progress texts only when bBatch is false. The event is invoked without
        /// a null check, so an interactive caller must subscribe before starting a run.
        /// </summary>
        public delegate void StatoElaborazioneHandler(string testo);
        public event StatoElaborazioneHandler StatoElaborazione;


        /// <summary>
        /// Used for user-facing warnings such as an empty input folder or an unexpected number of
        /// split files. Like StatoElaborazione, it is raised only outside batch mode and needs a
        /// subscriber there.
        /// </summary>
        public delegate void MsgBoxHandler(string testo);
        public event MsgBoxHandler UIMsgBox;

        #endregion


        #region variabili
        /// <summary>
        /// Minimum confidence that a decoded barcode must reach in VerificaPresenzaBarcodeValidi.
        /// It starts at 101 and InizializzaBarcodeReader overwrites it through a ref parameter at
        /// the start of each phase.
        /// </summary>
        private double percTolleranza = 101;
        /// <summary>
        /// True for unattended runs. It suppresses both events and message boxes, skips the
        /// expected-file-count check, and makes the driver redirect SDK messages to a log file.
        /// </summary>
        bool bBatch;
        /// <summary>
        /// Page limit loaded by InizializzaBarcodeReader. A value of 0 or less turns off the "too
        /// many pages" log in SpezzaFiles, because both checks there require numMaxPagine &gt; 0.
        /// </summary>
        short numMaxPagine;
        /// <summary>
        /// Every folder, database, file-move and archiving operation in this class goes through
        /// this object. The constructor uses it right away, so it must not be null.
        /// </summary>
        public ClsIntegrazioneSdk objSdk;
        #endregion

        #region costruttore

        /// <summary>
        /// The order matters. The SDK receives the CRC constant, and then the Vintasoft reader is
        /// registered globally before any BarcodeReader is created in InizializzaBarcodeReader.
        /// </summary>
        public ArchConBarcode(bool bBatch, ClsIntegrazioneSdk objSdk)
        {
            this.bBatch = bBatch;
            this.objSdk = objSdk;

            // Nothing here inspects the outcome of this call, so a problem with it is not turned
            // into a return value by this class.
            objSdk.TabellaEsistente(CRC);

            var azienda = "Licenziatario Demo";
            var mail = "licenze@azienda.example";
            var chiave = "<VINTASOFT_LICENSE_KEY>";
            // When BarcodeGlobalSettings.ServerName is set, a separate set of registration values
            // replaces the default one before registration.
            if (BarcodeGlobalSettings.ServerName != null)
            {
                azienda = "Licenziatario Demo (Servers)";
                mail = "licenze@azienda.example";
                chiave = "<VINTASOFT_SERVER_LICENSE_KEY>";
            }

            // Registration is global to the Vintasoft library and happens once for each instance
            // created. Every later reader in every phase depends on it.
            BarcodeGlobalSettings.RegisterBarcodeReader(azienda, mail, chiave);
        }

        #endregion



        #region metodi pubblici

        /// <summary>
        /// Checks the screen choices in a fixed order and stops at the first problem. At least one
        /// of split and archive must be selected, and then the base folder and the input folder
        /// must exist. msgErrore is cleared first, so it is empty whenever the result is true.
        /// </summary>
        public bool ValidateUIPreElaborazione(bool bSpezza, bool bArchivia, string cartellaBaseLavoro, string cartellaInput, ref string msgErrore)
        {
            msgErrore = "";

            if (!bSpezza && !bArchivia)
            {
                msgErrore = "Scegliere almeno un tipo d'operazione da eseguire tra spezza file ed archiviazione file";
                return false;
            }


            if (!Directory.Exists(cartellaBaseLavoro))
            {
                msgErrore = "La cartella di base: " + cartellaBaseLavoro + " non è esistente/raggiungibile";
                return false;
            }

            if (!Directory.Exists(cartellaInput))
            {
                msgErrore = "La cartella di input: " + cartellaInput + " non è esistente/raggiungibile";
                return false;
            }

            return true;
        }


        /// <summary>
        /// Thin pass-through to the SDK for the stored base and split folders of the current login
        /// and company. The two flags report whether each path came from the registry. msgErrore is
        /// never set here.
        /// </summary>
        public bool GetCartelleBarcode(ref string cartellaBase, ref bool bCartellaBaseDaRegistroBF, ref string cartellaInizioSpezzamento, ref bool bCartellaSpezzamentoDaRegistroBF, ref string msgErrore)
        {
            if (!objSdk.GetCartellePerBarcodeUtente(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF, ref cartellaBase, ref bCartellaBaseDaRegistroBF, ref cartellaInizioSpezzamento, ref bCartellaSpezzamentoDaRegistroBF))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The answer decides how document barcodes are cut. With three-character series, the year
        /// takes two characters and gets the prefix "20". Otherwise the year takes four characters
        /// and the series one.
        /// </summary>
        public bool SerieDoc3Char()
        {
            bool bSerieDoc3Char = objSdk.BarcodeUtilizzaSerieTreCaratteri;

            return bSerieDoc3Char;
        }

        /// <summary>
        /// Saves the two folders for the user, or for the user and company, according to the two
        /// flags. As in GetCartelleBarcode, a false result comes with an untouched msgErrore.
        /// </summary>
        public bool SettaCartelleBarcode(bool bPerUtente, bool bPerUtenteDitta, string cartellaBase, string cartellaInizioSpezzamento, ref string msgErrore)
        {
            if (!objSdk.AssociaCartellePerBarcodeAUtente(ClsIntegrazioneSdk.LoginBF, bPerUtente, bPerUtenteDitta, ClsIntegrazioneSdk.DittaBF, cartellaBase, cartellaInizioSpezzamento))
            {
                return false;
            }

            return true;
        }

        #endregion

        #region elaborazione archiviazione barcode

        //Scorre la cartella di input, ne sposta i file in base alla lettura del barcode nella
        //cartella di lavoro per la spezzatura e poi, se richiesta, attua la lettura barcode nei file sulla cartella di lavorazione
        //per l'archiviazione
        public bool ArchiviazioneTramiteBarcode(bool bSpezzaFile, bool bArchiviazione, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bsaltaPaginaBianca, string cartellaBaseLavoro, string cartellaInput, bool bInvioEmailProblemi, int numFilesPrevisti, bool ArchiviazioneMultipla, bool EliminaPrimaPagina)
        {
            //log riferiti al run di archiviabarcode
            string msgErrore = "";
            // The ref-filled logs (…Spezzamento, Scartati, …Automatica) receive only per-file
            // entries, while the others are given a header, those entries and a footer. Whether a
            // per-file log is empty decides below if its file is written and attached to the mail.
            string logFileLavorati = "";
            string logFileLavoratiSpezzamento = "";
            string logFileEsclusi = "";
            string logFileScartati = "";
            string logFileArchiviati = "";
            string logFileNonArchiviati = "";
            string erroriBloccanti = "";
            string logFileSuperanoNumMaxPagine = "";
            string logFileSuperanoNumMaxPagineSpezzamento = "";
            // Folder paths stay "" for phases that are not requested, because GetCartelleDiLavoro
            // sets only the paths it needs. An empty cartellaLog makes ScriviLogErroriBloccanti
            // fall back to the application log folder.
            string cartellaFileSpezzati = "";
            string cartellaFileTrattati = "";
            string cartellaFileEsclusi = "";
            string cartellaFileNonArchiviati = "";
            string cartellaLog = "";
            // data2 holds text that helper calls return by ref, such as the second form of the
            // date and error details from ScriviFile or GetCartelleDiLavoro. It is overwritten
            // freely along the way.
            string data2 = "";
            string logFileArchiviatiAutomatica = "";
            string logFileNonArchiviatiAutomatica = "";
            string data = "";

            try
            {
                // Collects only logs that report problems (excluded, oversize, not archived).
                // These are mailed at the end when bInvioEmailProblemi is set and the list is not
                // empty.
                List<string> fileDaAllegare = new List<string>();

                if (!bBatch)
                {
                    StatoElaborazione("Inizio elaborazione");
                }


                // Fills data, the date text that is stamped into log headers. It is called again
                // after each phase so that footers carry the end time.
                ClsIntegrazioneSdk.GetDataEstesa(ref data, ref data2);

                // Only top-level files count, so a folder that holds only subfolders also stops
                // the run here. No work folders or logs are created in that case, and batch runs
                // end silently.
                if (Directory.GetFiles(cartellaInput).Length == 0)
                {
                    if (!bBatch)
                    {
                        UIMsgBox("Nella cartella di input non sono presenti files" + Environment.NewLine + "Elaborazione terminata");
                    }

                    return false;
                }



                // The header is built before the work folders exist, so that every later blocking
                // failure can be appended to it and written by ScriviLogErroriBloccanti.
                erroriBloccanti = "LOG DELLE CAUSE ELABORAZIONE NON CONCLUSA CORRETTAMENTE" + Environment.NewLine;

                erroriBloccanti = erroriBloccanti + "Data: " + data;
                erroriBloccanti = erroriBloccanti + SEPARATORE_LOG;

                // If this fails, cartellaLog may still be "". The error log then goes to the
                // application log folder under a date-suffixed name.
                if (!GetCartelleDiLavoro(bSpezzaFile, bArchiviazione, cartellaBaseLavoro, ref cartellaFileSpezzati, ref cartellaFileTrattati, ref cartellaFileEsclusi, ref cartellaLog, ref cartellaFileNonArchiviati, ref data2))
                {
                    msgErrore = "Cartelle di lavoro non correttamente create/trovate, dettaglio errore:\t" + data2;
                    erroriBloccanti = erroriBloccanti + msgErrore;
                    ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref data2);
                    return false;
                }


                // The mapping test runs only when custom barcodes are off. Its argument is true
                // only when generic barcodes are also off. Example: generic = true gives argument
                // false, and TestMappaturaBusiness returns true without checking anything.
                if (!bArchiviazioneBarcodePersonalizzati) //se non attivo il flag delle mappature vado a fare il controllo sulla mappatura
                {
                    if (!TestMappaturaBusiness(!bArchiviazioneBarcodeGenerici && !bArchiviazioneBarcodePersonalizzati, ref data2))
                    {
                        msgErrore = "Verifica mappatura con gestionale non correttamente avvenuta, dettaglio errore:\t" + data2;
                        erroriBloccanti = erroriBloccanti + msgErrore;
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref data2);
                        return false;
                    }
                }

                // In batch mode the SDK message log file is created in the run's log folder, and
                // message output is switched to file before any phase starts.
                if (bBatch)
                {
                    SettaTipoErroriBusinessFileALog(Path.Combine(cartellaLog, FILE_MSG_BUSINESSFILE));
                }

                // Records whether the combined log has already been started by the split phase.
                // The archive phase then passes !bLogSuFileTotale so that it starts the file only
                // when splitting did not.
                bool bLogSuFileTotale = false;


                if (bSpezzaFile)
                {
                    if (!bBatch)
                    {
                        StatoElaborazione("Spezzamento file in corso...");
                    }

                    // The header points to both destination folders, so the reader of the log
                    // knows where the originals and the pieces ended up.
                    logFileLavorati = "LOG DEI FILE TRATTATI IN FASE DI SPEZZAMENTO FILE" + Environment.NewLine;
                    logFileLavorati = logFileLavorati + "Data inizio: " + data;
                    logFileLavorati = logFileLavorati + SEPARATORE_LOG;

                    logFileLavorati = logFileLavorati + "I file trattati sono stati spostati nella cartella: " + cartellaFileTrattati + Environment.NewLine;
                    logFileLavorati = logFileLavorati + "La cartella dei file da processare è: " + cartellaFileSpezzati + Environment.NewLine + Environment.NewLine;


                    logFileEsclusi = "LOG DEI FILE SCARTATI IN FASE DI SPEZZAMENTO FILE" + Environment.NewLine;
                    logFileEsclusi = logFileEsclusi + "Data inizio: " + data;
                    logFileEsclusi = logFileEsclusi + SEPARATORE_LOG;
                    // Enumerable.Repeat with a count of 3 yields three newlines, which leave blank
                    // lines between the header and the first per-file entry.
                    logFileEsclusi = logFileEsclusi + "I file scartati sono stati spostati nella cartella: " + cartellaFileEsclusi + string.Concat(Enumerable.Repeat(Environment.NewLine, 3).ToArray());

                    logFileSuperanoNumMaxPagine = "LOG DEI FILE CHE SUPERANO IL NUMERO MASSIMO DI PAGINE" + Environment.NewLine;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + "Data inizio: " + data;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + SEPARATORE_LOG;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + "I seguenti file non sono stati scartati ma superano il numero massimo di pagine: " + string.Concat(Enumerable.Repeat(Environment.NewLine, 3).ToArray());



                    //spezzo i file e li metto nella cartella di spezzamento
                    if (!SpezzaFiles(cartellaInput, cartellaFileSpezzati, cartellaFileTrattati, cartellaFileEsclusi, bArchiviazioneBarcodePersonalizzati, bsaltaPaginaBianca, ref msgErrore, ref logFileLavoratiSpezzamento, ref logFileScartati, ref logFileSuperanoNumMaxPagineSpezzamento))
                    {
                        // SpezzaFiles returns false only when the reader cannot be initialized,
                        // which happens before any file is moved. The input folder is therefore
                        // unchanged when this branch runs. Exceptions raised inside it reach the
                        // outer catch instead.
                        erroriBloccanti = erroriBloccanti + msgErrore;
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref data2);
                        return false;
                    }

                    // Refreshes data so that the footers below show when the split phase ended,
                    // not when the run began.
                    ClsIntegrazioneSdk.GetDataEstesa(ref data, ref data2);

                    logFileLavorati = logFileLavorati + logFileLavoratiSpezzamento;
                    logFileLavorati = logFileLavorati + SEPARATORE_LOG;
                    logFileLavorati = logFileLavorati + "Data fine: " + data;
                    logFileLavorati = logFileLavorati + SEPARATORE_LOG;

                    logFileEsclusi = logFileEsclusi + logFileScartati;
                    logFileEsclusi = logFileEsclusi + SEPARATORE_LOG;
                    logFileEsclusi = logFileEsclusi + "Data fine: " + data;
                    logFileEsclusi = logFileEsclusi + SEPARATORE_LOG;

                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + logFileSuperanoNumMaxPagineSpezzamento;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + SEPARATORE_LOG;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + "Data fine: " + data;
                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + SEPARATORE_LOG;


                    // With separate files, each log is written only when its per-file part has
                    // entries. The worked-files log is never attached to the mail, while the
                    // rejects and oversize logs are.
                    if (!objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                    {
                        if (!string.IsNullOrEmpty(logFileLavoratiSpezzamento))
                        {
                            //stampo il log
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LAVORATI, logFileLavorati, !bBatch, ref data2);
                        }


                        // The rejects log is written only if some file was rejected, and it is
                        // then added to the mail attachments.
                        if (!string.IsNullOrEmpty(logFileScartati))
                        {
                            //stampo il log
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_ESCLUSI, logFileEsclusi, !bBatch, ref data2);
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_ESCLUSI));
                        }



                        // Written and attached only if some piece exceeded numMaxPagine. Those
                        // pieces were still produced and are not rejected.
                        if (!string.IsNullOrEmpty(logFileSuperanoNumMaxPagineSpezzamento))
                        {
                            //stampo il log
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_SUPERANO_MA_NUM_PAGINE, logFileSuperanoNumMaxPagine, !bBatch, ref data2);
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_SUPERANO_MA_NUM_PAGINE));
                        }
                    }
                    else
                    {
                        //stampo il log su unico file
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileLavorati, false, true, ref data2);

                        // The first write to the combined log passes true as its fifth argument
                        // and every following write passes false. Rejects and oversize sections
                        // are appended after the worked-files section even when they have no
                        // entries.
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileEsclusi, false, false, ref data2);

                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileSuperanoNumMaxPagine, false, false, ref data2);

                        // Tells the archive phase and the failure path that the combined log was
                        // already started in this run.
                        bLogSuFileTotale = true;

                        // The combined file is attached only when at least one file was rejected,
                        // even though it also holds the other sections.
                        if (!string.IsNullOrEmpty(logFileScartati))
                        {
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_LOG_TOTALE));
                        }

                    }

                    // From here on, the archive phase reads the pieces in the split folder instead
                    // of the original input. Without splitting, it archives the input folder
                    // directly.
                    cartellaInput = cartellaFileSpezzati; //aggiorno la cartella del flusso di archiviazione

                    // The count covers every file now in the split folder. Because that folder is
                    // per date, files left by an earlier run on the same day are included. A
                    // mismatch only raises a warning and the run continues.
                    if (!bBatch && numFilesPrevisti > 0)
                    {
                        int numFilesTrovati = Directory.GetFiles(cartellaFileSpezzati).Count();
                        if (numFilesTrovati != numFilesPrevisti)
                        {
                            UIMsgBox("Il numero di file generati dalla fase di spezzamento (" + numFilesTrovati + ") differisce da quelli previsti (" + numFilesPrevisti + ")");
                        }
                    }

                }



                // Archiving runs on cartellaInput, which is the user's input folder or, after
                // splitting, the split folder set just above.
                if (bArchiviazione)
                {
                    if (!bBatch)
                    {
                        StatoElaborazione("Archiviazione file in corso...");
                    }

                    // Refreshes the date so that the header of the archive log shows when this
                    // phase started.
                    ClsIntegrazioneSdk.GetDataEstesa(ref data, ref data2);
                    logFileArchiviati = "LOG DEI FILE ARCHIVIATI IN FASE DI ARCHIVIAZIONE FILE" + Environment.NewLine;
                    logFileArchiviati = logFileArchiviati + "Data inizio: " + data;
                    logFileArchiviati = logFileArchiviati + SEPARATORE_LOG;



                    logFileNonArchiviati = "LOG DEI FILE NON ARCHIVIATI IN FASE DI ARCHIVIAZIONE FILE" + Environment.NewLine;
                    logFileNonArchiviati = logFileNonArchiviati + "Data inizio: " + data;
                    logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;

                    // The header names the source folder actually used, which after splitting is
                    // the split folder and not the user's input folder.
                    logFileNonArchiviati = logFileNonArchiviati + "I file non archiviati sono stati spostati dalla cartella " + cartellaInput + " alla cartella: " + cartellaFileNonArchiviati + Environment.NewLine;
                    logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;



                    if (!ArchiviazioneAutomatica(bArchiviazioneBarcodeGenerici, bArchiviazioneBarcodePersonalizzati, nSostituisciIlFileSePresente, cartellaInput, cartellaFileNonArchiviati,
                        ref msgErrore, ref logFileArchiviatiAutomatica, ref logFileNonArchiviatiAutomatica, bsaltaPaginaBianca, ArchiviazioneMultipla, EliminaPrimaPagina))
                    {
                        // ArchiviazioneAutomatica fails only when setup fails (reader or generic
                        // category), before any file is archived. The partial logs passed along
                        // will then normally be empty.
                        erroriBloccanti = erroriBloccanti + msgErrore;
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, logFileArchiviatiAutomatica, logFileNonArchiviatiAutomatica, cartellaFileNonArchiviati, !bBatch, bInvioEmailProblemi, ref data2);

                        // With a combined log, the blocking errors are also appended to it.
                        // !bLogSuFileTotale starts the file only if the split phase did not
                        // already write to it.
                        if (objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                        {
                            //stampo il log su unico file
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, erroriBloccanti, !bBatch, !bLogSuFileTotale, ref data2);
                        }

                        return false;
                    }

                    // The per-file entries from ArchiviazioneAutomatica are placed between the
                    // headers above and the footers below.
                    logFileArchiviati += logFileArchiviatiAutomatica;
                    logFileNonArchiviati += logFileNonArchiviatiAutomatica;

                    ClsIntegrazioneSdk.GetDataEstesa(ref data, ref data2);
                    logFileArchiviati = logFileArchiviati + SEPARATORE_LOG;
                    logFileArchiviati = logFileArchiviati + "Data fine: " + data;
                    logFileArchiviati = logFileArchiviati + SEPARATORE_LOG;

                    logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;
                    logFileNonArchiviati = logFileNonArchiviati + "Data fine: " + data;
                    logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;




                    // With separate files, the archived log is always written, even without
                    // entries. The not-archived log is written and attached only when some file
                    // failed.
                    if (!objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                    {
                        //stampo il log
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_ARCHIVIATI, logFileArchiviati, !bBatch, ref data2);

                        // Tested on the raw per-file text, because logFileNonArchiviati always
                        // holds a header and would never be empty.
                        if (!string.IsNullOrEmpty(logFileNonArchiviatiAutomatica))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_NON_ARCHIVIATI, logFileNonArchiviati, !bBatch, ref data2);

                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_NON_ARCHIVIATI));
                        }
                    }
                    else
                    {
                        //stampo il log su unico file
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileArchiviati, false, !bLogSuFileTotale, ref data2);

                        // Appends to the combined file. The archived section before it started the
                        // file only if splitting did not.
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileNonArchiviati, false, false, ref data2);

                        if (!string.IsNullOrEmpty(logFileNonArchiviatiAutomatica))
                        {
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_LOG_TOTALE));
                        }

                    }
                }

                // Writes an empty string to the combined log, passing !bBatch as the open flag. In
                // interactive runs this is the call that can show the finished combined log.
                if (objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                {
                    //stampo il log su unico file
                    ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, "", !bBatch, false, ref data2);
                }

                // The mail goes out once with every problem log collected from both phases, and
                // only if the caller asked for it.
                if (fileDaAllegare.Count > 0 & bInvioEmailProblemi == true)
                {
                    InvioMail(fileDaAllegare);
                }

                return true;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions from either phase end up here. The error log then includes
                // whatever archive entries had been collected up to that point.
                erroriBloccanti = erroriBloccanti + ex.ToString();
                ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, logFileArchiviatiAutomatica, logFileNonArchiviatiAutomatica, cartellaFileNonArchiviati, !bBatch, bInvioEmailProblemi, ref data2);

                return false;
            }
            finally
            {
                // Runs on every exit path, including the early returns, so an interactive caller
                // always receives the final status text.
                if (!bBatch)
                {
                    StatoElaborazione("Elaborazione terminata");
                }
            }
        }


        //Prende tutti i files della cartella di partenza, ne spezza tutte le pagine e rende delle spezzature con un nome nel formato 
        //[filename]_NumSpezzatura; poi sposta il file originale in cartellaFileLavorati o, se scartato, in cartellaFileEsclusi
        //Restituisce anche i log
        private bool SpezzaFiles(string cartellaPartenza, string cartellaFileSpezzati, string cartellaFileLavorati, string cartellaFileEsclusi, bool bCercaBarcodePersonalizzati, bool bsaltaPaginaBianca, 
            ref string erroriBloccanti, ref string logFileLavorati, ref string logFileScartati, ref string logFileSuperanoNumMaxPagine)
        {
            // Scratch text for error details from the reader setup, page count, barcode search and
            // file moves. The same variable is reused for every file.
            string data = "";

            #region inizializza oggetto lettore barcode

            BarcodeReader readerBarcode;

            // The reader and both limit fields are reloaded at the start of the phase. A change
            // made in the SDK between runs therefore applies to the next run.
            if (!InizializzaBarcodeReader(out readerBarcode, ref percTolleranza, ref numMaxPagine, ref data))
            {
                erroriBloccanti = "Inizializzazione lettore barcode non correttamente avvenuta, dettaglio errore:\t" + data;
                return false;
            }


            #endregion

            #region scorrimento file


            // Only files directly in the input folder are scanned. Before the loop, the list
            // passes through TogliFileEsclusi.
            var files = Directory.GetFiles(cartellaPartenza, "*.*", SearchOption.TopDirectoryOnly).TogliFileEsclusi();

            // Each file takes exactly one of three paths: in use, PDF (split page by page), or any
            // other file (copied whole as one piece).
            foreach (string file in files)
            {
                //------------------------------------------------------------------------------------------------------------------------------------------
                //SE IL FILE È IN USO LO SCARTO A PRIORI
                if (objSdk.IsFileInUso(file))
                {
                    // A file in use is copied, not moved, to the excluded folder, so the original
                    // stays in the input folder.
                    logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t file in uso";
                    logFileScartati = logFileScartati + SEPARATORE_LOG;

                    //copio il file in esclusi
                    objSdk.CopiaFileNoMsgVideo(file, Path.Combine(cartellaFileEsclusi, Path.GetFileName(file)), ref data);
                }
                //------------------------------------------------------------------------------------------------------------------------------------------
                else if (IsFilePdf(file)) //file di tipo pdf
                {
                    #region verifica numero pagine

                    // Page count from the Vintasoft PDF viewer. A PDF that reports zero pages
                    // skips both the loop and the final block below, so it stays in the input
                    // folder without a log entry.
                    int numeroPagine = 0;

                    if (!GetNumeroPaginePdf(file, ref numeroPagine, ref data))
                    {
                        logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t errore nel reperimento numero pagine";
                        logFileScartati = logFileScartati + SEPARATORE_LOG;

                        //sposto il file in esclusi e continuo col prossimo
                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);
                    }
                    else
                    {
                        #endregion

                        // paginaPartenza is the start of the open piece and stays 0 until the
                        // first barcode page. bGestitoEsclusioneFile stops the final block after a
                        // rejection. contSpezzatura numbers the pieces, starting from 1 for the
                        // first piece written.
                        int paginaPartenza = 0;
                        bool bGestitoEsclusioneFile = false;
                        int contSpezzatura = 0;

                        //itero per ogni pagina per cercare i barcode e spezzare/spostare il documento
                        for (int p = 0; p < numeroPagine; p++)
                        {
                            #region pdf: cerco barcodes nella pagina corrente

                            // Page indexes p are zero-based here. The same index is passed on to
                            // the PDF image lookup.
                            List<ClsInfoBarcode> barcodes = null;

                            // A failed search, a null list and an empty list are all treated as
                            // "no valid barcode on this page".
                            if (!CercaBarcodesValidiInPagina(true, file, p, readerBarcode, bCercaBarcodePersonalizzati, ref data, out barcodes) || barcodes == null || barcodes.Count == 0)
                            {
                                #region non ci sono barcodes validi nella pagina in esame

                                // The first page must open a piece. Without a barcode there, the
                                // whole file is rejected and nothing has been split yet.
                                if (p == 0) //se non ci sono barcode validi nella prima pagina scarto il file, sennò faccio la spezzatura dall'ultima spezzatura
                                {
                                    // Adds the search detail only when one was produced, for
                                    // example an image read error.
                                    logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t nella prima pagina del file non è stato trovato un barcode valido" + (data.Trim() != "" ? " - dettaglio: " + data : "");
                                    logFileScartati = logFileScartati + SEPARATORE_LOG;

                                    //sposto il file in esclusi e continuo col prossimo
                                    objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);

                                    // Marks the file as handled so the final block does not split
                                    // or move it a second time.
                                    bGestitoEsclusioneFile = true;
                                    break;
                                }
                                else
                                {
                                    // A later page without a barcode belongs to the piece that is
                                    // currently open. Continuing skips the cut and keeps
                                    // paginaPartenza and contSpezzatura as they are.
                                    continue;
                                }

                                #endregion
                            }

                            #endregion

                            #region pdf: se più di un barcode scarto il file

                            // Two barcodes on one page make it unclear where the piece starts.
                            // Every piece already written for this file is deleted and the
                            // original is rejected. p + 1 is the page number shown in the log.
                            if (barcodes.Count > 1)
                            {  
                                GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, p + 1, causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA, ref logFileScartati);

                                //sposto il file in esclusi e continuo col prossimo
                                objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);

                                bGestitoEsclusioneFile = true;
                                break;
                            } 

                            #endregion

                            #region pdf: effettua la spezzatura del file pdf
                            // A barcode on page p closes the piece opened by the previous barcode
                            // page. On page 0, paginaPartenza is still 0, so no piece is written
                            // yet.
                            if (paginaPartenza > 0)
                            {
                                string nomeFileSpezzatura = "";

                                // Trace for a 5-page file with barcodes on p = 0 and p = 3. At p =
                                // 0, paginaPartenza becomes 1 and the counter becomes 1. At p = 3,
                                // this call gets (1, 3, 1) and writes name_1 with 3 pages.
                                // paginaPartenza then becomes 4 and the counter becomes 2.
                                if (!CreaPdf(cartellaFileSpezzati, file, paginaPartenza, p, contSpezzatura, bsaltaPaginaBianca, ref nomeFileSpezzatura, ref data))
                                {
                                    // A failed cut undoes all the pieces of this file so that the
                                    // split folder never holds an incomplete set. The page number
                                    // is only used in the log.
                                    GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, p + 1, causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA, ref logFileScartati);

                                    //sposto il file in esclusi e continuo col prossimo
                                    objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);

                                    bGestitoEsclusioneFile = true;
                                    break;
                                }

                                logFileLavorati = logFileLavorati + Path.GetFileName(file) + ":\t file spezzato dalla pagina " + paginaPartenza.ToString() + " a pagina " + p.ToString() + ", creato il nuovo file " + nomeFileSpezzatura;
                                logFileLavorati = logFileLavorati + SEPARATORE_LOG;

                                // The piece covers pages paginaPartenza through p, which is p + 1
                                // − paginaPartenza pages: 3 in the trace above. The piece is only
                                // logged as oversize, never rejected.
                                if (numMaxPagine > 0 && (p + 1 - paginaPartenza) > numMaxPagine)
                                {
                                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + nomeFileSpezzatura + ":\t numero pagine: " + (p + 1 - paginaPartenza).ToString();
                                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + SEPARATORE_LOG;
                                }

                            }
                            #endregion

                            // The next piece starts at the barcode page itself. In the one-based
                            // numbering of the log this is p + 1, and the counter moves to the
                            // next piece name.
                            paginaPartenza = p + 1;
                            contSpezzatura++;
                        }

                        #region pdf: effettua la spezzatura del pdf dall'ultima spezzatura fino alla fine

                        // Writes the last open piece, which runs from the last barcode page to the
                        // end. It is skipped when the loop already rejected the file.
                        if (paginaPartenza > 0 && !bGestitoEsclusioneFile)
                        {
                            string nomeFileSpezzatura = "";

                            // The range ends at numeroPagine. In the 5-page trace the call gets
                            // (4, 5, 2) and writes name_2 with 2 pages.
                            if (!CreaPdf(cartellaFileSpezzati, file, paginaPartenza, numeroPagine, contSpezzatura, bsaltaPaginaBianca, ref nomeFileSpezzatura, ref data))
                            {
                                // If the last cut fails, every earlier piece of the file is
                                // deleted as well and the original goes to the excluded folder.
                                GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, numeroPagine, causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA, ref logFileScartati);

                                //sposto il file in esclusi
                                objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);
                            }
                            else
                            {
                                logFileLavorati = logFileLavorati + Path.GetFileName(file) + ":\t file spezzato dalla pagina " + paginaPartenza.ToString() + " a pagina " + numeroPagine.ToString() + ", creato il nuovo file " + nomeFileSpezzatura;
                                logFileLavorati = logFileLavorati + SEPARATORE_LOG;

                                // The same inclusive count as above: numeroPagine + 1 −
                                // paginaPartenza, which is 5 + 1 − 4 = 2 in the trace.
                                if (numMaxPagine > 0 && (numeroPagine + 1 - paginaPartenza) > numMaxPagine)
                                {
                                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + nomeFileSpezzatura + ":\t numero pagine: " + (numeroPagine + 1 - paginaPartenza).ToString();
                                    logFileSuperanoNumMaxPagine = logFileSuperanoNumMaxPagine + SEPARATORE_LOG;
                                }

                                //sposto il file in trattati
                                objSdk.SpostaFile(file, cartellaFileLavorati, ref data);
                            }
                        }

                        #endregion
                    }
                }



                //------------------------------------------------------------------------------------------------------------------------------------------
                //NON È UN FILE PDF --> GESTIONE SEMPLIFICATA SENZA SPEZZAMENTO FILE
                else
                {
                    // Non-PDF files such as TIFF or JPEG are never cut. The file must contain
                    // exactly one valid barcode across all its frames.
                    List<ClsInfoBarcode> barcodes = null;


                    //------------------------------------------------------------------------------------------------------------------------------------------
                    //CONTROLLO SE NEL FILE ESISTE UN BARCODE
                    if (!CercaBarcodesValidiInPagina(false, file, 1, readerBarcode, bCercaBarcodePersonalizzati, ref data, out barcodes) || barcodes == null || barcodes.Count == 0)
                    {
                        // The search detail is added only in custom-barcode mode, where it can
                        // hold the lookup error from the SDK.
                        logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t nel file non è stato trovato un barcode valido" + (bCercaBarcodePersonalizzati && data.Trim()!="" ? " - dettaglio: " + data : "");
                        logFileScartati = logFileScartati + SEPARATORE_LOG;

                        //sposto il file in esclusi e continuo col prossimo
                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);
                    } 
                    //------------------------------------------------------------------------------------------------------------------------------------------
                    //SE NEL FILE CI SONO PIÙ BARCODE VALIDI LO SCARTO
                    else if (barcodes.Count > 1)
                    {
                        // Any pieces named like this file are cleaned up and the file is rejected.
                        // The page number is always 1 because the whole file counts as one page in
                        // the log.
                        GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, 1, causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA, ref logFileScartati);

                        //sposto il file in esclusi e continuo col prossimo
                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);
                    }
                    //------------------------------------------------------------------------------------------------------------------------------------------
                    //VERIFICO SE SONO RIUSCITO A METTERE IL FILE NELLA CARTELLA DI SPEZZAMENTO
                    else if (!objSdk.CopiaFileNoMsgVideo(file, Path.Combine(cartellaFileSpezzati, Path.GetFileName(file)), ref data))
                    {
                        // The barcode was valid but the copy failed. The original is still moved
                        // to the excluded folder so that it is not processed again on the next
                        // run.
                        logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t il file possiede barcode ma si è verificato un problema in fase di spostamento nella cartelle di lavoro, dettaglio errore\t:" + data;
                        logFileScartati = logFileScartati + SEPARATORE_LOG;

                        //sposto il file in esclusi e continuo col prossimo
                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref data);
                    }
                    else
                    {
                        //------------------------------------------------------------------------------------------------------------------------------------------
                        //SE SONO RIUSCITO A CALARE IL FILE NELLA CARTELLA DI SPEZZAMENTO EFFETTUO I LOG E SPOSTO IL FILE IN LAVORATI
                        logFileLavorati = logFileLavorati + Path.GetFileName(file) + ":\t file copiato nella cartella " + cartellaFileSpezzati;
                        // The copy keeps the original file name, without the _N suffix that PDF
                        // pieces receive.
                        logFileLavorati = logFileLavorati + SEPARATORE_LOG;

                        //sposto il file in lavorati
                        objSdk.SpostaFile(file, cartellaFileLavorati, ref data);
                    }
                }
            }

            #endregion

            // Returns true even when every file was rejected. Rejections show up only in the logs.
            return true;
        }

        /// <summary>
        /// Takes every top-level file of the given folder, reads barcodes from its first page, and
        /// archives the files that hold exactly one valid barcode. Files that fail go to
        /// cartellaNonArchiviati, while archived files are deleted from the folder. It returns
        /// false only when setup fails.
        /// </summary>
        private bool ArchiviazioneAutomatica(bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, opzioniArchSeFilePresente nSostituisciIlFileSePresente, string cartellaFileSpezzati, string cartellaNonArchiviati,
            ref string erroriBloccanti, ref string logFileArchiviati, ref string logFileNonArchiviati, bool bSaltaPaginaBianca, bool bArchiviazioneMultipla, bool EliminaPrimaPagina)
        {
            // A single text is shared by the setup, the search, the archiving and the moves. It is
            // not cleared between files, so a later entry can carry text left over from an earlier
            // call.
            string msgErrore = "";

            #region inizializza oggetto lettore barcode

            BarcodeReader readerBarcode;


            // Reloads the reader and the limits exactly as SpezzaFiles does. Running archiving on
            // its own therefore still picks up the current SDK settings.
            if (!InizializzaBarcodeReader(out readerBarcode, ref percTolleranza, ref numMaxPagine, ref msgErrore))
            {
                erroriBloccanti = "Inizializzazione lettore barcode per archiviazione automatica non correttamente avvenuta, dettaglio errore:\t" + msgErrore;
                return false;
            }


            #endregion

            #region definizione cat generica

            // The generic category code is read once for the whole folder, and only when generic
            // mode is on. A result of 0 counts as "not configured" and stops the phase.
            int codCategoriaArchBarcodeGenerici = 0;

            if (bArchiviazioneBarcodeGenerici && !TrovaCodiceCategoriaArchBarcodeGenerici(ref codCategoriaArchBarcodeGenerici, ref msgErrore))
            {
                erroriBloccanti = "Errore in fase di recupero codice categoria per archiviazione tramite barcode generici, dettaglio errore:\t" + msgErrore;
                return false;
            }

            #endregion


            // Files directly in the folder after TogliFileEsclusi. These are the split pieces, or
            // the input files when splitting was off.
            var files = Directory.GetFiles(cartellaFileSpezzati, "*.*", SearchOption.TopDirectoryOnly).TogliFileEsclusi();

            foreach (string file in files)
            {
                List<ClsInfoBarcode> barcodes = null;

                // Page 0 means the first page of a PDF. For other files the page argument is
                // ignored and every frame is scanned.
                if (!CercaBarcodesValidiInPagina(IsFilePdf(file), file, 0, readerBarcode, bArchiviazioneBarcodePersonalizzati, ref msgErrore, out barcodes) || barcodes == null || barcodes.Count == 0)
                {
                    logFileNonArchiviati = logFileNonArchiviati + Path.GetFileName(file) + ":\t nella prima pagina del file non è stato trovato un barcode valido" + (msgErrore.Trim() != "" ? " - dettaglio: " + msgErrore : "");
                    logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;

                    //sposto il file in non archiviati e continuo con il prossimo file
                    objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                }
                else
                {
                    // Two valid barcodes on the first page leave the target unclear, so the file
                    // is moved to the not-archived folder without any attempt to archive it.
                    if (barcodes.Count > 1)
                    {
                        logFileNonArchiviati = logFileNonArchiviati + Path.GetFileName(file) + ":\t nella prima pagina del file è stato trovato più di un barcode valido per archiviare";
                        logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;

                        //sposto il file in non archiviati e continuo con il prossimo file
                        objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                    }
                    else
                    {
                        // Exactly one barcode remains here, and barcodes.First() is that barcode.
                        if (!ArchiviaTramiteBarcode(file, barcodes.First(), nSostituisciIlFileSePresente, bArchiviazioneBarcodeGenerici, codCategoriaArchBarcodeGenerici, bArchiviazioneBarcodePersonalizzati, bArchiviazioneMultipla, EliminaPrimaPagina, ref msgErrore))
                        {
                            // Each failure entry records the archiver's reason and the barcode
                            // text, so the file can be checked by hand in the not-archived folder.
                            logFileNonArchiviati = logFileNonArchiviati + Path.GetFileName(file) + ":\t" + msgErrore + "; barcode: " + barcodes.First().Barcode;
                            logFileNonArchiviati = logFileNonArchiviati + SEPARATORE_LOG;

                            //sposto il file in non archiviati e continuo con il prossimo file
                            objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                        }
                        else
                        {
                            // The category description is filled only by custom-barcode lookups
                            // and is therefore added only in that mode.
                            logFileArchiviati = logFileArchiviati + Path.GetFileName(file) + ":\tfile correttamente archiviato; barcode: " + barcodes.First().Barcode + (string.IsNullOrEmpty(barcodes.First().DescrCategoria) ? "" : " - categoria: " + barcodes.First().DescrCategoria);
                            logFileArchiviati = logFileArchiviati + SEPARATORE_LOG;

                            // Once archived, the file is removed from the work folder. The
                            // existence check covers an archiver that has already moved or removed
                            // it.
                            if (File.Exists(file))
                            {
                                objSdk.CancellaFile(file, ref msgErrore);
                            }
                        }
                    }
                }
            }


            return true;
        }


        /// <summary>
        /// Picks one archiving mode. With both flags off, barcodes must be specific ones. If both
        /// are on, generic mode takes precedence over custom mode. Exceptions are turned into
        /// msgErrore text.
        /// </summary>
        private bool ArchiviaTramiteBarcode(string file, ClsInfoBarcode barcode, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneBarcodeGenerici, int codCategoriaArchBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bArchiviazioneMultipla, bool EliminaPrimaPagina, ref string msgErrore)
        {
            try
            {

                if (!bArchiviazioneBarcodeGenerici && !bArchiviazioneBarcodePersonalizzati)
                {
                    return ArchiviaTramiteBarcode_Specifici(file, barcode.Barcode, nSostituisciIlFileSePresente, bArchiviazioneMultipla, EliminaPrimaPagina, ref msgErrore);
                }

                if (bArchiviazioneBarcodeGenerici)
                {
                    //verifico se possiede un barcode delle categorie
                    return ArchiviaTramiteBarcode_Generici(file, barcode.Barcode, codCategoriaArchBarcodeGenerici, ref msgErrore);
                }

                if (bArchiviazioneBarcodePersonalizzati)
                {
                    return ArchiviaTramiteBarcode_Personalizzati(file, barcode, nSostituisciIlFileSePresente, ref msgErrore);
                }

                msgErrore = "Nessuna modalità di archiviazione è stata selezionata";
                return false;

            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// A barcode is generic when its fifth character, at index 4, is '#'. A barcode shorter
        /// than five characters makes Substring throw, and both callers run this check inside a try
        /// that turns the exception into msgErrore.
        /// </summary>
        private bool IsBarcodeGenerico(string barcode)
        {
            return barcode.Substring(4, 1) == "#";
        }

        /// <summary>
        /// Decodes a specific barcode and archives the file against the business object it names.
        /// Characters 4–5 select the object kind, and the rest of the string is cut at fixed
        /// positions for each kind. The decoded values and SDK lookups build the save keys, the
        /// categories follow from those keys, and the file is then archived, or used to replace an
        /// earlier file, in each chosen category.
        /// </summary>
        private bool ArchiviaTramiteBarcode_Specifici(string file, string barcode, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneMultipla, bool bEliminaPrimaPagina, ref string msgErrore)
        {
            // Filled only in the DOC_MAG_RIGHE case from a personalization parameter.
            string StrBolMagPartRef = null;
            string codiceOggettoCategoria = "";

            try
            {
                bool bAnticipoCliente = false;
                string codiceOggettoGestionale = "";
                string tipoOggetto = "";
                // "*" is the wildcard value for series and register. Cases without a series or
                // register keep it when the categories are looked up.
                string serie = "*";
                string registro = "*";
                List<int> codiceCategoriaAssociato = null;
                
                // The list of save keys is taken from this object. The SDK helpers in the switch
                // fill it by ref, and it is written back before the category lookup.
                Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio objSalvataggio = new Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio();
                string azienda = objSdk.AziendaBusiness;
                string ditta = objSdk.DittaBusiness;
                string msgEccezioni = "";

                // Generic barcodes belong to the generic mode and are refused here before anything
                // else is parsed.
                if (IsBarcodeGenerico(barcode))
                {
                    msgErrore = "possiede un barcode generico";
                    return false;
                }

                // Six characters is the least that can hold the prefix and the two-character
                // object code. Each case below checks its own longer minimum.
                if (!ValidaLunghezzaBarcode(barcode, 6, "", ref msgErrore))
                {
                    return false;
                }

                //in tutti i casi la parte generica del barcode sono i primi sei caratteri
                codiceOggettoGestionale = barcode.Substring(4, 2);



                // Maps the two-character code to the category name used in the switch. It also
                // reports a customer-advance flag, which this method reads but does not use
                // further.
                if (!objSdk.GetCodiceOggettoGestionaleDatoCodiceBarcode(codiceOggettoGestionale, ref codiceOggettoCategoria, ref bAnticipoCliente))
                {
                    msgErrore = "Errore in fase di ottenimenento codice oggetto gestionale dato il codice barcode " + codiceOggettoGestionale;
                    return false;
                }

                bool bSerieDoc3Char = SerieDoc3Char();
                List<ClsInfoSalvataggio> listaInfoSalvataggio = objSalvataggio.ListaInfoSalvataggio;
                // Set only by PRIMA_NOTA in multiple mode. It is passed to the category lookup and
                // to the automatic indexing call.
                bool bAnticipoClienteArchiviazione = false;

                // Each case checks its minimum length, cuts its fields at fixed positions, looks
                // up related records, and calls the matching SytaVan.CLEHHCRAR helper to fill
                // listaInfoSalvataggio. Any lookup that returns false ends the method with that
                // lookup's message. Convert.ToInt32 on a non-numeric slice throws, and the catch
                // at the end turns that into msgErrore.
                switch (codiceOggettoCategoria)
                {
                    case "ANAGRAFE_CLIENTI":

                        // Layout: characters 6–14 hold the nine-digit customer or supplier code.
                        // Example: "000001234" becomes 1234.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe clienti/fornitori", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceAnaClieFor = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";


                        // The type for the category lookup comes from the record itself, because
                        // this barcode carries no type character.
                        if (!objSdk.SDK_BAR_TipologiaOggettoAnagrafeClientiFornitori(ditta, codiceAnaClieFor, ref tipoOggetto, ref msgErrore))
                        {
                            return false;
                        }

                        int leadCliFor = 0;

                        // Destination 0 asks for the lead of the customer or supplier without a
                        // delivery destination. The single lead found is passed on as a
                        // one-element list.
                        if (!objSdk.SDK_GetLeadsFromClieForn(ditta, codiceAnaClieFor, 0, ref leadCliFor, ref msgErrore))
                        {
                            return false;
                        }

                        List<int> arLeadID = new List<int>();

                        arLeadID.Add(leadCliFor);

                        SytaVan.CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(azienda, ditta, codiceAnaClieFor, arLeadID, ref listaInfoSalvataggio);
                        break;


                    case "ANAGRAFE_MAG":

                        #region articoli

                        // Layout: characters 6–23 hold the article code. TrimStart removes only
                        // the leading spaces, so right-hand padding stays part of the code.
                        if (!ValidaLunghezzaBarcode(barcode, 24, "anagrafe articoli", ref msgErrore))
                        {
                            return false;
                        }

                        string codiceArticolo = barcode.Substring(6, 18).TrimStart();

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        SytaVan.CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(azienda, ditta, codiceArticolo, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "COMMESSE":

                        #region commesse

                        // Layout: characters 6–14 hold the nine-digit job code. There is no type,
                        // series or register.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe commesse", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceCommessa = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        SytaVan.CLEHHCRAR.Commesse_CreazioneChiaviSalvataggio(azienda, ditta, codiceCommessa, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "DOC_MAG":

                        #region ddt

                        // Layout with one-character series: 6 is the type, 7–10 the year, 11 the
                        // series, 12–20 the number. Example: "2023" gives 2023 and "000012345"
                        // gives 12345. With three-character series, 7–8 "23" becomes 2023 and 9–11
                        // is the series.
                        if (!ValidaLunghezzaBarcode(barcode, 21, "documenti di magazzino", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = barcode.Substring(6, 1);
                        int anno = 0;
                        if (bSerieDoc3Char)
                        {
                            anno = Convert.ToInt32("20" + barcode.Substring(7, 2));
                            serie = barcode.Substring(9, 3);
                        }
                        else
                        {
                            anno = Convert.ToInt32(barcode.Substring(7, 4));
                            serie = barcode.Substring(11, 1);
                        }
                        registro = "*";

                        int codiceDdt = Convert.ToInt32(barcode.Substring(12, 9));

                        int codiceAnaClieFor2 = 0;
                        int codiceAnaDest = 0;
                        DataTable arCommesse = new DataTable();
                        DataTable arArticoli = new DataTable();
                        DataTable arCentri = new DataTable();
                        int codPianoDeiConti = 0;
                        DateTime dataRegistrazioneScrittura = new DateTime(1900, 1, 1);

                        // The type and series read from the barcode are replaced by their
                        // configured transcoding, when one exists, before any database lookup uses
                        // them.
                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        // Delivery-note-type documents ("W") are looked up with their own flag for
                        // customer and destination.
                        if (!objSdk.SDK_BAR_DocMag_ClienteFornitore(ditta, tipoOggetto, anno, serie, codiceDdt, IsNotePrelievo(tipoOggetto), out codiceAnaClieFor2, out msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_DocMag_Destinazione(ditta, tipoOggetto, anno, serie, codiceDdt, IsNotePrelievo(tipoOggetto), out codiceAnaDest, out msgErrore))
                        {
                            return false;
                        }

                        // Deferred-invoice types switch the article, job and cost-centre queries
                        // to a different source.
                        if (!objSdk.SDK_BAR_DocMag_DistinctArticoli(IsFatturaDifferita(tipoOggetto), ditta, tipoOggetto, anno, serie, codiceDdt, out arArticoli, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_DocMag_DistinctCommesse(IsFatturaDifferita(tipoOggetto), ditta, tipoOggetto, anno, serie, codiceDdt, out arCommesse, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_DocMag_DistinctCentri(IsFatturaDifferita(tipoOggetto), ditta, tipoOggetto, anno, serie, codiceDdt, out arCentri, ref msgErrore))
                        {
                            return false;
                        }

                        // Gets the ledger account and the date of the accounting entry linked to
                        // the document. The initial value 1900-01-01 stays in place if the SDK
                        // leaves it unchanged.
                        if (!objSdk.SDK_BAR_DocMag_RiferimentiPN(ditta, tipoOggetto, anno, serie, codiceDdt, ref codPianoDeiConti, ref dataRegistrazioneScrittura, ref msgErrore))
                        {
                            return false;
                        }



                        int leadID2 = 0;

                        // Unlike the registry case, the lead is searched with the document's
                        // destination as well.
                        if (!objSdk.SDK_GetLeadsFromClieForn(ditta, codiceAnaClieFor2, codiceAnaDest, ref leadID2, ref msgErrore))
                        {
                            return false;
                        }

                        List<int> arLeadID2 = new List<int>();

                        arLeadID2.Add(leadID2);

                        // The five false flags are passed as literal values to the helper. Their
                        // meaning lies in SytaVan.CLEHHCRAR.
                        SytaVan.CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(
                            azienda,
                            ditta,
                            tipoOggetto,
                            anno,
                            serie,
                            codiceDdt,
                            codiceAnaClieFor2,
                            arLeadID2,
                            arArticoli,
                            arCommesse,
                            arCentri,
                            codPianoDeiConti,
                            dataRegistrazioneScrittura,
                            false,
                            false,
                            false,
                            false,
                            false,
                            ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "ORDINI":

                        #region ordini

                        // Same layout as DOC_MAG: type at 6, year and series at 7–11 depending on
                        // the series width, nine-digit order number at 12–20. Minimum length 21.
                        if (!ValidaLunghezzaBarcode(barcode, 21, "ordini", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = barcode.Substring(6, 1);
                        int annoOr = 0;
                        if (bSerieDoc3Char)
                        {
                            annoOr = Convert.ToInt32("20" + barcode.Substring(7, 2));
                            serie = barcode.Substring(9, 3);
                        }
                        else
                        {
                            annoOr = Convert.ToInt32(barcode.Substring(7, 4));
                            serie = barcode.Substring(11, 1);
                        }
                        registro = "*";
                        int codiceOrdine = Convert.ToInt32(barcode.Substring(12, 9));

                        int codiceAnaClieFor3 = 0;
                        int codiceAnaDest2 = 0;
                        DataTable arCommesse2 = new DataTable();
                        DataTable arArticoli2 = new DataTable();
                        DataTable arCentri2 = new DataTable();

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        // Order lookups take no delivery-note or deferred-invoice flag, and their
                        // table results come back by ref instead of out.
                        if (!objSdk.SDK_BAR_Ordini_ClienteFornitore(ditta, tipoOggetto, annoOr, serie, codiceOrdine, out codiceAnaClieFor3, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_Destinazione(ditta, tipoOggetto, annoOr, serie, codiceOrdine, out codiceAnaDest2, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_DistinctArticoli(ditta, tipoOggetto, annoOr, serie, codiceOrdine, ref arArticoli2, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_DistinctCommesse(ditta, tipoOggetto, annoOr, serie, codiceOrdine, ref arCommesse2, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_DistinctCentri(ditta, tipoOggetto, annoOr, serie, codiceOrdine, ref arCentri2, ref msgErrore))
                        {
                            return false;
                        }


                        int leadID3 = 0;

                        if (!objSdk.SDK_GetLeadsFromClieForn(ditta, codiceAnaClieFor3, codiceAnaDest2, ref leadID3, ref msgErrore))
                        {
                            return false;
                        }

                        List<int> arLeadID3 = new List<int>();

                        arLeadID3.Add(leadID3);


                        SytaVan.CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(
                            azienda,
                            ditta,
                            tipoOggetto,
                            annoOr,
                            serie,
                            codiceOrdine,
                            codiceAnaClieFor3,
                            arLeadID3,
                            false,
                            false,
                            false,
                            false,
                            false,
                            arArticoli2,
                            arCommesse2,
                            arCentri2,
                            ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "CS_CONTRATTI":

                        #region contratti

                        // Layout: characters 6–14 hold the contract number. The empty type and the
                        // "*" series still go through transcoding and may be replaced.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "contratti", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = "";
                        serie = "*";
                        registro = "*";

                        int codiceContratto = Convert.ToInt32(barcode.Substring(6, 9));

                        int codAnaClieFor = 0;
                        int commAnag = 0;
                        DataTable arTableArticoli = new DataTable();
                        DataTable dtEquip = new DataTable();
                        DataTable dtMatricole = new DataTable();

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        // One lookup returns both the customer or supplier and the job linked to
                        // the contract.
                        if (!objSdk.SDK_BAR_CS_Contratti_ClienteFornitore_Commessa(ditta, codiceContratto, out codAnaClieFor, out commAnag, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_CS_Contratti_DistinctArticoli(ditta, codiceContratto, ref arTableArticoli, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CS_GestContratti_CreazioneChiaviSalvataggio(azienda, ditta, codiceContratto, codAnaClieFor, arTableArticoli, commAnag, ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "PRIMA_NOTA":

                        #region prima nota

                        // Layout: characters 6–13 hold the registration date as ddMMyyyy and 14–22
                        // the nine-digit registration number. Minimum length 23.
                        if (!ValidaLunghezzaBarcode(barcode, 23, "prima nota", ref msgErrore))
                        {
                            return false;
                        }

                        // ParseExact with a null provider uses the current culture. An eight-digit
                        // string in another order, or a date that does not exist, throws and is
                        // reported through the catch.
                        DateTime dataPrimaNota = DateTime.ParseExact(barcode.Substring(6, 8), ("ddMMyyyy"), null);
                        int numRegistrazione = Convert.ToInt32(barcode.Substring(14, 9));

                        DataTable arTable_CliFor = new DataTable();
                        DataTable arTable_DocMag = new DataTable();
                        DataTable arTable_quest = new DataTable();
                        List<int> arLeadID4 = null;

                        if (!objSdk.SDK_BAR_TipologiaOggettoPrimaNota(ditta, dataPrimaNota, numRegistrazione, ref tipoOggetto, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_SerieRegistroPrimaNota(ditta, dataPrimaNota, numRegistrazione, ref arTable_quest, ref msgErrore))
                        {
                            return false;
                        }

                        // Series and register come from the registration's own data, not from the
                        // barcode, and replace the "*" defaults.
                        if (!SytaVan.CLEHHCRAR.PrimaNota_CercaInfoRegistro(arTable_quest, ref registro, ref serie, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_PrimaNota_GetClientiFornitori(ditta, dataPrimaNota, numRegistrazione, ref arTable_CliFor, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_PrimaNota_GetDocumentiDiMagazzino(ditta, dataPrimaNota, numRegistrazione, out arTable_DocMag, out msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_PrimaNota_GetLeads(ditta, dataPrimaNota, numRegistrazione, out arLeadID4, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(azienda, ditta, numRegistrazione, dataPrimaNota, false, false, arTable_CliFor,
                            arLeadID4, arTable_DocMag, ref listaInfoSalvataggio);

                        // Only in multiple mode does an accounting entry pass the advance flag to
                        // the category lookup and to indexing.
                        if (bArchiviazioneMultipla)
                        {
                            bAnticipoClienteArchiviazione = true;
                        }

                        break;

                    #endregion

                    case "CENTRO_DI_COSTO":

                        #region centri di costo

                        // Layout: characters 6–14 hold the cost-centre code, with no related
                        // lookups.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe centri di costo", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceCentroDiCosto = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        SytaVan.CLEHHCRAR.CentriDiCosto_CreazioneChiaviSalvataggio(azienda, ditta, codiceCentroDiCosto, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "ANAGRAFE_CESPITI":

                        #region anagrafe cespiti

                        // Layout: characters 6–14 hold the fixed-asset code, with no related
                        // lookups.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe cespiti", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceCespite = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        SytaVan.CLEHHCRAR.Cespiti_CreazioneChiaviSalvataggio(azienda, ditta, codiceCespite, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "VETTORI":
                        #region vettori

                        // Layout: characters 6–14 hold the carrier code. The linked supplier is
                        // looked up afterwards.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe vettori", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceVettore = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        int codFor = 0;

                        if (!objSdk.SDK_BAR_Vettori_GetFornitore(ditta, codiceVettore, out codFor, ref msgErrore))
                        {
                            return false;
                        }

                        // A negative supplier code from the lookup is passed on as 0.
                        if (codFor < 0)
                        {
                            codFor = 0;
                        }

                        SytaVan.CLEHHCRAR.Vettori_CreazioneChiaviSalvataggio(azienda, ditta, codiceVettore, codFor, ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "CRM_OFFERTE":

                        #region offerte crm

                        // Layout: type at 6, year and series at 7–11 as for documents, offer
                        // number at 12–17 (six digits) and version at 18–20 (three digits).
                        // Minimum length 21.
                        if (!ValidaLunghezzaBarcode(barcode, 21, "offerte crm", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = barcode.Substring(6, 1);
                        int annoOfferta = 0;
                        if (bSerieDoc3Char)
                        {
                            annoOfferta = Convert.ToInt32("20" + barcode.Substring(7, 2));
                            serie = barcode.Substring(9, 3);
                        }
                        else
                        {
                            annoOfferta = Convert.ToInt32(barcode.Substring(7, 4));
                            serie = barcode.Substring(11, 1);
                        }
                        registro = "*";
                        int codiceOfferta = Convert.ToInt32(barcode.Substring(12, 6));
                        int off_ver = Convert.ToInt32(barcode.Substring(18, 3));
                        int codLead = 0;
                        DataTable arTableArticoli2 = new DataTable();

                        //PERSONALIZZAZIONE
                        if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
                        {
                            // When this personalization is active, the same nine characters 12–20
                            // are split as seven digits of offer number and two of version.
                            codiceOfferta = Convert.ToInt32(barcode.Substring(12, 7));
                            off_ver = Convert.ToInt32(barcode.Substring(19, 2));
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        // The offer is linked to a lead. The customer associated with that lead is
                        // looked up afterwards for the save keys.
                        if (!objSdk.SDK_BAR_CRM_Offerte_Lead(ditta, tipoOggetto, annoOfferta, serie, codiceOfferta, off_ver, out codLead, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_CRM_Offerte_DistinctArticoli(ditta, tipoOggetto, annoOfferta, serie, codiceOfferta, off_ver, ref arTableArticoli2, ref msgErrore))
                        {
                            return false;
                        }

                        int codCliForAssociato = 0;

                        if (!objSdk.SDK_GetClienteAssociatoALead(ditta, codLead, ref codCliForAssociato, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(azienda, ditta, tipoOggetto, annoOfferta, serie, codiceOfferta, off_ver, codLead,
                            codCliForAssociato, arTableArticoli2, false, false, false, false, ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "CRM_LEADS":

                        #region leads crm

                        // Layout: characters 6–14 hold the lead code. The associated customer
                        // comes from the lead itself.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe leads", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceLeads = Convert.ToInt32(barcode.Substring(6, 9));


                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        int codCliForAssociato2 = 0;

                        if (!objSdk.SDK_GetClienteAssociatoALead(ditta, codiceLeads, ref codCliForAssociato2, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio(azienda, ditta, codiceLeads, codCliForAssociato2, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "CRM_OPPORT":

                        #region opportunità

                        // Layout: characters 6–14 hold the opportunity code. The lead and article
                        // are looked up from it.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "opportunità", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceOpportunita = Convert.ToInt32(barcode.Substring(6, 9));



                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";
                        int codLead5 = 0;

                        if (!objSdk.SDK_BAR_CRM_Opportunita_Lead(ditta, codiceOpportunita, out codLead5, ref msgErrore))
                        {
                            return false;
                        }

                        string IDart = null;

                        if (!objSdk.SDK_BAR_CRM_Opportunita_Articolo(ditta, codiceOpportunita, out IDart, ref msgErrore))
                        {
                            return false;
                        }

                        // A missing article becomes "" so that the key helper always receives a
                        // string.
                        if (string.IsNullOrEmpty(IDart))
                        {
                            IDart = "";
                        }

                        int codCliForAssociato3 = 0;

                        if (!objSdk.SDK_GetClienteAssociatoALead(ditta, codLead5, ref codCliForAssociato3, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio(azienda, ditta, codiceOpportunita, codLead5, IDart, codCliForAssociato3, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "CRM_ATTIVITA":

                        #region attività

                        // Layout: characters 6–14 hold the activity code. The lead and then the
                        // associated customer are looked up from it.
                        if (!ValidaLunghezzaBarcode(barcode, 15, "attività", ref msgErrore))
                        {
                            return false;
                        }

                        int codiceAttivita = Convert.ToInt32(barcode.Substring(6, 9));

                        serie = "*";
                        registro = "*";
                        tipoOggetto = "";

                        int codLead6 = 0;

                        if (!objSdk.SDK_BAR_CRM_Attivita_Lead(ditta, codiceAttivita, out codLead6, ref msgErrore))
                        {
                            return false;
                        }

                        int codCliForAssociato4 = 0;

                        if (!objSdk.SDK_GetClienteAssociatoALead(ditta, codLead6, ref codCliForAssociato4, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(azienda, ditta, codiceAttivita, codLead6, codCliForAssociato4, ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "CS_MATRICOLA":

                        #region matricole

                        // Layout: characters 6–23 hold the serial number and 24–39 the order, both
                        // trimmed. Minimum length 40.
                        if (!ValidaLunghezzaBarcode(barcode, 40, "matricole", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = "";
                        serie = "*";
                        registro = "*";

                        string ordine = "";
                        string numMatricola = "";
                        int codConto = 0;

                        numMatricola = barcode.Substring(6, 18).Trim();
                        ordine = barcode.Substring(24, 16).Trim();

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_CS_Matricole_GetConto(ditta, numMatricola, ordine, out codConto, ref msgErrore))
                        {
                            return false;
                        }

                        // Order comes before serial number in this call, and the value in between
                        // is fixed at 0.
                        SytaVan.CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviSalvataggio(azienda, ditta, ordine, 0, numMatricola, codConto, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "COLLAUDO":

                        #region collaudo

                        // Layout: characters 6–9 hold the year and 10–16 the number. Minimum
                        // length 17.
                        if (!ValidaLunghezzaBarcode(barcode, 17, "collaudo", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = "";
                        serie = "*";
                        registro = "*";

                        string annoColl = "";
                        string numColl = "";
                        int annoint = 0;
                        int numint = 0;

                        //SEGUENDO LE SPECIFICHE BARCODE --> COLLAUDO (anno+numero)
                        annoColl = barcode.Substring(6, 4).Trim();
                        numColl = barcode.Substring(10, 7).Trim();

                        // TryParse leaves 0 when a slice is not numeric. A malformed year or
                        // number therefore reaches the lookup as 0 and no exception is raised.
                        int.TryParse(annoColl, out annoint);
                        int.TryParse(numColl, out numint);

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        DataTable dtCollaudi = new DataTable();
                        string msgErroreImg = "";
                        // Unlike the other cases, the outcome of this lookup does not stop the
                        // method. dtCollaudi goes to the key helper as the call left it.
                        objSdk.SDK_BAR_COLLAUDO_GetDocumento(ditta, annoint, numint, out dtCollaudi, out msgErroreImg);

                        SytaVan.CLEHHCRAR.Collaudi_CreaArrayValoriChiavi(azienda, ditta, annoint, numint, dtCollaudi, ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "ORDINI_RIGHE":

                        #region ordini righe

                        // Layout: type at 6, year and series at 7–11, order number at 12–17 (six
                        // digits) and row at 18–21 (four digits). Minimum length 22.
                        if (!ValidaLunghezzaBarcode(barcode, 22, "ordini righe", ref msgErrore))
                        {
                            return false;
                        }

                        tipoOggetto = barcode.Substring(6, 1);
                        int annoOrRiga = 0;
                        if (bSerieDoc3Char)
                        {
                            annoOrRiga = Convert.ToInt32("20" + barcode.Substring(7, 2));
                            serie = barcode.Substring(9, 3);
                        }
                        else
                        {
                            annoOrRiga = Convert.ToInt32(barcode.Substring(7, 4));
                            serie = barcode.Substring(11, 1);
                        }

                        registro = "*";
                        int codiceOrdineRiga = Convert.ToInt32(barcode.Substring(12, 6));
                        int numRiga = Convert.ToInt32(barcode.Substring(18, 4));

                        int codiceAnaClieFor5 = 0;
                        int codiceAnaDest3 = 0;


                        string IDart2 = "";
                        int codCommAnag = 0;
                        int codCentAnag = 0;

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_ClienteFornitore(ditta, tipoOggetto, annoOrRiga, serie, codiceOrdineRiga, out codiceAnaClieFor5, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_Ordini_Destinazione(ditta, tipoOggetto, annoOrRiga, serie, codiceOrdineRiga, out codiceAnaDest3, ref msgErrore))
                        {
                            return false;
                        }

                        // The row lookup supplies the article, job and cost centre used in the
                        // save keys.
                        if (!objSdk.SDK_BAR_Ordini_RigheGetInfoRiga(ditta, tipoOggetto, annoOrRiga, serie, codiceOrdineRiga, numRiga, ref IDart2, ref codCommAnag, ref codCentAnag, ref msgErrore))
                        {
                            return false;
                        }

                        int leadID4 = 0;

                        if (!objSdk.SDK_GetLeadsFromClieForn(ditta, codiceAnaClieFor5, codiceAnaDest3, ref leadID4, ref msgErrore))
                        {
                            return false;
                        }

                        List<int> arLeadID5 = new List<int>();

                        arLeadID5.Add(leadID4);


                        SytaVan.CLEHHCRAR.OrdiniRiga_CreazioneChiaviSalvataggio(
                            azienda,
                            ditta,
                            tipoOggetto,
                            annoOrRiga,
                            serie,
                            codiceOrdineRiga,
                            numRiga,
                            codiceAnaClieFor5,
                            arLeadID5,
                            IDart2,
                            codCommAnag,
                            codCentAnag,
                            true,
                            false, //scadenze
                            false, //qta evase
                            false,
                            ref listaInfoSalvataggio);

                        break;

                    #endregion

                    case "CMR":
                    case "CMK":

                        #region cmr

                        // Both codes are archived under the object code "CMR", so the category
                        // lookup sees a single object kind.
                        codiceOggettoCategoria = "CMR";//---SCRITTURA CMK NEL BARCODE--- quick fix del 19/01/2023

                        if (!ValidaLunghezzaBarcode(barcode, 22, "cmr", ref msgErrore))
                        {
                            return false;
                        }

                        int anno_cmr = 0;
                        anno_cmr = Convert.ToInt32(barcode.Substring(6, 4));
                        // Layout: characters 6–9 hold the year, 10–12 the series and 13 to the end
                        // the number. A blank series becomes a single space, not an empty string.
                        serie = barcode.Substring(10, 3).Trim();
                        if (serie == "") { serie = " "; }
                        registro = "*";
                        // The number runs to the end of the barcode, so its length is not fixed.
                        // At the minimum length of 22 it has nine digits.
                        int numero_cmr = Convert.ToInt32(barcode.Substring(13));
                        SytaVan.CLEHHCRAR.CMR_CreazioneChiaviSalvataggio(azienda, ditta, numero_cmr, anno_cmr, serie, ref listaInfoSalvataggio);
                        break;

                    #endregion

                    case "DOC_MAG_RIGHE":

                        #region documenti di magazzino riga

                        if (!ValidaLunghezzaBarcode(barcode, 20, "documenti di magazzino riga", ref msgErrore))
                        {
                            return false;
                        }

                        // Layout: type at 6, year and series at 7–11, document number at 12–17
                        // (six digits), row at 18–21 (four digits).
                        tipoOggetto = barcode.Substring(6, 1);
                        int annoDocRiga = 0;
                        if (bSerieDoc3Char)
                        {
                            annoDocRiga = Convert.ToInt32("20" + barcode.Substring(7, 2));
                            serie = barcode.Substring(9, 3);
                        }
                        else
                        {
                            annoDocRiga = Convert.ToInt32(barcode.Substring(7, 4));
                            serie = barcode.Substring(11, 1);
                        }

                        registro = "*";
                        int codiceDocRiga = Convert.ToInt32(barcode.Substring(12, 6));
                        int numRigaDoc = Convert.ToInt32(barcode.Substring(18, 4));

                        int codiceAnaClieFor6 = 0;
                        int codiceAnaDest4 = 0;

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref tipoOggetto))
                        {
                            return false;
                        }

                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref serie))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_DocMag_ClienteFornitore(ditta, tipoOggetto, annoDocRiga, serie, codiceDocRiga, IsNotePrelievo(tipoOggetto), out codiceAnaClieFor6, out msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_DocMag_Destinazione(ditta, tipoOggetto, annoDocRiga, serie, codiceDocRiga, IsNotePrelievo(tipoOggetto), out codiceAnaDest4, out msgErrore))
                        {
                            return false;
                        }

                        int leadID5 = 0;

                        if (!objSdk.SDK_GetLeadsFromClieForn(ditta, codiceAnaClieFor6, codiceAnaDest4, ref leadID5, ref msgErrore))
                        {
                            return false;
                        }

                        List<int> arLeadID6 = new List<int>();

                        arLeadID6.Add(leadID5);

                        //Singola Riga da piano dei conti
                        DataTable dtRiga = objSdk.SDK_BAR_DocMagRighe_GetByPkDT(ditta, tipoOggetto, annoDocRiga, serie, codiceDocRiga, numRigaDoc, out msgErrore);
                        string mmCodart = "";
                        int mmCommeca = 0;
                        int mmCodcena = 0;
                        string mmOrtipo = "";
                        string mmSeriePartReference = "";
                        int mmNumPartReference = 0;
                        int mmAnnoPartReference = 0;
                        int mmRigaPartReference = 0;
                        bool BolMagPartRef = false;

                        // The parameter lists document types separated by ';'. Example: " w; d"
                        // becomes "W;D;", which splits into W, D and an empty entry. Type "D" then
                        // turns on the order-reference fields.
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.BOLMAGPARTREF, ClsFramework.CodiceDitta, ClsFramework.Login, out StrBolMagPartRef))
                        {
                            StrBolMagPartRef = StrBolMagPartRef.Trim().ToUpper().Replace(" ", "") + ";";
                            if (StrBolMagPartRef.Split(';').Contains(tipoOggetto.ToUpper()))
                                BolMagPartRef = true;
                        }

                        // Row fields are read only when the query returned a row and the column is
                        // present. Otherwise the defaults of "" and 0 go into the keys.
                        if (dtRiga != null && dtRiga.Rows.Count > 0)
                        {
                            DataRow dr = dtRiga.Rows[0];

                            if (dtRiga.Columns.Contains("mm_codart"))
                                mmCodart = dr["mm_codart"].ToString();

                            if (dtRiga.Columns.Contains("mm_commeca"))
                                mmCommeca = Convert.ToInt32(dr["mm_commeca"]);

                            if (dtRiga.Columns.Contains("mm_codcena"))
                                mmCodcena = Convert.ToInt32(dr["mm_codcena"]);

                            if (BolMagPartRef)
                            {
                                if (dtRiga.Columns.Contains("mm_ortipo"))
                                    mmOrtipo = dr["mm_ortipo"].ToString();

                                if (dtRiga.Columns.Contains("mm_orserie"))
                                    mmSeriePartReference = dr["mm_orserie"].ToString();

                                if (dtRiga.Columns.Contains("mm_ornum"))
                                    mmNumPartReference = Convert.ToInt32(dr["mm_ornum"]);

                                if (dtRiga.Columns.Contains("mm_oranno"))
                                    mmAnnoPartReference = Convert.ToInt32(dr["mm_oranno"]);

                                if (dtRiga.Columns.Contains("mm_orriga"))
                                    mmRigaPartReference = Convert.ToInt32(dr["mm_orriga"]);
                            }
                        }



                        SytaVan.CLEHHCRAR.DocMagRiga_CreazioneChiaviSalvataggio(
                            azienda,
                            ditta,
                            tipoOggetto,
                            annoDocRiga,
                            serie,
                            codiceDocRiga,
                            numRigaDoc,
                            codiceAnaClieFor6,
                            arLeadID6,
                            mmCodart,
                            mmCommeca,
                            mmCodcena,
                            0, //TipoIvaMast--non serve
                            "", //IvaCodice--non serve
                            true,
                            false,
                            false,
                            false,
                            mmOrtipo,
                            mmAnnoPartReference,
                            mmSeriePartReference,
                            mmNumPartReference,
                            mmRigaPartReference,
                            ref listaInfoSalvataggio);

                        break;

                    #endregion

                    // Any object code not listed above is refused, with the code included in the
                    // message.
                    default:
                        msgErrore = "Il codice oggetto gestionale " + codiceOggettoCategoria + " non è gestito nell'archiviazione tramite barcode";
                        return false;
                }



                #region popolamento oggetto

                // Here the keys from the switch are written back and the object is completed. The
                // category lookup and every archiving call below read the object, code, type,
                // series and register from it.
                objSalvataggio.ListaInfoSalvataggio = listaInfoSalvataggio;
                objSalvataggio.UtenteBUS = objSdk.UtenteBusiness;
                objSalvataggio.AziendaBus = azienda;
                objSalvataggio.DittaBUS = ditta;
                objSalvataggio.CodiceOggetto = codiceOggettoCategoria;
                objSalvataggio.TipoOggetto = tipoOggetto;
                objSalvataggio.Serie = serie;
                objSalvataggio.Registro = registro;
                objSalvataggio.Provenienza = enumTipoProvenienza.Produzione;
                msgEccezioni = "";

                #endregion


                // A failed lookup and an empty result give the same message. msgEccezioni adds the
                // SDK detail when there is one.
                if (!objSdk.SDKGetCategorieAssociate(objSalvataggio, false, bAnticipoClienteArchiviazione, out codiceCategoriaAssociato, out msgEccezioni))
                {
                    msgErrore = "Non è stata trovata una categoria per l'archiviazione tramite barcode per l'oggetto='" + codiceOggettoCategoria + "' - tipo oggetto='" + tipoOggetto + "' - serie='" + serie + "' - registro='" + registro + "' " + msgEccezioni;
                    return false;
                }


                if (codiceCategoriaAssociato.Count == 0)
                {
                    msgErrore = "Non è stata trovata una categoria per l'archiviazione tramite barcode per l'oggetto='" + codiceOggettoCategoria + "' - tipo oggetto='" + tipoOggetto + "' - serie='" + serie + "' - registro='" + registro + "' " + msgEccezioni;
                    return false;
                }

                // codCategoria stays -1 only if no category was found, which has already returned
                // above, so by this point it holds the first associated category.
                int numFilesArchiviati = 0;
                List<int> arCodDoc_Old = null;
                bool bAlmenoUnoFirmato = false;
                bool bLogiaco = false;
                bool bDocAssociatoDistinta = false;
                bool bAggiornaDocumento = true;
                int codCategoria = -1;
                if (codiceCategoriaAssociato.Count > 0)
                {
                    codCategoria = codiceCategoriaAssociato[0];
                }



                List<int> lstCodiceCategoria = new List<int>();


                // Multiple mode archives into every distinct associated category. Otherwise only
                // the first category returned is used.
                if (bArchiviazioneMultipla)
                {
                    lstCodiceCategoria = codiceCategoriaAssociato.Distinct().ToList();
                }
                else
                {
                    lstCodiceCategoria.Add(codCategoria);
                }


                // Despite its name, this flag turns false if any category fails. Messages from all
                // failures are appended to msgErrore.
                bool bRisultatoArchiviazionePrimaCategoria = true;

                for (int i = 0; i < lstCodiceCategoria.Count; i++)
                {
                    int codiceCategoria = lstCodiceCategoria[i];

                    //vecchiFilesArchiviati passati in byRef
                    msgEccezioni = "";

                    // Reports the documents already archived automatically for this object in this
                    // category: how many, whether any is signed, and whether any is tied to a lot
                    // or a bill of materials.
                    if (!objSdk.SDKCheckVecchiFilesArchiviatiAutomaticamente(objSalvataggio, codiceCategoria, out arCodDoc_Old, out bAlmenoUnoFirmato, out bLogiaco, out bDocAssociatoDistinta, out msgEccezioni))
                    {
                        msgErrore += "Il sistema non è riuscito a verificare se c'erano già altri file archiviati per l'oggetto in esame " + msgEccezioni;
                        bRisultatoArchiviazionePrimaCategoria = false;
                    }
                    else
                    {

                        numFilesArchiviati = arCodDoc_Old.Count;
                        bAggiornaDocumento = true;

                        // Decision: NON_ARCHIVIARE skips the category when old files exist.
                        // SOSTITUISCI with more than 1 old file skips it. Signed or lot-linked old
                        // files skip it. SOSTITUISCI with exactly 1 old file replaces that file.
                        // Any other case archives a new document.
                        if (nSostituisciIlFileSePresente == opzioniArchSeFilePresente.NON_ARCHIVIARE)
                        {
                            // With NON_ARCHIVIARE and no old files, the else-if chain is not
                            // evaluated, so the signed and lot checks do not apply before
                            // archiving.
                            if (numFilesArchiviati > 0)
                            {
                                msgErrore += "L'oggetto al quale doveva essere associato il file possiede già dei file archiviati tramite barcode";
                                bRisultatoArchiviazionePrimaCategoria = false;
                                continue;
                            }
                        }
                        else if (numFilesArchiviati > 1 && nSostituisciIlFileSePresente == opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede già più di 1 file archiviato automaticamente tramite barcode";
                            bRisultatoArchiviazionePrimaCategoria = false;
                            continue;
                        }
                        else if (bAlmenoUnoFirmato)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede dei file firmati che erano stati archiviati automaticamente tramite barcode";
                            bRisultatoArchiviazionePrimaCategoria = false;
                            continue;
                        }
                        else if (bLogiaco | bDocAssociatoDistinta) //o se il file è collegato al lotto che devo sostituire non lo si fa
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede dei file associati a lotti che erano stati archiviati automaticamente tramite barcode";
                            bRisultatoArchiviazionePrimaCategoria = false;
                            continue;
                        }
                        else if (numFilesArchiviati > 0 && nSostituisciIlFileSePresente == opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE)
                        {
                            // Exactly one old document with SOSTITUISCI_SE_PRESENTE means the file
                            // replaces it instead of being added.
                            bAggiornaDocumento = false;
                        }



                        if (bAggiornaDocumento)
                        {
                            bool bArchiviaSpezzature = true;

                            // Piece archiving is turned off only for the last category in the
                            // list. With a single category, that category is also the last one.
                            if (i == (lstCodiceCategoria.Count - 1))
                            {
                                bArchiviaSpezzature = false; //l'ultimo file non lo devo archiviare subito visto che in fase di archiviazione separata delle 
                                                             //spezzature faccio tutto io
                            }


                            msgEccezioni = "";
                            int codicedocumento = -1;

                            // A failure is recorded and the loop goes on with the next category.
                            // The file stays in the folder, and the caller then moves it to the
                            // not-archived folder.
                            if (!objSdk.SDKIndicizzazioneAutomatica(objSalvataggio, file, false, codiceCategoria, null, barcode, bAnticipoClienteArchiviazione, bArchiviaSpezzature, bEliminaPrimaPagina, out codicedocumento, out msgEccezioni))
                            {
                                msgErrore += "Il sistema non è riuscito ad archiviare automaticamente il file " + msgEccezioni;
                                bRisultatoArchiviazionePrimaCategoria = false;
                                //non devo fare tornare false il metodo visto che comunque posso pensare che l'utente voglia anche archiviare in un secondo momento 
                                continue;
                            }

                        }
                        else
                        {
                            //Devo sostituire il documento che avevo trovato
                            Dictionary<int, string> dictAggiorna = new Dictionary<int, string>();
                            // Only one old document can reach this branch, so index 0 is the
                            // document that gets replaced.
                            dictAggiorna.Add(arCodDoc_Old[0], file);
                            msgEccezioni = "";
                            if (!objSdk.SDKAggiornaPrecedenteArchiviazioneAutomatica(objSalvataggio, codiceCategoria, dictAggiorna, out msgEccezioni))
                            {
                                msgErrore += "Il sistema non è riuscito ad sostituire automaticamente il file che era già associato " + msgEccezioni;
                                bRisultatoArchiviazionePrimaCategoria = false;
                                //non devo fare tornare false il metodo visto che comunque posso pensare che l'utente voglia anche archiviare in un secondo momento 
                                continue;
                            }
                        }
                    }
                }

                // True only if every category in the list was archived or replaced without error.
                return bRisultatoArchiviazionePrimaCategoria;

            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// Archives a generic barcode into the one category configured for generic barcodes. The
        /// barcode text is stored in the field named by ClsIntegrazioneSdk.CampoBarcodeNtsp.
        /// </summary>
        private bool ArchiviaTramiteBarcode_Generici(string file, string barcode, int codCategoriaArchBarcodeGenerici, ref string msgErrore)
        {
            try
            {
                // A specific barcode sent to generic mode is refused, mirroring the check in
                // ArchiviaTramiteBarcode_Specifici.
                if (!IsBarcodeGenerico(barcode))
                {
                    msgErrore = "non possiede un barcode generico";
                    return false;
                }

                int codDoc = 0;
                Dictionary<string, object> dictCampiNtsp = new Dictionary<string, object>();
                dictCampiNtsp.Add(ClsIntegrazioneSdk.CampoBarcodeNtsp, barcode);

                //archiviazione tramite indicizzazione automatica
                if (!objSdk.SDKArchiviaDocumentoInCategoria(codCategoriaArchBarcodeGenerici, dictCampiNtsp, file, false, out codDoc, out msgErrore))
                {
                    msgErrore = "Il sistema non è riuscito ad archiviare il file" + msgErrore;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Archives with the category and mapping that VerificaPresenzaBarcodeValidi stored on the
        /// barcode during the search.
        /// </summary>
        private bool ArchiviaTramiteBarcode_Personalizzati(string file, ClsInfoBarcode barcode, opzioniArchSeFilePresente nSostituisciIlFileSePresente, ref string msgErrore)
        {
            try
            {
                int codDoc = 0;

                // The cast converts by numeric value, so opzioniArchSeFilePresente and
                // sdkOpzioniArchSeFilePresente must keep matching values for each option.
                if (!objSdk.SDK_ArchiviaDocumentoInCategoriaDaBarcode(objSdk.UtenteBusiness, objSdk.AziendaBusiness, objSdk.DittaBusiness,
                     barcode.CodCategoria, barcode.CodMappatura, barcode.Barcode, file, false, true, (sdkOpzioniArchSeFilePresente)nSostituisciIlFileSePresente, out codDoc, out msgErrore))
                {

                    msgErrore = "Il sistema non è riuscito ad archiviare il file " + msgErrore;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }








        /// <summary>
        /// Length check only. Example: a 10-character barcode checked against 15 gives "…meno di 15
        /// caratteri", followed by the type name when one is given.
        /// </summary>
        private bool ValidaLunghezzaBarcode(string barcode, int lunghezzaMinima, string tipologiaOggetto, ref string msgErrore)
        {
            if (barcode.Length < lunghezzaMinima)
            {
                msgErrore = "Il codice barcode non è valido in quanto ha meno di " + lunghezzaMinima.ToString() + " caratteri";

                if (tipologiaOggetto != "")
                {
                    msgErrore = msgErrore + " e il file appartiene alla tipologia " + tipologiaOggetto;
                }

                return false;
            }

            return true;
        }








        /// <summary>
        /// A successful call that returns category 0 is still treated as an error, because 0 means
        /// the parameter is not set.
        /// </summary>
        private bool TrovaCodiceCategoriaArchBarcodeGenerici(ref int codCategoria, ref string msgErrore)
        {
            try
            {
                string categoriaTrascod = "";

                if (!objSdk.GetCategoriaGenericaBarcode(out codCategoria, out categoriaTrascod, out msgErrore))
                {
                    msgErrore = "Errore della procedura dell'oggetto barcode " + msgErrore;
                    return false;
                }

                if (codCategoria == 0)
                {
                    msgErrore = "Categoria non correttamente settata nei parametri";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The checks run in this order: the company mapped to the Business File company, the
        /// mapped user, and then the database connection of the mapped business company. The first
        /// failure stops and names what is missing.
        /// </summary>
        private bool TestMappaturaBusiness(bool bVerificheMappatura, ref string msgErrore)
        {
            try
            {
                if (bVerificheMappatura)
                {
                    //prima verifico le mappature
                    if (!objSdk.ChekEsisteCodiceDitta(objSdk.DittaBusinessFile))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare l'azienda Business associata alla ditta " + objSdk.DittaBusinessFile + " di Business File";
                        return false;
                    }

                    if (!objSdk.ChekEsisteUtente(objSdk.UtenteBusinessFile))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare l'utente Business associato all'utente " + objSdk.UtenteBusinessFile + " di Business File";
                        return false;
                    }


                    if (!objSdk.ChekConnessione(objSdk.AziendaBusiness, out msgErrore))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare i parametri di connessione al database del gestionale per l'azienda con codice " + objSdk.AziendaBusiness + " " + msgErrore;
                        return false;
                    }


                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The comparison ignores case. "SCAN.PDF" counts as PDF, while "scan.pdfx" and a file
        /// without an extension do not.
        /// </summary>
        private bool IsFilePdf(string fileName)
        {
            return Path.GetExtension(fileName).ToLower() == ESTENSIONE_PDF;
        }


        /// <summary>
        /// Opens the PDF with the Vintasoft viewer only to read PageCount, and releases it in
        /// finally.
        /// </summary>
        private bool GetNumeroPaginePdf(string pdfFileName, ref int numeroPagine, ref string msgErrore)
        {
            PdfImageViewer viewer = null;

            try
            {
                viewer = new PdfImageViewer(pdfFileName);

                numeroPagine = viewer.PageCount;

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                // The empty catch also covers viewer still being null when the constructor threw.
                try { viewer.Dispose(); }
                catch { }
            }
        }

        //restituisce true se non ci sono stati problemi, ovvero se la lista di barcodes è almeno vuota (ma inizializzata)
        private bool CercaBarcodesValidiInPagina(bool bPdf, string file, int pagina, BarcodeReader readerBarcode, bool bCercaBarcodePersonalizzati, ref string msgErrore, out List<ClsInfoBarcode> barcodes)
        {
            // The image is always disposed in finally, whether it came from a PDF page or straight
            // from the file.
            System.Drawing.Image image = null;

            try
            {
                // The list is created first. Every path except the exception path therefore hands
                // callers a non-null list, which is empty when nothing was found.
                barcodes = new List<ClsInfoBarcode>();

                bool bImmaginePresente = false;

                #region se pdf reperisco l'immagine corretta

                if (bPdf)
                {
                    // Problems reading the page are reported as success with an empty list, with
                    // the detail in msgErrore. Callers then treat the page as having no barcode.
                    if (!SelectImageFromPdfPage(file, pagina, ref bImmaginePresente, ref image, ref msgErrore))
                        return true;

                    // A PDF page without embedded images has nothing to scan, so only the raster
                    // images inside a page are searched for barcodes.
                    if (!bImmaginePresente)
                    {
                        return true;
                    }
                }
                else
                {
                    // A file that System.Drawing cannot decode throws here. The method then
                    // returns false and barcodes is null, which callers also handle as "no
                    // barcode".
                    image = System.Drawing.Image.FromFile(file);
                }

                #endregion



                int numFramesInImage = 0;

                // Works with multi-frame images such as TIFF. A single-frame image gives a count
                // of 1.
                if (!GetNumeroFrameInImage(image, ref numFramesInImage, ref msgErrore))
                    return true;

                for (int numFrame = 0; numFrame < numFramesInImage; numFrame++)
                {
                    if (!SelectFrame(image, numFrame, ref msgErrore))
                        return true;

                    // Barcodes from all frames accumulate in the same list. Example: two frames
                    // with one barcode each produce a count of 2, and the callers reject the file.
                    VerificaPresenzaBarcodeValidi(readerBarcode, image, bCercaBarcodePersonalizzati, ref barcodes, ref msgErrore);
                }

                return true;
            }
            catch (Exception ex)
            {
                barcodes = null;
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                if (image != null)
                {
                    image.Dispose();
                }
            }
        }


        /// <summary>
        /// Returns true with bImmaginePresente false when the page has no images. It returns false
        /// when the PDF cannot be opened or none of its images can be extracted.
        /// </summary>
        private bool SelectImageFromPdfPage(string pdfFileName, int pagina,
           ref bool bImmaginePresente, ref Image imageFromPdf, ref string msgErrore)
        {
            bImmaginePresente = false;

            PdfImageViewer viewer = null;
            // The viewer is created in its own try, so the finally below runs only on a viewer
            // that was created.
            try
            {
                viewer = new PdfImageViewer(pdfFileName);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }

            try
            {
                // The page index is passed to the viewer as received: zero-based in SpezzaFiles
                // and 0 for the first page during archiving.
                if (viewer.GetImageNames(pagina).Length > 0)
                {
                    bImmaginePresente = true;
                }
                else
                {
                    return true;
                }


                // A null image means that every embedded image failed to load. The per-image
                // errors have already been added to msgErrore.
                imageFromPdf = GetImageFromPage(viewer, pagina, ref msgErrore);

                if (imageFromPdf == null)
                    return false;
                else
                    return true;
            }
            finally
            {
                viewer.Dispose();
            }
        }

        /// <summary>
        /// Returns the page's single image as it is, or stacks several images vertically on one
        /// white bitmap so that the reader scans them all in one pass.
        /// </summary>
        private Image GetImageFromPage(PdfImageViewer viewer, int pageIndex, ref string msgErrore)
        {
            String[] resNames = viewer.GetImageNames(pageIndex);
            ArrayList img_arr = new ArrayList();
            // A failing image is skipped and its error is appended. The images that did load are
            // still combined.
            for (int i = 0; i < resNames.Length; i++)
            {
                try
                {
                    img_arr.Add(viewer.GetImage(pageIndex, resNames[i]));
                }
                catch (Exception ex)
                {
                    msgErrore = msgErrore + "Errore nel reperimento immagine " + resNames[i] + " nella pagina " + pageIndex.ToString() + Environment.NewLine + ex.ToString();
                }
            }

            if (img_arr.Count == 0)
                return null;

            if (img_arr.Count == 1)
            {
                return (Image)img_arr[0];
            }

            //calcola la grandezza dell' immagine
            int indent = 5;
            // Trace with a 5-pixel gap for two images of 100×50 and 80×30: the width is 100 + 3 =
            // 103 and the height is 80 + 3 × 5 = 95.
            int imagesHeight = 0;
            int imagesMaxWidth = 0;
            int numImages = img_arr.Count;

            for (int i = 0; i < numImages; i++)
            {
                Image img = (Image)img_arr[i];

                if (imagesMaxWidth < img.Width)
                    imagesMaxWidth = img.Width;

                imagesHeight += img.Height;
            }
            imagesMaxWidth += 3;
            imagesHeight += (numImages + 1) * indent;



            // The 24-bit bitmap is filled with white first, so the gaps and the areas beside
            // narrower images do not produce dark edges for the reader.
            Bitmap resIm = new Bitmap(imagesMaxWidth, imagesHeight, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
            Graphics g = Graphics.FromImage(resIm);
            g.FillRectangle(Brushes.White, new Rectangle(0, 0, imagesMaxWidth, imagesHeight));
            // In the trace, the first image is drawn at (1, 1) and the second at (1, 56), which is
            // 1 + 50 + 5.
            int y = 1;
            for (int i = 0; i < numImages; i++)
            {
                Image img = (Image)img_arr[i];
                g.DrawImageUnscaled(img, new Point(1, y));
                y += img.Height + indent;
                // Source images are disposed once they have been drawn. Only the combined bitmap
                // is returned, and the caller disposes it.
                img.Dispose();
            }
            g.Dispose();

            return resIm;
        }

        /// <summary>
        /// Counts the frames along the image's first frame dimension. Failures are returned as
        /// false with the exception text.
        /// </summary>
        private bool GetNumeroFrameInImage(System.Drawing.Image image, ref int numeroFrame, ref string msgErrore)
        {
            try
            {
                var frameDimension = new FrameDimension(image.FrameDimensionsList[0]);

                //Leggo il numero di pagine
                numeroFrame = image.GetFrameCount(frameDimension);

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Makes frameNumber the active frame, which is the one the reader scans when it is given
        /// the image.
        /// </summary>
        private bool SelectFrame(System.Drawing.Image image, int frameNumber, ref string msgErrore)
        {
            try
            {
                //Get the frame dimension from the current image
                var frameDimension = new FrameDimension(image.FrameDimensionsList[0]);

                //SelectActiveFrame the frame of the image
                image.SelectActiveFrame(frameDimension, frameNumber);

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the barcodes on the active frame and appends only the valid ones to barcodes.
        /// Duplicates are removed, GS1 values and values with control characters are dropped, along
        /// with low-confidence reads and any type other than Code 39 or 128, and then the prefix
        /// check or the custom lookup applies.
        /// </summary>
        private bool VerificaPresenzaBarcodeValidi(BarcodeReader readerBarcode, System.Drawing.Image image, bool bCercaBarcodePersonalizzati, ref List<ClsInfoBarcode> barcodes, ref string msgErrore)
        {
            int codCategoria = 0;
            int codMappatura = 0;
            string descrCategoria = null;

            try
            {
                IBarcodeInfo[] resultBarcodeArray;

                // A read that throws is retried once on the same image. Only a second failure is
                // reported.
                try
                {
                    resultBarcodeArray = readerBarcode.ReadBarcodes(image);
                }
                catch
                {
                    //ritento la lettura sulla stessa immagine
                    try
                    {
                        resultBarcodeArray = readerBarcode.ReadBarcodes(image);
                    }
                    catch (Exception ex)
                    {
                        msgErrore = ex.ToString();
                        return false;
                    }
                }

                if (resultBarcodeArray != null && resultBarcodeArray.Length > 0)
                {
                    var compare = new CompareBarcodeInfo();
                    // Readings that CompareBarcodeInfo considers equal are reduced to one, so a
                    // barcode read twice on the same frame counts once.
                    resultBarcodeArray = resultBarcodeArray.Distinct(compare).ToArray();
                }

                //vedo se c'è qualche barcode per poi renderizzarlo
                string text = "";
                double confidence = 0;
                string errore = "";

                for (int i = 0; i < resultBarcodeArray.Length; i++)
                {
                    // Fills text with the decoded value. Rejected values are skipped silently,
                    // because the reason in errore is not passed on.
                    if (!GetBarcodeInfo(resultBarcodeArray[i], ref text, ref confidence, ref errore))
                        continue;


                    // The raw confidence from the reader is compared with percTolleranza. Example:
                    // a tolerance of 85 drops a reading of 84.6.
                    if (resultBarcodeArray[i].Confidence < percTolleranza)
                        continue;



                    // The reader is configured for Code 39 and Code 128 only. This test is a
                    // second filter on the same two types.
                    if (resultBarcodeArray[i].BarcodeType == BarcodeType.Code39 || resultBarcodeArray[i].BarcodeType == BarcodeType.Code128)
                    {
                        #region controlla che il barcode sia corretto
                        if (!bCercaBarcodePersonalizzati)
                        {
                            //se il controllo infragruppi non è attivo controllo il barcode di base
                            if (text.Length > ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX.Length && text.Substring(0, ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX.Length) == ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX)
                            {
                                // Standard mode: the value must be strictly longer than the
                                // configured prefix and start with it. A value equal to the prefix
                                // alone is rejected.
                                ClsInfoBarcode barcode = new ClsInfoBarcode();

                                barcode.Barcode = text;

                                barcodes.Add(barcode);
                            }
                        }
                        else
                        {
                            // Custom mode: a barcode counts only if the SDK maps it to a category.
                            // The category, description and mapping are stored for
                            // ArchiviaTramiteBarcode_Personalizzati.
                            ClsInfoBarcode barcode = new ClsInfoBarcode();

                            //se il controllo infragruppi è attivo controllo che il barcode sia gestito
                            if (objSdk.SDK_GetCategoriaBarcodePersonalizzati(objSdk.UtenteBusiness, objSdk.AziendaBusiness, objSdk.DittaBusiness,
                                text, out codCategoria, out codMappatura, out descrCategoria, ref msgErrore))
                            {
                                barcode.Barcode = text;
                                barcode.CodCategoria = codCategoria;
                                barcode.DescrCategoria = descrCategoria;
                                barcode.CodMappatura = codMappatura;
                                barcodes.Add(barcode);
                            }
                        }
                        #endregion
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Showing non-data flags makes them part of Value, so the GS1 and control-character checks
        /// below see them.
        /// </summary>
        private bool GetBarcodeInfo(IBarcodeInfo info, ref string valoreBarcode, ref double confidence, ref string msgEccezioni)
        {
            info.ShowNonDataFlagsInValue = true;

            valoreBarcode = info.Value;

            // A value that GS1Codec recognizes as a GS1 symbology is refused.
            if (GS1Codec.GetSymbologyFormat(valoreBarcode) != null)
            {
                msgEccezioni = "Il barcode possiede una codifica GS1";
                return false;
            }
            else
            {
                char carNonConsentito = ' ';

                if (BarcodePossiedeCaratteriNonConsentiti(valoreBarcode, ref carNonConsentito))
                {
                    msgEccezioni = "Il barcode possiede un carattere non consentito:\t" + carNonConsentito.ToString();
                    return false;
                }
            }


            // A confidence of exactly 101 is reported as -1. Any other confidence is rounded to a
            // whole number.
            if (info.Confidence == 101)
            {
                confidence = -1;
            }
            else
            {
                confidence = Math.Round(info.Confidence);
            }

            return true;
        }

        /// <summary>
        /// Finds the first character below 32 other than newline, carriage return or tab. Example:
        /// "AB" followed by char 29 (the ASCII group separator) returns true and reports char 29.
        /// Null text returns false.
        /// </summary>
        private bool BarcodePossiedeCaratteriNonConsentiti(string text, ref char carattereNonConsentito)
        {
            if (text != null)
            {
                for (int i = 0; i < text.Length; i++)
                {
                    if (text[i] < 32 && text[i] != '\n' && text[i] != '\r' && text[i] != '\t')
                    {
                        carattereNonConsentito = text[i];
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Builds a new reader and fills it from four SDK settings, which are the scan interval,
        /// the expected barcode count, the tolerance and the page limit. The tolerance and page
        /// limit are also written back through the ref parameters. Any step that fails stops the
        /// setup with a prefixed message.
        /// </summary>
        private bool InizializzaBarcodeReader(out BarcodeReader reader, ref double percTolleranza, ref short numMaxPagine, ref string msgErrore)
        {
            short intervalloScansione = 0;
            short numBarcodeAtteso = 0;

            try
            {
                reader = new BarcodeReader();

                // Automatic recognition and automatic thresholding let the reader adapt to scans
                // of differing quality.
                reader.Settings.AutomaticRecognition = true;
                reader.Settings.ThresholdMode = ThresholdMode.Automatic;

                if (!objSdk.GetIntervalloScansione(out intervalloScansione, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimento intervallo di scansione " + msgErrore;
                    return false;
                }

                reader.Settings.ScanInterval = intervalloScansione;

                if (!objSdk.GetNumeroBarcodePrevisti(out numBarcodeAtteso, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimento numero barcode previsti " + msgErrore;
                    return false;
                }

                reader.Settings.ExpectedBarcodes = numBarcodeAtteso;

                // Because callers pass the percTolleranza field by ref, this also updates the
                // value that VerificaPresenzaBarcodeValidi compares against.
                if (!objSdk.GetPercentualeTolleranzaBarcode(ref percTolleranza, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimento percentuale tolleranza " + msgErrore;
                    return false;
                }

                // The reader's own minimum is the tolerance rounded down. Example: 85.7 gives 85,
                // and the exact value still filters results later.
                reader.Settings.MinConfidence = (int)(Math.Floor(percTolleranza));

                // Writes the numMaxPagine field through the caller's ref. Only SpezzaFiles uses
                // it.
                if (!objSdk.GetNumeroMassimoPagine(ref numMaxPagine, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimento numero massimo pagine singolo file " + msgErrore;
                    return false;
                }


                // The reader makes eight threshold passes and scans in all four directions, so
                // barcodes printed sideways or upside down are still found.
                reader.Settings.ThresholdIterations = 8;
                reader.Settings.ScanDirection = ScanDirection.LeftToRight | ScanDirection.RightToLeft | ScanDirection.TopToBottom | ScanDirection.BottomToTop;
                reader.Settings.ScanBarcodeTypes = BarcodeType.Code39 | BarcodeType.Code128;

                return true;
            }
            catch (Exception ex)
            {
                reader = null;
                msgErrore = ex.ToString();
                return false;
            }
        }


        //cartellaBaseLavori: restituisce le cartelle di lavoro e crea quelle che necessita (su quelle inizio con la data)
        private bool GetCartelleDiLavoro(bool bCreaCartelleLavoroPerSpezzamentoFile, bool bEffettuaArchiviazioneFile, string cartellaBaseLavori, ref string cartellaFileSpezzati, ref string cartellaFileTrattati, ref string cartellaFileEsclusi,
            ref string cartellaLog, ref string cartellaFileNonArchiviati, ref string msgErrore)
        {
            try
            {
                // The dated folder is named from the formatted system date. Runs on the same date
                // therefore share their folders and whatever earlier runs left in them.
                string data = ClsIntegrazioneSdk.GetDataSistemaFormattata();



                string nomeCompleto = Path.Combine(cartellaBaseLavori, data);

                if (!Directory.Exists(nomeCompleto))
                {
                    Directory.CreateDirectory(nomeCompleto);
                }

                // The log folder is always created, because every failure path after this point
                // writes its error log there.
                cartellaLog = Path.Combine(nomeCompleto, CARTELLA_LOG);
                if (!Directory.Exists(cartellaLog))
                {
                    Directory.CreateDirectory(cartellaLog);
                }


                // The split, worked and excluded folders are created only when splitting was
                // requested. Otherwise their ref paths stay as the caller set them.
                if (bCreaCartelleLavoroPerSpezzamentoFile)
                {
                    cartellaFileSpezzati = Path.Combine(nomeCompleto, CARTELLA_SPEZZATI);
                    if (!Directory.Exists(cartellaFileSpezzati))
                    {
                        Directory.CreateDirectory(cartellaFileSpezzati);
                    }


                    cartellaFileTrattati = Path.Combine(nomeCompleto, CARTELLA_LAVORATI);
                    if (!Directory.Exists(cartellaFileTrattati))
                    {
                        Directory.CreateDirectory(cartellaFileTrattati);
                    }

                    cartellaFileEsclusi = Path.Combine(nomeCompleto, CARTELLA_ESCLUSI);
                    if (!Directory.Exists(cartellaFileEsclusi))
                    {
                        Directory.CreateDirectory(cartellaFileEsclusi);
                    }
                }

                // The not-archived folder is created only when archiving was requested.
                if (bEffettuaArchiviazioneFile)
                {
                    cartellaFileNonArchiviati = Path.Combine(nomeCompleto, CARTELLA_NON_ARCHIVIATI);
                    if (!Directory.Exists(cartellaFileNonArchiviati))
                    {
                        Directory.CreateDirectory(cartellaFileNonArchiviati);
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Variant that always creates the split, worked and excluded folders under the dated
        /// folder, without the log and not-archived folders.
        /// </summary>
        private bool GetCartelleDiLavoro(string cartellaBaseLavori, ref string cartellaFileSpezzati, ref string cartellaFileTrattati, ref string cartellaFileEsclusi, ref string msgErrore)
        {
            try
            {
                string data = ClsIntegrazioneSdk.GetDataSistemaFormattata();

                string nomeCompleto = Path.Combine(cartellaBaseLavori, data);

                if (!Directory.Exists(nomeCompleto))
                {
                    Directory.CreateDirectory(nomeCompleto);
                }


                cartellaFileSpezzati = Path.Combine(nomeCompleto, CARTELLA_SPEZZATI);
                if (!Directory.Exists(cartellaFileSpezzati))
                {
                    Directory.CreateDirectory(cartellaFileSpezzati);
                }


                cartellaFileTrattati = Path.Combine(nomeCompleto, CARTELLA_LAVORATI);
                if (!Directory.Exists(cartellaFileTrattati))
                {
                    Directory.CreateDirectory(cartellaFileTrattati);
                }

                cartellaFileEsclusi = Path.Combine(nomeCompleto, CARTELLA_ESCLUSI);
                if (!Directory.Exists(cartellaFileEsclusi))
                {
                    Directory.CreateDirectory(cartellaFileEsclusi);
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// Names each piece as the original name plus "_" plus the piece number, with the original
        /// extension. Example: scan.pdf and piece 2 give scan_2.pdf in the split folder. The page
        /// range and the blank-page option go to the SDK unchanged.
        /// </summary>
        private bool CreaPdf(string cartellaSpezzature, string fileDaCopiare, int daPagina, int aPagina, int numSpezzatura, bool bSaltaPaginaBianca, ref string pathFinale, ref string msgErrore)
        {
            try
            {
                pathFinale = Path.Combine(cartellaSpezzature, Path.GetFileNameWithoutExtension(fileDaCopiare) + "_" + numSpezzatura + Path.GetExtension(fileDaCopiare));


                return objSdk.SDKCreaPdf(fileDaCopiare, daPagina, aPagina, pathFinale, bSaltaPaginaBianca, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        private bool CancellaTutteLeSpezzatureDelFile(string nomeFile, string cartella, ref string eccezioni, ref string msgErrore)
        {
            try
            {
                // The pattern name_*ext lists the candidates, and only files named exactly
                // name_N.ext, with N made of digits, are deleted.
                string radice = Path.GetFileNameWithoutExtension(nomeFile) + "_";
                // On Windows a three-character extension in a search pattern also matches longer
                // extensions. The loop therefore checks the extension again.
                string[] files = Directory.GetFiles(cartella, radice + "*" + Path.GetExtension(nomeFile));

                foreach (string file in files)
                {
                    string nomeSpezzatura = Path.GetFileNameWithoutExtension(file);
                    // Example for doc.pdf with the root "doc_": doc_1.pdf and doc_12.pdf are
                    // deleted, while doc_.pdf, doc_a.pdf and doc_1_x.pdf are kept.
                    if (!string.Equals(Path.GetExtension(file), Path.GetExtension(nomeFile), StringComparison.OrdinalIgnoreCase)
                        || !nomeSpezzatura.StartsWith(radice, StringComparison.OrdinalIgnoreCase)
                        || nomeSpezzatura.Length == radice.Length
                        || !nomeSpezzatura.Substring(radice.Length).All(char.IsDigit))
                    {
                        continue;
                    }

                    // A file that cannot be deleted is listed in eccezioni and the loop continues.
                    // Only an exception makes the method return false.
                    if (!objSdk.CancellaFile(file, ref eccezioni))
                    {
                        eccezioni += Path.GetFileName(file) + Environment.NewLine;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The reason a file's pieces are removed. It only changes the text written to the rejects
        /// log.
        /// </summary>
        private enum causeCancellazioneFileSpezzati
        {
            MANCATA_SPEZZATURA = 0,
            PIU_BARCODE_IN_PAGINA = 1,
        }

        /// <summary>
        /// Deletes every piece of a rejected file and logs the cause. The log also says whether the
        /// split folder was fully cleaned or which files must be removed by hand.
        /// </summary>
        private void GestioneCancellazioneSpezzatureFile(string file, string cartellaFileSpezzati, int pagina, causeCancellazioneFileSpezzati causa, ref string logFileScartati)
        {
            string eccezioniFileNONCancellati = "";
            string msgErroreCanc = "";
            string causaScarto = "";

            switch (causa)
            {
                case causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA:

                    causaScarto = "il sistema non è riuscito a spezzare totalmente il file";

                    break;

                case causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA:

                    causaScarto = "la pagina " + pagina + " ha più di un barcode valido";

                    break;

            }


            // A failure of the whole cleanup only produces a warning with the name prefix to look
            // for. The individual files are not listed.
            if (!CancellaTutteLeSpezzatureDelFile(file, cartellaFileSpezzati, ref eccezioniFileNONCancellati, ref msgErroreCanc))
            {
                logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t ATTENZIONE: " + causaScarto + "  " + Environment.NewLine +
                "Nella cartella dei file lavorati potrebbero esserci delle spezzature che non si è riusciti ad eliminare. Nella cartella " + cartellaFileSpezzati + " cancellare eventuali file il cui nome inizia per " + Path.GetFileName(file);
                logFileScartati = logFileScartati + SEPARATORE_LOG;
            }
            else
            {
                logFileScartati = logFileScartati + Path.GetFileName(file) + ":\t ATTENZIONE: " + causaScarto;

                // Failed deletions are listed one per line. Otherwise the log states that the work
                // folders were cleaned.
                if (eccezioniFileNONCancellati != "")
                {
                    logFileScartati = logFileScartati + Environment.NewLine + "Nella cartella " + cartellaFileSpezzati + " bisogna cancellare manualmente i seguenti file" + Environment.NewLine + eccezioniFileNONCancellati;
                }
                else
                {
                    logFileScartati = logFileScartati + " ma la cartelle di lavoro sono state correttamente ripulite";
                }

                logFileScartati = logFileScartati + SEPARATORE_LOG;
            }
        }



        /// <summary>
        /// Appends any archive results to the error text, writes it to the run's log folder or to
        /// the application log folder, and can mail it. Failures are only reported through
        /// msgErrore and never thrown.
        /// </summary>
        private void ScriviLogErroriBloccanti(string cartellaLog, string erroriBloccanti, string fileArchiviati, string fileNonArchiviati, string cartellaNonArchiviati, bool bApriFile, bool bInvioMail, ref string msgErrore)
        {
            try
            {
                // Even after a blocking error, the files already archived and those moved to the
                // not-archived folder are listed, so the partial outcome can be traced.
                if (fileArchiviati != "")
                {
                    erroriBloccanti = erroriBloccanti + Environment.NewLine + "Tuttavia i seguenti file sono stati archiviati" + Environment.NewLine + fileArchiviati;
                }

                if (fileNonArchiviati != "")
                {
                    erroriBloccanti = erroriBloccanti + Environment.NewLine + "I seguenti file non sono stati archiviati e sono stati spostati nella cartella " + cartellaNonArchiviati + Environment.NewLine + fileNonArchiviati;
                }

                string pathLog = "";
                string file = "";


                // Without a run log folder, for example when folder creation failed, the file goes
                // to the application log folder with the date added to its name.
                if (cartellaLog != "")
                {
                    pathLog = cartellaLog;
                    file = FILE_ERRORI_BLOCCANTI;
                }
                else
                {
                    pathLog = Path.Combine(ClsIntegrazioneSdk.PathApplicazione, ClsIntegrazioneSdk.GetCartellaLog);
                    file = Path.GetFileNameWithoutExtension(FILE_ERRORI_BLOCCANTI) + "_" + ClsIntegrazioneSdk.GetDataSistemaFormattata() + Path.GetExtension(FILE_ERRORI_BLOCCANTI);
                }

                ClsIntegrazioneSdk.ScriviFile(pathLog, file, erroriBloccanti, bApriFile, ref msgErrore);

                // The error log is mailed as the only attachment, separately from the end-of-run
                // mail in the driver.
                if (bInvioMail)
                {
                    List<string> lstFilesDaAllegare = new List<string>();
                    lstFilesDaAllegare.Add(Path.Combine(pathLog, file));
                    InvioMail(lstFilesDaAllegare);
                }


            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
            }
        }

        /// <summary>
        /// Sends the given log files to the recipients configured for barcode archiving problems.
        /// Nothing is sent when the lookup fails or returns no address.
        /// </summary>
        private void InvioMail(List<string> fileDaAllegare)
        {
            string indirizzo = "";

            if (!objSdk.GetDestinatariEmailProblemiArchBarcode(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF, out indirizzo))
            {
                return;
            }

            if (string.IsNullOrEmpty(indirizzo))
            {
                return;
            }

            // The subject carries the current local time. The body only refers the reader to the
            // attachments.
            string oggetto = "Problemi archiviazione barcode - data: " + System.DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");
            string messaggio = "Il dettaglio dei problemi riscontrati è contenuto negli allegati";

            UtilityBF.InvioEmail(indirizzo, fileDaAllegare, oggetto, messaggio);


        }

        /// <summary>
        /// Creates the SDK message log file and sets the static message type to file. The setting
        /// is global to ClsIntegrazioneSdk, not to this instance.
        /// </summary>
        private void SettaTipoErroriBusinessFileALog(string pathFile)
        {
            objSdk.SDK_LOG_CreateFileLog(pathFile);
            ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.file;
        }

        #endregion


        #region TRANSCODIFICHE BARCODE



        /// <summary>
        /// Asks the SDK for a replacement of testo in the given transcoding category. When one is
        /// found, the SDK returns it through the msgErrore argument and it replaces testo.
        /// Otherwise testo stays the same.
        /// </summary>
        private bool TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche tipo, ref string testo)
        {
            bool bHoTrovatoLaTranscodificaDiDecodifica = false;
            string msgErrore = "";

            if (!objSdk.StringaSostitutivaInBarcode(true, tipo, testo, ref bHoTrovatoLaTranscodificaDiDecodifica, ref msgErrore))
            {
                return false;
            }

            if (bHoTrovatoLaTranscodificaDiDecodifica)
            {
                // The replacement arrives through the SDK's message argument, which explains why
                // msgErrore is copied into testo here.
                testo = msgErrore;
            }

            return true;
        }



        #endregion

        #region metodi specifici

        /// <summary>
        /// Only the single type "W" counts. The answer selects the delivery-note variant of the
        /// customer and destination lookups.
        /// </summary>
        private bool IsNotePrelievo(string tipork)// In base al tipo documento tipork mi dice se quel tipo di documento è un note di prelievo o meno
        {
            return tipork == "W";
        }

        /// <summary>
        /// Five document types count: "D", "K", "P", "£" and "(". The answer switches the source of
        /// the article, job and cost-centre lookups for documents.
        /// </summary>
        private bool IsFatturaDifferita(string tipork)
        {
            return tipork == "D" || tipork == "K" || tipork == "P" || tipork == "£" || tipork == "(";
        }

        #endregion

        #region INSERT LOG CHIUDI
        /// <summary>
        /// Records closing in the GDPR log with a different origin depending on whether the close
        /// came from the screen button or from stopping an advanced schedule.
        /// </summary>
        public static void InsertLogChiudi(bool bFromSchedulazione)
        {
            if (!bFromSchedulazione)
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.BtnChiudiClick_frmarchiviabarcode);
            else
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.ArchiviaBarcode_StopSchedulazioneAvanzata);
        }
        #endregion
    }

}
