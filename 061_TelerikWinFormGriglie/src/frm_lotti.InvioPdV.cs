/*
 * Sends the documents of closed batches ("lotti") shown in grdLottiGestione to two remote services
 * named Fenberia and Arancia, and exports an Arancia package as a ZIP file. The buttons call
 * batch-level routines with either INVIO or AGGIORNAMENTO. For Arancia,
 * ElaboraLottiSelezionatiArancia counts the ticked rows, asks for confirmation, then switches
 * ClsException into Stack mode so the messages raised per row are gathered. InvioLottiArancia then
 * runs the single-row methods, and the gathered messages are shown together after the grid
 * reloads. Each single-row method first runs a chain of checks that return early with a message,
 * then calls the send or ZIP helper and records the outcome. The parts share ClsException's
 * message mode and list, Cursor.Current and FiltroCodLotti.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI.Localization;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.RadDock;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : VELTADEX_RadForm
    {
        #region tab PdV Fenberia

        /// <summary>
        /// invio dei documenti del Lotto usando Fenberia
        /// </summary>
        private void InvioDocumentiFenberia(GridViewRowInfo row, out bool berroriPreInvio, bool breinvio)
        {
            // Filled through the out parameter of the send helper; empty after the call means the
            // helper reported no error.
            string erroreInvio = "";
            int idPacchettoFenberia = 0;
            // Starts true so that every early return during the checks, and any exception thrown
            // before the send, reports a pre-send error to the caller; it becomes false only just
            // before the send call.
            berroriPreInvio = true;
            // The cursor is restored in the finally block, so every return path and any exception
            // leave the default cursor.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                #region check preliminari
                // A null bound item casts to null and is caught below; a bound item of another
                // type makes the cast throw, which ends in the catch block.
                ClsASLottiTestata lotto = (ClsASLottiTestata)row.DataBoundItem;
                if (lotto == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNonTrovato);
                    return;
                }
                // Codice is nullable, and its value is needed below to load the batch's documents
                // and to read or store the Fenberia status.
                if (!lotto.Codice.HasValue)
                {
                    ClsException.GestException(Utility.enumErrore.lottoSenzaCodice);
                    return;
                }
                lotto.senderPerGestore = this;

                // Controllo abilitazione PDV
                TestaTipoDocumento testa_TipoDocumento = TestaTipoDocumento.GetByPk((int)lotto.TipoDocumento);
                // Checked before the batch state, so a document type that is not enabled for Fenberia
                // is reported even for batches that are still open.
                if (!TestaTipoDocumento.GetflgFenberia(testa_TipoDocumento.Codice))
                {
                    ClsException.GestException(Utility.enumErrore.PdV_FenberiaNoAbilitati);
                    return;
                }

                // Only the exact, case-sensitive value "C" passes; any other state, null included,
                // stops the send.
                if (lotto.Stato != "C")
                {
                    ClsException.GestException(Utility.enumErrore.Fenberia_lottoNonChiuso);
                    return;
                }

                List<Documento> listaDoc = new List<Documento>();
                // The documents are loaded by batch code; a null result and an empty list both
                // raise the same "no documents found" message.
                listaDoc = ClsASLottiTestata.GetDocumentiPerLotto(lotto.Codice.Value);
                if (listaDoc == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }
                if (listaDoc.Count == 0)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }

                // This company code is the key for the parameter lookup below and is also passed
                // to the send helper as the company argument.
                if (string.IsNullOrEmpty(lotto.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(Utility.enumErrore.Fenberia_identificativoDittaVuoto);
                    return;
                }

                #region verifica stato PdV
                // Any stored Fenberia status means the batch was already sent, so it is skipped. The
                // message is raised only when breinvio is true; otherwise the skip is silent.
                if (!string.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(lotto.Codice)))
                {
                    if (breinvio)
                        ClsException.GestException(Utility.enumErrore.Fenberia_lottoGiaInviato);
                    // This return leaves berroriPreInvio true, so a batch skipped because it was
                    // already sent still counts as a pre-send stop for the caller.
                    return;
                }
                #endregion

                // The parameter record must exist before its user and password are read from it.
                if (ClsFE_Parametri.GetByPk(lotto.CodiceAnagraficaDittaZalveNix) == null)
                {
                    ClsException.GestException(Utility.enumErrore.Fenberia_impostazioni);
                    return;
                }
                string utenteFenberia = ClsFE_Parametri.GetuserFenberia(lotto.CodiceAnagraficaDittaZalveNix);
                string passwordFenberia = ClsFE_Parametri.GetpasswordFenberia(lotto.CodiceAnagraficaDittaZalveNix);
                // A missing user or a missing password raises the same settings message as a
                // missing parameter record.
                if (string.IsNullOrEmpty(utenteFenberia) || string.IsNullOrEmpty(passwordFenberia))
                {
                    ClsException.GestException(Utility.enumErrore.Fenberia_impostazioni);
                    return;
                }
                #endregion

                int rtCodice = 0;
                #region invio pacchetto Fenberia
                Cursor.Current = Cursors.WaitCursor;
                // From here on a failure is a send failure, not a pre-send one, even when the
                // helper returns an error or throws.
                berroriPreInvio = false;
                Cls_Pers_HH_Parametri_Fenberia.Fenberia_InvioDocumenti(listaDoc, testa_TipoDocumento
                    , lotto.CodiceAnagraficaDittaZalveNix//codAzienda
                    , lotto.CodDescrittivo
                    , out rtCodice
                    , out erroreInvio
                    , out idPacchettoFenberia);
                // A status is saved only when the error is empty, rtCodice is above zero and a
                // non-zero package id came back; for example rtCodice 3 with package id 57 stores
                // "INVIATO" with id 57 and shows an information message carrying "3". An empty
                // error with rtCodice 0 records nothing and shows nothing.
                if (string.IsNullOrEmpty(erroreInvio))
                {
                    if (rtCodice > 0 && idPacchettoFenberia != 0)
                    {
                        ClsASLottiTestata.UpdateStatoFenberiaIniziale(idPacchettoFenberia, "INVIATO", lotto.Codice);
                        ClsException.GestException(Utility.enumErrore.PdV_FenberiaInvioOK, Utility.enumErrorType.INFORMAZIONE, rtCodice.ToString());
                    }
                }
                else
                    ClsException.GestException(erroreInvio, Utility.enumErrorType.ERRORE, "InvioDocumentiFenberia");
                #endregion

                // FiltroCodLotti is cleared only when the method gets past every check; early
                // returns keep its current value.
                FiltroCodLotti = null;
            }
            catch (Exception ex)
            {
                // The full exception text is reported and not rethrown, so one failing batch does
                // not stop a loop that calls this method per row.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InvioDocumentiFenberia");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void btnInviaDocumentiFenberia_Click(object sender, EventArgs e)
        {
            // The Fenberia send button passes INVIO to ElaboraLottiSelezionati.
            ElaboraLottiSelezionati(enumTipoElaborazioneLotti.INVIO);
        }

        private void btnAggiornaStatoFenberia_Click(object sender, EventArgs e)
        {
            // The Fenberia refresh button passes AGGIORNAMENTO to ElaboraLottiSelezionati.
            ElaboraLottiSelezionati(enumTipoElaborazioneLotti.AGGIORNAMENTO);
        }

        private void btnExportPdVZip_Click(object sender, EventArgs e)
        {
            EsportaPdV_Zip();
        }
        #endregion

        #region tab PdV Arancia

        /// <summary>
        /// conferma di invio coninuazione del Lotto
        /// </summary>
        private void InvioDocumentiArancia(GridViewRowInfo row, out bool isProcedi)
        {
            string erroreInvio = string.Empty;
            string result_nomePacchettoVersamentoArancia = string.Empty;
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            // Stays false unless the send succeeds; InvioLottiArancia reads it to decide whether
            // to reload the batch.
            isProcedi = false;
            ClsASLottiTestata lotto = null;
            try
            {
                #region check preliminari
                lotto = (ClsASLottiTestata)row.DataBoundItem;
                if (lotto == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNonTrovato);
                    return;
                }
                if (!lotto.Codice.HasValue)
                {
                    ClsException.GestException(Utility.enumErrore.lottoSenzaCodice);
                    return;
                }
                lotto.senderPerGestore = this;

                // Controllo abilitazione PDV
                TestaTipoDocumento testa_TipoDocumento = TestaTipoDocumento.GetByPk((int)lotto.TipoDocumento);
                // The enabling flag is read from the loaded document-type record. Messages from
                // here on carry CodDescrittivo, so stacked messages from several rows can be told
                // apart.
                if (!testa_TipoDocumento.flgArancia)
                {
                    ClsException.GestException(Utility.enumErrore.PdV_ArancNoAbilitati, Utility.enumErrorType.ERRORE, lotto.CodDescrittivo);
                    return;
                }

                // As for Fenberia, only the exact state "C" (closed) passes.
                if (lotto.Stato != "C")
                {
                    ClsException.GestException(Utility.enumErrore.lotto_nonChiuso, Utility.enumErrorType.ERRORE, lotto.CodDescrittivo);
                    return;
                }

                List<Documento> listaDoc = new List<Documento>();
                listaDoc = ClsASLottiTestata.GetDocumentiPerLotto(lotto.Codice.Value);
                if (listaDoc == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }
                if (listaDoc.Count == 0)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }

                if (string.IsNullOrEmpty(lotto.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(Utility.enumErrore.FE_identificativoDittaVuoto);
                    return;
                }

                #region verifica stato PdV
                // Only "INVIATO", "ARCHIVIATO" and "ATTESA" block a new send; null, empty or any
                // other status lets the batch be sent again.
                if (!string.IsNullOrEmpty(lotto.StatoArancia))
                {
                    if (lotto.StatoArancia == "INVIATO" || lotto.StatoArancia == "ARCHIVIATO" || lotto.StatoArancia == "ATTESA")
                    {
                        ClsException.GestException(Utility.enumErrore.Arancia_statoPdV, Utility.enumErrorType.ERRORE, lotto.CodDescrittivo);
                        return;
                    }
                }
                #endregion

                // Only the existence of the parameter record is checked here; no user or password
                // is read on this path.
                ClsFE_Parametri parametriArancia = ClsFE_Parametri.GetByPk(lotto.CodiceAnagraficaDittaZalveNix);
                if (parametriArancia == null)
                {
                    ClsException.GestException(Utility.enumErrore.Arancia_impostazioni);
                    return;
                }
                #endregion

                int rtCodice = 0;
                #region invio pacchetto Arancia
                Cursor.Current = Cursors.WaitCursor;
                // AnnoImpostaZalveNix goes through Convert.ToInt16 before widening to int, so a
                // year that cannot be converted, such as one above 32767, throws and ends in the
                // catch block.
                Cls_Pers_HH_Parametri_Arancia.Arancia_InvioDocumenti(listaDoc, testa_TipoDocumento
                    , (int)Convert.ToInt16(lotto.AnnoImpostaZalveNix)//annoContabile
                    , lotto.CodiceAnagraficaDittaZalveNix//codAzienda
                    , lotto.CodDescrittivo
                    , out rtCodice
                    , out erroreInvio
                    , out result_nomePacchettoVersamentoArancia);
                if (string.IsNullOrEmpty(erroreInvio))
                {
                    // Success needs an empty error, rtCodice above zero and a non-null package
                    // name; an empty package name still counts as success.
                    if (rtCodice > 0 && result_nomePacchettoVersamentoArancia != null)
                    {
                        #region aggiorna stato PdV lotto
                        lotto.NomePacchettoVersamentoArancia = result_nomePacchettoVersamentoArancia;
                        // The report name and RdV are cleared so that values from an earlier send
                        // do not stay next to the new package name; Update then saves the batch.
                        lotto.NomeRapportoVersamentoArancia = null;
                        lotto.StatoArancia = "INVIATO";
                        lotto.RdVArancia = null;
                        lotto.Update();
                        #endregion

                        ClsException.GestException(Utility.enumErrore.PdV_ArancInvioOK, Utility.enumErrorType.ERRORE, lotto.CodDescrittivo, rtCodice.ToString());
                        // This is the only place isProcedi becomes true.
                        isProcedi = true;
                    }
                }
                else
                    ClsException.GestException(erroreInvio, Utility.enumErrorType.ERRORE, "InvioDocumentiArancia");
                #endregion

                FiltroCodLotti = null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InvioDocumentiArancia");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void btnInviaDocumentiArancia_Click(object sender, EventArgs e)
        {
            ElaboraLottiSelezionatiArancia(enumTipoElaborazioneLotti.INVIO);
        }

        private void btnAggiornaStatoArancia_Click(object sender, EventArgs e)
        {
            ElaboraLottiSelezionatiArancia(enumTipoElaborazioneLotti.AGGIORNAMENTO);
        }

        private void btnExportPdVZipArancia_Click(object sender, EventArgs e)
        {
            // ElaboraLottiSelezionatiArancia leaves the mode on Stack when it collected no
            // messages, so the single-row export resets it to Conferma and empties the list,
            // making its messages show at once.
            ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Conferma;
            ClsException.AzzeraListaMessaggiErrore();
            EsportaPdV_ZipArancia();
        }

        /// <summary>
        /// esporta .zip parte PdV inviato Arancia
        /// </summary>
        private void EsportaPdV_ZipArancia()
        {
            string erroreInvio = string.Empty;
            string pathFile = string.Empty;
            string result_nomePacchettoVersamentoArancia = string.Empty;
            // Always true on this path and passed as is to the ZIP helper.
            bool isRelease = true;
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            ClsASLottiTestata lotto = null;
            try
            {
                #region check preliminari
                // Export works on the grid's current row, not on the rows ticked in the Seleziona
                // column.
                if (grdLottiGestione.MasterView.CurrentRow == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNonTrovato);
                    return;
                }
                lotto = (ClsASLottiTestata)grdLottiGestione.MasterView.CurrentRow.DataBoundItem;
                if (lotto == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNonTrovato);
                    return;
                }
                if (!lotto.Codice.HasValue)
                {
                    ClsException.GestException(Utility.enumErrore.lottoSenzaCodice);
                    return;
                }
                lotto.senderPerGestore = this;

                // controllo abilitazione DDV
                TestaTipoDocumento testa_TipoDocumento = TestaTipoDocumento.GetByPk((int)lotto.TipoDocumento);
                if (!testa_TipoDocumento.flgArancia)
                {
                    ClsException.GestException(Utility.enumErrore.PdV_ArancNoAbilitati);
                    return;
                }

                if (lotto.Stato != "C")
                {
                    ClsException.GestException(Utility.enumErrore.Arancia_lottoNonChiuso);
                    return;
                }

                List<Documento> listaDoc = new List<Documento>();
                listaDoc = ClsASLottiTestata.GetDocumentiPerLotto(lotto.Codice.Value);
                if (listaDoc == null)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }
                if (listaDoc.Count == 0)
                {
                    ClsException.GestException(Utility.enumErrore.lottoNessunDocumentoTrovato);
                    return;
                }

                if (string.IsNullOrEmpty(lotto.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(Utility.enumErrore.FE_identificativoDittaVuoto);
                    return;
                }

                #region verifica stato PdV
                // Only "ARCHIVIATO" blocks the export; batches already "INVIATO" or in "ATTESA"
                // can still be exported, unlike the send path.
                if (!string.IsNullOrEmpty(lotto.StatoArancia))
                {
                    if (lotto.StatoArancia == "ARCHIVIATO")
                    {
                        ClsException.GestException(Utility.enumErrore.Arancia_ArchiviatoDal);
                        return;
                    }
                }
                #endregion

                ClsFE_Parametri parametriArancia = ClsFE_Parametri.GetByPk(lotto.CodiceAnagraficaDittaZalveNix);
                if (parametriArancia == null)
                {
                    ClsException.GestException(Utility.enumErrore.Arancia_impostazioni);
                    return;
                }
                #endregion

                #region conferma operazione
                // The question shows the batch name and the document count; answering No returns
                // before any file dialog opens.
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.FE_domandaExportZIP, lotto.CodDescrittivo, listaDoc.Count.ToString()) == Utility.DialogResultBF.No)
                    return;
                #endregion

                var saveFileDialog1 = new SaveFileDialog();
                saveFileDialog1.Filter = "ZIP files (*.zip)|*.zip";
                // The proposed name is CodDescrittivo, a dash, then DataChiusura as
                // ddMMyyyyhhmmss. Because "hh" is the 12-hour clock, a closing time of 14:05:09
                // ends the name with 020509, the same as 02:05:09.
                saveFileDialog1.FileName = String.Format("{0}-{1,0:ddMMyyyyhhmmss}", lotto.CodDescrittivo, lotto.DataChiusura);
                saveFileDialog1.RestoreDirectory = true;

                if (saveFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    pathFile = saveFileDialog1.FileName;
                }
                // Cancelling the dialog leaves pathFile empty, so nothing is exported, no message
                // is shown and FiltroCodLotti is kept.
                if (!string.IsNullOrEmpty(pathFile))
                {
                    int rtCodice = 0;
                    #region export ZIP
                    Cursor.Current = Cursors.WaitCursor;
                    // The export does not change StatoArancia or the package name on the batch;
                    // rtCodice and the returned package name are not read after this call.
                    Cls_Pers_HH_Parametri_Arancia.Arancia_InvioDocumentiZip(listaDoc
                        , testa_TipoDocumento
                        , isRelease
                        , pathFile
                        , (int)Convert.ToInt16(lotto.AnnoImpostaZalveNix)//annoContabile
                        , lotto.CodiceAnagraficaDittaZalveNix//codAzienda
                        , lotto.CodDescrittivo
                        , out rtCodice
                        , out erroreInvio
                        , out result_nomePacchettoVersamentoArancia);
                    #endregion
                    // The success message depends only on an empty error; rtCodice is not checked
                    // here.
                    if (string.IsNullOrEmpty(erroreInvio))
                    {
                        ClsException.GestException(Utility.enumErrore.FE_ZipOK);
                    }
                    else
                        ClsException.GestException(erroreInvio, Utility.enumErrorType.ERRORE, "EsportaPdV_ZipArancia");
                    FiltroCodLotti = null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EsportaPdV_ZipArancia");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// funzione che smista l'invio dei documenti in base remoto usando Arancia
        /// </summary>
        private void ElaboraLottiSelezionatiArancia(enumTipoElaborazioneLotti tipoElaborazione)
        {
            // The selected rows are scanned twice, once here to count them for the question and
            // once in InvioLottiArancia to process them.
            int conta_PreElaborati = 0;
            ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Conferma;
            ClsException.AzzeraListaMessaggiErrore();
            // EndEdit commits a checkbox that is still being edited, so the cell the user clicked
            // last is counted.
            grdLottiGestione.EndEdit();
            foreach (GridViewRowInfo rwInfo in grdLottiGestione.Rows)
            {
                // Null and DBNull count as unticked; any other value goes through
                // Convert.ToBoolean, so a string "True" also counts as ticked.
                if (rwInfo.Cells["Seleziona"].Value != null && rwInfo.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rwInfo.Cells["Seleziona"].Value))
                {
                    conta_PreElaborati += 1;
                }
            }
            // With no ticked rows, the batch-not-found message is shown and nothing is asked.
            if (conta_PreElaborati == 0)
            {
                ClsException.GestException(Utility.enumErrore.lottoNonTrovato);
                return;
            }
            if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
            {
                // INVIO asks the send question; any other value asks the refresh question. Either
                // way the count of ticked rows is shown.
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.FE_invioLotti, conta_PreElaborati.ToString()) == Utility.DialogResultBF.No)
                {
                    return;
                }
            }
            else
            {
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.FE_aggiornaLotti, conta_PreElaborati.ToString()) == Utility.DialogResultBF.No)
                {
                    return;
                }
            }

            // In Stack mode the single-row methods add their messages to a list instead of showing
            // each one; the list is emptied first so only this run's messages are gathered.
            ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Stack;
            ClsException.AzzeraListaMessaggiErrore();

            InvioLottiArancia(tipoElaborazione);
            // The grid is reloaded after all rows are processed, so statuses changed by the sends
            // show up.
            ReloadGrid();

            List<ClsErrore> errori = ClsException.GetListaMessaggiErrore();
            // The gathered messages are joined one per line and shown in a single Conferma dialog.
            // With no messages the mode stays Stack.
            if (errori != null)
            {
                if (errori.Count > 0)
                {
                    ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Conferma;
                    ClsException.GestException(string.Join(Environment.NewLine, errori.Select(x => x.Descrizione.ToString()).ToArray()), Utility.enumErrorType.ERRORE, "ElaboraLottiSelezionatiArancia");
                }
            }
        }

        /// <summary>
        /// usa Arancia
        /// </summary>
        private void InvioLottiArancia(enumTipoElaborazioneLotti tipoElaborazione)
        {
            // The ticked state is read again row by row with the same test used for counting.
            foreach (GridViewRowInfo rwInfo in grdLottiGestione.Rows)
            {
                if (rwInfo.Cells["Seleziona"].Value != null && rwInfo.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rwInfo.Cells["Seleziona"].Value))
                {
                    bool isProcedi = true;
                    var lottoInvio = (ClsASLottiTestata)rwInfo.DataBoundItem;
                    if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
                    {
                        bool isProcedi_ = true;
                        InvioDocumentiArancia(rwInfo, out isProcedi_);
                        // The batch is reloaded by code only after a successful send.
                        if (isProcedi_)
                            lottoInvio = ClsASLottiTestata.GetByPk(lottoInvio.Codice);
                    }
                    if (tipoElaborazione == enumTipoElaborazioneLotti.AGGIORNAMENTO)
                    {
                        // For a refresh the batch is always reloaded from its code, so
                        // AggiornaStatoArancia receives the stored values and not the grid's bound
                        // copy; isProcedi is passed as false.
                        isProcedi = false;
                        lottoInvio = ClsASLottiTestata.GetByPk(lottoInvio.Codice);
                        AggiornaStatoArancia(lottoInvio, isProcedi);
                    }
                }
            }
        }
        #endregion
    }
}
