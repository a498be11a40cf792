/*
 * Decrypts, document by document, every encrypted file of a category and, in a separate region,
 * trims a list of categories to the ones the current user may see. DECriptaCategoria reads the
 * category's file records through EntityDinamica.GetByCripto and reports progress through
 * SaveElaborazioneStato, which raises the static OnElaborazioneStato event. For each record it
 * calls CriptaDecriptafile in the decrypt direction. CriptaDecriptafile copies the file (and the
 * signed companion, if any) into working folders under PATH_APPLICAZIONE/App, transforms the copy,
 * and copies the result back beside the original under a name with or without the "ENCR_" prefix.
 * It then updates the record, renames the thumbnail, and deletes the working folders and the
 * original. ControllaCategorie is independent: it filters a category list against an allow-list
 * built from parameters and associations.
 */
using System;
using System.Data;
using System.IO;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        #region criptaDecripta

        /// <summary>
        /// Returns false only when the category is flagged as encrypted as a whole, when the record
        /// query fails, or on an exception. It returns true even when some files fail, so a caller
        /// detects partial failure by comparing numerodocDeCriptati with numdocDaDecriptare;
        /// per-file messages are appended to errore.
        /// </summary>
        public static bool DECriptaCategoria(int codcategoria, ref int numerodocDeCriptati, ref int numdocDaDecriptare, ref string errore)
        {
            try
            {
                // Counters are reset first so that every early return reports zero processed
                // documents.
                numerodocDeCriptati = 0;
                numdocDaDecriptare = 0;
                // A category encrypted at category level is not handled by this per-file routine,
                // so it is rejected with an error naming the category.
                if (EntityDinamica.bcategoriaCategoriaCriptata(codcategoria))
                {
                    //la categoria è criptata non posso usare la decriptazione
                    errore = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_NOMETHODFORCRYPTCATEGORY, EntityDinamica.TrovaNomeCategoria(codcategoria));                    
                    return false;
                }            
                bool bnoRecord = false;
                DataTable dInfoFile = new DataTable();
                // bnoRecord separates "no rows" from a real failure: with no rows, errore keeps
                // whatever GetByCripto wrote, otherwise it is replaced by the generic select
                // error; both cases return false.
                if (!EntityDinamica.GetByCripto(true, codcategoria, ref dInfoFile, ref errore, out bnoRecord))
                {
                    if (!bnoRecord)
                    {
                        errore = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_ERR_SELECT);
                    }
                    return false;
                }
                // The first progress event is sent with a total of 0 because the row count is not
                // known yet.
                SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria.ToString() + "' decripta file");
                if (dInfoFile != null && dInfoFile.Rows.Count > 0)
                {

                 // With 3 rows the progress events are (3,0) here and then (3,1), (3,2), (3,3)
                 // inside the loop, one before each file is processed.
                 numdocDaDecriptare=dInfoFile.Rows.Count;
                    SaveElaborazioneStato(numdocDaDecriptare, 0, "Elaborazione codice categoria: " + codcategoria.ToString() + "' decripta file ");
                    int nelaborati = 0;
                    foreach (DataRow dr in dInfoFile.Rows)
                    {
                        nelaborati++;
                        SaveElaborazioneStato(numdocDaDecriptare, nelaborati, "Elaborazione codice categoria: " + codcategoria.ToString() + "' decripta  file criptati");
                        // The direct casts expect IdCampo as int and the other columns as strings;
                        // a DBNull in any of them throws, is caught below and stops the remaining
                        // rows.
                        int idRecord = (int)dr["IdCampo"];
                        string pathfile = (string)dr["PathFile"];
                        // Only the exact value "S" marks a digitally signed document, which makes
                        // CriptaDecriptafile also handle the signed companion file.
                        bool bIsfirmato = ((string)dr["FirmaDigitale"] == "S");
                        string codDitta = (string)dr["CodiceDitta"];
                        string errmess = "";
                        // false selects the decrypt direction; a failed file does not stop the
                        // loop, so the remaining rows are still attempted.
                        if (!CriptaDecriptafile(false, codDitta, codcategoria, idRecord, bIsfirmato, pathfile, ref errmess))
                        {
                            errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_CAT_DECRYPT, new string[2] { codcategoria.ToString(), idRecord.ToString() }) + " " + errmess;
                        }
                        else
                        {
                            numerodocDeCriptati = numerodocDeCriptati + 1;
                        }
                    }

                }

                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended to errors already collected, and the counters
                // keep the progress reached before the exception.
                errore = errore + ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// bCripta true adds the "ENCR_" prefix, false removes it. The file name must lack the
        /// prefix to encrypt and contain it to decrypt, and the same rule applies to the signed
        /// companion. The original file is deleted only after the transformed copy is in place and
        /// the record update succeeded, so most failures leave the original on disk.
        /// </summary>
        static private bool CriptaDecriptafile(bool bCripta, string codDitta, int codcategoria, int idRecord, bool bIsfirmato, string pathRelativoFile, ref string errore)
        {
            try
            {
                string pathOriginale = ClsGestoreFiles.GetPathAssoluto(pathRelativoFile);
                string patholdFirmato = "";
                // Example: with bCripta false, "ENCR_fattura.pdf" passes this pair of checks and
                // "fattura.pdf" is rejected; with bCripta true it is the other way round.
                if ((Path.GetFileName(pathOriginale).Contains("ENCR_") & bCripta))
                {
                    errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_FILE_ERROR_CRYPT_GENER_URI, new string[1] { pathOriginale }) + Environment.NewLine;
                    return false;
                }
                if ((!Path.GetFileName(pathOriginale).Contains("ENCR_") & !bCripta))
                {
                    errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_FILE_ERROR_CRYPT_GENER_URI, new string[1] { pathOriginale }) + Environment.NewLine;
                    return false;
                }
                // For a signed document the companion path comes from GetPathFirmatoDaArchiviato
                // on the archived path, and its name must obey the same prefix rule.
                if (bIsfirmato)
                {
                    ClsDocumento doc = new ClsDocumento();
                    patholdFirmato = doc.GetPathFirmatoDaArchiviato(pathOriginale);
                    if ((Path.GetFileName(patholdFirmato).Contains("ENCR_") & bCripta))
                    {
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_FILE_ERROR_CRYPT_GENER_URI, new string[1] { patholdFirmato }) + Environment.NewLine;
                        return false;
                    }
                    if ((!Path.GetFileName(patholdFirmato).Contains("ENCR_") & !bCripta))
                    {
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_FILE_ERROR_CRYPT_GENER_URI, new string[1] { patholdFirmato }) + Environment.NewLine;
                        return false;
                    }
                }
                // The working folders App, App/App_Indicizzati and App/App_Firmati are created on
                // demand under the application path and deleted again at the end of each call.
                string path = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                if (!ClsGestoreFiles.EsistenzaCartella(path))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App");
                }
                string patchindicizzati = Path.Combine(path, "App_Indicizzati");
                if (!ClsGestoreFiles.EsistenzaCartella(patchindicizzati))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(path, "App_Indicizzati");
                }
                string patFirma = Path.Combine(path, "App_Firmati");
                if (!ClsGestoreFiles.EsistenzaCartella(patFirma))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(path, "App_Firmati");
                }
                // The working copy keeps the original file name, so a leftover copy with that name
                // is deleted before copying.
                string pathindicizzato = Path.Combine(patchindicizzati, Path.GetFileName(pathOriginale));
                if (ClsGestoreFiles.EsistenzaFile(pathindicizzato))
                {
                    ClsGestoreFiles.DeleteFile(pathindicizzato);
                }
                // The original must exist before anything is copied; the extra true argument is
                // passed to EsistenzaFile for this check.
                if (!ClsGestoreFiles.EsistenzaFile(pathOriginale, true))
                {
                    errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_NO_FILE_FOUND_OVERWATCH, new string[1] { pathOriginale }) + Environment.NewLine;
                    return false;
                }
                //copia il file in una locazione dove riuscire a decriparlo
                if (!ClsGestoreFiles.CopiaFileNoDecript(pathOriginale, pathindicizzato, TipoImpersonator.Tutto))
                {
                    errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_COPY_FILE, new string[2] { pathOriginale, pathindicizzato }) + Environment.NewLine;
                    return false;

                }
                string patholdFirmatocopia = "";
                if (bIsfirmato)
                {
                    // The companion is copied into App_Firmati under its own name; if it is
                    // missing or cannot be copied, both working folders are removed before
                    // returning.
                    patholdFirmatocopia = Path.Combine(patFirma, Path.GetFileName(patholdFirmato));
                    if (!ClsGestoreFiles.EsistenzaFile(patholdFirmato, true))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_NO_FILE_FOUND_OVERWATCH, new string[1] { patholdFirmato }) + Environment.NewLine;
                        return false;
                    }

                    if (!ClsGestoreFiles.CopiaFileNoDecript(patholdFirmato, patholdFirmatocopia, TipoImpersonator.Tutto))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_COPY_FILE, new string[2] { patholdFirmato, patholdFirmatocopia }) + Environment.NewLine;
                        return false;

                    }
                }
                // These hold the transformed working copies; their file names are reused later to
                // build the destination paths beside the originals.
                string patcryptodel = "";
                string patrFirmCrypt = "";
                if (bCripta)
                {
                    ClsGestoreFiles gest = new ClsGestoreFiles();
                    MemoryStream streamdacriptare = new MemoryStream(gest.LoadStreamFromfile(pathindicizzato));
                    string errmsg = "";
                    patcryptodel = "";
                    // Example: App_Indicizzati/doc.pdf is written as App_Indicizzati/ENCR_doc.pdf,
                    // with the extra true flag passed to SalvaFileByPathAssoluto.
                    patcryptodel = Path.Combine(Path.GetDirectoryName(pathindicizzato), "ENCR_" + Path.GetFileName(pathindicizzato));
                    if (!ClsGestoreFiles.SalvaFileByPathAssoluto(streamdacriptare, patcryptodel, false, true))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);

                        errore = errmsg;
                        return false;
                    }
                    if (bIsfirmato)
                    {

                        MemoryStream streamdacriptare1 = new MemoryStream(gest.LoadStreamFromfile(patholdFirmatocopia));
                        patrFirmCrypt = Path.Combine(Path.GetDirectoryName(patholdFirmatocopia), "ENCR_" + Path.GetFileName(patholdFirmatocopia));
                        if (!ClsGestoreFiles.SalvaFileByPathAssoluto(streamdacriptare1, patrFirmCrypt, false, true))
                        {
                            ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                            ClsGestoreFiles.DeleteDirectory(patFirma);
                            errore = errmsg;
                            return false;
                        }
                    }
                }
                else
                {
                    ClsGestoreFiles g = new ClsGestoreFiles();
                    // Decrypt direction: the whole working copy is read into memory, and
                    // DecryptByte fills binputfiledescirypt or returns false with a message in
                    // errmess.
                    byte[] binputfilecri = g.LoadStreamFromfile(pathindicizzato);
                    byte[] binputfiledescirypt = null;
                    string errmess = "";
                    if (!ClsEncryptionSecurity.DecryptByte(binputfilecri, ref binputfiledescirypt, ref errmess))
                    {
                        errore = errmess;
                        return false;
                    }
                    MemoryStream streamdacrypt = new MemoryStream(binputfiledescirypt);
                    patcryptodel = "";
                    // Replace strips every "ENCR_" occurrence in the name, e.g. ENCR_doc.pdf
                    // becomes doc.pdf in the working folder.
                    patcryptodel = Path.Combine(Path.GetDirectoryName(pathindicizzato), Path.GetFileName(pathindicizzato).Replace("ENCR_", ""));
                    if (!ClsGestoreFiles.SalvaFileByPathAssoluto(streamdacrypt, patcryptodel, false))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);
                        ClsException.GestException(errmess, enumErrorType.ERRORE, "CriptaDecriptafile");
                        return false;
                    }
                    if (bIsfirmato)
                    {

                        byte[] binputfilecri1 = g.LoadStreamFromfile(patholdFirmatocopia);
                        // The output buffer and message are cleared before being reused for the
                        // companion file.
                        binputfiledescirypt = null;
                        errmess = "";
                        if (!ClsEncryptionSecurity.DecryptByte(binputfilecri1, ref binputfiledescirypt, ref errmess))
                        {
                            errore = errmess;
                            return false;
                        }
                        MemoryStream streamdacrypt1 = new MemoryStream(binputfiledescirypt);
                        patrFirmCrypt = Path.Combine(Path.GetDirectoryName(patholdFirmatocopia), Path.GetFileName(patholdFirmatocopia).Replace("ENCR_", ""));
                        if (!ClsGestoreFiles.SalvaFileByPathAssoluto(streamdacrypt1, patrFirmCrypt, false))
                        {
                            ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                            ClsGestoreFiles.DeleteDirectory(patFirma);
                            ClsException.GestException(errmess, enumErrorType.ERRORE, "CriptaDecriptafile");
                            return false;
                        }
                    }

                }
                        // The transformed file is copied next to the original, e.g.
                        // archivio/ENCR_doc.pdf produces archivio/doc.pdf. Both files exist until
                        // the original is deleted at the end.
                        string pathdadel = Path.Combine(Path.GetDirectoryName(pathOriginale), Path.GetFileName(patcryptodel));
                    if (!ClsGestoreFiles.CopiaFileNoDecript(patcryptodel, pathdadel,  TipoImpersonator.Tutto))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_COPY_FILE, new string[2] { pathOriginale, pathindicizzato }) + Environment.NewLine;
                        return false;

                    }
                string patfirmadel = "";
                if (bIsfirmato)
                {
                    // The transformed companion goes into the folder of the old companion, under
                    // the transformed name.
                    patfirmadel = Path.Combine(Path.GetDirectoryName(patholdFirmato), Path.GetFileName(patrFirmCrypt));

                    if (!ClsGestoreFiles.CopiaFileNoDecript(patrFirmCrypt, patfirmadel, TipoImpersonator.Tutto))
                    {
                        ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                        ClsGestoreFiles.DeleteDirectory(patFirma);
                        ClsGestoreFiles.DeleteFile(patfirmadel, true);
                        errore = errore + Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_COPY_FILE, new string[2] { pathOriginale, pathindicizzato }) + Environment.NewLine;
                        return false;

                    }
                }
                // The new path is built from the relative path, so the record keeps a relative
                // location, e.g. docs/ENCR_a.pdf becomes docs/a.pdf when decrypting.
                string newpath = "";
                if (bCripta)
                {
                    newpath = Path.Combine(Path.GetDirectoryName(pathRelativoFile), "ENCR_" + Path.GetFileName(pathRelativoFile));
                }
                else
                {
                    newpath = Path.Combine(Path.GetDirectoryName(pathRelativoFile), Path.GetFileName(pathRelativoFile).Replace("ENCR_", ""));
                }
                bool bExistFile = false;
                // If the record update fails, the files just copied beside the originals are
                // deleted and the originals are kept, so disk and database stay aligned. A true
                // bExistFile replaces the message with the missing-detail error.
                if (!EntityDinamica.SetFileCriptatoDecriptato(bCripta, codDitta, codcategoria, idRecord, newpath, ref errore, out bExistFile))
                {
                    if (bExistFile)
                    {
                        errore = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.ERR_NO_DETTAGLIO_BY_ID);
                    }
                    ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                    ClsGestoreFiles.DeleteDirectory(patFirma);
                    ClsGestoreFiles.DeleteFile(pathdadel, true);
                    if (bIsfirmato)
                    {
                        ClsGestoreFiles.DeleteFile(patfirmadel, true);
                    }
                    return false;
                }

                string patNormale = "";
                string estensione = "";
                // The thumbnail name comes from the original name. Document types use "_thumb.jpg"
                // and image types keep their own lowercase extension, e.g. ENCR_scan.png gives
                // ENCR_scan_thumb.png, renamed to scan_thumb.png when decrypting. Other extensions
                // leave patNormale empty, so no thumbnail is renamed.
                ClsGestoreFiles.TrovaEstensione(pathOriginale,out estensione);
                switch (estensione.ToLower())
                {
                    case ".pdf":
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".rtf":
                    case ".html":
                    case ".xlsx":
                    case ".xls":
                    case ".csv":
                        patNormale = Path.Combine(Path.GetDirectoryName(pathOriginale), Path.GetFileNameWithoutExtension(pathOriginale) + "_thumb.jpg");
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tif":
                    case ".tiff":
                    case ".tga":
                        patNormale = Path.Combine(Path.GetDirectoryName(pathOriginale), Path.GetFileNameWithoutExtension(pathOriginale) + string.Format("_thumb{0}", estensione.ToLower()));
                        break;
                    default:
                        // tipo non supportato: esco.
                        break;
                }
                if (!string.IsNullOrEmpty(patNormale))
                {
                    if (bCripta)
                    {
                        string nuovonome = "ENCR_" + Path.GetFileName(patNormale);
                        ClsGestoreFiles.RenameFile(patNormale, nuovonome, true);
                    }
                    else
                    {
                        String nuovonome = Path.GetFileName(patNormale).Replace("ENCR_", "");
                        ClsGestoreFiles.RenameFile(patNormale, nuovonome, true);
                    }
                }
                // Cleanup runs last: the working folders are removed, then the original and, if
                // signed, the old companion, leaving only the renamed files.
                ClsGestoreFiles.DeleteDirectory(patchindicizzati);
                ClsGestoreFiles.DeleteDirectory(patFirma);
                ClsGestoreFiles.DeleteFile(pathOriginale, true);
                if (bIsfirmato)
                {
                    ClsGestoreFiles.DeleteFile(patholdFirmato, true);
                }

                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended to any message already in errore, and false is
                // returned.
                errore = errore + ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Raises the static OnElaborazioneStato event with a null sender, the total, the processed
        /// count and a phase text; without subscribers nothing happens.
        /// </summary>
        static public void SaveElaborazioneStato(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            if (OnElaborazioneStato != null)
            {
                OnElaborazioneStato(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _DescrizioneFase));
            }
        }
        #endregion




        #region categorie FE

        /// <summary>
        /// Filters c in place and returns the same instance. Filtering happens only when the user
        /// is enabled for neither the document module nor the web module; otherwise c is returned
        /// untouched. On an exception c is returned as far as it was filtered.
        /// </summary>
        public static List<TestaCategoria> ControllaCategorie(List<TestaCategoria> c)
        {
            try
            {
                using (ClsSecurity objSecurity = new ClsSecurity())
                {
                    if ((objSecurity.IsUtenteAbilitatoModuloB(enumModuli.MODULO_DOCUMENTALE, true) == false) && (objSecurity.IsUtenteAbilitatoModuloB(enumModuli.MODULO_WEB, true) == false))
                    {
                        // The allow-list starts with the category of each electronic-invoice
                        // document type, then adds categories configured in the parameters.
                        ClsFE_Entity_Collection tipidoc  = ClsFE_Entity.GetAllCollection(FE_TabellaDecodifica.FE_TipoDocumento);
                        List<int> catUtilizzabili = new List<int>();
                        if ((tipidoc != null) && (tipidoc.Count>0))
                        {
                            foreach (ClsFE_Entity rec in tipidoc)
                            {
                                catUtilizzabili.Add(rec.CodCategoria);
                            }
                        }
                        ClsParametri param = ClsParametri.GetRecordParametri();
                        // Nullable parameter categories are added only when set; the four
                        // ClsASFDParametri getters below are added unconditionally.
                        if (param.idCategoriaAllegati != null) catUtilizzabili.Add((int)param.idCategoriaAllegati);
                        if (param.idCategoriaAllegatiAutofatture != null) catUtilizzabili.Add((int)param.idCategoriaAllegatiAutofatture);
                        if (param.idCategoriaNotifiche != null) catUtilizzabili.Add((int)param.idCategoriaNotifiche);
                        if (param.idCategoriaManuale != null) catUtilizzabili.Add((int)param.idCategoriaManuale);
                        catUtilizzabili.Add(ClsASFDParametri.getIdCategoriaRicevute());
                        catUtilizzabili.Add(ClsASFDParametri.getidCatIndicePdD());
                        catUtilizzabili.Add(ClsASFDParametri.getidCatIndicePdV());
						catUtilizzabili.Add(ClsASFDParametri.getidCatRappContrInteg());
                        ClsTestaAssociazioneCategoriaGestionale ass= new ClsTestaAssociazioneCategoriaGestionale();
                        if (ass != null)
                        {
                            // Every category associated with FATT_ELETTR_PASS is allowed, while
                            // for FEPA_ALLEGATI only associations with ArchiviazioneAutomatica set
                            // are added.
                            ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection catfepass = ass.GetAllCollection("FATT_ELETTR_PASS");
                            if ((catfepass != null) && (catfepass.Count > 0))
                            {
                                foreach (ClsTestaAssociazioneCategoriaGestionale rec in catfepass)
                                {
                                    catUtilizzabili.Add((int)rec.CodCategoria);
                                }
                            }
                        }
                        if (param.idCategoriaFePassive != null) catUtilizzabili.Add((int)param.idCategoriaFePassive);
                        if (param.idCategoriaNotifichePassive != null) catUtilizzabili.Add((int)param.idCategoriaNotifichePassive);


                        if (ass != null)
                        {
                            ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection catfepass1 = ass.GetAllCollection("FEPA_ALLEGATI");
                            if ((catfepass1 != null))
                            {
                                foreach (ClsTestaAssociazioneCategoriaGestionale rec in catfepass1)
                                {
                                    if (rec.ArchiviazioneAutomatica)
                                    {
                                        catUtilizzabili.Add((int)rec.CodCategoria);
                                    }
                                }
                            }
                        }
                       
                        // Iterating backwards keeps the remaining indexes valid while removing.
                        // Example: codes [5,7,9] with allow-list {5,9}: i=2 keeps 9, i=1 removes
                        // 7, i=0 keeps 5, giving [5,9].
                        for (int i = c.Count - 1; i >= 0; i--)
                        {
                            int codcat = (int)c[i].Codice;
                            if (!catUtilizzabili.Contains(codcat))
                            {
                                c.Remove(c[i]);
                            }

                        }


                    }
                    return c;
                }
            }
            catch (Exception)
            {

                // The exception is swallowed, so the caller cannot tell a full filter from a
                // partial one.
                return c;
            }
        }
        #endregion

    }

}
