/*
 * Handles the viewer form's startup, its closing and the switching of the category combo. LoadForm
 * picks a loading path from the form's mode flags: duplicating an existing document, an
 * electronic-invoice XML document, the standard path with optional mail import, or the SDK path.
 * Each path fills the category combo and then either starts inserting a new document or shows the
 * documents of the chosen category. Changing the combo's selection runs CaricaCategoria, which is
 * gated by the shared bRefreshCombo flag so that rebinding the combo's data source does not reload
 * documents. The buttons move the form between search, insertion and edit modes through
 * bInModifica, and closing the form saves the layout in rec before releasing the hosted user
 * controls.
 */
using Lanveren.BusinessObject.GestoreFiles;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI.Data;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{

    public partial class frm_Visualizzatore : VELTADEX_RadForm
    {

        #region EVENTI SU BOTTONI E MODIFICHE SU CONTROLLI CHE FANNO PARTIRE METODI
        /// <summary>
        /// On close, this first deletes the temporary duplication copy, then saves layout
        /// preferences and raises currentFormClose, and at the end releases the hosted controls
        /// whatever happened before.
        /// </summary>
        private void frm_Visualizzatore_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (bCallByDuplica)
            {
                // Once LoadDaDuplica has run, PathCompletoFileDowload points to the _DocDuplicare
                // copy, so this deletes that copy and not the source file.
                if (docDaDuplicare != null && ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload))
                {
                    ClsGestoreFiles.DeleteFile(docDaDuplicare.PathCompletoFileDowload);
                }

                if (docDaDuplicare != null)
                    docDaDuplicare = null;
            }

            try
            {
                // Layout is not saved during a duplication session or when rec is missing.
                if (rec != null && !bCallByDuplica)
                {
                    // The window rectangle is saved only when the form was opened by the SDK or
                    // from fascicoli. RestoreBounds is used when the form is not in the Normal
                    // state, so a maximized form still stores its last windowed size and position.
                    if (bSdk || CallByFascicoli)
                    {
                        System.Drawing.Rectangle rBounds = WindowState == FormWindowState.Normal ? Bounds : RestoreBounds;
                        rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE", rBounds.Width, rBounds.Height, rBounds.X, rBounds.Y);
                    }

                    // An auto-hidden attributes panel has no meaningful size, so a fixed 150 x 150
                    // is stored instead of toolTabStrip4's absolute size.
                    if (twCategoria.DockState == DockState.AutoHide)
                    {
                        rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", 150, 150);
                    }
                    else
                    {
                        rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", toolTabStrip4.SizeInfo.AbsoluteSize.Width, toolTabStrip4.SizeInfo.AbsoluteSize.Height);
                    }

                    // The maximized state is stored under its own key as 1,1, and the normal or
                    // minimized state as 0,0.
                    if (this.WindowState == FormWindowState.Maximized)
                    {
                        rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", 1, 1);
                    }
                    else
                    {
                        rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", 0, 0);
                    }
                }
                // The close notification is inside the try, so an exception while saving
                // preferences skips it. Any exception is absorbed by the catch and disposal still
                // runs.
                currentFormClose?.Invoke(this, new EventArgs());
            }
            catch
            {

            }
            finally
            {

            // Order here: release the document objects, unhook the event handlers so the disposed
            // controls no longer call back into this form, then dispose each control and null its
            // field so a second pass does nothing.
            if (ucVisualizzatore != null)
                ucVisualizzatore.DisposeOggetti();


                    if(ucVisualizzatore!=null)
                        ucVisualizzatore.currentDocDeleded -= ucVisualizzatore_currentDocDeleded;

                    ucVisualizzatore?.Dispose();
                    ucVisualizzatore = null;

                    ucAttributiDocumento?.Dispose();
                    ucAttributiDocumento = null;

                    if (ucFascicoli != null)
                        ucFascicoli.currentFascicoloChanged -= ucFascicoli_currentFascicoloChanged;

                    ucFascicoli?.Dispose();
                    ucFascicoli = null;

                    ucLotti?.Dispose();
                    ucLotti = null;

                    docSDK?.Dispose();
                    docSDK = null;
                    rec = null;
                    // The filter form, if still open, is disposed together with the form.
                    frmFiltroAttivo?.Dispose();
                    frmFiltroAttivo = null;
                }
        }
        #endregion



        #region EVENTI SU LOAD FORM
        /// <summary>
        /// Duplication runs first because it rewrites docDaDuplicare's paths and, under bSdk, sets
        /// the docSDK that LoadSDK then uses. After that only one branch runs, and the electronic
        /// invoice takes priority over both the SDK path and the standard path.
        /// </summary>
        private void LoadForm()
        {
            // Shows 0 as the document total when the label is still empty, except when the form
            // was opened from lotti.
            if (!CallByLotti && string.IsNullOrEmpty(lblTotDocumenti.Text))
            {
                lblTotDocumenti.Text = "0";
            }

            // Concurrency parameters are read before any loading branch, because edit mode depends
            // on them.
            LetturaParametriConcorrenza();

            if (bCallByDuplica)
            {
                LoadDaDuplica();
            }

            if (docFatturaElettronicaXml != null)
            {
                LoadFE();
            }
            else if (bSdk == false)
            {
                LoadBF();
                LoadOutlook();
            }
            else
            {
                LoadSDK();
                if (!string.IsNullOrEmpty(Id_Msg_out))
                {
                    // SDK sessions with a message id also load the mail folder, but they skip the
                    // default-category lookup that LoadOutlook performs.
                    ImpostaPathOutlook();
                }
            }
        }
        /// <summary>
        /// Prepares a copy of a stored document so it can be saved as a new one. It makes sure the
        /// file is local, copies it next to itself with a _DocDuplicare suffix, and points the
        /// document at the copy with IdDocumento 0. Example: folder\Fattura.pdf becomes
        /// folder\Fattura_DocDuplicare.pdf.
        /// </summary>
        private void LoadDaDuplica()
        {
            bool bCancellazioneFile = false;

            // When the file is not already on disk it is downloaded, and that download is marked
            // for deletion after copying, since only the copy is kept.
            if (!ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload))
            {
                docDaDuplicare.DowloadFile();
                bCancellazioneFile = true;

                // If the download still produced no file, the missing-file error is built with the
                // path and the form closes; the remaining steps are skipped.
                if (!ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload))
                {
                    clsErrori.GetErrorDescription(enumErrore.NonEsisteFile, new string[] { docDaDuplicare.PathCompletoFileDowload });
                    Close();
                    return;
                }
            }

            string pathDocDaDuplicare = "";
            pathDocDaDuplicare = Path.GetDirectoryName(docDaDuplicare.PathCompletoFileDowload) + "\\" + Path.GetFileNameWithoutExtension(docDaDuplicare.PathCompletoFileDowload) + "_DocDuplicare" + Path.GetExtension(docDaDuplicare.PathCompletoFileDowload);

            // An older copy with the same name is removed first, so CopiaFile always writes a
            // fresh one.
            if (ClsGestoreFiles.EsistenzaFile(pathDocDaDuplicare))
            {
                ClsGestoreFiles.DeleteFile(pathDocDaDuplicare);
            }

            ClsGestoreFiles.CopiaFile(docDaDuplicare.PathCompletoFileDowload, pathDocDaDuplicare, TipoImpersonator.Tutto);

            if (bCancellazioneFile)
            {
                ClsGestoreFiles.DeleteFile(docDaDuplicare.PathCompletoFileDowload);
            }

            // IdDocumento 0 makes CaricaCategoria treat this as a pending new document.
            // MantieniFileOriginale keeps the copied file in place.
            docDaDuplicare.IsFromDuplicazione = true;
            docDaDuplicare.IdDocumento = 0;
            docDaDuplicare.PathCompletoFileDowload = pathDocDaDuplicare;
            docDaDuplicare.PathCompletoFile = pathDocDaDuplicare;
            docDaDuplicare.MantieniFileOriginale = true;

            // In SDK mode the copy becomes docSDK, so LoadSDK goes straight into insertion.
            if (bSdk)
            {
                docSDK = docDaDuplicare;
            }
        }
        /// <summary>
        /// Acts only when a message id is set. A category forced by the XML attributes wins if
        /// assigning it to the combo does not throw. Otherwise the default category mapped to the
        /// message type is selected when it is above zero. Errors while choosing the category are
        /// ignored, so the mail folder still loads.
        /// </summary>
        private void LoadOutlook()
        {
            if (!string.IsNullOrEmpty(Id_Msg_out))
            {
                try
                {
                    int categoria = 0;
                    if (objOutlook != null)
                    {
                        bool categoriaForzata = false;
                        if (ForzaCategoriaOutlookAttributiXML)
                        {
                            try
                            {
                                cmbCambiaCategoria.SelectedValue = codiceCategoriaOutlookAttributiXML;
                                categoriaForzata = true;
                            }
                            catch (Exception)
                            {
                            }
                        }
                        if (!categoriaForzata)
                        {
                            // A null result leaves categoria at 0, and then no category is
                            // selected.
                            int? IdCategoriaDefaultByTipo = ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOutlook.Tipo);

                            if (IdCategoriaDefaultByTipo != null)
                                categoria = IdCategoriaDefaultByTipo.Value;

                            if (categoria > 0)
                            {
                                cmbCambiaCategoria.SelectedValue = categoria;
                            }
                        }
                    }
                }
                catch
                {

                }

                ImpostaPathOutlook();
            }
        }
        /// <summary>
        /// Looks for the message's folder under the application path, as
        /// LOG_EMAIL\&lt;Id_Msg_out&gt;, and falls back to PathOutlook when that folder does not
        /// exist.
        /// </summary>
        private void ImpostaPathOutlook()
        {
            string PathLogOutlook = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
            PathLogOutlook = Path.Combine(PathLogOutlook, Id_Msg_out);

            if (!Directory.Exists(PathLogOutlook))
            {
                PathLogOutlook = PathOutlook;
            }


            // The folder becomes SelectedFolder and its first document is shown only when loading
            // reports success. The attributes are kept and the list view is refreshed in either
            // case.
            if (CaricaDocumentiDaPath(PathLogOutlook))
            {
                SelectedFolder = PathLogOutlook;
                CaricaPrimoDocumento();
            }

            ucAttributiDocumento.MantieniAttributi();

            CaricaListView();
        }
        /// <summary>
        /// Limits the combo to the invoice's single category, so IdCategoria must have a value. A
        /// new invoice (IdDocumento 0) shows its prepared attribute values for entry, and allows a
        /// protocol change if the document permits it. An existing invoice is opened in edit mode
        /// through CaricaDocumento.
        /// </summary>
        private void LoadFE()
        {
            if (docFatturaElettronicaXml != null)
            {
                List<int> lstCategorie = new List<int>();
                lstCategorie.Add(docFatturaElettronicaXml.IdCategoria.Value);
                docCorrente = new ClsDocumento(this);
                docCorrente = docFatturaElettronicaXml;
                LoadComboCategoriaSDK(lstCategorie);
                if (docCorrente.IdDocumento != null && docCorrente.IdDocumento == 0)
                {
                    docCorrente = docFatturaElettronicaXml;
                    bool bCambiaProtocollo = (docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0);
                    ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, bCambiaProtocollo);
                }
                else
                {
                    bInModifica = true;
                    CaricaDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, 0);
                    AbilitazionePulsanti();
                    return;
                }
            }
        }
        /// <summary>
        /// With the insertion view active, the combo gets the allowed categories when a list was
        /// given, and otherwise the writable categories. A blank document with IdDocumento 0 then
        /// starts insertion. Without the insertion view, only the button states are refreshed.
        /// </summary>
        private void LoadBF()
        {
            if (AttivaVisualizzazioneInserimento)
            {
                if (categorieAmmesseIndicizzazione != null)
                {
                    LoadComboCategoriaSDK(categorieAmmesseIndicizzazione, false);
                }
                else
                {
                    LoadComboCategoria(AttivaVisualizzazioneInserimento);
                }

                docCorrente = new ClsDocumento(this);
                docCorrente.IdDocumento = 0;
                Inserimento();
            }
            else
            {
                AbilitazionePulsanti();
            }
        }
        /// <summary>
        /// Builds the combo's category list from one of three sources. It then starts insertion
        /// when a single SDK document is present, and otherwise loads the selected category's
        /// documents in view mode.
        /// </summary>
        private void LoadSDK()
        {
            string CampoIdInterno = string.Empty;
            string ValoreIdInterno = string.Empty;

            List<int> lstCategorie = new List<int>();
            if (docSDK != null)
            {
                // For a non-XML save, the categories come from the saving bus. CategoriaOutlook is
                // added only when it is positive and not already listed, so it never appears
                // twice.
                if (docSDK.BusSalvataggio.FromXml == false)
                {
                    lstCategorie = docSDK.BusSalvataggio.GetCategorieArchiviazione(out CampoIdInterno, out ValoreIdInterno, false, false, false);
                    if (CategoriaOutlook > 0 && !lstCategorie.Contains(CategoriaOutlook))
                        lstCategorie.Add(CategoriaOutlook);
                }
                else
                {
                    // For an XML save, the dictionary keys are the category codes. The first key
                    // in enumeration order becomes the document's category, and docSDK becomes the
                    // current document.
                    Dictionary<Int32, string> lstComposizioneFascicoloCategoria = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(docSDK.BusSalvataggio.CodiceOggetto, docSDK.BusSalvataggio.TipoOggetto);
                    lstCategorie = new List<int>();
                    if (lstComposizioneFascicoloCategoria != null)
                    {
                        foreach (KeyValuePair<Int32, string> compo in lstComposizioneFascicoloCategoria)
                        {
                            lstCategorie.Add(compo.Key);
                        }
                    }

                    if (lstCategorie != null && lstCategorie.Count > 0)
                    {
                        docSDK.IdCategoria = lstCategorie.First();
                    }
                    docCorrente = docSDK;
                }
            }
            else if (listaDocumentiSDK != null)
            {
                // With no single document, the keys of listaDocumentiSDK supply the categories.
                lstCategorie = new List<int>(listaDocumentiSDK.Keys);
            }

            // Duplication replaces any list built above with every visible category, ordered by
            // description and with no parent filter.
            if (bCallByDuplica)
            {
                string propertyName = "Descrizione";
                bool visibileFascicolo = true;
                int? IdCategoriaPadre = null;
                List<TestaCategoria> testate = ClsCategoria.GetTestateVisibiliOrderBy(propertyName, visibileFascicolo, IdCategoriaPadre);
                lstCategorie = new List<int>();
                foreach (TestaCategoria singola in testate)
                {
                    lstCategorie.Add(singola.Codice.Value);
                }
            }

            // The combo is filled before Inserimento or CaricaCategoria runs, because both read
            // its selection.
            LoadComboCategoriaSDK(lstCategorie, false);
            if (docSDK != null)
            {
                Inserimento();
            }
            else
            {
                CaricaCategoria();
                bInModifica = false;
                AbilitazionePulsanti();
            }
        }
        /// <summary>
        /// Rebinds the combo to the visible categories ordered by description, limited to writable
        /// ones when bScrittura is true. bRefreshCombo is false during the rebinding, so selection
        /// events raised by the DataSource change do not reload anything. Index -1 leaves no
        /// category selected. If anything throws, the error is logged, false is returned and
        /// bRefreshCombo stays false.
        /// </summary>
        private bool LoadComboCategoria(bool bScrittura)
        {
            try
            {
                bRefreshCombo = false;
                TestaCategoria testata = new TestaCategoria(this);

                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";

                string propertyName = "Descrizione";

                List<TestaCategoria> testate = ClsCategoria.GetTestateVisibiliOrderBy(propertyName, bScrittura);
                cmbCambiaCategoria.DataSource = ClsCategoria.ControllaCategorie(testate);
                cmbCambiaCategoria.SelectedIndex = -1;
                bRefreshCombo = true;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadComboCategoria");
            }

            return false;
        }
        #endregion

        #region EVENTI SU COMBO CAMBIA CATEGORIA

        #region EVENTI SU COMBO CAMBIA CATEGORIA
        /// <summary>
        /// When the user switches category while editing in the standard view, a yes/no message is
        /// shown first. No cancels the switch. Yes runs the cancel-edit handler, so the edit is
        /// dropped before the new category loads. The check is skipped during rebinding, when
        /// bRefreshCombo is false.
        /// </summary>
        private void cmbCambiaCategoria_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (bInModifica && !bSdk && !AttivaVisualizzazioneInserimento && bRefreshCombo)
                {
                    if (ClsMessaggioCustom.show(enumErrore.UtenteNonInseritoInMappatura, MessageBoxButtonsBF.YesNo) == DialogResultBF.NO)
                    {
                        e.Cancel = true;
                        return;
                    }
                    btnAnnulla_Click(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "cmbCambiaCategoria_SelectedIndexChanging");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        /// <summary>
        /// After multiple search, if the current list differs in size from the search results, it
        /// is rebuilt from them. Each category change therefore starts from the full result set.
        /// The category is then loaded and the viewer's zoom toolbar is reset.
        /// </summary>
        private void cmbCambiaCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (bRicercaMultipla && listaDocumentiByRicercaMultipla != null && listaDocumentiByRicercaMultipla.Count > 0 && listaDocumenti != null && listaDocumenti.Count != listaDocumentiByRicercaMultipla.Count)
                {
                    listaDocumenti = new List<Documento>();
                    foreach (Documento doc in listaDocumentiByRicercaMultipla)
                    {
                        listaDocumenti.Add(doc);
                    }
                }
                CaricaCategoria();
                ucVisualizzatore?.InizializzaFattoreZoomToolbarVintaSoft();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "cmbCambiaCategoria_SelectedIndexChanged");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region CARICAMENTO CATEGORIA
        /// <summary>
        /// Does nothing while the combo is being rebound. Any open filter form is closed and the
        /// current filters are cleared, because they belong to the previous category.
        /// </summary>
        private void CaricaCategoria()
        {
            if (bRefreshCombo == false)
                return;
            try
            {
                if (frmFiltroAttivo != null)
                {
                    frmFiltroAttivo.Close();
                    frmFiltroAttivo = null;
                }
                lstFiltriDocCorrente = null;

                // A pending new document in any of these four cases (SDK document, edit on
                // IdDocumento 0, new invoice, insertion view with IdDocumento 0) restarts
                // insertion in the new category instead of listing documents.
                if ((bSdk && docSDK != null) || (bInModifica && docCorrente != null && docCorrente.IdDocumento == 0) || (docFatturaElettronicaXml != null && docFatturaElettronicaXml.IdDocumento == 0) || (AttivaVisualizzazioneInserimento && docCorrente != null && docCorrente.IdDocumento == 0))
                {
                    Inserimento(false, -1);

                }
                else
                {
                    CaricaDocumenti();

                    // Post-load actions run only in plain browsing with a category selected and at
                    // least one document listed. Per-company, per-user parameters set to S, with
                    // case and spaces ignored, open the last inserted document and/or show the
                    // filter form automatically.
                    if (btnFiltraDocumenti.Enabled && !bSdk && !bInModifica && !bSdk && cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1 && listaDocumenti != null && listaDocumenti.Count > 0)
                    {
                        string VALORE = "";
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.DOCUMENTI_VIEW_LISTA_ULTIMOINSERITO, ClsFramework.CodiceDitta, ClsFramework.Login, out VALORE))
                        {
                            if (VALORE.Trim().ToUpper() == "S")
                            {
                                CaricaUltimoDocumento();
                            }
                        }
                        VALORE = "";
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.DOCUMENTI_VIEW_FILTRO_AUTOMATICO, ClsFramework.CodiceDitta, ClsFramework.Login, out VALORE))
                        {
                            if (VALORE.Trim().ToUpper() == "S")
                            {
                                VisualizzaFiltroDocumenti();
                            }
                        }

                    }
                }



            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaCategoria");
            }
        }
        #endregion

        #region EVENTI SU CLICK SUI PULSANTI
        /// <summary>
        /// A category must be selected. The missing-selection error is not shown when the insertion
        /// view is active. Write access is checked by asking for writable visible categories with
        /// that code, and an empty result stops with a permission error.
        /// </summary>
        private void btnInserimento_Click(object sender, EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    if (!AttivaVisualizzazioneInserimento)
                    {
                        ClsException.GestException(enumErrore.ErroreSelezioneCategoria, enumErrorType.ERRORE);
                    }
                    return;
                }

                string IdCategoria = cmbCambiaCategoria.SelectedValue.ToString();
                int result = 0;

                // A value that does not parse leaves result at 0.
                Int32.TryParse(IdCategoria, out result);

                if (ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, result).Count == 0)
                {
                    ClsException.GestException(enumErrore.SenzaPermessoInserimentoCategorie, enumErrorType.ERRORE);
                    return;
                }


                // The combo is rebound to writable categories and the same code is selected again
                // while bRefreshCombo is false, so no reload happens. The folder file list and the
                // status strip are then cleared before insertion starts.
                bRefreshCombo = false;
                List<TestaCategoria> testate = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true);
                cmbCambiaCategoria.DataSource = ClsCategoria.ControllaCategorie(testate);

                cmbCambiaCategoria.SelectedValue = int.Parse(IdCategoria);
                bRefreshCombo = true;

                ElencoFilesCartella = null;
                ucVisualizzatore.ResetStatusStripLabelInfo();

                Inserimento();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnInserimento_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Returns to search: rebinds the combo to every visible category, not only writable ones,
        /// selects the current code again, then calls AccediRicerca.
        /// </summary>
        private void btnRicercaModifica_Click(object sender, EventArgs e)
        {
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                ClsException.GestException(enumErrore.ErroreSelezioneCategoria, enumErrorType.ERRORE);
                return;
            }

            string IdCategoria = "";
            IdCategoria = cmbCambiaCategoria.SelectedValue.ToString();
            bRefreshCombo = false;


            List<TestaCategoria> testate = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false);
            cmbCambiaCategoria.DataSource = ClsCategoria.ControllaCategorie(testate);
            cmbCambiaCategoria.DisplayMember = "Descrizione";
            cmbCambiaCategoria.ValueMember = "Codice";


            // The insertion flag is forced to true only while the selection is restored, then set
            // back to its earlier value. With bRefreshCombo false, the changing handler asks
            // nothing and CaricaCategoria returns at once.
            bool bAttivaIns = AttivaVisualizzazioneInserimento;
            AttivaVisualizzazioneInserimento = true;

            cmbCambiaCategoria.SelectedValue = int.Parse(IdCategoria);
            bRefreshCombo = true;
            AttivaVisualizzazioneInserimento = bAttivaIns;

            AccediRicerca();

        }
        /// <summary>
        /// Enters edit mode on the current document after two checks: its permission must be
        /// Modifica, and a stored document's 'Ultima Revisione' attribute must not be N. The viewer
        /// and the attributes panel then switch to edit, the user's source folder fills the search
        /// box, InserisciConcorrenzadb runs, and that folder's files are loaded.
        /// </summary>
        private void btnEntraModifica_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente != null)
                {
                    if (docCorrente.PermessoDoc != ClsStrutture.enumPermessi.Modifica)
                    {
                        ClsException.GestException(enumErrore.SenzaPermessoModifica, enumErrorType.ATTENZIONE);
                        return;
                    }

                    if (docCorrente != null && docCorrente.ValoriCorpo != null && docCorrente.IdDocumento > 0)
                    {
                        if (docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "N")
                        {
                            ClsException.GestException(enumErrore.NonEUltimaRevisione, enumErrorType.ATTENZIONE);
                            return;
                        }
                    }

                    bInModifica = true;
                    bool bCambiaProtocollo = (docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0);
                    // Key fields and protocol change are offered only for a document not yet
                    // stored (IdDocumento 0).
                    bool bVisualizzaCampiChiave = (docCorrente.IdDocumento == 0);
                    ucVisualizzatore.SetToolbarPdf(bInModifica);
                    ucVisualizzatore.IsDocModifica = bInModifica;
                    ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, bCambiaProtocollo, bVisualizzaCampiChiave);

                    ClsUtenti utente = new ClsUtenti();
                    if (utente.GetUtente(ClsFramework.Login, out utente))
                    {
                        txtRicerca.Text = utente.CartellaSorgente;
                    }

                    // For a signed document the source folder is cleared, so no files are offered
                    // for loading.
                    if (bInModifica && docCorrente != null && docCorrente.IsFirmato)
                    {
                        txtRicerca.Text = "";
                        ElencoFilesCartella = null;
                    }
                    InserisciConcorrenzadb();
                    AbilitazionePulsanti();
                    if (CaricaDocumentiDaPath(txtRicerca.Text))
                    {
                        SelectedFolder = txtRicerca.Text;
                        AbilitaWatermark();

                        CaricaListView();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEntraModifica_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Acts only in edit mode. It keeps the document's original file, returns to search, undoes
        /// the check-out extraction when that module is on and the file is locked, hides the files
        /// panel, and hides the attributes panel too if the user had it hidden.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (bInModifica)
                {
                    if (docCorrente != null)
                    {
                        docCorrente.MantieniFileOriginale = true;
                    }

                    AccediRicerca();

                    if (IsModuloCheckInOutAbilitato && docCorrente != null && docCorrente.IsLockFileEstratto)
                    {
                        btnAnnullaEstrazioneFile_Click(this, new System.EventArgs());
                    }

                    twDocumentiCaricare.DockState = DockState.AutoHide;
                    if (isPanelAttributiHide)
                    {
                        twCategoria.DockState = DockState.AutoHide;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAnnulla_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region SEZIONE RELATIVA A VISUALIZZAZIONE FILTRO
        /// <summary>
        /// Clears the reference when the filter form closes itself, so CaricaCategoria and the
        /// cancel-filters button do not try to close it again.
        /// </summary>
        void frmFiltroAttivo_onClosedForm(object sender, EventArgs e)
        {
            frmFiltroAttivo = null;
        }

        private void btnFiltraDocumenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The cancel-filters button is enabled before the filter form opens, so the
                // filters can always be removed.
                btnAnnullaFiltri.Enabled = true;
                VisualizzaFiltroDocumenti();


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFiltraDocumenti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnAnnullaFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Any open filter form is closed before AnnullaFiltri removes the filters it
                // applied.
                if (frmFiltroAttivo != null)
                {
                    frmFiltroAttivo.Close();
                    frmFiltroAttivo = null;
                }

                AnnullaFiltri();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAnnullaFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion


        #endregion
    }
}
