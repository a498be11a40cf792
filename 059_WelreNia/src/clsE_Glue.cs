/*
 * Sends outgoing electronic invoices to the EGLUE provider over SFTP and brings received invoices
 * back from it, implementing the I_ProviderFe contract whose other calls this provider refuses
 * with a message. Sending reads the provider's SFTP settings for the company, then handles each
 * invoice on its own: it copies the signed file out of the document store, zips it, uploads it and
 * updates its console record. Receiving downloads every zip from a remote folder into a
 * timestamped local folder. AnalizzaZip extracts each zip and copies the XML files listed in its
 * CSV into a per-zip destination folder. Each zip is backed up before it is deleted on the server,
 * and every step is logged under one grouping timestamp.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace WelreNia
{
    /// <summary>
    /// Holds no connection or state between calls: each public method reads its provider id and
    /// parameters again from the database, so the methods can be called in any order.
    /// </summary>
    public class clsE_Glue : I_ProviderFe, IDisposable
    {
        #region VARIABILI STATHICHE CONSERVAZIONE

        /// <summary>
        /// Provider code passed to the provider checks and to every parameter lookup. It groups the
        /// parameter rows below, which are looked up by their key strings.
        /// </summary>
        private const string C_EGLUE = "EGLUE";

        // Provider EGLUE SFTP
        private const string C_EGLUE_SFTP = "EGLUE_SFTP";
        /// <summary>
        /// The keys without the _I suffix are read only by the receive path,
        /// Provider_ScaricoFatturePassive.
        /// </summary>
        private const string C_EGLUE_FE_PASSIVE_CARTELLA_IN = "EGLUE_FE_PASSIVE_CARTELLA_IN";
        private const string C_EGLUE_CARTELLA_FE_PASSIVE_OUT = "EGLUE_FE_PASSIVE_CARTELLA_OUT";
        private const string C_EGLUE_SFTP_USER = "EGLUE_SFTP_USER";
        private const string C_EGLUE_SFTP_PASSWORD = "EGLUE_SFTP_PASSWORD";
        private const string C_EGLUE_SFTP_PORTA = "EGLUE_SFTP_PORTA";
        /// <summary>
        /// Name of the local working subfolder created under the application's App folder, where
        /// each receive run gets its own timestamped download folder.
        /// </summary>
        private const string C_EGLUE_APP_CARTELLA_FE_PASSIVE = "EGLUE_FE_PASSIVE";


        // Provider EGLUE SFTP
        private const string C_EGLUE_SFTP_I = "EGLUE_SFTP_I";
        /// <summary>
        /// The keys with the _I suffix are read only by the send path, Provider_InvioFatture.
        /// </summary>
        private const string C_EGLUE_FE_ATTIVE_CARTELLA_IN_I = "EGLUE_FE_ATTIVE_CARTELLA_IN_I";
        private const string C_EGLUE_FE_ATTIVE_CARTELLA_OUT_I = "EGLUE_FE_ATTIVE_CARTELLA_OUT_I";
        private const string C_EGLUE_SFTP_USER_I = "EGLUE_SFTP_USER_I";
        private const string C_EGLUE_SFTP_PASSWORD_I = "EGLUE_SFTP_PASSWORD_I";
        private const string C_EGLUE_SFTP_PORTA_I = "EGLUE_SFTP_PORTA_I";
        #endregion

        /// <summary>
        /// Set by the first Dispose(bool) call, so later calls skip the block.
        /// </summary>
        private bool disposedValue;
        #region EGLUE
        /// <summary>
        /// Returns true only when every invoice in ltRet was copied, zipped, uploaded and recorded
        /// without error. A failing invoice does not stop the loop. numeroFattureInviate counts the
        /// successes, and err gathers one message per invoice, success or failure.
        /// </summary>
        public bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err)
        {
            bool bRet = true;
            // One timestamp (yyyyMMdd_HH_mm_ss) for the whole call, passed to every InsertLog so
            // that all entries of this run can be grouped together.
            string sDateRaggruppamentoLog = DateTime.Now.ToString("yyyyMMdd_HH_mm_ss");

            string msg = clsErrori.GetErrorDescription(enumErrore.C_E0342);
            numeroFattureInviate = 0;

            try
            {
                string sValue = "";
                // Log text that carries the number of invoices requested, appended to msg in the
                // start entries.
                sValue = clsErrori.GetErrorDescription(enumErrore.C_E1647, new string[] { ltRet.Count.ToString() });

                // Controllo il provider
                int idProviderIN;
                string SftpServerInvio;
                string SftpUtenteInvio;
                string SftpPasswordInvio;
                int SftpPortaInvio;
                string SftpRemoteDirClienteInvio;

                idProviderIN = -1;
                SftpServerInvio = "";
                SftpUtenteInvio = "";
                SftpPasswordInvio = "";
                SftpPortaInvio = 0;
                SftpRemoteDirClienteInvio = "";

                // Fills idProviderIN. On failure the log entry is written with whatever id the
                // check left, which starts at -1, and nothing is sent.
                if (!clsHelperProvider.ChkProviderInvio(C_EGLUE, ref idProviderIN, ref err))
                {

                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + " " + sValue + ". Invio non Effettuato:" + err, "", sDateRaggruppamentoLog);

                    return false;
                }

                ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + " " + sValue, "", sDateRaggruppamentoLog);


                // Provider
                ClsFE_ProviderParametri_Collection owProviderParametri = new ClsFE_ProviderParametri_Collection();
                // Loads the provider's parameter rows once. Every GetValoreParametro call below
                // then reads from this collection by key and company code. The flag is true here,
                // while the receive path passes false.
                if (!clsHelperProvider.GetParametriProvider(idProviderIN, true, ref owProviderParametri, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + " " + sValue + ". Invio non Effettuato:" + err, "", sDateRaggruppamentoLog);

                    return false;
                }

                // Server SFTP invio
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, idProviderIN, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_I, ref SftpServerInvio, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }
                // Utente SFTP invio
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, idProviderIN, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_USER_I, ref SftpUtenteInvio, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }
                // Password SFTP invio
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, idProviderIN, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_PASSWORD_I, ref SftpPasswordInvio, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }
                // Porta SFTP invio
                string sPortaSFTP = "";
                // The port is stored as text. A value that does not parse as an integer stops the
                // whole send before any invoice is handled.
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, idProviderIN, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_PORTA_I, ref sPortaSFTP, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }
                if (!int.TryParse(sPortaSFTP, out SftpPortaInvio))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }
                // Directory remote dove scaricare i file destinati al cliente invio
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, idProviderIN, C_EGLUE, codiceDittaImprInf, C_EGLUE_FE_ATTIVE_CARTELLA_IN_I, ref SftpRemoteDirClienteInvio, ref err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + err, "", sDateRaggruppamentoLog);

                    return false;
                }


                numeroFattureInviate = 0;
                string sMsgLog = "";
                foreach (var f in ltRet)
                {
                    string ErroreCheckFile = "";

                    // Loads the stored document that owns the signed invoice file. Its original
                    // file name only feeds the log message.
                    ClsDocumento owDocumento = ClsDocumento.GetDocumentoById(f.idCategoria, f.idDocumento, false);

                    sMsgLog = string.Format("Elaborazione file: '{0}'.", owDocumento.GetNomeFileOriginale());

                    string sPathFileDaInviare = "";


                    // Devo leggere il nome del file da inviare dal ws
                    // dovrà anche catalogarlo in consolle in modo che all'utente non faccia vedere tutti i campi xkè mentre li scodo questi possono eseere in uso
                    string sNomeFileOriginaleFileSigned = QueryCustom.GetNomeFileFEAttiveProvider(ClsFramework.CodiceDitta, f.IdRecord);
                    string sEstensioneFleToCopyRemote = "";
                    ClsGestoreFiles.TrovaEstensione(sNomeFileOriginaleFileSigned, out sEstensioneFleToCopyRemote);

                    // Writes the stored file to disk under that name and returns its local path in
                    // sPathFileDaInviare. When this fails, the invoice is skipped with an error
                    // message.
                    if (owDocumento.DowloadFileAs(sNomeFileOriginaleFileSigned, ref sPathFileDaInviare))
                    {
                        // The zip sits next to the copied file with the same base name, e.g.
                        // C:\tmp\fattura.xml becomes C:\tmp\fattura.zip.
                        string sPathFileZIP = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sPathFileDaInviare)), Path.GetFileNameWithoutExtension(sPathFileDaInviare)) + ".zip";

                        // La creazione della ZIP non ha più senso per SDI, perchè non copio più il file di Trasmissione e li gestisco di solito ad uno ad uno
                        // Magari la gestione grande dei file va fatta prima del provider a livello di Framework.
                        if (ClsZip.ComprimiFile(sPathFileDaInviare, sPathFileZIP, ref ErroreCheckFile))
                        {
                            // Uploads the zip, not the plain file, so the provider receives one
                            // zip per invoice. An upload error leaves both local files in place.
                            if (clsHelperProvider.UploadToSFTP(SftpServerInvio, SftpUtenteInvio, SftpPasswordInvio, SftpPortaInvio, SftpRemoteDirClienteInvio, sPathFileZIP, ref ErroreCheckFile))
                            {
                                // SE non è devo Aggiornare FE_Consolle.
                                // Questo metodo serve se vion spedit la fattura direttamente da BF
                                ClsFE_Consolle ownFEConsolle = new ClsFE_Consolle();
                                // Reads the console row again by primary key. If it is null, the
                                // row is not updated, bConsolleAggiornata stays true and the
                                // invoice is still counted as sent.
                                ownFEConsolle = ownFEConsolle.GetByPk(f.IdRecord);
                                bool bConsolleAggiornata = true;

                                if (ownFEConsolle != null)
                                {
                                    ownFEConsolle.Note = "Inviato da BF a provider";

                                    // Both status fields are set to PRO, marking the invoice as
                                    // handed to the provider until the exchange system's notice
                                    // arrives.
                                    ownFEConsolle.StatoSDI = "PRO";
                                    ownFEConsolle.StatoCodice = "PRO";

                                    ownFEConsolle.IdProvider = idProviderIN;
                                    ownFEConsolle.NomeFileInvioProvider = sNomeFileOriginaleFileSigned;

                                    string errUpdate = "";
                                    // An update error fails the invoice: it is not counted and
                                    // the local files are kept.
                                    ownFEConsolle.Update(ref errUpdate);

                                    // Update reports failure only through errUpdate, so an empty
                                    // string is read as success.
                                    if (!string.IsNullOrEmpty(errUpdate))
                                    {
                                        bRet = false;
                                        bConsolleAggiornata = false;
                                        sMsgLog += string.Format(" - Fattura inviata ma errore nell'aggiornamento della consolle. Errore: '{0}'", errUpdate);
                                    }
                                    else
                                    {
                                        sMsgLog += string.Format(" - Fattura inviata correttamente. In attesa di ricevere la notifica di accettazione da Sistema di Interscambio.");

                                        // cancello il file di fattura e quello zippato
                                        try
                                        {
                                            // The local copies are removed only after a successful
                                            // console update. Errors here are swallowed so that a
                                            // cleanup problem cannot turn a sent invoice into a
                                            // failure.
                                            ClsGestoreFiles.DeleteFile(sPathFileDaInviare);
                                            ClsGestoreFiles.DeleteFile(sPathFileZIP);
                                        }
                                        catch { }
                                    }
                                }

                                // The count rises only when the upload worked and the console
                                // either was updated or had no row.
                                if (bConsolleAggiornata)
                                {
                                    numeroFattureInviate = numeroFattureInviate + 1;
                                }
                            }
                            else
                            {
                                bRet = false;
                                sMsgLog += string.Format(" - Fattura non inviata. Errore nell'invio  del file. Sftp Server: '{0}', Sftp User: '{1}', Sftp Porta: '{2}', Sftp Remote Dir= '{3}', Path File Zip: '{4}'. Errore: '{5}' ", SftpServerInvio, SftpUtenteInvio, SftpPortaInvio.ToString(), SftpRemoteDirClienteInvio, sPathFileZIP, ErroreCheckFile);
                            }
                        }
                        else
                        {
                            bRet = false;
                            sMsgLog += string.Format("Fattura non inviata. Errore nella compressione del file. Path File: '{0}',  path File Zip: '{1}'  Errore: '{2}'", sPathFileDaInviare, sPathFileZIP, ErroreCheckFile);
                        }
                    }
                    else
                    {
                        bRet = false;
                        sMsgLog += string.Format("Fattura non inviata. Errore nella copia del file firmato da Business File. Codice Categoria: '{0}',  Documento idCampo: '{1}'  Consolle idRecord: '{2}' Nome File Originale: '{3}' path File: '{4}'", f.idCategoria, f.idDocumento, f.IdRecord, sNomeFileOriginaleFileSigned, sPathFileDaInviare);
                    }

                    // One log entry per invoice, under the run's grouping timestamp, carrying that
                    // invoice's outcome.
                    ClsFE_ProviderLogAccessi.InsertLog(idProviderIN, TipoOperazioni.INVIO_FATTURE.ToString(), msg + sMsgLog, "", sDateRaggruppamentoLog);

                    // err keeps growing across invoices, so the caller sees messages for successes
                    // as well as failures.
                    err = err + sMsgLog + Environment.NewLine;

                }

                return bRet;
            }
            catch (Exception ex)
            {
                // Any exception ends the loop early. Invoices already handled stay counted in
                // numeroFattureInviate, but the method returns false.
                err = err + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// EGLUE gives no status service for the invoices sent: the call is refused with a message.
        /// </summary>
        public bool Provider_LetturaStato(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err)
        {
            // Always fails without touching ltRet or the database.
            err = "Il provider EGLUE non fornisce la lettura dello stato delle fatture inviate";
            return false;
        }

        #region Membri di I_ProviderFe serviti solo da ARCHIVA
        /// <summary>
        /// The file list, parameters and deletion calls are served by ARCHIVA only (see
        /// clsProvider_FE_Passive.Provider_IsArchivaProviderAbilitato): EGLUE refuses them with a message.
        /// </summary>
        public bool Provider_LetturaElencoFile(string codiceDittaImprInf, string sDateRaggruppamento, out List<string> ElencoFile, ref string errors)
        {
            // The out list is set to null, not to an empty list, so callers must check the return
            // value before using it.
            ElencoFile = null;
            errors = "Il provider EGLUE non gestisce l'elenco dei file";
            return false;
        }

        /// <summary>
        /// Sets every out value to null and always returns false, with the reason in errors.
        /// </summary>
        public bool Provider_LetturaParametri(string codiceDittaImprInf, string sDateRaggruppamento, out string urlWs, out string backupFolder, out string elaboratiFolder, out string scartoFolder, out string downloadFolder, ref string errors)
        {
            urlWs = null; backupFolder = null; elaboratiFolder = null; scartoFolder = null; downloadFolder = null;
            errors = "Il provider EGLUE non gestisce la lettura dei parametri";
            return false;
        }

        /// <summary>
        /// Always returns false without deleting anything.
        /// </summary>
        public bool Provider_EliminaFile(string codiceDittaImprInf, string sDateRaggruppamento, string nomeFile, ref string errors)
        {
            errors = "Il provider EGLUE non gestisce l'eliminazione dei file";
            return false;
        }
        #endregion

        #region FE RIEVUTE
        /// <summary>
        /// Downloads the provider's remote folder, turns each zip into a folder of XML invoices
        /// under PathFEScaricate and returns those folders in ElencoPathCreate. A folder is
        /// returned only when its zip was also backed up to folderBackUp and deleted from the
        /// server. The result is true only if every zip got that far.
        /// </summary>
        public bool Provider_ScaricoFatturePassive(string codiceDittaImprInf, string PathFEScaricate, string folderBackUp, string sDateRaggruppamentoLog, ref List<string> ElencoPathCreate, ref string _err)
        {
            try
            {
                // Replaces whatever list the caller passed, so the result holds only the folders
                // created by this call.
                ElencoPathCreate = new List<string>();
                string msg = clsErrori.GetErrorDescription(enumErrore.C_E0035);
                int chkProvider;

                chkProvider = -1;
                if (!clsHelperProvider.ChkProviderRicezione(C_EGLUE, ref chkProvider, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg, _err, sDateRaggruppamentoLog);
                    return false;
                }
                ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg, "", sDateRaggruppamentoLog);


                // Controllo esistenza Cartella di scarico fatture solo se non vuota il path analisi ZIP sarà la stessa cartella ()
                if (!ClsGestoreFiles.EsistenzaCartella(PathFEScaricate))
                {
                    _err = _err + clsErrori.GetErrorDescription(enumErrore.C_E2088, new string[] { PathFEScaricate });

                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), _err, PathFEScaricate, sDateRaggruppamentoLog);

                    return false;
                }



                // Dati Server FTP
                ClsFE_ProviderParametri_Collection owProviderParametri = new ClsFE_ProviderParametri_Collection();
                // Here the flag is false, while the send path passes true. The keys read
                // afterwards are the receive ones without the _I suffix.
                if (!clsHelperProvider.GetParametriProvider(chkProvider, false, ref owProviderParametri, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");

                    return false;
                }



                string sSftpEGlue = "";
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, chkProvider, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP, ref sSftpEGlue, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }


                string sUserEGlue = "";
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, chkProvider, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_USER, ref sUserEGlue, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }


                string sPasswordEglue = "";
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, chkProvider, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_PASSWORD, ref sPasswordEglue, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }


                string sPort = "";
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, chkProvider, C_EGLUE, codiceDittaImprInf, C_EGLUE_SFTP_PORTA, ref sPort, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }
                int iPortSftpGLUE = 0;
                // A port that is not an integer stops the run before anything is downloaded.
                if (!int.TryParse(sPort, out iPortSftpGLUE))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }


                // Directory remote dove scaricare i file destinati al cliente
                string RemoteDirClienteGLUE = "";
                // The remote folder that is downloaded from, and later also the base of the path
                // each zip is deleted from.
                if (!clsHelperProvider.GetValoreParametro(owProviderParametri, chkProvider, C_EGLUE, codiceDittaImprInf, C_EGLUE_CARTELLA_FE_PASSIVE_OUT, ref RemoteDirClienteGLUE, ref _err))
                {
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.RICHIESTA_FE_PASSIVE.ToString(), msg + _err, sDateRaggruppamentoLog, "");
                    return false;
                }


                // Preparo Canella App
                string folder = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                if (!ClsGestoreFiles.EsistenzaCartella(folder))
                {
                    ClsGestoreFiles.CreaCartelle(folder, false);
                }

                string folderProvider = Path.Combine(folder, C_EGLUE_APP_CARTELLA_FE_PASSIVE);
                if (!ClsGestoreFiles.EsistenzaCartella(folderProvider))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(folder, C_EGLUE_APP_CARTELLA_FE_PASSIVE);
                }
                string tempoAllineamento = DateTime.Now.ToString("yyyyMMdd_HH_mm_ss");
                string folderProviderIA = Path.Combine(folderProvider, tempoAllineamento);
                if (!ClsGestoreFiles.EsistenzaCartella(folderProviderIA))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(folderProvider, tempoAllineamento);
                }

                string msgF = clsErrori.GetErrorDescription(enumErrore.C_E1008, new string[] { folderProvider });
                ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.SCARICO_SFTP.ToString(), msgF, "", sDateRaggruppamentoLog);

                // Downloads the remote folder into folderProviderIA. A failure is logged and
                // returns false without touching any local destination.
                if (!clsHelperProvider.DowloadFromSFTP(sSftpEGlue, sUserEGlue, sPasswordEglue, iPortSftpGLUE, RemoteDirClienteGLUE, folderProviderIA, ref _err))
                {
                    msgF = clsErrori.GetErrorDescription(enumErrore.C_E0818, new string[] { folderProvider, _err });
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.SCARICO_SFTP.ToString(), msgF, "", sDateRaggruppamentoLog);

                    return false;
                }

                DirectoryInfo downloadFolders = new DirectoryInfo(folderProviderIA);
                // Only zips at the top of the download folder are processed. Any other downloaded
                // file is ignored and removed with the folder at the end.
                FileInfo[] FileElencoZip = downloadFolders.GetFiles("*.zip");
                if (FileElencoZip.Length == 0)
                {
                    msgF = clsErrori.GetErrorDescription(enumErrore.C_E2056, new string[] { });
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.SCARICO_SFTP.ToString(), msgF, "", sDateRaggruppamentoLog);

                    // Directory.Delete without recursion needs an empty folder. If the download
                    // left non-zip files it throws, and the outer catch returns false instead of
                    // true.
                    Directory.Delete(folderProviderIA);
                    return true;
                }
                // The extraction work folder sits beside the timestamped download folder, e.g.
                // XML<timestamp>, and is shared by all the zips of this run.
                string pathLavoroXML = Path.Combine(folderProvider, "XML" + tempoAllineamento);

                bool bAllOk = true;
                foreach (FileInfo fZip in FileElencoZip)
                {
                    string PathDestinazione = "";

                    // per pulizia prima cancello
                    if (ClsGestoreFiles.EsistenzaCartella(pathLavoroXML))
                    {
                        ClsGestoreFiles.DeleteDirectory(pathLavoroXML);
                    }

                    ClsGestoreFiles.CreaCartellaSeInesistente(folderProvider, tempoAllineamento);

                    if (AnalizzaZip(PathFEScaricate, sDateRaggruppamentoLog, tempoAllineamento, pathLavoroXML, fZip, ref PathDestinazione, ref _err))
                    {
                        // utilzzo timestamp + nome file zip robe spedite dove so che non serve passare da db


                        string NomeFileZipTimeStamp = tempoAllineamento + "_" + Path.GetFileName(fZip.FullName);

                        // The server copy is deleted only after the local backup succeeds. A
                        // failed backup leaves the zip on the server for the next run.
                        if (ClsGestoreFiles.CopiaFileASNewName(fZip.FullName, folderBackUp, NomeFileZipTimeStamp, TipoImpersonator.Nessuno, false))
                        {
                            msgF = clsErrori.GetErrorDescription(enumErrore.C_E2931, new string[] { fZip.FullName, folderBackUp });

                            // messaggio che l'ho copiato il file
                            ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.ELABORAZIONE_ZIP.ToString(), msgF, "", sDateRaggruppamentoLog);

                            // elimino il file zip dal server SFTP
                            string PathFileFTPDaCanc = Path.Combine(RemoteDirClienteGLUE, fZip.Name);
                            // The remote path is built with Path.Combine from the configured
                            // remote folder and the zip name.
                            if (!clsHelperProvider.DeleteToSFTP(sSftpEGlue, sUserEGlue, sPasswordEglue, iPortSftpGLUE, PathFileFTPDaCanc, ref _err))
                            {
                                msgF = clsErrori.GetErrorDescription(enumErrore.C_E1130, new string[] { fZip.FullName, _err });
                                // If the delete fails, the invoices are already copied into
                                // PathDestinazione, but that folder is not added to the result and
                                // the run reports failure.
                                _err = _err + msgF + Environment.NewLine;
                                bAllOk = false;
                            }
                            else
                            {
                                ElencoPathCreate.Add(PathDestinazione);
                            }
                        }
                        else
                        {
                            msgF = clsErrori.GetErrorDescription(enumErrore.C_E2057, new string[] { fZip.FullName, folderBackUp });
                            _err = _err + msgF + Environment.NewLine;
                            bAllOk = false;
                        }
                    }
                    else
                    {
                        // AnalizzaZip has already added its own messages to _err, so only the
                        // overall flag is cleared here.
                        bAllOk = false;

                    }
                }

                // Both working folders are removed after the loop, whatever the outcome. The
                // extracted XML and the downloaded zips survive only in PathDestinazione and the
                // backup folder.
                if (ClsGestoreFiles.EsistenzaCartella(pathLavoroXML))
                {
                    ClsGestoreFiles.DeleteDirectory(pathLavoroXML);
                }

                if (ClsGestoreFiles.EsistenzaCartella(folderProviderIA))
                {
                    ClsGestoreFiles.DeleteDirectory(folderProviderIA);
                }

                return bAllOk;
            }
            catch (Exception ex)
            {
                _err = _err + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Extracts one zip into pathLavoroXML, reads its single CSV index and copies each XML file
        /// listed there into a new folder under PathFEScaricate. That folder is returned in
        /// PathDestinazione. The steps run in sequence, each guarded by bAllOk, so a failed step
        /// skips the rest. Exceptions are caught here and reported as false.
        /// </summary>
        private static bool AnalizzaZip(string PathFEScaricate, string sDateRaggruppamento, string sDataEleborazione, string pathLavoroXML, FileInfo fileZip, ref string PathDestinazione, ref string _err)
        {
            bool bRet = true;
            string msgF;

            try
            {
                int chkProvider;
                chkProvider = -1;
                // The provider check runs again only to get an id for the log entries. If it
                // fails, logging continues with -1 and the zip is still processed.
                if (!clsHelperProvider.ChkProviderRicezione(C_EGLUE, ref chkProvider, ref _err))
                {
                    chkProvider = -1;
                }
                string _errF = "";
                bool bAllOk = true;


                // estraggo il file zip in una cartella temporanea
                msgF = clsErrori.GetErrorDescription(enumErrore.C_E2492, new string[] { fileZip.FullName });
                ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.ELABORAZIONE_ZIP.ToString(), msgF, "", sDateRaggruppamento);
                // pathLavoroXML is passed by reference, so the extraction call may change the
                // local path. Later steps use whatever path it leaves.
                if (!ClsZip.EstraiFileToPath(fileZip.FullName, ref pathLavoroXML, ref _errF))
                {
                    msgF = clsErrori.GetErrorDescription(enumErrore.C_E0121, new string[] { fileZip.FullName, _errF });
                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.ELABORAZIONE_ZIP.ToString(), msgF, "", sDateRaggruppamento);

                    _err = _err + _errF + Environment.NewLine;
                    bAllOk = false;
                    bRet = false;
                }


                // apro il csv ricevuto che definisce i file che ci sono nello zip
                DataTable csFileRicevuti = new DataTable();
                if (bAllOk)
                {
                    DirectoryInfo folder = new DirectoryInfo(pathLavoroXML);
                    // Only CSV files at the top of the extracted folder are counted. Zero or more
                    // than one is an error, because the single CSV is the index used to name the
                    // XML files.
                    FileInfo[] FileEnelencoCsv = folder.GetFiles("*.csv");

                    if (FileEnelencoCsv.Length != 1)
                    {
                        msgF = clsErrori.GetErrorDescription(enumErrore.C_E0533, new string[] { });
                        ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.ELABORAZIONE_ZIP.ToString(), msgF, "", sDateRaggruppamento);

                        _err = _err + msgF + Environment.NewLine;
                        bAllOk = false;
                        bRet = false;
                    }
                    else
                    {
                        if (!clsHelperProvider.GetDataTabletFromCSVFile(FileEnelencoCsv[0].FullName, ref csFileRicevuti, ref _errF))
                        {
                            _err = _err + _errF + Environment.NewLine;
                            bAllOk = false;
                            bRet = false;
                        }
                    }
                }


                // LOOP FILE XML
                if (bAllOk)
                {
                    // Extra column in which each CSV row that matched an XML file is marked with
                    // "X".
                    csFileRicevuti.Columns.Add(new DataColumn("BF"));

                    DirectoryInfo folder = new DirectoryInfo(pathLavoroXML);

                    string NomeCartellaXML = sDataEleborazione + "_" + Path.GetFileNameWithoutExtension(fileZip.Name);
                    // Destination is PathFEScaricate\<timestamp>_<zip name without extension>,
                    // e.g. fatture.zip becomes <timestamp>_fatture. It is set before any copy, so
                    // the caller gets it even if some copies then fail.
                    PathDestinazione = Path.Combine(PathFEScaricate, NomeCartellaXML);
                    if (!ClsGestoreFiles.EsistenzaCartella(PathDestinazione))
                    {
                        ClsGestoreFiles.CreaCartellaSeInesistente(PathFEScaricate, NomeCartellaXML);
                    }


                    // per ogni TIPOLOGIA DI QUERY imapttata prelevo gli FILE XML 
                    // IN REALTà NON C'è BISOGNO DI SCARICARE dal FTP ABILITATA non inteessa di mandare in errore
                    foreach (DirectoryInfo downloadQueryTypeFolders in folder.GetDirectories())
                    {
                        // per ogni file trovato nella cartella 
                        // potrei prendere il csv ma se non è presente il file dentro non lo elaboro.

                        foreach (FileInfo downloadFiles in downloadQueryTypeFolders.GetFiles("*.xml"))
                        {
                            string sFile = Path.GetFileNameWithoutExtension(downloadFiles.Name);
                            // Matches the XML base name against the CSV column ID, trimmed and
                            // case-insensitive. An XML file with no matching row is skipped
                            // without an error, and only the first matching row is used.
                            List<DataRow> resCsv = csFileRicevuti.AsEnumerable()
                                .Where(r => r.Field<string>("ID").ToLower().Trim() == sFile.ToLower().Trim()).ToList();

                            if (resCsv != null && resCsv.Count > 0)
                            {
                                // Path.GetFileName keeps only the file name, dropping any folder
                                // part stored in OriginalFileName.
                                string OriginalFileName = Path.GetFileName(resCsv[0]["OriginalFileName"].ToString());
                                resCsv[0]["BF"] = "X";

                                // A signed name loses its .p7m suffix, e.g. AB_xYz.xml.p7m becomes
                                // AB_xYz.xml, before the case suffix is added.
                                if (Path.GetExtension(OriginalFileName).Trim().ToLower() == ".p7m".ToLower())
                                {
                                    OriginalFileName = Path.GetFileNameWithoutExtension(OriginalFileName);
                                }
                                OriginalFileName = GETOriginalFileNameCaseSen(OriginalFileName);

                                if (ClsGestoreFiles.CopiaFileASNewName(downloadFiles.FullName, PathDestinazione, OriginalFileName, TipoImpersonator.Nessuno, false))
                                {
                                    msgF = clsErrori.GetErrorDescription(enumErrore.C_E0186, new string[] { downloadFiles.FullName, fileZip.Name, OriginalFileName });

                                    // messaggio che l'ho copiato il file
                                    ClsFE_ProviderLogAccessi.InsertLog(chkProvider, TipoOperazioni.ELABORAZIONE_ZIP.ToString(), msgF, "", sDateRaggruppamento);


                                    // DataRicezione is optional in the CSV. When it is present and
                                    // not blank, it is written to a text file with the invoice's
                                    // base name, e.g. AB_xYz_01000.txt beside AB_xYz_01000.xml.
                                    if (resCsv[0].Table.Columns.Contains("DataRicezione"))
                                    {
                                        string DataRicezion = resCsv[0]["DataRicezione"].ToString();
                                        if (DataRicezion.Trim() != "")
                                        {
                                            //Gestisco il file di testo
                                            ClsGestoreFiles.FileWriteAllText(Path.Combine(PathDestinazione, Path.GetFileNameWithoutExtension(OriginalFileName) + ".txt"), DataRicezion.Trim());
                                        }
                                    }



                                    // quando apro la fattura se non c'è la data di ricezione devo mettere la data corrente.
                                    // dal file CSV il campo Aggiungo atrribbuto DataRicevizone
                                }
                                else
                                {
                                    // A failed copy marks the zip as failed but does not stop the
                                    // loop, so the remaining XML files are still copied.
                                    msgF = clsErrori.GetErrorDescription(enumErrore.C_E2262, new string[] { downloadFiles.FullName, fileZip.Name, OriginalFileName });
                                    _err = _err + msgF + Environment.NewLine;
                                    bAllOk = false;
                                    bRet = false;
                                }
                            }
                        }
                    }
                }



            }
            catch (Exception ex)
            {
                // Any exception fails the whole zip. Files already copied stay in
                // PathDestinazione, and the message names the zip.
                msgF = clsErrori.GetErrorDescription(enumErrore.C_E0588, new string[] { fileZip.FullName, ex.ToString() });
                _err = _err + msgF + Environment.NewLine;
                bRet = false;
            }
            return bRet;
        }

        /// <summary>
        /// Appends a bit pattern of the letter case of the second underscore-separated part of the
        /// name, so names that differ only in case get different suffixes. With AB_xYz.xml the part
        /// xYz gives 010, which is padded to five digits. The result is AB_xYz_01000.xml.
        /// </summary>
        private static string GETOriginalFileNameCaseSen(string originalFileName)
        {
            try
            {
                // Split('_')[1] takes only the second part, so A_b_C.xml uses b. A name with no
                // underscore throws here, and the catch returns the name unchanged.
                string sGenerazione = Path.GetFileNameWithoutExtension(originalFileName).Split('_')[1];
                char[] characters = sGenerazione.ToCharArray();

                sGenerazione = "";

                for (int i = 0; i < characters.Length; i++)
                {
                    var c = characters[i];
                    // Digits and other characters without case equal their lower-case form, so
                    // they count as 0.
                    if (c.ToString() == c.ToString().ToLower())
                    {
                        sGenerazione = sGenerazione + "0";
                    }
                    else
                    {
                        sGenerazione = sGenerazione + "1";
                    }
                }

                // Patterns shorter than five digits are padded with zeros on the right. Longer
                // ones are kept whole, not cut.
                if (sGenerazione.Length < 5)
                {
                    sGenerazione = sGenerazione + new string('0', 5 - sGenerazione.Length);
                }

                return Path.GetFileNameWithoutExtension(originalFileName) + "_" + sGenerazione + Path.GetExtension(originalFileName);
            }
            catch (Exception)
            {
                return originalFileName;
            }
            
        }



        #endregion
        #endregion
        #region STANDARD IDisposable

        // Per rilevare chiamate ridondanti
        protected virtual void Dispose(bool disposing)
        {
            // Only the flag is set. There is no connection or file held by this class to release.
            if (!disposedValue)
            {
                disposedValue = true;
            }
        }

        // Questo codice viene aggiunto per implementare in modo corretto il criterio Disposable.
        public void Dispose()
        {
            // Non modificare questo codice. Inserire il codice di pulizia in Dispose(bool disposing) sopra.
            Dispose(true);
            // Dispose(bool) does no finalizer work, so telling the GC to skip finalization changes
            // nothing about cleanup.
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
