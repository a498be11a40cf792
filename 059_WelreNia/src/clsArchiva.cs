/*
 * Connects the invoice workflow to one e-invoice provider over HTTP with RestSharp and
 * Newtonsoft.Json. Every public operation first reads its settings (base URL, token, folder names)
 * from the provider parameter tables through clsHelperProvider, keyed by the provider code and the
 * company code. Outgoing invoices are copied from the document store to a local file, uploaded one
 * by one, and their console records are updated. Incoming invoices are fetched in three steps per
 * file (list, metadata, invoice body) into a per-run timestamped folder, and the caller later
 * removes each one from the remote folder through Provider_EliminaFile. Failures are reported
 * through the ref error string and the access log rather than by throwing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using Newtonsoft.Json;
using RestSharp;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace WelreNia
{
    /// <summary>
    /// Implements I_ProviderFe for the provider whose code is C_ARCHIVIA. Besides the disposed
    /// flag, the class holds only constants, so an instance can be reused across calls.
    /// </summary>
    public class clsArchiva : I_ProviderFe,IDisposable
    {
        //definizione costanti PARAMETRI PROVIDER ARCHIVIA
        private const string C_ARCHIVIA = "ARCHIVA";

        /// <summary>
        /// Name of the parameter holding the base URL for sending; the upload path is appended to
        /// its value.
        /// </summary>
        private const string C_ARCHIVIA_URL = "URL";
        /// <summary>
        /// Name of the parameter holding the token sent as a Bearer credential.
        /// </summary>
        private const string C_TOKEN_AUTENTICAZIONE = "TOKEN_AUTENTICAZIONE";

        //ATTIVITA PER REGISTRAZIONE LOG
        private const string C_ATTIVITA_INVIO_FE = "INVIA FE AD ARCHIVA";
        private const string C_ATTIVITA_INVIO_FE_SUCCESSO = "FE INVIATA CORRETTAMENTE";
        private const string C_ATTIVITA_INVIO_FE_ERRORE = "FE NON INVIATA";

        #region Parametri per la ricezione passiva
        /// <summary>
        /// Parameter names for receiving: the backup, processed, reject and download folders, plus
        /// the web service base URL. All of them are read per company through GetValoreParametro.
        /// </summary>
        private const string C_ARCHIVA_FE_PASSIVE_CARTELLA_BACKUP = "ARCHIVA_FE_PASSIVE_CARTELLA_BACKUP";
        private const string C_ARCHIVA_FE_PASSIVE_CARTELLA_ELABORATI = "ARCHIVA_FE_PASSIVE_CARTELLA_ELABORATI";
        private const string C_ARCHIVA_FE_PASSIVE_CARTELLA_SCARTO = "ARCHIVA_FE_PASSIVE_CARTELLA_SCARTO";
        private const string C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD = "ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD";
        private const string C_URL_WS_LANVEREN = "URL_WS_LANVEREN";
        #endregion

        #region Invio Attive
        /// <summary>
        /// Sends each invoice in ltRet and counts successful uploads in numeroFattureInviate.
        /// Configuration problems return false before anything is sent. After that, a failing
        /// invoice does not stop the loop: its message is added to _err and the next invoice is
        /// tried. The result is true only when _err is empty at the end, so a caller that passes in
        /// a non-empty _err always gets false.
        /// </summary>
        public bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string _err)
        {
            string _sUrl = "";
            string _sToken = "";
            int _idProvider = -1;
            // Resolves the provider id from its code. If the provider is not enabled for sending,
            // the helper fills _err and the method returns before any parameter is read.
            if (!clsHelperProvider.ChkProviderInvio(C_ARCHIVIA, ref _idProvider, ref _err))
                return false;
            ClsFE_ProviderParametri_Collection loClsFE_ProviderParametri_Collection = new ClsFE_ProviderParametri_Collection();
            if (!clsHelperProvider.GetParametriProvider(_idProvider, true, ref loClsFE_ProviderParametri_Collection, ref _err))
                return false;
            // Parameter names are matched after trimming and lowering, so a stored name such as "
            // Url " still matches C_ARCHIVIA_URL.
            var _lcProvider = loClsFE_ProviderParametri_Collection.Find(x => x.Parametro.Trim().ToLower() == C_ARCHIVIA_URL.ToLower());
            if (_lcProvider == null)
            {
                _err = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVIA_URL });
                return false;
            }
            // The parameter definition only says the setting exists; its value is stored per
            // company, so a company without a value gets the same configuration error as a missing
            // definition.
            var _loFe_ProviderParametriValori = ClsFE_ProviderParametriValori.GetByPk(codiceDittaImprInf, _idProvider, _lcProvider.Parametro);
            if (_loFe_ProviderParametriValori == null)
            {
                _err = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVIA_URL });
                return false;
            }
            _sUrl = _loFe_ProviderParametriValori.Valore;

            //parametro token autenticazione
            _lcProvider = loClsFE_ProviderParametri_Collection.Find(x => x.Parametro.Trim().ToLower() == C_TOKEN_AUTENTICAZIONE.ToLower());
            // Same two-step lookup as for the URL: first the definition, then the value for this
            // company.
            if (_lcProvider == null)
            {
                _err = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_TOKEN_AUTENTICAZIONE });
                return false;
            }
            _loFe_ProviderParametriValori = ClsFE_ProviderParametriValori.GetByPk(codiceDittaImprInf, _idProvider, _lcProvider.Parametro);
            if (_loFe_ProviderParametriValori == null)
            {
                _err = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_TOKEN_AUTENTICAZIONE });
                return false;
            }
            _sToken = _loFe_ProviderParametriValori.Valore;
            ///END: Parametri Provider
            try
            {
                string _sNomeFileOriginario;
                string FileToSend;
                // Reset before the loop, so the count reflects only this call and includes only
                // invoices answered with HTTP 200.
                numeroFattureInviate = 0;
                foreach (var item in ltRet)
                {
                    // Loads the stored document that holds the signed invoice file for this item.
                    ClsDocumento _loClsDocumento = ClsDocumento.GetDocumentoById(item.idCategoria, item.idDocumento);
                    FileToSend = "";
                    _sNomeFileOriginario = item.NomeFileOriginario;
                    string _sEstensioneFileOriginale = "";
                    ClsGestoreFiles.TrovaEstensione(_sNomeFileOriginario, out _sEstensioneFileOriginale);
                    // Copies the stored file to a local path returned in FileToSend. If the copy
                    // fails, nothing is sent for this item and a message with the category,
                    // document and console ids is appended to _err.
                    if (_loClsDocumento.DowloadFileAs(_sNomeFileOriginario, ref FileToSend))
                    {
                        byte[] FileContent = null;
                        bool bExtractP7m = true; 
                        ClsFE_TipoDocumento loClsFE_TipoDocumento = new ClsFE_TipoDocumento();
                        // Reads the local file and classifies it, with p7m extraction enabled.
                        // When this returns false, the item is skipped with no upload and no
                        // temporary file deletion.
                        if (clsHelperProvider.GetInfoFile(FileToSend, ref FileContent, ref loClsFE_TipoDocumento, ref _err, bExtractP7m))
                        {
                            //implementazione RestSharp
                            try
                            {
                                // Each invoice gets its own client built from the configured base
                                // URL plus the fixed upload path.
                                RestClient client = new RestClient(_sUrl + "/api/b2b/SogeiInvoices");
                                RestRequest request = new RestRequest(Method.POST);
                                request.AddHeader("Postman-Token", "c1336408-4844-498a-8b11-a5262a0f9352");
                                request.AddHeader("cache-control", "no-cache");
                                request.AddHeader("Authorization", "Bearer " + _sToken);
                                request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
                                request.AddHeader("Accept", "application/json");
                                request.AddHeader("content-type", "multipart/form-data");
                                // Uploads the local file as the multipart part named "file",
                                // declared as XML.
                                request.AddFile("file", FileToSend, "application/xml");
                                // The console record is loaded after the response arrives, so the
                                // outcome is written to the record that belongs to this item.
                                IRestResponse response = client.Execute(request);
                                ClsFE_Consolle _lClsFE_Consolle = new ClsFE_Consolle();
                                _lClsFE_Consolle = _lClsFE_Consolle.GetByPk(item.IdRecord);
                                // Only HTTP 200 counts as success. Any other status, including
                                // other 2xx codes, takes the failure branch.
                                if (response.StatusCode == HttpStatusCode.OK)
                                {
                                    if (_lClsFE_Consolle != null)
                                    {
                                        // Marks the record as handed to the provider. Both state
                                        // fields take the same code, and the record stores which
                                        // provider took it. The update's own error text is kept
                                        // local and is not added to _err.
                                        _lClsFE_Consolle.Note = "Inviato da BF a provider";
                                        _lClsFE_Consolle.StatoSDI = "PRO";
                                        _lClsFE_Consolle.StatoCodice = "PRO";
                                        _lClsFE_Consolle.IdProvider = _idProvider;
                                        string _serr = "";
                                        _lClsFE_Consolle.Update(ref _serr);
                                        ClsFE_ProviderLogAccessi.InsertLog(_idProvider, C_ATTIVITA_INVIO_FE, "FE INVIATA CORRETTAMENTE : " + FileToSend, "", "");
                                    }
                                    // Incremented even when no console record was found, because
                                    // the upload itself succeeded.
                                    numeroFattureInviate = numeroFattureInviate + 1;
                                }
                                else
                                {
                                    // Appends rather than overwrites, so failures from several
                                    // invoices accumulate in one message.
                                    _err += response.StatusDescription + response.ErrorMessage;
                                    if (_lClsFE_Consolle != null)
                                    {
                                        _lClsFE_Consolle.Note = "Inviato da Noninviato a provider" + response.StatusCode.ToString();
                                        string _serr = "";
                                        _lClsFE_Consolle.Update(ref _serr);
                                        ClsFE_ProviderLogAccessi.InsertLog(_idProvider, C_ATTIVITA_INVIO_FE, "FE NON INVIATA : " + FileToSend + response.Content.ToString(), "", "");
                                    }
                                }
                            }
                            catch (WebException ex)
                            {
                                // Builds a message from the HTTP status, with status 422 getting
                                // its own text. This branch replaces _err instead of appending to
                                // it.
                                using (var resp = new StreamReader(ex.Response.GetResponseStream()))
                                {
                                    if (((ex.Response as HttpWebResponse)?.StatusCode) != null)
                                    {
                                        if (Convert.ToInt32(((ex.Response as HttpWebResponse)?.StatusCode)) == 422)  
                                        {
                                            _err = "Si sono verificati degli errori durante la fase di cambio.";
                                        }
                                        else
                                        {
                                            _err = string.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(id)", Convert.ToInt32(((ex.Response as HttpWebResponse)?.StatusCode)));
                                        }
                                    }
                                }
                            }
                            catch (Exception ex)
                            {
                                // Any other exception replaces the accumulated text with the full
                                // exception description, and the loop continues with the next
                                // invoice.
                                _err = ex.ToString();
                            }
                            //END: implementazione RestSharp
                            try
                            {
                                // The local copy is removed once the send attempt ends, whatever
                                // its outcome. A deletion failure is swallowed so it cannot mark
                                // the invoice as failed.
                                ClsGestoreFiles.DeleteFile(FileToSend, false);
                            }
                            catch
                            {
                            }
                        }
                    }
                    else
                    {
                        _err += " Attenzione! Fattura non inviata. Errore nella copia del file firmato da Business File. Cod. Categoria: "
                             + item.idCategoria + " Documento idCampo:" + item.idDocumento + " Consolle idRecord:" + item.IdRecord + Environment.NewLine + Environment.NewLine;
                    }
                }
                // Empty means no item added or set an error during this call, and no error was
                // passed in.
                return string.IsNullOrEmpty(_err);
            }
            catch (Exception)
            {
                // Exceptions thrown outside the per-invoice try blocks, such as a failing document
                // lookup, reach the caller unchanged.
                throw;
            }
        }
        #endregion

        #region Ricezione Passive
        /// <summary>
        /// Downloads the incoming invoices available in the configured remote folder and returns
        /// their local paths in ElencoFile. The result is true when the remote list was read, even
        /// if some files then failed. Those files are logged and left out of ElencoFile.
        /// </summary>
        public bool Provider_LetturaElencoFile(string codiceDittaImprInf, string sDateRaggruppamento, out List<string> ElencoFile, ref string errors)
        {
            Int32 idProvider = -1;
            string urlWsVeltadex = null;
            string folderDownload = null;
            string msg = "Inizio lettura elenco file da WebServiceProvider";
            //inizializzo parametri
            ElencoFile = new List<string>();
            //lettura parametri da DB
            if (!clsHelperProvider.ChkProviderInvio(C_ARCHIVIA, ref idProvider, ref errors)) return false;
            var loClsFE_ProviderParametri_Collection = new ClsFE_ProviderParametri_Collection();
            if (!clsHelperProvider.GetParametriProvider(idProvider, false, ref loClsFE_ProviderParametri_Collection, ref errors)) return false;
            // Reads the web service base URL for this company. On failure, the helper's message is
            // replaced by the standard configuration error naming the missing parameter, and the
            // attempt is logged under the caller's grouping key.
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_URL_WS_LANVEREN, ref urlWsVeltadex, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_URL_WS_LANVEREN });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD, ref folderDownload, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }

            //Definisco le cartelle
            string folder = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
            if (!ClsGestoreFiles.EsistenzaCartella(folder))
            {
                ClsGestoreFiles.CreaCartelle(folder, false);
            }
            string folderProvider = System.IO.Path.Combine(folder, "Archiva");
            if (!ClsGestoreFiles.EsistenzaCartella(folderProvider))
            {
                ClsGestoreFiles.CreaCartellaSeInesistente(folder, "Archiva");
            }
            // Timestamp to the second, so two runs started within the same second write into the
            // same batch folder.
            string dateLastElaboration = System.DateTime.Now.ToString("yyyyMMdd_HH_mm_ss");
            string folderProviderLotto = System.IO.Path.Combine(folderProvider, dateLastElaboration);
            if (!ClsGestoreFiles.EsistenzaCartella(folderProviderLotto))
            {
                ClsGestoreFiles.CreaCartellaSeInesistente(folderProvider, dateLastElaboration);
            }

            //RECUPERO LISTA METADATI DA WEB SERVICE
            if (GetFileMetadati(urlWsVeltadex, folderDownload, out IEnumerable<string> metadati, ref errors))
            {
                // Stays true only when the remote list is empty. In that case the empty batch
                // folder is deleted after the loop.
                bool deleteCartella = true;
                foreach (var m in metadati)
                {
                    deleteCartella = false;
                    //FILE NAME
                    string _IdCampo = System.IO.Path.GetFileNameWithoutExtension(m);
                    string fileNameMetadato = System.IO.Path.GetFileName(m);
                    string fileNameXml = System.IO.Path.GetFileNameWithoutExtension(m);

                    //PATH FULL
                    string filePathMetadato = System.IO.Path.Combine(folderProviderLotto, fileNameMetadato);
                    string suffisso = null;

                    //recupero metadato
                    if (GetFileMetadato(urlWsVeltadex, folderDownload, _IdCampo, out byte[] f, ref errors))
                    {
                        //scrivo il metadato in un file
                        File.WriteAllBytes(filePathMetadato, f);
                    }
                    else
                    {
                        // A metadata download failure skips this entry, so neither the metadata
                        // nor the invoice is saved and the path is not returned.
                        ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.IMPORT_FE_PASSIVE), "Errore in elaborazione file metadato " + filePathMetadato + ". " + errors, "", sDateRaggruppamento);
                        continue;
                    }

                    //Deserializzo il file di metadati
                    using (MemoryStream ms = new MemoryStream(f))
                    {
                        // The metadata is JSON, and only its NOME_FILE_INPUT field is used: it
                        // holds the original file name, which decides the local extension.
                        string mtd = Newtonsoft.Json.JsonConvert.DeserializeObject<Archiva.ArchivaMetadata>(new StreamReader(ms).ReadToEnd().Trim()).NOME_FILE_INPUT;
                        // IndexOf must be above zero, so the name needs at least one character
                        // before ".xml.p7m". "abc.XML.P7M" becomes ".xml.p7m" because of the
                        // lowering, while a name with no such part falls back to ".xml".
                        if (mtd.ToLower().IndexOf(".xml.p7m") > 0)
                        {
                            suffisso = ".xml.p7m";
                        }
                        else
                        { 
                            suffisso = ".xml";
                        }
                    }

                    // Continuing the example, "123" becomes "123.xml.p7m" or "123.xml". This full
                    // name is also the id requested from the remote service.
                    fileNameXml = fileNameXml + suffisso ;
                    string filePathXml = System.IO.Path.Combine(folderProviderLotto, fileNameXml);

                    //recupero fattura passiva
                    if (GetFatturaPassiva(urlWsVeltadex, folderDownload, fileNameXml, out byte[] f2, ref errors))
                    {
                        // The invoice is written next to its metadata file in the batch folder. A
                        // file with the same name from an earlier download in this folder is
                        // overwritten.
                        File.WriteAllBytes(filePathXml, f2);
                    }
                    else
                    {
                        // The log message names the metadata path, not the invoice path, because
                        // the invoice file was never written.
                        ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.IMPORT_FE_PASSIVE), "Errore in elaborazione fattura elettronica passiva " + filePathMetadato + ". " + errors, "", sDateRaggruppamento);
                        continue;
                    }
                    // Only entries whose metadata and invoice were both saved are returned.
                    ElencoFile.Add(filePathXml);
                }
                // Once any entry was listed, the folder is kept even if every download failed, so
                // the saved metadata stays on disk.
                if (deleteCartella)
                {
                    ClsGestoreFiles.DeleteDirectory(folderProviderLotto);
                }
                return true;
            }
            else
            {
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), errors, "", sDateRaggruppamento);
                return false;
            }
        }

        /// <summary>
        /// Returns all receiving settings for a company in one call. The backup, reject, URL and
        /// download values are required, and the first missing one stops the method with a logged
        /// configuration error. On an early return, the out values not yet read stay null.
        /// </summary>
        public bool Provider_LetturaParametri(string codiceDittaImprInf, string sDateRaggruppamento, out string urlWs, out string backupFolder, out string elaboratiFolder, out string scartoFolder, out string downloadFolder, ref string errors)
        {
            urlWs = null;
            backupFolder = null;
            elaboratiFolder = null;
            scartoFolder = null;
            downloadFolder = null;
            Int32 idProvider = -1;
            string msg = "Inizio lettura Parametri";
            if (!clsHelperProvider.ChkProviderInvio(C_ARCHIVIA, ref idProvider, ref errors)) return false;
            ClsFE_ProviderParametri_Collection loClsFE_ProviderParametri_Collection = new ClsFE_ProviderParametri_Collection();
            if (!clsHelperProvider.GetParametriProvider(idProvider, false, ref loClsFE_ProviderParametri_Collection, ref errors)) return false;
            // Checked in this order: backup, processed, reject, URL, download. The error reported
            // names the first missing parameter.
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_BACKUP, ref backupFolder, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVA_FE_PASSIVE_CARTELLA_BACKUP });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            // The processed folder is optional here: a failed lookup does not stop the method,
            // although the helper may still write to errors.
            clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_ELABORATI, ref elaboratiFolder, ref errors);
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_SCARTO, ref scartoFolder, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVA_FE_PASSIVE_CARTELLA_SCARTO });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_URL_WS_LANVEREN, ref urlWs, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_URL_WS_LANVEREN });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD, ref downloadFolder, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Removes one file from the remote download folder, using the same URL and folder
        /// parameters as the listing. Failures of the remote call are logged under the caller's
        /// grouping key.
        /// </summary>
        public bool Provider_EliminaFile(string codiceDittaImprInf, string sDateRaggruppamento, string nomeFile, ref string errors)
        {
            Int32 idProvider = -1;
            string urlWsVeltadex = null;
            string folderDownload = null;
            string msg = "Inizio richiesta cancellazione documento Fatture Elettroniche Passive da WebServiceProvider";
            //lettura parametri da DB
            if (!clsHelperProvider.ChkProviderInvio(C_ARCHIVIA, ref idProvider, ref errors)) return false;
            ClsFE_ProviderParametri_Collection loClsFE_ProviderParametri_Collection = new ClsFE_ProviderParametri_Collection();
            if (!clsHelperProvider.GetParametriProvider(idProvider, false, ref loClsFE_ProviderParametri_Collection, ref errors)) return false;
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_URL_WS_LANVEREN, ref urlWsVeltadex, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_URL_WS_LANVEREN });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            if (!clsHelperProvider.GetValoreParametro(loClsFE_ProviderParametri_Collection, idProvider, C_ARCHIVIA, codiceDittaImprInf, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD, ref folderDownload, ref errors))
            {
                errors = clsErrori.GetErrorDescription(enumErrore.PROVIDER_NON_CORRETTAMENTE_CONFIGURATO, new string[] { C_ARCHIVIA, C_ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD });
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), msg + errors, "", sDateRaggruppamento);
                return false;
            }
            // The nomeFile given by the caller is passed as the remote id unchanged.
            if (EliminaFile(folderDownload, nomeFile, urlWsVeltadex, ref errors) == true)
            {
                return true;
            }
            else
            {
                ClsFE_ProviderLogAccessi.InsertLog(idProvider, Convert.ToString(TipoOperazioni.RICHIESTA_FE_PASSIVE), errors, "", sDateRaggruppamento);
                return false;
            }
        }
        #endregion

        #region Metodi Archiva
        /// <summary>
        /// Fetches the list of metadata entries in the remote folder as a JSON array of strings. It
        /// returns true only for HTTP 200 with a non-null array. An empty array is a success and
        /// leads to an empty ElencoFile.
        /// </summary>
        private bool GetFileMetadati(string urlWsVeltadex, string folderDownload, out IEnumerable<string> metadati, ref string errors)
        {
            metadati = null;
            // The folder is added to the query string as it is, without URL encoding.
            var client = new RestClient(urlWsVeltadex + "/api/b2b/filemetadati?folder=" + folderDownload);
            var request = new RestRequest(Method.GET);

            try
            {
                IRestResponse response = client.Execute(request);
                // Deserialization runs before the status check. A non-JSON error body therefore
                // raises an exception, which is caught below, and errors gets the exception text
                // instead of the status message.
                metadati = JsonConvert.DeserializeObject<IEnumerable<string>>(response.Content);

                // A non-200 status wins over the content: metadati may already hold a parsed
                // array, but the method still returns false.
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    errors = string.Format("Il servizio WebServiceProvider per Archiva non risponde correttamente. Status Code: {0}", response.StatusCode);
                    return false;
                }
                else if (metadati == null)
                {
                    errors = "Il servizio WebServiceProvider per Archiva ha risposto correttamente ma il risultato è nullo.";
                    return false;
                }
                return true;
            }
            catch (WebException webEx)
            {
                // Reports the HTTP status and the response body text when the exception carries an
                // HTTP response.
                using (var sr = new StreamReader(webEx.Response.GetResponseStream()))
                {
                    if (((webEx.Response as HttpWebResponse)?.StatusCode) != null)
                    {
                        var httpCode = Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode));
                        errors = string.Format("Errore generico Code ({0}) in /api/b2b/filemetadati", Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode)));
                        errors += Environment.NewLine + "Messaggio originale: " + sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex)
            {
                errors = ex.ToString();
            }
            // Reached only after a caught exception; the out value stays null or whatever was
            // parsed before the throw.
            return false;
        }

        /// <summary>
        /// Downloads the raw bytes of one metadata entry by id. It returns true only for HTTP 200;
        /// the bytes are returned unchanged and parsed by the caller.
        /// </summary>
        private bool GetFileMetadato(string urlWsVeltadex, string folderDownload, string id, out byte[] metadato, ref string errors)
        {
            metadato = null;
            var client = new RestClient(urlWsVeltadex + "/api/b2b/filemetadato?folder=" + folderDownload + "&id=" + id);
            var request = new RestRequest(Method.GET);

            try
            {
                IRestResponse response = client.Execute(request);
                // Set before the status check, so on a non-200 answer the out array may hold the
                // error body even though the method returns false.
                metadato = response.RawBytes;

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    errors = string.Format("Il servizio WebServiceProvider per Archiva non risponde correttamente. Status Code: {0}", response.StatusCode);
                    return false;
                }
                return true;
            }
            catch (WebException webEx)
            {
                using (var sr = new StreamReader(webEx.Response.GetResponseStream()))
                {
                    if (((webEx.Response as HttpWebResponse)?.StatusCode) != null)
                    {
                        var httpCode = Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode));
                        errors = string.Format("Errore generico Code ({0}) in /api/b2b/filemetadati", Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode)));
                        errors += Environment.NewLine + "Messaggio originale: " + sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex)
            {
                errors = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Downloads one incoming invoice file by its full name. It follows the same rules as
        /// GetFileMetadato: raw bytes, and success only on HTTP 200.
        /// </summary>
        private bool GetFatturaPassiva(string urlWsVeltadex, string folderDownload, string id, out byte[] fattura, ref string errors)
        {
            fattura = null;
            // Here the id is the file name with its extension, such as "123.xml.p7m", not the bare
            // metadata id.
            var client = new RestClient(urlWsVeltadex + "/api/b2b/fatturapassiva?folder=" + folderDownload + "&id=" + id);
            var request = new RestRequest(Method.GET);

            try
            {
                IRestResponse response = client.Execute(request);
                fattura = response.RawBytes;
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    errors = string.Format("Il servizio WebServiceProvider per Archiva non risponde correttamente. Status Code: {0}", response.StatusCode);
                    return false;
                }
                return true;
            }
            catch (WebException webEx)
            {
                using (var sr = new StreamReader(webEx.Response.GetResponseStream()))
                {
                    if (((webEx.Response as HttpWebResponse)?.StatusCode) != null)
                    {
                        var httpCode = Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode));
                        errors = string.Format("Errore generico Code ({0}) in /api/b2b/filemetadati", Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode)));
                        errors += Environment.NewLine + "Messaggio originale: " + sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex)
            {
                errors = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Requests deletion of one remote file with a GET call. It returns true only on HTTP 200
        /// and sets errors otherwise.
        /// </summary>
        private bool EliminaFile(string folderDownload, string id, string urlWsVeltadex, ref string errors)
        {
            // Parameter order differs from the other helpers: folder first, then id, then base
            // URL.
            var client = new RestClient(urlWsVeltadex + "/api/b2b/delete?folder=" + folderDownload + "&id=" + id);
            var request = new RestRequest(Method.GET);

            try
            {
                IRestResponse response = client.Execute(request);
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    errors = string.Format("Il servizio WebServiceProvider per Archiva non risponde correttamente. Status Code: {0}", response.StatusCode);
                    return false;
                }
                return true;
            }
            catch (WebException webEx)
            {
                using (var sr = new StreamReader(webEx.Response.GetResponseStream()))
                {
                    if (((webEx.Response as HttpWebResponse)?.StatusCode) != null)
                    {
                        var httpCode = Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode));
                        errors = string.Format("Errore generico Code ({0}) in /api/b2b/filemetadati", Convert.ToInt32(((webEx.Response as HttpWebResponse)?.StatusCode)));
                        errors += Environment.NewLine + "Messaggio originale: " + sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex)
            {
                errors = ex.ToString();
            }
            return false;
        }

        #endregion

        #region Membri di I_ProviderFe non serviti da ARCHIVA
        /// <summary>
        /// ARCHIVA gives no status service for the invoices sent: the call is refused with a message.
        /// </summary>
        public bool Provider_LetturaStato(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err)
        {
            err = "Il provider ARCHIVA non fornisce la lettura dello stato delle fatture inviate";
            return false;
        }

        /// <summary>
        /// ARCHIVA passive invoices are read through Provider_LetturaElencoFile: the call is refused with a message.
        /// </summary>
        public bool Provider_ScaricoFatturePassive(string codiceDittaImprInf, string PathFEScaricate, string folderBackUp, string sDateRaggruppamentoLog, ref List<string> ElencoPathCreate, ref string err)
        {
            err = "Il provider ARCHIVA riceve le fatture passive tramite Provider_LetturaElencoFile";
            return false;
        }
        #endregion

        #region IDisposable Support
        /// <summary>
        /// Set on the first Dispose call; later calls find it true and do nothing.
        /// </summary>
        private bool disposedValue = false; 

        protected virtual void Dispose(bool disposing)
        {

            // The class owns no other fields, so disposing only records that the call happened.
            // The flag is never checked before other methods run.
            if (!disposedValue)
            { 
                disposedValue = true;
            }
        }

        /// <summary>
        /// Suppresses finalization of this instance, which has no finalizer of its own.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
