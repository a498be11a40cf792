/*
 * Event handlers for a document search form. Toolbar buttons act on the documents that
 * GetDocumentiSelezionati returns: digital signing, opening the viewer, ZIP export and insertion
 * into the processing batch. Other handlers select or deselect every row in whichever result view
 * is visible, group the results, and drive the category filter panel through FiltroTesto,
 * FiltroCategoria and uC_Filtro. Most handlers set the wait cursor, report any exception through
 * ClsException.GestException and restore the default cursor in finally. The battivaChk flag and
 * the FiltroAutomaticoInRicercaInCategoria parameter decide whether a checkbox change re-runs the
 * category filter right away.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.UI.Docking;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie.Visualizzatore;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaDocumenti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region Eventi Toolbar

        /// <summary>
        /// Pulsante per far partire la firma digitale
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnFirma_Click(object sender, EventArgs e)
        {
            // The wait cursor is set before the try, so the finally resets it on every exit,
            // including the early return when nothing is selected.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                List<Documento> selDocs = GetDocumentiSelezionati();
                // With no selection the error is reported and no dialog opens.
                if (selDocs.Count == 0)
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DocumentoNonSel), enumErrorType.ERRORE, "BtnFirma_Click");
                    return;
                }
                List<Documento> docDaFirmare = new List<Documento>();
                // The signing list is built from documents that have no ClsFE_Consolle record for
                // their category and document id. A document with a record is skipped and listed
                // in msg.
                Lanveren.BusinessObject.GestoreFramework.ClsFE_Consolle clsFE_Consolle = new Lanveren.BusinessObject.GestoreFramework.ClsFE_Consolle();
                string msg = "";
                foreach (Documento doc in selDocs)
                {
                    if (clsFE_Consolle.GetByPkDocumento(doc.idCategoria, doc.idDocumento) == null)
                    {
                        docDaFirmare.Add(doc);
                    }
                    else
                    {
                        msg += "Cod categoria: " + doc.idCategoria.ToString() + " id campo: " + doc.idDocumento.ToString() + System.Environment.NewLine;
                    }
                }
                // The DocConDistintaPec error is reported but does not stop the flow. The signing
                // dialog still opens with only the documents that passed the check, and that list
                // can be empty.
                if (!string.IsNullOrEmpty(msg))
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DocConDistintaPec), enumErrorType.ERRORE, "BtnFirma_Click");
                }
                // The dialog is modal and is disposed explicitly, because a form shown with
                // ShowDialog is not disposed when it closes.
                frm_DigitaSignLogin frm = new frm_DigitaSignLogin(docDaFirmare, false, true);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BtnFirma_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSelezionaTutti_Click(object sender, EventArgs e)
        {
            // Both toolbar buttons share SelezionaDeseleziona. true checks every item and false
            // unchecks every item.
            SelezionaDeseleziona(true);
        }

        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            SelezionaDeseleziona(false);
        }

        /// <summary>
        /// Maps the flag to a ToggleState for the list view and writes the flag itself into the
        /// grid's IsSel cell. Only views that are currently visible are changed, so a hidden view
        /// keeps its previous selection.
        /// </summary>
        private void SelezionaDeseleziona(bool bSel)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ToggleState newToggle = ToggleState.On;
                if (bSel == false)
                {
                    newToggle = ToggleState.Off;
                }
                if (rlwRicercaRet.Visible)
                {
                    if (rlwRicercaRet == null)
                    {
                        return;
                    }
                    if (rlwRicercaRet.Items == null)
                    {
                        return;
                    }
                    foreach (ListViewDataItem currenListViewDataItem in rlwRicercaRet.Items)
                    {
                        currenListViewDataItem.CheckState = newToggle;
                    }
                }
                // The grid stores selection in the boolean IsSel column of each row. The
                // Rows.Count test skips the loop when the grid is empty.
                if (grdRisulati.Visible && grdRisulati.Rows.Count > 0)
                {
                    foreach (GridViewRowInfo rowSelezione in grdRisulati.Rows)
                    {
                        rowSelezione.Cells["IsSel"].Value = bSel;
                    }
                }
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "SelezionaDeseleziona");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante  per aprire il visualizzatore
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnApriVisualizzatore_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                List<Documento> selDocs = GetDocumentiSelezionati();
                if (selDocs.Count == 0)
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DocumentoNonSel), enumErrorType.ERRORE, "btnApriVisualizzatore_Click");
                    return;
                }

                // Groups the selected ids by category for the viewer. For example, documents (cat
                // 5, id 10), (cat 5, id 12) and (cat 7, id 3) give {5: [10, 12], 7: [3]}.
                Dictionary<int, List<int>> DocIds = new Dictionary<int, List<int>>();

                foreach (Documento currentDoc in selDocs)
                {
                    if (!DocIds.ContainsKey(currentDoc.idCategoria))
                    {
                        DocIds.Add(currentDoc.idCategoria, new List<int>());
                    }
                    DocIds[currentDoc.idCategoria].Add(currentDoc.idDocumento);
                }
                frm_Visualizzatore frm_Visualizzatore = new frm_Visualizzatore(DocIds, true);
                // The viewer opens as a non-modal MDI child of this form's ParentForm. It is not
                // disposed here because Show returns at once and the form lives on after the
                // handler ends.
                frm_Visualizzatore.MdiParent = this.ParentForm;
                frm_Visualizzatore.SetText(this);
                frm_Visualizzatore.Show();
                frm_Visualizzatore.Select();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnApriVisualizzatore_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante per far partire il wizard della esportazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnExport_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Verifico che ci sia almeno una riga della griglia selezionata
                List<Documento> selDocs = GetDocumentiSelezionati();
                if (selDocs.Count == 0)
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DocumentoNonSel), enumErrorType.ERRORE, "BtnExport_Click");
                    return;
                }
                string directorySource = "";
                string directoryDestination = "";
                string messageresult = "";
                string namefileZIP = "";
                string csvSeparator = "";
                string ParametriDocEasy = "";

                // The preliminary checks fill the out values for the "exportFile" context. When
                // they fail, messageresult holds the text shown to the user. Of the outputs, only
                // ParametriDocEasy is used further on.
                if (!Lanveren.BusinessObject.GestoreFramework.ClsZip.ControlliPreliminariZip("exportFile", out directorySource, out directoryDestination, out namefileZIP, out csvSeparator, out ParametriDocEasy, out messageresult))
                {
                    ClsException.GestException(messageresult, enumErrorType.ERRORE, "BtnExport_Click");
                    return;
                }
                // Builds the distinct list of categories, so each category's copy permissions are
                // checked only once.
                List<int> catVis = new List<int>();
                foreach (Documento item in selDocs)
                {
                    if (!catVis.Contains(item.idCategoria))
                    {
                        catVis.Add(item.idCategoria);
                    }
                }
                foreach (int cat in catVis)
                {
                    // A category that allows file copy keeps all its documents. Otherwise, with no
                    // extended user/company copy permission, all its documents are dropped. With
                    // that permission, only documents whose PermessoDoc is Scrittura or Modifica
                    // are kept.
                    if (!Lanveren.BusinessObject.GestoreFramework.ClsCategoria.GetCategoriaPErmessiCopiaFile(cat))
                    {
                        if (Lanveren.BusinessObject.GestoreFramework.ClsUtenteVisibilita.GetCategoriaConPermessiEstesiCopiaUtenteDitta(cat) == false)
                        {
                            selDocs.RemoveAll(x => x.idCategoria == cat);
                        }
                        else
                        {
                            // For example, a category holding docs A (Scrittura), B (Lettura) and
                            // C (Modifica) keeps A and C.
                            List<Documento> selDocsDaAggiungere = new List<Documento>();
                            foreach (Documento item in selDocs)
                            {
                                if (item.idCategoria == cat)
                                {
                                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento clsDocumento = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(item.idCategoria, item.idDocumento, false);
                                    if (clsDocumento.PermessoDoc == ClsStrutture.enumPermessi.Scrittura || clsDocumento.PermessoDoc == ClsStrutture.enumPermessi.Modifica)
                                    {
                                        selDocsDaAggiungere.Add(item);
                                    }
                                }
                            }
                            // Kept documents are removed and then appended again, so they move to
                            // the end of selDocs and the original order changes.
                            selDocs.RemoveAll(x => x.idCategoria == cat);
                            foreach (Documento docDaAggiungere in selDocsDaAggiungere)
                            {
                                selDocs.Add(docDaAggiungere);
                            }
                        }
                    }
                }
                // Filtering can empty the list even though the user selected rows. In that case a
                // warning is shown instead of the ZIP form.
                if (selDocs.Count == 0)
                {
                    ClsException.GestException(enumErrore.NessunDocCopiaFisicaFile, enumErrorType.ATTENZIONE);
                    return;
                }

                // The ZIP parameter form receives "exportFile.zip" as the default file name, the
                // ParametriDocEasy returned by the checks and the filtered documents.
                frm_ParametriZip frm_ParametriZip = new frm_ParametriZip("", "", "exportFile.zip", "", ParametriDocEasy, selDocs);
                frm_ParametriZip.ShowDialog();
                frm_ParametriZip.Dispose();

            }
            catch (Exception md)
            {
                ClsException.GestException(md.ToString(), enumErrorType.ERRORE, "BtnExport_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante per inserire la selezione nel lotto elaborazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnInsLotto_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                List<Documento> selDocs = GetDocumentiSelezionati();
                if (selDocs.Count == 0)
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DocumentoNonSel), enumErrorType.ERRORE, "btnInsLotto_Click");
                    return;
                }
                // Builds a text report with one block per selected document. A document that
                // GetDocumentoById does not return is skipped and does not appear in the report.
                string msg = "Elaborazione: " + Environment.NewLine;
                foreach (Documento doc in selDocs)
                {
                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento docToPrint = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                    if (docToPrint != null)
                    {
                        // Documents without permission are only noted. InsertIntoLotto is not
                        // attempted for them.
                        if (docToPrint.PermessoDoc == ClsStrutture.enumPermessi.NoPermessi)
                        {
                            msg += Environment.NewLine;
                            msg += "ID Documento: " + docToPrint.IdDocumento.ToString() + " non visibile all'utente " + Environment.NewLine;
                        }
                        else
                        {
                            string msgInsertIntoLotto = "";
                            msg += Environment.NewLine;
                            msg += "ID Documento: " + docToPrint.IdDocumento.ToString() + Environment.NewLine;
                            // On failure the message from InsertIntoLotto is appended. On success
                            // a fixed text is appended, and that text has no trailing newline.
                            if (!docToPrint.InsertIntoLotto(out msgInsertIntoLotto))
                            {
                                msg += msgInsertIntoLotto + Environment.NewLine;
                            }
                            else
                            {
                                msg += "Inserimento completato";
                            }
                        }
                    }
                }
                // The report is written through CustomLog, and the log file it writes to is then
                // shown in a modal viewer that is disposed afterwards.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CustomLog(msg, true);
                frm_VisualizzaFile frm_VisualizzaFile = new frm_VisualizzaFile(Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetLogFilePath());
                frm_VisualizzaFile.ShowDialog();
                frm_VisualizzaFile.Dispose();
            }
            catch (Exception k)
            {
                ClsException.GestException(k.ToString(), enumErrorType.ERRORE, "btnInsLotto_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Eventi Bottoni
        /// <summary>
        /// Pulsante cerca
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCerca_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The text search runs through FiltroTesto under the shared cursor and error
                // handling.
                FiltroTesto();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnCerca_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante per far vedere i filtri
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Shows the filter tool window, docks it and gives it focus. btnRimuoviFiltri
                // reverses this by setting AutoHide.
                twRicercaCategoria.Show();
                twRicercaCategoria.DockState = DockState.Docked;
                twRicercaCategoria.Select();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante per rimuovere i filtri
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRimuoviFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Collapses the filter panel and clears the dynamic field values. The checkbox
                // filters are not touched here.
                twRicercaCategoria.DockState = DockState.AutoHide;
                uC_Filtro.ResetCampi();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnRimuoviFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnFiltriApplicaFiltro_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                FiltroCategoria();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnFiltriApplicaFiltro_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnFiltriAnnullaFiltro_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Clears both the checkbox filters and the field values. The results are
                // re-filtered only when the automatic filtering parameter is on; otherwise they
                // change only when the apply button is pressed.
                ResetChekFiltroCategoria();
                uC_Filtro.ResetCampi();
                if (Lanveren.BusinessObject.GestoreFramework.ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria == true)
                {
                    FiltroCategoria();
                }
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "btnFiltriAnnullaFiltro_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Unchecks the five checkbox filters. It is used when filters are cancelled and when the
        /// category changes.
        /// </summary>
        private void ResetChekFiltroCategoria()
        {
            chkFiltraFileFirmati.Checked = false;
            chkVisualizzaScaduti.Checked = false;
            chkFileNonFirmati.Checked = false;
            chkVisualizzaNoInLotto.Checked = false;
            chkVisualizzaVersioni.Checked = false;
        }

        private void cmbRaggruppaListView_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Grouping is cleared on both views first. Selecting "-" or having no value
                // therefore leaves both views ungrouped.
                rlwRicercaRet.GroupDescriptors.Clear();
                rlwRicercaRet.EnableGrouping = false;
                rlwRicercaRet.ShowGroups = false;
                grdRisulati.GroupDescriptors.Clear();
                grdRisulati.EnableGrouping = false;

                if (cmbRaggruppaListView.SelectedValue != null && cmbRaggruppaListView.SelectedValue.ToString() != "-")
                {
                    // A single descriptor groups by the selected field name in descending order.
                    // It is added to each view that is visible, and the same instance is shared
                    // when both are.
                    GroupDescriptor gd = new GroupDescriptor();
                    gd.GroupNames.Add(cmbRaggruppaListView.SelectedValue.ToString(), ListSortDirection.Descending);
                    if (rlwRicercaRet.Visible)
                    {
                        rlwRicercaRet.GroupDescriptors.Add(gd);
                        rlwRicercaRet.EnableGrouping = true;
                        rlwRicercaRet.ShowGroups = true;
                    }
                    if (grdRisulati.Visible)
                    {
                        grdRisulati.EnableGrouping = true;
                        grdRisulati.GroupDescriptors.Add(gd);
                        // Groups in the grid are expanded automatically, so rows stay visible
                        // after grouping.
                        grdRisulati.MasterTemplate.AutoExpandGroups = true;
                    }
                }
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "cmbRaggruppaListView_SelectedIndexChanged");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void CmbCategoriaFiltro_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Before the filter fields are rebuilt for the new category, the checkbox filters
                // are cleared, the first attribute page is hidden and the old fields are removed.
                ResetChekFiltroCategoria();
                AttributiDocumento.Pages[0].Hide();
                uC_Filtro.RimuoviCampi();
                // Index 0 counts as no category. In that case the fields stay removed and the page
                // is shown again.
                if (cmbCategoriaFiltro.SelectedIndex > 0)
                {
                    // DoEvents processes pending window messages before the category data is
                    // loaded.
                    Application.DoEvents();
                    if (e.Position == 0)
                    {
                        // Each early return below skips re-showing the attribute page, so the page
                        // stays hidden, although the finally still resets the cursor.
                        return;
                    }
                    if (cmbCategoriaFiltro.SelectedValue == null)
                    {
                        return;
                    }
                    int idCatg = 0;
                    if (!int.TryParse(cmbCategoriaFiltro.SelectedValue.ToString(), out idCatg))
                    {
                        return;
                    }
                    if (idCatg == 0)
                    {
                        return;
                    }

                    // Loading document id 0 for the category gives its template. GestisciRevisioni
                    // enables the versions checkbox, and ValoriCorpo defines the filter fields
                    // built for that category.
                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento clsDocumento = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(idCatg, 0, false);
                    chkVisualizzaVersioni.Enabled = clsDocumento.GestisciRevisioni;
                    uC_Filtro.VisualizzaFiltri(clsDocumento.ValoriCorpo, idCatg);
                    twRicercaCategoria.Show();
                    twRicercaCategoria.DockState = DockState.Docked;
                    twRicercaCategoria.Select();
                }
                AttributiDocumento.Pages[0].Show();
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "CmbCategoriaFiltro_SelectedIndexChanged");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Eventi check
        /// <summary>
        /// The signed and unsigned checkboxes exclude each other. battivaChk is cleared while the
        /// opposite box is unchecked, so that change returns at once and the filter runs only once.
        /// For example, checking signed while unsigned is on unchecks unsigned silently and then
        /// filters a single time.
        /// </summary>
        private void chkFileFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (battivaChk == false)
            {
                return;
            }
            // Unchecking this box leaves the other one as it is and still re-runs the filter.
            if (chkFiltraFileFirmati.Checked == true)
            {
                battivaChk = false;
                chkFileNonFirmati.Checked = false;
                battivaChk = true;
            }
            chk_ToggleStateChanged(sender, args);

        }

        private void chkFileNonFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (battivaChk == false)
            {
                return;
            }
            if (chkFileNonFirmati.Checked == true)
            {
                battivaChk = false;
                chkFiltraFileFirmati.Checked = false;
                battivaChk = true;
            }
            chk_ToggleStateChanged(sender, args);
        }


        /// <summary>
        /// Shared handler for the other filter checkboxes. Each change goes through
        /// CambioFiltriCategoria.
        /// </summary>
        private void chk_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            CambioFiltriCategoria();
        }

        /// <summary>
        /// The parameter is read on every change. When automatic filtering is off, checkbox and
        /// field changes take effect only through the apply button.
        /// </summary>
        private void CambioFiltriCategoria()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (Lanveren.BusinessObject.GestoreFramework.ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria == true)
                {
                    FiltroCategoria();
                }
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "CambioFiltriCategoria");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Changes in the dynamic filter fields follow the same automatic filtering rule as the
        /// checkboxes.
        /// </summary>
        private void uC_Filtro_currentFilterChanged(object sender, EventArgs e)
        {
            CambioFiltriCategoria();
        }
        #endregion

        #region  Invio con return
        private void radButton2_Click(object sender, EventArgs e)
        {
            // Resets the text search inputs: clears the search text and selects the first category
            // entry.
            txtCercaTesto.Text = "";
            cmbCatagorie.SelectedIndex = 0;
        }

        private void btnRicercaEstsesaCerca_Click(object sender, EventArgs e)
        {
            // The extended search is handled by ElaboraRicercaEstesa.
            ElaboraRicercaEstesa();
        }
        #endregion

        #region Chiudi
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion

        private void ckFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // These two boxes also exclude each other, but without the battivaChk guard.
            // Unchecking the other box raises its handler, which sees an unchecked box and does
            // nothing, so the handlers do not loop.
            if(ckFirmati.Checked)
            {
                ckNonFirmati.Checked = false;
            }
        }

        private void ckNonFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (ckNonFirmati.Checked)
            {
                ckFirmati.Checked = false;
            }
        }
    }
}
