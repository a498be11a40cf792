/*
 * Handles the files behind a document. It copies the stored file, or its signed copy, into a local
 * "App" working folder or into another folder, with the option of stamping a watermark on the way.
 * It also sends edited files to the user's modified-files folder, builds zip archives, turns a
 * list of documents into a DataTable, fills body field values from base tables or from XML or
 * gestionale mappings, and validates save information before archiving. The download methods
 * record the copied path in pathCompletoFileDowload, which DeleteDowloadFile and
 * ControllaDocumentoOfficeBloccato read afterwards. ControllaMappatura rebuilds BusSalvataggio,
 * and the mapping methods read it.
 */
using System.Data;
using System.IO;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using System;
using System.Collections.Generic;
using System.Data.SqlTypes;
using System.Linq;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using Newtonsoft.Json;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Gestione di un documento ( metodi collegati ai documenti reali sul file system uplod e download )  
    /// e info del documento ( cartella uri di destinazione reale e virtuale, utente, info sul oggetto origine/destinazione ricorrente)
    /// </summary>
    public partial class ClsDocumento : Cls_Base, IDisposable, System.ICloneable
    {
        #region Upload & download
        /// <summary>
        /// Returns the "App" subfolder of ClsFramework.PATH_APPLICAZIONE and recreates it if it is
        /// missing, so every download method that writes here can assume the folder exists.
        /// </summary>
        public string GetPath_APPOGGIO()
        {
            string mydirname = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
            if (!ClsGestoreFiles.EsistenzaCartella(mydirname))
            {
                //non esiste più la directory app
                ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App");
            }

            return mydirname;
        }

        /// <summary>
        /// Keeps only the file name of PathCompletoFile and places it in the App folder, so a
        /// stored file "...\x.pdf" maps to "&lt;App&gt;\x.pdf".
        /// </summary>
        public string GetPath_File_APPOGGIO()
        {
            return Path.Combine(GetPath_APPOGGIO(), Path.GetFileName(PathCompletoFile));
        }

        /// <summary>
        /// Copies the stored file to its working path in the App folder, with impersonation on the
        /// destination turned off.
        /// </summary>
        public Boolean DowloadFile()
        {
            string mydirname = GetPath_File_APPOGGIO();
            return DowloadFile(mydirname, false);
        }

        /// <summary>
        /// Deletes any file already at the destination so the copy lands on a free path. Source
        /// impersonation is Tutto except when bImpersonator is false and IdDocumento is 0, which
        /// gives Nessuno. On success the destination goes into pathCompletoFileDowload, which
        /// DeleteDowloadFile later removes.
        /// </summary>
        public Boolean DowloadFile(string PathDestinazione, Boolean bImpersonator)
        {
            if (ClsGestoreFiles.EsistenzaFile(PathDestinazione, bImpersonator))
                ClsGestoreFiles.DeleteFile(PathDestinazione, bImpersonator);

            //io copia il file dall'area di conservazione a quella di servizio
            //se il documento proviene dalla conservazione (area dei documenti aggiuntivi) faccio l'impersonate dell'utente Conservatore sul percorso di provenienza

            TipoImpersonator tProvenienza = TipoImpersonator.Tutto;
            if (bImpersonator)
                tProvenienza = TipoImpersonator.Tutto;

            if (!bImpersonator)
                if (IdDocumento == 0)
                    tProvenienza = TipoImpersonator.Nessuno;

            if (ClsGestoreFiles.CopiaFile(PathCompletoFile, PathDestinazione, tProvenienza))
            {
                pathCompletoFileDowload = PathDestinazione;
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Sets pathFile before the copy, so the caller receives the intended path in the App
        /// folder even when the copy returns false. Exceptions become false.
        /// </summary>
        public bool DowloadFileFirmatoAs(string nomefile, ref string pathFile)
        {
            try
            {
                pathFile = Path.Combine(GetPath_APPOGGIO(), nomefile);
                
                return DowloadFileFirmato(PathCompletoFileFirmato, pathFile, false);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Same as DowloadFileFirmatoAs, but it copies the main file through DowloadFile, so the
        /// result is also recorded in pathCompletoFileDowload.
        /// </summary>
        public Boolean DowloadFileAs(string nomefile, ref string pathFile)
        {
            try
            {
                pathFile = Path.Combine(GetPath_APPOGGIO(), nomefile);
                return DowloadFile(pathFile, false);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Removes a signed copy made by DowloadFileFirmatoAs by rebuilding the same App-folder
        /// path from its name. This is needed because DowloadFileFirmato does not record its output
        /// in pathCompletoFileDowload. Errors are ignored.
        /// </summary>
        public void DeleteFileFirmato(string nomefile)
        {
            try
            {
                string pathfirmato = Path.Combine(GetPath_APPOGGIO(), nomefile);
                if (ClsGestoreFiles.EsistenzaFile(pathfirmato, false))
                {
                    ClsGestoreFiles.DeleteFile(pathfirmato, false);
                }
            }
            catch (Exception)
            {
                
            }
        }

        /// <summary>
        /// Copies the given signed file to the destination and overwrites any existing file. Source
        /// impersonation is always Tutto here. The flag only affects the existence check and delete
        /// on the destination.
        /// </summary>
        public bool DowloadFileFirmato(string pathCompletoFileFirmato,string PathDestinazione,bool bImpersonatorDestinazione)
        {
            if (ClsGestoreFiles.EsistenzaFile(PathDestinazione, bImpersonatorDestinazione))
                ClsGestoreFiles.DeleteFile(PathDestinazione, bImpersonatorDestinazione);

            TipoImpersonator tProvenienza = TipoImpersonator.Tutto;
            if (bImpersonatorDestinazione)
                tProvenienza = TipoImpersonator.Tutto;

            if (ClsGestoreFiles.CopiaFile(pathCompletoFileFirmato, PathDestinazione, tProvenienza))
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Builds the destination by joining sPath and the file name from getNomeFile with a
        /// backslash, then returns that path through PathCompleto before calling DowloadFile.
        /// </summary>
        public Boolean DowloadFileInPath(string sPath, out string PathCompleto, Boolean bImpersonator)
        {
            PathCompleto = sPath + "\\" + Path.GetFileName(getNomeFile());
            return (DowloadFile(PathCompleto, bImpersonator));
        }

        /// <summary>
        /// Clears the read-only flag before each delete so a file marked read-only can still be
        /// removed. Both the downloaded copy and pathCartellaLocaleUtente are deleted as files. Any
        /// exception is ignored, so the method never reports failure.
        /// </summary>
        public void DeleteDowloadFile()
        {
            try
            {
                if (pathCompletoFileDowload != string.Empty)
                {
                    ClsGestoreFiles.UnsetFileReadonly(pathCompletoFileDowload);
                    ClsGestoreFiles.DeleteFile(pathCompletoFileDowload);
                }

                if (!string.IsNullOrEmpty(pathCartellaLocaleUtente))
                {
                    ClsGestoreFiles.UnsetFileReadonly(pathCartellaLocaleUtente);
                    ClsGestoreFiles.DeleteFile(pathCartellaLocaleUtente);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Leaves the original file in place after copying it to the modified-files folder.
        /// </summary>
        public void UploadFileModificati()
        {
            UploadFileModificati(false);
        }
        /// <summary>
        /// Works out the target in the current user's modified-files folder from the category, the
        /// user's folder and the file path. It does nothing when either path is empty or both are
        /// the same file. Any old target is removed before the copy. The original is deleted, with
        /// impersonation, only when the copy succeeds and eliminaFileOriginale is set. Exceptions,
        /// including a null idCategoria, are ignored.
        /// </summary>
        public void UploadFileModificati(bool eliminaFileOriginale)
        {
            try
            {
                using (ClsUtenti utente = new ClsUtenti())
                {
                    utente.GetUtenteCorrente();

                    string PATH_CARTELLA_MODIFICATI = ClsGestoreFiles.GetPathFileModificati(idCategoria.Value, utente.CartellaModificati, PathCompletoFile, true);

                    if (PATH_CARTELLA_MODIFICATI != string.Empty && PathCompletoFile != string.Empty && PATH_CARTELLA_MODIFICATI != PathCompletoFile)
                    {
                        ClsGestoreFiles.CancellaFile(PATH_CARTELLA_MODIFICATI);
                        //io copio il file nel percorso di modificati perché il documento è stato modificato
                        if (ClsGestoreFiles.CopiaFile(PathCompletoFile, PATH_CARTELLA_MODIFICATI))
                        {
                            if (eliminaFileOriginale)
                                ClsGestoreFiles.DeleteFile(PathCompletoFile, true);
                        }
                    }
                }

            }
            catch
            {
            }
        }
        #endregion

        /// <summary>
        /// Compares two streams in 2048-byte blocks from their current positions. A pair of reads
        /// with different byte counts gives false. Two reads that both return 0 give true. The loop
        /// goes on only while both blocks hold the same bytes.
        /// </summary>
        private bool CompareMemoryStreams(Stream stream1, Stream stream2)
        {
            byte[] buffer1 = new byte[2048];
            byte[] buffer2 = new byte[2048];

            int bytesRead1;
            int bytesRead2;
            do
            {
                bytesRead1 = stream1.Read(buffer1, 0, 2048);
                bytesRead2 = stream2.Read(buffer2, 0, 2048);

                if (bytesRead1 != bytesRead2)
                    return false;

                // Reached end of both streams
                if (bytesRead1 == 0)
                    return true;

            } while (buffer1.Take(bytesRead1).SequenceEqual(buffer2.Take(bytesRead2)));
            return false;
        }
        /// <summary>
        /// Tries to load a stream from the last downloaded path, and returns true only when
        /// streamFile ends up non-null. A load exception is logged and gives false.
        /// </summary>
        public bool ControllaDocumentoOfficeBloccato()
        {
            try
            {
                LoadStreamFromfile(pathCompletoFileDowload);
                if (streamFile == null)
                    return false;
                else
                    return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControllaDocumentoOfficeBloccato");
            }
            return false;
        }

        /// <summary>
        /// Writes the working copy into the App folder, with the watermark when one applies.
        /// </summary>
        public Boolean DowloadFileWatermark()
        {
            string mydirname = GetPath_File_APPOGGIO();
            return DownloadFileWatermark(mydirname);
        }

        /// <summary>
        /// Deletes any existing destination first. A watermark is applied only when the category
        /// enables it, the current user is enabled for it, and FiltraFormatiWatermak accepts the
        /// extension. Otherwise the plain file is copied with DowloadFile. The method returns true
        /// whenever no exception reaches the outer catch. An error inside the watermark block is
        /// logged there and does not change the result.
        /// </summary>
        public bool DownloadFileWatermark(string PathDestinazione)
        {
            try
            {
                if (ClsGestoreFiles.EsistenzaFile(PathDestinazione))
                {
                    ClsGestoreFiles.DeleteFile(PathDestinazione);
                }

                bool abilitaWatermark = ClsUtenti.IsUtenteAbilitatoWatermark();
                string estensione = this.getExtensionFile();
                using (ClsCategoria c = new ClsCategoria())
                {
                    c.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(IdCategoria));

                    if (c.TestataCAT.AbilitaWatermark && abilitaWatermark && ClsGestoreFiles.FiltraFormatiWatermak(estensione))
                    {
                        // StreamFile is the source, and the destination file is created before
                        // processing begins. Both streams are closed in the finally block, even
                        // when the watermark step throws.
                        Stream stream = null;
                        Stream streamout = null;
                        stream = StreamFile;
                        streamout = File.Create(PathDestinazione);
                        bool abilitaWatermarkPaginaVuoto = c.TestataCAT.FlWatermarkPaginaEmptyPdf;

                        try
                        {
                            // Watermark parameters are chosen in this order: the list set on the
                            // document, then the category's advanced parameters, then the
                            // category's single text, font and ARGB color.
                            if (this.SetWatermarkParametriAvanzati.Count > 0)
                            {
                                ClsGestoreFiles.ElaboraAnteprimaWatermark(this.SetWatermarkParametriAvanzati, abilitaWatermarkPaginaVuoto, ref stream, estensione);
                            }
                            else if (GetParametriWatermarkAvanzati(c, out List<string> lParametriWatermark))
                            {
                                ClsGestoreFiles.ElaboraAnteprimaWatermark(lParametriWatermark, abilitaWatermarkPaginaVuoto, ref stream, estensione);
                            }
                            else
                            {
                                string testoWatermark = c.TestataCAT.TestoWatermark;
                                string fontWatermark = c.TestataCAT.FontWatermark;
                                int argbFontWatermark = c.TestataCAT.ArgbFontWatermark;
                                ClsGestoreFiles.ElaboraAnteprimaWatermark(testoWatermark, fontWatermark, argbFontWatermark, ref stream, estensione);
                            }

                            // The processed stream is written to the destination. Only after that
                            // is the path recorded as the downloaded file.
                            ClsGestoreFiles.CopyStream(stream, streamout);

                            this.pathCompletoFileDowload = PathDestinazione;
                        }
                        catch (Exception ex)
                        {
                            ClsException.GestException(ex, enumErrorType.ERRORE, "DownloadFileWatermark");
                        }
                        finally
                        {
                            stream.Close();
                            streamout.Close();
                        }
                    }
                    else
                    {
                        bool bImpersonator = false;
                        DowloadFile(PathDestinazione, bImpersonator);                       
                    }
                }
                return true;
            }
            catch (Exception es)
            {
                ClsException.GestException(es, enumErrorType.ERRORE, "DownloadFileWatermark");
            }
            return false;
        }

        /// <summary>
        /// Builds one pipe-separated string for each category watermark parameter, in the form
        /// value|font|argb|page|x|y|allPages. A parameter with no value still adds an entry with an
        /// empty first field. Because of this, the result is true exactly when the category has at
        /// least one parameter.
        /// </summary>
        private bool GetParametriWatermarkAvanzati(ClsCategoria categoria, out List<string> lParametriWatermark)
        {
            bool esito = false;
            lParametriWatermark = new List<string>();
            if (categoria.ParametriWatermark.Count > 0 && this != null)
            {
                ValoriCorpoDocumento valTrovato;
                string paramUtilizzato = "";
                string valoreDaInserire = "";
                StringBuilder sbParametriWatermark = new StringBuilder();
                foreach (ClsParametriWatermark paramW in categoria.ParametriWatermark)
                {
                    valoreDaInserire = "";
                    // "CAT" takes the value from the body field whose NumCampo matches. "COS" uses
                    // the fixed value unless FlPrompt is set. Any other kind leaves the value
                    // empty.
                    switch (paramW.Utilizzo)
                    {
                        case "CAT":
                            valTrovato = ValoriCorpo.Find(x => x.CorpoCat.NumCampo == paramW.NumCampo);
                            if (valTrovato != null)
                            {
                                paramUtilizzato = valTrovato.Valore;
                                // For the original-file-name field, only the name without path and
                                // extension is stamped.
                                if (valTrovato.CorpoCat.Nome == "NomeFileOriginale")
                                    paramUtilizzato = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(valTrovato.Valore);
                                // A value at least Lunghezza long is cut only for type "A". With
                                // Lunghezza 5, "ABCDEFG" becomes "ABCDE". Shorter values of type
                                // "N" or "V" are brought to Lunghezza with '0', so "42" is padded
                                // to 5 characters. Other types pass unchanged.
                                if (paramUtilizzato.Length >= paramW.Lunghezza)
                                {
                                    if (valTrovato.CorpoCat.Tipo.Equals("A"))
                                    {
                                        valoreDaInserire = paramUtilizzato.Substring(0, (int)paramW.Lunghezza);
                                    }
                                    else
                                    {
                                        valoreDaInserire = paramUtilizzato;
                                    }
                                }
                                else
                                {
                                    if (valTrovato.CorpoCat.Tipo.Equals("N") || valTrovato.CorpoCat.Tipo.Equals("V"))
                                    {
                                        valoreDaInserire = ClsFunzioni.GetStringaLunghezzaFissa(paramUtilizzato, (int)paramW.Lunghezza, '0');
                                    }
                                    else
                                    {
                                        valoreDaInserire = paramUtilizzato;
                                    }
                                }
                            }
                            break;
                        case "COS":
                            if(!paramW.FlPrompt)
                            {
                                valoreDaInserire = paramW.Valore;
                            }
                            break;
                    }

                    sbParametriWatermark.Append(valoreDaInserire).Append("|");
                    sbParametriWatermark.Append(paramW.FontWatermark).Append("|");
                    sbParametriWatermark.Append(paramW.ArgbFontWatermark).Append("|");
                    sbParametriWatermark.Append(paramW.Pagina).Append("|");
                    sbParametriWatermark.Append(paramW.Pos_X).Append("|");
                    sbParametriWatermark.Append(paramW.Pos_Y).Append("|");
                    sbParametriWatermark.Append(paramW.FlTuttePagine);
                    lParametriWatermark.Add(sbParametriWatermark.ToString());
                    // The builder is reused, so it is cleared after each entry to keep strings
                    // from running together.
                    sbParametriWatermark.Clear();
                }

                if (lParametriWatermark.Count > 0)
                {
                    esito = true;
                }                
            }
            return esito;
        }

        #region ZIP
        /// <summary>
        /// Metodo che crpea file zip da una lista di documenti in input e crea il file .zip
        /// </summary>
        /// <param name="PathBase">Percorso di destinazione dello zip</param>
        /// <param name="sNomeFile">Nome da assegnare al file zip</param>
        /// <param name="listaDoc">lista del documenti da inserire nello zip</param>
        public static bool GetZipFile(string PathBase, string sNomeFile, List<Documento> listaDoc, out string sMessaggio)
        {
            // Uses no relative temporary path and discards the temporary path that was created.
            string pathTmpCreato = "";
            return GetZipFile(PathBase, "", sNomeFile, listaDoc, out pathTmpCreato, out sMessaggio);
        }
        /// <summary>
        /// Calls the full overload with bfromWS set to false.
        /// </summary>
        public static bool GetZipFile(string PathBase, string PathTmpRelativo, string sNomeFile, List<Documento> listaDoc, out string pathTmpCreato, out string sMessaggio)
        {
            return GetZipFile(PathBase, PathTmpRelativo, sNomeFile, listaDoc, out pathTmpCreato, out sMessaggio, false);
        }
        /// <summary>
        /// Validates inputs in a fixed order, and the first failure sets sMessaggio and returns
        /// false. The checks are: a blank base path gives S_94, a blank name gives MSGERR005, and a
        /// missing folder gives S485. Then the compression runs and its result is returned.
        /// </summary>
        public static bool GetZipFile(string PathBase, string PathTmpRelativo, string sNomeFile, List<Documento> listaDoc, out string pathTmpCreato, out string sMessaggio, bool bfromWS)
        {
            sMessaggio = "";
            pathTmpCreato = "";
            try
            {

                if (PathBase.Trim() == string.Empty)
                {
                    sMessaggio = clsErrori.GetErrorDescription(enumErrore.S_94);// "- Percorso cartella zip non specificato";
                    return false;
                }
                if (sNomeFile.Trim() == string.Empty)
                {
                    sMessaggio = clsErrori.GetErrorDescription(enumErrore.MSGERR005);// "- Nome Del File zip non specificato";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(PathBase.Trim()))
                {
                    sMessaggio = clsErrori.GetErrorDescription(enumErrore.S485, PathBase);
                    return false;
                }
                //la prima volta sicuramente il file zip non esisterà...
                string pathFileZip = PathBase.Trim() + "\\" + sNomeFile;

                string mioEst = "";
                // When TrovaEstensione finds no extension, ".zip" is added, so "archivio" becomes
                // "archivio.zip". A name that already has an extension is kept as given.
                if (!ClsGestoreFiles.TrovaEstensione(pathFileZip, out mioEst))
                {
                    pathFileZip = pathFileZip + ".zip";
                }

                //compressione con path relativo....
                List<Documento> listaDocRet = new List<Documento>();
                // Only the boolean result and the message are used. The returned document list
                // stays local.
                return ClsZip.ComprimiCartella(listaDoc, pathFileZip, true, false, "", false, "", false, PathTmpRelativo, out pathTmpCreato, out sMessaggio, out listaDocRet, bfromWS);
            }
            catch (System.Exception e)
            {
                // The message prefers the inner exception's full text, when there is one, over the
                // outer exception.
                sMessaggio = e.InnerException != null ? e.InnerException.ToString() : e.ToString();
                return false;
            }
        }


        #region Conversione in dataTable 
        /// <summary>
        /// Builds a table with one column for each field a user can see and one row per document. A
        /// null or empty list gives S_77, and documents from different categories give S2862. Any
        /// exception, for example a value the column type cannot hold or two fields sharing a
        /// description, is reported as S2086. In every case table ends up as a new table.
        /// </summary>
        public static Boolean ConvertToDataTable(List<ClsDocumento> lret, ref DataTable table, ref string Errore)
        {

            table = new DataTable();
            Errore = "";
            try
            {
                ////prendo il primo dei clsdocumento (devono appartenere alla stessa tipologia)

                if (lret == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.S_77);
                    return false;
                }
                if (lret.Count == 0)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.S_77);
                    return false;
                }

                //prima volifico che sia la medesima tipologia di campi liberi

                int IdCat = lret[0].IdCategoria.Value;
                foreach (ClsDocumento cls in lret)
                {
                    if (cls.IdCategoria != IdCat)
                    {
                        Errore = clsErrori.GetErrorDescription(enumErrore.S2862);
                        return false;
                    }
                }
                ////instanzio la lista dei campi liberi da resituire alla proc richiamante per la tipoologia

                ClsCampiCategoriaNonVisibiliWeb camp = new ClsCampiCategoriaNonVisibiliWeb();
                // Fields listed as not visible on the web for this category are left out of the
                // columns.
                ClsCampiCategoriaNonVisibiliWeb_Collection Lista = camp.GetCollectionForCategoria(IdCat);

                // Columns come only from the first document. Since all documents share one
                // category, they should all carry the same field set.
                foreach (ValoriCorpoDocumento vcd in lret[0].ValoriCorpo)
                {
                    if ((vcd.CorpoCat.Visibile == true) && (vcd.CorpoCat.NascondiAdUtente == false) && Lista.Find(x => x.NumCampo == vcd.CorpoCat.NumCampo.Value) == null)
                    {
                        Type tipo = typeof(string);
                        // Column type follows the field type. "D" maps to DateTime, "N" to Int32,
                        // "V" to decimal, and anything else to string. The column name is the
                        // field description.
                        if (vcd.CorpoCat.Tipo.ToUpper().Equals("D"))
                            tipo = typeof(System.DateTime);
                        if (vcd.CorpoCat.Tipo.ToUpper().Equals("N"))
                            tipo = typeof(Int32);
                        if (vcd.CorpoCat.Tipo.ToUpper().Equals("V"))
                            tipo = typeof(decimal);
                        table.Columns.Add(vcd.CorpoCat.Descrizione, tipo);
                    }

                }

                //perr sicurezza aggingo la colonna idcampo, se uno dei clsdocumento contiene un corpo categoria di nome idcampo non mi ano l'errore di rirmuo valor;e
                if (!table.Columns.Contains("IdCampo"))
                {
                    table.Columns.Add("IdCampo", typeof(string));
                }
                //sui record

                foreach (ClsDocumento cls in lret)
                {
                    DataRow dr = table.NewRow();

                    // Values are matched to columns by description. Fields with no column are
                    // skipped, and the string value is converted to the column's type on
                    // assignment.
                    foreach (ValoriCorpoDocumento valore in cls.ValoriCorpo)
                    {
                        if (table.Columns.Contains(valore.CorpoCat.Descrizione))
                            dr[valore.CorpoCat.Descrizione] = valore.Valore;
                    }
                    table.Rows.Add(dr);
                }



                return true;
            }
            catch (Exception e)
            {
                Errore = clsErrori.GetErrorDescription(enumErrore.S2086, e.ToString());
                return false;
            }

        }
        #endregion
        #endregion

        #region AggionaCampiValori
        /// <summary>
        /// Returns true unless AggionacampiValori throws. In that case the exception message goes
        /// into strError.
        /// </summary>
        public Boolean AggiornaAttributiFissi(Dictionary<int, string> elencoValori, out string strError)
        {
            strError = "";
            Boolean result = true;
            try
            {
                this.AggionacampiValori(elencoValori);
                return result;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// For each body field that is a primary key of a base table (CodCampo not 0) and has a
        /// value, the base table is queried for rows whose key equals that value. The other fields
        /// of the same table and group are then filled from the first matching row. Exceptions give
        /// false with the message in strError.
        /// </summary>
        public Boolean AggiornaAtributiDaTabelleBase(out string strError)
        {
            strError = "";
            try
            {
                foreach (ValoriCorpoDocumento valore in this.ValoriCorpo)
                {
                    if (valore.CorpoCat.CodCampo != 0 && valore.CorpoCat.ChiavePrimaria == true && !string.IsNullOrEmpty(valore.Valore))
                    {
                        
                        ClsTabellaBase tb = new ClsTabellaBase(valore.CorpoCat.CodTabella);
                        tb.ValorizzaClasseTabellaByCodice(valore.CorpoCat.CodTabella);

                        CorpoTabellaBase cor = new CorpoTabellaBase();
                        cor = ClsTabellaBase.GetByCodTabellaCodCampo(valore.CorpoCat.CodTabella, valore.CorpoCat.CodCampo);
                        
                        List<ClsFiltroGenerico> lf = new List<ClsFiltroGenerico>();

                        // A single equality filter on the key column's name, with the type taken
                        // from the column's type letter.
                        ClsFiltroGenerico nf = new ClsFiltroGenerico();
                        nf.NomeFiltro = cor.Nome;
                        nf.Operatore = "=";
                        nf.Tipo = Tipo.GetTipoGenericByLettera(cor.Tipo);
                        nf.Valore = valore.Valore;
                        lf.Add(nf);

                        DataTable dt = tb.GetTabellaBase(false, lf);

                        if (dt != null && dt.Rows.Count > 0)
                        {

                            foreach (ValoriCorpoDocumento v in this.ValoriCorpo)
                            {

                                // Only non-key fields that share both CodTabella and CodGruppo
                                // with the key field are filled. Each one reads the row column
                                // named by its own base-table field definition.
                                if (v.CorpoCat.CodTabella == valore.CorpoCat.CodTabella && v.CorpoCat.CodGruppo == valore.CorpoCat.CodGruppo && v.CorpoCat.ChiavePrimaria == false)
                                {
                                    CorpoTabellaBase tt = CorpoTabellaBase.GetByPK(v.CorpoCat.CodTabella.Value, Convert.ToInt32(v.CorpoCat.CodCampo));
                                    v.Valore = dt.Rows[0][tt.Nome].ToString();
                                }

                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Passes an empty business-object code.
        /// </summary>
        public Boolean AggiornaAtributiDaMappatura(out string strError)
        {
            return AggiornaAtributiDaMappatura("", out strError);
        }
        /// <summary>
        /// Chooses the source by BusSalvataggio.FromXml. XML mapping ignores CodOggettoBus, while
        /// gestionale mapping uses it.
        /// </summary>
        public Boolean AggiornaAtributiDaMappatura(string CodOggettoBus, out string strError)
        {
            if (this.BusSalvataggio.FromXml)
                return AggiornaAtributiDaMappaturaXML(out strError);
            else
                return AggiornaAtributiDaMappaturaGestionale(CodOggettoBus,out strError);
        }
        /// <summary>
        /// Turns each key of ListCampiCategoriaValore into a category field code through the XML
        /// link for this object, type and category. Keys with no link or no field code are skipped.
        /// Two keys that map to the same field code make Dictionary.Add throw, and this is returned
        /// as false.
        /// </summary>
        public Boolean AggiornaAtributiDaMappaturaXML(out string strError)
        {
            try
            {
                strError = "";
                Dictionary<int, string> ElencoValori = new Dictionary<int, string>();
                foreach (var item in BusSalvataggio.ListCampiCategoriaValore)
                {
                    ClsXMLGestLinkOggettiCategorieCorpo c = ClsXMLGestLinkOggettiCategorieCorpo.GetCorpo(this.BusSalvataggio.CodiceOggetto, this.BusSalvataggio.TipoOggetto, idCategoria, item.Key);
                    if (c != null)
                    {
                        if (c.CodCampoCategoria != null)
                            ElencoValori.Add(c.CodCampoCategoria.Value, item.Value);
                    }
                }
                this.AggiornaAttributi(ElencoValori);
                return true;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Each dictionary key is matched against NumCampo, and every body value with that number
        /// receives the value. A key that matches nothing is ignored.
        /// </summary>
        private void AggiornaAttributi(Dictionary<int, string> elencoValori)
        {
            foreach (var item in elencoValori)
            {
                foreach (ValoriCorpoDocumento valore in this.ValoriCorpo)
                {
                    if (valore.CorpoCat.NumCampo.Value == item.Key)
                    {
                        valore.Valore = item.Value;
                        // Date fields are capped at Lunghezza characters, or 10 when no length is
                        // set. A 19-character value is cut to its first 10 characters with no
                        // parsing. A value that fits is parsed and rewritten as a short date in
                        // the current culture, and it stays as given if parsing fails.
                        if (valore.CorpoCat.Tipo.Equals("D"))
                        {
                            short ucLunghezzaData = 10;
                            if (valore.CorpoCat.Lunghezza.HasValue)
                                ucLunghezzaData = valore.CorpoCat.Lunghezza.Value;

                            if (item.Value.ToString().Length > ucLunghezzaData)
                                valore.Valore = item.Value.ToString().Substring(0, ucLunghezzaData);
                            else
                            {
                                valore.Valore = item.Value.ToString();
                                DateTime myData = new DateTime();
                                if (DateTime.TryParse(valore.Valore, out myData))
                                {
                                    valore.Valore = myData.ToShortDateString();
                                }
                            }
                        }

                        //controllo se nel caso di campo di categoria popolato con un campo non modificabile e il valore che mi arriva è null
                        if ((string.IsNullOrEmpty(valore.Valore) && !(valore.CorpoCat.Tipo.Equals("A"))) ||
                            (string.IsNullOrEmpty(valore.Valore) && valore.CorpoCat.Obbligatorio))
                        {
                            //prende il valore di default dalla tabella campocategoria 
                            valore.Valore = valore.CorpoCat.ValDefault;
                        }
                    }
                }
            }
        }
    
        /// <summary>
        /// Fills the fields only when the association checks pass and AssociaCampi succeeds.
        /// strError is set only when the checks fail with a message. A failure of AssociaCampi
        /// returns false with strError left empty.
        /// </summary>
        public Boolean AggiornaAtributiDaMappaturaGestionale(string CodOggettoBus, out string strError)
        {
            strError = "";
            int progressivoTipo;
            string serie, registro, tabellaBus, err;

            if (VerificaEsistenzaCampiAssociazione(out progressivoTipo, out serie, out registro, out tabellaBus, out err))
            {
                if (AssociaCampi(tabellaBus, progressivoTipo, serie, registro, CodOggettoBus))
                    return true;
            }
            else
            {
                if (err != string.Empty)
                    strError = clsErrori.GetErrorDescription(enumErrore.S_117, err);
            }
            return false;
        }

        /// <summary>
        /// Finds the object type entry for the category, along with its series and register. A
        /// result of 0 ends the method with an empty err. Otherwise err always holds at least the
        /// S_1632 and S_2593 lines, even on success, and each failed check adds a line and clears
        /// esito. The checks are: the gestionale table is found, at least one save entry is
        /// principal, and the business-to-file field association exists.
        /// </summary>
        private bool VerificaEsistenzaCampiAssociazione(out int progressivoTipo, out string serie, out string registro, out string tabellaBus, out string err)
        {

            Boolean esito = true;
            serie = string.Empty;
            registro = string.Empty;
            tabellaBus = string.Empty;


            progressivoTipo = this.BusSalvataggio.TrovaProgressivoTipologiaOggetto(IdCategoria.Value, out serie, out registro);

            // An empty err makes AggiornaAtributiDaMappaturaGestionale return false without a
            // message.
            if (progressivoTipo == 0)
            {
                err = "";
                return false;
            }

            err = clsErrori.GetErrorDescription(enumErrore.S_1632, progressivoTipo.ToString(), serie, registro);

            tabellaBus = this.BusSalvataggio.GetTabellaGestionalePerRecuperoDati(IdCategoria.Value, progressivoTipo, serie, registro);
            if (tabellaBus == string.Empty)
            {
                err = err + Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.S_923);
                esito = false;
            }

            Boolean bPrincipaleTrovato = false;
            foreach (var item in this.BusSalvataggio.ListaInfoSalvataggio)
            {
                if (item.bPrincipale)
                    bPrincipaleTrovato = true;
            }
            if (!bPrincipaleTrovato)
            {
                err = err + Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.S_2067);
                esito = false;
            }
            err = err + Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.S_2593, tabellaBus);
            if (!this.BusSalvataggio.ControllaCampiAssociazioneBusinessBusinessFile(IdCategoria.Value, progressivoTipo, serie, registro, tabellaBus))
            {
                err = err + Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.S_2490);
                esito = false;
            }
            return esito;
        }
        #endregion

        #region PUBLIC FUNZIONI

        //Controllo lato Back-End su campi di salvataggio, mappatura e tipo documento
        // Riferimento: Ticket R0017
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, out string strError)
        {
            return ControllaMappatura(busSalvataggioSDK, bCategoria, true, false, out strError);
        }
        /// <summary>
        /// Uses massive archiving set to false.
        /// </summary>
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, bool bVisNoMappatura, out string strError)
        {
            return ControllaMappatura(busSalvataggioSDK, bCategoria, bVisNoMappatura, false, out strError);
        }
        /// <summary>
        /// Replaces BusSalvataggio with a new object that carries only register, series, object
        /// type and origin from the given one. Every later mapping step works on this copy. When
        /// bCategoria is set, at least one archiving category must exist. The series and register
        /// it returns then overwrite the ones that were copied. Exceptions give false with the
        /// message.
        /// </summary>
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, bool bVisNoMappatura, bool barchiviazioneMassiva, out string strError)
        {
            strError = string.Empty;
            Boolean esito = true;
            try
            {                
                BusSalvataggio = new ClsInfoBus();
                _BusSalvataggio.Registro = busSalvataggioSDK.Registro;
                _BusSalvataggio.Serie = busSalvataggioSDK.Serie;
                _BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                _BusSalvataggio.Provenienza = busSalvataggioSDK.Provenienza;

                // The preliminary save-entry checks run only when the given object has a save
                // list.
                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                {
                    if (!ControlliPreliminariSDK(busSalvataggioSDK.ListaInfoSalvataggio, out strError))
                        return false;
                }
                if (bCategoria) 
                {
                    string serie;
                    string registro;
                    List<int> listaCategoria = busSalvataggioSDK.GetCategorieArchiviazione(out serie, out registro, false, false, false, null, barchiviazioneMassiva);
                    if (listaCategoria == null || listaCategoria.Count == 0)
                    {
                        // The user message and error log are produced only when bVisNoMappatura is
                        // set. The result is false either way.
                        if (bVisNoMappatura)
                        {
                            ClsBusOggetti bus = ClsBusOggetti.GetByPK(busSalvataggioSDK.CodiceOggetto);
                            var appMsg = string.Empty;
                            if (bus != null)
                            {
                                appMsg = bus.Descrizione + " Tipo: '" + busSalvataggioSDK.TipoOggetto + "' - serie: '" + busSalvataggioSDK.Serie + "' - registro: '" + busSalvataggioSDK.Registro + "'";
                            }
                            strError = clsErrori.GetErrorDescription(enumErrore.S_594, appMsg);
                            ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.S2209), "ControllaMappatura");
                        }
                        return false;
                    }
                    BusSalvataggio.Serie = serie;
                    BusSalvataggio.Registro = registro;

                }
                return esito;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        #endregion

        #region PRIVATE FUNZIONI

        /// <summary>
        /// Each save entry must carry at least one field value, and at least one entry must be
        /// principal. Several empty entries still leave a single S_58 message, and S_1349 is
        /// appended after it. The key-field check of the principal object runs only when both pass,
        /// and its message replaces msgError.
        /// </summary>
        private bool ControlliPreliminariSDK(List<ClsInfoSalvataggio> ListaInfoSalvataggio, out string msgError)
        {
            msgError = string.Empty;
            Boolean bOggettoPrincipale = false;
            Boolean esito = true;

            //CONTROLLO LATO BACK-END    
            foreach (var info in ListaInfoSalvataggio)
            {
                if (info.ListCampiValore.Count < 1)
                {
                    msgError = clsErrori.GetErrorDescription(enumErrore.S_58);
                    esito = false;
                }
                if (info.bPrincipale)
                    bOggettoPrincipale = true;
            }
            if (!bOggettoPrincipale)
            {
                esito = false;
                msgError = msgError + clsErrori.GetErrorDescription(enumErrore.S_1349);
            }

            //Associazione/mappatura esistente
            if (esito)
            {
                esito = VerificaEsistenzaCampiChiaveOggettoPrincipale(ListaInfoSalvataggio, out msgError);
            }
            return esito;
        }

        #endregion
    }
}
