/*
 * Deletes a document's record and moves its indexed and signed files into the current user's
 * unlinked-files folder. It also runs the checks that come before deletion or saving, builds the
 * download name from the category's file-name rules, reports file-system details and reads
 * signature data through ClsDigitalSign. Each signature lookup builds a ClsDigitalSign for
 * senderPerGestore, initialises it, then instantiates it, and reads only if instantiation
 * succeeds. Each lookup catches its own exceptions and puts their text in errore. The signed copy
 * of a file is found by swapping "Cartella Indicizzati" for "Cartella Firmati" in the document's
 * relative path. LoadStreamFromfile fills the streamFile member with the bytes of a file.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Deletes the document record, then moves its indexed file and any signature files into
        /// the current user's unlinked-files folder. The record deletion comes first: if it fails,
        /// no file is touched and false is returned.
        /// </summary>
        private bool CancellaRecord(string nomeCategoria, string pathFileAssociato_Relativo, int codLottoAssociato)
        {
            try
            {
                //Eseguo la cancellazione 
                string KeyAttributoRegistratore = string.Empty;
                // The out value KeyAttributoRegistratore is declared empty so that it can be
                // passed to the delete call, which receives the current login, whether that login
                // is an administrator, the company code, the category name and ids, and the batch
                // code.
                Boolean bCancellazioneCorretta = Model.DB.EntityDinamica.EseguiCancellazioneDocumento(ClsSecurity.IsUtenteAmministratore(ClsFramework.Login), ClsFramework.Login, ClsFramework.CodiceDitta, nomeCategoria, Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento), codLottoAssociato, out KeyAttributoRegistratore);
                if (bCancellazioneCorretta == false)
                {
                    // KeyAttributoRegistratore is filled by the delete call and is included in the
                    // error text.
                    ClsException.GestException(Utility.clsErrori.GetErrorDescription(enumErrore._996, KeyAttributoRegistratore), enumErrorType.ERRORE, "CancellaRecord");
                    return false;
                }

                //Aggiungo dati nel Log Eventi per poter eseguire l'istruzione Forget
                ClsGDPR_Log.InsertLogEvento(Utility.ClsStrutture.enumEventoLog.Cancellazione, IdCategoria.Value, IdDocumento.Value);

                //cancello il file collegato to del documento
                int idcat = Convert.ToInt32(IdCategoria);
                var result = ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento), ClsFramework.CodiceDitta);
                string pathFileScollegato = string.Empty;
                string pathFileCollegato = String.Empty;
                // The current user is loaded once, before the moves, because the indexed-file move
                // and every signature-file move below send files to the same CartellaScollegati
                // folder.
                ClsUtenti objUtenteCorrente = new ClsUtenti();
                objUtenteCorrente.GetUtenteCorrente();
                // If the indexed-files base folder cannot be found, the file move is skipped but
                // the method still returns true.
                var resultblocchi = ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out pathFileCollegato);
                if (resultblocchi)
                {
                    // The full source path is the base folder joined to the relative path with a
                    // backslash. For example, base "D:\Arch" and relative "Cat\1\a.pdf" give
                    // "D:\Arch\Cat\1\a.pdf".
                    pathFileCollegato = pathFileCollegato + "\\" + pathFileAssociato_Relativo;
                    // The user needs an unlinked-files folder. Without one the method returns
                    // false even though the record is already deleted.
                    if (String.IsNullOrEmpty(objUtenteCorrente.CartellaScollegati))
                    {
                        ClsException.GestException(enumErrore._2779, enumErrorType.ERRORE);
                        return false;
                    }
                    // The destination inside the user's unlinked-files folder is worked out from
                    // the category id, that folder and the full source path.
                    pathFileScollegato = ClsGestoreFiles.GetPathFileScollegati(idcat, objUtenteCorrente.CartellaScollegati, @pathFileCollegato);
                    // The move runs with TipoImpersonator.Tutto, like every signature move below,
                    // and its return value is not checked. So true from this method means the
                    // record is gone and the moves were attempted.
                    ClsGestoreFiles.DeleteCopiaFileNochekCripato(pathFileCollegato, pathFileScollegato, TipoImpersonator.Tutto);
                }
                //cancello eventuali firme del documento
                if (this.IsFirmato && ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out pathFileCollegato))
                {
                    string pathFileTSD = string.Empty;
                    // The condition above calls TrovaCartellaBaseFileIndicizzati again, which
                    // resets pathFileCollegato to the base folder. The signed path is then rebuilt
                    // from that base and a relative path pointing at the "Cartella Firmati" tree
                    // instead of the indexed one.
                    pathFileCollegato = pathFileCollegato + "\\" + pathFileAssociato_Relativo.Replace("Cartella Indicizzati", "Cartella Firmati");
                    // Each signature form is checked on its own. A document can therefore have a
                    // .p7m file, a .tsd file, both or neither, and only the files that exist are
                    // moved.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileCollegato + ".p7m", true))
                    {
                        String pathFirmati = pathFileCollegato + ".p7m";
                        // Each signature file gets its own destination, derived from its own full
                        // name with the extension added, so the .p7m and .tsd copies do not
                        // collide in the unlinked folder.
                        string pathFileScollegatoTSD = ClsGestoreFiles.GetPathFileScollegati(idcat, objUtenteCorrente.CartellaScollegati, pathFileCollegato + ".p7m");
                        ClsGestoreFiles.DeleteCopiaFileNochekCripato(pathFirmati, pathFileScollegatoTSD, TipoImpersonator.Tutto);
                    }
                    if (ClsGestoreFiles.EsistenzaFile(pathFileCollegato + ".tsd", true))
                    {
                        String pathFirmatiTSD = pathFileCollegato + ".tsd";
                        string pathFileScollegatoP7M = ClsGestoreFiles.GetPathFileScollegati(idcat, objUtenteCorrente.CartellaScollegati, pathFileCollegato + ".tsd");
                        ClsGestoreFiles.DeleteCopiaFileNochekCripato(pathFirmatiTSD, pathFileScollegatoP7M, TipoImpersonator.Tutto);
                    }
                    // The unsigned file in the signed folder is moved to pathFileScollegato, the
                    // same destination as the indexed file above.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileCollegato, true))
                    {
                        ClsGestoreFiles.DeleteCopiaFile(pathFileCollegato, pathFileScollegato, TipoImpersonator.Tutto);
                    }
                }

                objUtenteCorrente = null;

                return true;
            }
            catch (Exception ex)
            {
                // An exception anywhere, including one raised after the record was already
                // deleted, is logged and gives false. So false does not prove that the record
                // still exists.
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di cancellazione record da Categoria:" + ex.ToString(), enumErrorType.ERRORE, "CancellaRecord");
                return false;
            }
        }

        /// <summary>
        /// These checks do not block deletion outright; they only return the reasons it needs
        /// confirmation. False means either errore has text, or bRichiestaStorico asks for deletion
        /// through the revision history.
        /// </summary>
        public bool ControlliNonBloccantiCancellazione(out string errore,out bool bRichiestaStorico)
        {
            errore = string.Empty;
            bool bRet = true;
            bRichiestaStorico = false;
            try
            {
                int idLotto = -1;
                // Both conditions must hold. A document in no batch, or in a batch that is no
                // longer open, passes this check.
                if (IsInLotto(out idLotto) && IsInLottoAperto())
                {
                    bRet = false;
                    // Each failed check appends its own message and a newline. Several reasons can
                    // be reported together: an open batch plus a signature gives two lines in
                    // errore.
                    errore += Utility.clsErrori.GetErrorDescription(enumErrore._1120) + Environment.NewLine;
                }
                if (IsFirmato)
                {
                    bRet = false;
                    errore += Utility.clsErrori.GetErrorDescription(enumErrore._1218) + Environment.NewLine;
                }
                // The revision check runs only when the category manages revisions and the
                // deletion parameter asks for history deletion. With any other setting,
                // bRichiestaStorico stays false.
                if (gestisciRevisioni && ClsParametri.GetRecordParametri().CancellaRevisioni == enumTipoCancellazione.Cancellazione_Storico)
                {
                    // This assumes the category has the "Padre Revisione" and "Ultima Revisione"
                    // fields. If either is missing, the exception is caught and reported as error
                    // 2045.
                    int idPadre = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore);
                    string revisione = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore;
                    // A latest revision ("S") that is not the parent document itself must be
                    // handled as a history deletion.
                    if (this.idDocumento != idPadre && revisione == "S")
                    {
                        // bRichiestaStorico is raised without adding text to errore, so the caller
                        // must check the flag as well as errore to tell the two kinds of false
                        // apart.
                        bRichiestaStorico = true;
                        bRet = false;
                    }

                }
                return bRet;
            }
            catch (Exception ex)
            {
                errore += Utility.clsErrori.GetErrorDescription(enumErrore._2045, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Files other than .pdf, and .pdf files when compression is disabled, keep their original
        /// path. When compression is enabled, pathFileFinale stays empty.
        /// </summary>
        public bool CompressioneFile(string pathFileOriginale, string estensione, out string pathFileFinale, out bool bFileCompresso)
        {
            pathFileFinale = string.Empty;
            bFileCompresso = false;
            try
            {
                // The comparison is case-sensitive and needs the leading dot. ".PDF" or "pdf"
                // counts as a non-PDF and passes through unchanged.
                if (!estensione.Equals(".pdf"))
                {
                    pathFileFinale = pathFileOriginale;
                    return true;
                }

                // If the parameters cannot be read, GetParametriCompressione reports compression
                // as off. The PDF then keeps its original path, the same as when compression is
                // disabled.
                GetParametriCompressione(out bool bComprimiInArchiviazione, out int sogliaCompressioneInKByte);

                if (!bComprimiInArchiviazione)
                {
                    pathFileFinale = pathFileOriginale;
                    return true;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica compressione file:" + ex.ToString(), enumErrorType.ERRORE, "CompressioneFile");
                return false;
            }
        }

        /// <summary>
        /// Only the exact parameter value "S" turns compression on. Any exception, such as a
        /// threshold that is not a number, sets the outputs to off and 0, logs the error and
        /// returns false.
        /// </summary>
        public bool GetParametriCompressione(out bool bComprimiInArchiviazione, out int sogliaCompressioneInKByte)
        {
            string messaggioCompressioneNonRiuscita = string.Empty;
            try
            {
                if (Model.DB.Parametri.GetComprimiFileInArchiviazione().Equals("S"))
                {
                    bComprimiInArchiviazione = true;
                }
                else
                {
                    bComprimiInArchiviazione = false;
                }
                // Convert.ToInt32 throws on non-numeric text, which sends control to the catch
                // below. A null value gives 0 instead of throwing.
                sogliaCompressioneInKByte = Convert.ToInt32(Model.DB.Parametri.GetSogliaCompressione());
                messaggioCompressioneNonRiuscita = Model.DB.Parametri.GetMessaggioCompressioneNonRiuscita();
                return true;
            }
            catch (Exception ex)
            {
                bComprimiInArchiviazione = false;
                sogliaCompressioneInKByte = 0;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetParametriCompressione");
                return false;
            }
        }

        /// <summary>
        /// An existing document linked to batches that are no longer open cannot be saved, because
        /// a change would invalidate the backup already taken. A new insert is always allowed.
        /// </summary>
        public bool ValidaSalvataggioDocumento(bool bInserimento)
        {
            if (bInserimento == false)
            {
                // The check runs only for updates, because a document being inserted cannot yet be
                // tied to any batch.
                if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento)))
                {
                    //non possono essere cambiati dei valori nel documento perchè non è aperto brutto fa diventare invalido il backup quindi blocco
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Each value is replaced with the normalized form returned by validation. The loop stops
        /// at the first invalid value, so the values before it are already rewritten.
        /// </summary>
        private bool ValidaCampo()
        {
            foreach (ValoriCorpoDocumento record in _valoriCorpo)
            {
                string nuovoCampo = String.Empty;
                // ValidaTipoDato is called with true as its second argument. The normalized text
                // comes back in nuovoCampo and replaces the stored value only when validation
                // passes.
                if (!record.ValidaTipoDato(out nuovoCampo, true))
                {
                    return false;
                }
                else
                {
                    record.Valore = nuovoCampo;
                }
            }
            return true;
        }

        /// <summary>
        /// Both date lookups pass every argument unchanged to EntityDinamica. This class adds no
        /// checks, defaults or caching around them.
        /// </summary>
        public static DateTime GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            return Model.DB.EntityDinamica.GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(nomeCategoria, nomeCampo, nomeCampoId, annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta, codCategoria);
        }

        public static DateTime GetDataFineValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            return Model.DB.EntityDinamica.GetDataFineValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(nomeCategoria, nomeCampo, nomeCampoId, annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta, codCategoria);
        }
        /// <summary>
        /// The shorter overloads default to including the extension and to taking the starting name
        /// from PathCompletoFile.
        /// </summary>
        public string getNomeFile()
        {
            return getNomeFile(true);

        }
        public string getNomeFile(bool conEstensione)
        {
            return getNomeFile(conEstensione, false);

        }
        /// <summary>
        /// When the category has no rules, the starting name is returned after GetFileWithoutENCR.
        /// When rules exist, the name is built only from the rules, the starting name is dropped,
        /// and the extension of PathCompletoFile is appended if asked.
        /// </summary>
        public string getNomeFile(bool conEstensione, bool IgnoraPathFile)
        {
            try
            {
                string nomeFile = "";
                // IgnoraPathFile switches the source to the NomeFileOriginale field, used as
                // stored. conEstensione has no effect on this branch, and a missing field leaves
                // the name empty.
                if (!IgnoraPathFile)
                {
                    nomeFile = System.IO.Path.GetFileName(this.PathCompletoFile);
                    if (!conEstensione)
                        nomeFile = System.IO.Path.GetFileNameWithoutExtension(this.PathCompletoFile);
                }
                else
                {
                    ValoriCorpoDocumento record = this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                    if (record != null)
                        nomeFile = record.Valore;
                }
                List<ClsRegolaNomeFile> regola = null;
                // A document with no category skips the rule lookup and is handled as a category
                // with no rules.
                if (this.idCategoria != null)
                    regola = ClsRegolaNomeFile.GetRegolaFile(this.idCategoria.Value);
                if (regola == null)
                    return ClsUtilityCrypt.GetFileWithoutENCR(nomeFile);
                if (regola.Count == 0)
                    return ClsUtilityCrypt.GetFileWithoutENCR(nomeFile);
                string newNomeFile = string.Empty;
                string valore = "";
                // The rules are applied in list order, and each one appends a piece to the name. A
                // rule with a missing field or an unparsable date adds nothing, and the loop moves
                // on to the next rule.
                foreach (ClsRegolaNomeFile item in regola)
                {
                    switch (item.Utilizzo)
                    {
                        case "CAT":
                            #region VALCAT
                            // Rules point at fields by NumCampo, not by name, so a rule stays
                            // valid if a field is renamed.
                            var record = this.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == item.NumCampo);
                            if (record == null)
                                continue;
                            string valoreCampo = record.Valore;
                            
                            //correzione 25.03.2020 : I nomi dei files devono essere uguali a quelli archiviati
                            if(record.CorpoCat.Nome == "NomeFileOriginale")
                            {
                                valoreCampo = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(record.Valore);
                            }

                            //fine correzine 25.03.2020
                            if (valoreCampo.Length >= item.Lunghezza)
                            {
                                // Once the value reaches Lunghezza, type A and D fields are cut to
                                // Lunghezza, while other types are kept whole. For example,
                                // "FORNITORE" with Lunghezza 4 gives "FORN".
                                if (record.CorpoCat.Tipo.Equals("A") || record.CorpoCat.Tipo.Equals("D"))
                                    newNomeFile += valoreCampo.Substring(0, item.Lunghezza.Value);
                                else
                                    newNomeFile += valoreCampo;
                            }
                            else
                            {
                                // Shorter values of type N and V are brought to Lunghezza with '0'
                                // through GetStringaLunghezzaFissa. Shorter values of other types
                                // are appended as they are.
                                if (record.CorpoCat.Tipo.Equals("N") || record.CorpoCat.Tipo.Equals("V"))
                                {
                                    valore = Utility.ClsFunzioni.GetStringaLunghezzaFissa(valoreCampo, item.Lunghezza.Value, '0');
                                    newNomeFile += valore;
                                }
                                else
                                    newNomeFile += valoreCampo;
                            }
                            break;
                        #endregion
                        case "DF1":
                            #region DATAFILE1
                            record = this.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == item.NumCampo);
                            if (record == null)
                                continue;
                            DateTime data;
                            if (!DateTime.TryParse(record.Valore, out data))
                                continue;
                            // DF1 builds the date as ddMMyyyy. For example, 7 March 2021 gives
                            // "07032021", and Lunghezza 4 keeps "0703".
                            string anno = Utility.ClsFunzioni.GetStringaLunghezzaFissa(data.Day.ToString(), 2, '0') +
                                    Utility.ClsFunzioni.GetStringaLunghezzaFissa(data.Month.ToString(), 2, '0') +
                                    Utility.ClsFunzioni.GetStringaLunghezzaFissa(data.Year.ToString(), 4, '0');
                            if (anno.Length >= item.Lunghezza)
                                newNomeFile += anno.Substring(0, item.Lunghezza.Value);
                            else
                                newNomeFile += anno;
                            break;
                        #endregion
                        case "DF2":
                            #region DATAFILE2
                            record = this.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == item.NumCampo);
                            if (record == null)
                                continue;
                            DateTime data2;
                            if (!DateTime.TryParse(record.Valore, out data2))
                                continue;
                            // DF2 builds the date as yyyyMMdd. For example, 7 March 2021 gives
                            // "20210307", and Lunghezza 4 keeps only the year.
                            string data2letta = Utility.ClsFunzioni.GetStringaLunghezzaFissa(data2.Year.ToString(), 4, '0') +
                                    Utility.ClsFunzioni.GetStringaLunghezzaFissa(data2.Month.ToString(), 2, '0') +
                                    Utility.ClsFunzioni.GetStringaLunghezzaFissa(data2.Day.ToString(), 2, '0');
                            if (data2letta.Length >= item.Lunghezza)
                                newNomeFile += data2letta.Substring(0, item.Lunghezza.Value);
                            else
                                newNomeFile += data2letta;
                            break;
                        #endregion
                        case "COS":
                            #region COSTANTE
                            // COS appends the rule's fixed Valore as it is, with no length applied
                            // and no field lookup.
                            newNomeFile += item.Valore;
                            break;
                        #endregion
                        // A rule with any other Utilizzo code adds nothing to the name.
                        default:
                            break;
                    }
                }
                // This prevents a doubled extension. If a rule's value already ends in ".pdf",
                // appending ".pdf" again would give ".pdf.pdf", so in that case the name without
                // the appended extension is kept.
                if (conEstensione)
                {
                    string newNewNomeFile = newNomeFile;
                    newNomeFile += System.IO.Path.GetExtension(this.PathCompletoFile);
                    // The test string is the extension written twice, e.g. ".pdf.pdf". The match
                    // ignores case and can fall anywhere in the name, not only at its end.
                    string EstensioneFileDaVerificare = System.IO.Path.GetExtension(this.PathCompletoFile) + System.IO.Path.GetExtension(this.PathCompletoFile);
                    if (newNomeFile.ToLower().Contains(EstensioneFileDaVerificare.ToLower()))
                    {
                        newNomeFile = newNewNomeFile;
                    }
                }
                // Characters that Windows forbids in file names are replaced with '_', so that
                // field values such as dates with '/' still give a valid download name.
                newNomeFile = newNomeFile.Replace("/", "_");
                newNomeFile = newNomeFile.Replace("\\", "_");
                newNomeFile = newNomeFile.Replace(":", "_");
                newNomeFile = newNomeFile.Replace("*", "_");
                newNomeFile = newNomeFile.Replace("?", "_");
                newNomeFile = newNomeFile.Replace("<", "_");
                newNomeFile = newNomeFile.Replace(">", "_");
                newNomeFile = newNomeFile.Replace("|", "_");
                return newNomeFile;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "getNomeFile");
                // On any error the plain file name of PathCompletoFile is returned.
                // GetFileWithoutENCR is not applied, and the extension is kept whatever
                // conEstensione asked.
                return System.IO.Path.GetFileName(this.PathCompletoFile);
            }
        }

        public string getInfoFile(bool bImpersonator)
        {
            string strInfo = string.Empty;
            try
            {
                // The download path takes priority over the stored path whenever it is set.
                if (ClsGestoreFiles.EsistenzaFile(string.IsNullOrEmpty(this.PathCompletoFileDowload) ? this.pathCompletoFile : this.PathCompletoFileDowload, bImpersonator))
                {
                    FileInfo finfo = new FileInfo(string.IsNullOrEmpty(this.PathCompletoFileDowload) ? this.pathCompletoFile : this.PathCompletoFileDowload);
                    // The result starts with a "Nome file" line only when NomeFileOriginale exists
                    // and is not empty. The file-system details from GetInfoFileSystem follow it.
                    ValoriCorpoDocumento record = this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                    if (record != null)
                    {
                        if (!record.Valore.Equals(string.Empty))
                        {
                            strInfo += "Nome file: " + record.Valore.ToString() + Environment.NewLine;
                        }
                    }
                    strInfo += ClsGestoreFiles.GetInfoFileSystem(string.IsNullOrEmpty(this.PathCompletoFileDowload) ? this.pathCompletoFile : this.PathCompletoFileDowload, bImpersonator);
                }
                else
                {
                    // A missing file gives this fixed text, not an empty string. An empty result
                    // means an exception was logged.
                    strInfo = "File non trovato o rimosso da file system";
                }
                return strInfo;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "getInfoFile");
                return "";
            }
        }

        public string getExtensionFile()
        {
            try
            {
                // The returned extension includes its dot, e.g. ".pdf". A name without a dot gives
                // an empty string.
                return System.IO.Path.GetExtension(System.IO.Path.GetFileName(this.PathCompletoFile));
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "getExtensionFile");
                // On error the file name itself is returned in place of an extension.
                return System.IO.Path.GetFileName(this.PathCompletoFile);
            }
        }

        public bool GetDataScadenzaCertificato(string pathFile, bool bImpersonat, out DateTime? dataOraScadenza, out string errore)
        {
            dataOraScadenza = null;
            errore = "";
            try
            {
                ClsDigitalSign DigitalSign = new ClsDigitalSign(this.senderPerGestore);
                DigitalSign.senderPerGestore = this.senderPerGestore;

                // Signature data for .p7m and .tsd files needs the digital-signature module to be
                // enabled for the user. If it is not, false is returned with an empty errore.
                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".p7m".ToUpper() || System.IO.Path.GetExtension(pathFile).ToUpper() == ".tsd".ToUpper())
                {
                    ClsSecurity objSec = new ClsSecurity();
                    if (objSec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.GFD_FirmaDigitale))
                    {
                        // Initialisation must come before instantiation, and the certificate is
                        // read only when instantiation succeeds.
                        DigitalSign.InizializzaOggettoFirmaDigitale();
                        if (DigitalSign.IstanziaOggettoFirmaDigitale())
                        {
                            return DigitalSign.GetDataScadenzaCerificato(pathFile, bImpersonat, out dataOraScadenza, ref errore);
                        }
                        else
                        {
                            errore = "Errore nell'inizializzazione della Digital Sign";
                            return false;
                        }
                    }
                    return false;
                }

                // XML files skip both the module check and the initialisation of the signature
                // object, and go straight to the XML reader.
                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".xml".ToUpper())
                {
                    return DigitalSign.GetDataScadenzaCerificatoXml(pathFile, bImpersonat, out dataOraScadenza, ref errore);
                }

                errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                return false;
            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return false;
            }
        }

        public bool TrovaCodiceFiscaleByFirma(string pathFile, bool bImpersonat, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string errore)
        {
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";
            // errore is passed by ref but cleared on entry, so on return it holds only this call's
            // messages.
            errore = "";
            try
            {
                // Unlike the expiry-date lookup, this branch does not require the
                // digital-signature module for .p7m and .tsd files.
                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".p7m".ToUpper() || System.IO.Path.GetExtension(pathFile).ToUpper() == ".tsd".ToUpper())
                {
                    ClsDigitalSign DigitalSign = new ClsDigitalSign(this.senderPerGestore);
                    DigitalSign.senderPerGestore = this.senderPerGestore;

                    DigitalSign.InizializzaOggettoFirmaDigitale();
                    if (DigitalSign.IstanziaOggettoFirmaDigitale())
                    {
                        return DigitalSign.GetCodFiscale_Nome_CognomeByFirma(pathFile, bImpersonat, out CodFiscale, out Nome, out Cognome, out Paese, ref errore);
                    }
                    else
                    {
                        errore = "Errore nell'inizializzazione della Digital Sign" + Environment.NewLine + errore;
                        return false;
                    }
                }

                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".xml".ToUpper())
                {
                    // For XML the static reader is used, so the signature object is never created
                    // on this path.
                    return ClsDigitalSign.GetCodFiscale_Nome_CognomeByFirmaXML(pathFile, bImpersonat, out CodFiscale, out Nome, out Cognome, out Paese, ref errore);
                }
                errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni Codice fiscale, cognome e nome";
                return false;
            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The extension decides the reader: .p7m and .tsd files go through an instantiated
        /// ClsDigitalSign, .xml files through the static XML reader, and any other extension fails
        /// with a message.
        /// </summary>
        public bool TrovaInfoByFirma(string pathFile, bool bImpersonat, out DateTime? dataOraFirma, out string errore)
        {
            dataOraFirma = null;
            errore = "";
            try
            {
                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".p7m".ToUpper() || System.IO.Path.GetExtension(pathFile).ToUpper() == ".tsd".ToUpper())
                {
                    ClsDigitalSign DigitalSign = new ClsDigitalSign(this.senderPerGestore);
                    DigitalSign.senderPerGestore = this.senderPerGestore;
                    DigitalSign.InizializzaOggettoFirmaDigitale();
                    if (DigitalSign.IstanziaOggettoFirmaDigitale())
                    {
                        // The result is passed on as it is, and dataOraFirma is not checked for
                        // null here, unlike in TrovaDataChiusuraImpInf.
                        return DigitalSign.GetDataOraFirma(pathFile, bImpersonat, out dataOraFirma, ref errore);
                    }
                    else
                    {
                        errore = "Errore nell'inizializzazione della Digital Sign";
                        return false;
                    }
                }
                if (System.IO.Path.GetExtension(pathFile).ToUpper() == ".xml".ToUpper())
                {
                    return ClsDigitalSign.GetDataOraXML(pathFile, bImpersonat, out dataOraFirma, ref errore);
                }

                errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                return false;
            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The overload chain defaults to PathCompletoFileFirmato and to impersonation on.
        /// </summary>
        public object TrovaImprontaFile(out string errore)
        {
            return TrovaImprontaFile(this.PathCompletoFileFirmato, out errore);            
        }

        public object TrovaImprontaFile(string pathFile, out string errore)
        {
            return TrovaImprontaFile(pathFile,out errore,true);
        }
        /// <summary>
        /// Returns the object that ImprontaFile writes to its out parameter. Null with errore set
        /// means that the signature object could not be instantiated or that an exception occurred.
        /// </summary>
        public object TrovaImprontaFile(string pathFile, out string errore,bool bImpersonate)
        {
            string impronta = string.Empty;
            errore = "";
            try
            {
                ClsDigitalSign DigitalSign = new ClsDigitalSign(this.senderPerGestore);
                DigitalSign.senderPerGestore = this.senderPerGestore;
                DigitalSign.InizializzaOggettoFirmaDigitale();
                if (DigitalSign.IstanziaOggettoFirmaDigitale())
                {
                    object impronta2 = null;

                    DigitalSign.ImprontaFile(pathFile,out impronta2, bImpersonate);
                    return impronta2;
                }
                else
                {
                    errore = "errore nell'inizializzazione del digital sign.";
                    return null;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// Fails both when reading the signing time fails and when the read succeeds but gives no
        /// signingTime.
        /// </summary>
        public bool TrovaDataChiusuraImpInf(string pathFile, out DateTime? dataOraFirma, out string errore)
        {
            bool bret = true;
            dataOraFirma = null;
            errore = "";
            try
            {
                ClsDigitalSign DigitalSign = new ClsDigitalSign(this.senderPerGestore);
                DigitalSign.senderPerGestore = this.senderPerGestore;
                DigitalSign.InizializzaOggettoFirmaDigitale();
                if (DigitalSign.IstanziaOggettoFirmaDigitale())
                {
                    // The signing time is read without impersonation, unlike the default used by
                    // TrovaImprontaFile.
                    if (!DigitalSign.GetDataOraFirma(pathFile, false, out dataOraFirma, ref errore))
                    {
                        bret = false;
                    }
                    if (dataOraFirma == null)
                    {
                        // The null check also runs after a failed read. In that case errore is
                        // replaced by this message, and the reader's own text is lost.
                        errore = "Non è stato possibile reperire la signingTime del file";
                        bret = false;
                    }
                }
                else
                {
                    errore = "Errore nell'inizializzazione della Digital Sign";
                    bret = false;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                bret = false;
            }
            return bret;
        }

        /// <summary>
        /// Copies the document's file into a signing batch folder. If the target name is taken, a
        /// count suffix is added. For example, if "doc.pdf" and "doc(1).pdf" exist, the new file
        /// becomes "doc(2).pdf".
        /// </summary>
        public bool CopiaFilePerFirma(string pathLottoFirmato, string NomeF, bool bCopiaFile, out string indexFile, out string nomeFileFirmato, out string nomeFile, out string errore)
        {
            string outMsgErr = string.Empty;
            errore = "";
            
            
            nomeFileFirmato = "";
            nomeFile = "";
            try
            {
                bool bRet = false;
                string pathSottocartella = ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento), ClsFramework.CodiceDitta);
                // The source file is the indexed base folder taken from the parameters plus the
                // document's relative path. NomeF only names the copy inside the batch folder.
                string pathFile = Lanveren.Model.DB.Parametri.GetPathBaseFileIndicizzati() + "\\" + pathSottocartella;
                string pathNewFile = pathLottoFirmato + "\\" + NomeF;
                indexFile = "";

                //estraggo il max del file
                if (ClsGestoreFiles.EsistenzaFile(pathNewFile, true))
                {
                    string NomeSoloFile = System.IO.Path.GetFileNameWithoutExtension(pathNewFile);
                    string nomeFileRicerca = NomeSoloFile + "*" + ClsGestoreFiles.FileInfoExtension(pathNewFile, true); ;
                    System.IO.DirectoryInfo objDir = new System.IO.DirectoryInfo(ClsGestoreFiles.FileInfoDirectoryFullName(pathNewFile,true));
                    // The suffix is the number of files that match name*extension, the original
                    // included. A file such as "docx.pdf" also matches "doc*.pdf" and raises the
                    // count.
                    string max = "(" + objDir.GetFiles(nomeFileRicerca).Count().ToString() + ")";
                    NomeF = NomeSoloFile + max + System.IO.Path.GetExtension(pathNewFile);
                    pathNewFile = System.IO.Path.Combine(ClsGestoreFiles.FileInfoDirectoryFullName(pathNewFile, true), NomeF);
                    // indexFile returns the suffix with its brackets, e.g. "(2)", or "" when no
                    // rename was needed.
                    indexFile = max.ToString();
                }

                // With bCopiaFile false nothing is copied and the step counts as a success, so
                // only the signed version below is placed in the batch folder.
                if (bCopiaFile)
                    bRet = ClsGestoreFiles.CopiaFile(pathFile, pathNewFile, TipoImpersonator.Tutto);
                else
                {
                    bRet = true;
                    nomeFile = "";
                }

                // The signature search tries ".p7m.tsd" first, then ".p7m", then the bare file
                // name. The first match decides the extension added to the name copied into
                // VersFirmataFiles.
                if (bRet && this.IsFirmato)
                {
                    {
                        pathSottocartella = pathSottocartella.Replace("Cartella Indicizzati", "Cartella Firmati");
                        string nomeFileTSD = System.IO.Path.GetFileName(pathFile);
                        // GetDirectoryName drops the last segment of the relative path, so
                        // path_Firme is the signed folder. The file name is then taken from the
                        // indexed source path.
                        string path_Firme = System.IO.Path.GetDirectoryName(Model.DB.ASFD_Parametri.GetPathBaseFileFirmati() + "\\" + pathSottocartella) + "\\";
                        string estensioneFirma = ".p7m.tsd";
                        string pathfileTRUACONOR = path_Firme + nomeFileTSD + estensioneFirma;
                        if (!ClsGestoreFiles.EsistenzaFile(pathfileTRUACONOR, true))
                        {
                            estensioneFirma = ".p7m";
                            pathfileTRUACONOR = path_Firme + nomeFileTSD + estensioneFirma;
                            if (!ClsGestoreFiles.EsistenzaFile(pathfileTRUACONOR, true))
                            {
                                estensioneFirma = "";
                                pathfileTRUACONOR = path_Firme + nomeFileTSD;
                                if (!ClsGestoreFiles.EsistenzaFile(pathfileTRUACONOR, true))
                                {
                                    errore = "File firmato non trovato.";
                                    return false;
                                }
                            }
                        }
                        // The found extension is not added twice. With ".p7m" found, "doc.pdf"
                        // becomes "doc.pdf.p7m" but "doc.p7m" stays as it is. With "" found, the
                        // name is unchanged.
                        if (System.IO.Path.GetExtension(NomeF).ToLower() != estensioneFirma.ToLower())
                        {
                            nomeFileFirmato = NomeF + estensioneFirma;
                        }
                        else
                        {
                            nomeFileFirmato = NomeF;
                        }
                        nomeFile = NomeF;
                        // The signed file goes into the VersFirmataFiles subfolder of the batch
                        // folder, and the result of that copy becomes the method's result.
                        bRet = ClsGestoreFiles.CopiaFile(pathfileTRUACONOR, pathLottoFirmato + "\\VersFirmataFiles\\" + nomeFileFirmato, TipoImpersonator.Tutto);
                        // nomeFile is cleared again when no copy was asked for, so callers see a
                        // name only for files actually copied into the batch folder.
                        if (!bCopiaFile)
                            nomeFile = "";
                    }
                }
                return bRet;
            }
            catch (Exception ex)
            {
                // indexFile is reset here so that the out value is assigned on every path,
                // including the exception path.
                indexFile = "";
                errore = "Errore nella copia dei file. Err: " + ex.ToString();
                return false;
            }
        }
        public void LoadStreamFromfile(string pathFile)
        {

            bool bImpersonator = false;
            // Impersonation is used only when security is enabled and the full path lies under the
            // indexed-files base folder.
            if(ClsFramework.SicurezzaAbilitata)
            {
                string pathReculapatoBase;
                string uncPath;
                pathReculapatoBase = ClsParametri.getPathBaseFileIndicizzati(out uncPath);
                string otherPath = pathFile;
                if (!String.IsNullOrEmpty(pathReculapatoBase) && !String.IsNullOrEmpty(otherPath))
                {
                    // Both paths are normalised with GetFullPath before the test, so relative
                    // segments do not change the outcome. Contains then does a case-sensitive
                    // substring match.
                    pathReculapatoBase = Path.GetFullPath(pathReculapatoBase);
                    otherPath=Path.GetFullPath(otherPath);
                    if (otherPath.Contains(pathReculapatoBase))
                        bImpersonator = true;
                    
                }
                
            }
            LoadStreamFromfile(pathFile, bImpersonator);
        }
        /// <summary>
        /// streamFile is null whenever the file is missing or an IO error occurs. Any other
        /// exception is swallowed, and the new stream belongs to this object, which must dispose of
        /// it.
        /// </summary>
        public void LoadStreamFromfile(string pathFile,bool bImpersonator)
        {

            try
            {
                // streamFile is cleared first, so a missing file leaves it null instead of holding
                // the stream of an earlier file.
                this.streamFile = null;
                if (ClsGestoreFiles.EsistenzaFile(pathFile, bImpersonator))
                {
                    // Lettura del file
                    byte[] datiFile = null;
                    ClsGestoreFiles objGestFile = new ClsGestoreFiles();
                    // The file's whole content comes back as a byte array and is then wrapped in a
                    // MemoryStream that reads from those bytes.
                    datiFile = objGestFile.LoadStreamFromfile(pathFile, bImpersonator);

                    // pulizia della precedente stream se attiva
                    if (this.streamFile != null)
                        this.streamFile.Dispose();

                    // trasformazione da array di bytes a stream (ritorna una stream di cui poi devo farne il dispose)
                    this.streamFile = new MemoryStream(datiFile);

                    // svuoto array dei bytes ottenuti
                    datiFile = null;
                }

            }
            catch (System.IO.IOException)
            {
                this.streamFile = null;
            }
            catch (Exception)
            {
            }
        }
    }
}
