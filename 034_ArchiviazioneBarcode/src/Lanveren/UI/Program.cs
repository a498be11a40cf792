/*
 * Starts a barcode document-archiving program in one of two modes, chosen by whether any
 * command-line arguments are present. With no arguments it opens a database connection, shows a
 * login form, checks the barcode licence and runs the main archiving form. With arguments it runs
 * as a batch. Its parameters come either from an XML file deserialized into parametri_barcode or
 * from legacy positional arguments, and both routes end in EsecuzioneBatch, which logs in through
 * the SDK, checks module rights and calls ArchConBarcode. Batch startup errors build up in a
 * string that begins with a dated header and is written to a dated log file. A ProcessExit handler
 * releases the user's module usage and logs the close, reading the static flag that the batch
 * branch sets.
 */
using System;
using System.Linq;
using System.IO;
using System.Windows.Forms;
using Login;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject;
using BusinessFile.ArchiviazioneBarcode;

namespace Lanveren.UI
{
    static class Program
    {
        /// <summary>
        /// Set to true only in the batch branch, right after the argument check, so any batch exit
        /// from then on is reported as scheduled by the ProcessExit handler; interactive runs leave
        /// it at its default of false.
        /// </summary>
        static bool bFromSchedulazione;
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            // Subscribing before anything else means the cleanup handler is registered even on the
            // early returns below, such as a failed database connection or a cancelled login.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);

            try
            {

                ClsIntegrazioneSdk objSdk = new ClsIntegrazioneSdk();
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                string msgErrore = "";
                // The message type starts as Gui for both modes; batch runs switch it to Batch
                // only inside EsecuzioneBatch, after their arguments have been validated.
                ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.Gui;

                // Runs before the mode is chosen, so a batch start with bad configuration is also
                // reported through GestException rather than the startup log file.
                if (!ClsFramework.CreaConnessioneAlDb(true))
                {
                    ClsException.GestException("File di configurazione per l'accesso al database non valido.", enumErrorType.Critical, "Main");
                    Application.Exit();
                    return;
                }

                #region Esecuzione FORM
                if (args == null || args.Length == 0)
                {
                    // The login form blocks until it closes; the program stops here unless the
                    // form reports that the program should be activated.
                    if (!IstanziaFormLogin())
                        return;

                    //licenza
                    if (!LicenzaBarcodeValida(false, objSdk))
                        return;


                    Application.Run(new ArchiviazioneBarcode.fmArchiviazioneConBarcode(objSdk));
                }
                #endregion

                #region Esecuzione BATCH
                else
                {
                    bFromSchedulazione = true;
                    string logErrori = "";
                    // The header built here is the start of every batch error text; each later
                    // failure appends its message to it before the log is written.
                    InizializzaLogErroriLancioApplicazione(ref logErrori);
                    string firstArgomento = args[0];
                    bool bParametriAvvioBatchDaFileXml = false;
                    // Only the extension picks the mode, compared without case after trimming, so
                    // "Param.XML " selects the XML route and any other first argument falls to the
                    // positional route.
                    if (Path.GetExtension(firstArgomento.Trim()).ToLower() == ".xml")
                        bParametriAvvioBatchDaFileXml = true;

                    #region lancio batch da file xml
                    if (bParametriAvvioBatchDaFileXml)
                    {
                        if (!File.Exists(args[0]))
                        {
                            logErrori += "Attenzione file dei parametri di avvio batch archiviazione tramite barcode non esistente o non raggiungibile";
                            ScriviLogErroriStartBatch(logErrori);
                            return;
                        }

                        parametri_barcode paramAvvio = null;
                        try
                        {
                            // Any deserialization exception is logged with its full text and the
                            // run ends without archiving.
                            paramAvvio = (parametri_barcode)ClsUtilityXml.DeSerializeFromFile(args[0], typeof(parametri_barcode));
                        }
                        catch (Exception ex)
                        {
                            logErrori += "Attenzione file dei parametri di avvio batch non corretto: " + ex.ToString();
                            ScriviLogErroriStartBatch(logErrori);
                            return;
                        }
                        // Besides checking folders and flags, validation fills in defaults for the
                        // email and first-page fields, so the ToUpper calls below do not meet null
                        // values there.
                        if (!ValidaArgomentiBatch(paramAvvio, ref msgErrore))
                        {
                            logErrori += msgErrore;
                            ScriviLogErroriStartBatch(logErrori);
                            return;
                        }
                        // Each S/N field becomes a bool by a case-insensitive comparison with "S";
                        // the password is empty on this route, and logErrori is passed by value so
                        // login errors are appended to a copy that already holds the header.
                        if (!EsecuzioneBatch(objSdk, paramAvvio.utente, "", paramAvvio.cod_ditta, paramAvvio.spezza_file.ToUpper() == "S",
                                            paramAvvio.archivia_file.ToUpper() == "S", paramAvvio.opzione_arch_se_file_presente, paramAvvio.barcode_generici.ToUpper() == "S",
                                            paramAvvio.barcode_personalizzati.ToUpper() == "S", paramAvvio.salta_pagina_bianca.ToUpper() == "S",
                                            paramAvvio.invio_email_probl_arch.ToUpper() == "S",
                                            paramAvvio.cartella_input, paramAvvio.cartella_di_lavoro, paramAvvio.associazione_multicategoria.ToUpper() == "S",
                                            paramAvvio.elimina_prima_pagina_pdf.ToUpper() == "S",
                                            logErrori, ref msgErrore))
                            return;
                    }
                    #endregion

                    #region lancio batch old, tramite parametri su riga di comando
                    else
                    {
                        // Positional layout as used below: 0 user, 1 password, 2 company code, 3
                        // working folder, 4 split flag, 5 input folder, 6 archive flag, 7
                        // alternative input folder, 8 existing-file option, 9 generic barcodes, 10
                        // custom barcodes, 11 optional first-page removal.
                        if (!ValidaArgomentiBatchOld_TramiteLineaDiComando(ref args, ref msgErrore))
                        {
                            logErrori += msgErrore;
                            ScriviLogErroriStartBatch(logErrori);
                            return;
                        }
                        bool bEliminaPrimaPaginaPDF = false;
                        // The twelfth argument is optional; a value that is not numeric is
                        // swallowed and leaves the option off.
                        if (args.Length > 11)
                        {
                            try
                            { bEliminaPrimaPaginaPDF = Convert.ToInt32(args[11]) == 1; }
                            catch (Exception) { }
                        }

                        // The input folder in args[5] takes precedence; args[7] is used only when
                        // args[5] is empty.
                        string pathInputOld = args[5];
                        string pathInputNew = args[7];
                        string pathInput = pathInputOld;
                        if (String.IsNullOrEmpty(pathInputOld))
                            pathInput = pathInputNew;

                        // Values outside 0 to 2 keep the NON_ARCHIVIARE default, so for example 5
                        // archives nothing when the file is already present.
                        opzioniArchSeFilePresente opzioneSeFilePresente = opzioniArchSeFilePresente.NON_ARCHIVIARE;
                        switch (Convert.ToInt32(args[8]))
                        {
                            case 0: opzioneSeFilePresente = opzioniArchSeFilePresente.NON_ARCHIVIARE; break;
                            case 1: opzioneSeFilePresente = opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE; break;
                            case 2: opzioneSeFilePresente = opzioniArchSeFilePresente.AGGIUNGI_FILE; break;

                        }

                        // This route always passes false for blank-page skipping, email sending
                        // and multi-category association, and its return value is not checked.
                        EsecuzioneBatch(objSdk, args[0], args[1], args[2], Convert.ToInt32(args[4]) == 1, Convert.ToInt32(args[6]) == 1, opzioneSeFilePresente, Convert.ToInt32(args[9]) == 1, Convert.ToInt32(args[10]) == 1, false, false, pathInput, args[3], false, bEliminaPrimaPaginaPDF, logErrori, ref msgErrore);
                    }
                    #endregion

                }
                #endregion

            }
            catch (Exception ex)
            {
                // Any exception not handled further down, in either mode, ends up here as a
                // critical error.
                ClsException.GestException(ex.ToString(), enumErrorType.Critical, "Main");
            }
        }

        /// <summary>
        /// Runs on process exit in both modes: it releases the modules held by the user and writes
        /// a close entry marked with the batch flag.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsSecurity.EliminaImpegnoModuliUtente();
            ArchConBarcode.InsertLogChiudi(bFromSchedulazione);
        }

        /// <summary>
        /// bBatch chooses where a refusal goes: batch writes a new log file with its own header,
        /// the interactive path raises a critical error; both return false so the caller stops.
        /// </summary>
        private static bool LicenzaBarcodeValida(bool bBatch, ClsIntegrazioneSdk objSdk)
        {
            bool bAbilInfoLicenze = true;
            if (!objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ArchBarcode, null, bAbilInfoLicenze))
            {
                string msg = "Utente non abilitato all'acquisizione documenti tramite barcode";
                if (bBatch)
                {
                    string logErrori = "";
                    InizializzaLogErroriLancioApplicazione(ref logErrori);
                    logErrori += msg;
                    ScriviLogErroriStartBatch(logErrori);
                }
                else
                    ClsException.GestException(msg, enumErrorType.Critical, "LicenzaBarcodeValida");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Assigns rather than appends, so any earlier content is discarded; the result is the
        /// title line, then "Data: " with the extended date, followed by two newlines that leave a
        /// blank line before the first error.
        /// </summary>
        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori)
        {
            logErrori = "LOG ACQUISIZIONE BARCODE ELABORAZIONE BATCH" + Environment.NewLine;
            string dataEstesa = "", giornoSettimana = "";
            ClsIntegrazioneSdk.GetDataEstesa(ref dataEstesa, ref giornoSettimana);

            logErrori += "Data: " + dataEstesa + string.Concat(Enumerable.Repeat(Environment.NewLine, 2).ToArray());
        }

        /// <summary>
        /// The file name is "ErroriStartBatch_" plus the formatted system date plus ".txt", inside
        /// the log folder under the application path; if the write reports an error, that message
        /// is raised as critical.
        /// </summary>
        private static void ScriviLogErroriStartBatch(string logErrori)
        {
            string msgErrore = "";
            ClsIntegrazioneSdk.ScriviFile(Path.Combine(ClsIntegrazioneSdk.PathApplicazione, ClsIntegrazioneSdk.GetCartellaLog), "ErroriStartBatch_" + ClsIntegrazioneSdk.GetDataSistemaFormattata()
                                                        + ".txt", logErrori, false, ref msgErrore);
            if (msgErrore.Trim() != "")
                ClsException.GestException(msgErrore, enumErrorType.Critical, "ScriviLogErroriStartBatch");
        }

        /// <summary>
        /// Collects every problem, each on a new line, instead of stopping at the first one, and
        /// returns false if any were found; a null S/N field makes ToUpper throw, and the exception
        /// text becomes the message.
        /// </summary>
        private static bool ValidaArgomentiBatch(parametri_barcode paramAvvio, ref string msgErrore)
        {
            try
            {
                msgErrore = "";
                if (!Directory.Exists(paramAvvio.cartella_input))
                {
                    msgErrore += Environment.NewLine + "Il percorso della cartella di input (nel file dei parametri di avvio batch): '" + paramAvvio.cartella_input + "' non è esistente/raggiungibile";
                }

                if (!Directory.Exists(paramAvvio.cartella_di_lavoro))
                {
                    msgErrore += Environment.NewLine + "Il percorso della cartella di lavoro (nel file dei parametri di avvio batch): '" + paramAvvio.cartella_di_lavoro + "' non è esistente/raggiungibile";
                }

                if (paramAvvio.spezza_file.ToUpper() != "S" && paramAvvio.spezza_file.ToUpper() != "N")
                {
                    msgErrore += Environment.NewLine + "Il parametro di spezza file (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli";
                }

                if (paramAvvio.archivia_file.ToUpper() != "S" && paramAvvio.archivia_file.ToUpper() != "N")
                {
                    msgErrore += Environment.NewLine + "Il parametro di archiviazione file (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli";
                }

                if (paramAvvio.barcode_generici.ToUpper() != "S" && paramAvvio.barcode_generici.ToUpper() != "N")
                {
                    msgErrore += Environment.NewLine + "Il parametro barcode generici (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli";
                }


                if (paramAvvio.barcode_personalizzati.ToUpper() != "S" && paramAvvio.barcode_personalizzati.ToUpper() != "N")
                {
                    msgErrore += Environment.NewLine + "Il parametro barcode personalizzati (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli";
                }

                if (paramAvvio.salta_pagina_bianca.ToUpper() != "S" && paramAvvio.salta_pagina_bianca.ToUpper() != "N")
                {
                    msgErrore += Environment.NewLine + "Il parametro salta pagina bianca (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli";
                }

                // Generic and custom barcodes exclude each other; both set to S is an error, while
                // both set to N is allowed.
                if (paramAvvio.barcode_generici.ToUpper() == "S" && paramAvvio.barcode_personalizzati.ToUpper() == "S")
                {
                    msgErrore += Environment.NewLine + "Il flag barcode generici e quello dei barcode personalizzati sono mutuamente esclusivi; solo uno dei 2 può avere il valore S";
                }
                // Any value other than N, including null, becomes "S", so "n" keeps emails off and
                // "x" turns them on; the change is written back into paramAvvio for the caller.
                if (paramAvvio.invio_email_probl_arch == null || paramAvvio.invio_email_probl_arch.ToUpper() != "N")
                {
                    paramAvvio.invio_email_probl_arch = "S";
                }
                // Only null is defaulted here; other values pass through and are compared with "S"
                // by the caller.
                if (paramAvvio.elimina_prima_pagina_pdf == null)
                {
                    paramAvvio.elimina_prima_pagina_pdf = "N";
                }
                if (msgErrore != "")
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// More than twelve arguments are rejected at once; fewer than eleven make the indexing
        /// throw, and the exception text comes back as the error.
        /// </summary>
        private static bool ValidaArgomentiBatchOld_TramiteLineaDiComando(ref string[] args, ref string msgErrore)
        {
            try
            {
                msgErrore = "";
                if (args.Length > 12)
                {
                    msgErrore += Environment.NewLine + "Numero di parametri da riga di comando per esecuzione batch non corretto";
                    return false;
                }

                // Straight and typographic double quotes are removed and written back into the
                // array, so the caller later uses the cleaned folder path.
                args[3] = args[3].Replace("\"", "").Replace("”", "").Replace("“", "");
                if (!Directory.Exists(args[3]))
                {
                    msgErrore += Environment.NewLine + "Il quarto parametro, la cartella di lavoro " + args[3] + " non è esistente/raggiungibile";
                }

                int i;
                // If the parse fails, i stays 0, so the derived flag below is false.
                if (!int.TryParse(args[4], out i))
                {
                    msgErrore += Environment.NewLine + "Il quinto parametro deve essere numerico";
                }
                // When args[4] is exactly 1, the numeric check on args[6] is skipped.
                bool bArchiviazioneBarcodeGenerici = i == 1;

                // Cleaned the same way as the working folder, and also written back for the
                // caller.
                args[5] = args[5].Replace("\"", "").Replace("”", "").Replace("“", "");
                if (!Directory.Exists(args[5]))
                {
                    msgErrore += Environment.NewLine + "Il sesto parametro, la cartella di input " + args[5] + " non è esistente/raggiungibile";
                }

                int j;
                if (!bArchiviazioneBarcodeGenerici && !int.TryParse(args[6], out j))
                {
                    msgErrore += Environment.NewLine + "Il settimo parametro deve essere numerico";
                }

                int k;
                // args[8] must be numeric because the caller converts it to choose the
                // existing-file option.
                if (!int.TryParse(args[8], out k))
                {
                    msgErrore += Environment.NewLine + "Il decimo parametro deve essere numerico";
                }

                int iBarcodeGenerici;
                if (!int.TryParse(args[9], out iBarcodeGenerici))
                {
                    msgErrore += Environment.NewLine + "Il decimo parametro deve essere numerico";
                }

                int iBarcodePersonalizzati;
                if (!int.TryParse(args[10], out iBarcodePersonalizzati))
                {
                    msgErrore += Environment.NewLine + "L' undicesimo parametro deve essere numerico";
                }

                // A failed parse leaves iBarcodeGenerici or iBarcodePersonalizzati at 0, so this
                // exclusivity check only fires when both parse as exactly 1.
                if (iBarcodeGenerici == 1 && iBarcodePersonalizzati == 1)
                {
                    msgErrore += Environment.NewLine + "Solo uno tra archiviazione tramite barcode generici e personalizzati può essere settato";
                }

                if (msgErrore != "")
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;

            }

        }

        /// <summary>
        /// Application.Run runs the login form's message loop and returns only after the form
        /// closes; its GetAttivaProgramma result decides whether startup goes on.
        /// </summary>
        private static bool IstanziaFormLogin()
        {
            FrmLogin fmLogin = new FrmLogin(false);
            Application.Run(fmLogin);

            if (!fmLogin.GetAttivaProgramma())
                return false;
            return true;
        }

        /// <summary>
        /// Shared by both batch routes. Switching to Batch messages and clearing the error list
        /// before login starts this run with an empty list of SDK error messages.
        /// </summary>
        private static bool EsecuzioneBatch(ClsIntegrazioneSdk objSdk, string utente, string password, string codiceDitta, bool bSpezzaFile, 
                                    bool bArchiviazione, opzioniArchSeFilePresente nSostituisciIlFileSePresente,
                                    bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bSaltaPaginabianca,
                                    bool bInvioEmail,
                                    string pathInput, string pathBaseLavoro,
                                    bool bAssociazioneMulticategoria, bool EliminaPrimaPagina, 
                                    string logErrori, ref string msgErrore)
        {
            try
            {
                ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.Batch;
                ClsIntegrazioneSdk.AzzeraListaMessaggiErrore();

                //Effettuo il login
                string siglaDitta = "";
                bool bPasswordScaduta = false;
                bool bAzioneNoPrivilegi = false;
                // On failure, bAzioneNoPrivilegi separates a user with no rights in the company,
                // named by the returned siglaDitta, from any other login failure.
                if (!objSdk.LoginBusinessFile(codiceDitta, utente, password, bPasswordScaduta, ref bAzioneNoPrivilegi, ref siglaDitta, false))
                {
                    if (bAzioneNoPrivilegi)
                        logErrori += "L'utente " + utente + " non ha diritti d'accesso nella ditta " + siglaDitta;
                    else
                        logErrori += "Errore in fase di validazione login per l'utente: [" + utente + "] ditta: [" + codiceDitta + "]";

                    ScriviLogErroriStartBatch(logErrori);
                    return false;
                }

                bool bAbilInfoLicenze = true;
                // The barcode module is required whatever barcode kind is chosen.
                if (!objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ArchBarcode, null, bAbilInfoLicenze))
                {
                    logErrori += "L'utente " + utente + " non è abilitato all'acquisizione documenti tramite barcode ";
                    ScriviLogErroriStartBatch(logErrori);
                    return false;
                }

                // When neither generic nor custom barcodes are chosen, the Integrazione Business
                // module is also needed, as the logged message says, for specific barcodes.
                if (!bArchiviazioneBarcodeGenerici && !bArchiviazioneBarcodePersonalizzati && !objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneBusiness, null, bAbilInfoLicenze))
                {
                    logErrori += "L'utente " + utente + " non è abilitato al modulo BF10 (Integrazione Business) necessario per l'acquisizione documenti tramite Barcode Specifici";
                    ScriviLogErroriStartBatch(logErrori);
                    return false;
                }


                // true is returned once the archiving call finishes without throwing; any
                // exception goes into msgErrore and returns false.
                ArchConBarcode objArchBarcode = new ArchConBarcode(true, objSdk);
                objArchBarcode.ArchiviazioneTramiteBarcode(bSpezzaFile, bArchiviazione, nSostituisciIlFileSePresente, 
                    bArchiviazioneBarcodeGenerici, bArchiviazioneBarcodePersonalizzati, bSaltaPaginabianca,
                    pathBaseLavoro, pathInput, bInvioEmail, 0, bAssociazioneMulticategoria, EliminaPrimaPagina);

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }

        }
    }
}
