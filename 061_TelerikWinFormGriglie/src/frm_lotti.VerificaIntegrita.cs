/*
 * Handles the buttons of the lots form that act on lots chosen in grdLottiGestione. Most handlers
 * read the "Seleziona" checkbox column and cast each row's DataBoundItem to ClsASLottiTestata;
 * EsportaPdV_Zip uses the grid's current row instead. The handlers open the document viewer for
 * IPdCHECK or IPdD documents, run the periodic integrity check after a digital-sign login, export
 * a lot to a zip, and send lots to Fenberia and poll their state. InvioLottiFenberia calls
 * InvioDocumentiFenberia before AggiornaStatoFenberia. Problems are reported through
 * ClsException.GestException and are not rethrown.
 */
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using System.IO;
using Environment = System.Environment;
using Keys = System.Windows.Forms.Keys;
using ZalvoLia;
using Button = System.Windows.Forms.Button;
using ContextMenuStrip = System.Windows.Forms.ContextMenuStrip;
using Encoding = System.Text.Encoding;
using FormBorderStyle = System.Windows.Forms.FormBorderStyle;
using Image = System.Drawing.Image;
using Label = System.Windows.Forms.Label;
using MessageBoxDefaultButton = System.Windows.Forms.MessageBoxDefaultButton;
using MessageBoxOptions = System.Windows.Forms.MessageBoxOptions;
using Path = System.IO.Path;
using TabControl = System.Windows.Forms.TabControl;
using Telerik.WinControls;
using Telerik.WinControls.RadForm;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : VELTADEX_RadForm
    {
        /// <summary>
        /// Needs exactly one ticked row. It loads that lot's IPdCHECK documents with
        /// GetAllDocByCodicelottoTipo and shows them in a modal frm_Visualizzatore.
        /// </summary>
        private void btnViewIControlloPeriodico_Click(object sender, EventArgs e)
        {
            int Selezioni = 0;
            ClsASLottiTestata oLottoSelezionato = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Commits a pending cell edit first, so a checkbox ticked just before the click is
                // read with its new value.
                grdLottiGestione.EndEdit();
                foreach (GridViewRowInfo rw in grdLottiGestione.Rows)
                {
                    // A Seleziona cell that is null or DBNull counts as not ticked.
                    // Convert.ToBoolean is reached only when the cell holds a real value.
                    if (rw.Cells["Seleziona"].Value != null && rw.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rw.Cells["Seleziona"].Value) == true)
                    {
                        oLottoSelezionato = (ClsASLottiTestata)rw.DataBoundItem;
                        Selezioni++;
                        // The exact count is not needed, only whether it is above one. With three
                        // ticked rows the loop stops at Selezioni = 2 and BF196 is shown.
                        if (Selezioni > 1)
                        {
                            break;
                        }
                    }
                }
                if (Selezioni == 0)
                {
                    ClsException.GestException(enumErrore.BF712);
                    return;
                }
                else if (Selezioni > 1)
                {
                    ClsException.GestException(enumErrore.BF196);
                    return;
                }
                else
                {
                    // Covers a ticked row whose DataBoundItem is not a lot object. The cast then
                    // yields null and is reported like an empty selection.
                    if (oLottoSelezionato == null)
                    {
                        Application.UseWaitCursor = false;
                        ClsException.GestException(enumErrore.BF712);
                        return;
                    }
                    if (oLottoSelezionato.Codice == null)
                    {
                        Application.UseWaitCursor = false;
                        ClsException.GestException(enumErrore.BF713);
                        return;
                    }
                    // The type filter is the enum member's name as text. The resulting dictionary
                    // goes to the viewer unchanged.
                    Dictionary<int, List<int>> arrIDDocLotto = ClsAS_IndiciPacchetti.GetAllDocByCodicelottoTipo(oLottoSelezionato.Codice.Value, ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK.ToString());
                    if (arrIDDocLotto.Count > 0)
                    {
                        frm_Visualizzatore frm_img = new frm_Visualizzatore(arrIDDocLotto, true);
                        frm_img.WindowState = FormWindowState.Normal;
                        // ShowDialog blocks until the viewer closes. A form shown modally is not
                        // disposed on close, so Dispose is called explicitly.
                        frm_img.ShowDialog();
                        frm_img.Dispose();
                    }
                    else
                    {
                        // An empty result is not an error. The BF812 description is shown as a
                        // warning with the handler name as context.
                        ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.BF812), enumErrorType.ATTENZIONE, "btnViewIControlloPeriodico_Click");
                    }
                }
            }
            catch
            {
                // Any exception ends here as BF2176. Unlike btnIPdD_Click, no exception text is
                // passed along.
                ClsException.GestException(enumErrore.BF2176, enumErrorType.ATTENZIONE);
            }
            finally
            {
                oLottoSelezionato = null;
                // Runs on every path, including the early returns, so the wait cursor is always
                // reset.
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Needs no selection. It loads every IPdD document across all lots and shows them in the
        /// same viewer as the handler above.
        /// </summary>
        private void btnIPdD_Click(object sender, EventArgs e)
        {
            try
            {
                var arrIDDocLotto = ClsAS_IndiciPacchetti.GetAllDocByTipo(ClsAS_IndiciPacchetti.TipoDoc.IPdD.ToString());
                if (arrIDDocLotto.Count > 0)
                {
                    frm_Visualizzatore frm_img = new frm_Visualizzatore(arrIDDocLotto, true);
                    frm_img.WindowState = FormWindowState.Normal;
                    frm_img.ShowDialog();
                    frm_img.Dispose();
                }
                else
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.BF812), enumErrorType.ATTENZIONE, "btnIPdD_Click");
                }
            }
            catch (Exception ex)
            {
                // The full exception text goes with BF2176 as extra detail.
                ClsException.GestException(enumErrore.BF2176, enumErrorType.ATTENZIONE, ex.ToString());
            }
        }

        /// <summary>
        /// Counts the ticked rows and asks for confirmation. After a digital-sign login it checks
        /// each ticked lot in the "Versato" state with ClsPachettoArchiviazione.ControllaIntegrita.
        /// It then shows one combined message with a line per lot and reloads the grid.
        /// </summary>
        private void btnVerificaIntegritaperiodica_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                int Selezioni = 0;
                int idCertificatoFirmaDigitalSign = 0;
                grdLottiGestione.EndEdit();
                foreach (GridViewRowInfo rw in grdLottiGestione.Rows)
                {
                    if (rw.Cells["Seleziona"].Value != null && rw.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rw.Cells["Seleziona"].Value) == true)
                    {
                        Selezioni++;
                    }
                }
                if (Selezioni == 0)
                {
                    ClsException.GestException(enumErrore.BF712, enumErrorType.INFORMAZIONE);
                    return;
                }
                else
                {
                    // The confirmation carries the number of ticked rows. Answering No stops
                    // before the login form appears.
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.BF1572, Selezioni.ToString()) == DialogResultBF.No)
                    {
                        return;
                    }
                    // The using block disposes the login form on every exit, including the early
                    // returns inside it.
                    using (frm_DigitaSignLogin frmDigitalSignLogin = new frm_DigitaSignLogin(true, false))
                    {
                        ClsDigitalSign objDigitalSignControlloIntegritaPeriodica = null;
                        frmDigitalSignLogin.ShowDialog();
                        // The login form may hand back no signer object. In that case one is
                        // created later, on the first lot that needs it, with this form as
                        // argument.
                        objDigitalSignControlloIntegritaPeriodica = frmDigitalSignLogin.objDigitalSign;
                        idCertificatoFirmaDigitalSign = frmDigitalSignLogin.idCertificatoFirmaDigitalSign;
                        // If the login form reports that the signing check did not pass, BF1276 is
                        // shown and no lot is processed.
                        if (!frmDigitalSignLogin.bChekFirmaDigitalSign)
                        {
                            ClsException.GestException(enumErrore.BF1276, enumErrorType.ATTENZIONE);
                            frmDigitalSignLogin.Dispose();
                            return;
                        }
                        // Collects one text block per ticked row, in grid order, for the single
                        // summary message shown at the end.
                        string EsitoTestoControllo = string.Empty;
                        foreach (GridViewRowInfo rw in grdLottiGestione.Rows)
                        {
                            string Esito = string.Empty;

                            if (rw.Cells["Seleziona"].Value != null && rw.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rw.Cells["Seleziona"].Value) == true)
                            {
                                Cursor.Current = Cursors.WaitCursor;
                                ClsASLottiTestata CurrentLotto = (ClsASLottiTestata)rw.DataBoundItem;
                                // A lot without Codice stops the whole run. Lots already checked
                                // in this run get no summary, and the grid is not reloaded.
                                if (CurrentLotto.Codice == null)
                                {
                                    ClsException.GestException(enumErrore.BF713, enumErrorType.INFORMAZIONE);
                                    return;
                                }
                                // Only lots whose PDA_Stato equals the name of
                                // StatoPacchettoVersato.Versato are checked. Every other ticked
                                // lot gets a "non archiviato" line.
                                if (CurrentLotto.PDA_Stato == StatoPacchettoVersato.Versato.ToString())
                                {
                                    if (objDigitalSignControlloIntegritaPeriodica == null)
                                    {
                                        objDigitalSignControlloIntegritaPeriodica = new ClsDigitalSign(this);
                                    }
                                    // Parameters are reread for every lot. The check percentage
                                    // defaults to 100 when PercentualeControlloIntegrita is null;
                                    // a stored value of 30 is passed as 30.
                                    ClsASFDParametri objParametri = ClsASFDParametri.GetRecordParametri();
                                    int percentualeControllo = 100;
                                    if (objParametri.PercentualeControlloIntegrita != null)
                                    {
                                        percentualeControllo = objParametri.PercentualeControlloIntegrita.Value;
                                    }
                                    // Esito is passed by ref, so ControllaIntegrita can write its
                                    // own text into it. On success the confirmation is appended
                                    // after that text. On failure the text is wrapped with the lot
                                    // name: returned text X becomes "Lotto: 'name' X " plus a
                                    // newline.
                                    if (ClsPachettoArchiviazione.ControllaIntegrita(CurrentLotto.Codice.Value, objDigitalSignControlloIntegritaPeriodica, idCertificatoFirmaDigitalSign, frmDigitalSignLogin.bApplicaMarcheTemporali, percentualeControllo, ref Esito))
                                    {
                                        Esito += "Lotto: '" + CurrentLotto.CodDescrittivo + "' Controllo effettuato. " + Environment.NewLine;
                                    }
                                    else
                                    {
                                        Esito = "Lotto: '" + CurrentLotto.CodDescrittivo + "' " + Esito + " " + Environment.NewLine;
                                    }
                                }
                                else
                                {
                                    Esito += "Lotto: '" + CurrentLotto.CodDescrittivo + "' non archiviato." + Environment.NewLine;
                                }

                                CurrentLotto = null;
                                EsitoTestoControllo += Esito;
                            }
                        }
                        // Falls back to the fixed "Elaborazione Terminata" text only when no row
                        // added anything to the summary.
                        if (!string.IsNullOrEmpty(EsitoTestoControllo))
                        {
                            ClsException.GestException(EsitoTestoControllo, enumErrorType.ATTENZIONE, "btnVerificaIntegritaperiodica_Click");
                        }
                        else
                        {
                            ClsException.GestException("Elaborazione Terminata", enumErrorType.ATTENZIONE, "btnVerificaIntegritaperiodica_Click");
                        }
                        Cursor.Current = Cursors.Default;
                        // Runs after the summary dialog is closed, so the grid shows the lots'
                        // states after the checks.
                        ReloadGrid();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "btnVerificaIntegritaperiodica_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Exports the lot in the grid's current row, ignoring the Seleziona checkboxes. It runs a
        /// chain of guards, each showing its own error and returning, then asks for confirmation
        /// and a target file. Cls_Pers_HH_Parametri_Fenberia.Fenberia_InvioDocumenti writes the zip
        /// at that path.
        /// </summary>
        private void EsportaPdV_Zip()
        {
            string err = string.Empty;
            string Path = string.Empty;
            bool bAllegaDatiRDV = true;
            int lottototali = 0;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (grdLottiGestione.MasterView.CurrentRow == null)
                {
                    ClsException.GestException(enumErrore.BF712, enumErrorType.INFORMAZIONE);
                    return;
                }
                // The current row's bound item can still be null, so it is checked separately from
                // the row itself.
                ClsASLottiTestata lottoSelezionato = (ClsASLottiTestata)grdLottiGestione.MasterView.CurrentRow.DataBoundItem;
                if (lottoSelezionato == null)
                {
                    ClsException.GestException(enumErrore.BF712, enumErrorType.INFORMAZIONE);
                    return;
                }
                if (lottoSelezionato.Codice == null)
                {
                    ClsException.GestException(enumErrore.BF713, enumErrorType.INFORMAZIONE);
                    return;
                }
                lottoSelezionato.senderPerGestore = this;
                // TipoDocumento.Value throws when the lot has no document type. The outer catch
                // reports this as a warning.
                TestaTipoDocumento tipoDocumentoDelLotto = TestaTipoDocumento.GetByPk(lottoSelezionato.TipoDocumento.Value);
                // Only lots whose document type has the Fenberia flag set can be exported. Others
                // get BF59 with the lot name.
                if (TestaTipoDocumento.GetflgFenberia(tipoDocumentoDelLotto.Codice) == false)
                {
                    ClsException.GestException(enumErrore.BF59, enumErrorType.INFORMAZIONE, lottoSelezionato.CodDescrittivo);
                    return;
                }
                // Only lots with Stato "C" pass. Any other value, including null, gets BF949.
                if (lottoSelezionato.Stato != "C")
                {
                    ClsException.GestException(enumErrore.BF949, enumErrorType.INFORMAZIONE);
                    return;
                }
                List<Documento> lstDocumenti = new List<Documento>();
                lstDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(lottoSelezionato.Codice.Value);
                // A null list and an empty list both get the same BF1756 message.
                if (lstDocumenti == null)
                {
                    ClsException.GestException(enumErrore.BF1756, enumErrorType.INFORMAZIONE);
                    return;
                }
                else if (lstDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.BF1756, enumErrorType.INFORMAZIONE);
                    return;
                }
                if (string.IsNullOrEmpty(lottoSelezionato.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(enumErrore.BF635, enumErrorType.INFORMAZIONE, lottoSelezionato.CodDescrittivo);
                    return;
                }
                // A lot that already has a non-empty Fenberia state is refused with BF885.
                if (!string.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(lottoSelezionato.Codice)))
                {
                    ClsException.GestException(enumErrore.BF885, enumErrorType.INFORMAZIONE, lottoSelezionato.CodDescrittivo);
                    return;
                }
                // A ClsFE_Parametri record must exist for the lot's CodiceAnagraficaDittaZalveNix
                // before anything is written.
                if (ClsFE_Parametri.GetByPk(lottoSelezionato.CodiceAnagraficaDittaZalveNix) == null)
                {
                    ClsException.GestException(enumErrore.BF1045, enumErrorType.INFORMAZIONE);
                    return;

                }
                // The confirmation shows the lot name and the number of documents that will go
                // into the export.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.BF815, lottoSelezionato.CodDescrittivo, lstDocumenti.Count.ToString()) == DialogResultBF.No)
                {
                    return;
                }
                SaveFileDialog saveFileDialog = new SaveFileDialog();
                saveFileDialog.Filter = "ZIP files (*.zip)|*.zip";
                // The suggested name is CodDescrittivo, a dash, then DataChiusura as day, month,
                // four-digit year, 12-hour hour, minutes and seconds, with no separators. The
                // filter adds .zip when the user types no extension.
                saveFileDialog.FileName = string.Format("{0}-{1:ddMMyyyyhhmmss}", lottoSelezionato.CodDescrittivo, lottoSelezionato.DataChiusura);
                saveFileDialog.RestoreDirectory = true;
                if (saveFileDialog.ShowDialog() == DialogResult.OK)
                {
                    Path = saveFileDialog.FileName;
                }
                // Cancelling the dialog leaves Path empty, so nothing is exported and no message
                // appears.
                if (!string.IsNullOrEmpty(Path))
                {
                    int ris = 0;
                    Cursor.Current = Cursors.WaitCursor;
                    // The routine reports failure only through err. An empty err is treated as
                    // success and shown as BF1831.
                    Cls_Pers_HH_Parametri_Fenberia.Fenberia_InvioDocumenti(lstDocumenti, tipoDocumentoDelLotto, bAllegaDatiRDV, Path, lottoSelezionato.CodiceAnagraficaDittaZalveNix, lottoSelezionato.CodDescrittivo, out ris, out err, out lottototali);
                    if (string.IsNullOrEmpty(err))
                    {
                        ClsException.GestException(enumErrore.BF1831, enumErrorType.INFORMAZIONE);
                    }
                    else
                    {
                        ClsException.GestException(err, enumErrorType.ATTENZIONE, "EsportaPdV_Zip");
                    }
                    // Resets the lot code filter after every export attempt, whether it succeeded
                    // or not.
                    FiltroCodLotti = null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "EsportaPdV_Zip");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Walks the ticked rows. With INVIO it sends each lot, retries while needed, then polls
        /// its state and waits for it to settle. With AGGIORNAMENTO it only refreshes the state
        /// once, without waiting.
        /// </summary>
        private void InvioLottiFenberia(enumTipoElaborazioneLotti tipoElaborazione)
        {
            foreach (GridViewRowInfo rw in grdLottiGestione.Rows)
            {
                if (rw.Cells["Seleziona"].Value != null && rw.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(rw.Cells["Seleziona"].Value) == true)
                {
                    if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
                    {
                        ClsASLottiTestata oLottoCorrente = (ClsASLottiTestata)rw.DataBoundItem;
                        bool verificaNecessitaRifareInvio = true;
                        // The out flag set here decides whether the retry loop below acts. The
                        // last argument is false on this first send and true on the retries.
                        InvioDocumentiFenberia(rw, out verificaNecessitaRifareInvio, false);
                        // Reloads the lot by primary key, so the Fenberia state read below
                        // reflects what the send stored.
                        oLottoCorrente = ClsASLottiTestata.GetByPk(oLottoCorrente.Codice);

                        //se verificaNecessitaRifareInvio è false allora faccio 2 tentativi per essere sicuro che il packaging
                        // sia riuscito ad acquisire il pacchetto
                        for (int i = 0; i < 2; i++)
                        {
                            // A retry happens only while the flag is false and the stored state is
                            // still blank. If the first send returns false and the state stays
                            // blank, two retries run; if a retry returns true, the next pass does
                            // nothing.
                            if (verificaNecessitaRifareInvio == false)
                            {
                                if (string.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(oLottoCorrente.Codice)) || ClsASLottiTestata.GetStatoFenberia(oLottoCorrente.Codice).Trim() == string.Empty)
                                {
                                    verificaNecessitaRifareInvio = true;
                                    InvioDocumentiFenberia(rw, out verificaNecessitaRifareInvio, true);
                                }
                                oLottoCorrente = ClsASLottiTestata.GetByPk(oLottoCorrente.Codice);
                            }
                        }
                        // Passing true makes the update wait until the remote state reaches a
                        // final value or the timeout expires.
                        AggiornaStatoFenberia(oLottoCorrente, true);


                    }
                    if (tipoElaborazione == enumTipoElaborazioneLotti.AGGIORNAMENTO)
                    {
                        ClsASLottiTestata oLottoCorrente = (ClsASLottiTestata)rw.DataBoundItem;
                        // Uses the grid's bound object as it is, without reloading it, and does
                        // not wait for a final state.
                        AggiornaStatoFenberia(oLottoCorrente, false);
                    }
                }
            }
        }

        /// <summary>
        /// Validates the lot, then reads its PdV state from Fenberia by the stored processing id.
        /// When asked, it keeps polling until the state is final. It fetches the RdV for lots that
        /// are VERSATO or ARCHIVIATO and saves both. It returns false when a guard fails or an
        /// exception occurs, and true otherwise.
        /// </summary>
        private bool AggiornaStatoFenberia(ClsASLottiTestata oLottoCorrente, bool bAspettaTimeOut)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (oLottoCorrente == null)
                {
                    ClsException.GestException(enumErrore.BF712, enumErrorType.INFORMAZIONE);
                    return false;
                }
                if (oLottoCorrente.Codice == null)
                {
                    ClsException.GestException(enumErrore.BF713, enumErrorType.INFORMAZIONE);
                    return false;
                }

                // The lot records this form as the sender for the later Update call.
                oLottoCorrente.senderPerGestore = this;

                TestaTipoDocumento tipoDocumentoDelLotto = TestaTipoDocumento.GetByPk(oLottoCorrente.TipoDocumento.Value);
                if (TestaTipoDocumento.GetflgFenberia(tipoDocumentoDelLotto.Codice) == false)
                {
                    ClsException.GestException(enumErrore.BF59, enumErrorType.INFORMAZIONE);
                    return false;
                }

                // Same "C" requirement as the export, reported with BF2171 instead.
                if (oLottoCorrente.Stato != "C")
                {
                    ClsException.GestException(enumErrore.BF2171, enumErrorType.INFORMAZIONE);
                    return false;
                }
                List<Documento> lstDocumenti = new List<Documento>();
                lstDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(oLottoCorrente.Codice.Value);
                if (lstDocumenti == null)
                {
                    ClsException.GestException(enumErrore.BF1756, enumErrorType.INFORMAZIONE);
                    return false;
                }
                else if (lstDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.BF1756, enumErrorType.INFORMAZIONE);
                    return false;
                }

                if (string.IsNullOrEmpty(oLottoCorrente.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(enumErrore.BF635, enumErrorType.INFORMAZIONE);
                    return false;
                }
                // Here a state is required. Only an exact empty string fails; a null result is not
                // equal to "" and passes this guard.
                if (ClsASLottiTestata.GetStatoFenberia(oLottoCorrente.Codice) == "")
                {
                    ClsException.GestException(enumErrore.BF2301, enumErrorType.INFORMAZIONE);
                    return false;
                }
                if (ClsFE_Parametri.GetByPk(oLottoCorrente.CodiceAnagraficaDittaZalveNix) == null)
                {
                    ClsException.GestException(enumErrore.BF1045, enumErrorType.INFORMAZIONE);
                    return false;
                }
                // Both the Fenberia user and password stored for the company code must be
                // non-empty. A missing value gets the same BF1045 as a missing record.
                if (string.IsNullOrEmpty(ClsFE_Parametri.GetuserFenberia(oLottoCorrente.CodiceAnagraficaDittaZalveNix)) || string.IsNullOrEmpty(ClsFE_Parametri.GetpasswordFenberia(oLottoCorrente.CodiceAnagraficaDittaZalveNix)))
                {
                    ClsException.GestException(enumErrore.BF1045, enumErrorType.INFORMAZIONE);
                    return false;
                }

                Cursor.Current = Cursors.WaitCursor;
                // Without a processing id (ID_LavorazioneFenberia) there is nothing to poll yet, and
                // the method returns true without changing the lot. A non-empty id that is not
                // numeric makes Convert.ToInt32 throw, which ends in the catch below with false.
                if (ClsASLottiTestata.GetID_LavorazioneFenberia(oLottoCorrente.Codice) != "")
                {
                    int id_pdv = Convert.ToInt32(ClsASLottiTestata.GetID_LavorazioneFenberia(oLottoCorrente.Codice));
                    string codice_fe_dittaGenerataInformatica = oLottoCorrente.CodiceAnagraficaDittaZalveNix;
                    RootobjectFenberia obj;

                    // The first query sets both obj and stato. A null Risultato makes the next
                    // line throw, which ends in the catch with false.
                    obj = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetStatoPdV(id_pdv, codice_fe_dittaGenerataInformatica);

                    string stato = obj.Risultato.Stato;
                    if (bAspettaTimeOut)
                    {
                        // The final states are VERSATO, ARCHIVIATO, SCARTATO and INESISTENTE,
                        // compared in upper case. Any other value keeps the loop waiting.
                        bool bInAttesa = obj.Risultato.Stato.ToUpper() != "VERSATO" && obj.Risultato.Stato.ToUpper() != "ARCHIVIATO" && obj.Risultato.Stato.ToUpper() != "SCARTATO" && obj.Risultato.Stato.ToUpper() != "INESISTENTE";
                        DateTime dataInizio = DateTime.Now;
                        string valoreTimeOut = "";
                        // The default is 900 seconds, and the TimeOutStatoFenberia parameter
                        // overrides it. A non-numeric value makes TryParse set 0, so the deadline
                        // equals the start and the loop ends after one more query.
                        int secondiTimeOut = 900;
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.TimeOutStatoFenberia, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreTimeOut);
                        if (!string.IsNullOrEmpty(valoreTimeOut))
                        {
                            int.TryParse(valoreTimeOut, out secondiTimeOut);
                        }
                        DateTime dataScadenza = dataInizio.AddSeconds(secondiTimeOut);
                        // Runs on the calling thread and sleeps 5 seconds after every query, even
                        // the final one. With 900 seconds that is roughly 180 queries at most, and
                        // the form does not respond in the meantime.
                        while (bInAttesa)
                        {
                            obj = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetStatoPdV(id_pdv, codice_fe_dittaGenerataInformatica);
                            // stato keeps the last state read, and that value is what gets saved
                            // later even if the timeout ended the wait.
                            stato = obj.Risultato.Stato;
                            if (obj.Risultato.Stato.ToUpper() == "VERSATO" || obj.Risultato.Stato.ToUpper() == "ARCHIVIATO" || obj.Risultato.Stato.ToUpper() == "SCARTATO" || obj.Risultato.Stato.ToUpper() == "INESISTENTE")
                            {
                                bInAttesa = false;
                            }
                            if (DateTime.Now > dataScadenza)
                            {
                                bInAttesa = false;
                            }
                            System.Threading.Thread.Sleep(5000);
                        }
                    }
                    string Rdv = "";
                    // The RdV is fetched only once the state is VERSATO or ARCHIVIATO and no RdV
                    // is stored yet. Reusing obj here does not affect stato, which was already
                    // captured.
                    if ((obj.Risultato.Stato.ToUpper() == "VERSATO" || obj.Risultato.Stato.ToUpper() == "ARCHIVIATO"))
                    {
                        if (string.IsNullOrEmpty(ClsASLottiTestata.GetRdVFenberia(oLottoCorrente.Codice)))
                        {
                            obj = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetRdV(id_pdv, codice_fe_dittaGenerataInformatica);
                            if (obj == null || obj.Risultato == null || obj.Risultato.RdV == null)
                            {
                                // A missing RdV is reported, but the method goes on to save the
                                // state and still returns true.
                                ClsException.GestException("Errore", enumErrorType.ATTENZIONE, "AggiornaStatoFenberia");

                            }
                            else
                            {
                                Rdv = obj.Risultato.RdV;
                                oLottoCorrente.RdVFenberia = Rdv;
                            }
                        }
                    }

                    //Salva i dati
                    oLottoCorrente.Update();
                    // Writes only non-empty values, so a blank RdV or state from this run never
                    // clears what is already stored.
                    if (!string.IsNullOrEmpty(Rdv))
                        ClsASLottiTestata.UpdateRdVFenberia(Rdv, oLottoCorrente.Codice);
                    if (!string.IsNullOrEmpty(stato))
                        ClsASLottiTestata.UpdateStatoFenberia(stato, oLottoCorrente.Codice);
                }
                else
                {
                    Cursor.Current = Cursors.Default;
                    // Without a processing id there is nothing to read yet. The lot is left
                    // untouched and the call counts as success.
                    return true;
                }
                Cursor.Current = Cursors.Default;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "AggiornaStatoFenberia");
                Cursor.Current = Cursors.Default;
                // Every exception, including a non-numeric processing id or a failed remote call,
                // is reported and turns into false.
                return false;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
