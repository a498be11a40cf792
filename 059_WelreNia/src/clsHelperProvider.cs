/*
 * Static helpers for electronic invoices. They read provider and company settings, check that a
 * provider exists and is enabled, inspect invoice XML files and move files over SFTP.
 * SendFE_BySFTP runs the outbound path: it loads pending invoice rows and reads server, user,
 * password, port and remote folder from the customization parameters. For each invoice it
 * downloads the document to a local file, pushes it through UploadToSFTP, marks it as sent and
 * deletes the local copy. The SFTP helpers each open their own session through OpenFromSFTP.
 * Methods report through a bool return plus a ref error string, and most turn exceptions into
 * text.
 */
using System;
using System.Linq;
using System.Data;
using System.IO;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model.DB;
using ChilkatWrapper;
using FattElettr_1_1;
using FattElettr_1_2_1;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using GestoreFramework = Lanveren.BusinessObject.GestoreFramework;

namespace WelreNia
{
    /// <summary>
    /// Holds no fields, so its static methods share no state between calls.
    /// </summary>
    public class clsHelperProvider
    {
        /// <summary>
        /// Invia le fatture dei clienti in base alle impostazioni dal sistema FE
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public static bool SendFE_BySFTP(ref string err)
        {
            // Any setup failure before the loop returns false. Once the loop starts the method
            // returns true even when single invoices fail, so callers must read err to learn what
            // happened to each invoice.
            try
            {
                DataTable dt = new DataTable();
                // Loads the invoices waiting to be sent for the current business company and firm;
                // on failure the query helper writes its own message into err.
                if (!QueryCustom.GetFE_SendSFTP(GestoreFramework.ClsFramework.AziendaBusiness, GestoreFramework.ClsFramework.DittaBusiness, GestoreFramework.ClsFramework.CodiceDitta,
                           ref dt,
                           ref err)) return false;

                // An empty result is reported as an error, so a caller can tell "nothing to send"
                // apart from a completed run.
                if (dt == null || dt.Rows.Count == 0)
                {
                    err += clsErrori.GetErrorDescription(enumErrore.FE_SEND_SFTP_NESSUN_FILE);
                    return false;
                }
                // The SFTP settings are read one at a time for the current firm and login. The
                // first missing one stops the method with its own error, so a call reports at most
                // one missing setting.
                string paramServer = "";
                // Server
                GestoreFramework.ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_SFTP_SERVER,
                                                                                                 GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramServer);
                if (String.IsNullOrEmpty(paramServer))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_CLI_Server_NON_TROVATO);
                    return false;
                }
                string paramUser = "";
                // Server user
                GestoreFramework.ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_SFTP_USER,
                                                                                                 GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramUser);
                if (String.IsNullOrEmpty(paramUser))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_USER_NON_TROVATO);
                    return false;
                }
                //Password
                string paramPwd = "";
                GestoreFramework.ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_SFTP_PASSWORD,
                                                                                                  GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramPwd);
                // The password must be non-empty. It is used only for authentication and is never
                // written into any message built in this file.
                if (String.IsNullOrEmpty(paramPwd))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_PWD_NON_TROVATO);
                    return false;
                }

                //porta da attaccare
                string paramPorta = "";
                GestoreFramework.ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_SFTP_PORTA,
                                                                                                  GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramPorta);
                if (String.IsNullOrEmpty(paramPorta))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_PORTA_NON_TROVATO);
                    return false;
                }

                int portaCli = 0;
                // The port is stored as text. A non-numeric value such as '22a' is rejected here,
                // while '22' yields portaCli 22.
                if (!int.TryParse(paramPorta, out portaCli))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_PORTA_NON_VALIDA);
                    return false;
                }

                //directory da attaccare
                string paramRemote = "";
                GestoreFramework.ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_SFTP_REMOTE_DIR,
                                                                                                  GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramRemote);
                if (String.IsNullOrEmpty(paramRemote))
                {
                    err += clsErrori.GetErrorDescription(enumErrore.SFTP_FE_REMOTE_DIR_NON_TROVATO);
                    return false;
                }
                string msg = "";

                // Each row names a stored document by category and record id. It also carries the
                // invoice name and SDI id used later to mark the invoice as sent.
                foreach (DataRow dr in dt.Rows)
                {
                    string errUpload = "";
                    int cat = 0;
                    // A non-numeric categoria or idCampo leaves the value at 0, and the document
                    // lookup then runs with that 0.
                    int.TryParse(dr["categoria"].ToString(), out cat);

                    int idxRecord = 0;
                    int.TryParse(dr["idCampo"].ToString(), out idxRecord);

                    // A null result is reported below as a missing file, the same text used when
                    // the download fails.
                    ClsDocumento docFattura = ClsDocumento.GetDocumentoById(cat, idxRecord, false);

                    if (docFattura != null)
                    {
                        string fileName = docFattura.GetNomeFileOriginale();
                        // For each document that is found, msg starts again with that document's
                        // original file name.
                        msg = string.Format("Elaborazione file: '{0}'.", fileName);
                        string fileFullName = "";
                        string estFileName = "";
                        ClsGestoreFiles.TrovaEstensione(fileName, out estFileName);
                        // Writes the stored document to a local file and returns its full path in
                        // fileFullName. That path is both the upload source and the file deleted
                        // afterwards.
                        bool flEsitoDowload = docFattura.DowloadFileAs(fileName, ref fileFullName);
                        if (flEsitoDowload)
                        {
                            string destFolder = Path.GetDirectoryName(Path.GetFullPath(fileFullName));
                            // Every invoice opens a new SFTP session with the same settings.
                            if (UploadToSFTP(
                                paramServer, paramUser, paramPwd, portaCli, paramRemote,
                                fileFullName,
                                ref errUpload))
                            {
                                // se l'invio è andato a buon fine -> aggiorno la FATTURA
                                string errUpd = "";
                                msg += string.Format(" - Fattura  inviata.");
                                // The invoice is marked as sent only after a successful upload. If
                                // the update fails, the upload is not undone and the problem shows
                                // only in msg.
                                if (!QueryCustom.SetFE_SendSFTP(GestoreFramework.ClsFramework.AziendaBusiness, GestoreFramework.ClsFramework.DittaBusiness,
                                                                dr["ie_nome_fattura"].ToString(), dr["ie_id_sdi"].ToString(),
                                                                ref errUpd))
                                {
                                    msg += " Errore nela valorizzazione della FATTURA come inviata.  Err:" + errUpd + Environment.NewLine;
                                }
                            }
                            else
                            {
                                // The failure text repeats server, user, port, remote folder and
                                // local path, together with the upload error.
                                msg += string.Format(" - Fattura non inviata. Errore nell'invio  del file. Sftp Server: '{0}', Sftp User: '{1}', Sftp Porta: '{2}', Sftp Remote Dir= '{3}', Path File Zip: '{4}'. Errore: '{5}' ", paramServer, paramUser,
                                                    portaCli.ToString(), paramRemote, fileFullName, errUpload);
                            }

                            // The local copy is removed whether or not the upload worked. Any
                            // exception is swallowed, so one file that cannot be deleted does not
                            // stop the remaining invoices.
                            try { ClsGestoreFiles.DeleteFile(fileFullName, false); }
                            catch { }
                        }
                        else
                        {
                            msg += string.Format(" - Fattura non inviata. File non trovato.");
                        }
                    }
                    else
                    {
                        msg += string.Format(" - Fattura non inviata. File non trovato.");
                    }
                    // Each row's message is appended to err on its own line, so err becomes a log
                    // with one line per invoice.
                    err += msg + Environment.NewLine;
                }

                return true;
            }
            catch (Exception ex)
            {
                // This is an assignment, not an append: an unexpected exception replaces
                // everything err had collected, including the messages for invoices already
                // processed.
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads a semicolon-separated file into a new DataTable. Column names come from the first
        /// line and all values stay strings. csvfolderPath is opened directly as one file.
        /// </summary>
        public static bool GetDataTabletFromCSVFile(string csvfolderPath, ref DataTable csvData, ref string err)
        {
            // csvData is replaced before anything is read, so on failure the caller gets an empty
            // table rather than its previous one.
            csvData = new DataTable();
            try
            {
                using (StreamReader sr = new StreamReader(csvfolderPath))
                {
                    // The split is plain, so semicolons inside quotes still split fields.
                    // Duplicate header names make Columns.Add throw, and an empty file makes
                    // ReadLine return null; both cases end in the catch.
                    string[] headers = sr.ReadLine().Split(';');
                    foreach (string header in headers)
                    {
                        csvData.Columns.Add(new DataColumn(header));
                    }
                    while (!sr.EndOfStream)
                    {
                        string[] rows = sr.ReadLine().Split(';');
                        // Rows whose field count differs from the header are skipped without
                        // notice. With a three-column header, 'a;b' and 'a;b;c;d' are dropped and
                        // 'a;b;c' is kept. A blank line splits into one field, so it is kept only
                        // for a one-column file.
                        if (rows.Length == csvData.Columns.Count)
                        {
                            DataRow dr = csvData.NewRow();
                            dr.ItemArray = rows;
                            csvData.Rows.Add(dr);
                        }
                    }
                }

                // A file with only a header line still succeeds, giving a table with columns and
                // no rows.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;

            }
        }

        /// <summary>
        /// Restituise la parte del file legata alla fattura e il tipo documento legato alla fattura
        /// </summary>
        /// <param name="fileName">Nome file completo del file</param>
        /// <param name="fattura">Output file della fattura</param>
        /// <param name="tipodocFe">Tipo documento legato al file</param>
        /// <param name="Error">Messaggio di errore</param>
        /// <param name="bImpersonator">Indica se il programma usa tutente di rete</param>
        /// <returns></returns>
        public static bool GetInfoFile(string fileName, ref byte[] fattura, ref ClsFE_TipoDocumento tipodocFe, ref string Error, bool bImpersonator)
        {
            // ver keeps the enum default unless the version reader recognizes the file.
            Utility.ClsVersione.VersioneFatturaElettronica ver = default(Utility.ClsVersione.VersioneFatturaElettronica);
            try
            {
                // bImpersonator is passed on, so the existence check can run as the network user.
                if (!ClsGestoreFiles.EsistenzaFile(fileName, bImpersonator))
                {
                    Error = "Attenzione file non trovato o non raggungibile. File: " + fileName;
                    return false;
                }

                // When the version cannot be found, the method returns false here without adding
                // its own text to Error.
                if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(fileName, out ver))
                {
                    return false;
                }

                string gestionaleTipoDoc = "";
                // Both supported schema versions follow the same steps with their own generated
                // classes and XSD. Any other version skips both branches and leaves
                // gestionaleTipoDoc empty for the lookups below.
                if (ver == Utility.ClsVersione.VersioneFatturaElettronica.v1_1)
                {
                    FattElettr_1_1.FatturaElettronicaType FattElettr = null;
                    // The file is deserialized before it is validated. Malformed XML therefore
                    // throws here and is reported by the outer catch as a read error.
                    FattElettr = (FattElettr_1_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(fileName, typeof(FattElettr_1_1.FatturaElettronicaType));

                    ClsXml ICLX = new ClsXml();

                    // Validation writes its own detail into Error, and that detail is then
                    // prefixed with a general notice.
                    if (!ICLX.ValidazioneXml(fileName, ICLX.XsdFatturaElettronica_v1_1, ref Error))
                    {
                        Error = "Attenzione file xml non validato. " + Environment.NewLine + Error;
                        return false;
                    }
                    try
                    {
                        // Only the first invoice body is read, so a file with several bodies is
                        // classified by its first one. A missing element along this chain throws
                        // and is reported with the extraction message.
                        gestionaleTipoDoc = FattElettr.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception Ex)
                    {
                        Error = Error + "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + Environment.NewLine + Ex.ToString();
                        return false;
                    }

                }
                else if (ver == Utility.ClsVersione.VersioneFatturaElettronica.v1_2_1)
                {
                    FattElettr_1_2_1.FatturaElettronicaType FattElettr = null;
                    FattElettr = (FattElettr_1_2_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(fileName, typeof(FattElettr_1_2_1.FatturaElettronicaType));

                    ClsXml ICLX = new ClsXml();

                    if (!ICLX.ValidazioneXml(fileName, ICLX.XsdFatturaElettronica_v1_2_1, ref Error))
                    {
                        Error = "Attenzione file xml non validato. " + Environment.NewLine + Error;
                        return false;
                    }
                    try
                    {
                        gestionaleTipoDoc = FattElettr.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception Ex)
                    {
                        Error = Error + "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + Environment.NewLine + Ex.ToString();
                        return false;
                    }

                }
                string serie = "";
                // Some document types are set up per series rather than only through the wildcard.
                // For those, the series is extracted from the file and used in the lookup.
                if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(gestionaleTipoDoc))
                {
                    if (!ClsFE_TipoDocumento.EstraiSerie(fileName, true, out serie, out Error))
                    {
                        Error = "Errore durante l'estrazione della serie. " + Environment.NewLine + Error;
                        return false;
                    }

                    tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(gestionaleTipoDoc, serie);
                }
                if (tipodocFe == null || tipodocFe.CodFE == null)
                {
                    tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(gestionaleTipoDoc, "*");
                }


                // Only a missing entry fails here. An entry found by the wildcard lookup is
                // accepted even if its CodFE is null.
                if (tipodocFe == null)
                {
                    Error += "Il tipo documento con chiave gestionale " + gestionaleTipoDoc + " non è esistente.";
                    return false;
                }

                // The whole file is read into memory only after every check passes, so fattura is
                // left untouched on every false return.
                fattura = File.ReadAllBytes(fileName);
                return true;
            }
            catch (Exception ex)
            {
                // Only ex.Message is kept here, while the other methods keep the full exception
                // text.
                Error = "Errore nella lettura del file. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Restituisce l'elenco dei parametri dedfiniti per quel Provider
        /// </summary>
        /// <param name="CodProvider"></param>
        ///  <param name="bInvio"></param>
        /// <param name="collParametri"></param>
        /// <param name="_error"></param>
        /// <returns></returns>
        public static bool GetParametriProvider(int CodProvider, Boolean bInvio, ref ClsFE_ProviderParametri_Collection collParametri, ref string _error)
        {
            try
            {
                // bInvio selects the sending or the receiving parameter set of the provider. A
                // null collection is the only failure, and the error names the missing direction;
                // an empty collection counts as success.
                collParametri = ClsFE_ProviderParametri.GetAllCollectionByProvider(CodProvider, bInvio);
                if (collParametri == null)
                {
                    if (bInvio)
                        _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDERPARAM_BY_PROVIDER_INVIO_NON_DEFINITO);
                    else
                        _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDERPARAM_BY_PROVIDER_RICEZIONE_NON_DEFINITO);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                _error = "Errore in GetParametriProvider. Err" + ex.ToString();
                return false;
            }
        }

        public static bool GetProviderByDittaImp(string codiceDittaImprInf, bool bInvio, ref int idProvider, ref string err)
        {
            // dittaProvider only builds the label for the not-found message. For example, company
            // '001' gives '001 INVIO' on the sending path.
            string dittaProvider = codiceDittaImprInf;
            //ottengo la chiave del ctrl manu da dittaimprinfo
            ClsFE_ProviderDittaImp provider = null;
            if (bInvio)
            {
                dittaProvider += " INVIO";
                provider = ClsFE_ProviderDittaImp.GetProviderInvioByDitta(codiceDittaImprInf);
            }
            else
            {
                dittaProvider += " RICEZIONE ";
                // Only the receiving lookup takes err, and whatever it writes is added to the
                // label. Its detail therefore survives in the final message even though err is
                // overwritten below.
                provider = ClsFE_ProviderDittaImp.GetProviderRicezioneByDitta(codiceDittaImprInf, ref err);
                dittaProvider += err;
            }
            // There is no try/catch in this method, so exceptions from the lookups reach the
            // caller. idProvider is written only on success.
            if (provider == null)
            {
                err = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDERDITTAIMP_NON_TROVATO,
                                                new string[] { dittaProvider });
                return false;
            }
            idProvider = provider.CodiceProvider;
            return true;
        }

        /// <summary>
        /// Controlla se il Provider sia prsente e abilitato all'invio o alla ricezione
        /// </summary>
        /// <param name="CodProvider"></param>
        /// <param name="bRicezion"></param>
        /// <param name="_error"></param>
        /// <returns></returns>
        public static bool ChkProvider(int CodProvider, bool bRicezion, ref string _error)
        {
            try
            {
                // Looks the provider up by primary key. A missing row is reported with the numeric
                // code, since no description is available.
                ClsFE_Provider vettore = ClsFE_Provider.GetByPk(CodProvider);

                if (vettore == null)
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_NON_TROVATO,
                                                    new string[] { CodProvider.ToString() });
                    return false;
                }


                // bRicezion chooses which service flag must be set: reception when true, sending
                // when false. clsProvider_FE_Attive passes false both for reading status and for
                // sending invoices.
                if (bRicezion)
                {
                    if (!vettore.flServizioRicezione)
                    {
                        _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_RICEZIONE_NON_DEFINITO,
                                                                new string[] { vettore.Descrizione });
                        return false;
                    }
                }
                else
                {
                    if (!vettore.flServizioInvio)
                    {
                        _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_INVIO_NON_DEFINITA,
                                                                    new string[] { vettore.Descrizione });
                        return false;
                    }
                }
                // The class name must be present because clsProvider_FE_Attive resolves it by
                // reflection to the provider implementation. A blank name reuses the not-found
                // error, filled with the description.
                if (String.IsNullOrEmpty(vettore.classe))
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_NON_TROVATO,
                                                    new string[] { vettore.Descrizione });
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                _error = "Errore in ChkProviderInvio. Err" + ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Controlla se il Provider sia prsente e abilitato alla Ricezione
        /// </summary>
        /// <param name="DescProvider"></param>
        /// <param name="CodProvider"></param>
        /// <param name="_error"></param>
        /// <returns></returns>
        public static bool ChkProviderRicezione(string DescProvider, ref int CodProvider, ref string _error)
        {
            try
            {
                // Runs the same checks as the receiving branch of ChkProvider, but finds the
                // provider by description and returns its code.
                ClsFE_Provider vettore = ClsFE_Provider.GetByDescrizione(DescProvider);
                if (vettore == null)
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_NON_TROVATO,
                                                    new string[] { DescProvider });
                    return false;
                }

                if (!vettore.flServizioRicezione)
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_RICEZIONE_NON_DEFINITO,
                                                            new string[] { vettore.Descrizione });
                    return false;
                }
                if (String.IsNullOrEmpty(vettore.classe))
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_NON_TROVATO,
                                                    new string[] { vettore.Descrizione });
                    return false;
                }
                // CodProvider is written only when every check passes, so on failure the caller's
                // value is unchanged.
                CodProvider = vettore.Codice;
                return true;
            }
            catch (Exception ex)
            {
                _error = "Errore in ChkProviderInvio. Err" + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Controlla se il Provider sia prsente e abilitato all'invio
        /// </summary>
        /// <param name="DescProvider"></param>
        /// <param name="CodProvider"></param>
        /// <param name="_error"></param>
        /// <returns></returns>
        public static bool ChkProviderInvio(string DescProvider, ref int CodProvider, ref string _error)
        {
            try
            {
                ClsFE_Provider vettore = ClsFE_Provider.GetByDescrizione(DescProvider);
                if (vettore == null)
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_NON_TROVATO,
                                                    new string[] { DescProvider });
                    return false;
                }

                // The error text uses the description passed by the caller rather than the one
                // stored on the provider.
                if (!vettore.flServizioInvio)
                {
                    _error = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_DESC_INVIO_NON_DEFINITA,
                                                                new string[] { DescProvider });
                    return false;
                }
                // CodProvider changes only on success.
                CodProvider = vettore.Codice;
                return true;
            }
            catch (Exception ex)
            {
                _error = "Errore in ChkProviderInvio. Err" + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Restituisce il valore del parametro del provider per la ditta
        /// </summary>
        /// <param name="collParametri"></param>
        /// <param name="codProvider"></param>
        /// <param name="descProvider"></param>
        /// <param name="codiceDittaImprInf"></param>
        /// <param name="NomeParametro"></param>
        /// <param name="valoreParametro"></param>
        /// <param name="_err"></param>
        /// <returns></returns>
        public static bool GetValoreParametro(ClsFE_ProviderParametri_Collection collParametri, int codProvider, string descProvider,
                                                string codiceDittaImprInf, string NomeParametro, ref string valoreParametro, ref string _err)
        {
            try
            {
                // trovo il paramtero
                ClsFE_ProviderParametri par = collParametri.Find(delegate (ClsFE_ProviderParametri x)
                {
                    // Matching ignores case and trims the stored name but not NomeParametro.
                    // Stored ' Host ' matches 'host', while 'host ' matches nothing. A null
                    // collection throws and ends in the catch.
                    return x.Parametro.Trim().ToLower() == NomeParametro.ToLower();
                });
                if (par == null)
                {
                    _err = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_CONF_ERRATA,
                                                          new string[] { descProvider, NomeParametro });

                    return false;
                }

                // The value is fetched with the stored, untrimmed parameter name together with the
                // company code and provider. The key in the value table must match that stored
                // name exactly.
                ClsFE_ProviderParametriValori vp = ClsFE_ProviderParametriValori.GetByPk(codiceDittaImprInf, codProvider, par.Parametro);

                // A parameter that is defined but has no value for this company gives the same
                // configuration error as one that is not defined.
                if (vp == null)
                {
                    _err = clsErrori.GetErrorDescription(enumErrore.FE_PROVIDER_CONF_ERRATA,
                                                          new string[] { descProvider, NomeParametro });

                    return false;
                }
                valoreParametro = vp.Valore;
                return true;
            }
            catch (Exception ex)
            {
                _err = ex.ToString();
                return false;
            }
        }

        #region SFTP
        public static bool OpenFromSFTP(string hostname, string user, string pwd, int port, ref SFtpWrapper objsftp, ref string _error)
        {
            try
            {
                // _error is cleared first, so the caller sees only this connection's messages.
                _error = "";
                // objsftp is ref, so after any later failure the caller still receives the object
                // created here, not null.
                objsftp = new SFtpWrapper(GestoreFramework.UtilityBF.PathChilkat());
                // The component must be unlocked before any other call on it.
                if (!objsftp.UnlockComponent())
                {
                    _error += "UnlockComponent- " + objsftp.LastErrorText + Environment.NewLine;
                    return false;
                }

                //imposto l'idlera a 15 secondi, se entro 15 secondi non gli passo un comando sftp si chiude autimaticamente
                objsftp.IdleTimeoutMs = 15000;
                // Connection attempts also give up after 15000 ms, that is 15 seconds.
                objsftp.ConnectTimeoutMs = 15000;
                // The steps run strictly in order: connect, password authentication, then SFTP
                // initialization. File operations need all three to have succeeded.
                if (!objsftp.Connect(hostname, port))
                {
                    _error += "Errore durante la connessione. Host: " + objsftp.LastErrorText + Environment.NewLine;
                    return false;
                }
                if (!objsftp.AuthenticatePw(user, pwd))
                {
                    _error += "Errore durante l'autenticazione. Username: " + objsftp.LastErrorText + Environment.NewLine;
                    return false;
                }
                if (!objsftp.InitializeSftp())
                {
                    _error += "Errore durante l'inizializzazione" + objsftp.LastErrorText + Environment.NewLine;
                    return false;
                }


                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended after any messages already collected.
                _error += ex.ToString();
                return false;
            }

        }

        public static bool UploadToSFTP(string hostname, string user, string pwd, int port, string remoteDir, string localDir, ref string _error)
        {
            try
            {
                _error = "";
                SFtpWrapper objsftp = null;
                string log = "DowloadFromSFTP" + Environment.NewLine;
                // log is reassigned, not appended, so it starts with the parameter line. It is
                // added in front of _error only on failure and does not include the password.
                log = "Parametri: hostname:'" + hostname + "' User= '" + user + "' port= '" + port.ToString() + "' remoteDir= '" + remoteDir + "' localdir='" + localDir + "'" + Environment.NewLine;

                // On failure OpenFromSFTP has already filled _error. The parameter log and the
                // name of the failing step are put in front of it.
                if (!OpenFromSFTP(hostname, user, pwd, port, ref objsftp, ref _error))
                {
                    log += "OpenFromSFTP" + Environment.NewLine;
                    _error = log + _error;
                    return false;
                }
                // localDir is used as a file path: its file name is joined to remoteDir. For
                // example, '/in' and 'C:\tmp\a.xml' give '/in/a.xml'. With createTruncate, an
                // existing remote file of that name is overwritten.
                string openedFile = objsftp.OpenFile(remoteDir + "/" + Path.GetFileName(localDir), "writeOnly", "createTruncate");
                // OpenFile returns a handle string rather than a bool, so success is read from
                // LastMethodSuccess.
                if (!objsftp.LastMethodSuccess)
                {
                    log += "OpenFile SFTP: " + objsftp.LastErrorText + Environment.NewLine;
                    _error = log + _error;
                    return false;
                }
                // The upload writes the local file through the handle opened above.
                if (!objsftp.UploadFile(openedFile, localDir))
                {
                    log += "UploadFile SFTP" + Environment.NewLine;
                    _error = log + _error;
                    return false;
                }

                // A failed close makes the whole call return false, even after UploadFile
                // succeeded.
                if (!objsftp.CloseHandle(openedFile))
                {
                    log += "CloseHandle SFTP:" + objsftp.LastErrorText + Environment.NewLine;
                    _error = log + _error;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                _error += ex.ToString();
                return false;
            }
        }
        public static bool DowloadFromSFTP(string hostname, string user, string pwd, int port, string remoteDir, string localDir, ref string _error)
        {
            try
            {
                _error = "";
                SFtpWrapper objsftp = null;
                string log = "DowloadFromSFTP" + Environment.NewLine;
                // As in UploadToSFTP, log begins with the parameter line because this assignment
                // replaces the one before.
                log = "Parametri: hostname:'" + hostname + "' User= '" + user + "' port= '" + port.ToString() + "' remoteDir= '" + remoteDir + "' localdir='" + localDir + "'" + Environment.NewLine;

                if (!OpenFromSFTP(hostname, user, pwd, port, ref objsftp, ref _error))
                {
                    log += "OpenFromSFTP" + Environment.NewLine;
                    _error = log + _error;
                    return false;
                }
                // 0 and recurse set to true are passed straight to SyncTreeDownload, with
                // remoteDir as the remote source and localDir as the local target.
                int maxDownloads = 0;
                bool recurse = true;
                if (!objsftp.SyncTreeDownload(remoteDir, localDir, maxDownloads, recurse))
                {
                    log += "SyncTreeDownload" + Environment.NewLine;
                    _error = log + _error;
                    // On a sync failure the component's last error is added after the log and the
                    // connection messages.
                    _error += "Errore durante connessione al server " + objsftp.LastErrorText;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                _error += ex.ToString();
                return false;
            }

        }
        public static bool DeleteToSFTP(string hostname, string user, string pwd, int port, string remoteDirFile, ref string _error)
        {
            try
            {
                _error = "";
                SFtpWrapper objsftp = null;
                // Unlike the upload and download helpers, a connection failure returns
                // OpenFromSFTP's message alone, without a parameter log.
                if (!OpenFromSFTP(hostname, user, pwd, port, ref objsftp, ref _error))
                {
                    return false;
                }

                // remoteDirFile is the full remote path of the single file to remove.
                if (!objsftp.RemoveFile(remoteDirFile))
                {
                    _error += "Errore durante connessione al server " + objsftp.LastErrorText;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                _error += ex.ToString();
                return false;
            }


        }

        #endregion
    }
}
