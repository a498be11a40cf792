/*
 * Works out which toolbar buttons, panes and indicators of the document viewer form are enabled or
 * visible, based on the calling context flags (CallByFascicoli, bSdk, CallByLotti,
 * bCallByDuplica), the edit flag bInModifica and the current document docCorrente.
 * AbilitazionePulsanti first resets a baseline. It then picks one of three context branches and
 * applies overrides in a fixed order: lot rules, VintaSoft toolbar, security modules,
 * electronic-invoice and archived-document rules, then the duplicate and file-info helpers and the
 * edit-mode tweaks. Because each later step overwrites earlier assignments, moving a block changes
 * the final state. GetFormTitleText builds the caption shown by every branch, and
 * ImpostaCommandBar gates the lot buttons separately by user permissions.
 */
using System;
using System.Runtime.InteropServices;
using Telerik.WinControls.UI;
using System.Windows.Forms;
using Telerik.WinControls;
using System.Data;
using System.Linq;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
	public partial class frm_Visualizzatore : VELTADEX_RadForm
	{
        /// <summary>
        /// Recomputes the whole button state from scratch on each call, because every control it
        /// touches is reassigned from a baseline. Calling it again after docCorrente or bInModifica
        /// changes therefore gives a consistent result.
        /// </summary>
        private void AbilitazionePulsanti()
        {
            SetVisibilitaAggiornaAttributixNotificheFEPassive();

            // ======
            // Inizializzazione Pulsanti
            // ----
            btnOpen.Enabled = true;
            // Baseline: the file-source controls start enabled, and the branches below switch them
            // off where a context does not load files.
            btnSfogliaFile.Enabled = true;
            txtRicerca.Enabled = true;
            btnFiltraStessaEmail.Visible = false;

            // Most action buttons start disabled here, and only the branch for the current context
            // turns them back on.
            btnFirmaDigitalmenteFileCorrente.Enabled = false;
            btnCancellaFileFirmato.Enabled = false;
            btnExportAll.Enabled = false;
            btnFascicola.Enabled = false;
            btnFascicolaAll.Enabled = false;
            btnEliminaTutti.Enabled = false;
            btnAggiornaAttributi.Enabled = false;
            btnDuplica.Enabled = false;
            btnRiepilogo.Visible = true;

            btnAssociaFileCorrenteaLotto.Enabled = false;
            btnRimuoviFileDaLotto.Enabled = false;
            btnEliminaFilesDaLotto.Enabled = false;
            btnInfoMultifile.Visible = false;
            // Multiple association starts tied to having a document, but the fascicoli branch and
            // the standalone view-mode branch force it off again.
            btnAssociazioneMultipla.Enabled = (docCorrente != null);
            btnVisualizzaAssociazioneMultipla.Enabled = (docCorrente != null);

            btnValorizzaAttributi_FE.Visible = false;

            btnTogliDaFascicolo.Enabled = false;
            // ======
            // Associa Enabled=True/Visible=True/... a seconda del Categoria
            // ====
            if (CallByFascicoli)
            {
                this.Text = GetFormTitleText();

                btnTogliDaFascicolo.Enabled = true;
                btnElimina.Enabled = true;
                // Enter-edit and save are complementary on bInModifica, so only one of them is
                // ever active in this context.
                btnEntraInModifica.Enabled = !bInModifica;
                btnSalva.Enabled = bInModifica;
                btnInserimento.Enabled = false;

                btnFiltraDocumenti.Enabled = false;
                btnAnnullaFiltri.Enabled = false;

                // Filters stay disabled in the fascicoli context whatever the category combo
                // holds.
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    btnFiltraDocumenti.Enabled = false;
                    btnAnnullaFiltri.Enabled = false;
                }

                btnAnnulla.Enabled = bInModifica;
                btnFascicola.Enabled = false;

                btnAssociazioneMultipla.Enabled = false;

                chkMantieniFile.Visible = false;

                btnOpen.Enabled = false;
                txtRicerca.Enabled = false;
                btnSfogliaFile.Enabled = false;
                btnRicaricaFiles.Enabled = false;
                btnInserimento.Enabled = false;

                // Signing needs a document, and the signed file can be deleted only when it is
                // signed but not as signed XML.
                if (docCorrente != null)
                {
                    btnFirmaDigitalmenteFileCorrente.Enabled = true;
                    btnCancellaFileFirmato.Enabled = docCorrente.IsFirmato && !docCorrente.IsXmlFirmato;
                }

                // The pane of files to load is docked while editing, so new files can be picked,
                // and auto-hidden while only viewing.
                if (bInModifica == true)
                {
                    chkMantieniFile.Visible = true;
                    twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                }
                else
                {
                    twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
                }
            }
            else
            {
                // SDK context: the document list comes from the host, so save, insert and undo
                // start off, and filing, export and signing start on.
                if (bSdk)
                {
                    this.Text = GetFormTitleText();

                    chkMantieniFile.Visible = true;

                    btnSalva.Enabled = false;
                    btnInserimento.Enabled = false;
                    btnAnnulla.Enabled = false;

                    btnEntraInModifica.Enabled = true;
                    btnElimina.Enabled = true;
                    btnFascicola.Enabled = true;
                    btnFascicolaAll.Enabled = true;
                    btnExportAll.Enabled = true;

                    // These four are switched off and then three of them back on a few lines
                    // below. The net result in SDK mode is that open, browse and reload stay
                    // enabled while txtRicerca stays disabled.
                    btnOpen.Enabled = false;
                    txtRicerca.Enabled = false;
                    btnSfogliaFile.Enabled = false;
                    btnRicaricaFiles.Enabled = false;

                    btnFirmaDigitalmenteFileCorrente.Enabled = true;

                    btnFiltraDocumenti.Enabled = true;
                    btnAnnullaFiltri.Enabled = true;
                    btnOpen.Enabled = true;
                    btnSfogliaFile.Enabled = true;
                    btnRicaricaFiles.Enabled = true;

                    // Extra rules apply only while editing an actual document; viewing in SDK mode
                    // keeps the defaults set above.
                    if (bInModifica == true && docCorrente != null)
                    {
                        // The load pane is docked and focused only when no Outlook object is
                        // attached; with one attached, its dock state is left as it is.
                        if (objOutlook == null)
                        {
                            twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                            twDocumentiCaricare.Select();
                        }

                        // IdDocumento 0 is the unsaved new document (GetFormTitleText titles it as
                        // a new document). Save is allowed, but undo, delete, export and
                        // re-entering edit are not.
                        if (docCorrente.IdDocumento == 0)
                        {
                            btnSalva.Enabled = true;
                            chkMantieniFile.Visible = true;

                            btnAnnulla.Enabled = false;
                            btnElimina.Enabled = false;
                            btnRiepilogo.Visible = false;

                            btnEntraInModifica.Enabled = false;
                            btnExportAll.Enabled = false;
                            btnInserimento.Enabled = false;
                            btnCancellaFileFirmato.Enabled = docCorrente.IsFirmato && !docCorrente.IsXmlFirmato;
                        }
                        else
                        {
                            btnSalva.Enabled = true;
                            btnAnnulla.Enabled = true;
                            btnElimina.Enabled = false;
                            btnEntraInModifica.Enabled = false;
                            btnCancellaFileFirmato.Enabled = docCorrente.IsFirmato && !docCorrente.IsXmlFirmato;
                        }
                    }
                }
                else
                {
                    // Standalone context, not called from fascicoli or SDK.
                    this.Text = GetFormTitleText();

                    // View mode: bulk actions and filters are available, and file loading and
                    // save/undo are off.
                    if (bInModifica == false)
                    {
                        btnEliminaTutti.Enabled = true;
                        btnEntraInModifica.Enabled = false;

                        btnInfoMultifile.Visible = false;

                        btnAggiornaAttributi.Enabled = true;
                        btnInserimento.Enabled = true;

                        btnFiltraDocumenti.Enabled = true;
                        btnAnnullaFiltri.Enabled = true;
                        // Filtering requires a selected category, so with no selection (null value
                        // or index -1) both filter buttons are switched off again.
                        if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                        {
                            btnFiltraDocumenti.Enabled = false;
                            btnAnnullaFiltri.Enabled = false;
                        }

                        btnSalva.Enabled = false;
                        btnAnnulla.Enabled = false;
                        btnAssociazioneMultipla.Enabled = false;

                        chkMantieniFile.Visible = false;

                        btnOpen.Enabled = false;
                        txtRicerca.Enabled = false;
                        btnSfogliaFile.Enabled = false;
                        btnRicaricaFiles.Enabled = false;

                        btnElimina.Enabled = true;

                        twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;

                        // Actions that work on the current document (filing all, export, signing,
                        // entering edit) are enabled only when one is loaded.
                        if (docCorrente != null)
                        {
                            btnFascicolaAll.Enabled = true;

                            btnExportAll.Enabled = true;
                            btnFirmaDigitalmenteFileCorrente.Enabled = true;
                            btnCancellaFileFirmato.Enabled = docCorrente.IsFirmato && !docCorrente.IsXmlFirmato;
                            btnEntraInModifica.Enabled = true;
                        }
                    }
                    else
                    {
                        btnInserimento.Enabled = false;
                        btnSalva.Enabled = true;
                        btnAnnulla.Enabled = true;
                        btnEntraInModifica.Enabled = false;
                        btnElimina.Enabled = false;

                        btnFiltraDocumenti.Enabled = false;
                        btnAnnullaFiltri.Enabled = false;

                        btnFascicola.Enabled = false;
                        chkMantieniFile.Visible = true;
                        btnOpen.Enabled = true;
                        txtRicerca.Enabled = true;
                        btnSfogliaFile.Enabled = true;
                        btnRicaricaFiles.Enabled = true;

                        // As in SDK mode, the category and load panes are docked only when there
                        // is no Outlook object.
                        if (objOutlook == null)
                        {
                            twCategoria.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                            twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                        }

                        // A new unsaved document hides the summary and blocks insert and
                        // re-entering edit until it is saved.
                        if (docCorrente != null && docCorrente.IdDocumento == 0)
                        {
                            btnRiepilogo.Visible = false;
                            btnOpen.Enabled = true;
                            txtRicerca.Enabled = true;
                            btnSfogliaFile.Enabled = true;
                            btnEntraInModifica.Enabled = false;
                            btnInserimento.Enabled = false;
                        }
                    }
                }
            }

            // Overrides every branch above, including the fascicoli branch that set it false:
            // filing is enabled whenever a document is loaded.
            btnFascicola.Enabled = (docCorrente != null);

            btnInfoMultifile.Visible = false;

            // The condition reduces to !bInModifica. For example, bSdk=true with bInModifica=false
            // gives true, and any case with bInModifica=true gives false.
            btnAssociaFileCorrenteaLotto.Enabled = (!bSdk || (bSdk && !bInModifica)) && (bInModifica == false);
            btnRimuoviFileDaLotto.Enabled = (!bSdk || (bSdk && !bInModifica)) && (bInModifica == false);
            // Removing files from a lot is offered only when the form was opened from lots.
            btnEliminaFilesDaLotto.Enabled = CallByLotti;

            btnDuplica.Enabled = (!bInModifica);

            // Applies only when the form Tag is set and is not DOC_REINDEX (compared in upper
            // case). The toolbar buttons follow chkMantieniFile visibility, which the branches
            // above tie to edit mode.
            if (this.Tag != null && this.Tag.ToString().ToUpper() != ("DOC_REINDEX"))
            {
                bool bDiverso = chkMantieniFile.Visible;
                

                // The VintaSoft toolbar is on only for a saved document. Both properties set in
                // this block are reassigned further down from docCorrente alone.
                if (docCorrente != null && docCorrente.IdDocumento != 0)
                {
                    ucVisualizzatore.AbilitaToolbarVintaSoft = true;
                }
                else
                {
                    ucVisualizzatore.AbilitaToolbarVintaSoft = false;
                }



                ucVisualizzatore.AbilitaButtonToolbarVintaSoft = bDiverso;
            }

            // When IsUtenteAbilitatoModulo returns true for the Documento module, every editing
            // action is switched off and only export-all is forced on.
            ClsSecurity objSecurity = new ClsSecurity(this);
            if (objSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Documento, false))
            {
                //Tolgo i Pulsanti.
                btnAggiornaAttributi.Enabled = false;
                btnAnnulla.Enabled = false;
                btnAssociaFileCorrenteaLotto.Enabled = false;
                btnElimina.Enabled = false;
                btnEliminaTutti.Enabled = false;
                btnEntraInModifica.Enabled = false;
                // ----
                btnExportAll.Enabled = true;
                // ----
                btnFascicola.Enabled = false;
                btnFascicolaAll.Enabled = false;
                btnAssociazioneMultipla.Enabled = false;
                btnFirmaDigitalmenteFileCorrente.Enabled = false;
                btnCancellaFileFirmato.Enabled = false;
                btnInserimento.Enabled = false;
                btnRicaricaFiles.Enabled = false;
                btnRimuoviFileDaLotto.Enabled = false;
                btnSalva.Enabled = false;
            }

            // Without the digital-signature module, signing and signed-file deletion are off
            // regardless of anything set earlier.
            if (objSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FirmaDigitale, false)
                  == false)
            {
                //Tolgo i Pulsanti.
                btnFirmaDigitalmenteFileCorrente.Enabled = false;
                btnCancellaFileFirmato.Enabled = false;
            }
            //--

            btnIfoFileFE.Visible = false;
            // Electronic invoices, archived documents and passive PEC invoices are read-only in
            // most respects: the FE info button appears, and the deletion and signing actions are
            // switched off.
            if (docCorrente != null && docCorrente.IdDocumento != null)
            {
                if (docCorrente.IsFE || docCorrente.IsStoricizzato || docCorrente.IsPecFE_Passiva)
                {
                    btnIfoFileFE.Visible = true;

                    btnAggiornaAttributi.Enabled = true;

                    // Disabled right after being enabled, so the net result for these documents is
                    // disabled.
                    btnAggiornaAttributi.Enabled = false;
                    btnAnnulla.Enabled = false;
                    btnCancellaFileFirmato.Enabled = false;
                    btnElimina.Enabled = false;
                    btnEliminaTutti.Enabled = false;

                    // Entering edit survives only for manually archived invoices or invoices in a
                    // modifiable state.
                    if (!docCorrente.IsFE_Arc_Manuale && !docCorrente.IsFE_Stato_Modificabile)
                    {
                        btnEntraInModifica.Enabled = false;
                    }

                    // Save is removed when no electronic-invoice XML is loaded and the form is not
                    // editing.
                    if (docFatturaElettronicaXml == null && !bInModifica)
                    {
                        btnSalva.Enabled = false;
                    }

                    btnFirmaDigitalmenteFileCorrente.Enabled = false;
                }

                // Runs after the FE block, so an archived document gets delete and delete-all back
                // while attributes, lot and filing actions are off.
                if (docCorrente.IsStoricizzato)
                {
                    btnElimina.Enabled = true;
                    btnEliminaTutti.Enabled = true;

                    btnAggiornaAttributi.Enabled = false;
                    btnAssociaFileCorrenteaLotto.Enabled = false;
                    btnFascicola.Enabled = false;
                    btnRimuoviFileDaLotto.Enabled = false;
                }
            }

            // Final value for both VintaSoft toolbar properties: they simply follow whether a
            // document is loaded.
            ucVisualizzatore.AbilitaToolbarVintaSoft = (docCorrente != null);
            ucVisualizzatore.AbilitaButtonToolbarVintaSoft = (docCorrente != null);


            // These helpers run after the security checks, so they can override them; for example
            // VisualizzaPulsantifromDuplica enables save in duplicate mode even for a user whose
            // save was disabled above.
            ImpostaIconaStatoEstrazione();
            ImpostaIconaSalvaInteraCartella();

            SetProtocollo();
            SetDocumentiInVisione();
            VisualizzaPulsantifromDuplica();
            
            VisualizzaInfoFile();

            // Edit-mode adjustments applied last, after every helper.
            if (bInModifica == true)
            {
                // The FE attribute-fill button needs a document with a category.
                if (docCorrente?.IdCategoria != null)
                {
                    btnValorizzaAttributi_FE.Visible = true;
                }

                // A signed document that is already saved cannot have its file replaced, so the
                // file sources are disabled and the load pane is hidden entirely.
                if (docCorrente?.IsFirmato == true)
                {
                    if (docCorrente?.IdDocumento > 0)
                    {
                        btnOpen.Enabled = false;
                        btnSfogliaFile.Enabled = false;
                        txtRicerca.Enabled = false;

                        twDocumentiCaricare.DockState = Telerik.WinControls.UI.Docking.DockState.Hidden;
                    }
                }
            }

            // Passes the edit flag to the viewer control so its PDF toolbar and modification state
            // match the form.
            ucVisualizzatore.SetToolbarPdf(bInModifica);
            ucVisualizzatore.IsDocModifica = bInModifica;
        }

        private void VisualizzaInfoFile()
        {
            // Every info indicator is hidden first and re-shown only when the current document
            // justifies it, so stale indicators from a previous document disappear.
            btnInfoMultifile.Visible = false;

            lblFascicoli.Visible = false;
            btnInLotto.Visible = false;

            btnIfoFileFirmato.Visible = false;
            btnIfoFileFE.Visible = false;

            btnVisualizzaAllegati_FE.Visible = false;

            if (docCorrente != null && docCorrente.IdDocumento != null)
            {
                // Folder, multifile, lot and email indicators apply only to saved documents
                // (positive id).
                if (docCorrente.IdDocumento > 0)
                {
                    if (docCorrente.Fascicolo != null && docCorrente.Fascicolo.Count > 0)
                    {
                        lblFascicoli.Visible = true;
                    }

                    if (docCorrente.AssociazioneMultifile != null && docCorrente.AssociazioneMultifile.Count > 0)
                    {
                        btnInfoMultifile.Visible = true;
                    }

                    #region In Lotto
                    // IsInLotto reports the lot id through idLotto. The lot descriptive code is
                    // shown when ClsASLottiTestata.GetByPk finds one, and the numeric id is shown
                    // otherwise.
                    int idLotto = 0;
                    if (docCorrente.IsInLotto(out idLotto))
                    {
                        string s = idLotto.ToString();
                        btnInLotto.Visible = true;

                        ClsASLottiTestata item = ClsASLottiTestata.GetByPk(idLotto);
                        if ((item != null) && (!string.IsNullOrEmpty(item.CodDescrittivo)))
                        {
                            s = item.CodDescrittivo;
                        }

                        // The tooltip is appended to, not replaced, and the Tag keeps the lot id
                        // as a string for later use by the lot button.
                        btnInLotto.ButtonElement.ToolTipText += " cod. " + s;
                        btnInLotto.Tag = idLotto.ToString();
                    }
                    #endregion

                    // Looks for the body field whose category name is exactly "ID email". A
                    // non-blank value shows the same-email filter, which AbilitazionePulsanti
                    // hides on each run.
                    ValoriCorpoDocumento valore = docCorrente.ValoriCorpo.Find(
                                           delegate (ValoriCorpoDocumento d)
                                           { return d.CorpoCat.Nome.Equals("ID email"); });
                    if (valore != null && valore.Valore != null
                        && !string.IsNullOrEmpty(valore.Valore.ToString().Trim()))
                    {
                        btnFiltraStessaEmail.Visible = true;
                    }
                }

                // A signed document cannot be duplicated; this reassigns the value
                // AbilitazionePulsanti set from bInModifica.
                if (docCorrente.IsFirmato)
                {
                    btnIfoFileFirmato.Visible = true;
                    btnDuplica.Enabled = false;
                }
                // For a new document the signed indicator comes from inspecting the file with
                // IsFileFirmato instead of the stored flag.
                if (docCorrente.IdDocumento == 0)
                {
                    btnIfoFileFirmato.Visible = docCorrente.IsFileFirmato(null, false);
                }

                // Multiple association is blocked while editing a document that manages revisions.
                if (docCorrente.GestisciRevisioni && bInModifica)
                {
                    btnAssociazioneMultipla.Enabled = false;
                }

                // Invoice attachments can be viewed only when the invoice file name ends in .xml
                // (case-insensitive). A missing name or extension leaves the button hidden.
                if (docCorrente.IsFE || docCorrente.IsFEPassiva || docCorrente.IsFEBus)
                {
                    string nameFile = ClsGestoreFiles.GetNomeFilesFromPath(docCorrente.PathCompletoFile);
                    string ext = "";
                    if (!String.IsNullOrEmpty(nameFile) && nameFile.Trim() != "")
                    {
                        if (ClsGestoreFiles.TrovaEstensione(nameFile, out ext))
                        {
                            if (ext.ToLower() == ".xml")
                            {

                                btnVisualizzaAllegati_FE.Visible = true;
                            }

                        }
                    }
                }
            }
        }

        private void VisualizzaPulsantifromDuplica()
        {
            // In duplicate mode every item of rdmMenu and both lot buttons are disabled, and save
            // is forced on so the duplicate can be stored.
            if (bCallByDuplica == true)
            {
                //Disabilito Pulsanti.
                for (int tIndex = 0; tIndex < rdmMenu.Items.Count; tIndex++)
                {
                    rdmMenu.Items[tIndex].Enabled = false;
                }

                btnRimuoviFileDaLotto.Enabled = false;
                btnAssociaFileCorrenteaLotto.Enabled = false;
                btnSalva.Enabled = true;
            }
        }


        /// <summary>
        /// Compone il titolo del Form
        /// </summary>

        private string GetFormTitleText()
        {
            // The caption is the viewer title plus a state, and later checks overwrite earlier
            // ones. The order of precedence is new document, then fascicoli, then lots, then
            // insertion, then edit, then view. For example, CallByLotti true with an unsaved
            // document gives the new-document caption.
            string sTitolo = base.GetMsg("C8A92B73-80BF-47C2-9D1F-17FA88DE1BD2");   //Visualizzatore documenti

            string sStato = sTitolo + " : " + base.GetMsg("893CA7F0-4D05-42CF-945C-CC450A08DDC3");   //Visualizzazione

            if (this.bInModifica == true)
            {
                sStato = sTitolo + " : " + base.GetMsg("FE6CAC46-4E8D-462E-A2B6-191A3FB9976F"); //"Modifica";
            }

            if (this.AttivaVisualizzazioneInserimento && bInModifica == true)
            {
                sStato = sTitolo + " : " + base.GetMsg("7F5D927C-2107-40D6-B858-EF7B5007EFC5");
            }

            if (CallByLotti)
            {
                sStato = sTitolo + " : " + base.GetMsg("72B127FA-C642-46D9-9A64-19C423C1B582"); //Email associate a Lotti
            }

            if (CallByFascicoli)
            {
                sStato = sTitolo + " : " + base.GetMsg("6BD73613-5FAE-4AC5-9085-4140DABCBA81"); //Fascicolo
            }

            if (docCorrente != null && docCorrente.IdDocumento == 0)
            {
                sStato = sTitolo + " : " + base.GetMsg("5392522F-8ED8-4A05-BA7A-EA41FEA23F28"); //Nuovo documento
            }

            return sStato;
        }

        /// <summary>
        /// Manipola la barra dei comandi in base ai permessi dell'utente
        /// </summary>

        private void ImpostaCommandBar()
        {
            // Lot buttons are offered when the user has either the digital-signature or the lots
            // module. They are then tied to bInModifica, except in duplicate or SDK mode where
            // they are left untouched.
            try
            {
                ClsSecurity objSecurity = new ClsSecurity(null);
                if (objSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FirmaDigitale, true)
                    != false ||
                    objSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Lotti, true)
                    != false)
                {
                    if (bCallByDuplica == false && !bSdk)
                    {
                        btnRimuoviFileDaLotto.Enabled = (bInModifica == true);
                        btnAssociaFileCorrenteaLotto.Enabled = (bInModifica == true);
                        btnEliminaFilesDaLotto.Enabled = CallByLotti;
                    }
                }
                else
                {
                    //Tolgo i Pulsanti.
                    btnRimuoviFileDaLotto.Enabled = false;
                    // Without either module, the lot buttons are disabled and their tooltips carry
                    // the security error text explaining the refusal.
                    btnRimuoviFileDaLotto.ToolTipText =
                                    clsErrori.GetErrorDescription(
                                    enumErrore.SecurityPulsanteImpedisceOperazioneUtenteErr);

                    btnAssociaFileCorrenteaLotto.Enabled = false;
                    btnAssociaFileCorrenteaLotto.ToolTipText =
                                    clsErrori.GetErrorDescription(
                                    enumErrore.SecurityOperazioneNonConsentitaErr);

                    btnEliminaFilesDaLotto.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                // Any failure is logged through ClsException and not rethrown, so the command bar
                // keeps whatever state it had reached.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaCommandBar");
            }
        }

        private void txtIdDocumentoCorrente_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter loads the document whose id was typed.
            if (e.KeyChar == Convert.ToChar(Keys.Enter))
            {
                CaricaIdDocumento();
            }
            else
            {
                int tNumero = 0;
                // Any other character is suppressed unless it parses as a single digit, so the box
                // accepts only digits; control keys such as Backspace are suppressed as well.
                e.Handled = !int.TryParse(e.KeyChar.ToString(), out tNumero);
            }
        }

        private void VisualizzaNuovaVersioneDocumento(int idocPre)
        {
            // Within listaDocumentiSDK, each key is a category id mapped to a list of document
            // ids. The entry for the current category has the old id idocPre replaced by the new
            // version's id, and the new version is loaded.
            foreach (var k in listaDocumentiSDK)
            {
                if (k.Key == docCorrente.IdCategoria.Value)
                {
                    for (int i = 0; i < k.Value.Count; i++)
                    {
                        if (k.Value[i] == idocPre)
                        {
                            k.Value[i] = docCorrente.IdDocumento.Value;
                            // Reloads once for each occurrence of idocPre. It reads IdCategoria
                            // and IdDocumento through .Value, so docCorrente must be loaded and
                            // both ids must be set.
                            CaricaDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, -1);
                        }
                    }
                }
            }
        }
    }
}
