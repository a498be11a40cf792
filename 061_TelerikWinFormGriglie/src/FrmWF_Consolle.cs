/*
 * Shows a grid of workflow activities and lets the user act on them through a tools menu: add
 * notes, open the file in a viewer or for indexing, list a file's activities, close activities,
 * close and start a free or new-flow activity, change the group in charge, and send an activity
 * back. LoadGriglia is the single refresh path: it reads the row limit and the two filter check
 * boxes, fills the activity binding source the grid is bound to, and reloads the lookup sources
 * that the combo columns use to turn codes into descriptions. Most actions read the binding
 * source's current item, check that its Stato is "A", run a confirmation dialog, call a workflow
 * operation with out messages, and on success reload the grid. The super-user flag, read once in
 * the constructor, enables the privileged actions and is checked again inside them. The window
 * size is restored on load and saved on close per login.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.Localization;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_Consolle : VELTADEX_RadForm
    {
        /// <summary>
        /// Single viewer window reused by btnVisualizzaFascicolo_Click; it is set back to null when
        /// that window raises currentFormClose, so the next click creates a fresh one.
        /// </summary>
        private frm_Visualizzatore frmVisualizzatoreFascicolo = null;

        private const string NomeClasse = "FrmWF_Consolle";

        /// <summary>
        /// Filled by ClsUtenti.IsSuperUtenteWorkFlow in the constructor; gates the group change,
        /// the new-flow action, the all-users filter, and the option to cancel open sibling tasks
        /// on a send-back.
        /// </summary>
        private bool bSuperUserWF;

        /// <summary>
        /// The three header texts are looked up in InitializeDesignComponent and applied to the
        /// grid columns on every LoadGriglia call.
        /// </summary>
        string COLUMN_DATAUTENTE1;

        string COLUMN_DATAUTENTE2;

        string COLUMN_NOTE2;

        /// <summary>
        /// Raised at the end of FrmWF_Consolle_FormClosed, after the window size has been saved.
        /// </summary>
        public event EventHandler currentFormClose;

        public FrmWF_Consolle()
        {
            // rec must exist before Load runs, because FrmWF_Consolle_Load and FormClosed both use
            // it to read and store the window size.
            rec = new ClsRecent();
            this.InitializeComponent();
            // Runs after InitializeComponent because it overwrites texts and images of controls
            // that InitializeComponent creates.
            this.InitializeDesignComponent();
            // Checked is set before the handler is attached, so setting the default does not
            // trigger a grid load during construction; the first load happens in
            // FrmWF_Consolle_Load.
            cmdAttivitaAperte.Checked = true;
            cmdAttivitaAperte.ToggleStateChanged += ch_ToggleStateChanged;
            btnCambiaGruppo.Visibility = ElementVisibility.Visible;

            string msgErrore = "";

            // A failed check is only reported; construction goes on and the buttons below are
            // enabled from whatever value the call left in bSuperUserWF.
            if (ClsUtenti.IsSuperUtenteWorkFlow(out bSuperUserWF, out msgErrore) == false)
            {
                ClsException.GestException(msgErrore, enumErrorType.ERRORE, ".ctor");
            }
            btnCambiaGruppo.Enabled = bSuperUserWF;
            btnSelezionaNuovoFlusso.Enabled = bSuperUserWF;
            // As with the open-activities box, the default is set before subscribing so it does
            // not reload, and the box stays disabled for ordinary users.
            cmdTuttiUtenti.Checked = false;
            cmdTuttiUtenti.ToggleStateChanged += chUtenti_ToggleStateChanged;
            cmdTuttiUtenti.Enabled = bSuperUserWF;
        }

        private ClsRecent rec = null;

        /// <summary>
        /// Reloads only for a super user, matching the Enabled state given to the check box in the
        /// constructor.
        /// </summary>
        private void chUtenti_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (bSuperUserWF == true)
            {
                LoadGriglia();
            }
        }

        private void ch_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            LoadGriglia();
        }

        /// <summary>
        /// Replaces the designer texts with localized messages fetched by key through GetMsg; any
        /// failure is reported and the wait cursor is always restored in finally.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                btnIndicizzazione.Image = ClsUtilityTelerik.GetResourceIcon("icon_archivia_documento");
                btnFiltra.ButtonElement.ToolTipText = GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF");
                Text = GetMsg("BE1C395F-A18E-4F7E-995D-3C2A0043A683");
                btnIndicizzazione.Text = GetMsg("77C734C9-85C0-4CA5-832E-07A410FB94B1");
                btnChiudiApriLibera.Text = GetMsg("597CA05D-404A-496F-87FC-BCF0DF3A09B7");
                btnRinvia.Text = GetMsg("5875D02E-AB19-4919-B82B-E2A19C4CD520");
                btnSelezionaNuovoFlusso.Text = GetMsg("1098EAFF-BE59-41B0-BBAF-85F43AB2F9E4");
                btnVisualizzaAttivitaPerFascicolo.Text = GetMsg("50F924ED-8E52-4ABB-B761-8563B4D292AB");
                btnVisualizzaFascicolo.Text = GetMsg("4F7ACBA7-F08F-4F39-B540-96800902CB75");
                btnCambiaGruppo.Text = GetMsg("18F67AEA-1DCB-45BA-B0F9-B2F226F36F4B");
                btnChiudiAttivita.Text = GetMsg("ADDB34FE-3126-482C-BBB4-E02DC905D2E1");
                lblRecordVisibili.Text = GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                cmdAttivitaAperte.Text = GetMsg("E46A40E0-ADA3-4DAE-B273-42DB1BA4AC0C");
                cmdTuttiUtenti.Text = GetMsg("798433FA-74F0-4FFA-81E1-3463AF58BE28");
                btnNote.Text = GetMsg("7F5B2245-6970-4CC7-A2EA-00748001A078");
                // These three texts are not applied here but stored, because LoadGriglia sets them
                // as column headers after each reload.
                COLUMN_DATAUTENTE1 = GetMsg("CE45EFD9-C3C6-497A-949B-358BB501C57E");
                COLUMN_DATAUTENTE2 = GetMsg("D7C5E21E-5E33-48C8-8D64-16C949C944E7");
                COLUMN_NOTE2 = GetMsg("23734E56-A0A0-44B1-A978-2E90DAC47D29");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Sets the row limit before the first load: "0" by default, replaced by the configured
        /// value when ClsParametri.GetTopGriglia returns one.
        /// </summary>
        private void FrmWF_Consolle_Load(object sender, EventArgs e)
        {
            try
            {
                txtTopGriglia.Text = "0";
                int? topRow = ClsParametri.GetTopGriglia();

                if (topRow != null)
                {
                    txtTopGriglia.Text = topRow.Value.ToString();
                }

                LoadGriglia();

                int width, height;

                // A size saved by FrmWF_Consolle_FormClosed for this login under the
                // "FORM_WF_CONSOLLE" key is applied only when GetRecent returns true, and the form
                // is re-centered because the designer's CenterScreen start position was computed
                // for the old size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_CONSOLLE", out width, out height) == true)
                {
                    Width = width;
                    Height = height;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_Consolle_Load");
            }
        }

        /// <summary>
        /// The size is saved inside its own try block, so a failed save is reported but subscribers
        /// to currentFormClose are still notified.
        /// </summary>
        private void FrmWF_Consolle_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_WF_CONSOLLE", Width, Height);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_Consolle_FormClosed");
            }

            if (currentFormClose != null)
            {
                currentFormClose(this, new EventArgs());
            }
        }

        /// <summary>
        /// Every filter change, the filter button and each successful action end here; errors are
        /// reported and the wait cursor is reset in finally.
        /// </summary>
        private void LoadGriglia()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Passes the current login as the format argument to the window's current title
                // text.
                Text = String.Format(Text, ClsFramework.Login);
                int top = 0;

                if (!string.IsNullOrEmpty(txtTopGriglia.Text))
                {
                    // A blank or non-numeric limit leaves top at 0, because TryParse writes 0 on
                    // failure; for example " 50 " gives 50 and "abc" gives 0.
                    Int32.TryParse(txtTopGriglia.Text.Trim(), out top);
                }

                bool bIsoLoadAltreAttivita = true;
                bool bSolaAttivitaAperte = true;

                // Both flags follow the open-activities box together: checked passes true for both
                // to GetAll, unchecked passes false for both.
                if (cmdAttivitaAperte.Checked == false)
                {
                    bIsoLoadAltreAttivita = false;
                    bSolaAttivitaAperte = false;
                }

                bool bAttivitaTuttiUtenti = false;

                if (cmdTuttiUtenti.Checked == true)
                {
                    bAttivitaTuttiUtenti = true;
                }

                // Replacing DataSource rebinds the grid, so every row is reloaded from GetAll
                // rather than updated in place.
                clsWFAttivitaCollectionBindingSource.DataSource =
                    ClsWF_Attivita.GetAll(bSolaAttivitaAperte, top, bIsoLoadAltreAttivita, bAttivitaTuttiUtenti);

                // The work flow, activity and state combo columns decode codes through these three
                // sources, so they are refreshed together with the rows.
                clsWFMTestaCollectionBindingSource.DataSource = clsWF_MTesta.GetAllCollection();
                clsWFMCorpoCollectionBindingSource.DataSource = clsWF_MCorpo.GetAll();
                statoWorkFlowBindingSource.DataSource = StatoWorkFlow.GetAllDecodificaStatoWF();

                // Header texts are set after rebinding, using the localized values stored by
                // InitializeDesignComponent.
                grdConsolle.Columns["DataUtente1"].HeaderText = COLUMN_DATAUTENTE1;
                grdConsolle.Columns["DataUtente2"].HeaderText = COLUMN_DATAUTENTE2;
                grdConsolle.Columns["NoteUtente2"].HeaderText = COLUMN_NOTE2;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGriglia");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Changes the group in charge of the current activity: super user only, open activity
        /// only, confirmed through FrmWF_ConfermaAttivita, which also returns the chosen group.
        /// </summary>
        private void btnCambiaGruppo_Click(object sender, EventArgs e)
        {
            try
            {
                // Repeats the super-user check even though the menu item is disabled for others,
                // so the action is refused however it is invoked.
                if (bSuperUserWF == false)
                {
                    return;
                }

                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                if ((((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A"))
                {
                    ClsException.GestException(enumErrore.attivitaLibera_Attivita_Chiusa, enumErrorType.ERRORE);
                    return;
                }

                string sMsgErr = "";
                ClsWF_Attivita x = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita);
                string msg = "";
                // Starts from the generic group prompt and switches to the activity-specific
                // prompt with the activity description only when its definition is found.
                msg = clsErrori.GetErrorDescription(enumErrore.DescrizioneInfoGruppo);

                clsWF_MCorpo y = clsWF_MCorpo.GetByPk_cod(x.wmc_codice.Value);

                if (y != null)
                {
                    msg = clsErrori.GetErrorDescription(enumErrore.DescrizioneInfoGruppoAttivita, y.descrAtt);
                }

                FrmWF_ConfermaAttivita frm = new FrmWF_ConfermaAttivita(true, x.CodGruppoInCarico, msg);
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();

                if (frm.GetProcedi() == false)
                {
                    return;
                }

                if (ClsWF_Attivita_Funzionalita.CambiaGruppo(x, frm.GetGruppoSelezionato(), out sMsgErr) == true)
                {
                    this.LoadGriglia();
                }
                else
                {
                    ClsException.GestException(sMsgErr, enumErrorType.ERRORE, "btnCambiaGruppo_Click");
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCambiaGruppo_Click");
            }
        }

        private void btnFiltra_Click(object sender, EventArgs e)
        {
            LoadGriglia();
        }

        /// <summary>
        /// Works on every selected grid row, not only the current one, in two passes: the first
        /// builds the confirmation text and the second closes the activities once the user
        /// confirms.
        /// </summary>
        private void cmdChiudiAttivita_Click(object sender, EventArgs e)
        {
            try
            {
                string sMsgErr = "", msgGruppiAttivi = "";
                bool bCheckChiudi = false;

                if (grdConsolle.SelectedRows.Count == 0)
                {
                    ClsException.GestException(enumErrore.NessunaAttivitaSelezionata, enumErrorType.ERRORE);
                    return;
                }

                List<ClsWF_Attivita> aListaAttivita = new List<ClsWF_Attivita>();

                // DataBoundItem is the ClsWF_Attivita behind each selected row, in selection
                // order.
                foreach (GridViewRowInfo row in grdConsolle.SelectedRows)
                {
                    aListaAttivita.Add(row.DataBoundItem as ClsWF_Attivita);
                }

                string sGruppo = null;

                // First pass: rows not in state "A" add a line to sMsgErr; open rows add the group
                // of the next step to msgGruppiAttivi and mark that at least one activity can be
                // closed.
                foreach (var x in aListaAttivita)
                {
                    clsWF_MCorpo y = clsWF_MCorpo.GetByPk_cod(x.wmc_codice.Value);

                    if (y != null)
                    {
                        if ((x.Stato != "A"))
                        {
                            sMsgErr +=
                                clsErrori.GetErrorDescription(enumErrore.AttivitaGiaChiusa, y.descrAtt, x.DescrizioneFascicolo);
                        }
                        else
                        {
                            // Fills sGruppo with the group of the next step for this workflow,
                            // file and parent activity; its boolean result is ignored and only
                            // sGruppo is used in the message.
                            ClsWF_Attivita_Funzionalita.CheckEsistenzaAttivitaSuccessivePerGruppo(x.wmt_Codice.Value,
                                x.codiceFascicolo.Value, x.wmc_CodicePadre.Value, out sGruppo);

                            msgGruppiAttivi +=
                                clsErrori.GetErrorDescription(enumErrore.AttivitaChiusaNelProssimStep,
                                    y.descrAtt, x.DescrizioneFascicolo, sGruppo);
                            bCheckChiudi = true;
                        }
                    }
                    else
                    {
                        // A single activity without a definition stops the whole action before any
                        // dialog, even if other selected rows are valid.
                        ClsException.GestException(enumErrore.IdCorpoNonPresente, enumErrorType.ERRORE);
                        return;
                    }
                }

                // If every selected row is already closed, only the list of those rows is shown
                // and nothing is closed.
                if (bCheckChiudi == false)
                {
                    ClsException.GestException(sMsgErr, enumErrorType.ERRORE, "cmdChiudiAttivita_Click");
                    return;
                }

                // Combines the already-closed lines with the open activities and their next groups
                // into the confirmation text.
                string sMsg = sMsgErr + Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.DeiseguenteGruppoInCarico, msgGruppiAttivi);

                // The last argument lets the dialog offer forced closure according to the
                // super-user flag; note, group reset and force choices are read back from the
                // dialog below.
                FrmWF_ConfermaAttivita frm =
                    new FrmWF_ConfermaAttivita(true, sMsg, false, false, bSuperUserWF);

                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();

                if (frm.GetProcedi() == false)
                {
                    return;
                }

                string sMsgErr1 = ""; string msgPerUtente = ""; string strMsgTol = "";

                // Second pass: only rows in state "A" are closed, each with the same note and
                // options, and one result line per activity is appended to strMsgTol.
                foreach (var x in aListaAttivita)
                {
                    if (x.Stato == "A")
                    {
                        clsWF_MCorpo y = clsWF_MCorpo.GetByPk_cod(x.wmc_codice.Value);

                        string strMsg = clsErrori.GetErrorDescription(enumErrore.AttivitaChiusaNelProssimStep, y.descrAtt, x.DescrizioneFascicolo, "");

                        if (ClsWF_Attivita_Funzionalita.ChiudiAttivita(x, frm.GetNote(), frm.GetResetGruppi(),
                                frm.GetForzaChiusura(), out msgPerUtente, out sMsgErr1) == true)
                        {
                            // On success an extra message returned by ChiudiAttivita is inserted
                            // before the standard closed text; on failure the text for the user is
                            // appended instead.
                            if (string.IsNullOrEmpty(sMsgErr1) == false)
                            {
                                strMsg += " " + sMsgErr1 + " ";
                            }

                            strMsg += clsErrori.GetErrorDescription(enumErrore.ChiusuraAttivita);
                        }
                        else
                        {
                            strMsg += clsErrori.GetErrorDescription(enumErrore.ChiusuraAttivitaErrore, msgPerUtente);
                        }

                        strMsgTol = strMsgTol + strMsg;
                    }
                }

                // The summary is shown through the error handler whenever at least one activity
                // was processed, including when all closures succeeded.
                if (string.IsNullOrEmpty(strMsgTol) == false)
                {
                    ClsException.GestException(strMsgTol, enumErrorType.ERRORE, "cmdChiudiAttivita_Click");
                }

                // The grid is reloaded even if some closures failed, so it reflects the states
                // actually saved.
                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "cmdChiudiAttivita_Click");
            }
        }

        /// <summary>
        /// Shows the file of the current activity in one shared viewer window, creating it on first
        /// use and otherwise just passing it the new file.
        /// </summary>
        private void btnVisualizzaFascicolo_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                int CodiceFascicolo = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).codiceFascicolo.Value;
                var Fascicolo = new TestaFascicolo(this);
                Fascicolo = TestaFascicolo.GetByPk(CodiceFascicolo);

                if (frmVisualizzatoreFascicolo == null)
                {
                    frmVisualizzatoreFascicolo = new frm_Visualizzatore(ClsStrutture.FormChiamante.WorkFlow, Fascicolo);
                    frmVisualizzatoreFascicolo.SetText(this);
                    frmVisualizzatoreFascicolo.Show();
                    // The handler is attached after Show; it clears frmVisualizzatoreFascicolo
                    // when that window closes, so a closed viewer is never reused.
                    frmVisualizzatoreFascicolo.currentFormClose += frmVisualizzatoreIntBusiness_currentFormClose;
                }
                else
                {
                    // An existing viewer is reloaded with the new file instead of opening a second
                    // window.
                    frmVisualizzatoreFascicolo.SettaParametriVisualizzatoreFascicolo(ClsStrutture.FormChiamante.WorkFlow, Fascicolo);
                }

                // A minimized viewer is restored and brought forward; DoEvents lets it repaint
                // before this handler returns.
                frmVisualizzatoreFascicolo.WindowState = FormWindowState.Normal;
                frmVisualizzatoreFascicolo.Select();
                frmVisualizzatoreFascicolo.Refresh();
                Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnVisualizzaFascicolo_Click");
            }
        }

        /// <summary>
        /// Opens a new viewer on the current open activity's file in indexing mode, filtered to the
        /// categories chosen by GetCategorieFiltroPerIndicizzazione.
        /// </summary>
        private void btnIndicizzazione_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                if ((((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A"))
                {
                    ClsException.GestException(enumErrore.mess_AttivitaNonPiuEditabile, enumErrorType.ERRORE);
                    return;
                }

                int CodiceFascicolo = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).codiceFascicolo.Value;
                int wmcCodice = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).wmc_codice.Value;
                int wmtCodice = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).wmt_Codice.Value;

                // A null list means neither the activity nor its workflow defines categories, and
                // it is passed on to the viewer as it is.
                List<int> categorieFiltro =
                    GetCategorieFiltroPerIndicizzazione(wmtCodice, wmcCodice);
                frm_Visualizzatore frmIndicizzazione =
                    new frm_Visualizzatore(true, CodiceFascicolo, categorieFiltro, ClsStrutture.FormChiamante.IndicizzazioneWorkFlow);

                // The indexing viewer gets the same MDI parent as this form, and a new window is
                // opened on every click.
                frmIndicizzazione.MdiParent = MdiParent;
                frmIndicizzazione.SetText(this);
                frmIndicizzazione.Show();
                frmIndicizzazione.WindowState = FormWindowState.Normal;
                frmIndicizzazione.Select();
                frmIndicizzazione.Refresh();
                Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnIndicizzazione_Click");
            }
        }

        /// <summary>
        /// Opens the modal list of activities of the current activity's file and workflow; code
        /// after ShowDialog runs only once it is closed.
        /// </summary>
        private void btnVisualizzaAttivitaPerFascicolo_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                int CodiceFascicolo = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).codiceFascicolo.Value;
                int wmtCodice = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).wmt_Codice.Value;
                Form frm = new frmWF_AttivitaFascicolo(CodiceFascicolo, wmtCodice);
                frm.ShowDialog();
                frm.WindowState = FormWindowState.Normal;
                Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnVisualizzaAttivitaPerFascicolo_Click");
            }
        }

        /// <summary>
        /// Edits the notes of the current activity in a modal dialog, then refreshes the grid
        /// template so the note columns redraw without a reload.
        /// </summary>
        private void btnNote_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                Form frm = new FrmWF_EditNote(clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita);
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();
                frm.WindowState = FormWindowState.Normal;
                grdConsolle.MasterTemplate.Refresh();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNote_Click");
            }
        }

        /// <summary>
        /// Closes the current activity and opens a free activity in its place, after checking that
        /// it is open, belongs to a workflow, that the workflow allows free activities, and that at
        /// least one free activity is active.
        /// </summary>
        private void btnChiudiApriLibera_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                if ((((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A"))
                {
                    ClsException.GestException(enumErrore.AttivitaJaChiusa, enumErrorType.ERRORE);
                    return;
                }

                int? wf_codice = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).wmt_Codice;

                if (wf_codice.HasValue == false)
                {
                    ClsException.GestException(enumErrore.mess_WFNonValidoPerAttivita, enumErrorType.ERRORE);
                    return;
                }

                clsWF_MTesta workFlow = clsWF_MTesta.GetByPk(wf_codice.Value);

                // The workflow's flgAbiliAttPer flag must be set for free activities; its
                // description is passed to the error message.
                if (workFlow.flgAbiliAttPer == false)
                {
                    ClsException.GestException(enumErrore.mess_WFNonPrevedeAttLibere, enumErrorType.ERRORE, workFlow.Descrizione);
                    return;
                }

                // Only the existence of active free activities is checked here; the choice itself
                // is made in FrmWF_SelezionaAttivitaLibera.
                clsWF_MCorpo_Collection attLibereAmesse = clsWF_MCorpo.GetAll_Attivita_LibereAttive();

                if (attLibereAmesse == null || attLibereAmesse.Count == 0)
                {
                    ClsException.GestException(enumErrore.NessunaAttivitaLibereAmessa, enumErrorType.ERRORE);
                    return;
                }

                FrmWF_SelezionaAttivitaLibera frmAttLibere = new FrmWF_SelezionaAttivitaLibera();
                frmAttLibere.StartPosition = FormStartPosition.CenterParent;
                frmAttLibere.ShowDialog();

                // A null id means the dialog was left without choosing, so nothing is changed.
                if (frmAttLibere.id_Attivita_Libera != null)
                {
                    string sMsgOut = "";
                    string sMsgErr = "";

                    // The dialog supplies the chosen activity, the notes and the force-closure
                    // flag; sMsgErr carries the failure reason and sMsgOut any message for the
                    // user after a success.
                    if (ClsWF_Attivita_Funzionalita.ChiudiAttivitaApriLibera(
                        clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita,
                        frmAttLibere.id_Attivita_Libera.Value, frmAttLibere.noteInserite,
                        frmAttLibere.bForzaChiusura, out sMsgErr, out sMsgOut) == true)
                    {
                        if (sMsgOut != string.Empty)
                        {
                            ClsException.GestException(sMsgOut, enumErrorType.ERRORE, "btnChiudiApriLibera_Click");
                        }

                        LoadGriglia();
                    }
                    else
                    {
                        ClsException.GestException(sMsgErr, enumErrorType.ERRORE, "btnChiudiApriLibera_Click");
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnChiudiApriLibera_Click");
            }
        }

        /// <summary>
        /// Sends the current open activity back, allowed only when its definition has
        /// flgCancPrevTask set.
        /// </summary>
        private void btnRinvia_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                if ((((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A"))
                {
                    ClsException.GestException(enumErrore.mess_AttivitaNonValidaPerRinvia, enumErrorType.ERRORE);
                    return;
                }

                string sMsgErr = "";
                ClsWF_Attivita x = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita);
                bool bAnnullaFratelliAperti = false;
                clsWF_MCorpo y = clsWF_MCorpo.GetByPk_cod(x.wmc_codice);

                if (y.flgCancPrevTask == false)
                {
                    ClsException.GestException(enumErrore.RinviaNonconsentitaDefinizione, enumErrorType.ERRORE, y.descrAtt);
                    return;
                }

                // Cancelling open sibling tasks is offered only to a super user and only when the
                // definition has a positive workflow code (CodiceWmt).
                if (bSuperUserWF == true && y.CodiceWmt > 0)
                {
                    bAnnullaFratelliAperti = true;
                }

                // The dialog also offers a note field when the definition's flgAbiliNote is set;
                // the forced-closure option is off.
                FrmWF_ConfermaAttivita frm =
                    new FrmWF_ConfermaAttivita(true, clsErrori.GetErrorDescription(enumErrore.RinviaAttivitaDomanda, y.descrAtt),
                        bAnnullaFratelliAperti, y.flgAbiliNote, false);

                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();

                if (frm.GetProcedi() == false)
                {
                    return;
                }

                string msgPerUtente = "";

                // The user's choice about siblings comes back from the dialog, so it can be false
                // even when it was offered.
                if (ClsWF_Attivita_Funzionalita.RinviaAttivita(x, frm.GetNote(), frm.GetAnnullaFratelliAperti(),
                        out sMsgErr, out msgPerUtente) == true)
                {
                    if (msgPerUtente != string.Empty)
                    {
                        ClsException.GestException(msgPerUtente, enumErrorType.ERRORE, "btnRinvia_Click");
                    }

                    LoadGriglia();
                }
                else
                {
                    ClsException.GestException(sMsgErr, enumErrorType.ERRORE, "btnRinvia_Click");
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRinvia_Click");
            }
        }

        private void frmVisualizzatoreIntBusiness_currentFormClose(object sender, EventArgs e)
        {
            frmVisualizzatoreFascicolo = null;
        }

        /// <summary>
        /// Returns the document category codes used to filter the indexing viewer: the activity's
        /// own categories when it has any, else the workflow's, else null.
        /// </summary>
        private List<int> GetCategorieFiltroPerIndicizzazione(int codWF, int codAttivita)
        {
            try
            {
                List<clsWF_MCorpo_Categorie> categorieAttivitaFiltro = clsWF_MCorpo_Categorie.GetByPk(codAttivita);

                if (categorieAttivitaFiltro != null) // prima cerco le categorie sulla mappatura attività (modificabili)
                {
                    if (categorieAttivitaFiltro.Count > 0)
                    {
                        return categorieAttivitaFiltro.ConvertAll(x => x.codiceTp);
                    }
                }

                // se non ci sono le categorie dell'attività, prendo quelle del flusso
                clsWF_MTesta_Categorie_Collection categorieWF = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(codWF);

                if (categorieWF != null)
                {
                    if (categorieWF.Count > 0)
                    {
                        return categorieWF.ConvertAll(x => x.CodiceTp);
                    }
                }

                return null; // non ci sono categorie
            }
            catch (Exception ex)
            {
                // Errors are reported and the method falls back to null, the same result as no
                // categories.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCategorieFiltroPerIndicizzazione");
                return null;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Colours the planned-closure and the two user-date cells of open activities: red when the
        /// relevant day is already past, yellow-green when it is today; dates are compared by day
        /// only, with the time dropped.
        /// </summary>
        private void grdConsolle_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            // Clears local fill and colour values first, because the grid reuses cell elements and
            // a cell shown earlier for a late row would otherwise keep its colour.
            e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local);
            e.CellElement.ResetValue(LightVisualElement.NumberOfColorsProperty, Telerik.WinControls.ValueResetFlags.Local);
            e.CellElement.ResetValue(VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local);

            // Column names are compared case-insensitively; the designer's column name is
            // "dataPrevistaChiusura".
            if (e.Column.Name.ToUpper() == "dataPrevistaChiusura".ToUpper())
            {
                ClsWF_Attivita attivita = (ClsWF_Attivita)e.Row.DataBoundItem;
                if (attivita != null)
                {
                    // Closed activities and empty dates are left uncoloured; for example a planned
                    // date of the 9th viewed on the 10th turns red, and the 10th at any hour turns
                    // yellow-green.
                    if ((attivita.dataPrevistaChiusura != null) && (attivita.Stato == "A"))
                    {
                        System.DateTime tmpData = new System.DateTime(((System.DateTime)attivita.dataPrevistaChiusura).Year,
                                                                ((System.DateTime)attivita.dataPrevistaChiusura).Month,
                                                                ((System.DateTime)attivita.dataPrevistaChiusura).Day);

                        System.DateTime tmpDataCorrente = new System.DateTime(System.DateTime.Now.Year,
                                                           System.DateTime.Now.Month,
                                                           System.DateTime.Now.Day);
                        if (tmpData < tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.Red;
                        }
                        else if (tmpData == tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.YellowGreen;
                        }
                    }
                }
            }
            if (e.Column.Name.ToUpper() == "datautente1".ToUpper())
            {
                ClsWF_Attivita attivita = (ClsWF_Attivita)e.Row.DataBoundItem;
                if (attivita != null)
                {
                    if ((attivita.DataUtente1 != null) && (attivita.Stato == "A"))
                    {
                        System.DateTime tmpDataComposta = new System.DateTime(((System.DateTime)attivita.DataUtente1).Year,
                                                                ((System.DateTime)attivita.DataUtente1).Month,
                                                                ((System.DateTime)attivita.DataUtente1).Day);

                        // The activity definition is fetched each time the cell is formatted, to
                        // get the day offset for this date.
                        clsWF_MCorpo attivitaContenente =
                            clsWF_MCorpo.GetByPk(attivita.wmc_codice, attivita.wmt_Codice);

                        // A positive ggScosData1 moves the deadline forward: DataUtente1 on the
                        // 1st with 5 days gives the 6th, red from the 7th and yellow-green on the
                        // 6th; zero, a negative value or no definition keeps the date itself.
                        if (attivitaContenente != null && attivitaContenente.ggScosData1 > 0)
                        {
                            tmpDataComposta = tmpDataComposta.AddDays(attivitaContenente.ggScosData1);
                        }

                        System.DateTime tmpDataCorrente = new System.DateTime(System.DateTime.Now.Year,
                                                           System.DateTime.Now.Month,
                                                           System.DateTime.Now.Day);
                        if (tmpDataComposta < tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.Red;
                        }
                        else if (tmpDataComposta == tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.YellowGreen;
                        }
                    }
                }
            }
            if (e.Column.Name.ToUpper() == "datautente2".ToUpper())
            {
                ClsWF_Attivita attivita = (ClsWF_Attivita)e.Row.DataBoundItem;
                if (attivita != null)
                {
                    if ((attivita.DataUtente2 != null) && (attivita.Stato == "A"))
                    {
                        System.DateTime tmpDataComposta = new System.DateTime(((System.DateTime)attivita.DataUtente2).Year,
                                                                ((System.DateTime)attivita.DataUtente2).Month,
                                                                ((System.DateTime)attivita.DataUtente2).Day);
                        // Same rule as the first user date, using ggScosData2 as the offset.
                        clsWF_MCorpo attivitaContenente =
                            clsWF_MCorpo.GetByPk(attivita.wmc_codice, attivita.wmt_Codice);

                        if (attivitaContenente != null && attivitaContenente.ggScosData2 > 0)
                        {
                            tmpDataComposta = tmpDataComposta.AddDays(attivitaContenente.ggScosData2);
                        }

                        System.DateTime tmpDataCorrente = new System.DateTime(System.DateTime.Now.Year,
                                                           System.DateTime.Now.Month,
                                                           System.DateTime.Now.Day);
                        if (tmpDataComposta < tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.Red;
                        }
                        else if (tmpDataComposta == tmpDataCorrente)
                        {
                            e.CellElement.DrawFill = true;
                            e.CellElement.NumberOfColors = 1;
                            e.CellElement.BackColor = Color.YellowGreen;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Closes the current open activity and starts an activity from another flow, both chosen
        /// in Frm_WF_SelezionaNuovoFlusso together with notes and the force-closure flag.
        /// </summary>
        private void btnSelezionaNuovoFlusso_Click(object sender, EventArgs e)
        {
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null)
                {
                    return;
                }

                if ((((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A"))
                {
                    ClsException.GestException(enumErrore.AttivitaJaChiusa, enumErrorType.ERRORE);
                    return;
                }

                int? workFlowCodice = (clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita).wmt_Codice;

                if (workFlowCodice.HasValue == false)
                {
                    ClsException.GestException(enumErrore.mess_WFNonValidoPerAttivita, enumErrorType.ERRORE);
                    return;
                }

                Frm_WF_SelezionaNuovoFlusso frmFlussiSelect =
                    new Frm_WF_SelezionaNuovoFlusso(clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita);

                frmFlussiSelect.StartPosition = FormStartPosition.CenterParent;
                frmFlussiSelect.ShowDialog();

                // The change is made only when the dialog returns a positive flow code and a
                // positive activity code; any other result means nothing was chosen.
                if (frmFlussiSelect.CodiceAttivita > 0 && frmFlussiSelect.CodiceFlusso > 0)
                {
                    string sMsgOut = "";
                    string sMsgErr = "";

                    // sMsgErr carries the failure reason and sMsgOut any message for the user
                    // after a success; the grid is reloaded only on success.
                    if (ClsWF_Attivita_Funzionalita.ChiudiAttivitaApriNuovaDaFlusso(
                        clsWFAttivitaCollectionBindingSource.Current as ClsWF_Attivita,
                        frmFlussiSelect.CodiceFlusso, frmFlussiSelect.CodiceAttivita,
                        frmFlussiSelect.bForzaChiusura, frmFlussiSelect.sNote, out sMsgErr, out sMsgOut) == true)
                    {
                        if (sMsgOut != string.Empty)
                        {
                            ClsException.GestException(sMsgOut, enumErrorType.ERRORE, "btnSelezionaNuovoFlusso_Click");
                        }

                        LoadGriglia();
                    }
                    else
                    {
                        ClsException.GestException(sMsgErr, enumErrorType.ERRORE, "btnSelezionaNuovoFlusso_Click");
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSelezionaNuovoFlusso_Click");
            }
        }
    }
}
