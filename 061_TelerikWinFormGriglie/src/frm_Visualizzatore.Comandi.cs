/*
 * Button handlers and helpers for the document viewer form. They cover protocol numbering,
 * duplicating a document, a per-category summary, bulk attribute updates, multi-file association,
 * removing or applying a digital signature, loading files from a folder in edit mode, and
 * returning to search. The handlers share the form's state: docCorrente is the document on screen,
 * listaDocumenti the search result, ElencoFilesCartella with indexFileCorrente the folder file
 * list and position, bInModifica the edit mode, and bSdk the SDK mode. CaricaDocumentiDaPath must
 * fill ElencoFilesCartella before CaricaFileFromFileSystem can index into it, and it does nothing
 * unless bInModifica is true. AccediRicerca clears bInModifica again.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Vintasoft.Imaging;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

#endregion

namespace TelerikWinFormGriglie {
    public partial class frm_Visualizzatore : VELTADEX_RadForm {

        /// <summary>
        /// A saved document (nonzero id) gets the protocol-change dialog, after which only the
        /// three protocol fields are redrawn. A new document gets its next protocol number computed
        /// and written here.
        /// </summary>
        private void btnProtocollo_Click(object sender, EventArgs e)
        {
            if (docCorrente.IdDocumento != 0)
            {
                var frmProtocollo = new frmCambioProtocollo(docCorrente);
                // The dialog is modal, so the protocol fields are reread only after it has changed
                // docCorrente.
                frmProtocollo.ShowDialog();

                // Matches catalogue field names exactly, so the attribute panel is redrawn with
                // just the type, series and number fields.
                var campiProtocollo = docCorrente.ValoriCorpo.FindAll(delegate (ValoriCorpoDocumento c)
                {
                    return (c.CorpoCat.Nome.Equals("Tipo Protocollo") || c.CorpoCat.Nome.Equals("Serie Protocollo") || c.CorpoCat.Nome.Equals("Numero Protocollo"));
                });

                var bAmmettiModificaCampi = (docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0);

                ucAttributiDocumento.VisualizzaDati(campiProtocollo, false, (int)docCorrente.IdCategoria, bAmmettiModificaCampi);
                frmProtocollo.Dispose();
            }
            else
            {
                // tipo and serie are filled by reference from the category's settings. Processing
                // continues only when tipo trims to "0"; any other value leaves the method without
                // changes.
                var tipo = "";
                var serie = "";
                ucAttributiDocumento.GetNumeroTipoProtocollo((int)docCorrente.IdCategoria, ref tipo, ref serie);

                if (tipo.Trim() == "0")
                {
                    // s is the document's own series field value, while serie comes from the
                    // category settings; both keys go into the protocol lookup.
                    var s = docCorrente.ValoriCorpo.Find(delegate (ValoriCorpoDocumento c) { return c.CorpoCat.Nome.Equals("Serie Protocollo"); }).Valore;
                    var dataVal = docCorrente.ValoriCorpo.Find(delegate (ValoriCorpoDocumento c) { return (c.CorpoCat.Nome.Equals("DataCreazione")); }).Valore;
                    int anno = 0;
                    DateTime t3;
                    // The year comes from the DataCreazione field. An unparsable value leaves anno
                    // at 0, and a parsed year of 1900 is replaced by the current year, e.g.
                    // "01/01/1900" gives this year.
                    if (DateTime.TryParse(dataVal, out t3))
                    {
                        anno = t3.Year;
                        if (anno == 1900)
                        {
                            anno = DateTime.Now.Year;
                        }
                    }
                    // The protocol record is looked up by both series values, the company code and
                    // the year passed as a string.
                    var proto = ClsProtocollo.GetByTipoSerie(serie, s, ClsFramework.CodiceDitta, anno.ToString());
                    if (proto != null)
                    {
                        // The permission check runs only after a record was found; a user who is
                        // not enabled gets an information message and nothing is written.
                        if (!ClsUtenti.IsUtenteAbilitatoProtocollo())
                        {
                            ClsException.GestException(enumErrore.UTentenutilizzabile, enumErrorType.INFORMAZIONE);
                            return;
                        }

                        if (proto.NumeroProtocollo.HasValue)
                        {
                            // The new number is the stored last number plus one, e.g. 41 gives 42.
                            // The panel is updated only when AggiornaProtocollo reports success,
                            // and the message it fills is not shown here.
                            int numero = proto.NumeroProtocollo.Value + 1;
                            string message = "";
                            if (docCorrente.AggiornaProtocollo(serie, s, anno, numero, ref message))
                            {
                                ucAttributiDocumento.AggiornaNumeroProtocollo(numero);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Duplication applies only to saved documents (id above zero). A clone is opened modally
        /// in a second viewer instance.
        /// </summary>
        private void btnDuplica_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                if (docCorrente.IdDocumento > 0)
                {
                    bool AggiornaDatiRicerca = false;
                    ClsDocumento clonedDoc = (ClsDocumento)docCorrente.Clone();
                    if (clonedDoc != null && clonedDoc.BusSalvataggio != null)
                    {
                        // The copy's save info gets Provenienza None instead of carrying the
                        // source document's origin.
                        clonedDoc.BusSalvataggio.Provenienza = enumTipoProvenienza.None;
                    }
                    var frmVisualizzatore = new frm_Visualizzatore(clonedDoc, bSdk, true, true);
                    // The six provenance values are passed on so the second viewer works in the
                    // same business context as this one.
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO = OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO;
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_REGISTRO = OGGETTO_BUSINESS_PROVENIENZA_REGISTRO;
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_SERIE = OGGETTO_BUSINESS_PROVENIENZA_SERIE;
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO = OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO;
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA;
                    frmVisualizzatore.OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE;
                    frmVisualizzatore.ShowDialog();
                    // The search is refreshed only outside SDK and extended-search modes, and only
                    // when the second form's document is in the original category, e.g. category 5
                    // and 5 refreshes, but 5 and 7 does not.
                    if (!bSdk && !bCallRicEstesa)
                    {
                        if (frmVisualizzatore.docCorrente != null && frmVisualizzatore.docCorrente.IdCategoria.HasValue && frmVisualizzatore.docCorrente.IdCategoria.Value == docCorrente.IdCategoria.Value)
                            AggiornaDatiRicerca = true;
                        else
                            AggiornaDatiRicerca = false;
                    }
                    frmVisualizzatore.Dispose();
                    if (AggiornaDatiRicerca)
                    {
                        bool vislastDoc = false;
                        // Reruns the search with the current file index and the current filters.
                        ImpostaRicerca(indexFileCorrente, lstFiltriDocCorrente, vislastDoc, false);
                    }
                }
            }
        }

        private void btnfiltraStessaEmail_Click(object sender, EventArgs e)
        {
            FiltroDocumentiStessaEmail();
        }

        /// <summary>
        /// Builds a message with one entry per category, in the order each category first appears
        /// in listaDocumenti. Each entry holds the category's upper-cased description and its
        /// document count, e.g. three documents in category 2 and one in category 9 give two
        /// entries. A null list shows nothing.
        /// </summary>
        private void btnRiepilogo_Click(object sender, EventArgs e)
        {
            try
            {
                if (listaDocumenti != null)
                {
                    var mess = string.Empty;
                    var categorieDocumenti = new List<int>();
                    foreach (var item in listaDocumenti)
                    {
                        if (!categorieDocumenti.Contains(item.idCategoria))
                        {
                            categorieDocumenti.Add(item.idCategoria);
                        }
                    }

                    foreach (var item in categorieDocumenti)
                    {
                        var res = listaDocumenti.FindAll(delegate (Utility.Documento x) { return (x.idCategoria == item); });

                        if (res != null)
                        {
                            var cCat = new TestaCategoria(this);
                            cCat = TestaCategoria.GetByPk(item);
                            // Each entry is followed by two line breaks, so entries are separated
                            // by a blank line.
                            mess += string.Format(GetMsg("82F5057F-96D9-48C1-8C4D-7D53AA8B39B0"), cCat.Descrizione.ToUpper(), res.Count) + Environment.NewLine + Environment.NewLine;
                        }
                    }
                    // The message stays empty only when listaDocumenti has no items, in which case
                    // a fixed fallback text is shown.
                    if (mess == string.Empty)
                    {
                        mess = GetMsg("E4BF3E0A-6285-4A68-8BD2-881BE2D2AD95");
                    }

                    // The summary is displayed through the exception handler as an information
                    // message.
                    ClsException.GestException(mess, enumErrorType.INFORMAZIONE, "btnRiepilogo_Click");
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRiepilogo_Click");
            }
        }
  
        /// <summary>
        /// Requires a non-empty listaDocumenti. After the bulk update dialog closes, the current
        /// document is reloaded so changed attribute values appear.
        /// </summary>
        private void btnAggiornaAttributi_Click(object sender, EventArgs e)
        {
            try
            {
                if (listaDocumenti == null)
                {
                    ClsException.GestException(enumErrore.ErrPrgltributi, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (listaDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.ErrPrgltributi, enumErrorType.INFORMAZIONE);
                    return;
                }

                var frmGestA = new frm_AggiornaAttributi(listaDocumenti);
                frmGestA.ShowDialog();
                if (docCorrente != null)
                {
                    // GetIndexPrimo locates the current document in the list, taking the category
                    // lock checkbox into account; that index is then used directly to reload it.
                    var indx = ClsFunzioni.GetIndexPrimo(listaDocumenti, (int)docCorrente.IdCategoria, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(listaDocumenti[indx].idCategoria, listaDocumenti[indx].idDocumento, indx);
                }
                frmGestA.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAggiornaAttributi_Click");
            }
        }

        /// <summary>
        /// Runs only with a current document that has a category. It is allowed when the permission
        /// is not read-only or the document is new; otherwise an error is shown.
        /// </summary>
        private void btnAssociazioneMultipla_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
                if (docCorrente.IdCategoria != null)
                {
                    if (docCorrente.PermessoDoc != enumPermessi.FC_Leggere || docCorrente.IdDocumento == 0)
                    {

                        // Stops early with a warning that names the category when no base table
                        // can be associated with it.
                        if (ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile((int)docCorrente.IdCategoria).Count == 0)
                        {
                            ClsException.GestException("Non ci sono tabelle base associate alla categoria: '" + ClsCategoria.TrovaNomeCategoria((int)docCorrente.IdCategoria) + "'", enumErrorType.ATTENZIONE, "btnAssociazioneMultipla_Click");
                            return;
                        }

                        var frmAssMulti = new frmAssociazioneMultiplaEspansa(docCorrente, MdiParent as VELTADEX_RadForm, bSdk);
                        frmAssMulti.ShowDialog();
                        btnInfoMultifile.Visible = false;
                        // For a saved document, the cached association is cleared and the bus info
                        // reloaded before the association list is read again below.
                        if (docCorrente.IdDocumento != 0)
                        {
                            docCorrente.AssociazioneMultifile = null;
                            docCorrente.BusSalvataggio = ClsInfoBus.Get((int)docCorrente.IdDocumento, (int)docCorrente.IdCategoria);

                        }
                        var alMultifile = docCorrente.AssociazioneMultifile;
                        if (alMultifile != null)
                        {
                            // Collects each distinct base table code that occurs in the
                            // associations.
                            var listaTabBase = new List<int>();
                            foreach (ClsMultiFile_Associazione objMultiFileAssociazione in alMultifile)
                                if (!listaTabBase.Contains(objMultiFileAssociazione.CodiceTabBase))
                                    listaTabBase.Add(objMultiFileAssociazione.CodiceTabBase);

                            bool blValoreCambiato = false;
                            foreach (var codTab in listaTabBase)
                            {
                                // Selects the document fields whose catalogue entry points to this
                                // table and is its primary key.
                                var lListaCorpi = docCorrente.ValoriCorpo.FindAll(x => (x.CorpoCat.CodTabella != null && x.CorpoCat.CodTabella == codTab && x.CorpoCat.ChiavePrimaria == true));
                                if (lListaCorpi != null && lListaCorpi.Count > 0)
                                {
                                    ClsTabellaBase clsTbBase = new ClsTabellaBase(this);
                                    clsTbBase.ValorizzaClasseTabellaByCodice(codTab);
                                    // When the table header has a non-empty multi-association
                                    // identifier, each key field holding a different value is
                                    // overwritten with it, e.g. a field "A12" with identifier
                                    // "MULTI" becomes "MULTI".
                                    if (!string.IsNullOrEmpty(clsTbBase.TestataTB.IdentificativoAssociazioneMultipla))
                                    {
                                        foreach (ValoriCorpoDocumento ObjvalCorpo in lListaCorpi)
                                            if (ObjvalCorpo.Valore != clsTbBase.TestataTB.IdentificativoAssociazioneMultipla)
                                            {
                                                ObjvalCorpo.Valore = clsTbBase.TestataTB.IdentificativoAssociazioneMultipla;
                                                blValoreCambiato = true;
                                            }
                                    }
                                    // The flag is not reset per table, so once any value has
                                    // changed, the panel is refreshed for every later table that
                                    // has key fields.
                                    if (blValoreCambiato)
                                    {
                                        ucAttributiDocumento.AggiornaValoriTabBase(lListaCorpi);
                                    }
                                }
                            }
                            // Changes are saved at once only outside edit mode and for saved
                            // documents; in edit mode they wait for the normal save.
                            if (blValoreCambiato && !bInModifica)
                            {
                                if (docCorrente.IdDocumento != 0)
                                {
                                    docCorrente.BusSalvataggio = ClsInfoBus.Get((int)docCorrente.IdDocumento, (int)docCorrente.IdCategoria);
                                    // The id is kept before saving because, with revisions, the
                                    // new version is displayed using this id.
                                    var iCodiceDoc = (int)docCorrente.IdDocumento;
                                    docCorrente.SalvaDocumento();
                                    // With revisions, an SDK document list shows the new version
                                    // directly; otherwise the category and its last document are
                                    // reloaded.
                                    if (docCorrente.GestisciRevisioni)
                                    {
                                        if (listaDocumentiSDK != null)
                                            VisualizzaNuovaVersioneDocumento(iCodiceDoc);
                                        else
                                        {
                                            CaricaCategoria();
                                            CaricaUltimoDocumento();
                                        }
                                    }
                                }
                            }
                        }
                        // File info is refreshed whether or not any value changed.
                        VisualizzaInfoFile();
                        return;
                    }
                    else
                    {
                        ClsException.GestException("selezionare un documento.", enumErrorType.ERRORE, "btnAssociazioneMultipla_Click");
                    }
                }

        }

        /// <summary>
        /// Requires the execute permission and a signed document, then asks for confirmation. On
        /// successful deletion the signed flag is cleared and the info and buttons are refreshed.
        /// </summary>
        private void btnCancellaFileFirmato_Click(object sender, EventArgs e)
        {
            try
            {
                if (docCorrente.PermessoDoc != enumPermessi.FC_Eseguire)
                {
                    ClsException.GestException(enumErrore.UTPermessoFunz, enumErrorType.ATTENZIONE);
                    return;
                }
                if (docCorrente.IsFirmato == false)
                {
                    ClsException.GestException(enumErrore.A1989_DocumentoNonFirmato, enumErrorType.ATTENZIONE);
                    return;
                }

                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.A1896_ElimFirma) == DialogResultBF.Yes)
                {
                    if (docCorrente.DeleteFirmato())
                    {
                        docCorrente.IsFirmato = false;
                        VisualizzaInfoFile();
                        AbilitazionePulsanti();
                    }
                }
            }
            catch
            {
                // Any exception ends in the generic cancellation error, and the exception details
                // are not passed on.
                ClsException.GestException(enumErrore.OpCanc, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Requires the execute permission. Signing parameters are read from the stored record, and
        /// the outcome depends on whether the document was already signed.
        /// </summary>
        private void btnFirmaDigitalmenteFileCorrente_Click(object sender, EventArgs e)
        {
            try
            {
                if (docCorrente.PermessoDoc != enumPermessi.FC_Eseguire)
                {
                    ClsException.GestException(enumErrore.UTPermessoFunz, enumErrorType.ATTENZIONE);
                    return;
                }
                ClsASFDParametri clsParam = new ClsASFDParametri();
                clsParam.senderPerGestore = this;
                clsParam = ClsASFDParametri.GetRecordParametri();
                string sFileDaFirmare = "";
                string sPathFirmato = "";
                // An already signed file is signed again in place, with the same input and output
                // path. Otherwise the file is downloaded and the output gets ".p7m" appended, e.g.
                // "x.pdf" becomes "x.pdf.p7m".
                if (docCorrente.IsFirmato == true)
                {
                    sFileDaFirmare = docCorrente.PathCompletoFileFirmato;
                    sPathFirmato = docCorrente.PathCompletoFileFirmato;
                }
                else
                {
                    docCorrente.DowloadFile();
                    sFileDaFirmare = docCorrente.PathCompletoFileDowload;
                    sPathFirmato = docCorrente.PathCompletoFileDowload + ".p7m";
                }
                // The state is captured before the dialog because the steps that follow run only
                // for a first signature.
                var alreadyFirmato = docCorrente.IsFirmato;
                var frmFirmaDigitale = new frm_DigitaSignLogin(sFileDaFirmare, sPathFirmato, docCorrente.IsFirmato, clsParam.RichiediTimestamp);
                frmFirmaDigitale.ShowDialog();
                string sNuovoPath = "";
                // After a first signature, the local download is deleted and the signed result is
                // searched under ".p7m", then ".p7m.tsd", then ".p7m.p7x". If none exists, an
                // error names the ".p7m" path and the method returns.
                if (frmFirmaDigitale.bFirmaEffettuata && !alreadyFirmato)
                {
                    string strFilenameP7m = ClsGestoreFiles.GetNomeFilesFromPath(docCorrente.PathCompletoFileDowload) + ".p7m";
                    ClsGestoreFiles.CancellaFile(docCorrente.PathCompletoFileDowload);

                    docCorrente.IsFirmato = true;
                    sNuovoPath = docCorrente.PathCompletoFileDowload + ".p7m";
                    if (!ClsGestoreFiles.EsistenzaFile(sNuovoPath))
                    {
                        sNuovoPath = docCorrente.PathCompletoFileDowload + ".p7m.tsd";
                        if (!ClsGestoreFiles.EsistenzaFile(sNuovoPath))
                        {
                            sNuovoPath = docCorrente.PathCompletoFileDowload + ".p7m.p7x";
                            if (!ClsGestoreFiles.EsistenzaFile(sNuovoPath))
                            {
                                ClsException.GestException(enumErrore.A2787_ErrFileNoTsd, enumErrorType.ERRORE, docCorrente.PathCompletoFileDowload + ".p7m");
                                return;
                            }
                        }
                    }

                    // The file that was found is stored as the signed version and the local copy
                    // is then removed; errors while deleting are ignored.
                    docCorrente.AggiornaFirmato(sNuovoPath, false);
                    try
                    {
                        if (sNuovoPath != string.Empty)
                        {
                            ClsGestoreFiles.CancellaFile(sNuovoPath);
                        }
                    }
                    catch (Exception) { }
                }
                // Also runs when the dialog was cancelled or the file was re-signed.
                VisualizzaInfoFile();
            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.OpCanc, enumErrorType.ERRORE, ex.ToString());
            }
        }

        /// <summary>
        /// Loads the folder file at index into the current document, but only for a new document or
        /// in edit mode and with an index inside the list. The counter shows the position
        /// one-based, e.g. index 0 shows "1".
        /// </summary>
        private void CaricaFileFromFileSystem(int index)
        {
            if (ElencoFilesCartella.Count > 0 && ElencoFilesCartella.Count >= 0)
            {
                if (docCorrente.IdDocumento == 0 || bInModifica)
                {
                    if (index >= 0 && index < ElencoFilesCartella.Count)
                    {
                        indexFileCorrente = index;
                        txtIdDocumentoCorrente.Text = (index + 1).ToString();
                        docCorrente.LoadStreamFromfile(ElencoFilesCartella[index].Percorso, false);
                        // A new document takes the file as its own path and gets no download path.
                        // A saved document keeps its original path and gets the file as its
                        // download path.
                        if (docCorrente.IdDocumento == 0)
                        {
                            docCorrente.PathCompletoFile = ElencoFilesCartella[index].Percorso;
                            docCorrente.PathCompletoFileDowload = string.Empty;
                        }
                        else
                        {
                            docCorrente.PathCompletoFileDowload = ElencoFilesCartella[index].Percorso;
                        }
                        try
                        {
                            string sNomeFile = ClsGestoreFiles.GetNomeFilesFromPath(ElencoFilesCartella[index].Percorso);
                            // The file name is set only when the document has a category; an
                            // exception while reading the name shows a file-not-found warning.
                            if (docCorrente.IdCategoria != null)
                            {
                                docCorrente.SetNomeFile(sNomeFile);
                                docCorrente.NomeOrigineFile = sNomeFile;
                            }
                        }
                        catch (Exception)
                        {
                            ClsException.GestException(enumErrore.AZFileNonTrovato, enumErrorType.ATTENZIONE);
                        }
                        VisualizzaInfoFile();
                    }
                }
            }
            // The viewer is reloaded in every case, even when no file was loaded, so it redisplays
            // the current document.
            ucVisualizzatore.LoadFile(docCorrente, false);
        }

        private bool CaricaDocumentiDaPath(string path)
        {
            // Passing null makes the overload build the file list from the folder itself.
            return CaricaDocumentiDaPath(path, null);
        }
        /// <summary>
        /// Returns false outside edit mode or for an empty path. Otherwise it clears the viewer,
        /// shows the path in the search box and rebuilds ElencoFilesCartella.
        /// </summary>
        private bool CaricaDocumentiDaPath(string path, List<ClsTipoFileCartellaSorgente> ElencoFilesCartellaTemp)
        {
            if (!bInModifica)
            {
                return false;
            }
            if (path == string.Empty)
            {
                return false;
            }

            ucVisualizzatore.ClearAndDisposeViewerItems();

            txtRicerca.Text = path;
            List<ClsTipiFileGestiti> lstTipiFileGestiti = null;
            ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out lstTipiFileGestiti);
            //
            // Carico i documenti sul sistema
            //
            if (ElencoFilesCartellaTemp == null)
            {
                ElencoFilesCartellaTemp = new List<ClsTipoFileCartellaSorgente>();
                // For a saved document, the first entry is a memory entry pointing to the original
                // file, so the original can be selected again among the folder files.
                if (docCorrente != null && docCorrente.IdDocumento != 0)//AGGIORNAMENTO FILE ORIGINALE NEL CASO DI MODIFICA
                {
                    ElencoFilesCartellaTemp.Add(new ClsTipoFileCartellaSorgente { Tipo = EnumTipoFileCartellaSorgente.MEMORIA, NomeFile = "***DOCUMENTO ORIGINALE ***", Percorso = docCorrente.PathCompletoFile });
                }
                var arrFilePaths = ClsGestoreFiles.GetFilesFromPath(path);

                if (arrFilePaths != null)
                {
                    foreach (var filePath in arrFilePaths)
                    {
                        ElencoFilesCartellaTemp.Add(new ClsTipoFileCartellaSorgente { Tipo = EnumTipoFileCartellaSorgente.FILE_LOCALE, NomeFile = ClsGestoreFiles.GetNomeFilesFromPath(filePath), Percorso = filePath });
                    }
                }
            }
            ElencoFilesCartella = null;
            var ElencoFilesCartellaNew = new List<ClsTipoFileCartellaSorgente>();
            if (ElencoFilesCartellaTemp != null)
                foreach (var item in ElencoFilesCartellaTemp)
                {
                    // Keeps only entries whose extension matches one of the user's managed file
                    // types, case-insensitively. Path.GetExtension includes the dot, e.g. ".pdf",
                    // and the original-file entry is filtered the same way.
                    var res = lstTipiFileGestiti.Find(delegate (ClsTipiFileGestiti x) { return (x.Estensione.ToUpper() == System.IO.Path.GetExtension(item.Percorso).ToUpper()); });
                    if (res != null)
                    {
                        ElencoFilesCartellaNew.Add(item);
                    }
                }
            ElencoFilesCartella = ElencoFilesCartellaNew;
            // With no matching files, both counters are set to "0" and the method returns false.
            if (ElencoFilesCartella == null || ElencoFilesCartella.Count == 0)
            {
                lblTotDocumenti.Text = "0";
                txtIdDocumentoCorrente.Text = "0";
                return false;
            }

            lblTotDocumenti.Text = ElencoFilesCartella.Count.ToString();
            if (ElencoFilesCartella.Count > 0)
            {
                // The counter shows "1", but this method does not load that file itself.
                txtIdDocumentoCorrente.Text = "1";
            }
            else
            {
                txtIdDocumentoCorrente.Text = "0";
            }

            // The current file is reloaded only when the stored index is above zero and still
            // inside the new list.
            if (indexFileCorrente <= ElencoFilesCartella.Count - 1 && indexFileCorrente > 0)
            {
                CaricaFileFromFileSystem(indexFileCorrente);
            }

            return true;
        }

        /// <summary>
        /// Leaves edit mode. A saved document is reloaded with index -1 and the search text
        /// cleared; otherwise the documents are loaded, and an empty result with insertion view
        /// active puts the form back into edit mode.
        /// </summary>
        private void AccediRicerca()
        {
            bInModifica = false;
            if (docCorrente != null && docCorrente.IdDocumento != 0)
            {
                txtRicerca.Text = string.Empty;
                CaricaDocumento((int)docCorrente.IdCategoria, (int)docCorrente.IdDocumento, -1);
            }
            else
            {
                CaricaDocumenti();
                if (AttivaVisualizzazioneInserimento)
                {
                    if (listaDocumenti.Count == 0)
                    {
                        bInModifica = true;
                    }
                }
            }
            // Buttons and list view are refreshed after bInModifica has its final value.
            AbilitazionePulsanti();
            CaricaListView();
        }


    }
}
