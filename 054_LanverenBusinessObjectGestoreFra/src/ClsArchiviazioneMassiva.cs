/*
 * Archives every file of a managed type found in a source folder into one document category. Each
 * document's fields are filled from pieces of its file name, as an XML mapping file describes.
 * ArchiviazioneMassivaBatch reads an XML settings file, logs the user in, turns the settings into
 * flags and calls ArchiviazioneMassiva. ArchiviazioneMassiva opens a temporary .tmp log and runs
 * VerificheFormali to get the file list and mapping; then, for each file, it optionally checks for
 * duplicates, fills fields with AggiornaAttributiDastringa and saves. All outcomes go through
 * ClsException.GestException into that log, and the shared static ClsException.TipoMessaggio is
 * switched and restored around the work. At the end Rinominafile turns the .tmp log into the final
 * .log file, appending when that file already exists.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public static class ClsArchiviazioneMassiva
    {
        /// <summary>
        /// Base log name. ArchiviazioneMassiva strips its .log extension and uses the rest for both
        /// the temporary and the final name, e.g. 'Log Elaborazione Archiviazione Massiva.tmp',
        /// later renamed to 'Log Elaborazione Archiviazione Massiva.log' in the log folder.
        /// </summary>
        public const string C_NomeFileLog = "Log Elaborazione Archiviazione Massiva.log";
        /// <summary>
        /// metodo per archiviazione massiva chiamata da batch
        /// </summary>
        public static void ArchiviazioneMassivaBatch(string pathXmlImpostazioni, bool bImpersonator, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            // ClsException.TipoMessaggio is static and shared, so its value on entry is saved
            // here. It is put back before the login-failure returns, after the run and in the
            // catch.
            ClsStrutture.enumMessaggeType TipoMessaggioBk = ClsException.TipoMessaggio;
            try
            {
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.G;
                #region lettura file impostazioni
                // The settings file is checked with the impersonation flag the caller passes. A
                // missing file is only logged, and the method returns without running anything.
                if (!ClsGestoreFiles.EsistenzaFile(pathXmlImpostazioni, bImpersonator))
                {
                    ClsException.GestException("Attenzione file impostazioni non trovato. File:" + pathXmlImpostazioni, enumErrorType.ERRORE, "ArchiviazioneMassivaBatch");
                    return;
                }
                // The settings are deserialized into ELAB. The fields used below are LOGIN,
                // CODDITTABF, OPERAZIONESUESISTENTE, ELIMINAORIGINALE, PATH, FILEMAPPA and CODCAT.
                ELAB parametriElaborazione = new ELAB();
                try
                {
                    System.IO.TextReader reader = new System.IO.StreamReader(pathXmlImpostazioni);
                    System.Xml.Serialization.XmlSerializer tempXmlSer = new System.Xml.Serialization.XmlSerializer(typeof(ELAB));
                    parametriElaborazione = (ELAB)tempXmlSer.Deserialize(reader);
                    reader.Close();
                }
                catch (Exception ex)
                {
                    // A settings file the serializer cannot read is logged with the serializer's
                    // message and stops the batch.
                    ClsException.GestException("Attenzione file impostazioni non ben formattato. " + ex.Message, enumErrorType.ERRORE, "ArchiviazioneMassivaBatch");
                    return;
                }
                #endregion
                string FileLog = "";
                bool valoreRestituito = false;
                bool BypassPassword = false;
                // The login calls get an empty password with password bypass off.
                // RichiediCambioPassword is passed by reference through both calls, so whatever
                // they set reaches the batch caller.
                string Password = "";
                #region verifica credenziali utente
                // Both calls must succeed in this order: ValidaLoginBusinessFile for the login and
                // company code, then ImpostaDatiLogin with the same values. Either failure is
                // logged and ends the batch.
                if (!ClsSecurity.ValidaLoginBusinessFile(parametriElaborazione.LOGIN, Password, parametriElaborazione.CODDITTABF, out valoreRestituito, false, BypassPassword, provenienza, ref RichiediCambioPassword))
                {
                    ClsException.GestException("Utente non abilitato. ", enumErrorType.ERRORE, "ArchiviazioneMassivaBatch");
                    ClsException.TipoMessaggio = TipoMessaggioBk;
                    return;
                }
                else
                {
                    if (!ClsSecurity.ImpostaDatiLogin(parametriElaborazione.LOGIN, Password, parametriElaborazione.CODDITTABF, BypassPassword, provenienza, ref RichiediCambioPassword))
                    {
                        ClsException.GestException("Accesso a Business File negato. ", enumErrorType.ERRORE, "ArchiviazioneMassivaBatch");
                        ClsException.TipoMessaggio = TipoMessaggioBk;
                        return;
                    }

                }
                #endregion
                bool EscludiDuplicati = false;
                bool bAggiorna = false;
                // OPERAZIONESUESISTENTE decides what happens to a file whose name already exists
                // in the category, ignoring case and spaces. 'S' skips it and 'A' updates the
                // existing document. Null or any other value archives it again without any
                // duplicate lookup.
                if (parametriElaborazione.OPERAZIONESUESISTENTE != null)
                {
                    if (parametriElaborazione.OPERAZIONESUESISTENTE.ToUpper().Trim() == "S")
                    {
                        EscludiDuplicati = true;
                    }
                    if (parametriElaborazione.OPERAZIONESUESISTENTE.ToUpper().Trim() == "A")
                    {
                        bAggiorna = true;
                    }
                }
                bool bEliminaOriginale = false;
                // ELIMINAORIGINALE 'S' gives false here, which ArchiviazioneMassiva receives as
                // bMantientiFile, so each source file is deleted after a successful save. Any
                // other non-null value gives true and keeps the files. A null setting leaves
                // false, so files are deleted.
                if (parametriElaborazione.ELIMINAORIGINALE != null)
                {
                    bEliminaOriginale = (parametriElaborazione.ELIMINAORIGINALE.ToUpper().Trim() != "S");
                }
                // The returned log path and the boolean result are not used by the batch; outcomes
                // are visible only in the log file.
                ArchiviazioneMassiva(parametriElaborazione.PATH, parametriElaborazione.FILEMAPPA, parametriElaborazione.CODCAT, EscludiDuplicati, bAggiorna, bEliminaOriginale, out FileLog);
                ClsException.TipoMessaggio = TipoMessaggioBk;
            }
            catch (Exception)
            {
                // Any exception is swallowed here after the message type is restored, so the batch
                // caller receives no error.
                ClsException.TipoMessaggio = TipoMessaggioBk;
            }
        }
        /// <summary>
        /// Medotodo che esegue l'archigiazione massiva di files
        /// </summary>
        /// <param name="pathSorgenti">path dal quale leggere i files da archiviare</param>
        /// <param name="PathFileMappatura">file xml di mappatura</param>
        /// <param name="idCategoria">idcategoria su cui inserire i files</param>
        /// <param name="bEscludiDuplicati">se true i file già presenti nella categoria non verranno archiviati e verrà segnallata l'anomalia nel file di log</param>
        /// <param name="bAggiorna">se true i file già presenti in categoria e con lo stesso verranno sovrascrittii con i nuovi files trovati</param>
        /// <param name="bMantientiFile">se false verrà cancellato il file originale se l'archiviazione è corretta</param>
        public static bool ArchiviazioneMassiva(string pathSorgenti, string PathFileMappatura, int idCategoria, bool bEscludiDuplicati, bool bAggiorna, bool bMantientiFile, out string FileLog)
        {
            // AzzeraLogGiorno and the log folder come from customization parameters read for
            // ClsFramework.CodiceDitta and ClsFramework.Login. The log folder defaults to the
            // source folder and is replaced only by a non-blank parameter value.
            bool AzzeraLogGiorno = false;
            string PathLog = pathSorgenti;
            string strValor;
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ARCH_MASS_AZZERA_FILE_LOG, ClsFramework.CodiceDitta, ClsFramework.Login, out strValor);
            if (strValor != null && strValor.Trim().ToUpper() == "S") { AzzeraLogGiorno = true; }
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ARCH_MASS_PATH_FILE_LOG, ClsFramework.CodiceDitta, ClsFramework.Login, out strValor);
            if (strValor != null)
            {
                if (strValor.Trim() != ""){PathLog = strValor.Trim(); }
            }
            FileLog = "";
            // The general log name is kept as a fallback. It is used when the temporary log cannot
            // be created, and as the rename target in the catch below.
            string NomeFileLog = ClsException.NomeFileLog;
            string NomeLogTemporaneo = C_NomeFileLog.Replace(".log", "");
            // With ARCH_MASS_AZZERA_FILE_LOG set to 'S', a yyyyMMdd_HHmmss timestamp is prefixed,
            // so each run gets its own log file. Otherwise every run targets the same .log name,
            // and Rinominafile appends the new run to it.
            if (AzzeraLogGiorno)
            {
                DateTime ogg = DateTime.Now;
                NomeLogTemporaneo = ogg.ToString("yyyyMMdd_HHmmss") + " " + NomeLogTemporaneo;
            }
            // The final .log path is computed before '.tmp' is added, so NomeFileLogTempOrdinato
            // and FileLog differ only in extension.
            string NomeFileLogTempOrdinato = System.IO.Path.Combine(PathLog, NomeLogTemporaneo + ".log");
            NomeLogTemporaneo = NomeLogTemporaneo + ".tmp";
            FileLog = System.IO.Path.Combine(PathLog, NomeLogTemporaneo);
            // If the .tmp log cannot be created, logging falls back to the general log name. If
            // that name is empty, or creating it also fails, the method returns false before any
            // file is processed, with FileLog holding that name.
            if (!ClsException.CreateFileLog(FileLog))
            {
                FileLog = NomeFileLog;
                if (FileLog == string.Empty) return false;
                if (!ClsException.CreateFileLog(FileLog)) return false;
            }
            ClsStrutture.enumMessaggeType TipoMessaggioBk = ClsException.TipoMessaggio;
            // Message type G is in effect for the log lines written during the run. It is switched
            // to A only around the duplicate lookup and the save call.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.G;
            try
            {
                int FileTrovati = 0;
                int FileInseriti = 0;
                int FileNonInseriti = 0;

                #region controlli formali

                string[] ListaFile = null;
                CATEGORIA_ELAB mappaturaObject = new CATEGORIA_ELAB();
                // VerificheFormali fills ListaFile with the files whose extension is managed and
                // fills the deserialized mapping. On failure the log is still renamed, so the
                // reasons it recorded end up in the final .log file.
                if (!VerificheFormali(pathSorgenti, PathFileMappatura, idCategoria, ref ListaFile, ref mappaturaObject))
                {
                    FileLog = Rinominafile(FileLog, NomeFileLogTempOrdinato);
                    return false;
                }

                #endregion
                // FileTrovati counts only the files that passed the extension filter, not every
                // file in the folder.
                if (ListaFile != null) { FileTrovati = ListaFile.Count(); }
                #region inserimento file
                for (int i = 0; i < ListaFile.Length; i++)
                {
                    #region inserimento
                    // nomeFileDowload is the full path used for loading and deleting. FileName is
                    // the bare name used for the duplicate filter, the document name, the field
                    // mapping and the log lines.
                    string nomeFileDowload = ListaFile[i];

                    string FileName = ClsGestoreFiles.GetNomeFilesFromPath(nomeFileDowload);
                    // Every log line for a file starts with 'File:<name>#Esito:', followed by the
                    // outcome and '#'-separated text.
                    string Messaggio = "File:" + FileName + "#Esito:";
                    bool bNextFile = false;
                    // ListaTrovati stays empty when no duplicate mode is active, which sends the
                    // document load below to the id 0 call.
                    List<int> ListaTrovati = new List<int>();
                    // The lookup matches documents in this category for the current company with
                    // the same original file name and marked as latest revision 'S'. Older
                    // revisions of the same file therefore do not count as duplicates.
                    if (bEscludiDuplicati | bAggiorna)
                    {
                        List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();
                        ClsFiltroGenerico RicercaFiltro = new ClsFiltroGenerico();
                        RicercaFiltro.NomeFiltro = "CodiceDitta";
                        RicercaFiltro.Operatore = "=";
                        RicercaFiltro.Valore = ClsFramework.CodiceDitta;
                        RicercaFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                        ListaFiltri.Add(RicercaFiltro);
                        #region nomefile
                        ClsFiltroGenerico nome = new ClsFiltroGenerico();
                        nome.NomeFiltro = "NomeFileOriginale";
                        nome.Operatore = "=";
                        nome.Valore = FileName;
                        nome.Tipo = Tipo.GetTipoGenericByLettera("A");
                        ListaFiltri.Add(nome);
                        #endregion
                        #region ultima revisione
                        ClsFiltroGenerico ult_rev = new ClsFiltroGenerico();
                        ult_rev.NomeFiltro = "Ultima Revisione";
                        ult_rev.Operatore = "=";
                        ult_rev.Valore = "S";
                        ult_rev.Tipo = Tipo.GetTipoGenericByLettera("A");
                        ListaFiltri.Add(ult_rev);
                        #endregion
                        // Message type A is set only for the lookup call, and G is restored right
                        // after it.
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.A;
                        ListaTrovati = ClsDocumento.GetListaDocumenti(idCategoria, ListaFiltri);
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.G;
                        if (ListaTrovati != null)
                        {
                            if (ListaTrovati.Count > 0)
                            {
                                // With duplicate exclusion, any match skips the file. In update
                                // mode, more than one match skips it, since no single document can
                                // be chosen. Exactly one match goes on to update that document.
                                if (bEscludiDuplicati)
                                {
                                    bNextFile = true;
                                    ClsException.GestException(Messaggio + "WARNING# File esistente in categoria. Elaborazione non effettuata. ", enumErrorType.ERRORE, "ArchiviazioneMassiva");
                                    FileNonInseriti++;
                                }
                                else if (bAggiorna & ListaTrovati.Count > 1)
                                {
                                    bNextFile = true;
                                    ClsException.GestException(Messaggio + "WARNING# File esistente in categoria." +
                                        "Trovati numero " + ListaTrovati.Count.ToString() + " documenti con lo stesso nome. Elaborazione non effettuata. ", enumErrorType.ERRORE, "ArchiviazioneMassiva");
                                    FileNonInseriti++;

                                }
                            }
                        }
                    }
                    if (!bNextFile)
                    {
                        ClsDocumento documento = null;
                        // In update mode with exactly one match, that document is loaded by its id
                        // and overwritten. Otherwise the document is loaded with id 0, the same
                        // call used outside update mode.
                        if (bAggiorna & ListaTrovati != null)
                        {
                            if (ListaTrovati.Count == 1)
                            {
                                documento = ClsDocumento.GetDocumentoById(idCategoria, ListaTrovati[0], false);
                            }
                            else
                            {
                                documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                            }
                        }
                        else
                        {
                            documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                        }
                        // Both path properties point at the source file, whose content is then
                        // loaded from disk before FileName is set as the document's file name.
                        documento.PathCompletoFileDowload = nomeFileDowload;
                        documento.PathCompletoFile = nomeFileDowload;
                        documento.LoadStreamFromfile(nomeFileDowload, false);
                        #region set files progressivo
                        documento.SetNomeFile(FileName);
                        #endregion
                        // bMantientiFile is stored on the document as well as driving the deletion
                        // done here after a successful save.
                        documento.MantieniFileOriginale = bMantientiFile;
                        string ErrNomeDaAtrubutiCategoria = "";
                        // These steps run in order, and each must succeed before the next: fields
                        // from the file name, AggiornaAtributiDaTabelleBase, the optional article
                        // list, then SalvaDocumento. The first failure is logged with its reason
                        // and counted as not inserted.
                        if (AggiornaAttributiDastringa(documento, FileName, mappaturaObject, ref ErrNomeDaAtrubutiCategoria))
                        {
                            string Errore = "";
                            if (documento.AggiornaAtributiDaTabelleBase(out Errore))
                            {
                                // When the mapping sets SCHESICNUMCAMPOFIDEA, the document field
                                // with that number supplies a value looked up in artico in the
                                // company's business database. Each returned row becomes a save
                                // entry holding ar_codart and the business company code; with no
                                // rows the list is empty. The list and database name are handed to
                                // documento.BusSalvataggio.
                                if (mappaturaObject.SCHESICNUMCAMPOFIDEA != 0)
                                {
                                    string arSchesic = documento.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == mappaturaObject.SCHESICNUMCAMPOFIDEA).Valore;
                                    string codDittaBed = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta).DittaBusiness;
                                    string dbBed = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta).AziendaBusiness;
                                    DataTable tb = Lanveren.Model.DB.artico.GetArticoloByar_hhschesic(codDittaBed, arSchesic, dbBed);
                                    List<ClsInfoSalvataggio> lstinfo = new List<ClsInfoSalvataggio>();
                                    foreach (System.Data.DataRow row in tb.Rows)
                                    {
                                        ClsInfoSalvataggio info = new ClsInfoSalvataggio();
                                        info.TabellaGestionale = "artico";
                                        info.ListCampiValore = new Dictionary<string, string>();
                                        info.ListCampiValore.Add("ar_codart", row["ar_codart"].ToString());
                                        info.ListCampiValore.Add("codditt", codDittaBed);
                                        lstinfo.Add(info);
                                    }
                                    documento.BusSalvataggio.AziendaBus = dbBed;
                                    documento.BusSalvataggio.ListaInfoSalvataggio = lstinfo;
                                }

                                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.A;
                                if (documento.SalvaDocumento())
                                {
                                    // The source file is deleted only after a successful save, and
                                    // only if it still exists; files that fail stay in the folder.
                                    if (!bMantientiFile)
                                    {
                                        if (ClsGestoreFiles.EsistenzaFile(nomeFileDowload, false))
                                        {
                                            ClsGestoreFiles.DeleteFile(nomeFileDowload, false);
                                        }
                                    }
                                    FileInseriti++;
                                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.G;
                                    ClsException.GestException(Messaggio + "CORRETTAMENTE ARCHIVIATO#", enumErrorType.ERRORE, "ArchiviazioneMassiva");
                                }
                                else
                                {
                                    FileNonInseriti++;
                                    string ErrAnomaliaMsg = "";
                                    // The most recent entry of ClsException.lstErrore, if there is
                                    // one, is appended as the cause of the failed save.
                                    if (ClsException.lstErrore.Count > 0)
                                    {
                                        ErrAnomaliaMsg += ClsException.lstErrore[ClsException.lstErrore.Count - 1].Descrizione;
                                    }
                                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.G;
                                    ClsException.GestException(Messaggio + "ERRORE# Inserimento non effettuato." + ErrAnomaliaMsg, enumErrorType.ERRORE, "ArchiviazioneMassiva");
                                }
                            }
                            else
                            {
                                ClsException.GestException(Messaggio + "ERRORE# " + Errore, enumErrorType.ERRORE, "ArchiviazioneMassiva");
                                FileNonInseriti++;
                            }
                        }
                        else
                        {
                            ClsException.GestException(Messaggio + "ERRORE# " + ErrNomeDaAtrubutiCategoria, enumErrorType.ERRORE, "ArchiviazioneMassiva");
                            FileNonInseriti++; ;
                        }
                        // Only documents that were loaded reach this point, and each is disposed
                        // whether or not it was saved.
                        if (documento != null)
                        {
                            documento.Dispose();
                        }
                    }
                    #endregion
                    
                }
                // A blank line and the three counters close the log. Each file takes exactly one
                // counted branch, so FileTrovati equals FileInseriti plus FileNonInseriti whenever
                // the loop completes.
                ClsException.GestException("", enumErrorType.ERRORE, "ArchiviazioneMassiva");
                ClsException.GestException("File elaborati:" + FileTrovati.ToString(), enumErrorType.ERRORE, "ArchiviazioneMassiva");
                ClsException.GestException("File Inseriti:" + FileInseriti.ToString(), enumErrorType.ERRORE, "ArchiviazioneMassiva");
                ClsException.GestException("File non inseriti:" + FileNonInseriti.ToString(), enumErrorType.ERRORE, "ArchiviazioneMassiva");
                #endregion
                ClsException.TipoMessaggio = TipoMessaggioBk;
                // On success the .tmp log becomes the final .log path computed earlier, and that
                // path is returned through FileLog.
                FileLog = Rinominafile(FileLog, NomeFileLogTempOrdinato);
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException("Attenzione errore nell'elaborazione dei file. " + ex.Message, enumErrorType.ERRORE, "ArchiviazioneMassiva");
                // On an unexpected error the temporary log is renamed to the general log name when
                // one is set, not to the timestamped .log name.
                ClsException.TipoMessaggio = TipoMessaggioBk;
                FileLog = Rinominafile(FileLog, string.IsNullOrEmpty(NomeFileLog) ? NomeFileLogTempOrdinato : NomeFileLog);
                return false;
            }
        }
        /// <summary>
        /// rinomina il file di log temporaneo (.tmp)
        /// </summary>
        private static string Rinominafile(string FileLog, string nomeFileRename)
        {
            // Only a .tmp log is moved; a log that fell back to the general name is returned
            // unchanged. If the target exists, the temporary content is appended to it and the
            // .tmp file deleted; otherwise the file is moved. The path returned is where the log
            // now is.
            string Estensione = System.IO.Path.GetExtension(FileLog);
            if (Estensione.ToLower() == ".tmp")
            {
                if (System.IO.File.Exists(nomeFileRename))
                {
                    System.IO.File.AppendAllText(nomeFileRename, System.IO.File.ReadAllText(FileLog));
                    System.IO.File.Delete(FileLog);
                }
                else
                {
                    System.IO.File.Move(FileLog, nomeFileRename);
                }
                FileLog = nomeFileRename;
            }
            return FileLog;

        }
        /// <summary>
        /// aggiornamento attributi categoria da stringa
        /// </summary>
        private static bool AggiornaAttributiDastringa(ClsDocumento doc, string nomeFileElaborato, CATEGORIA_ELAB mappaturaObject, ref string Err)
        {
            try
            {
                Err = "";
                #region ricerca criteri in stringa
                // The file name without extension is split into parts. With no SEPARATORE, the
                // empty separator array makes Split break on white space; otherwise it breaks on
                // any single character of SEPARATORE. Example: 'ABC_123_X.pdf' with SEPARATORE '_'
                // gives 'ABC', '123', 'X'.
                string Stringa = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileElaborato);
                char[] Separatori = new char[] { };
                string[] StringheTrovate = Stringa.Split(Separatori);
                if (!string.IsNullOrEmpty(mappaturaObject.SEPARATORE))
                {
                    StringheTrovate = Stringa.Split(mappaturaObject.SEPARATORE.ToCharArray());
                }
                #endregion
                // Each mapping item selects one part by INDICE, defaulting to 0 when it does not
                // parse. Each of its attributes writes the document field whose NumCampo equals
                // CODCAMPO.
                foreach (CATEGORIA_ELABITEM item in mappaturaObject.ITEMS)
                {

                    int indice = 0;
                    if (!string.IsNullOrEmpty(item.INDICE.ToString()))
                    {
                        int.TryParse(item.INDICE.ToString(), out indice);
                    }
                    // An index past the last part goes to the else branch, where only fixed
                    // VALORECAMPO values can be applied.
                    if (indice < StringheTrovate.Length)
                    {
                        string StringaRiferimento = StringheTrovate[indice];
                        foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributi in item.ATTRIBUTI)
                        {
                            ValoriCorpoDocumento ValoreCatT = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemAttributi.CODCAMPO);
                            string Valore = null;
                            // With INIZIO and LUNGHEZZA both specified, the value is a substring
                            // of the part, cut short if the part ends early. With part '123':
                            // INIZIO 0, LUNGHEZZA 2 gives '12'; INIZIO 1, LUNGHEZZA 5 gives '23';
                            // INIZIO 3 falls outside the part, so VALORECAMPO is used.
                            if (itemAttributi.INIZIOSpecified & itemAttributi.LUNGHEZZASpecified)
                            {
                                if (StringaRiferimento.Length > itemAttributi.INIZIO)
                                {

                                    if (StringaRiferimento.Length - itemAttributi.INIZIO >= itemAttributi.LUNGHEZZA)
                                    {
                                        Valore = StringaRiferimento.Substring(itemAttributi.INIZIO, itemAttributi.LUNGHEZZA);
                                    }
                                    else
                                    {
                                        Valore = StringaRiferimento.Substring(itemAttributi.INIZIO);
                                    }
                                }
                                else
                                {
                                    // Falling back to VALORECAMPO, or finding no value, records an
                                    // anomaly in Err. Only an attribute with OBBLIGATORIO 'S'
                                    // stops the file; otherwise the loop continues. Err keeps only
                                    // the latest message, which the caller does not log on a true
                                    // return.
                                    if (!string.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                                    {
                                        Valore = itemAttributi.VALORECAMPO;
                                        Err = "Attenzione anomalia nell'elaborazione dei file; " +
                                            nomeFileElaborato + " Attributo valorizzato con il valore campo e non con  inizio e lunghezza specificati. " +
                                            " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO.ToString();
                                    }
                                    else
                                    {
                                        Err = "Attenzione anomalia nell'elaborazione dei file; " +
                                            nomeFileElaborato + " Attributo non trovato. " +
                                            " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO.ToString();
                                        if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                        {
                                            Err += "Campo obbligatorio. Elaborazione del file sospesa.";
                                            return false;
                                        }
                                    }
                                }

                            }
                            else
                            {
                                // Without a position, the attribute takes the fixed VALORECAMPO.
                                // With neither a position nor a value, the same mandatory rule
                                // decides whether the file stops.
                                if (!string.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                                {
                                    Valore = itemAttributi.VALORECAMPO;
                                }
                                else
                                {
                                    Err = "Attenzione anomalia nell'elaborazione dei file; " +
                                    nomeFileElaborato + " nel file xml non è stato valorizzato né il valore del campo né inizio e fine. "
                                    + " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO.ToString();
                                    if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                    {
                                        Err += "Campo obbligatorio. Elaborazione del file sospesa.";
                                        return false;
                                    }
                                }
                            }
                            // A null or empty value leaves the field's current value untouched.
                            if (!string.IsNullOrEmpty(Valore))
                            {
                                ValoreCatT.Valore = Valore;
                            }
                        }
                    }
                    else
                    {
                        // When the part is missing, attributes with VALORECAMPO still receive
                        // their fixed value. The first mandatory attribute without one stops the
                        // file.
                        Err = "Attenzione anomalia nell'elaborazione dei file; " + nomeFileElaborato +
                            " non è stata trovata la sottostringa di indice=" + indice.ToString();
                        foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributi in item.ATTRIBUTI)
                        {
                            if (!string.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                            {
                                ValoriCorpoDocumento ValoreCatT = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemAttributi.CODCAMPO);
                                ValoreCatT.Valore = itemAttributi.VALORECAMPO;
                            }
                            else
                            {
                                if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                {
                                    Err = " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO.ToString() + " Non valorizzato";
                                    if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                    {
                                        Err += "Campo obbligatorio. Elaborazione del file sospesa.";
                                        return false;
                                    }
                                }
                            }
                        }
                    }

                }
                return true;
            }
            catch (Exception ex)
            {
                Err += ex.ToString();
                Err = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// controlli formali file d elaborare
        /// </summary>
        private static bool VerificheFormali(string pathSorgenti, string PathFileMappatura, int idCategoria, ref string[] ListaFile, ref CATEGORIA_ELAB mappaturaObject)
        {
            try
            {
                // Checks run in this order, and the first failure logs a 'CONTROLLI INIZIALI' line
                // and returns false. The mapping file must exist, and the source folder must exist
                // and contain files. The mapping must parse with CODCAT equal to idCategoria, and
                // each mapped field must exist in the category with a length not below LUNGHEZZA.
                if (!ClsGestoreFiles.EsistenzaFile(PathFileMappatura, false))
                {
                    ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione file mappatura non trovato.", enumErrorType.ERRORE, "VerificheFormali");
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(pathSorgenti, false))
                {
                    ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione PAth sorgenti non trovati.", enumErrorType.ERRORE, "VerificheFormali");
                    return false;
                }
                #region Path
                string[] FilesTrovati = ClsGestoreFiles.GetFilesDirectories(pathSorgenti, false);
                if (FilesTrovati.Count() == 0)
                {
                    ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione non trovati file nel path:" + pathSorgenti, enumErrorType.ERRORE, "VerificheFormali");
                    return false;

                }
                #endregion

                #region controllo estensione file gestite
                List<string> ListaFileTmp = new List<string>();
                // ListaFile is set to an empty array before filtering, so it is not null once this
                // point is passed.
                ListaFile = ListaFileTmp.ToArray();
                List<ClsTipiFileGestiti> listaTipi = null;
                // Only extensions in the current user's managed file types are kept, compared
                // without case. Rejected files are logged one by one but do not fail the check, so
                // a folder where every file is rejected returns true with an empty list.
                ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out listaTipi);
                foreach (string file in FilesTrovati)
                {
                    // A file whose path equals the general log name, ignoring case and surrounding
                    // spaces, is left out without a log line.
                    if (file.ToLower().Trim() != ClsException.NomeFileLog.ToLower().Trim())
                    {
                        string Estensione = System.IO.Path.GetExtension(file);
                        ClsTipiFileGestiti TipoFilegestito = listaTipi.Find(x => x.Estensione.ToUpper() == Estensione.ToUpper());
                        if (TipoFilegestito != null)
                        {
                            ListaFileTmp.Add(file);
                        }
                        else
                        {
                            ClsException.GestException("File:" + System.IO.Path.GetFileName(file) + "#Esito:ERRORE# estensione non ammessa nei tipi di file gestiti", enumErrorType.ERRORE, "VerificheFormali");
                        }
                    }
                }
                ListaFile = ListaFileTmp.ToArray();
                #endregion
                #region lettura file mappatura
                try
                {
                    mappaturaObject = new CATEGORIA_ELAB();
                    System.IO.TextReader reader = new System.IO.StreamReader(PathFileMappatura);
                    System.Xml.Serialization.XmlSerializer tempXmlSer = new System.Xml.Serialization.XmlSerializer(typeof(CATEGORIA_ELAB));
                    mappaturaObject = (CATEGORIA_ELAB)tempXmlSer.Deserialize(reader);
                    reader.Close();
                }
                catch (Exception ex)
                {
                    ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione file mappatura non ben formattata. " + ex.Message, enumErrorType.ERRORE, "VerificheFormali");
                    return false;
                }
                // A mapping written for a different category is rejected before any field is
                // checked.
                if (mappaturaObject.CODCAT != idCategoria)
                {
                    ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione il codice categoria del file delle mappature e la categoria impostata non coincidono.", enumErrorType.ERRORE, "VerificheFormali");
                    return false;
                }
                // The category definition is loaded by code, so each mapped CODCAMPO can be
                // matched against its body fields.
                ClsCategoria ChkValoriCategoria = new ClsCategoria(null);
                ChkValoriCategoria.ValorizzaClasseCategoriaByCodice(idCategoria);
                foreach (CATEGORIA_ELABITEM item in mappaturaObject.ITEMS)
                {
                    foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributi in item.ATTRIBUTI)
                    {
                        CorpoCategoria DatiCampo = ChkValoriCategoria.CorpoCAT.Find(x => x.NumCampo == itemAttributi.CODCAMPO);
                        if (DatiCampo == null)
                        {
                            ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione nella categoria :"
                                + idCategoria.ToString()
                                + " non esiste il codice campo:"
                                + itemAttributi.CODCAMPO.ToString(), enumErrorType.ERRORE, "VerificheFormali");
                            return false;
                        }
                        else
                        {
                            // A mapped LUNGHEZZA larger than the field length stops the run; for
                            // example, a field of length 10 mapped with LUNGHEZZA 12 is rejected.
                            if (DatiCampo.Lunghezza < itemAttributi.LUNGHEZZA)
                            {
                                ClsException.GestException("CONTROLLI INIZIALI #Esito:ERRORE# Attenzione nella categoria :"
                                + idCategoria.ToString()
                                + "codice campo:"
                                + itemAttributi.CODCAMPO.ToString()
                                + "ha lunghezza :"
                                + DatiCampo.Lunghezza.ToString()
                                + " mentre negli attributi ha lunghezza:"
                                + itemAttributi.LUNGHEZZA.ToString()
                                + " Tale impostazione non è corretta."

                                    , enumErrorType.ERRORE, "VerificheFormali");
                                return false;
                            }
                        }
                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                // Any unexpected exception is logged and treated as a failed check.
                ClsException.GestException("Errore nei controlli formali. " + ex.Message, enumErrorType.ERRORE, "VerificheFormali");
                return false;
            }
            return true;
        }

    }
}
