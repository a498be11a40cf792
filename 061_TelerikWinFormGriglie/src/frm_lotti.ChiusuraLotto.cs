/*
 * Implements the lot-closing, signing and reopening commands of the lot grid form, plus the grid's
 * loading, default values and edit rules. Closing a lot runs on BackgroundWorker1:
 * btnChiudiLotto_Click starts it with a reloaded lot header, BackgroundWorker1_DoWork calls
 * ChiudiLottoBeginInvoke, and WorkerCompleted updates the status bar, shows any error log and
 * reloads the grid. The two share the field spathErrore, which ChiudiLottoBeginInvoke clears and
 * may set to an error log path, and FiltroCodLotti, which it clears on success so ReloadGrid falls
 * back to GetLottiFiltrati. Signing and reopening run synchronously on the UI thread. Those two
 * commands, like closing, need exactly one row ticked in the "Seleziona" column.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using System.Text;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
#region ChiudiLottoAASyncChiamata

        #region metodi di lavoro
        /// <summary>
        /// Runs on the worker thread and hands the DoWorkEventArgs on to ChiudiLottoBeginInvoke,
        /// which can mark the run as cancelled through it. If the argument is null or not a
        /// ClsASLottiTestata, nothing runs and the result stays false.
        /// </summary>
        private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
        {
            // Get the BackgroundWorker that raised this event.
            BackgroundWorker worker = sender as BackgroundWorker;

            // Assign the result of the computation
            // to the Result property of the DoWorkEventArgs
            // object. This is will be available to the 
            // RunWorkerCompleted eventhandler.
            DoWorkEventArgs args = e;
            bool bSuccess = false;
            try
            {

                if (e.Argument != null)
                {
                    ClsASLottiTestata lottoTestata = e.Argument as ClsASLottiTestata;

                    if (lottoTestata != null)
                    {
                        //Pulisco la StatusBar
                        bool bHideStatusBar = false;
                        bool bHideCancelButton = false;
                        // Called with both flags false: the progress bar and cancel button become
                        // visible and the menu is disabled for the length of the closing run.
                        SetStatusBarBeginInvoke(bHideStatusBar ,bHideCancelButton);
                        
                        //Chiudo i documenti
                        bSuccess =  ChiudiLottoBeginInvoke(lottoTestata, worker, args);
                    }
                }
            }
            catch (Exception errore)
            {
                // Exceptions are logged here and not rethrown, so e.Error in the completion
                // handler stays null and e.Result is still set to false below.
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "BackgroundWorker1_DoWork");
            }
            // Risultato finale restituito alla fine del background
            e.Result = bSuccess;
                

        }


        // This event handler deals with the results of the
        // background operation.
        private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Ritorno della funzione asincrona

            WorkerCompleted(sender, e);
        }

        /// <summary>
        /// Runs on the UI thread once the worker ends. A pending close request wins over everything
        /// else: the form is closed and the status bar, log display and grid reload are skipped.
        /// </summary>
        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (closePending == true)
                {
                    this.Close();
                    closePending = false;
                    return;
                }

                // Cancelled is true only when the DoWorkEventArgs handed down to ChiudiLotto had
                // its Cancel flag set; pressing the cancel button alone only raises
                // CancellationPending.
                if (e.Cancelled == true)
                {
                    //Eventuale messaggio di annullamento
                    prBarElaborazione.Text = "Stato: processo annullato";

                }
                else if (e.Error != null)
                {
                    //Eventuale errore
                    prBarElaborazione.Text = "Stato: Errore";
                    Utility.ClsException.GestException(e.Error.Message.ToString(), Utility.enumErrorType.ERRORE, "WorkerCompleted");
                   
                }
                else
                {
                    //Mostro esito finale: N.B  il ritorno della funzione Background non lo gestico 

                    prBarElaborazione.Text = "Stato: terminato" ;

                }

                //Pulisco la StatusBar
                bool bHideStatusBar = false;
                bool bHideCancelButton = true;
                // Called with (false, true): the bar stays visible with its final text, the cancel
                // button is hidden and the menu is enabled again.
                SetStatusBarBeginInvoke(bHideStatusBar, bHideCancelButton);

                //Se presente mostro a video file log con eventuali errori
                if (spathErrore != string.Empty)
                {
                    // spathErrore is set only by the branch of ChiudiLottoBeginInvoke where
                    // closing failed without the DocEasy retry, so that error log is shown here
                    // after the worker has finished.
                    frm_VisualizzaFile visFile = new frm_VisualizzaFile(this.spathErrore);
                    visFile.ShowDialog();
                    visFile.Dispose();
                }
                // Runs in every outcome that reaches this point, so a successful close, which
                // cleared FiltroCodLotti, reloads through GetLottiFiltrati.
                ReloadGrid();
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "WorkerCompleted");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        #endregion

        #region Gestione Controlli inline per thread chiamanti
        /// <summary>
        /// Uses Invoke, not BeginInvoke, so the worker thread waits until the UI thread has applied
        /// the status bar changes before going on.
        /// </summary>
        private void SetStatusBarBeginInvoke(bool hideStatusBar , bool hideCancelButton)
        {
            //Invoco il thread pricipale
            this.Invoke(new Action(() =>
            {
                this.SetStatusBar(hideStatusBar , hideCancelButton);

            }));
        }

        /// <summary>
        /// The menu's Enabled value follows hideCancelButton: while the cancel button is shown
        /// (false) the menu is disabled, and when it is hidden (true) the menu is enabled.
        /// </summary>
        private void SetStatusBar(bool hideStatusBar , bool hideCancelButton)
        {
            if (hideStatusBar == true)
            {
                prBarElaborazione.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            else
            {
                prBarElaborazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            }


            if (hideCancelButton == true)
            {
                BtnCancelProcess.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            else
            {
                BtnCancelProcess.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            }

            //Disabilito il menu
            radMenu.Enabled = hideCancelButton;


        }

        /// <summary>
        /// Puts the progress bar back to a zero maximum with the "terminated" text. It does not
        /// change the visibility of the bar or of the cancel button.
        /// </summary>
        private void ResetStatusBar()
        {
            prBarElaborazione.Maximum = 0;
            prBarElaborazione.Text = "Stato: terminato";
        }

        #endregion
        
        // Event handler allow the user to Cancel
        private void BtnCancelProcess_Click(object sender, EventArgs e)
        {
            // Cancel the asynchronous operation.
            this.BackgroundWorker1.CancelAsync();
        }
        #endregion


        #region ChiudiLottoTSync
        /// <summary>
        /// Returns true only when a ChiudiLotto call succeeds, either the first call or the retry
        /// after the DocEasy login. In that case it also shows the success message and clears
        /// FiltroCodLotti. The same StringBuilder is passed by ref to both calls, so the log text
        /// written on failure is whatever ChiudiLotto left in it.
        /// </summary>
        private bool ChiudiLottoBeginInvoke(ClsASLottiTestata lottoTestata , BackgroundWorker worker , DoWorkEventArgs eventworker)
        {
            string spathLog;
           StringBuilder sb = new StringBuilder();
            bool bUpdateGridFinale = false;

            Cursor.Current = Cursors.WaitCursor;
            // Cleared at each run so that WorkerCompleted does not show the error log left over
            // from an earlier closing run.
            spathErrore = string.Empty;
            try
            {
                List<Documento> aDocumenti = new List<Documento>();

                // Attaches the form's progress handler to this header instance before closing
                // starts, so that ElaborazioneLotto events raised during ChiudiLotto reach the
                // status bar.
                lottoTestata.ElaborazioneLotto += objUtility_ElaborazioneStato;

                // On failure, aDocumenti holds the documents the retry would send to DocEasy. When
                // it is empty, or the user lacks the GestDocEasy module, the else branch writes
                // the error log instead.
                if (!lottoTestata.ChiudiLotto(out aDocumenti,false, ref sb, worker, eventworker, out spathLog))
                {
                    ClsSecurity objSecurity = new ClsSecurity();
                    // ClsSecurity is created just to check whether the user is enabled for the
                    // GestDocEasy module; without that right no retry is offered even when
                    // documents are pending.
                    if (aDocumenti.Count > 0 && objSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.GestDocEasy))
                    {
                        //Se ci sono documenti da aggiornare e  l'utente ha i diritti, prima pongo la domanda se utilizzare il nuovo motore, che solleciterà la firma digitale                        
                        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ErrChiusuraPerDocEasy,lottoTestata.CodDescrittivo, aDocumenti.Count.ToString()) == Utility.DialogResultBF.Yes)
                        {
                            //Solleciti credenziali per le operazioni di firma digitale
                            frm_DigitaSignLogin frmLogin = new frm_DigitaSignLogin(aDocumenti, false);
                            // Modal: the retry below waits until the login dialog has been closed.
                            // The dialog's outcome is not checked before retrying.
                            frmLogin.ShowDialog();

                            //Rilancio la chiusura del lotto nuovamente con l'inserimento in doceasy
                             if (!lottoTestata.ChiudiLotto(out aDocumenti, false, ref sb, worker, eventworker, out spathLog))
                             {
                                //se c'è ancora errore chiude il lotto e lascio file log aperto
                                 string spathLogErr = spathLog.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");

                                 // In this branch the error log is written and shown right away,
                                 // not through spathErrore, so WorkerCompleted will not show it a
                                 // second time.
                                 ClsDebug.ScriviLog(spathLogErr, sb.ToString());
                                 frm_VisualizzaFile visFile = new frm_VisualizzaFile(spathLogErr);
                                 visFile.ShowDialog();
                                 visFile.Dispose();
                             }
                             else
                             {
                                 //Altrimenti messaggio di fine chiusura
                                 ClsException.GestException(enumErrore.msgOperazioneRiuscita, enumErrorType.INFORMAZIONE);
                                 //Rendo pulito il filtro
                                 FiltroCodLotti = null;
                                 // If the user answers No to the DocEasy question, none of these
                                 // branches runs, no log is written and the method returns false.
                                 bUpdateGridFinale = true;


                             }
                             frmLogin.Dispose();
                        }

                       

                    }
                    else
                    {
                        // The error log path comes from the run log path by replacing its prefix,
                        // e.g. "LogChiusuraLotti_5" becomes "ErroriChiusuraLotti_5"; the file is
                        // shown later by WorkerCompleted.
                        spathErrore = spathLog.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");
                        ClsDebug.ScriviLog(spathErrore, sb.ToString());

                    }
                }
                else
                {
                    //Altrimenti messaggio di fine chiusura
                    ClsException.GestException(enumErrore.msgOperazioneRiuscita, enumErrorType.INFORMAZIONE);
                    //Rendo pulito il filtro
                    FiltroCodLotti = null;
                    bUpdateGridFinale = true;


                }



                return bUpdateGridFinale;
            }
            catch (Exception errore)
            {
                // After an exception the method falls through to the final return false, and
                // spathErrore keeps whatever value it had when the exception was thrown.
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "ChiudiLottoBeginInvoke");
            }
            finally
            {
                // Only clears the local parameter; the object the worker received from
                // btnChiudiLotto_Click is not affected.
                lottoTestata = null;
                Cursor.Current = Cursors.Default;
            }
            return false;
        }

        #endregion

        /// <summary>
        /// Fills a new grid row with the current date and year, and with the code of the company
        /// that ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato returns. When that call returns
        /// null, the company cell stays empty.
        /// </summary>
        private void grd_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            try
            {
                //Per evitare che ad inserimento nuovo record inizializzi con una data sbagliata
                e.Row.Cells["DataCreazione"].Value = DateTime.Now;
                e.Row.Cells["AnnoImpostaZalveNix"].Value = DateTime.Now.Year;

                //Posiziono sul preferito associato
                ClsASZalveNixAnagrafiDitte_Collection objColl = new ClsASZalveNixAnagrafiDitte_Collection();
                ClsASZalveNixAnagrafiDitte objUlt = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();
                if (objUlt != null)
                {
                    e.Row.Cells["CodiceAnagraficaDittaZalveNix"].Value = objUlt.Codice;
                }


            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "grd_DefaultValuesNeeded");
            }
        }

        /// <summary>
        /// An empty or null FiltroCodLotti loads the list from GetLottiFiltrati, otherwise only the
        /// lots matching the code filter. Preferences and combo sources are then set before the
        /// grid is bound again.
        /// </summary>
        public void ReloadGrid()
        {
            try
            {
                if (String.IsNullOrEmpty(FiltroCodLotti))
                    collLotti = this.GetLottiFiltrati();
                else
                    collLotti = ClsASLottiTestata.GetbyFiltroCodLotti(FiltroCodLotti);

                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// Turns off column auto-sizing to content in favour of fill mode, and removes grouping,
        /// both the panel and the template option, so the grid shows a flat list.
        /// </summary>
        private void SetPreferences()
        {
            try
            {
                this.grdLottiGestione.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grdLottiGestione.ShowGroupPanel = false;
                grdLottiGestione.MasterTemplate.EnableGrouping = false;
                this.grdLottiGestione.EnableHotTracking = true;
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "SetPreferences");
            }
        }

        // Popola le comboBox
        private void BindToCustomObjects()
        {
            try
            {

                // Each combo column is looked up by name and cast. A missing column or a column of
                // another type throws, and the catch below logs the error, which also skips
                // binding the grid.
                GridViewComboBoxColumn cmbTipoDoc = (GridViewComboBoxColumn)this.grdLottiGestione.Columns["TipoDocumento"];
                TestaTipoDocumento_Collection objCollDT = new TestaTipoDocumento_Collection();
                objCollDT = TestaTipoDocumento.GetAllCollection();
                cmbTipoDoc.DataSource = objCollDT;


                GridViewComboBoxColumn cmbClasseRaggruppamento = (GridViewComboBoxColumn)this.grdLottiGestione.Columns["ClasseRaggruppamento"];
                ClsClassiRaggruppamento_Collection objCollClasseRagg = new ClsClassiRaggruppamento_Collection();
                objCollClasseRagg = ClsClassiRaggruppamento.GetAllCollection();
                cmbClasseRaggruppamento.DataSource = objCollClasseRagg;


                // Stato uses fixed codes: "A" open, "C" closed, "F" signed. The edit and open
                // checks elsewhere in this file compare against these same letters.
                Dictionary<string, string> res = new Dictionary<string, string>();
                res.Add("A", "Aperto");
                res.Add("C", "Chiuso");
                res.Add("F", "Firmato");
                GridViewComboBoxColumn cmbStato = (GridViewComboBoxColumn)this.grdLottiGestione.Columns["Stato"];
                cmbStato.DataSource = res;

                GridViewComboBoxColumn cmbAnagImpIinf = (GridViewComboBoxColumn)this.grdLottiGestione.Columns["CodiceAnagraficaDittaZalveNix"];
                ClsASZalveNixAnagrafiDitte_Collection objColl = new ClsASZalveNixAnagrafiDitte_Collection();
                objColl = ClsASZalveNixAnagrafiDitte.GetAsDitteAssociate();
                // A newly constructed, unfilled company object is appended, so the combo offers
                // one entry beyond the associated companies.
                ClsASZalveNixAnagrafiDitte objLancioVuoto = new ClsASZalveNixAnagrafiDitte();
                objColl.Add(objLancioVuoto);
                cmbAnagImpIinf.DataSource = objColl;



                // The grid DataSource is assigned last, once every combo column already has its
                // lookup source.
                grdLottiGestione.MasterTemplate.AutoGenerateColumns = true;
                grdLottiGestione.DataSource = collLotti;
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "BindToCustomObjects");
            }
        }

        /// <summary>
        /// "Seleziona" can always be edited, so rows can be ticked in any state. The seven listed
        /// columns can never be edited. Any other cell can be edited only when the row has no
        /// object, or no Codice yet (not saved), or its Stato is "A".
        /// </summary>
        private void grdLottiGestione_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "Seleziona")
            {
                if (e.Column.Name == "ValoreCampoRottura" | e.Column.Name == "ValoreCampoRottura2" | e.Column.Name == "InizioProgressivo" | e.Column.Name == "FineProgressivo" | e.Column.Name == "InizioProgressivoData" | e.Column.Name == "FineProgressivoData" | e.Column.Name == "Archiviazione")
                    e.Cancel = true;
                else
                {
                    try
                    {
                        // Any exception, such as a DataBoundItem of another type, is swallowed by
                        // the empty catch, and in that case editing is allowed.
                        ClsASLottiTestata objASLottiTestata = (ClsASLottiTestata)e.Row.DataBoundItem;
                        if (objASLottiTestata != null)
                        {
                            //Se il lotto è già salvato e non è in stato aperto non si può modificare                   
                            if (objASLottiTestata.Codice.HasValue && objASLottiTestata.Stato != "A")
                            {
                                e.Cancel = true;
                            }

                        }
                        objASLottiTestata = null;
                    }
                    catch
                    {
                    }
                }
            }
        }

        /// <summary>
        /// Signs one lot synchronously. The lot must be ticked alone, must have a Codice, and must
        /// not be closed with a positive PDA_Stato; the user must then confirm. PreparaFirmaLotto
        /// then creates the files and the login form performs the signature.
        /// </summary>
        private void btnFirmaLotto_Click(object sender, EventArgs e)
        {
            int iRighe = 0;
            Cursor.Current = Cursors.WaitCursor;

            ClsASLottiTestata objASLottiTestata = null;

            try
            {
                // Commits a pending edit of the checkbox so that the "Seleziona" values read below
                // include the last click.
                grdLottiGestione.EndEdit();

                // Counting stops at the second ticked row, because that is enough to reject the
                // request. A null or DBNull cell counts as not ticked.
                foreach (GridViewRowInfo rowSel in grdLottiGestione.Rows)
                {
                    if (rowSel.Cells["Seleziona"].Value != null && rowSel.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rowSel.Cells["Seleziona"].Value) == true)
                    {
                        objASLottiTestata = (ClsASLottiTestata)rowSel.DataBoundItem;
                        iRighe++;
                        if (iRighe > 1)
                        {
                            break;
                        }
                    }
                }

                if (iRighe == 0)
                {
                    Utility.ClsException.GestException(enumErrore.msgSelezioneNonValida, Utility.enumErrorType.ATTENZIONE, "");
                    return;
                }

                if (iRighe > 1)
                {
                    Utility.ClsException.GestException(enumErrore.stApoi0097_0, Utility.enumErrorType.ATTENZIONE);
                    return;
                }


                string sMsgErr = "";
                // A row that was never saved has no Codice and cannot be signed.
                if (!objASLottiTestata.Codice.HasValue)
                {
                    //deve esserci un codice
                    Utility.ClsException.GestException(enumErrore.stApoi0099_0, Utility.enumErrorType.ATTENZIONE, new string[] { });
                    return;
                }

                // A closed lot whose PDA_Stato equals the name of
                // StatoPacchettoVersato.EsitoPositivo is refused. Closed lots with any other
                // PDA_Stato, and lots in other states, go on to the confirmation.
                if (objASLottiTestata.Stato == ClsStrutture.enumStatoLotto.Chiuso.GetDescription())
                {
                    if(objASLottiTestata.PDA_Stato == Enum.GetName(typeof(StatoPacchettoVersato), StatoPacchettoVersato.EsitoPositivo))
                    {
                        Utility.ClsException.GestException(enumErrore.msgOperazioneNonValida, Utility.enumErrorType.ATTENZIONE, Array.Empty<string>());
                        return;
                    }                    
                }

                //Setto sender o gestore, per ereditare dalla classe di gestione
                objASLottiTestata.senderPerGestore = this;

                //Conferma della firma del lotto
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.stApoi0100_0, objASLottiTestata.CodDescrittivo) != Utility.DialogResultBF.Yes)
                    return;

                string sPathFileUSR = "";
                string sPathFileP7M = "";

                if (!objASLottiTestata.PreparaFirmaLotto(out sPathFileUSR, out sPathFileP7M, out sMsgErr))
                    Utility.ClsException.GestException(sMsgErr, Utility.enumErrorType.ERRORE, "btnFirmaLotto_Click");
                else
                {
                    //Firma passiva preparata, richiedo le credenziali per la firma attiva
                    frm_DigitaSignLogin frmLogin = new frm_DigitaSignLogin(objASLottiTestata, sPathFileUSR, sPathFileUSR + ".p7m", false) { bImpersonator = true };
                    // The login form receives the USR path and the same path with ".p7m" appended.
                    // If no signature is made, the path deleted further below is sPathFileP7M as
                    // returned by PreparaFirmaLotto.
                    frmLogin.ShowDialog();

                    // The lot is set as signed only when the dialog reports a signature. If
                    // SettaLottoFirmato returns false, no message is shown here.
                    if (frmLogin.bFirmaEffettuata)
                    {
                        if (objASLottiTestata.SettaLottoFirmato())
                        {
                            // Clears the application-wide wait cursor, which the local
                            // Cursor.Current reset in the finally block does not do.
                            System.Windows.Forms.Application.UseWaitCursor = false;
                            Utility.ClsException.GestException(enumErrore.msgOperazioneRiuscita, Utility.enumErrorType.INFORMAZIONE);
                        }
                    }
                    else
                        //Firma non effettuata: elimino il path temporaneo
                        ClsGestoreFiles.DeletePath(sPathFileP7M, true);

                    frmLogin.Dispose();

                    // Reloads in both cases, signed or not, once preparation has succeeded. When
                    // preparation fails, only the error is logged and the grid is left as it is.
                    ReloadGrid();
                }

            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "btnFirmaLotto_Click");
            }
            finally
            {
                objASLottiTestata = null;
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Validates the single ticked lot and then starts the asynchronous close. Unlike signing,
        /// it passes the worker a copy reloaded from storage by Codice, not the object bound to the
        /// grid row.
        /// </summary>
        private void btnChiudiLotto_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                int iRighe = 0;

                ClsASLottiTestata objASLottiTestata = null;


                // Commits the checkbox edit so that the loop below sees the current selection.
                grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo rowSel in grdLottiGestione.Rows)
                {
                    if (rowSel.Cells["Seleziona"].Value != null && rowSel.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rowSel.Cells["Seleziona"].Value) == true)
                    {
                        objASLottiTestata = (ClsASLottiTestata)rowSel.DataBoundItem;
                        // GetByPk replaces the row object, so the checks below, and the worker,
                        // use stored values instead of any unsaved edits in the grid.
                        objASLottiTestata = ClsASLottiTestata.GetByPk(objASLottiTestata.Codice);
                        iRighe++;
                        if (iRighe > 1)
                        {
                            break;
                        }
                    }
                }

                if (iRighe == 0)
                {
                    Utility.ClsException.GestException(enumErrore.msgSelezioneNonValida, Utility.enumErrorType.ATTENZIONE);
                    return;
                }

                if (iRighe > 1)
                {
                    Utility.ClsException.GestException(enumErrore.stApoi0097_0, Utility.enumErrorType.ATTENZIONE);
                    return;
                }

                if (!objASLottiTestata.Codice.HasValue)
                {
                    Utility.ClsException.GestException(enumErrore.stApoi0099_0, Utility.enumErrorType.INFORMAZIONE, new string[] { });
                    return;
                }

                if (objASLottiTestata.Stato == "C")
                {
                    if (objASLottiTestata.PDA_Stato == Enum.GetName(typeof(StatoPacchettoVersato), StatoPacchettoVersato.EsitoPositivo))
                    {
                        Utility.ClsException.GestException(enumErrore.msgOperazioneNonValida, Utility.enumErrorType.INFORMAZIONE, Array.Empty<string>());
                        return;
                    }
                }

                //Setto sender o gestore, per ereditare dalla classe di gestione
                objASLottiTestata.senderPerGestore = this;

                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.stApoi0098_0, objASLottiTestata.CodDescrittivo) == Utility.DialogResultBF.Yes)
                {
                    // While a previous closing run is still busy, a confirmed request is dropped
                    // with no message, because RunWorkerAsync would throw on a busy worker.
                    if (!BackgroundWorker1.IsBusy)
                    {
    
                        //Provo ad aprire la form di log del processo
                        this.OpenTextLog();

                        // The header object becomes e.Argument in BackgroundWorker1_DoWork, and
                        // from there it goes to ChiudiLottoBeginInvoke.
                        BackgroundWorker1.RunWorkerAsync(objASLottiTestata);
                    }

                }
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException((errore.ToString()), Utility.enumErrorType.ERRORE, "btnChiudiLotto_Click");
            }
        }


        /// <summary>
        /// Moves the cursor to the grid's last row and opens its first cell for editing. The
        /// null-conditional skips the edit when there is no current row.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
                grdLottiGestione.CurrentRow?.Cells[0].BeginEdit();
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException((errore.ToString()), Utility.enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }
        }

        /// <summary>
        /// Discards edits not yet saved by reloading the list from the data layer and binding the
        /// grid to it again.
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                ReloadGrid();
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException((errore.ToString()), Utility.enumErrorType.ERRORE, "btnAnnullaRiga_Click");
            }
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate();
        }


        /// <summary>
        /// The form closes only when Salva returns true; after a failed save it stays open with the
        /// edits still in place.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                if (Salva() == true)
                    this.Close();
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException((errore.ToString()), Utility.enumErrorType.ERRORE, "btnSalvaEsci_Click");
            }
        }

        /// <summary>
        /// Saves only the row that was current when the button was pressed, and reports success or
        /// the message from SalvaRiga. A failure with an empty message shows nothing.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                string sMsgErr = String.Empty;
                grdLottiGestione.EndEdit();

                // The row is captured before the cursor moves, because moving changes CurrentRow
                // and the next row would be saved instead.
                GridViewRowInfo rigaModificata = grdLottiGestione.MasterView.CurrentRow;
                ClsWinFormGriglie.MoveCursorToNextRow(grdLottiGestione);

                if (SalvaRiga(rigaModificata, out sMsgErr) == true)
                    ClsException.GestException(enumErrore.msgOperazioneRiuscita, Utility.enumErrorType.INFORMAZIONE);
                else
                {
                    if (!String.IsNullOrEmpty(sMsgErr))
                    {
                        Utility.ClsException.GestException(enumErrore.stApoi0102_0, Utility.enumErrorType.ERRORE, new string[] { sMsgErr });
                    }
                }
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException((errore.ToString()), Utility.enumErrorType.ERRORE, "btnSalvaRiga_Click");
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }


        /// <summary>
        /// Reopens one lot after a chain of refusals: no single selection, no object, no Codice, a
        /// Naturay-integrated lot, a closed lot already sent to DocEasy, a closed lot with
        /// StatoArancia sent, waiting or archived, or a closed lot with a positive PDA_Stato. Each
        /// refusal shows its message and returns.
        /// </summary>
        private void btnApriLotto_Click(object sender, EventArgs e)
        {
            int iRighe = 0;

            ClsASLottiTestata objASLottiTestata = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdLottiGestione.EndEdit();


                foreach (GridViewRowInfo rowSel in grdLottiGestione.Rows)
                {
                    if (rowSel.Cells["Seleziona"].Value != null && rowSel.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rowSel.Cells["Seleziona"].Value) == true)
                    {
                        //Ricarico tutto il lotto
                        objASLottiTestata = (ClsASLottiTestata)rowSel.DataBoundItem;
                        iRighe++;
                        if (iRighe > 1)
                        {
                            break;
                        }

                    }
                }

                if (iRighe == 0)
                {
                    Utility.ClsException.GestException(enumErrore.msgSelezioneNonValida, Utility.enumErrorType.ATTENZIONE, "");
                    return;
                }

                if (iRighe > 1)
                {
                    Utility.ClsException.GestException(enumErrore.stApoi0097_0, Utility.enumErrorType.ATTENZIONE);
                    return;
                }



                string sMsgErr = "";

                // Reached when the single ticked row has no bound object, for example a grid row
                // with nothing behind it.
                if (objASLottiTestata == null)
                {
                    Utility.ClsException.GestException(enumErrore.stApoi0101_0, Utility.enumErrorType.ATTENZIONE, new string[] { });
                    return;
                }


                if (!objASLottiTestata.Codice.HasValue)
                {
                    //deve esserci un codice
                    Utility.ClsException.GestException(enumErrore.stApoi0099_0, Utility.enumErrorType.ATTENZIONE, new string[] { });
                    return;
                }


                //Setto sender o gestore, per ereditare dalla classe di gestione
                objASLottiTestata.senderPerGestore = this;

                //Messaggio del tipo e vuoi effettivamente aprire il lotto ยง XXXXX ยง
                //messaggio di conferma

                //Se è chiuso, ed è naturay chiudi, no si può aprire se e stato incluso in un lotto di naturay
                if (ClsSistema.Naturay && objASLottiTestata.CodiceLottoNaturay != null)
                {
                    // When the Naturay option is on, any lot with a CodiceLottoNaturay is refused,
                    // whatever its Stato.
                    Utility.ClsException.GestException(enumErrore.LottoIntegratoNaturay, Utility.enumErrorType.ATTENZIONE);
                    return;
                }


                // Compares the literal "C", while the following checks compare the description of
                // enumStatoLotto.Chiuso.
                if (objASLottiTestata.Stato == "C" && objASLottiTestata.StatoDocEasy == enumAVDocEasyStatoLotto.STATO_INVIATO.GetDescription())
                {
                    Utility.ClsException.GestException(enumErrore.LottoInvioDocEasy, Utility.enumErrorType.ATTENZIONE);
                    return;
                }


                if (objASLottiTestata.Stato == ClsStrutture.enumStatoLotto.Chiuso.GetDescription())
                {
                    if (objASLottiTestata.StatoArancia == enumAVArchiviaLista.STATO_INVIATO.GetDescription() || objASLottiTestata.StatoArancia == enumAVArchiviaLista.STATO_ATTESA.GetDescription() || objASLottiTestata.StatoArancia == enumAVArchiviaLista.STATO_ARCHIVIATO.GetDescription())
                    {
                        Utility.ClsException.GestException(enumErrore.msgOperazioneNonRiuscita, Utility.enumErrorType.ATTENZIONE, Array.Empty<string>());
                        return;
                    }
                }

                if (objASLottiTestata.Stato == ClsStrutture.enumStatoLotto.Chiuso.GetDescription())
                {
                    if (objASLottiTestata.PDA_Stato == Enum.GetName(typeof(StatoPacchettoVersato), StatoPacchettoVersato.EsitoPositivo))
                    {
                        Utility.ClsException.GestException(enumErrore.msgOperazioneNonValida, Utility.enumErrorType.ATTENZIONE, Array.Empty<string>());
                        return;
                    }

                }

                if (objASLottiTestata.Stato.ToUpper().Trim() == ClsStrutture.enumStatoLotto.Chiuso.GetDescription() && objASLottiTestata.Stato.ToUpper().Trim() ==  ClsStrutture.enumStatoLotto.Firmato.GetDescription())
                {
                    Utility.ClsException.GestException(enumErrore.ErrAperturaLoto, Utility.enumErrorType.ATTENZIONE, Array.Empty<string>());
                    return;
                }
                

                // Everything after this point runs only if the user confirms reopening.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.stApoi0105_0, objASLottiTestata.CodDescrittivo) == Utility.DialogResultBF.Yes)
                {

                    // Only signed lots are offered CopiaLottiFirmati, through a second Yes/No
                    // question. Answering No skips the copy, but the password check and the
                    // reopening still follow.
                    if(objASLottiTestata.Stato  == ClsStrutture.enumStatoLotto.Firmato.GetDescription())
                    {
                        //Utilizzo del nuovo motore per copiare i documenti firmati in una struttura esterna
                        //Il metodo si occuperà di chiudere effettivamente il lotto Lancio quello obsoleto per gestione in caso di problemi
                        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ErrAperturaFirmatoChiediNuoviFormati) == Utility.DialogResultBF.Yes)
                            CopiaLottiFirmati();

                    }

                    //Controllo se lo date nascono firmato devo obbligare a reimmettere le credenziali per aprirlo
                    if (objASLottiTestata.Stato == ClsStrutture.enumStatoLotto.Firmato.GetDescription())
                    {
                        // A signed lot also needs the password form: a false result from
                        // GetProcedi ends the method without reopening, even if CopiaLottiFirmati
                        // has already run.
                        bool bRichiestaPassword = true;
                        Frm_RichiediPassword objFormPwd =  new Frm_RichiediPassword();
                        objFormPwd.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.ApriLottiFirmati);
                        objFormPwd.ShowDialog();

                        bRichiestaPassword =  objFormPwd.GetProcedi();

                        objFormPwd.Dispose();

                        //Se false non procedo all'apertura
                        if (bRichiestaPassword == false)
                            return;
                    }


                    // ApriLotto reports failure through sMsgErr, which is logged as an error. Only
                    // on success is the grid reloaded to show the new state.
                    if (!objASLottiTestata.ApriLotto(out sMsgErr))
                        Utility.ClsException.GestException(sMsgErr, Utility.enumErrorType.ERRORE, "btnApriLotto_Click");
                    else
                    {
                        Utility.ClsException.GestException(enumErrore.msgOperazioneRiuscita, Utility.enumErrorType.INFORMAZIONE);
                        ReloadGrid();

                    }

                }
            }
            catch (Exception errore)
            {
                Utility.ClsException.GestException(errore.ToString(), Utility.enumErrorType.ERRORE, "btnApriLotto_Click");
            }
            finally
            {
                objASLottiTestata = null;
                Cursor.Current = Cursors.Default;
            }
        }

    }
}
