/*
 * Holds the properties and static helpers of a document: where its file lives, the fields of its
 * record, and what the current user may do with it. Several getters load data on first access and
 * cache it in private fields, namely the file path and stream, the folder collection and the
 * multi-file links. Other getters look up a named entry in ValoriCorpo on every call. The
 * signed-file path is built by trying candidate paths in a fixed order. The static permission
 * helpers start from the category permission and may narrow or widen it with a per-document
 * permission. AggiornaFileDocumento links a new file to the document, saves it, and collects any
 * errors as text.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.IO;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// ClsDocumento
    /// </summary>
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        #region propietà

        /// <summary>
        /// PathCompletoFile
        /// </summary>
        public string PathCompletoFile
        {
            // Resolves the path only while the cached value is null or empty. It reads the
            // "PathFile" entry of ValoriCorpo, then sets both streamFile and the absolute path
            // from it. Reading this property can therefore load the file stream as a side effect.
            // Setting a non-empty value skips this whole lookup on later reads. Setting null or
            // empty makes the next read resolve it again.
            get
            {
                if (string.IsNullOrEmpty(pathCompletoFile))
                {
                    string sDocCompletoPath = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile", StringComparison.Ordinal)).Valore.ToString();
                    if (senderStatico != null)
                    {
                        // ClsGestoreFiles keeps senderStatico in a static field, so it is copied
                        // across before the two file calls that follow. When this document has
                        // none, the value already stored there is left as it is.
                        GestoreFiles.ClsGestoreFiles.senderStatico = senderStatico;
                    }
                    // The two calls take the stored relative value with different flag arguments.
                    // The stream is stored on the instance, and only the absolute path is cached
                    // in pathCompletoFile.
                    this.streamFile = GestoreFiles.ClsGestoreFiles.GetStreamByPathRelativo(sDocCompletoPath, false, true);
                    pathCompletoFile = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(sDocCompletoPath, false);
                }
                return pathCompletoFile;
            }
            set { pathCompletoFile = value; }
        }

        /// <summary>
        /// ritorna il pathcompleto sostituendo la cartella indicizzati con quella dei firmati
        /// se il file non esiste ritorna il path del file non firmato
        /// </summary>
        public string PathCompletoFileFirmato
        {
            get
            {
                // sostituisco la cartella indicizzati con quella dei firmati                                
                return GetPathFirmatoDaArchiviato(this.PathCompletoFile);
            }
        }

        /// <summary>
        /// i file firmato ora possono essere localizzati anche fuori della cartella indicizzati e
        /// può esserci una nuova cartella dei firmati distinta dalla cartell base dei file indicizzati
        /// </summary>
        /// <param name="_PathCompletoFile"></param>
        /// <returns></returns>
        public string GetPathFirmatoDaArchiviato(string _PathCompletoFile)
        {
            // Tries up to three candidate locations, in order, and returns the first for which
            // GetPpathFrimatoEsistente finds a file. First it swaps the folder name inside the
            // given path. Example: "...\Cartella Indicizzati\X.pdf" becomes "...\Cartella
            // Firmati\X.pdf". If the path does not contain that folder name, Replace leaves it
            // unchanged.
            string sPathCompletoFirmato = _PathCompletoFile.Replace("Cartella Indicizzati", "Cartella Firmati");
            //  Cartella Firmati/PP_00005_ATT_0035_0000061110096_INO.pdf    

            string sCompletoFirtmatoEsistente = GetPpathFrimatoEsistente(sPathCompletoFirmato);
            if (!string.IsNullOrEmpty(sCompletoFirtmatoEsistente))
            {
                return sCompletoFirtmatoEsistente;
            }

            // The remaining candidates are built only when the parameter record has a separate
            // base folder for signed files. Otherwise the folder-swapped path from the first step
            // is returned, whether or not a file exists there.
            ClsASFDParametri oASFD = ClsASFDParametri.GetRecordParametri();
            if (!string.IsNullOrEmpty(oASFD.PathBaseFileFirmati))
            {
                // nuovo metodo basato sull'individuazione di una cartella Firmati distinta dalla cartella base dei file indcizzati
                string sPathNomefile = GetPathNomeFile();
                // When GetPathNomeFile yields a value, the folder name is swapped in it and the
                // result is combined with PathBaseFileFirmati. If that value is an absolute path,
                // Path.Combine returns it unchanged and the base folder is dropped.
                if (!string.IsNullOrEmpty(sPathNomefile))
                {
                    // ho cambiato il nome della cartella si presum dai firmati
                    sPathNomefile = sPathNomefile.Replace("Cartella Indicizzati", "Cartella Firmati"); // se cambiata in documenti firmati verr anche sostituita
                    sPathCompletoFirmato = Path.Combine(oASFD.PathBaseFileFirmati, sPathNomefile);
                    sCompletoFirtmatoEsistente = GetPpathFrimatoEsistente(sPathCompletoFirmato);
                    if (!string.IsNullOrEmpty(sCompletoFirtmatoEsistente))
                    {
                        return sCompletoFirtmatoEsistente;
                    }
                }
                else
                {
                    // nuovo metodo basato sull'individuazione di una cartella firmati distinta dalla cartella base dei file indcizzati
                    string sPaths = "";
                    // Without a name from GetPathNomeFile, the indexed-files base path is swapped
                    // for the signed-files base inside the full path, and then the folder name is
                    // swapped as well. The sPaths output is not used here.
                    sPathCompletoFirmato = _PathCompletoFile.Replace(ClsParametri.getPathBaseFileIndicizzati(out sPaths), oASFD.PathBaseFileFirmati);
                    sPathCompletoFirmato = sPathCompletoFirmato.Replace("Cartella Indicizzati", "Cartella Firmati");
                    sCompletoFirtmatoEsistente = GetPpathFrimatoEsistente(sPathCompletoFirmato);
                    if (!string.IsNullOrEmpty(sCompletoFirtmatoEsistente))
                    {
                        return sCompletoFirtmatoEsistente;
                    }
                }
            }

            // Returns the last candidate that was built. With a signed base folder configured,
            // this is the path from the branch taken above, not the first folder-swapped path.
            return sPathCompletoFirmato;
        }

        /// <summary>
        /// Returns the first variant for which EsistenzaFile succeeds. The order is the path plus
        /// ".p7m", then plus ".tsd", then the bare path, then plus ".p7m.tsd". If none matches, it
        /// returns an empty string, which the caller reads as "not found". Example: if both X.pdf
        /// and X.pdf.p7m.tsd exist, X.pdf is returned because the bare path is checked first.
        /// </summary>
        private string GetPpathFrimatoEsistente(string PathFirmato)
        {
            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFirmato + ".p7m", true))
            {
                return PathFirmato + ".p7m";
            }
            else if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFirmato + ".tsd", true))
            {
                return PathFirmato + ".tsd";
            }
            else if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFirmato, true))
            {
                return PathFirmato;
            }
            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFirmato + ".p7m" + ".tsd", true))
            {
                return PathFirmato + ".p7m" + ".tsd";
            }
            return ""; // non esiste il file firmato
        }

        /// <summary>
        /// DisabledPathRelativoFile
        /// </summary>
        public string PathRelativoFile
        {
            // The getter always returns an empty string. The setter writes pathRelativoFile, which
            // this getter never reads.
            get { return ""; }
            set { pathRelativoFile = value; }
        }

        /// <summary>
        /// PathCompletoFileDowload
        /// </summary>
        public string PathCompletoFileDowload
        {
            get { return pathCompletoFileDowload; }
            set { this.pathCompletoFileDowload = value; }
        }

        /// <summary>
        /// PathCompletoFileDowloadFirmato
        /// </summary>
        public string PathCompletoFileDowloadFirmato
        {
            get { return pathCompletoFileDowloadFirmato; }
            set { this.pathCompletoFileDowloadFirmato = value; }
        }

        /// <summary>
        /// valoriCorpo
        /// </summary>
        public List<ValoriCorpoDocumento> ValoriCorpo
        {
            get { return _valoriCorpo; }
            set { _valoriCorpo = value; }
        }

        /// <summary>
        /// PermessoDoc
        /// </summary>
        public ClsStrutture.enumPermessi PermessoDoc
        {
            get { return permessoDoc; }
            set { permessoDoc = value; }
        }

        /// <summary>
        /// BusSalvataggio
        /// </summary>
        public ClsInfoBus BusSalvataggio
        {
            get { return _BusSalvataggio; }
            set { _BusSalvataggio = value; }
        }

        /// <summary>
        /// Queried again on every read and not cached. It returns null unless both idDocumento and
        /// IdCategoria have values.
        /// </summary>
        public System.Data.DataTable BusSalvataggioDt
        {
            get
            {
                if (idDocumento != null)
                {
                    if (IdCategoria != null)
                    {
                        return ClsInfoBus.GetDt(idDocumento.Value, IdCategoria.Value);
                    }
                }

                return null;
            }
        }

        /// <summary>
        /// isFileModificato
        /// </summary>
        public bool IsFileModificato
        {
            get { return isFileModificato; }
            set { isFileModificato = value; }
        }

        /// <summary>
        /// Mantieni il file originale e applica l'effetto watermark creando un nuovo file e mantendendo invariato quello originale
        /// </summary>
        public bool MantieniFileOriginale
        {
            get { return _mantieniFileOriginale; }
            set { _mantieniFileOriginale = value; }
        }

        public bool aggiornaBusSalvataggioDoc
        {
            get { return _aggiornaBusSalvataggioDoc; }
            set { _aggiornaBusSalvataggioDoc = value; }
        }

        public CorpoFascicoli_Collection Fascicolo
        {
            get
            {
                // Loaded once by category and document id, then cached. A null result is replaced
                // with an empty collection, so the getter does not return null. Assigning null
                // through the setter makes the next read query again.
                if (_fascicolo == null)
                {
                    _fascicolo = CorpoFascicolo.GetByDocumento(idCategoria, idDocumento);
                    if (_fascicolo == null)
                    {
                        _fascicolo = new CorpoFascicoli_Collection();
                    }
                }
                return _fascicolo;
            }
            set { _fascicolo = value; }
        }

        /// <summary>
        /// AssociazioneMultifile
        /// </summary>
        public ClsMultiFile_Associazione_Collection AssociazioneMultifile
        {
            get
            {
                // The query runs only when both ids have values. In every other case an empty
                // collection is cached, so later reads do not retry even after the ids are set,
                // unless the field is first reset to null.
                if (_associazioneMultifile == null)
                {
                    if (idCategoria != null && idDocumento != null)
                    {
                        _associazioneMultifile = ClsMultiFile_Associazione.GetByKeyDocumento(idCategoria.Value, idDocumento.Value);
                    }

                    if (_associazioneMultifile == null)
                    {
                        _associazioneMultifile = new ClsMultiFile_Associazione_Collection();
                    }
                }
                return _associazioneMultifile;
            }
            set { _associazioneMultifile = value; }
        }

        /// <summary>
        /// VersioneAttiva
        /// </summary>
        public bool VersioneAttiva
        {
            get
            {
                //valutazione proprietà di controllo
                try
                {
                    // True only when the "Ultima Revisione" entry holds exactly "S". If the entry
                    // is missing, Find returns null and the access to Valore throws. The catch
                    // then returns true, so a document without that entry counts as the active
                    // version.
                    return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione", StringComparison.Ordinal)).Valore == "S";
                }
                catch
                {
                    return true;
                }
            }
        }

        /// <summary>
        /// Avvalorata con il nome di origine del file (in fase di ImportFile viene valorizzata)
        /// </summary>
        public string NomeOrigineFile
        {
            get { return nomeOrigineFile; }
            set { nomeOrigineFile = value; }
        }

        /// <summary>
        /// IsCategoriaCriptata
        /// </summary>
        public bool IsCategoriaCriptata
        {
            get { return _isCategoriaCriptata; }
            set { _isCategoriaCriptata = value; }
        }

        /// <summary>
        /// IsDocumentoCriptato
        /// </summary>
        public bool IsDocumentoCriptato
        {
            get
            {
                //valutazione proprietà di controllo
                try
                {
                    // Reads the "Documento Criptato" entry: "S" gives true. Any other value gives
                    // false, and so does a missing entry, which throws and is caught.
                    return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato", StringComparison.Ordinal)).Valore == "S";
                }
                catch
                {
                    return false;
                }
            }
            // Writes "S" or "N" into the existing entry. There is no try here, so when the entry
            // is missing the exception reaches the caller.
            set
            {
                //impostazione proprietà di controllo
                if (value)
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato", StringComparison.Ordinal)).Valore = "S";
                else
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato", StringComparison.Ordinal)).Valore = "N";
            }
        }

        /// <summary>
        /// ModoFormazione
        /// </summary>
        public string ModoFormazione
        {
            get
            {
                //valutazione proprietà di controllo
                try
                {
                    // Returns the stored value of "Modo_Formazione_BF" unchanged. When the entry
                    // is missing, the exception is caught and an empty string is returned. The
                    // setter has no catch, so a missing entry throws there.
                    return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF", StringComparison.Ordinal)).Valore;
                }
                catch
                {
                    return "";
                }
            }
            set
            {
                //impostazione proprietà di controllo
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF", StringComparison.Ordinal)).Valore = value;
            }
        }

        /// <summary>
        /// ObjUtentiDocumentiVisione
        /// </summary>
        public ClsDocumentiVisione_Collection objUtentiDocumentiVisione
        {
            get { return _objUtentiDocumentiVisione; }
            set { _objUtentiDocumentiVisione = value; }
        }

        /// <summary>
        /// _objOutlook
        /// </summary>
        public ClsOutlook objOutlook { get; set; }
        #endregion

        /// <summary>
        /// Both ids are read with .Value, so the call throws InvalidOperationException if either id
        /// has no value.
        /// </summary>
        public bool IsDocCancellabile()
        {
            return Lanveren.Model.DB.BUS_SalvataggioDoc.IsdocCancellabile(idCategoria.Value, idDocumento.Value);
        }

        public List<string> SetWatermarkParametriAvanzati { get => _watermarkParametriAvanzati; set => _watermarkParametriAvanzati = value; }

        /// <summary>
        /// ControlloEsistenzaCategoria
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="NomeCategoria"></param>
        /// <returns></returns>
        private static bool ControlloEsistenzaCategoria(int codCategoria, out string NomeCategoria)
        {
            // Loads the category by primary key, then looks up a category by that record's
            // description. The check fails when no category has that description, or when the one
            // found has a different code, meaning the description belongs to another category. If
            // nothing is found by key, the method returns true and NomeCategoria stays empty. Each
            // failure reports an information message and returns false. An exception is logged as
            // an error and also returns false.
            NomeCategoria = string.Empty;
            try
            {
                Lanveren.Model.DB.TestataProspettiva tCat = Lanveren.Model.DB.TestataProspettiva.GetByPk(codCategoria);
                if (tCat != null)
                {
                    Lanveren.Model.DB.TestataProspettiva tCatProsp = Lanveren.Model.DB.TestataProspettiva.GetByDescrizione(tCat.Descrizione);
                    if (tCatProsp != null)        // la categoria principale esiste !!!
                    {
                        NomeCategoria = tCatProsp.Descrizione;

                        if (tCat.Codice != tCatProsp.Codice)
                        {
                            ClsException.GestException(enumErrore.PROSPETTIVA_NON_AMMESSA, enumErrorType.INFORMAZIONE);
                            return false;
                        }
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.PROSPETTIVA_INESISTENTE, enumErrorType.INFORMAZIONE);
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlloEsistenzaCategoria");
                return false;
            }
        }

        /// <summary>
        /// ControlloEsistenzaRecordInCategoria
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        private static bool ControlloEsistenzaRecordInCategoria(int codCategoria)
        {
            // Shorthand for the public overload with messages turned on.
            return ControlloEsistenzaRecordInCategoria(codCategoria, true);
        }

        /// <summary>
        /// Returns false when ValoriCorpo is null, when it has no "Ultima Revisione" entry, or when
        /// an exception occurs. Otherwise it returns true only for the value "S". The method never
        /// returns null.
        /// </summary>
        public Nullable<bool> IsUltimaRevisione()
        {
            try
            {
                if (this != null && ValoriCorpo != null)
                {
                    if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione", StringComparison.Ordinal)) != null)
                    {
                        return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione", StringComparison.Ordinal)).Valore == "S";
                    }
                }
                return false;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// ControlloEsistenzaRecordInCategoria
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="bVieMsg"></param>
        /// <returns></returns>
        public static bool ControlloEsistenzaRecordInCategoria(int codCategoria, bool bVieMsg)
        {
            // Returns true without checking any records when the category cannot be loaded by its
            // code. Otherwise it builds a single filter that matches the category's "CodiceDitta"
            // column to the current ClsFramework.CodiceDitta. It returns false when the instance
            // check finds no matching record. If the category has no such column, objCatDitta is
            // null, and the resulting exception is caught and reported, which also returns false.
            try
            {
                ClsCategoria oCategoria = new ClsCategoria(senderStatico);
                if (oCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    // preparo il filtro
                    List<ClsFiltroGenerico> Filtri = new List<ClsFiltroGenerico>();

                    ClsFiltroGenerico fg = new ClsFiltroGenerico();
                    CorpoCategoria objCatDitta = oCategoria.GetCorpoByNomeColonna("CodiceDitta");
                    fg.NomeFiltro = objCatDitta.Nome;
                    fg.Tipo = Tipo.GetTipoGenericByLettera(objCatDitta.Tipo);
                    fg.Operatore = "=";
                    // The filter type is derived from the column's type letter, so the comparison
                    // uses the column's own type rather than a fixed one.
                    fg.Valore = ClsFramework.CodiceDitta;

                    Filtri.Add(fg);

                    if (!oCategoria.ControlloEsistenzaRecordInCategoria(false, 1, Filtri, " AND ", null, string.Empty))
                    {
                        // bVieMsg only controls whether the "no records" message is shown. The
                        // false result is returned either way.
                        if (bVieMsg)
                            ClsException.GestException(enumErrore.CATEGORIA_SENZA_RECORDS, enumErrorType.INFORMAZIONE, new string[] { oCategoria.TestataCAT.Descrizione });

                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlloEsistenzaRecordInCategoria");
                return false;
            }
        }

        /// <summary>
        /// getPermessoDocumento
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="documento"></param>
        /// <param name="bPermessoEsteso"></param>
        /// <returns></returns>
        public static ClsStrutture.enumPermessi GetPermessoDocumento(int codCategoria, ClsDocumento documento, ref bool bPermessoEsteso)
        {
            // bPermessoEsteso is reset first, so it is false on every path that does not
            // explicitly set it. That includes the admin path and the exception path.
            bPermessoEsteso = false;
            try
            {
                // An administrator always gets AutorizzazioneConPaternita, and it is also stored
                // on the document when one is passed. No category or document lookup happens in
                // that case.
                if (ClsFramework.IsAmministratore)
                {
                    if (documento != null)
                        documento.permessoDoc = ClsStrutture.enumPermessi.AutorizzazioneConPaternita;
                    return ClsStrutture.enumPermessi.AutorizzazioneConPaternita;
                }
                else
                {
                    ClsStrutture.enumPermessi enumPermesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, ClsStrutture.enumTipoDiOggetto.Categoria, codCategoria);

                    if (documento != null)
                    {
                        documento.permessoDoc = enumPermesso;

                        // The per-document permission is consulted only when the document has an
                        // id above zero and the category permission is not already
                        // AutorizzazioneConPaternita. A document that is passed without a saved id
                        // keeps the category permission.
                        if ((documento.IdDocumento > 0) && (enumPermesso != ClsStrutture.enumPermessi.AutorizzazioneConPaternita))
                        {
                            // Il il documento & permessi sul documento possono essere estesi
                            documento.permessoDoc = Lanveren.Model.DB.EntityDinamica.GetPermessoEsteso(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, documento.idDocumento.Value);
                            bPermessoEsteso = true;

                            // If no per-document permission is found, the category permission is
                            // kept and the flag is cleared. Example: category LETTURA with
                            // extended Nessuno gives LETTURA, with bPermessoEsteso false.
                            if (documento.permessoDoc == ClsStrutture.enumPermessi.Nessuno)          // permesso esteso non rilevato!
                            {
                                documento.permessoDoc = enumPermesso;
                                bPermessoEsteso = false;
                            }

                            // A per-document LETTURA never lowers a category SCRITTURA. Example:
                            // category SCRITTURA with extended LETTURA gives SCRITTURA, with the
                            // flag false.
                            if ((documento.permessoDoc == ClsStrutture.enumPermessi.LETTURA) && (enumPermesso == ClsStrutture.enumPermessi.SCRITTURA))
                            {
                                documento.permessoDoc = enumPermesso;
                                bPermessoEsteso = false;
                            }

                            // Se il livello di permesso relativo ad un documento specifico e' "lettura",
                            // verificare la presenza del permesso che consente al bottone (COPIA) di diventare visibile
                            if ((documento.permessoDoc == ClsStrutture.enumPermessi.LETTURA) && (ClsSecurity.PermessoCopiaFile(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria)))
                                documento.permessoDoc = ClsStrutture.enumPermessi.SCRITTURA;

                            // Returns the value stored on the document. The category value below
                            // is returned only when no document is given or the per-document check
                            // was skipped.
                            return documento.permessoDoc;
                        }
                    }

                    return enumPermesso;
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPermessoDocumento");
                return ClsStrutture.enumPermessi.Nessuno;
            }
        }

        /// <summary>
        /// GetPermessoDocumento
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns></returns>
        public static ClsStrutture.enumPermessi GetPermessoDocumento(int codCategoria, int idDocumento)
        {
            // Returns the category permission when it is already AutorizzazioneConPaternita, or
            // when idDocumento is zero or negative. For a positive id it loads the document
            // through the overload that takes bLog=false and returns that document's permessoDoc.
            // If that load returns null, the member access throws, and the catch returns Nessuno.
            try
            {
                ClsStrutture.enumPermessi enumPermessoCategoria = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, ClsStrutture.enumTipoDiOggetto.Categoria, codCategoria);

                if (enumPermessoCategoria == ClsStrutture.enumPermessi.AutorizzazioneConPaternita)
                    return enumPermessoCategoria;

                if (idDocumento == 0)
                    return enumPermessoCategoria;

                if (idDocumento > 0)
                {
                    return GetDocumentoById(codCategoria, idDocumento, false).permessoDoc;
                }
                else
                    return enumPermessoCategoria;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPermessoDocumento");
                return ClsStrutture.enumPermessi.Nessuno;
            }
        }

        /// <summary>
        /// The order matters. First the stream is loaded from the new file. Then both paths are
        /// set, and because PathCompletoFile is now non-empty, its getter will not resolve it again
        /// from ValoriCorpo. Then the name is written into the record fields, and only after that
        /// is the document saved. MsgError is appended to, not replaced, so any text the caller
        /// passes in is kept.
        /// </summary>
        public bool AggiornaFileDocumento(string PathFile, bool bImpersonate, bool bMantieniFileOriginale, ref string MsgError)
        {
            try
            {
                LoadStreamFromfile(PathFile, bImpersonate);
                PathCompletoFile = PathFile;
                PathCompletoFileDowload = PathFile;

                // valorizzazione del nome del documento nel corpo della categoria
                string strNomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                SetNomeFile(strNomeFile);

                // setto il boolean mantieni file Originale (true se voglio generare dei file watermark)
                MantieniFileOriginale = bMantieniFileOriginale;

                // Salvataggio del documento (dopo che lo stream si e' valorizzato)
                ClsStrutture.enumMessaggeType tipoMessaggioOld = ClsException.TipoMessaggio;
                // The error list is cleared before saving, so only messages from this save are
                // collected. The previous message mode is restored on both the success and the
                // failure return.
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBoxOnError;
                ClsException.AzzeraListaMessaggiErrore();
                if (!SalvaDocumento())
                {
                    List<ClsErrore> msgListError = ClsException.GetListaMessaggiErrore();
                    if (msgListError != null)
                    {
                        // Each error description is added on its own line, with a newline after
                        // each one, including the last.
                        foreach (ClsErrore item in msgListError)
                        {
                            MsgError = (MsgError + (item.Descrizione + System.Environment.NewLine));
                        }
                    }
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = tipoMessaggioOld;
                    return false;
                }
                ClsException.TipoMessaggio = tipoMessaggioOld;
                return true;
            }
            catch (Exception ex)
            {
                // In the exception path, the full text of the exception is appended to MsgError.
                MsgError = (MsgError + ex.ToString());
                return false;
            }
        }


        /// <summary>
        /// getDocumentoById
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codDocumento"></param>
        /// <returns></returns>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento)
        {
            // Uses the current company code from ClsFramework, with messages on and logging off.
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, true, false);
        }

        /// <summary>
        /// GetDocumentoById
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codDocumento"></param>
        /// <param name="bLog"></param>
        /// <returns></returns>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, bool bLog)
        {
            // Same as the two-argument form, but the caller chooses whether to log. Messages stay
            // on.
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, true, bLog);
        }

        /// <summary>
        /// GetDocumentoById
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codDocumento"></param>
        /// <param name="bMessaggi"></param>
        /// <param name="bLog"></param>
        /// <returns></returns>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, bool bMessaggi, bool bLog)
        {
            // Uses the current company code from ClsFramework, and lets the caller choose both
            // messages and logging.
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, bMessaggi, bLog);
        }

        /// <summary>
        /// getDocumentoById
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codDocumento"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="bMessaggi"></param>
        /// <returns></returns>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, string codiceDitta, bool bMessaggi, bool bLog)
        {
            // Passes null in the fifth argument position and forwards everything else unchanged.
            return GetDocumentoById(codCategoria, codDocumento, codiceDitta, bMessaggi, null, bLog);
        }
    }
}
