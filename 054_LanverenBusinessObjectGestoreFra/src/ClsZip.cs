/*
 * Builds and unpacks zip archives through a Chilkat zip wrapper, and also holds two
 * System.IO.Packaging helpers that add a single file to a package. Every Chilkat routine follows
 * the same sequence: build the wrapper, unlock the component, create or open the archive, append
 * or extract, then write. The failing step's LastErrorText goes back through a ref or out string.
 * The largest ComprimiCartella overload first downloads each requested document into a temporary
 * folder beside the target zip, optionally into one subfolder per category, then zips that folder
 * and writes a GDPR event per document. DistribuisciZipAgg uses EstraiFileToPath to unpack an
 * update archive into the configured update folder and then increments a counter file there.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Packaging;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// All members are static and the class holds no state apart from the BUFFER_SIZE constant, so
    /// each call builds its own Chilkat wrapper or Package.
    /// </summary>
    public class ClsZip
    {
        /// <summary>
        /// Upper bound, in bytes, on the chunk that CopyStream reads and writes per loop pass.
        /// </summary>
        private const long BUFFER_SIZE = 4096;

        #region ComprimiFile

        /// <summary>
        /// Builds a wrapper, tries to unlock it, reads and discards the error text when unlocking
        /// fails, and clears the comment. It returns true whatever the unlock reports and writes no
        /// file.
        /// </summary>
        public static bool ChilkatTest(string pathfile)
        {
            ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());
            if (!Zip.UnlockComponent())
            {
                _ = Zip.LastErrorText;
            }
            // comemntiaom il file .zip
            Zip.Comment = "";
            return true;
        }

        //Comprime un file, ritorna TRUE se ok
        //msgErrore - Al ritorno sarà contenuto il testo dell'eventuale errore...
        public static bool ComprimiFile(string pathFile, string pathFileZip, ref string msgErrore)
        {
            // An existing archive with the target name is deleted first. Any exception is
            // swallowed, so a locked old file does not stop the method, and NewZip then decides
            // whether the target can be written.
            if (pathFileZip != string.Empty)
            {
                try
                {
                    if (ClsGestoreFiles.EsistenzaFile(pathFileZip, false))
                        ClsGestoreFiles.DeleteFile(pathFileZip, false);
                }
                catch
                {

                }
            }
            // The source check runs after the deletion, so a missing source still leaves the old
            // archive removed, and the message names the missing path.
            if (!ClsGestoreFiles.EsistenzaFile(pathFile, false))
            {
                msgErrore = "File: " + pathFile + "  non trovato.";
                return false;
            }

            //Chilkat inclusion
            ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());

            // Unlocking must succeed before NewZip and the later calls. Each failing step returns
            // false with the wrapper's LastErrorText in msgErrore.
            if (!Zip.UnlockComponent())
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            if (!Zip.NewZip(pathFileZip))
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            // Passing false for the recursion flag treats pathFile as a single entry instead of
            // walking a folder.
            if (!Zip.AppendFiles(pathFile, false))
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            // The archive is only written to pathFileZip here; a failure at any earlier step
            // leaves no new file behind.
            if (!Zip.WriteZipAndClose())
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }
            return true;
        }

        //Comprime un file, ritorna TRUE se ok
        //msgErrore - Al ritorno sarà contenuto il testo dell'eventuale errore...
        public static bool ComprimiFile(string pathFile, string PathFile2, string pathFileZip, int idCategoria, int idDocumento, ref string msgErrore)
        {
            // Follows the same steps as the two-argument overload, adds PathFile2 as a second
            // entry when it is set and exists, and records a GDPR extraction event once the
            // archive is written.
            if (pathFileZip != string.Empty)
            {
                try
                {
                    if (ClsGestoreFiles.EsistenzaFile(pathFileZip, false))
                        ClsGestoreFiles.DeleteFile(pathFileZip, false);
                }
                catch
                {

                }
            }
            if (!ClsGestoreFiles.EsistenzaFile(pathFile, false))
            {
                msgErrore = "File: " + pathFile + "  non trovato.";
                return false;
            }

            //Chilkat inclusion
            ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());

            if (!Zip.UnlockComponent())
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            if (!Zip.NewZip(pathFileZip))
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            if (!Zip.AppendFiles(pathFile, false))
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            //APPENDO il file firmato se c'è..
            if (!string.IsNullOrEmpty(PathFile2) && ClsGestoreFiles.EsistenzaFile(PathFile2, false))
            { 
                // The return value of this second append is not checked, so a failure here still
                // lets the archive be written with only the first file.
                Zip.AppendFiles(PathFile2, false);
            }

            if (!Zip.WriteZipAndClose())
            {
                msgErrore = Zip.LastErrorText;
                return false;
            }

            // The GDPR event is recorded only for a positive document id; for example, idDocumento
            // 0 writes the archive but logs nothing.
            if (idDocumento > 0)
                //richiamo logeventi GDPR
                ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.EstrazioneFile, idCategoria, idDocumento);
            
            return true;
        }
        #endregion

        public static bool ComprimiCartella(string nomeNuovoFileZip, string pathPrefisso, string pathCartellaDaComprimere, out string errore)
        {
            // b gathers failures. Only a NewZip failure returns at once; unlock, empty-folder,
            // append and write failures set b to false and let the later steps run. Each later
            // message overwrites errore, so only the last failure's text survives.
            bool b = true;
            errore = string.Empty;
            try
            {
                //Chilkat inclusion
                ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());

                if (!Zip.UnlockComponent())
                {
                    errore = Zip.LastErrorText;
                    b = false;
                }

                if (!Zip.NewZip(nomeNuovoFileZip))
                {
                    errore = Zip.LastErrorText;
                    return false;
                }
                // The empty-folder check runs only when the folder exists. A missing folder is
                // left for AppendFiles to report. An empty folder sets the "Nessun file trovato"
                // message, but the archive is still written.
                if (Directory.Exists(pathCartellaDaComprimere))
                {
                    string[] dirs = Directory.GetDirectories(pathCartellaDaComprimere);

                    if (Directory.GetFiles(pathCartellaDaComprimere).Count() == 0 && dirs.Count() == 0)
                    {
                        errore = "Nessun file trovato ";
                        b = false;
                    }
                }
                // AppendNewDir adds the prefix as a directory entry. PathPrefix is set before
                // AppendFiles so the appended files land under that prefix inside the archive.
                if (!String.IsNullOrEmpty(pathPrefisso))
                {
                    Zip.AppendNewDir(pathPrefisso);
                    Zip.PathPrefix = pathPrefisso;
                }
                // The "\\*" pattern with recursion on adds the folder's contents and subfolders,
                // not the folder itself, as top-level entries.
                if (!Zip.AppendFiles(pathCartellaDaComprimere + "\\*", true))
                {
                    errore = Zip.LastErrorText;
                    b = false;
                }

                if (!Zip.WriteZipAndClose())
                {
                    errore = Zip.LastErrorText;
                    b = false;
                }
                return b;
            }
            catch (Exception exc)
            {
                errore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Convenience overload: it passes an empty suffix for the temp folder name and drops the
        /// list of documents that could not be downloaded.
        /// </summary>
        public static bool ComprimiCartella(List<Documento> listaDoc, string zipFilePath, bool bMantieniStruttura, bool bPassword, string Password, bool bCommenta, string commento, bool bFirmati, out string PathTmp, out string msgErrore)
        {
            List<Documento> DocNonScaricati = new List<Documento>();
            return ComprimiCartella(listaDoc, zipFilePath, bMantieniStruttura, bPassword, Password, bCommenta, commento, bFirmati, "", out  PathTmp, out  msgErrore, out DocNonScaricati);
        }

        //comprime la lista dei documenti passata ritorna vero se la compressione va a buon fine
        /// <param name="bMantieniStruttura">Se vera ricostruisce le sottocartelle delle categorie di appartenenza dei file</param>
        /// <param name="bPassword">Settare il parametro a true se si vuole proteggere il file con una password</param>
        /// <param name="Password">La password da utilizzare per la copertura del file zippato</param>
        /// <param name="bCommenta">Se true inserisce all'inzio del file zip una stringa di commento che passerete nel parametro "commento"</param>
        public static bool ComprimiCartella(List<Documento> listaDoc, string zipFilePath, bool bMantieniStruttura, bool bPassword, string Password, bool bCommenta, string commento, bool bFirmati, string PathTmpRelativo, out string PathTmp, out string msgErrore  , out List<Documento> DocNonScaricati  )
        {
            // Delegates with bFromWs false, so documents that cannot be found are listed in
            // DocNonScaricati and no permission check is applied.
            DocNonScaricati = new List<Documento>();   
            return ComprimiCartella( listaDoc,  zipFilePath,  bMantieniStruttura,  bPassword,  Password,  bCommenta,  commento,  bFirmati,  PathTmpRelativo,  out  PathTmp, out  msgErrore,  out  DocNonScaricati, false);

        
        }

        /// <summary>
        /// Downloads each document in listaDoc into a temp folder, zips that folder into
        /// zipFilePath with an optional password and comment, and logs a GDPR event per document.
        /// It returns true with a warning in msgErrore when file names collided. Documents that are
        /// not found or fail to download are returned in DocNonScaricati.
        /// </summary>
        public static bool ComprimiCartella(List<Documento> listaDoc, string zipFilePath, bool bMantieniStruttura, bool bPassword, string Password, bool bCommenta, string commento, bool bFirmati, string PathTmpRelativo, out string PathTmp, out string msgErrore, out List<Documento> DocNonScaricati , bool bFromWs)
        {

            DocNonScaricati = new List<Documento>();
            PathTmp = "";
            msgErrore = "";
            try
            {
                string statolog = "";

                // Export logging runs only when the RegistraLogExportCategorie parameter reads
                // "S", ignoring case and spaces. A failed lookup skips it.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.RegistraLogExportCategorie, ClsFramework.CodiceDitta, ClsFramework.Login, out statolog) && statolog.ToUpper().Trim() == "S")
                {
                    // One ClsLogExport row is written per distinct category. For example,
                    // documents in categories 3, 3 and 7 give two rows, with NumeroFiles 2 and 1;
                    // each row's insert error is ignored.
                    IEnumerable<int> distintcategorie = listaDoc.Select(x => x.idCategoria).Distinct();

                    if (distintcategorie != null)
                        foreach (int cat in distintcategorie)
                        {
                            List<Documento> tmpDoc = listaDoc.FindAll(x => x.idCategoria == cat);
                            if (distintcategorie != null)
                            {
                                string errorelotto = "";
                                ClsLogExport tmpLog = new ClsLogExport();
                                tmpLog.CategoriaEstratta = cat;
                                tmpLog.NumeroFiles = tmpDoc.Count();
                                tmpLog.DataEstrazione = DateTime.Now;
                                tmpLog.login = ClsFramework.Login;
                                tmpLog.Insert(out errorelotto);
                            }
                            tmpDoc = null;
                        }
                }

                //comprimo in temp
                string tmppathzip = System.IO.Path.GetDirectoryName(zipFilePath);
                // GetDirectoryName returns "" for a bare file name, so the temp folder then goes
                // under the application path.
                if (tmppathzip == "")
                    tmppathzip = ClsFramework.PathApplicazione;

                // For example, PathTmpRelativo "_42" yields a folder named TMP_ZIP_42 next to the
                // target zip; an empty suffix yields TMP_ZIP.
                string nomecartellatmp = "TMP_ZIP" + PathTmpRelativo;

                // The temp folder is recreated empty, so files left from an earlier run cannot end
                // up in this archive.
                ClsGestoreFiles.CreaCartellaEliminaSeEsistente(tmppathzip, nomecartellatmp, false);
                tmppathzip = tmppathzip + "\\" + nomecartellatmp;
                // PathTmp gives the caller the folder that holds the downloaded copies; this
                // method does not remove it.
                PathTmp = tmppathzip;
                //crea le cartelle solo se c'è almeno un documento.. (per poterle cancellare dopo )
                if (bMantieniStruttura)
                {
                    // One subfolder per distinct category name is created up front; the ones that
                    // stay empty are deleted before zipping.
                    IEnumerable<int> idcategorie = listaDoc.Select(x => x.idCategoria).Distinct();
                    if (idcategorie != null)
                        foreach (int cat in idcategorie)
                        {
                            string catname = ClsCategoria.TrovaNomeCategoria(cat);
                            ClsGestoreFiles.CreaCartellaSeInesistente(tmppathzip, catname, false);
                        }
                }

                //Distruggo il file che devo componere se già esiste..
                if (zipFilePath != string.Empty)
                {
                    // An existing target zip is deleted before the new one is built, and errors
                    // are swallowed as in ComprimiFile.
                    try
                    {
                        if (ClsGestoreFiles.EsistenzaFile(zipFilePath, false))
                            ClsGestoreFiles.DeleteFile(zipFilePath, false);
                    }
                    catch
                    {

                    }
                }
                // Set when any target name collided; it becomes a warning in msgErrore after a
                // successful write.
                bool trovatoDuplicato = false;
                foreach (Documento cur in listaDoc)
                {
                    // When not called from the web service, a document the lookup returns as null
                    // is recorded as not downloaded and skipped.
                    ClsDocumento documento = ClsDocumento.GetDocumentoById(cur.idCategoria, cur.idDocumento, false);
                    if (documento == null && !bFromWs)
                    {
                        DocNonScaricati.Add(new Documento(cur.idCategoria, cur.idDocumento));
                        continue;
                    }
                    // se è da fare la permanenza faccio il check sulla visibilità..
                    if (!bFromWs || (documento != null && documento.PermessoDoc != ClsStrutture.enumPermessi.Nessuno))
                    {

                        string folderPath = tmppathzip;
                        if (bMantieniStruttura)
                            folderPath = folderPath + "\\" + ClsCategoria.TrovaNomeCategoria(cur.idCategoria);
                        string pathLocalFileZip = "";
                        // The file goes into the category subfolder when the structure is kept,
                        // otherwise directly into the temp folder.
                        pathLocalFileZip = folderPath + "\\" + System.IO.Path.GetFileName(documento.getNomeFile());

                        // controllo che sia presente un file dello stesso nome
                        if (ClsGestoreFiles.EsistenzaFile(pathLocalFileZip, false))
                        {
                            // Collision renaming counts the files matching name*extension. For
                            // example, with a.pdf present the count is 1, so the file becomes
                            // a(1).pdf; with a.pdf and a(1).pdf present it becomes a(2).pdf.
                            trovatoDuplicato = true;
                            FileInfo fi = new FileInfo(pathLocalFileZip);
                            string wildcard = Path.GetFileNameWithoutExtension(pathLocalFileZip) + "*" + fi.Extension;
                            // get directory from file
                            DirectoryInfo di = new DirectoryInfo(fi.Directory.FullName);
                            // get files with same file name and extension
                            string counter = "(" + di.GetFiles(wildcard).Count().ToString() + ")";
                            pathLocalFileZip = System.IO.Path.Combine(fi.Directory.FullName, Path.GetFileNameWithoutExtension(pathLocalFileZip) + counter + Path.GetExtension(pathLocalFileZip));
                        }

                        //Vedere se ci sono permessi di scaricare il file.. e permessi META EVO
                        if (!documento.DownloadFileWatermark(pathLocalFileZip))
                        {
                            // A failed download only adds the document to DocNonScaricati; the
                            // loop goes on, and the document still gets a GDPR event at the end.
                            DocNonScaricati.Add(new Documento(documento.IdCategoria.Value, cur.idDocumento));
                        }
                            

                        #region Firmato
                        //Allegare il file firmato se è firmato...
                        if (bFirmati)//solo se lo decido a monte...
                            if (documento.IsFirmato)
                            {
                                // Errors while copying the signed file are swallowed, so the
                                // unsigned copy stays in the archive either way.
                                try
                                {
                                    //copia il file firmato in attesa di zippare
                                    string nomedoc = System.IO.Path.GetFileName(pathLocalFileZip);
                                    string nomedocest = System.IO.Path.GetExtension(nomedoc);                                  
                                    
                                    // The signed copy takes the same name as the downloaded file,
                                    // with the signed file's extension added when the extensions
                                    // differ. For example, doc.pdf with a signed .p7m gives
                                    // doc.pdf.p7m; matching extensions give the same name again.
                                    string nomefirmatozip = folderPath + "\\\\" + nomedoc;

                                    if (nomedocest.Trim().ToLower() != System.IO.Path.GetExtension(documento.PathCompletoFileFirmato).Trim().ToLower())
                                        nomefirmatozip += System.IO.Path.GetExtension(documento.PathCompletoFileFirmato);

                                    if (!string.IsNullOrEmpty(documento.PathCompletoFileFirmato))
                                        documento.DowloadFileFirmato(documento.PathCompletoFileFirmato, nomefirmatozip, false);
                                }
                                catch (Exception exc1)
                                {

                                }
                            }
                        #endregion
                        if (bMantieniStruttura)
                        {
                            string nomeCategoria = ClsCategoria.TrovaNomeCategoria(cur.idCategoria);
                        }
                    }
                }

                //Zippiamo la cartella INTERA
                //Ora comprimo il file tutto in un unico file messo su temporanei altrimenti lo brucia facendolo.. 
                //Anche se nn lo voglio salvare.. uso questo file temporaneo e poi lo copio..

                //Chilkat inclusion
                ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());

                // The archive is built only after all downloads. Unlock and NewZip failures return
                // at once, leaving the temp folder in place.
                if (!Zip.UnlockComponent())
                {
                    msgErrore = Zip.LastErrorText;
                    return false;
                }

                if (!Zip.NewZip(zipFilePath))
                {
                    msgErrore = Zip.LastErrorText;
                    return false;
                }
                // Only direct subfolders with no files and no subfolders are deleted, which
                // removes categories where nothing was downloaded. A subfolder that holds only an
                // empty subfolder stays.
                if (Directory.Exists(tmppathzip))
                {
                    //elimino eventuali cartelle VUOTE
                    foreach (var item in Directory.GetDirectories(tmppathzip))
                    {
                        if ((Directory.GetFiles(item).Count() == 0 && Directory.GetDirectories(item).Count() == 0))
                            Directory.Delete(item);
                    }


                    string[] dirs = Directory.GetDirectories(tmppathzip);

                    // When nothing at all was downloaded the method fails here, before any archive
                    // is written.
                    if (Directory.GetFiles(tmppathzip).Count() == 0 && dirs.Count() == 0)
                    {
                        msgErrore = "Nessun file trovato ";
                        return false;
                    }
                }



                // The temp folder's contents become the archive's top level, so category folders
                // appear as top-level directories.
                if (!Zip.AppendFiles(tmppathzip + "\\*", true))
                {
                    msgErrore = Zip.LastErrorText;
                    return false;
                }

                //Se voglio proteggere con password l'accesso al file Zip..
                if (bPassword)
                {
                    // The password and comment are set after appending but before
                    // WriteZipAndClose, which is where they take effect when the archive is
                    // written.
                    Zip.EncryptPassword = Password;
                    Zip.PasswordProtect = true;
                }

                //Commento del file ZIP
                if (bCommenta)
                    Zip.Comment = commento;
                // On a write failure the method returns before the GDPR events are recorded.
                if (!Zip.WriteZipAndClose())
                {
                    msgErrore = Zip.LastErrorText;
                    return false;
                }
                //inserisco un warning nel caso in cui sia stato trovato un duplicato
                if (trovatoDuplicato)
                    msgErrore = "Attenzione sono stati trovati dei nomi duplicati.";

                //aggiorno il registro eventi per ogni documento
                foreach (Documento cur in listaDoc)
                {
                    // An event is written for every entry of listaDoc, including ones listed in
                    // DocNonScaricati or skipped for lack of permission.
                    ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.EstrazioneFile, cur.idCategoria, cur.idDocumento);
                }
                
                return true;
            }
            catch (Exception exc)
            {
                // Any exception ends the method with its full text in msgErrore; the temp folder
                // and any partial output remain.
                msgErrore = exc.ToString();
                return false;
            }
        }

        #region ComprimiPath

        //Comprime tutto un path, dato il path da comprimere, il nome del file zip e il riferimento ad una stringa di errore
        //Versioni con e senza livello di compressione
        public static bool ComprimiPath(string PathToCompress, string nomefilezip, ref string errore)
        {
            // A null level leaves the wrapper's default compression in place.
            return ComprimiPath(PathToCompress, nomefilezip, null, ref errore);
        }

        public static bool ComprimiPath(string PathToCompress, string nomefilezip, int? CompressionLevel, ref string errore)
        {
            try
            {
                //Chilkat inclusion
                ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());

                if (!Zip.UnlockComponent())
                {
                    errore = Zip.LastErrorText;
                    return false;
                }

                // The level is set before NewZip; the value goes to the wrapper unchecked.
                if (CompressionLevel != null)
                    Zip.SetCompressionLevel((int)CompressionLevel);

                if (!Zip.NewZip(nomefilezip))
                {
                    errore = Zip.LastErrorText;
                    return false;
                }

                // The folder's contents, not the folder itself, become the archive's top level,
                // with subfolders included recursively.
                if (!Zip.AppendFiles(PathToCompress + "\\*", true))
                {
                    errore = Zip.LastErrorText;
                    return false;
                }

                if (!Zip.WriteZipAndClose())
                {
                    errore = Zip.LastErrorText;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {

                errore = exc.ToString();
                return false;
            }

        }

        #endregion

        /// <summary>
        /// Adds one file to a System.IO.Packaging package, opening the package or creating it when
        /// missing. The entry sits at the package root under the file's name.
        /// </summary>
        private static void AddFileToZipOld(string zipFilename, string fileToAdd)
        {

            using (Package zip = System.IO.Packaging.Package.Open(zipFilename, FileMode.OpenOrCreate))
            {
                // A part with the same URI is deleted first, so adding a file twice replaces the
                // earlier entry instead of throwing.
                string destFilename = ".\\" + Path.GetFileName(fileToAdd);
                Uri uri = PackUriHelper.CreatePartUri(new Uri(destFilename, UriKind.Relative));
                if (zip.PartExists(uri))
                {
                    zip.DeletePart(uri);
                }

                // The part gets an empty content type and normal compression; the data is copied
                // in chunks by CopyStream.
                PackagePart part = zip.CreatePart(uri, "", CompressionOption.Normal);
                using (FileStream fileStream = new FileStream(fileToAdd, FileMode.Open, FileAccess.Read))
                {
                    Stream dest = part.GetStream();
                    CopyStream(fileStream, dest);
                }
            }
        }

        public static void CopyStream(FileStream inputStream, Stream outputStream)
        {
            // The buffer is the smaller of the file length and BUFFER_SIZE. For example, a
            // 1000-byte file gets a 1000-byte buffer and one pass; a 10000-byte file is copied as
            // 4096, 4096 and 1808 bytes. An empty file gets a zero-length buffer, so the first
            // Read returns 0 and nothing is written.
            long bufferSize = inputStream.Length < BUFFER_SIZE ? inputStream.Length : BUFFER_SIZE;
            byte[] buffer = new byte[bufferSize];
            int bytesRead = 0;
            long bytesWritten = 0;
            // The loop ends only when Read returns 0, so a short read in the middle of the stream
            // just means another pass.
            while ((bytesRead = inputStream.Read(buffer, 0, buffer.Length)) != 0)
            {
                outputStream.Write(buffer, 0, bytesRead);
                bytesWritten += bufferSize;
            }
        }

        /// <summary>
        /// Same as AddFileToZipOld, but the entry goes under the Directory subpath, the package
        /// description is set, and the part stream is disposed after copying.
        /// </summary>
        private static void AddFileToZip(string zipFilename, string fileToAdd, string Directory, string commento)
        {
            using (Package zip = Package.Open(zipFilename, FileMode.OpenOrCreate))
            {
                // The description is overwritten on every call, so the package keeps the comment
                // from its most recent call.
                zip.PackageProperties.Description = commento;
                string destFilename = ".\\" + Directory + "\\" + Path.GetFileName(fileToAdd);
                // Spaces become underscores across the whole entry path, folder included. For
                // example, Directory "My Docs" and file "a b.pdf" become .\My_Docs\a_b.pdf.
                destFilename = destFilename.Replace(' ', '_');

                Uri uri = PackUriHelper.CreatePartUri(new Uri(destFilename, UriKind.Relative));
                if (zip.PartExists(uri))
                {
                    zip.DeletePart(uri);
                }

                PackagePart part = zip.CreatePart(uri, "", CompressionOption.Normal);
                using (FileStream fileStream = new FileStream(fileToAdd, FileMode.Open, FileAccess.Read))
                {
                    using (Stream dest = part.GetStream())
                    {
                        CopyStream(fileStream, dest);
                    }
                }
            }
        }

        /// <summary>
        /// Checks the configuration and prepares the folders and names for a batch zip. It returns
        /// false with a message when the indexed-files base path is missing or a folder cannot be
        /// created.
        /// </summary>
        public static bool ControlliPreliminariZip(string DescLotto, out string pathLog, out string pathApp, out string NomeCompletoFileZip, out string NomeCompletoFileLog, out string CartellaDiBaseFileDaZippare, out string strMsgErrore)
        {
            strMsgErrore = "";
            pathLog = "";
            pathApp = "";
            NomeCompletoFileZip = "";
            NomeCompletoFileLog = "";
            CartellaDiBaseFileDaZippare = "";

            try
            {
                // A missing base path for indexed files stops the batch; that path is handed back
                // as the root of the files to zip.
                ClsParametri parametri = ClsParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(parametri.PathBaseFileIndicizzati))
                {
                    strMsgErrore = "ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie. Contattare l'amministratore!";
                    return false;
                }
                CartellaDiBaseFileDaZippare = parametri.PathBaseFileIndicizzati;

                //-------------
                //Cartella di log
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, ClsFramework.GetCartellaLog))
                {
                    strMsgErrore = "Non è stata creata la cartella dei log.";
                    return false;
                }
                pathLog = ClsFramework.PATH_APPLICAZIONE + "\\" + ClsFramework.GetCartellaLog;

                //-------------
                //Cartella di appoggio
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App"))
                {
                    strMsgErrore = "Non è stata creata la cartella di appoggio.";
                    return false;
                }
                pathApp = ClsFramework.PATH_APPLICAZIONE + "\\App";

                //-------------
                //Nome file .ZIP
                string currDate = DescLotto;
                // DescLotto becomes the base name of both files. For example, "Lotto1" gives
                // App\Lotto1.zip and Lotto1.txt in the log folder, both under PATH_APPLICAZIONE.
                NomeCompletoFileZip = pathApp + "\\" + currDate + ".zip";
                NomeCompletoFileLog = pathLog + "\\" + currDate + ".txt";

                return true;

            }
            catch (Exception exc)
            {
                // Exceptions go to the shared exception handler rather than strMsgErrore, so that
                // message stays empty, and out values set before the failure keep their values.
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di avvio processo per creazione file zip. Err: " + exc.Message, enumErrorType.INFORMAZIONE, "ControlliPreliminariZip");
                return false;
            }
        }

        /// <summary>
        /// Funzione che estrae un file compresso nella destinazione passata.
        /// Se è invalorizzato il parametro PathDestinazione, deve essere specificata la path
        /// diretta di estrazione; se esiste l'operazione ha esito positivo.
        /// Se invece il parametro è vuoto, viene analizzata la path dove è presente il file compresso.
        /// </summary>
        public static bool EstraiFileToPath(string pathFile, ref string PathDestinazione, ref string strErrore)
        {
            // Extracts pathFile into PathDestinazione; when that is empty, it uses a freshly
            // recreated _TMP folder beside the archive. The final absolute destination is written
            // back through the ref parameter.
            try
            {
                if (PathDestinazione == "")
                {
                    PathDestinazione = Path.GetDirectoryName(pathFile);
                    // CreaCartellaEliminaSeEsistente empties any earlier _TMP folder, so its old
                    // content is gone before extraction.
                    if (!ClsGestoreFiles.CreaCartellaEliminaSeEsistente(PathDestinazione, "_TMP", false))
                    {
                        strErrore = clsErrori.GetErrorDescription(enumErrore.ERDF1403, PathDestinazione, pathFile);
                        return false;
                    }
                    PathDestinazione = System.IO.Path.Combine(PathDestinazione, "_TMP");
                }

                // The destination is made absolute before extraction, and the caller receives this
                // normalized path.
                PathDestinazione = System.IO.Path.GetFullPath(PathDestinazione);

                //Chilkat inclusion
                ChilkatWrapper.ZipWrapper Zip = new ChilkatWrapper.ZipWrapper(UtilityBF.PathChilkat());
                if (!Zip.UnlockComponent())
                {
                    strErrore = Zip.LastErrorText;
                    return false;
                }

                if (!Zip.OpenZip(pathFile))
                {
                    strErrore = Zip.LastErrorText;
                    return false;
                }

                if (!Zip.Extract(PathDestinazione))
                {
                    strErrore = Zip.LastErrorText;
                    return false;
                }
                // The wrapper is disposed only on the success path; the earlier returns skip this
                // call.
                Zip.Dispose();

                return true;
            }
            catch (Exception exc)
            {
                strErrore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Unpacks the update archive shipped beside the running executable into the configured
        /// update folder and increments the integer counter in file nomeFileAgg there. The new
        /// counter file is then copied back beside the executable.
        /// </summary>
        public static bool DistribuisciZipAgg(string nomeFileZip, string nomeFileAgg, double versionePrecedente, out string err)
        {
            // Solo la versione 9.0 supporta aggiornamenti in client
            err = null;
            try
            {
                string path = ClsFramework.LeggiPercorsoAggiornamenti();
                // The archive is looked up in the entry assembly's folder, not in the update
                // folder.
                string execPath = Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location);
                if (path != null && path.Length > 0)
                {
                    if (ClsGestoreFiles.EsistenzaCartella(path))
                    {
                        execPath = Path.Combine(execPath, nomeFileZip);
                        // A nonzero previous version at or below 90000.0 first needs the user's
                        // confirmation, then the update folder is cleared. A No answer stops the
                        // method with err left null.
                        if (versionePrecedente != 0 && versionePrecedente <= 90000.0)
                        {
                            //Chiedo se voglio che venga cancellata la directory degli aggiornamenti remoti perchè 
                            //non sono aggiorbili dalla versione 8
                            if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.ERDF1109, path) == DialogResultBF.No)
                                return false;
                            ClsGestoreFiles.clearFolder(path, true);
                            // Only a fully emptied folder gets the counter file copied in from the
                            // executable's folder; otherwise the method fails with ERDF229.
                            if (ClsGestoreFiles.IsDirectoryEmpty(path))
                            {
                                string sourceFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location), nomeFileAgg),
                                    destFile = System.IO.Path.Combine(path, nomeFileAgg);
                                if (ClsGestoreFiles.EsistenzaFile(sourceFile)) ClsGestoreFiles.CopiaFile(sourceFile, destFile);
                            }
                            else
                            {
                                err = clsErrori.GetErrorDescription(enumErrore.ERDF229);
                                return false;
                            }
                        }
                        // path is not empty here, so the archive is extracted straight into the
                        // update folder, and path comes back in its absolute form.
                        if (EstraiFileToPath(execPath, ref path, ref err) == false)
                            return false;

                        // A missing counter file is created with "0". More than one match is
                        // treated as an error.
                        var aggFile = Directory.GetFiles(path, nomeFileAgg);
                        if (aggFile.Length == 0)
                        {
                            if (!ClsGestoreFiles.ScriviFile(path, nomeFileAgg, "0", false, ref err))
                            {
                                return false;
                            }
                        }
                        else
                        {
                            if (aggFile.Length > 1)
                            {
                                err = string.Format(clsErrori.GetErrorDescription(enumErrore.ERDF128), path, nomeFileAgg);
                                return false;
                            }
                        }
                        string localfile = Path.Combine(path, nomeFileAgg);
                        string[] fileData = File.ReadAllLines(localfile);
                        int progr;
                        // An empty counter file or a first line that is not an integer stops the
                        // method before anything is written.
                        if (fileData.Length == 0)
                        {
                            err = string.Format(clsErrori.GetErrorDescription(enumErrore.ERDF2601), localfile);
                            return false;
                        }
                        if (!int.TryParse(fileData[0], out progr))
                        {
                            err = string.Format(clsErrori.GetErrorDescription(enumErrore.ERDF407), localfile);
                            return false;
                        }
                        // The first line is incremented and written back on its own, dropping any
                        // later lines; for example, "4" becomes "5".
                        string outputFile = Convert.ToString(++progr);
                        ClsGestoreFiles.FileWriteAllText(localfile, outputFile);
                        string destFileAgg = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location), nomeFileAgg);
                        // The updated counter is copied to the executable's folder, so both copies
                        // hold the same value.
                        ClsGestoreFiles.CopiaFile(localfile, destFileAgg);
                        return true;
                    }
                }
                else
                {
                    // An unset update path is reported with ERDF1575. An update folder that does
                    // not exist reaches the final return with err still null.
                    err = clsErrori.GetErrorDescription(enumErrore.ERDF1575);
                }
            }
            catch (UnauthorizedAccessException)
            {
                err = clsErrori.GetErrorDescription(enumErrore.ERDF1304);
            }
            catch (DirectoryNotFoundException)
            {
                err = clsErrori.GetErrorDescription(enumErrore.ERDF2930);
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            // Shared exit for every failure that did not return earlier; exceptions are mapped to
            // specific error descriptions or their full text.
            return false;
        }
    }
}
