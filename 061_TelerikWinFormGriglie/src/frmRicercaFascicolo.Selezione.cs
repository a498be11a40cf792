/*
 * Handles the search form's buttons: resetting filters and searching again, confirming a
 * selection, opening the new-fascicolo editor and opening the viewer for a chosen row.
 * Confirmation works in one of three ways, chosen from docChiamante and listaDocumenti: plain
 * selection through SelezionaFascicoli, updating the calling document's own fascicoli, or
 * attaching every fascicolo in FascicoliAss to every document in listaDocumenti. Every click
 * handler shows the wait cursor, sends exceptions to ClsException.GestException and restores the
 * default cursor in finally. ResetFiltri empties the fixed filter fields and the numbered
 * attribute filter controls found in panel1.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using TelerikWinFormGriglie.Fascicoli;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaFascicolo : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private void btnRipristinaFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The filter controls are emptied first and only then is Ricerca called, so the
                // refresh happens after the reset.
                this.ResetFiltri();
                this.Ricerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // An unauthorised user gets a warning and the method returns before Close, so the
                // form stays open; finally still restores the cursor.
                ClsSecurity objSicurezza = new ClsSecurity(null);
                if (!objSicurezza.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Framework, false))
                {
                    ClsException.GestException(enumErrore.AccessNonAutorizzato, enumErrorType.ATTENZIONE);
                    return;
                }

                // OperFasc becomes true if there is a calling document or a non-empty document
                // list; with neither, only SelezionaFascicoli runs before the form closes.
                Boolean OperFasc = false;
                if (docChiamante != null)
                {
                    OperFasc = true;
                }
                if (listaDocumenti != null && listaDocumenti.Count > 0)
                {
                    OperFasc = true;
                }
                if (!OperFasc)
                {
                    SelezionaFascicoli();
                }
                else
                {
                    // When both are set, docChiamante wins and listaDocumenti is ignored.
                    if (docChiamante != null)
                    {
                        // Nothing is saved, and no message is shown, if the document has no
                        // fascicolo collection or its IdDocumento is null or zero; the form still
                        // closes. A null IdCategoria makes .Value throw, and the outer catch
                        // reports it without closing the form.
                        if (docChiamante.Fascicolo != null && docChiamante.IdDocumento != null &&
                            docChiamante.IdDocumento != 0)
                        {
                            if (docChiamante.Fascicolo.Aggiorna(docChiamante.IdCategoria.Value, docChiamante.IdDocumento.Value))
                            {
                                ClsException.GestException(enumErrore.OKAggiornamento, enumErrorType.ATTENZIONE);
                            }
                            else
                            {
                                ClsException.GestException(enumErrore.ErroreSchedulatore, enumErrorType.ERRORE);
                            }
                        }
                    }
                    else
                    {
                        // A null list and an empty list give the same message, and the form stays
                        // open.
                        if (FascicoliAss == null)
                        {
                            ClsException.GestException(enumErrore.FascicoloNonSelezionato, enumErrorType.INFORMAZIONE);
                            return;
                        }
                        if (FascicoliAss.Count == 0)
                        {
                            ClsException.GestException(enumErrore.FascicoloNonSelezionato, enumErrorType.INFORMAZIONE);
                            return;
                        }
                        //chiedi conferma che vuoi procedere
                        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.Tutto0tutto, listaDocumenti.Count.ToString(), FascicoliAss.Count.ToString()) !=
                            DialogResultBF.Yes)
                        {
                            return;
                        }
                        // Despite its name, blnEsito marks failure: it turns true as soon as any
                        // document's update returns false or throws, and it never goes back to
                        // false.
                        bool blnEsito = false;
                        //ciclo sulla lista dei documenti
                        foreach (var doc in listaDocumenti)
                        {
                            //ricavo il documento
                            try
                            {
                                // Each document has its own try, so one failing document is
                                // counted as a failure and the loop moves on to the next. A
                                // document that GetDocumentoById returns as null is skipped and
                                // does not count as a failure.
                                ClsDocumento cDoc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                                if (cDoc != null)
                                {
                                    //verifica esistenza fascicoli gestiti dal documento
                                    if (cDoc.Fascicolo == null)
                                    {
                                        // An empty collection is created so that the Add below has
                                        // a target.
                                        cDoc.Fascicolo = new CorpoFascicoli_Collection();
                                    }
                                    //ciclo sui fascicoli assegnati
                                    foreach (var fas in FascicoliAss)
                                    {
                                        // Matching is by CodFascicolo. Example: a document already
                                        // holding A and B, with FascicoliAss holding B and C,
                                        // gains only C, and B is left as it is.
                                        CorpoFascicolo fasoDoc = null;
                                        if (cDoc.Fascicolo != null && cDoc.Fascicolo.Count > 0)
                                        {
                                            try
                                            {
                                                // An exception from Find is swallowed, leaving
                                                // fasoDoc null, so the fascicolo is then added as a
                                                // new entry.
                                                fasoDoc = cDoc.Fascicolo.Find(x => x.CodFascicolo == fas.CodFascicolo);
                                            }
                                            catch (Exception)
                                            {
                                            }
                                        }
                                        //il documento non ha quel fascicolo la aggiungere alla griglia fascicoli
                                        if (fasoDoc == null)
                                        {
                                            // The new link is keyed to this document's id and
                                            // category and the framework's company code, and it is
                                            // marked "N" for automatic fascicolazione.
                                            fasoDoc = new CorpoFascicolo();
                                            fasoDoc.CodFascicolo = fas.CodFascicolo;
                                            fasoDoc.ChiaveProspettiva = cDoc.IdDocumento;
                                            fasoDoc.CodCategoria = cDoc.IdCategoria;
                                            fasoDoc.CodiceDitta = ClsFramework.CodiceDitta;
                                            fasoDoc.DaFascicolazioneAutomatica = "N";
                                            cDoc.Fascicolo.Add(fasoDoc);
                                        }
                                    }
                                    //aggiorno il documento
                                    if (!cDoc.Fascicolo.Aggiorna(cDoc.IdCategoria.Value, cDoc.IdDocumento.Value))
                                    {
                                        // Aggiorna runs once per document, after all its fascicoli
                                        // have been added; a false result marks the whole batch as
                                        // failed.
                                        blnEsito = true;
                                    }
                                }
                            }
                            catch
                            {
                                blnEsito = true;
                            }
                        }

                        //esito
                        if (!blnEsito)
                        {
                            // Both outcomes are shown with the ATTENZIONE type; a single failed
                            // document is enough for the error message, even if the others were
                            // saved.
                            ClsException.GestException(enumErrore.OKAggiornamento, enumErrorType.ATTENZIONE);
                        }
                        else
                        {
                            ClsException.GestException(enumErrore.ErroreSchedulatore, enumErrorType.ATTENZIONE);
                        }
                    }

                }
                // Reached on every path except the early returns and exceptions, which leave the
                // form open.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;

            }
        }

        private void btnNuovoFascicolo_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The calling document, possibly null, is passed to the user control before it is
                // set up for a new fascicolo. The grid is then swapped for the editor panel and
                // the filter window is auto-hidden.
                ucFascicoli.Documento = docChiamante;
                ucFascicoli.SetControlliForNewFascicolo();
                pUserControl.Visible = true;
                pGriglia.Visible = false;
                twFiltri.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnVisualizzaFascicolo_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The row is taken from CurrentRow first. Only when that is null is the first
                // entry of SelectedRows used.
                bool recordSelected = false;
                TestaFascicolo fasSel = null;

                if (grdRisultati.CurrentRow != null)
                {
                    // The cast assumes the grid is bound to TestaFascicolo items; any other type
                    // throws and is reported as ErroreCaricamento.
                    fasSel = (TestaFascicolo)grdRisultati.CurrentRow.DataBoundItem;
                    recordSelected = true;
                }

                if (!recordSelected)
                {
                    foreach (GridViewRowInfo row in grdRisultati.SelectedRows)
                    {
                        fasSel = (TestaFascicolo)row.DataBoundItem;
                        recordSelected = true;

                        break;
                    }
                }

                if (fasSel != null)
                {
                    // The viewer opens as a non-modal MDI child of MdiPrincipale, so this form
                    // continues running after Show.
                    frm_Visualizzatore frmVisualizzatore = new frm_Visualizzatore(ClsStrutture.FormChiamante.Ricerca, fasSel);
                    frmVisualizzatore.MdiParent = MdiPrincipale;
                    frmVisualizzatore.SetText(this);
                    frmVisualizzatore.Show();
                    frmVisualizzatore.Select();
                }

                // With no row the user is told and the form stays open. With a row the form
                // closes, unless FromSDK is set.
                if (!recordSelected)
                {
                    ClsException.GestException(enumErrore.FascicoloNonSelezionato, enumErrorType.INFORMAZIONE);
                }
                else if (!FromSDK)
                {
                    this.Close();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.ErroreCaricamento, enumErrorType.ERRORE, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Restores every filter control to its empty state; btnRipristinaFiltri_Click calls it
        /// just before searching again.
        /// </summary>
        private void ResetFiltri()
        {
            txtFascicolo.Text = String.Empty;
            txtNote.Text = String.Empty;
            txtRiferimento1.Text = String.Empty;
            txtRiferimento2.Text = String.Empty;
            txtRiferimento3.Text = String.Empty;

            // The second apertura and chiusura date pickers and their dropdowns are hidden as well
            // as cleared.
            ddlDataAperturaA.Visible = false;
            dtDataApertura2.Visible = false;

            ddlDataChiusuraA.Visible = false;
            dtDataChiusura2.Visible = false;

            chkBloccato.Checked = false;
            chkCompleto.Checked = false;

            ddlDataApertura.Text = String.Empty;
            ddlDataChiusura.Text = String.Empty;

            // Up to seven text filters, named dropAlfa1..7 and textAlfa1..7. Only the dropdown is
            // checked for existence, so every dropAlfaN present needs a matching textAlfaN, or the
            // as-cast yields null and throws.
            for (int i = 1; i <= 7; i++)
            {
                if (panel1.Controls["dropAlfa" + i.ToString()] != null)
                {
                    (panel1.Controls["dropAlfa" + i.ToString()] as RadDropDownList).SelectedIndex = 0;
                    (panel1.Controls["textAlfa" + i.ToString()] as RadTextBox).ResetText();
                }
            }

            // Same pattern for the integer filters; their values sit in masked edit boxes named
            // textmskIntN.
            for (int i = 1; i <= 7; i++)
            {
                if (panel1.Controls["dropInt" + i.ToString()] != null)
                {
                    (panel1.Controls["dropInt" + i.ToString()] as RadDropDownList).SelectedIndex = 0;
                    (panel1.Controls["textmskInt" + i.ToString()] as RadMaskedEditBox).ResetText();
                }
            }

            // Same pattern for the decimal filters, whose masked boxes are named textmskDecimalN.
            for (int i = 1; i <= 7; i++)
            {
                if (panel1.Controls["dropDecimal" + i.ToString()] != null)
                {
                    (panel1.Controls["dropDecimal" + i.ToString()] as RadDropDownList).SelectedIndex = 0;
                    (panel1.Controls["textmskDecimal" + i.ToString()] as RadMaskedEditBox).ResetText();
                }
            }

            // Only five date filters are checked. Each picker is set to today's date, rebuilt from
            // year, month and day so that the time is midnight.
            for (int i = 1; i <= 5; i++)
            {
                if (panel1.Controls["dropDateTime" + i.ToString()] != null)
                {
                    (panel1.Controls["dropDateTime" + i.ToString()] as RadDropDownList).SelectedIndex = 0;
                    (panel1.Controls["textDateTime" + i.ToString()] as VELTADEX_RadDateTimePicker).Value =
                        new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                }
            }
        }
    }
}
