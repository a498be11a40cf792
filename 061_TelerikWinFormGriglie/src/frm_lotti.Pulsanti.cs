/*
 * Handles the buttons of the lot management form. Each button works on the grid grdLottiGestione
 * and the ClsASLottiTestata objects bound to its rows. Most single-lot actions first commit
 * pending grid edits and scan the rows whose Seleziona cell is true. They reject zero or several
 * ticked rows before opening a viewer, splitting a lot, showing receipts, updating notification
 * records or deleting a lot. Saving runs Salva, which passes every master-view row through
 * SalvaRiga and stops at the first failure. Outcomes and errors are reported through
 * ClsException.GestException, whose static TipoMessaggio setting is switched around the batch send
 * in ElaboraLottiSelezionati.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Class frm_lotti.
    /// </summary>
    public partial class frm_lotti : VELTADEX_RadForm
    {
        /// <summary>
        /// Metodo che apre la fattura in un Form di Visualizzazione.
        /// </summary>
        private void btnViewDoc_Click(object sender, EventArgs e)
        {
            // Counts ticked rows. The scan only needs to tell zero, one and more than one apart,
            // so it stops once the count passes 1.
            int iTotDaElaborare = 0;
            ClsASLottiTestata objLotto = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Ends any cell edit in progress, so a checkbox the user has just ticked is
                // already in the cell value when the rows are read.
                grdLottiGestione.EndEdit();
                foreach (var item in grdLottiGestione.Rows)
                {
                    // A ticked row needs a Seleziona value that is neither null nor DBNull and
                    // converts to true. Empty or unset cells count as not selected.
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                    {
                        objLotto  = (ClsASLottiTestata)item.DataBoundItem;
                        iTotDaElaborare++;
                        // With two ticked rows the loop exits at the second one, leaving objLotto
                        // on that row. The count of 2 then rejects the request below, so that lot
                        // is never used.
                        if (iTotDaElaborare > 1)
                        {
                            break;
                        }
                    }
                }
                // Checks run in a fixed order: no selection, several selections, missing bound
                // object, lot without a code. Each one reports its own message and returns before
                // the viewer is opened.
                if (iTotDaElaborare == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection);
                    return;
                }
                if (iTotDaElaborare > 1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.MoreThanOneSelection);
                    return;
                }

                // Exactly one ticked row whose DataBoundItem is null still ends up here, and it is
                // reported as a missing selection with a warning level.
                if (objLotto == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection, enumErrorType.ATTENZIONE);
                    return;
                }
                // A lot without a Codice is reported and stopped here, so only lots that have a
                // code reach the viewer.
                if(objLotto.Codice == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreCodiceLottoNonPresente, enumErrorType.ATTENZIONE);
                    return;
                }
                // Opens the viewer as a non-modal MDI child of this form's parent, passing the
                // selected lot and the DocEasy caller kind. The handler returns while the viewer
                // stays open.
                frm_Visualizzatore objFatt = new frm_Visualizzatore(ClsStrutture.FormChiamante.frm_SAL_DocEasy, objLotto);
                objFatt.MdiParent = this.ParentForm;
                objFatt.SetText(this);
                objFatt.Show();
                objFatt.Select();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnViewDoc_Click");
            }
            finally
            {
                objLotto = null;
                // The finally block restores the default cursor on every path, including the early
                // returns and the catch.
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Copia dei lotti firmati per la masterizzazione
        /// </summary>
        private void btPreparaMasterizzazione_Click(object sender, EventArgs e)
        {
            // Delegates to CopiaLottiFirmati, which handles the copy of the signed lots.
            CopiaLottiFirmati();
        }
        /// <summary>
        /// Elaborazione dei lotti selezionati
        /// </summary>
        private void ElaboraLottiSelezionati()
        {
            int iTotDaElaborare = 0;
            // Messages are sent to the status bar and the error list is cleared first. A missing
            // selection is therefore shown there and is not mixed with earlier errors.
            Lanveren.BusinessObject.Utilities.Utility.ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.StautsBar;
            Lanveren.BusinessObject.Utilities.Utility.ClsException.AzzeraListaMessaggiErrore();
            // Only counts the ticked rows. The rows themselves are read again by
            // InvioLottiDocEasy.
            grdLottiGestione.EndEdit();
            foreach (var item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                {
                    iTotDaElaborare++;
                }
            }

            if (iTotDaElaborare == 0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection, enumErrorType.ATTENZIONE);
                return;
            }
            // Switches to TextBox mode and clears the list again, so that GetListaMessaggiErrore
            // afterwards returns only the messages raised during this send.
            Lanveren.BusinessObject.Utilities.Utility.ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.TextBox;
            Lanveren.BusinessObject.Utilities.Utility.ClsException.AzzeraListaMessaggiErrore();
            // The send runs first. The grid is then reloaded so it shows the states written by the
            // send, before the collected errors are examined.
            InvioLottiDocEasy();
            ReloadGrid();
            // This method has no try/catch, so an exception from the send or the reload reaches
            // the click handler that called it.
            List<ClsErrore> objErrori = Lanveren.BusinessObject.Utilities.Utility.ClsException.GetListaMessaggiErrore();
            if (objErrori != null && objErrori.Count > 0)
            {
                // When at least one error was collected, the content of TxtLogging is written to
                // the log file with false as the second argument. Only then is the summary shown.
                ScriviFileLog_ConservazioneSostitutiva(TxtLogging.Text, false);
                Lanveren.BusinessObject.Utilities.Utility.ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.StautsBar;
                // Switches back to the status bar and shows every collected error in one warning,
                // one description per line. For example, two errors A and B appear as "A" and "B"
                // on separate lines.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(string.Join(Environment.NewLine, objErrori.Select(x => x.Descrizione.ToString()).ToArray()), enumErrorType.ATTENZIONE, "ElaboraLottiSelezionati");
            }
        }
        /// <summary>
        /// Invio dei documenti a DocEasy
        /// </summary>
        private void btnInviaDocumentiDocEasy_Click(object sender, EventArgs e)
        {
            ElaboraLottiSelezionati();
        }
        /// <summary>
        /// Evento al click del tasto "Spezza Lotto"
        /// </summary>
        private void btnSpezzaLotto_Click(object sender, EventArgs e)
        {
            // Uses the same single-selection scan as the viewer button.
            int iTotDaElaborare = 0;
            ClsASLottiTestata objLotto = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdLottiGestione.EndEdit();
                foreach (var item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                    {
                        objLotto = (ClsASLottiTestata)item.DataBoundItem;
                        iTotDaElaborare++;
                        if (iTotDaElaborare > 1)
                        {
                            break;
                        }
                    }
                }
                if (iTotDaElaborare == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection);
                    return;
                }
                if (iTotDaElaborare > 1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.MoreThanOneSelection);
                    return;
                }
                // Only the zero and several-selection cases are checked before the object is read.
                // Codice must be present because it is cast to int for the split form.
                if (objLotto.Codice == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreCodiceLottoNonPresente);
                    return;
                }
                // A lot can be split only when its Stato is "C". Any other state is rejected with
                // the same message used for a non-empty DocEasy state.
                if (objLotto.Stato != "C")
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreStatoLottoDoppioSpezza);
                    return;
                }
                // A lot that already has a DocEasy state, meaning any non-empty StatoDocEasy,
                // cannot be split.
                if (!string.IsNullOrEmpty(objLotto.StatoDocEasy))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreStatoLottoDoppioSpezza);
                    return;
                }
                if (objLotto.Stato == "C")
                {
                    // A lot whose PdA state equals the text of StatoPacchettoVersato.CHIUSO is
                    // rejected as well, with its own message.
                    if (objLotto.PDA_Stato == StatoPacchettoVersato.CHIUSO.ToString())
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreStatoLottoPDADoppioSpezza);
                        return;
                    }
                }
                    

                //Apro la pagina di spezzamento lotto
                frm_SpezzaLotto objRicerca = new frm_SpezzaLotto((int)objLotto.Codice, objLotto.CodDescrittivo);
                // The split form is modal. The grid is reloaded only after it closes, so any lots
                // it created appear in the list.
                objRicerca.ShowDialog();
                objRicerca.Dispose();
                //Dopo aver creto il lotto (i lotti) vado a ricaricarm la griglia dei lotti
                ReloadGrid();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnSpezzaLotto_Click");
            }
            finally
            {
                objLotto = null;
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Reset dei filtri
        /// </summary>
        private void btnResetFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Filters are reset before the reload, so the grid is queried with the default
                // filter values.
                LoadFiltri();
                ReloadGrid();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnResetFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Filtro
        /// </summary>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // ReloadGrid reads the current filter values. Any exception is reported with its
                // full text, not just its message.
                ReloadGrid();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFiltra_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Generazione PdA
        /// </summary>
        private void btnPdA_Click(object sender, EventArgs e)
        {
            // Delegates to ElaboraLottiSelezionatiPdV.
            ElaboraLottiSelezionatiPdV();
        }
        /// <summary>
        /// Apro la pagina di Creazione/Gestione dei Pacchetti di distribuzione
        /// </summary>
        private void btnPdD_Click(object sender, EventArgs e)
        {
            // Opens the distribution-package form as a non-modal MDI child of the same parent,
            // without any selected lot.
            frmPacchettoDistribuzione frm = new frmPacchettoDistribuzione();
            frm.MdiParent = this.ParentForm;
            frm.SetText(this);
            frm.Show();
            frm.Select();
        }
        /// <summary>
        /// Visualizzatore delle ricevute dei lotti
        /// </summary>
        private void btnVisualizzaRicevute_Click(object sender, EventArgs e)
        {
            // Same single-selection scan, used to choose the lot whose receipts are shown.
            int iTotDaElaborare = 0;
            ClsASLottiTestata objLotto = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdLottiGestione.EndEdit();
                foreach (var item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                    {
                        objLotto = (ClsASLottiTestata)item.DataBoundItem;
                        iTotDaElaborare++;
                        if (iTotDaElaborare > 1)
                        {
                            break;
                        }
                    }
                }
                if (iTotDaElaborare == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection);
                    return;
                }
                if (iTotDaElaborare > 1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.MoreThanOneSelection);
                    return;
                }

                if (objLotto.Codice == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreCodiceLottoNonPresente, enumErrorType.ATTENZIONE);
                    return;
                }

                //Recupero lista degli eventuali file allegati
                Dictionary<int, List<int>> dctAllegati = ClsAS_RicevutePacchetti.GetAllDocByCodicelotto((int)objLotto.Codice);
                // An empty dictionary means there is nothing to show. An error message is reported
                // instead of opening an empty viewer.
                if (dctAllegati.Count > 0)
                {
                    frm_Visualizzatore objFatt = new frm_Visualizzatore(dctAllegati, true);
                    objFatt.WindowState = FormWindowState.Normal;
                    objFatt.ShowDialog();
                    objFatt.Dispose();
                }
                else
                {
                    // The error description is resolved here and passed as text, together with the
                    // handler name as context.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.ErroreDatiAllegatiNotaNonPresenti), enumErrorType.ERRORE, "btnVisualizzaRicevute_Click");
                }

            }
            catch (Exception ex)
            {
                // Exceptions here are reported with the ErroriAltriUtenti code. The full exception
                // text is passed as the third argument.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroriAltriUtenti, enumErrorType.ERRORE, ex.ToString());
            }
            finally
            {
                objLotto = null;
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Apertura Pagina analisi riepilogativa
        /// </summary>
        private void btnRiepilogaAnalisiDocumenti_Click(object sender, EventArgs e)
        {
            frm_RiepilogoDatiConservazione objRicerca = new frm_RiepilogoDatiConservazione();
            objRicerca.WindowState = FormWindowState.Normal;
            objRicerca.ShowDialog();
            objRicerca.Dispose();
        }
        /// <summary>
        /// Funzione che permette di mostrare la QuickWindow 'Filtri'
        /// </summary>
        private void btnFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Docking the tool window brings it back even after btnRimuoviFiltri has hidden
                // it. Select then gives it focus.
                twFiltri.DockState = DockState.Docked;
                twFiltri.Select();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Funzione che rimuove i filtri settati dall'utente sulla pagina
        /// </summary>
        private void btnRimuoviFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Hides the filter window, then resets the filters and reloads, so the grid
                // returns to the default filters.
                twFiltri.Hide();
                LoadFiltri();
                ReloadGrid();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRimuoviFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Funzione che permette di aggiornare gli stati di analisi delle notifiche sdi per il solo lotto selezionato
        /// </summary>
        private void btnFileNotificaAgg_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Asks for confirmation before anything else. Answering No returns at once, and
                // the finally block still restores the cursor and the status bar.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ErroreDatiContemporaneitaVerificaCodice) == DialogResultBF.No)
                {
                    return;
                }

                int iTotDaElaborare = 0;
                ClsASLottiTestata objLotto = null;
                grdLottiGestione.EndEdit();
                foreach (var item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                    {
                        objLotto = (ClsASLottiTestata)item.DataBoundItem;
                        // Replaces the grid object with a fresh copy read from the database by its
                        // code, so the notifications are looked up for the stored lot.
                        objLotto = ClsASLottiTestata.GetByPk(objLotto.Codice);
                        iTotDaElaborare++;
                        if (iTotDaElaborare > 1)
                        {
                            break;
                        }
                    }
                }
                // When the confirmation is given but no row or several rows are ticked, the
                // handler stops here with no record changed.
                if (iTotDaElaborare == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection);
                    return;
                }
                else if (iTotDaElaborare > 1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.MoreThanOneSelection);
                    return;
                }
                //Ottengo il codice della categoria Notifiche Interscambio Sdi da DB
                int idCategoriaNotificheSdi = ClsParametri.getIdCategoriaNotifiche();

                //Ottengo percorso base per lettura file indicizzati
                string PathBaseReadFilePath = ClsParametri.getPathBaseFileIndicizzati(out string mess);

                // If the notifications category id from the parameters is 0 or less, the handler
                // does nothing further and shows no message.
                if (idCategoriaNotificheSdi > 0)
                {
                    
                    // Loads all notifications of that category for the current company and the
                    // lot's code. Each row gives the referenced invoice key, the category code, a
                    // relative file path and the stored original file name.
                    DataTable dtblNotificheTuttiCodice = ClsFE_Consolle_Notifiche.GetNotificheByTipoSdi(idCategoriaNotificheSdi, ClsFramework.CodiceDitta, Convert.ToInt32(objLotto.Codice));
                    if (dtblNotificheTuttiCodice != null && dtblNotificheTuttiCodice.Rows.Count > 0)
                    {
                        int iTotNotificheTuttiCodice = dtblNotificheTuttiCodice.Rows.Count;
                        if (iTotNotificheTuttiCodice > 0)
                        {
                            // Before the loop, the text log is opened and the status bar is set up
                            // with visibile false and showMarquee true.
                            OpenTextLog();
                            bool visibile = false;
                            bool showMarquee = true;
                            SetStatusBar(visibile, showMarquee);
                        }
                        // The index i and the total are passed to each progress event. For 3
                        // notifications the events report 0, 1 and 2 out of 3.
                        for (int i = 0; i < iTotNotificheTuttiCodice; i++)
                        {
                            // The row key and the category code select the console record to
                            // update. The relative PathFile is joined below to the base folder of
                            // indexed files.
                            int IdFatturaRef = Convert.ToInt32(dtblNotificheTuttiCodice.Rows[i]["ChiaveRecordCategoria"]);
                            int codiceCategoria = Convert.ToInt32(dtblNotificheTuttiCodice.Rows[i]["codiceCategoria"]);
                            string nomeFile = Path.GetFileName(Convert.ToString(dtblNotificheTuttiCodice.Rows[i]["PathFile"]));
                            string nomeFileOriginale = Convert.ToString(dtblNotificheTuttiCodice.Rows[i]["NomeFileOriginale"]);
                            // nomeFile keeps only the file name, for messages and the extension
                            // check. CompletePath is the base folder plus the stored relative
                            // path, and it is used for the existence check and for reading EML
                            // files.
                            string CompletePath = Path.Combine(PathBaseReadFilePath, Convert.ToString(dtblNotificheTuttiCodice.Rows[i]["PathFile"]));

                            // A file missing from disk produces a not-present progress message,
                            // and processing moves on to the next notification.
                            if (ClsGestoreFiles.EsistenzaFile(CompletePath, true))
                            {
                                // The record is wrapped in using, so it is disposed after each
                                // notification, whether or not it was updated.
                                using (ClsFE_Consolle_Notifiche objConNot = ClsFE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(codiceCategoria, IdFatturaRef, true))
                                {
                                    bool salva = false;
                                    string nomeFileOrig = null;
                                    // For XML files the original name comes from the database row.
                                    // For any other extension it is read from the file by
                                    // LetturaNotificheLocaliEml. A record is updated only when it
                                    // was found and, for non-XML files, the reading succeeded.
                                    if (Path.GetExtension(nomeFile).ToLower() == ".xml")
                                    {
                                        if (objConNot != null)
                                        {
                                            objConNot.NomeFileOriginale = nomeFileOriginale;
                                            salva = true;
                                        }
                                    }
                                    else if (Cls_FE_GestioneNotifiche.LetturaNotificheLocaliEml(CompletePath, out nomeFileOrig) && objConNot != null)
                                    {
                                        objConNot.NomeFileOriginale = nomeFileOrig;
                                        salva = true;
                                    }
                                    // salva is true only when objConNot is not null, so the Update
                                    // call below always has a record.
                                    if (salva)
                                    {
                                        // Update reports its failure text through mess, the same
                                        // variable that received the message from the base-path
                                        // lookup. A failure is logged as a progress message and
                                        // the loop goes on.
                                        if(!objConNot.Update(ref mess))
                                        {
                                            // Each outcome, success or failure, is reported
                                            // through objUtility_ElaborazioneStato with the total,
                                            // the current index and a formatted description.
                                            objUtility_ElaborazioneStato(this, new Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione(iTotNotificheTuttiCodice, i, clsErrori.GetErrorDescription(enumErrore.ErroreNotificanonElaborata, nomeFile, mess)));
                                        }
                                        else
                                        {
                                            objUtility_ElaborazioneStato(this, new Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione(iTotNotificheTuttiCodice, i, clsErrori.GetErrorDescription(enumErrore.NotificaElaborata, nomeFile, objConNot.NomeFileOriginale)));
                                        }
                                    }
                                    else
                                    {
                                        // Reached when the file exists but no record was found or,
                                        // for non-XML files, the EML reading failed. The text uses
                                        // nomeFileOrig as set by that reading.
                                        string MessaggioCompleto = "La notifica " + nomeFileOrig+ " è stata trovata nella cartella, ma non risulta da elaborare nel database";
                                        objUtility_ElaborazioneStato(this, new Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione(iTotNotificheTuttiCodice, i, clsErrori.GetErrorDescription(enumErrore.ErroreNotificanonElaborata, nomeFile, MessaggioCompleto)));
                                    }
                                }
                            }
                            else
                            {
                                // Missing files are reported per notification with the file name
                                // only.
                                objUtility_ElaborazioneStato(this, new Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione(iTotNotificheTuttiCodice, i, clsErrori.GetErrorDescription(enumErrore.ErroreNotificaNonPresente, nomeFile)));
                            }
                        }
                        // The end-of-processing warning is shown once, after all notifications,
                        // whatever the result of each one.
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.FineElaborazioneOperazione, enumErrorType.ATTENZIONE);
                    }
                    else
                    {
                        // When the lot has no notifications in that category, this code is
                        // reported as a warning.
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.RagioneSocialeNonPresente, enumErrorType.ATTENZIONE);
                    }                        
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFileNotificaAgg_Click");
            }
            finally
            {
                // The status bar is reset in finally, so it returns to its normal state after an
                // exception or an early return too.
                ResetStatusBar();
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Saves one grid row. It returns true when there is nothing to save or the save succeeded,
        /// and false with the reason in errore otherwise. An exception is caught and its full text
        /// returned through errore.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string errore)
        {
            errore = string.Empty;
            try
            {
                if (row != null)
                {
                   
                    // The object built here is replaced at once by the row's bound item. Only the
                    // bound item is validated and saved.
                    ClsASLottiTestata obj = new ClsASLottiTestata(this);
                    grdLottiGestione.EndEdit();
                    // A row with no bound object is not saved on its own. Salva is called instead,
                    // and it saves every row of the master view.
                    obj = (ClsASLottiTestata)row.DataBoundItem;
                    if (obj != null)
                        obj.senderPerGestore = this;
                    else
                        return Salva();
                    // If Valida fails the result is false with errore left empty, so Salva stops
                    // without adding a message of its own.
                    if (obj.Valida())
                    {
                        // Compares the last-modification date held by the row with the one read
                        // from the database for the same CodDescrittivo. Any difference means
                        // documents were linked to the lot since the grid was loaded, and the save
                        // is refused until the data is reloaded.
                        if (Convert.ToDateTime(obj.DataUltimaModifica) != obj.GetDataUltimaModifica(obj.CodDescrittivo))
                        {
                            errore += string.Format("Attenzione! Prima di procedere con il salvataggio del lotto '{0}', occorre rileggere i dati della maschera. Sono stati associati alcuni documenti al lotto", obj.CodDescrittivo);
                            return false;
                        }
                        // A lot that already has a Codice is updated. One without a code is
                        // inserted. Both operations return -1 on failure.
                        if (obj.Codice != null)
                        {
                            return obj.Update() != -1;
                        }
                        else
                        {
                            // After a successful insert, a non-blank code filter gets the new code
                            // appended, so the new lot stays in a filtered list. For example, the
                            // filter "12,15" with new code 20 becomes "12,15,20".
                            bool risultato = obj.Insert() != -1;
                            // An empty or blank filter is left unchanged.
                            if (risultato && !string.IsNullOrEmpty(FiltroCodLotti) && !string.IsNullOrEmpty(FiltroCodLotti.Trim()))
                            {
                                FiltroCodLotti += "," + obj.Codice.ToString();
                            }
                            return risultato;
                        }
                    }
                    else
                        return false;
                }
                else
                    return true;
            }
            catch (Exception ex)
            {
                // The full exception text is returned to the caller, which reports it through
                // ClsException.
                errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Saves every row of the master view in order. It returns false at the first row that
        /// fails, and rows saved before it stay saved. Success is reported with a single completion
        /// message.
        /// </summary>
        private bool Salva()
        {
            try
            {                
               
                 // Ends the current edit and moves the grid cursor to the next row before the rows
                 // are read.
                 grdLottiGestione.EndEdit();
                ClsWinFormGriglie.MoveCursorToNextRow(grdLottiGestione);
                string errore=string.Empty ;
                // Iterates MasterView.Rows, the rows currently in the grid's view.
                foreach (GridViewRowInfo row in grdLottiGestione.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out errore))
                    {
                        // An error is reported only when SalvaRiga returned a reason. A plain
                        // validation failure ends the save with no message here.
                        if (!string.IsNullOrEmpty(errore))
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ErroreGenericoConParametro, enumErrorType.ERRORE, errore);
                        return false;
                    }
                }
                // This message is shown only when every row was saved.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ElaborazioneOperazioneConclusaCorrettamente, enumErrorType.ATTENZIONE);
                return true;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }
        }
        /// <summary>
        /// Deletes the single ticked lot from the database and then removes its row from the grid.
        /// It requires exactly one ticked row, validation for deletion and the user's confirmation.
        /// </summary>
        private void EliminaRigheSelezionate()
        {
            int iTotDaElaborare = 0;
            ClsASLottiTestata objLotto = null;
            GridViewRowInfo rigaSelezionata = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdLottiGestione.EndEdit();
                // Also keeps the ticked row itself, so that after the database delete the same row
                // can be made current and removed from the grid.
                foreach (GridViewRowInfo item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value) == true)
                    {
                        objLotto = (ClsASLottiTestata)item.DataBoundItem;
                        rigaSelezionata = item;
                        iTotDaElaborare++;
                        if (iTotDaElaborare > 1)
                        {
                            break;
                        }
                    }
                }
                if (iTotDaElaborare == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NoSelection);
                    return;
                }
                if (iTotDaElaborare > 1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.MoreThanOneSelection);
                    return;
                }

                // The lot is deleted only if it passes ValidaCancellazione and the user confirms.
                // Otherwise the grid is left unchanged with no further message from this method.
                if (objLotto != null)
                {
                    objLotto.senderPerGestore = this;
                    if (objLotto.ValidaCancellazione() == true)
                    {
                        if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(enumErrore.ErroreConfermaCancellazione) == DialogResultBF.Yes)
                        {
                            // The record is deleted before the grid row. If Delete throws, the row
                            // stays in the grid and the catch reports the error.
                            objLotto.Delete();
                            // The ticked row is made current because the grid's delete call acts
                            // on the current row, which may differ from the ticked one.
                            grdLottiGestione.MasterView.CurrentRow = rigaSelezionata;
                            grdLottiGestione.MasterView.CurrentRow.Delete();
                        }
                    }                    
                }                
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaRigheSelezionate");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
