/*
 * Runs a batch that updates document attributes in a category from delimited text files.
 * ElaboraParametriInputAggiornaAttributiFS is the entry point: it reads an XML configuration and
 * an XML profile, checks them, and then signs in or checks the company code. Esecuzione then hands
 * every file in the input folder to ElaboraFile, which splits each line into attribute values.
 * ElaboraDocumento validates those values through ControllaValori, looks up matching documents by
 * their key attributes, and then updates them or inserts a new document built on a placeholder
 * file. A run-wide timestamp, log file name and log folder are shared by all methods: every log
 * line and every processed input file ends up under the configured log folder in a subfolder named
 * by that timestamp.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Serialization;

namespace Lanveren.BusinessObject.GestoreFramework
{

    /// <summary>
    /// Holds per-run state, so one instance should run one batch at a time; the entry method resets
    /// that state at its start.
    /// </summary>
    public class ClsAggiornaAttributiFileSystem
    {
        /// <summary>
        /// Fallback log folder under the application path, used only while no per-run log folder
        /// has been set, for example when the configuration itself cannot be read.
        /// </summary>
        readonly string CARTELLA_LOG = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "Log");
        /// <summary>
        /// Log file name without extension; it stays empty until the first ScriviLog call builds it
        /// from the run timestamp.
        /// </summary>
        string NomeFileLog = "";
        /// <summary>
        /// Per-run log folder (configured log folder plus timestamp), set only after the
        /// configuration's log folder has been checked.
        /// </summary>
        string PathFileLog = "";
        /// <summary>
        /// Full path of the log file after the most recent successful write, so callers can show or
        /// open it after a run.
        /// </summary>
        public string FileLogGenerato { get; set; }

        private string _strDataElaborazione = "";
        /// <summary>
        /// Run timestamp computed lazily on the first read; assigning an empty string makes the
        /// next read take a new one.
        /// </summary>
        public string strDataElaborazione
        {
            get
            {
                if (string.IsNullOrWhiteSpace(_strDataElaborazione))
                {
                    // Minutes and seconds are padded to two digits while month, day and hour are
                    // not, so hour 9, minute 5 and second 8 end in "_9_05_08"; the value is used
                    // both in the log file name and as a folder name.
                    _strDataElaborazione = System.DateTime.Now.Year + "_" + System.DateTime.Now.Month + "_" + System.DateTime.Now.Day + "_" + System.DateTime.Now.Hour + "_" + System.DateTime.Now.Minute.ToString("00.##") + "_" + System.DateTime.Now.Second.ToString("00.##");
                }
                return _strDataElaborazione;
            }
            set
            {
                _strDataElaborazione = value;
            }
        }

        /// <summary>
        /// Echoes the text to the console and writes it, with a leading tab and a trailing newline,
        /// to the run's log file; it returns false with the reason in err when writing fails or
        /// throws.
        /// </summary>
        private bool ScriviLog(string testo, string pathFolderLogs, out string err)
        {
            err = "";
            try
            {
                // The name is fixed on the first write of a run, so every later line in the run
                // goes to the same file.
                if (NomeFileLog == "")
                {
                    NomeFileLog = "VELTADEX_AggiornaAttributiFileSystem_" + strDataElaborazione;
                }


                // A folder passed by the caller wins; otherwise the per-run folder is used once
                // known, and before that the application's Log folder.
                if (string.IsNullOrEmpty(pathFolderLogs))
                {
                    if (!string.IsNullOrEmpty(PathFileLog))
                    {
                        pathFolderLogs = PathFileLog;
                    }
                    else
                    {
                        pathFolderLogs = CARTELLA_LOG;
                    }

                }
                string s = "\t" + testo + Environment.NewLine;
                Console.WriteLine(testo);
                // On failure FileLogGenerato keeps its previous value, so it only ever points at a
                // file that was actually written.
                if (ClsGestoreFiles.ScriviFile(pathFolderLogs, NomeFileLog + ".txt", s, false, false, ref err) == false)
                {
                    return false;
                }
                FileLogGenerato = Path.Combine(pathFolderLogs, NomeFileLog + ".txt");
                return true;
            }
            catch (Exception exc)
            {
                // The exception text is appended to any message ScriviFile already put in err, so
                // neither is lost.
                err = err + exc.ToString();
                return false;
            }


        }

        /// <summary>
        /// Writes one progress line prefixed with the current time; write errors are ignored, so
        /// logging never stops processing.
        /// </summary>
        private void ScriviLogElaborazione(string testo)
        {
            string err = "";
            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") " + testo, "", out err);
        }

        /// <summary>
        /// Writes a framed block of five lines (separator, start, message, end, separator) for
        /// errors that stop the run; multi-line messages from the validation step end up inside the
        /// block.
        /// </summary>
        private void ScriviErroreConfigurazione(string testo)
        {
            string err = "";
            ScriviLog("****************************************************************************", "", out err);
            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system", "", out err);
            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system: " + testo, "", out err);
            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system terminata", "", out err);
            ScriviLog("****************************************************************************", "", out err);
        }

        /// <summary>
        /// Expects args[0] to be the path of the configuration XML. It returns false, after logging
        /// why, at the first failing stage: files, log folder, field checks, access, category or
        /// processing. It returns true only when Esecuzione succeeds.
        /// </summary>
        public bool ElaboraParametriInputAggiornaAttributiFS(string[] args, ClsStrutture.enumTipoProvenienzaLog provenienza)
        {
            // Resetting the log name, folder and timestamp here gives every run its own log file
            // and folder even when the same instance is reused.
            NomeFileLog = "";
            PathFileLog = "";
            strDataElaborazione = "";

            // At this point PathFileLog is empty, so this error and the ones up to the log folder
            // check are written under the application's Log folder.
            if (File.Exists(args[0]) == false)
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione file dei parametri di avvio batch aggiorna attributi da file system non esistente o non raggiungibile. File= '{0}'", args[0]));
                return false;
            }

            PARAMETRI ConfigurazioneInterfaccia = null;
            try
            {
                // A deserialization failure is caught and reported with the exception text, so a
                // malformed XML file does not escape as an exception.
                ConfigurazioneInterfaccia = (PARAMETRI)ClsUtilityXml.DeSerializeFromFile(args[0], typeof(PARAMETRI));

            }
            catch (Exception exc)
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione file dei parametri di avvio batch non corretto:'{0}', errore:'{1} ", args[0], exc.ToString()));
                return false;
            }
            // The log folder must already exist; only the timestamp subfolder below it is created
            // here.
            if (string.IsNullOrWhiteSpace(ConfigurazioneInterfaccia.CARTELLALOG) || !Directory.Exists(ConfigurazioneInterfaccia.CARTELLALOG))
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione cartella per il log non esistente o non raggiungiline. Cartella Log='{0}'", ConfigurazioneInterfaccia.CARTELLALOG));
                return false;
            }
            // This subfolder receives the log from here on and, later in Esecuzione, the processed
            // input files, so it must exist before any file is moved.
            PathFileLog = Path.Combine(ConfigurazioneInterfaccia.CARTELLALOG, strDataElaborazione);
            try { 
                 if(!Directory.Exists(PathFileLog))
                    Directory.CreateDirectory(PathFileLog);

            }
            catch 
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione cartella non è stata creata la cartella per il log . Cartella Log='{0}'", ConfigurazioneInterfaccia.CARTELLALOG));
                return false;
            }





            // Both the profile path and the existence of its file are checked before it is
            // deserialized, each with its own message.
            if (string.IsNullOrEmpty(ConfigurazioneInterfaccia.FILEPROFILO))
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione file dei parametri di avvio batch non corretto: manca file configurazione del profilo.  "));
                return false;
            }
            if (File.Exists(ConfigurazioneInterfaccia.FILEPROFILO) == false)
            {
                ScriviErroreConfigurazione(string.Format("File configurazione - Attenzione file dei parametri di avvio batch non corretto:  file configurazione del profilo non esistente o non raggiungibile.File:'{0}'", ConfigurazioneInterfaccia.FILEPROFILO));
                return false;
            }


            PARAMETRI_PROFILO ConfigurazioneProfilo = null;
            try
            {
                ConfigurazioneProfilo = (PARAMETRI_PROFILO)ClsUtilityXml.DeSerializeFromFile(ConfigurazioneInterfaccia.FILEPROFILO, typeof(PARAMETRI_PROFILO));

            }
            catch (Exception exc)
            {
                ScriviErroreConfigurazione("File profilo -Attenzione file dei parametri del profilo non corretto: " + exc.ToString());
                return false;
            }

            // The following checks do not stop at the first problem: each appends a line to err,
            // so one run reports every configuration and profile error together.
            string err = "";

            if (Directory.Exists(ConfigurazioneInterfaccia.CARTELLAINPUT) == false)
            {
                err = err + string.Format("IFile configurazione - l percorso della cartella di input: '{0}' non è esistente/raggiungibile.", ConfigurazioneInterfaccia.CARTELLAINPUT) + Environment.NewLine;
            }

            if (File.Exists(ConfigurazioneInterfaccia.FILEFITTIZIO) == false)
            {
                err = err + string.Format("File configurazione - Il percorso del file fittizzio: '{0}' non è esistente/raggiungibile.", ConfigurazioneInterfaccia.FILEFITTIZIO) + Environment.NewLine;
            }
            if (string.IsNullOrWhiteSpace(ConfigurazioneInterfaccia.UTENTE))
            {
                err = err + string.Format("File configurazione - Il nome utente non valorizzato.") + Environment.NewLine;
            }
            if (string.IsNullOrWhiteSpace(ConfigurazioneInterfaccia.CODICEDITTA))
            {
                err = err + string.Format("File configurazione - Il codice ditta non valorizzato.") + Environment.NewLine;
            }
            if (string.IsNullOrWhiteSpace(ConfigurazioneInterfaccia.RECORDMANCANTI))
            {
                err = err + string.Format("File configurazione - Il parametro RECORDMANCANTI non valorizzato.") + Environment.NewLine;
            }
            else if (ConfigurazioneInterfaccia.RECORDMANCANTI.Trim().ToLower() != "I".ToLower() && ConfigurazioneInterfaccia.RECORDMANCANTI.Trim().ToLower() != "S".ToLower())
            {
                err = err + string.Format("File configurazione - Il parametro RECORDMANCANTI non valorizzato correttamente, valori ammessi (I=Inserisci,S=scarta).") + Environment.NewLine;
            }

            if (string.IsNullOrWhiteSpace(ConfigurazioneInterfaccia.RECORDMULTIPLI))
            {
                err = err + string.Format("File configurazione - Il parametro RECORDMULTIPLI non valorizzato.") + Environment.NewLine;
            }
            else if (ConfigurazioneInterfaccia.RECORDMULTIPLI.Trim().ToLower() != "A".ToLower() && ConfigurazioneInterfaccia.RECORDMULTIPLI.Trim().ToLower() != "S".ToLower())
            {
                err = err + string.Format("File configurazione - Il parametro RECORDMULTIPLI non valorizzato correttamente, valori ammessi (A=aggiorna tutti i record della categoria,S=scarta il record).") + Environment.NewLine;
            }


            // The category code must be positive, because it is used later to load the category
            // and to search and create its documents.
            if (ConfigurazioneProfilo.CODCATEGORIA <= 0)
            {
                err = err + string.Format("File profilo -Il parametro codice categoria non valorizzato correttamente .") + Environment.NewLine;

            }
            // The separator must be a single non-blank character after trimming, because
            // ElaboraFile turns it into a char with char.Parse; a whitespace-only value such as a
            // lone tab is rejected by the blank check.
            if (string.IsNullOrWhiteSpace(ConfigurazioneProfilo.SEPARATORE))
            {
                err = err + string.Format("File profilo -Il parametro codice SEPARATORE  non valorizzato correttamente .") + Environment.NewLine;
            }
            else
            {
                if (ConfigurazioneProfilo.SEPARATORE.Trim().Length > 1)
                {
                    err = err + string.Format("File profilo -Il parametro codice SEPARATORE  non valorizzato correttamente(inserire un solo carattere) .") + Environment.NewLine;
                }

            }
            // Zero and one both mean processing starts at the first line, because ElaboraFile uses
            // Math.Max(0, RIGAINIZIO - 1).
            if (ConfigurazioneProfilo.RIGAINIZIO < 0)
            {
                err = err + string.Format("File profilo -Il parametro RIGAINIZIO non valorizzato correttamente .") + Environment.NewLine;
            }
            // Each attribute needs a non-negative field number, a column and a key flag S or N; at
            // least one item must be flagged S because the key attributes are what the document
            // search matches on.
            if (ConfigurazioneProfilo.LISTA_ATTRIBUTI == null || ConfigurazioneProfilo.LISTA_ATTRIBUTI.Length == 0)
            {
                err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI non valorizzato correttamente .") + Environment.NewLine;
            }
            else
            {
                // This flag is set by any item marked S, and the missing-key error is added once
                // after the loop rather than once per item.
                bool PkImpostata = false;
                foreach (PARAMETRI_PROFILOITEM item in ConfigurazioneProfilo.LISTA_ATTRIBUTI)
                {
                    if (item.ATTRIBUTO < 0)
                    {
                        err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI.ATTRIBUTO non valorizzato correttamente .") + Environment.NewLine;
                    }

                    if (string.IsNullOrWhiteSpace(item.COLONNA))
                    {
                        err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI.COLONNA non valorizzato correttamente .") + Environment.NewLine;
                    }
                    if (string.IsNullOrWhiteSpace(item.PK))
                    {
                        err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI.BK non valorizzato correttamente .") + Environment.NewLine;
                    }
                    else
                    {
                        if (item.PK.Trim().ToLower() != "S".ToLower() && item.PK.Trim().ToLower() != "N".ToLower())
                        {
                            err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI.BK non valorizzato correttamente .") + Environment.NewLine;
                        }
                        if(item.PK.Trim().ToLower() == "S".ToLower())
                        {
                            PkImpostata = true;
                        }
                    }



                }
                if(PkImpostata==false)
                {
                    err = err + string.Format("File profilo -Il parametro LISTA_ATTRIBUTI non valorizzato correttamente, nessuna chiave impostata .") + Environment.NewLine;
                }

            }


            // All collected errors are written as one framed block and the run stops before any
            // database access.
            if (string.IsNullOrWhiteSpace(err) == false)
            {
                ScriviErroreConfigurazione(err);
                return false;

            }



            bool Caricato = false;
            bool PasswordDecrypted = false;
            // When started as a profile batch, the run opens its own database connection and signs
            // in as the configured user with an empty password. Otherwise it relies on an existing
            // session and only requires its company to equal the configured one.
            if (provenienza == ClsStrutture.enumTipoProvenienzaLog.BatchProfilo)
            {
                if (ClsFramework.CreaConnessioneAlDb(true) == false)
                {
                    ScriviErroreConfigurazione("File di configurazione per l'accesso al database non valido.");
                    return false;
                }


                // Caricato and PasswordDecrypted receive the login outcome; PasswordDecrypted is
                // passed on by ref to ImpostaDatiLogin.
                if (ClsSecurity.ValidaLoginBusinessFile(ConfigurazioneInterfaccia.UTENTE, "", ConfigurazioneInterfaccia.CODICEDITTA, out Caricato, false, false, provenienza, ref PasswordDecrypted) == false)
                {
                    ScriviErroreConfigurazione("Utente non abilitato. ");
                    return false;
                }
                if (ClsSecurity.ImpostaDatiLogin(ConfigurazioneInterfaccia.UTENTE, "", ConfigurazioneInterfaccia.CODICEDITTA, false, provenienza, ref PasswordDecrypted) == false)
                {
                    ScriviErroreConfigurazione("Accesso a Business File negato. ");
                    return false;
                }

            }
            else
            {
                // The comparison is exact and case-sensitive, so codes that differ only in case or
                // surrounding spaces are treated as different companies.
                if (ClsFramework.CodiceDitta != ConfigurazioneInterfaccia.CODICEDITTA)
                {

                    ScriviErroreConfigurazione(string.Format("Attenzione ditta corrente ('{0}') e ditta nel file di configurazine non coincidenti. ('{1}')", ClsFramework.CodiceDitta, ConfigurazioneInterfaccia.CODICEDITTA));
                    return false;
                }

            }



            ClsCategoria categoriaCorrente = new ClsCategoria(this);
            // Loads the category header and its field list (CorpoCAT), which the attribute check
            // below and all document operations depend on.
            categoriaCorrente.ValorizzaClasseCategoriaByCodice(ConfigurazioneProfilo.CODCATEGORIA);
            if (categoriaCorrente == null)
            {
                ScriviErroreConfigurazione(string.Format("File profilo -Attenzione file dei parametri del profilo non corretto codice categoria '{0}' non valido  ", ConfigurazioneProfilo.CODCATEGORIA));
                return false;
            }
            // Every profile attribute must be a field of the category, otherwise the run stops
            // before any input file is read or moved.
            foreach (PARAMETRI_PROFILOITEM item in ConfigurazioneProfilo.LISTA_ATTRIBUTI)
            {
                if (categoriaCorrente.CorpoCAT.Find(x => x.NumCampo == item.ATTRIBUTO) == null)
                {
                    ScriviErroreConfigurazione(string.Format("File profilo -Attenzione file dei parametri del profilo non corretto codice attributo '{0}' non valido  ", item.ATTRIBUTO));
                    return false;
                }
            }


            // Returns false when Esecuzione reports that any file had errors, even though the
            // other files were processed.
            if (Esecuzione(ConfigurazioneProfilo, ConfigurazioneInterfaccia, categoriaCorrente) == false)
                return false;
       
            return true;
        }

        /// <summary>
        /// Converts spreadsheet-style column letters to a 1-based number, base 26 with A=1. For
        /// example "AB": B adds 2*1, then A adds 1*26, giving 28. The arithmetic assumes uppercase
        /// letters A to Z, and an empty string gives 0.
        /// </summary>
        public static int GetColumnNumber(string name)
        {
            int number = 0;
            int pow = 1;
            // Walks from the rightmost letter, multiplying the weight by 26 at each step, as with
            // digits in a positional number system.
            for (int i = name.Length - 1; i >= 0; i--)
            {
                number += (name[i] - 'A' + 1) * pow;
                pow *= 26;
            }
            return number;
        }

        private bool Esecuzione(PARAMETRI_PROFILO profilo, PARAMETRI configurazione, ClsCategoria categoriaCorrente)
        {
            string errLog = "";
            try
            {
                bool InserisciNuovo = false;
                if(configurazione.RECORDMANCANTI.Trim().ToLower()== "I".ToLower())
                {
                    InserisciNuovo = true;
                }
                bool RicercaMultiplsAggiorna = false;
                if (configurazione.RECORDMULTIPLI.Trim().ToLower() == "A".ToLower())
                {
                    RicercaMultiplsAggiorna = true;
                }




                // Only files directly in the input folder are taken, not those in subfolders.
                string[] files = Directory.GetFiles(configurazione.CARTELLAINPUT);
                if (files.Length == 0)
                {
                    ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system. Nessun file da elaborare in: '" + configurazione.CARTELLAINPUT + "'", "", out errLog);
                    return false;
                }

                bool ok = true;
                // A failing file only clears ok; the loop goes on with the remaining files.
                foreach (string file in files)
                {
                    if (ElaboraFile(file, profilo, categoriaCorrente, configurazione.FILEFITTIZIO, InserisciNuovo, RicercaMultiplsAggiorna) == false)
                    {
                        ok = false;
                    }
                    // Each file is moved into the run's timestamp folder whether it succeeded or
                    // not, so it is not picked up again by a later run. An exception from the move
                    // reaches the catch below, and the files not yet processed stay in the input
                    // folder.
                    string sn = Path.Combine(Path.Combine(configurazione.CARTELLALOG, strDataElaborazione), Path.GetFileName(file));
                    File.Move(file, sn);
                }

                return ok;

            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "Esecuzione");
                ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system. Errore: " + exc.ToString(), "", out errLog);
                return false;
            }




        }

        /// <summary>
        /// Reads all lines of one file and turns each non-empty line from the start row onward into
        /// a list of attributes. Complete lines go to ElaboraDocumento, and the file's insert,
        /// update and error counts are logged. It returns false if the file cannot be read, any
        /// error was counted, or an exception occurs.
        /// </summary>
        private bool ElaboraFile(string pathFile, PARAMETRI_PROFILO profilo, ClsCategoria categoriaCorrente, string PathFileFittizzio, bool bInserisciNuovo, bool bRicercaMultiplaAggiorna)
        {
            string errLog = "";
            try
            {
                ScriviLogElaborazione(string.Format("Inizio elaborazione file '{0}'", pathFile));

                int DocumentiInseriti = 0;
                int DocumentiAggiornati = 0;
                int DocumentiErrore = 0;


                string[] righeFile = null;
                    try
                    {
                        righeFile = File.ReadAllLines(pathFile);
                    }
                    catch 
                    {
                        ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system. Errore: non è stato possibile leggere il file: " + pathFile + "'", "", out errLog);
                        return false;
                    }


                // The 1-based start row becomes a 0-based index: RIGAINIZIO 2 starts at index 1,
                // skipping one header line.
                for (int riga = Math.Max(0, profilo.RIGAINIZIO - 1); riga < righeFile.Length; riga++)
                {
                    List<Attributo> lstAttr = new List<Attributo>();
                    if (!string.IsNullOrEmpty(righeFile[riga]))
                    {
                        bool ok = true;
                        // The split keeps empty fields, so consecutive separators still keep
                        // columns aligned, and an empty value reaches ControllaValori as an empty
                        // string.
                        string[] splittedText = righeFile[riga].Split(char.Parse(profilo.SEPARATORE.Trim()));
                        foreach (PARAMETRI_PROFILOITEM item in profilo.LISTA_ATTRIBUTI)
                        {
                            Attributo att = new Attributo();
                            att.numeroCampo = item.ATTRIBUTO;
                            att.KeyCampo = (item.PK.Trim().ToLower() == "S".ToLower());
                            // The column letter gives a 0-based index into the split line; for
                            // example column "C" reads splittedText[2].
                            int col = GetColumnNumber(item.COLONNA) - 1;
                            // A line with too few columns counts one error for each missing
                            // column, and it is not sent on to search or save.
                            if (col > splittedText.Length - 1)
                            {
                                ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system. Errore: riga non valida. Riga: '" + righeFile[riga] + "'", "", out errLog);
                                ok = false;
                                DocumentiErrore++;
                            }
                            else
                            {
                                att.valoreCampo = splittedText[col];
                                lstAttr.Add(att);
                            }
                        }
                        // A new attribute list is built for every line, so values from one line
                        // never carry over to the next.
                        if (ok == true)
                            ElaboraDocumento(righeFile[riga], lstAttr, categoriaCorrente, PathFileFittizzio, bInserisciNuovo, bRicercaMultiplaAggiorna, ref DocumentiInseriti, ref DocumentiAggiornati, ref DocumentiErrore);
                    }
                }
                // The counters include every line of the file, and any error makes the whole file
                // report failure, which Esecuzione then passes on.
                ScriviLogElaborazione(string.Format("Fine elaborazione file '{0}'. Documenti inseriti: '{1}', documenti Aggiornati: {2}, Documenti con errori: {3} ", pathFile, DocumentiInseriti, DocumentiAggiornati, DocumentiErrore));
                if (DocumentiErrore > 0)
                    return false;
                return true;
            }
            catch (Exception exc)
            {
                ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione aggiorna attributi da file system. Errore: " + exc.ToString(), "", out errLog);
                return false;
            }

        }

        /// <summary>
        /// Handles one line: it validates the values, searches for documents matching the key
        /// attributes, and then updates them, inserts a new document, or counts an error. Outcomes
        /// are reported through the ref counters. The return value is false only on validation,
        /// search or ambiguous-match failure, or an exception, and ElaboraFile does not read it.
        /// </summary>
        private bool ElaboraDocumento(string Riga, List<Attributo> lstAttr, ClsCategoria categoriaCorrente, string PathFileFittizzio, bool bInserisciNuovo, bool bRicercaMultiplaAggiorna,
            ref int DocumentiInseriti, ref int DocumentiAggiornati, ref int DocumentiErrore)
        {
            try
            {
                DataTable dtDocumenti = new DataTable();



                string Log = "";
                // Must run before the search: ControllaValori fills in defaults, replaces
                // characters, and sets each attribute's field name and type, and the query below
                // receives the same list.
                if (!ControllaValori(categoriaCorrente.TestataCAT.Codice.Value, categoriaCorrente.TestataCAT.Descrizione, lstAttr, ref Log))
                {
                    ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Aggiornamento dati non effettuato. {1} ", Riga, Log));
                    DocumentiErrore++;
                    return false;
                }

                // Called with document id 0 and flag true, as a search; this code treats the
                // returned rows as the matching documents and reads each one's id from the idcampo
                // column.
                if (!QueryCustom.AttributiDocumentoCSV(ClsFramework.CodiceDitta, ClsFramework.Login, categoriaCorrente.TestataCAT.Descrizione, categoriaCorrente.TestataCAT.Codice.Value, 0, lstAttr, true, ref dtDocumenti, ref Log))
                {
                    ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Aggiornamento dati non effettuato. {1} ", Riga, Log));
                    DocumentiErrore++;
                    return false;
                }
                // A null table and an empty table are both treated as no match.
                if (dtDocumenti != null && dtDocumenti.Rows.Count > 0)
                {
                    // A single match is always updated. Several matches are updated only when
                    // RECORDMULTIPLI is A, and each updated row counts separately, so one line can
                    // add several updates.
                    if (dtDocumenti.Rows.Count == 1 || bRicercaMultiplaAggiorna)
                    {
                        foreach (DataRow item in dtDocumenti.Rows)
                        {
                            if (AggiornaValori(categoriaCorrente.TestataCAT.Codice.Value, categoriaCorrente.TestataCAT.Descrizione, (int)item["idcampo"], lstAttr, ref Log) == false)
                            {
                                ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Aggiornamento dati non effettuato. {1} ", Riga, Log));
                                DocumentiErrore++;

                            }
                            else
                            {
                                DocumentiAggiornati++;
                            }
                        }

                    }
                    else
                    {
                        // With several matches and no permission to update all, none of them is
                        // touched and every match counts as an error.
                        ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. La ricerca ha restituito più di un documento. Aggiornamento non effettuato. ", Riga));
                        DocumentiErrore += dtDocumenti.Rows.Count;
                        return false;
                    }

                }
                else
                {
                    // With no match, a new document is created only when RECORDMANCANTI is I;
                    // otherwise the line counts as one error.
                    if (bInserisciNuovo)
                    {
                        // Id 0 gives a new document of the category, whose content is the
                        // configured placeholder file; MantieniFileOriginale is set so the
                        // placeholder file is kept.
                        ClsDocumento nuovo = ClsDocumento.GetDocumentoById(categoriaCorrente.TestataCAT.Codice.Value, 0, false);
                        nuovo.PathCompletoFileDowload = PathFileFittizzio;
                        nuovo.PathCompletoFile = PathFileFittizzio;
                        nuovo.LoadStreamFromfile(PathFileFittizzio, false);
                        nuovo.SetNomeFile(Path.GetFileName(PathFileFittizzio));
                        nuovo.MantieniFileOriginale = true;


                        foreach (Attributo item in lstAttr)
                        {
                            // The field lookup relies on the earlier check that every profile
                            // attribute exists in the category's field list.
                            ValoriCorpoDocumento val = nuovo.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == item.numeroCampo);
                            val.Valore = item.valoreCampo;
                            // For fields of type V the value is rewritten with a decimal comma, so
                            // "12.5" is stored as "12,5".
                            if (val.CorpoCat.Tipo == "V")
                            {
                                val.Valore = item.valoreCampo.Replace(".", ",");
                            }

                        }
                        try
                        { 
                        // The current message mode is saved and set to Nulla for the duration of
                        // the save, then restored after it.
                        ClsStrutture.enumMessaggeType TipoMessBack = ClsException.TipoMessaggio;
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Nulla;

                        string errLogInsert = "";
                            // FormattaData is turned off only for this save, and the finally block
                            // switches it back on even when the save throws.
                            EntityDinamica.FormattaData = false;
                            if (!nuovo.SalvaDocumento(out errLogInsert))
                            {

                            DocumentiErrore++;
                            // The most recent entry in ClsException's error list is added to the
                            // save's own message so the log shows the underlying cause.
                            if (ClsException.lstErrore.Count > 0)
                            {
                                errLogInsert += ClsException.lstErrore[ClsException.lstErrore.Count - 1].Descrizione;
                            }
                            ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Errore al salvataggio del nuovo documento. Errore '{1}", Riga, errLogInsert));
                        }
                        else
                        {
                            DocumentiInseriti++;
                        }
                        ClsException.TipoMessaggio = TipoMessBack;
                        }
                        catch (Exception ex) {
                            // An exception during the save is logged here but does not change any
                            // counter.
                            ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Errore al salvataggio del nuovo documento: '{1}'", Riga, ex.ToString()));

                        }
                        finally
                        {
                            EntityDinamica.FormattaData = true;


                        }
                    }
                    else
                    {
                        DocumentiErrore++;
                        ScriviLogElaborazione(string.Format("Elaborazione riga '{0}'. Documento non trovato. ", Riga));
                    }
                }

                // Reached after updates, inserts and counted errors alike; the counters, not this
                // value, carry the outcome.
                return true;
            }
            catch (Exception exc)
            {
                ScriviLogElaborazione("Esecuzione aggiorna attributi da file system. Errore: " + exc.ToString());
                return false;
            }


        }

        /// <summary>
        /// Loads field metadata for the category and checks each attribute against it, stopping at
        /// the first problem with the reason appended to Log. It also rewrites attribute values in
        /// place (defaults, pipe replacement) and records each field's name and type for the later
        /// query and save.
        /// </summary>
        private bool ControllaValori(int codCategoria, string strCategoria, List<Attributo> lstAttr, ref string Log)
        {
            try
            {
                DataTable dtDocumenti = new DataTable();
                // The metadata table must provide NumCampo, Tipo, Nome, Lunghezza (Int16),
                // Obbligatorio, DescrzioneCampo, CampoDiSistema and ValDefault columns; a missing
                // column or a different type throws and is reported by the catch below.
                if (!QueryCustom.GetInfoDocumentoCSV(ClsFramework.CodiceDitta, codCategoria, lstAttr, ref dtDocumenti, ref Log))
                {
                    return false;
                }

                // Attributes are checked in profile order, and those before a failing one may
                // already have been modified.
                foreach (Attributo item in lstAttr)
                {
                    // Filtraggio Campi
                    var filterRow = from row in dtDocumenti.AsEnumerable()
                                    where System.Convert.ToInt32(row["NumCampo"]) == item.numeroCampo
                                    select row;
                    DataRow[] rows = filterRow.ToList().ToArray<DataRow>();
                    if (rows.Count() == 0)
                    {
                        Log = Log + string.Format("Il campo '{0}' non non è stato trovato", item.numeroCampo.ToString());
                        return false;
                    }
                    // If several metadata rows share a field number, only the first is used.
                    string tipo = (string)rows[0]["Tipo"];

                    string nomeCampo = (string)rows[0]["Nome"];
                    Int16 Lunghezza = (Int16)rows[0]["Lunghezza"];
                    bool Obbligatorio = false;
                    if (((string)rows[0]["Obbligatorio"]).ToLower().Trim() == "S".ToLower())
                        Obbligatorio = true;
                    string DescrizioneCampo = (string)rows[0]["DescrzioneCampo"];
                    bool SistemaNoModifica = false;
                    if (((string)rows[0]["CampoDiSistema"]).ToLower().Trim() == "S".ToLower())
                        SistemaNoModifica = true;
                    string ValDefault = (string)rows[0]["ValDefault"];




                    // The length limit applies to the raw value before any default is filled in,
                    // and it is skipped for floating-point and date fields. For example, with a
                    // length of 5, "123456" is rejected for a text or integer field.
                    if (item.valoreCampo.Length > Lunghezza && !tipo.Equals(Tipo.GetVirgolaMobile()) && !tipo.Equals(Tipo.GetData()))
                    {
                        Log = Log + string.Format("Il campo '{0}' non può avere un numero di caratteri\\cifre superiore a '{1}'", DescrizioneCampo, Lunghezza.ToString());
                        return false;
                    }
                    // System fields cannot be changed from a file, except the field named
                    // BarcodeNTSP (compared case-insensitively after trimming).
                    if (SistemaNoModifica && nomeCampo.ToLower().Trim() != "BarcodeNTSP".ToLower())
                    {
                        Log = Log + string.Format("Il campo '{0}' non può essere modificato perchè è un campo di sistema.", DescrizioneCampo);
                        return false;
                    }
                    // The required check runs before defaults are applied, so an empty value for a
                    // required field fails even when the field has a default.
                    if (Obbligatorio && !SistemaNoModifica)
                    {
                        if (item.valoreCampo == string.Empty)
                        {
                            Log = Log + string.Format("Il campo '{0}'  deve essere valorizzato. ", DescrizioneCampo);
                            return false;
                        }
                    }
                    // For integer, floating-point and date fields, an empty value is replaced by
                    // the field's default, and the result must then convert with the current
                    // culture; a failed conversion rejects the line.
                    if (tipo.Equals(Tipo.GetIntero()))
                    {
                        try
                        {
                            if (string.IsNullOrEmpty(item.valoreCampo))
                            {
                                item.valoreCampo = ValDefault;
                            }
                            int intero = System.Convert.ToInt32(item.valoreCampo);
                        }
                        catch
                        {
                            Log = Log + string.Format("Il campo '{0}' necessita di valori numerici.", DescrizioneCampo);
                            return false;
                        }
                    }
                    if (tipo.Equals(Tipo.GetVirgolaMobile()))
                    {
                        try
                        {
                            if (string.IsNullOrEmpty(item.valoreCampo))
                            {
                                item.valoreCampo = ValDefault;
                            }
                            decimal d = System.Convert.ToDecimal(item.valoreCampo);
                        }
                        catch
                        {
                            Log = Log + string.Format("Il campo '{0}' necessita di valori numerici.", DescrizioneCampo);
                            return false;
                        }
                    }
                    if (tipo.Equals(Tipo.GetData()))
                    {
                        try
                        {
                            if (string.IsNullOrEmpty(item.valoreCampo))
                            {
                                item.valoreCampo = ValDefault;
                            }
                            DateTime data = System.Convert.ToDateTime(item.valoreCampo);
                        }
                        catch
                        {
                            Log = Log + string.Format("Il campo '{0}' necessita di valori di tipo data.", DescrizioneCampo);
                            return false;
                        }
                    }
                    // Pipe characters in text values are replaced with "!" before the value is
                    // used in the query or saved.
                    if (tipo.Equals(Tipo.GetAlfanumerico()))
                    {
                        item.valoreCampo = item.valoreCampo.Replace("|", "!");
                    }
                    // Field name and type are recorded only for attributes that passed every
                    // check, and the search and update use them.
                    item.nomeCampo = nomeCampo;
                    item.TipoCampo = tipo;
                }

                return true;
            }
            catch (Exception exc)
            {
                Log = Log + "Esecuzione aggiorna attributi da file system. Errore: " + exc.ToString();
                return false;
            }



        }

        /// <summary>
        /// Updates one document's attributes by calling AttributiDocumentoCSV with the document id
        /// and the flag false. It returns false with the reason in Log when the call fails or
        /// throws.
        /// </summary>
        private bool AggiornaValori(int codCategoria, string strCategoria, int idDocumento, List<Attributo> lstAttr, ref string Log)
        {
            try
            {
                DataTable dtDocumenti = new DataTable();

                // Passes the same attribute list ControllaValori already normalized, so the stored
                // values are the checked ones.
                if (!QueryCustom.AttributiDocumentoCSV(ClsFramework.CodiceDitta, ClsFramework.Login, strCategoria, codCategoria, idDocumento, lstAttr, false, ref dtDocumenti, ref Log))
                {
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                Log = Log + "Esecuzione aggiorna attributi da file system. Errore: " + exc.ToString();
                return false;
            }

        }

    }

}
