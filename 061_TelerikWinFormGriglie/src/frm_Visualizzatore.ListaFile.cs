/*
 * Manages the viewer form's file list and the actions on the current document. Files come from a
 * folder, a single chosen file, a case file or a lot, and are held in the shared list
 * ElencoFilesCartella. CaricaListView binds that list to lvFiles and can narrow it with a name
 * filter. Selecting a row loads the file at the same index, so the shared list and the bound rows
 * must stay in the same order. SincronizzaListView moves the selection to indexFileCorrente
 * without triggering that load. Other handlers read the current document's electronic invoice XML
 * to fill its attributes or list its attachments, assign viewing rights, or open its multi-file
 * associations.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using System.Xml;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region Eventi su controlli
        /// <summary>
        /// Runs when the user picks a row. The viewer defaults to IsDownloadFileLocalPath = true.
        /// In edit mode with a real selection, it loads the file at that index. It then switches
        /// the flag to false unless the entry's Tipo is MEMORIA. Outside edit mode, or with no
        /// selection (index -1), nothing is loaded and the flag stays true.
        /// </summary>
        private void lvFiles_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The wait cursor is reset in the finally block, so an exception during loading cannot
            // leave it on screen.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (sender != null)
                {
                    // The handler expects the list view element as sender. Any other sender makes
                    // the cast yield null, and the method does nothing.
                    Telerik.WinControls.UI.RadListViewElement bm = sender as Telerik.WinControls.UI.RadListViewElement;
                    if (bm != null)
                    {
                        ucVisualizzatore.IsDownloadFileLocalPath = true;

                        if (bInModifica && bm.SelectedIndex > -1)
                        {
                            CaricaFileFromFileSystem(bm.SelectedIndex);
                            // The shared list is indexed by lvFiles.SelectedIndex. This is correct
                            // only while ElencoFilesCartella holds the same items, in the same
                            // order, as the bound rows. CaricaListView keeps that true when it
                            // filters.
                            if (ElencoFilesCartella != null && ElencoFilesCartella.Count > 0 && ElencoFilesCartella[lvFiles.SelectedIndex].Tipo != EnumTipoFileCartellaSorgente.MEMORIA)
                            {
                                ucVisualizzatore.IsDownloadFileLocalPath = false;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are reported through the shared exception handler, tagged with the method
                // name, instead of being rethrown to the UI event loop.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "lvFiles_SelectedIndexChanged");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// Sets the selection from code to match indexFileCorrente. The selection handler is
        /// detached first, so the move does not load the file a second time. It is attached again
        /// afterwards. Removing a freshly built EventHandler works because delegates compare equal
        /// by target and method.
        /// </summary>
        private void SincronizzaListView()
        {
            lvFiles.SelectedIndexChanged -= new System.EventHandler(lvFiles_SelectedIndexChanged);
            lvFiles.SelectedIndex = indexFileCorrente;
            lvFiles.SelectedIndexChanged += new System.EventHandler(lvFiles_SelectedIndexChanged);
        }
        /// <summary>
        /// Rebuilds the list with no filter: a null filter means every file in ElencoFilesCartella
        /// is shown.
        /// </summary>
        private void CaricaListView()
        {
            string filter = null;
            CaricaListView(filter);
        }
        /// <summary>
        /// Rebuilds lvFiles from ElencoFilesCartella, keeping only names that contain filterText,
        /// ignoring case. Example: five files with the filter "fat" where two names match. The view
        /// shows those two, and ElencoFilesCartella is replaced by them. A later unfiltered call
        /// then sees only those two until the list is reloaded from disk. An empty string matches
        /// every name, so nothing is dropped. If nothing matches, the view stays empty and the
        /// shared list is left unchanged.
        /// </summary>
        private void CaricaListView(string filterText)
        {
            List<frm_Visualizzatore.ClsTipoFileCartellaSorgente> _source = null;
            List<frm_Visualizzatore.ClsTipoFileCartellaSorgente> _filtered = null;

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Checkboxes are off and the items are cleared on every call. Outside edit mode
                // the view therefore ends up empty.
                lvFiles.ShowCheckBoxes = false;
                lvFiles.Items.Clear();
                if (bInModifica)
                {
                    if (docCorrente != null)
                    {
                        // Checkboxes appear only when the current document's IdDocumento is
                        // exactly 0. A null id compares false here.
                        if (docCorrente.IdDocumento == 0)
                        {
                            lvFiles.ShowCheckBoxes = true;
                        }
                    }
                    _source = new List<ClsTipoFileCartellaSorgente>();
                    _filtered = new List<ClsTipoFileCartellaSorgente>();

                    // Reloads from SelectedFolder only when the list exists but is empty. A null
                    // list is left null and produces no rows.
                    if (ElencoFilesCartella != null && ElencoFilesCartella.Count == 0)
                    {
                        CaricaDocumentiDaPath(SelectedFolder);
                    }
                    //Recupero i documenti presenti nella cartella
                    if (ElencoFilesCartella != null)
                    {
                        foreach (ClsTipoFileCartellaSorgente objItem in ElencoFilesCartella)
                        {
                            _source.Add(objItem);
                            _filtered.Add(objItem);
                        }
                    }

                    if (filterText != null)
                    {
                        _filtered.Clear();
                        // Both sides are lower-cased, which makes the Contains test
                        // case-insensitive. NomeFile must be non-null for every entry, or the call
                        // throws and is caught below.
                        _source.ForEach(x =>
                        {
                            if (x.NomeFile.ToLower().Contains(filterText.ToLower()))
                            {
                                _filtered.Add(x);
                            }
                        });
                    }

                    if (_filtered.Count > 0)
                    {
                        for (int i = 0; i < _filtered.Count; i++)
                        {
                            // Entries of type FILE_LOCALE get NomeFile rebuilt from their full
                            // path. SelezionaFile adds its entry with an empty name and relies on
                            // this step to give it a visible label.
                            if (_filtered[i].Tipo == EnumTipoFileCartellaSorgente.FILE_LOCALE)
                            {
                                string NomeFile = null;
                                ClsGestoreFiles.TrovaNomeFileInPath(_filtered[i].Percorso, out NomeFile);
                                _filtered[i].NomeFile = NomeFile;
                            }
                        }
                        // A differing count means the filter removed rows. The shared list is
                        // swapped for the filtered one so that row indexes keep matching it in the
                        // selection handler.
                        if (_source.Count != _filtered.Count)
                        {
                            ElencoFilesCartella = _filtered;
                        }

                        // Rows display NomeFile and carry Percorso (the full path) as their value.
                        lvFiles.DataSource = _filtered;
                        lvFiles.DisplayMember = "NomeFile";
                        lvFiles.ValueMember = "Percorso";
                        // Puts focus back on the filter box so the user can keep typing.
                        txtFilterListView.Select();
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "CaricaListView");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        /// <summary>
        /// Reloads according to how the form was opened: a case file, a lot, or otherwise the
        /// folder typed in txtRicerca. In the folder case, SelectedFolder, the filter text and the
        /// list change only when CaricaDocumentiDaPath reports success. A bad path therefore leaves
        /// the previous list in place.
        /// </summary>
        private void btnRicaricaFiles_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (CallByFascicoli)
                {
                    AggiornaFascicolo(true, fascicoloCorrente);
                }
                else if (CallByLotti)
                {
                    AggiornaLotto(true, lottoCorrente);
                }
                else
                {
                    if (CaricaDocumentiDaPath(txtRicerca.Text))
                    {
                        SelectedFolder = txtRicerca.Text;
                        // The filter box is cleared before rebuilding, so the new folder is shown
                        // unfiltered.
                        txtFilterListView.Text = "";
                        CaricaListView();
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnRicaricaFiles_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Lets the user choose a folder; this works only in edit mode with a category selected.
        /// The dialog opens at the last SelectedFolder. indexFileCorrente is reset to 0 before
        /// loading, so CaricaPrimoDocumento starts from the first file.
        /// </summary>
        private void btnOpen_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (!bInModifica)
                {
                    return;
                }
                if (cmbCambiaCategoria.SelectedValue == null)
                {
                    // Without a selected category, an error is reported and no dialog is shown.
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.NO_CATEGORIA_SELECTED_FOR_VISUALIZZATORE);
                    return;
                }
                else
                {
                    openFolderDialog.SelectedPath = SelectedFolder;
                    if (openFolderDialog.ShowDialog() == DialogResult.OK)
                    {
                        indexFileCorrente = 0;
                        if (CaricaDocumentiDaPath(openFolderDialog.SelectedPath))
                        {
                            SelectedFolder = openFolderDialog.SelectedPath;
                            CaricaPrimoDocumento();
                        }
                        // The list is rebuilt even when loading the folder failed. It then
                        // reflects whatever ElencoFilesCartella holds at that point.
                        CaricaListView();
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnOpen_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Picks a single file and rebuilds the list. The boolean result of SelezionaFile is
        /// ignored, so the rebuild happens even after a cancel or a rejected file.
        /// </summary>
        private void btnSfogliaFile_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                SelezionaFile();
                CaricaListView();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnSfogliaFile_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The empty path makes the overload below open the file dialog.
        /// </summary>
        private bool SelezionaFile()
        {
            return SelezionaFile("");
        }

        /// <summary>
        /// Loads one file as the only entry of ElencoFilesCartella. With an empty argument the file
        /// comes from the dialog; otherwise the given path is used directly. Returns false outside
        /// edit mode, when no category is selected, on cancel, or when the extension fails the
        /// revision or allowed-type checks. Any exception is turned into a generic warning with a
        /// false result.
        /// </summary>
        private bool SelezionaFile(string PathFileCaricare)
        {
            try
            {
                if (!bInModifica)
                {
                    return false;
                }
                if (cmbCambiaCategoria.SelectedValue == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.NO_CATEGORIA_SELECTED_FOR_VISUALIZZATORE);
                    return false;
                }
                string pathFile = "";
                if (string.IsNullOrEmpty(PathFileCaricare))
                {
                    // Ricerca del file e restituisco il percorso selezionato e memorizzo le informazioni nelle proprietà
                    openFileDialog.InitialDirectory = SelectedFolder;
                    if (openFileDialog.ShowDialog() != DialogResult.OK)
                        return false;
                    // A dialog that returns OK with a blank name is treated as a cancel.
                    if (openFileDialog.FileName.Trim() == String.Empty)
                        return false;
                    pathFile = openFileDialog.FileName.Trim();
                }
                else
                {
                    pathFile = PathFileCaricare;
                }

                // Compares the chosen file with the current document's file before anything is
                // changed. This dereferences docCorrente, so a null current document ends in the
                // catch block.
                if (!VerificaCongruEstensioneFileRevisioni(docCorrente.PathCompletoFile, pathFile))
                {
                    return false;
                }

                List<ClsTipiFileGestiti> objListExtensions = null;

                ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out objListExtensions);
                string Estensione = Path.GetExtension(pathFile);

                // Path.GetExtension returns the extension with its leading dot, for example
                // ".pdf". It is matched against the user's allowed types ignoring case. A file
                // with no extension gives an empty string, which matches only an empty configured
                // extension.
                if (objListExtensions.Find(x => x.Estensione.ToUpper() == Estensione.ToUpper()) == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FILE_NOT_SUPPORTED);
                    return false;
                }

                // The viewer is emptied only after every check has passed. A rejected file
                // therefore leaves the current view untouched.
                ucVisualizzatore.ClearAndDisposeViewerItems();

                List<ClsTipoFileCartellaSorgente> elenco = new List<ClsTipoFileCartellaSorgente>();

                // NomeFile is left empty here; CaricaListView fills it from Percorso.
                elenco.Add(new ClsTipoFileCartellaSorgente() { Tipo = EnumTipoFileCartellaSorgente.FILE_LOCALE, NomeFile = "", Percorso = pathFile });

                ElencoFilesCartella = elenco;

                if (ElencoFilesCartella == null || ElencoFilesCartella.Count == 0)
                {
                    lblTotDocumenti.Text = "0";
                    txtIdDocumentoCorrente.Text = "0";
                    return false;
                }
                else
                {
                    // The total becomes 1 and the position field 1. txtRicerca shows the file's
                    // folder, so a later reload through btnRicaricaFiles_Click reads that folder.
                    lblTotDocumenti.Text = ElencoFilesCartella.Count.ToString();
                    txtIdDocumentoCorrente.Text = "1";
                    txtRicerca.Text = Path.GetDirectoryName(pathFile);

                    CaricaPrimoDocumento();

                    if (docCorrente != null)
                    {
                        //imposto il pathFile negli attributi solo nel caso non si tratti di un documento nuovo
                        if (docCorrente.IdDocumento > 0)
                        {
                            // Only documents already saved (id greater than 0) are asked to check
                            // whether the new file is signed. A null id compares false and skips
                            // this step.
                            docCorrente.IsFileFirmato(pathFile, false);
                        }

                        // In duplicate mode, choosing a file different from the source document's
                        // downloaded file resets the system fields. It also sets the
                        // NomeFileOriginale attribute to the new file's name, then pushes that
                        // value to the attributes control.
                        if (bCallByDuplica && pathFile != docDaDuplicare.PathCompletoFileDowload)
                        {
                            docCorrente.ResetCampiSistema();
                            ValoriCorpoDocumento objValAttributi = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));

                            if (objValAttributi != null)
                            {
                                objValAttributi.Valore = Path.GetFileName(pathFile);
                                ucAttributiDocumento.AggiornaDatiStringa(objValAttributi);
                            }
                        }
                    }
                    // SelectedFolder is cleared, so a later folder dialog does not open at the
                    // previous folder.
                    SelectedFolder = null;
                    return true;
                }
            }
            catch
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_GENERICO_GENERALE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return false;
            }
        }

        /// <summary>
        /// Leaving the search box triggers the same reload as the reload button, using the typed
        /// path.
        /// </summary>
        private void txtRicerca_Leave(object sender, EventArgs e)
        {
            btnRicaricaFiles_Click(this, new EventArgs());
        }
        #endregion

        /// <summary>
        /// Reads the chosen electronic invoice XML and fills the current document's attributes from
        /// it. The file comes from GetFileXmlImportSerializzabile, and its version decides which
        /// generated types are used. Example: FatturaV1_2 is deserialized with the FattElettr_1_2_1
        /// types and validated against XsdFatturaElettronica_v1_2_1. Versions other than the three
        /// handled below, such as FatturaV1_2_3, skip deserialization and validation and go
        /// straight to ValorizzaAttributiFEdaFile.
        /// </summary>
        private void btnValorizzaAttributi_FE_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (!bInModifica)
                {
                    // Outside edit mode the button is hidden, but the method still goes on.
                    btnValorizzaAttributi_FE.Visible = false;
                }

                if (docCorrente == null)
                {
                    return;
                }

                if (!docCorrente.IdCategoria.HasValue)
                {
                    return;
                }

                string fileImport = "";
                // Returns quietly when no importable XML file is obtained.
                if (!GetFileXmlImportSerializzabile(ref fileImport))
                {
                    return;
                }

                Utility.ClsVersione.VersioneFatturaElettronica versione = Utility.ClsVersione.VersioneFatturaElettronica.NonConpatibile;
                if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(fileImport, out versione))
                {
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.INCOMPATTIBILE_FATT_ELETT_VERSION, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return;
                }

                String esitoValidazione = "";
                if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaV1_1)
                {
                    FattElettr_1_1.FatturaElettronicaType fe = (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_1_1.FatturaElettronicaType));
                    //Valida il tracciato Xml
                    ClsXml objXml = new ClsXml();
                    // Schema validation runs only when the global parameter enables it. A failure
                    // reports the collected validation text and stops before any attribute is
                    // written.
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!objXml.ValidazioneXml(fileImport, objXml.XsdFatturaElettronica_v1_1, ref esitoValidazione))
                        {
                            ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRORI_VALIDAZIONE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, new string[] { esitoValidazione });
                            return;
                        }
                    }

                    try
                    {
                        // The value is thrown away; the line only probes that the first body has a
                        // document type. An empty body array, or a null intermediate node, throws.
                        // The catch turns that into the missing-elements error.
                        fe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch
                    {
                        //Non ho trovato l'informazione richiesta nel nodo Data o TipoDocumento o Numero
                        esitoValidazione += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ELEMENTS_DOCUMENT_INFO_NOT_FOUND);
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(esitoValidazione, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnValorizzaAttributi_FE_Click");
                        return;
                    }

                    //Verificaq validità firma
                    if (fe.Signature != null && fe.Signature.SignatureValue != null)
                    {
                        // The signature value is only read into a local; the result is not used
                        // further here.
                        String valoreFirma = fe.Signature.SignatureValue.Value.ToString();
                    }
                }
                else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaV1_2)
                {
                    FattElettr_1_2_1.FatturaElettronicaType fe = (FattElettr_1_2_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_1_2_1.FatturaElettronicaType));

                    //Valida il tracciato Xml
                    ClsXml objXml = new ClsXml();
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!objXml.ValidazioneXml(fileImport, objXml.XsdFatturaElettronica_v1_2_1, ref esitoValidazione))
                        {
                            ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRORI_VALIDAZIONE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, new string[] { esitoValidazione });
                            return;
                        }
                    }
                    try
                    {
                        fe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch
                    {
                        //Non ho trovato l'informazione richiesta nel nodo Data o TipoDocumento o Numero
                        esitoValidazione += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ELEMENTS_DOCUMENT_INFO_NOT_FOUND);
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(esitoValidazione, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnValorizzaAttributi_FE_Click");
                        return;
                    }

                    //Verificaq validità firma
                    if (fe != null && fe.Signature != null && fe.Signature.SignatureValue != null)
                    {
                        String valoreFirma = fe.Signature.SignatureValue.Value.ToString();
                    }
                }
                //NUOVA FATT. SEMPLIFICATA 1.0.1
                else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaSemplificataV1_0_1)
                {
                    FattElettr_Semplificata_1_0_1.FatturaElettronicaType fe = (FattElettr_Semplificata_1_0_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType));

                    //Valida il tracciato Xml
                    ClsXml objXml = new ClsXml();
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!objXml.ValidazioneXml(fileImport, objXml.XsdFatturaElettronica_FSM10, ref esitoValidazione))
                        {
                            ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRORI_VALIDAZIONE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, new string[] { esitoValidazione });
                            return;
                        }
                    }
                    try
                    {
                        fe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch
                    {
                        //Non ho trovato l'informazione richiesta nel nodo Data o TipoDocumento o Numero
                        esitoValidazione += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ELEMENTS_DOCUMENT_INFO_NOT_FOUND);
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(esitoValidazione, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnValorizzaAttributi_FE_Click");
                        return;
                    }

                    //Verificaq validità firma
                    if (fe != null && fe.Signature != null && fe.Signature.SignatureValue != null)
                    {
                        String valoreFirma = fe.Signature.SignatureValue.Value.ToString();
                    }
                }

                string esito = "";
                DateTime dataDoc = new DateTime();
                string strTipoDocumento = ""; string strNumeroDocumento = ""; string P_IvaStr = ""; string CFStr = "";
                string strCredenzialiUso = "";

                // The version enum's name is passed as text. A failure is reported only when it
                // comes with a message; a failure with an empty esito stays silent.
                if (!docCorrente.ValorizzaAttributiFEdaFile(versione.ToString(), fileImport, false, ref dataDoc, ref strTipoDocumento, ref strNumeroDocumento, ref P_IvaStr, ref CFStr, ref strCredenzialiUso, ref esito))
                {
                    if (!String.IsNullOrEmpty(esito))
                    {
                        ClsException.GestException(esito, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnValorizzaAttributi_FE_Click");
                    }
                }

                // Refreshes the attributes control in every case that reaches this point,
                // including after a failed fill.
                ucAttributiDocumento.RefreshDati(docCorrente.ValoriCorpo);
            }
            catch
            {
                // Any exception ends the method without a message; only the cursor is restored.
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the viewing-rights assignment form. For a saved document (non-zero id), this is
        /// allowed only on its latest revision; an unknown or false answer shows an information
        /// message instead. For a new document (id 0), pending assignments are kept in
        /// objUtentiDocumenti and passed to the form. A null id does nothing.
        /// </summary>
        private void btnDocumentiInVisione_Click(object sender, EventArgs e)
        {
            if (docCorrente == null)
            {
                return;
            }

            if (docCorrente.IdDocumento.HasValue)
            {
                if (docCorrente.IdDocumento.Value != 0)
                {
                    //verifico se è ultima revisione
                    if (!docCorrente.IsUltimaRevisione().HasValue)
                    {
                        ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DOC_NO_VISIBLE_VISUALIZZA, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                        return;
                    }
                    if (!docCorrente.IsUltimaRevisione().Value)
                    {
                        ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DOC_NO_VISIBLE_VISUALIZZA, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                        return;
                    }
                    using (frmAssegnaDocumentiVisione objFrm = new frmAssegnaDocumentiVisione(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value))
                    {
                        objFrm.ShowDialog();
                    }
                }
                else
                {
                    // The pending collection is kept only if every entry belongs to the current
                    // company, this category and IdCampo 0. At the first entry that does not
                    // match, it is replaced with an empty collection. This stops assignments made
                    // for another new document from carrying over.
                    if (objUtentiDocumenti == null)
                    {
                        objUtentiDocumenti = new ClsDocumentiVisione_Collection();
                    }
                    else
                    {
                        foreach (ClsDocumentiVisione clsDocs in objUtentiDocumenti)
                        {
                            if (clsDocs.CodiceDitta == ClsFramework.CodiceDitta && clsDocs.CodiceCategoria == docCorrente.IdCategoria.Value && clsDocs.IdCampo == docCorrente.IdDocumento.Value)
                            {
                                continue;
                            }
                            else
                            {
                                objUtentiDocumenti = new ClsDocumentiVisione_Collection();
                                break;
                            }
                        }
                    }
                    using (frmAssegnaDocumentiVisione objFrm = new frmAssegnaDocumentiVisione(objUtentiDocumenti, docCorrente))
                    {
                        objFrm.ShowDialog();
                    }
                }
            }
        }

        #region Private Metodi

        /// <summary>
        /// Delegates the update of passive electronic invoice attributes from notifications to
        /// AggiornaAttributiFENotifichePassive.
        /// </summary>
        private void btnAggiornaAttributixNotificheFEPassive_Click(object sender, EventArgs e)
        {
            AggiornaAttributiFENotifichePassive();
        }

        /// <summary>
        /// Lists the attachments of the current electronic invoice (active, passive or bus). It
        /// downloads the stored file first and stops if no download path results. It then picks the
        /// serialization types by version; here FatturaV1_2 and FatturaV1_2_3 share the
        /// FattElettr_1_2_1 types. Only the first invoice body is read. The attachments form opens
        /// only when at least one attachment is found; otherwise nothing is shown.
        /// </summary>
        private void btnVisualizzaAllegati_FE_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ClsAllegatiFe_Collection _collection = new ClsAllegatiFe_Collection();
                if (docCorrente != null)
                {
                    if (docCorrente.IsFE || docCorrente.IsFEPassiva || docCorrente.IsFEBus)
                    {
                        //Recupero il file xml
                        docCorrente.DowloadFile();
                        if (string.IsNullOrEmpty(docCorrente.PathCompletoFileDowload))
                        {
                            return;
                        }

                        string fileImport = "";
                        if (!GetFileXmlImportSerializzabile(ref fileImport))
                        {
                            return;
                        }

                        Utility.ClsVersione.VersioneFatturaElettronica versione = Utility.ClsVersione.VersioneFatturaElettronica.NonConpatibile;
                        if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(fileImport, out versione))
                        {
                            ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.INCOMPATTIBILE_FATT_ELETT_VERSION, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                            return;
                        }

                        //Carico il file xml nel corretto oggetto di serializzazione
                        if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaV1_1)
                        {
                            FattElettr_1_1.FatturaElettronicaType fatturaXml = (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_1_1.FatturaElettronicaType));

                            if (fatturaXml.FatturaElettronicaBody[0].Allegati != null && fatturaXml.FatturaElettronicaBody[0].Allegati.Length > 0)
                            {
                                foreach (FattElettr_1_1.AllegatiType objAllegato in fatturaXml.FatturaElettronicaBody[0].Allegati)
                                {
                                    // Each attachment keeps its name, compression algorithm,
                                    // format, description and content, in the order the
                                    // ClsAllegatiFe constructor expects.
                                    ClsAllegatiFe item = new ClsAllegatiFe(objAllegato.NomeAttachment,
                                                                           objAllegato.AlgoritmoCompressione,
                                                                           objAllegato.FormatoAttachment,
                                                                           objAllegato.DescrizioneAttachment,
                                                                           objAllegato.Attachment);
                                    _collection.Add(item);
                                }
                            }
                        }
                        else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaV1_2 || versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaV1_2_3)
                        {
                            FattElettr_1_2_1.FatturaElettronicaType fatturaXml = (FattElettr_1_2_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_1_2_1.FatturaElettronicaType));

                            if (fatturaXml.FatturaElettronicaBody[0].Allegati != null && fatturaXml.FatturaElettronicaBody[0].Allegati.Length > 0)
                            {
                                foreach (FattElettr_1_2_1.AllegatiType objAllegato in fatturaXml.FatturaElettronicaBody[0].Allegati)
                                {
                                    ClsAllegatiFe item = new ClsAllegatiFe(objAllegato.NomeAttachment,
                                                                           objAllegato.AlgoritmoCompressione,
                                                                           objAllegato.FormatoAttachment,
                                                                           objAllegato.DescrizioneAttachment,
                                                                           objAllegato.Attachment);
                                    _collection.Add(item);
                                }
                            }
                        }
                        //NUOVA FATT. SEMPLIFICATA 1.0.1
                        else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.FatturaSemplificataV1_0_1)
                        {
                            FattElettr_Semplificata_1_0_1.FatturaElettronicaType fatturaXml = (FattElettr_Semplificata_1_0_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileImport, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType));

                            if (fatturaXml.FatturaElettronicaBody[0].Allegati != null && fatturaXml.FatturaElettronicaBody[0].Allegati.Length > 0)
                            {
                                foreach (FattElettr_Semplificata_1_0_1.AllegatiType objAllegato in fatturaXml.FatturaElettronicaBody[0].Allegati)
                                {
                                    ClsAllegatiFe item = new ClsAllegatiFe(objAllegato.NomeAttachment,
                                                                           objAllegato.AlgoritmoCompressione,
                                                                           objAllegato.FormatoAttachment,
                                                                           objAllegato.DescrizioneAttachment,
                                                                           objAllegato.Attachment);
                                    _collection.Add(item);
                                }
                            }
                        }

                        if (_collection.Count > 0)
                        {
                            frm_FE_VisualizzaAllegati frm = new frm_FE_VisualizzaAllegati(_collection);
                            frm.ShowDialog();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnVisualizzaAllegati_FE_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the expanded multi-file association view for the current document. Two conditions
        /// must hold: the document's category has at least one base table that can be associated,
        /// and the document already has an association. Each missing condition raises its own
        /// warning. The MDI parent is passed only if it is the framework's form type; otherwise the
        /// cast yields null.
        /// </summary>
        private void btnVisualizzaAssociazioneMultipla_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                if (docCorrente.IdCategoria.HasValue)
                {
                    if (ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value).Count == 0)
                    {
                        // The warning names the category by looking up its description from the
                        // id.
                        ClsException.GestException("Non ci sono tabelle base associate alla categoria: '" + Lanveren.BusinessObject.GestoreFramework.ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "btnVisualizzaAssociazioneMultipla_Click");
                        return;
                    }

                    if (docCorrente.AssociazioneMultifile == null)
                    {
                        ClsException.GestException("Documento non associato a nessun record di tabelle multifile.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "btnVisualizzaAssociazioneMultipla_Click");
                        return;
                    }
                    using (frmAssociazioneMultiplaEspansa objFrm = new frmAssociazioneMultiplaEspansa(docCorrente, this.MdiParent as Lanveren.BusinessObject.Utilities.VELTADEX_RadForm, bSdk, true))
                    {
                        objFrm.ShowDialog();
                    }
                }
            }
        }
        #endregion
    }
}
