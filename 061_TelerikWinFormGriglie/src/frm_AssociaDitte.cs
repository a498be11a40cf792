/*
 * Edits the pairs of DittaBed and DittaBusiness codes stored for the AziendaBusiness picked in the
 * top combo. The constructor builds the controls, sets the localized texts and fills the combo;
 * each selection change rebuilds the grid through LoadGriglia, which binds the stored rows, adds
 * two combo columns holding copies of the DittaBed and DittaBusiness codes and hides the bound
 * code columns. Edits happen only in the combo columns, so the hidden bound columns keep each
 * row's stored values for comparison and deletion. Salva turns each changed row into a delete plus
 * insert. The shared bEditMode flag makes a selection change ask before unsaved edits are
 * discarded.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace TelerikWinFormGriglie
{
    public partial class frm_AssociaDitte : VELTADEX_RadForm
    {
        /// <summary>
        /// Set to true by grdBusDitte_CellValidating when a cell changes, and reset to false by
        /// LoadGriglia, AnnullaModifiche and Salva; only the combo selection handler reads it.
        /// </summary>
        bool bEditMode;
        /// <summary>
        /// Filled by InitializeDesignComponent and used by LoadCombo as the combo's NullText, so it
        /// must be set before LoadCombo runs.
        /// </summary>
        string MSG_CMB_SELEZIONA;

        #region "----- Costruttori -----------------------------------------------"
        /// <summary>
        /// The order matters: InitializeDesignComponent fills MSG_CMB_SELEZIONA, which LoadCombo
        /// then reads.
        /// </summary>
        public frm_AssociaDitte()
        {
            InitializeComponent();
            InitializeDesignComponent();

            LoadCombo();
        }
        #endregion

        #region "----- Form -----------------------------------------------------"

        public void InitializeDesignComponent()
        {
            // The wait cursor is restored in the finally block even when a lookup throws; errors
            // are reported through GestException and not rethrown.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("43675630-5B69-4DDD-8EAC-682D4A37C0B5");

                //Controls
                lbl.Text = GetMsg("2F77C85A-E7DA-4A09-BFFB-4DD9A5E97EB8");

                //Messaggi
                MSG_CMB_SELEZIONA = GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Caricamento combo aziende Business configurate
        /// </summary>
        private void LoadCombo()
        {
            try
            {
                // DisplayMember and ValueMember are the same property, so SelectedValue.ToString()
                // gives the shown AziendaBusiness string that LoadGriglia, GetDitte, GetTabAnaz
                // and Salva use as a key.
                cmbAziendBusiness.Width = 200;
                cmbAziendBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendBusiness.ValueMember = "AziendaBusiness";
                ClsBusConnessioni.BUS_Connessioni_Collection busConn = new ClsBusConnessioni().GetAllCollection(false);
                // With no configured connections both the combo and the grid are disabled, so no
                // selection can happen and the grid is never loaded.
                if (busConn.Count == 0)
                {
                    cmbAziendBusiness.Enabled = false;
                    grdBusDitte.Enabled = false;
                }
                else
                {
                    // NullText shows the prompt while nothing is selected; SelectedValue stays
                    // null until then, which LoadGriglia checks before loading.
                    cmbAziendBusiness.NullText = MSG_CMB_SELEZIONA;
                    cmbAziendBusiness.DataSource = busConn;
                    cmbAziendBusiness.DropDownListElement.Focus();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            // Unsaved edits are only asked about here; answering No returns without reloading,
            // while Yes, or no pending edits, rebuilds the grid and drops every unsaved change.
            if (bEditMode)
            {
                if (ClsMessaggioCustom.show(enumErrore.MessOpeCorrotta, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                {
                    return;
                }
            }
            LoadGriglia();
        }

        /// <summary>
        /// The combo DataSource belongs to the whole column, not to the cell, so it is rebuilt each
        /// time an edit starts. The new list leaves out the codes that other rows already use,
        /// which stops the same code being chosen twice.
        /// </summary>
        private void grdBusDitte_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBedCmb")
                    {
                        // The cast depends on the edited column being one of the two
                        // GridViewComboBoxColumn instances that LoadGriglia adds.
                        GridViewComboBoxColumn cmb = (GridViewComboBoxColumn)e.Column;
                        cmb.DataSource = GetDitte();
                    }

                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBusinessCmb")
                    {
                        GridViewComboBoxColumn cmb = (GridViewComboBoxColumn)e.Column;
                        cmb.DataSource = GetTabAnaz();
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grdBusDitte_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                // Verifico che cio' che sto modificando sia realmente diverso da quello che c'era prima!
                if (e.OldValue != e.Value)
                {
                    // Any accepted difference marks the form as edited, so a later selection
                    // change asks for confirmation.
                    bEditMode = true;
                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBedCmb")
                    {
                        // The description comes from the record with the chosen code and goes into
                        // the read-only description column; the user cannot type it.
                        string descr = new ClsDitte().GetByPK(e.Value).Descrizione;
                        this.grdBusDitte.CurrentRow.Cells["DescrizioneDittaBed"].Value = descr;
                    }
                    else if (this.grdBusDitte.CurrentColumn.Name == "DittaBusinessCmb")
                    {
                        // The DittaBusiness lookup is keyed by the chosen code together with the
                        // selected AziendaBusiness, and shows Tb_Azrags1 as the description.
                        string descr = ClsTabanaz.GetByPK(e.Value, cmbAziendBusiness.SelectedValue.ToString()).Tb_Azrags1.ToString();
                        this.grdBusDitte.CurrentRow.Cells["DescrizioneDittaBusiness"].Value = descr;
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "----- Griglia -----------------------------------------------------"

        public void ImpostazioniGriglia()
        {
            try
            {
                // Applies the same width helper, with the same argument 10, that LoadGriglia calls
                // at its end.
                ClsUtilityTelerik.ImpostaLarghezza(grdBusDitte, 10);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void LoadGriglia()
        {
            // Every reload discards pending edits, so the edit flag is cleared first.
            bEditMode = false;
            this.grdBusDitte.DataSource = null;
            // The two combo columns are unbound columns added on each load; removing them first
            // keeps a reload from adding them twice.
            this.grdBusDitte.Columns.Remove("DittaBedCmb");
            this.grdBusDitte.Columns.Remove("DittaBusinessCmb");
            ClsWinFormGriglie.MoveCursorToFirstRow(grdBusDitte);
            try
            {
                if (cmbAziendBusiness.SelectedValue != null)
                {
                    // Gets the stored rows for the selected AziendaBusiness; the captions and
                    // read-only flags are set only when a result came back.
                    var dtbBusDitte = ClsBusDitte.GetByPKAziendaBusiness(cmbAziendBusiness.SelectedValue.ToString());
                    this.grdBusDitte.DataSource = dtbBusDitte;
                    if (dtbBusDitte != null)
                    {
                        // imposto label colonne visibili e utilizzabili
                        grdBusDitte.Columns["AziendaBusiness"].IsVisible = false;
                        grdBusDitte.Columns["DittaBed"].HeaderText = "Codice Ditta Business File";
                        grdBusDitte.Columns["DittaBusiness"].HeaderText = "Codice Ditta Gestionale";
                        grdBusDitte.Columns["DescrizioneDittaBed"].HeaderText = "Descrizione Ditta Business File";
                        grdBusDitte.Columns["DescrizioneDittaBusiness"].HeaderText = "Descrizione Ditta Gestionale";
                        grdBusDitte.Columns["DescrizioneDittaBed"].ReadOnly = true;
                        grdBusDitte.Columns["DescrizioneDittaBusiness"].ReadOnly = true;
                    }

                    // aggiunta colonna combobox ditte per Business File
                    ClsDitte dtbDitte = new ClsDitte();
                    // No ValueMember is set, and the cell values are filled by the loop below
                    // rather than through binding.
                    GridViewComboBoxColumn cmb = new GridViewComboBoxColumn();
                    cmb.DataSource = dtbDitte.GetAllCollection();
                    cmb.HeaderText = "Codice Ditta Business File";
                    cmb.FieldName = "DittaBedCmb";
                    cmb.DisplayMember = "Codice";
                    this.grdBusDitte.Columns.Add(cmb);

                    // imposto doppione combobox per ogni riga
                    for (int i = 0; i < grdBusDitte.Rows.Count; i++)
                    {
                        // Copies each stored code into its combo cell so the combo shows the
                        // current value, while DittaBed keeps the stored value that
                        // AggiornaBusDitta compares against.
                        this.grdBusDitte.Rows[i].Cells["DittaBedCmb"].Value = this.grdBusDitte.Rows[i].Cells["DittaBed"].Value;
                    }

                    // aggiunta colonna combobox tabanaz per Business
                    GridViewComboBoxColumn cmb2 = new GridViewComboBoxColumn();
                    ClsTabanaz dtbTabanaz = new ClsTabanaz();
                    if (cmbAziendBusiness.SelectedValue != null)
                    {
                        string AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
                        cmb2.DataSource = dtbTabanaz.GetAllCollection(AziendaBusiness);
                        cmb2.FieldName = "DittaBusinessCmb";
                        cmb2.DisplayMember = "codditt";
                        cmb2.HeaderText = "Codice Ditta Gestionale";
                    }
                    this.grdBusDitte.Columns.Add(cmb2);

                    // imposto doppione combobox per ogni riga
                    for (int i = 0; i < grdBusDitte.Rows.Count; i++)
                    {
                        // The same copy for the DittaBusiness code, which leaves DittaBusiness as
                        // the original value used when saving and deleting.
                        this.grdBusDitte.Rows[i].Cells["DittaBusinessCmb"].Value = this.grdBusDitte.Rows[i].Cells["DittaBusiness"].Value;
                    }

                    // sistemo posizione colonne
                    if (this.grdBusDitte.Columns["DittaBedCmb"] != null && this.grdBusDitte.Columns["DittaBed"] != null)
                    {
                        // Moves each combo column to its bound column's index. For example, with
                        // DittaBed at index 1 and DittaBedCmb appended at index 5, the combo moves
                        // to 1 and DittaBed shifts to 2, so it appears where the hidden code sits.
                        this.grdBusDitte.Columns.Move(this.grdBusDitte.Columns["DittaBedCmb"].Index, this.grdBusDitte.Columns["DittaBed"].Index);
                    }
                    if (this.grdBusDitte.Columns["DittaBusinessCmb"] != null && this.grdBusDitte.Columns["DittaBusiness"] != null)
                    {
                        this.grdBusDitte.Columns.Move(this.grdBusDitte.Columns["DittaBusinessCmb"].Index, this.grdBusDitte.Columns["DittaBusiness"].Index);
                    }
                    if (this.grdBusDitte.Columns["DittaBed"] != null)
                    {
                        // The bound code columns are hidden but not removed, because Salva,
                        // AggiornaBusDitta and EliminaRigheSelezionate read them as the stored
                        // values.
                        grdBusDitte.Columns["DittaBed"].IsVisible = false;
                    }
                    if (this.grdBusDitte.Columns["DittaBusiness"] != null)
                    {
                        grdBusDitte.Columns["DittaBusiness"].IsVisible = false;
                    }

                    ClsUtilityTelerik.ImpostaLarghezza(grdBusDitte, 10);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private ClsTabanaz.tabanaz_Collection GetTabAnaz()
        {
            // connessione a tabella anagrafica ditte su business
            ClsTabanaz dtbT = new ClsTabanaz();
            // Reading SelectedValue throws when nothing is selected; the CellBeginEdit handler
            // catches and reports it.
            string AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
            ClsTabanaz.tabanaz_Collection risultato = dtbT.GetAllCollection(AziendaBusiness);
            // For each row other than the current one, the first entry whose CodDitt equals that
            // row's DittaBusinessCmb value is removed. For example, other rows hold A and B, the
            // current row holds C, and the list A,B,C,D becomes C,D, so the current row's own
            // value stays selectable.
            for (int j = 0; j < grdBusDitte.Rows.Count; j++)
            {
                if (this.grdBusDitte.CurrentRow != grdBusDitte.Rows[j])
                {
                    string codiceUsato = Convert.ToString(this.grdBusDitte.Rows[j].Cells["DittaBusinessCmb"].Value);
                    foreach (ClsTabanaz dittaBusiness in risultato)
                    {
                        if (dittaBusiness.CodDitt == codiceUsato)
                        {
                            risultato.Remove(dittaBusiness);
                            // The break leaves the foreach right after Remove, because going on to
                            // enumerate a collection after changing it would throw.
                            break;
                        }
                    }
                }
            }
            return risultato;
        }

        private ClsDitte.Ditte_Collection GetDitte()
        {
            ClsDitte dtbD = new ClsDitte();
            // Starts from the codes that GetAssociabiliForDbBusinessCollection returns for the
            // selected AziendaBusiness, then drops any Codice already held in another row's
            // DittaBedCmb, just as GetTabAnaz does.
            ClsDitte.Ditte_Collection risultato = dtbD.GetAssociabiliForDbBusinessCollection(cmbAziendBusiness.SelectedValue.ToString());
            for (int j = 0; j < grdBusDitte.Rows.Count; j++)
            {
                if (this.grdBusDitte.CurrentRow != grdBusDitte.Rows[j])
                {
                    string codiceUsato = Convert.ToString(this.grdBusDitte.Rows[j].Cells["DittaBedCmb"].Value);
                    foreach (ClsDitte ditta in risultato)
                    {
                        if (ditta.Codice == codiceUsato)
                        {
                            risultato.Remove(ditta);
                            break;
                        }
                    }
                }
            }
            return risultato;
        }

        #endregion

        #region "----- Gestione Bottoni -----------------------------------------------------"

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // forzatura per caricamento modifiche celle corrente -> per evitare errori
            SendKeys.Send("{RIGHT}");
            // Salva also calls EndEdit itself before reading the rows.
            this.Salva();
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            this.EliminaRigheSelezionate();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            this.AnnullaModifiche();
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            this.NewRow();
        }

        private void NewRow()
        {
            try
            {
                // The grid's new row sits at the bottom, so moving to the last row and starting an
                // edit on its first cell begins a new entry; any error here is swallowed without a
                // message.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grdBusDitte);
                this.grdBusDitte.CurrentRow.Cells[0].BeginEdit();
                this.grdBusDitte.CurrentRow.Cells[0].ReadOnly = false;
            }
            catch { }
        }

        public void AnnullaModifiche()
        {
            try
            {
                bEditMode = false;
                this.grdBusDitte.CancelEdit();
                // Discards the edits by rebuilding the grid from storage and then moves the
                // selection one row back.
                this.LoadGriglia();
                this.grdBusDitte.GridNavigator.SelectPreviousRow(1);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void EliminaRigheSelezionate()
        {
            try
            {
                GridViewSelectedRowsCollection righeSelezionate = this.grdBusDitte.SelectedRows;
                int num = righeSelezionate.Count;
                // The count goes into the confirmation text; with zero selected rows no dialog
                // appears and nothing is deleted.
                string testoMessaggio = "Sei sicuro di voler eliminare le " + num.ToString() + " righe selezionate? ";
                if ((num > 0 && ClsMessaggioCustom.showOptionOKCancel(enumErrore.MessDelete, new string[] { testoMessaggio }) == DialogResultBF.OK))
                {
                    foreach (GridViewRowInfo riga in righeSelezionate)
                    {
                        ClsBusDitte busDitta = ValorizzaByRecordGriglia(riga);
                        if (busDitta != null)
                        {
                            // The stored codes are in the bound columns; the combos may hold unsaved edits.
                            busDitta.DittaBed = Convert.ToString(riga.Cells["DittaBed"].Value);
                            busDitta.DittaBusiness = Convert.ToString(riga.Cells["DittaBusiness"].Value);
                            // Each selected row is deleted on its own, and the grid is reloaded
                            // once after the loop.
                            busDitta.Delete();
                        }
                    }
                    this.LoadGriglia();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private ClsBusDitte ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            // Uses the combo columns, so it returns the values as edited now; a null cell becomes
            // an empty string. On an exception it still returns the partly filled object.
            ClsBusDitte busD = new ClsBusDitte();
            try
            {
                busD.AziendaBusiness = "";
                if (riga.Cells["AziendaBusiness"].Value != null)
                {
                    busD.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                }
                busD.DittaBed = "";
                if (riga.Cells["DittaBedCmb"].Value != null)
                {
                    busD.DittaBed = riga.Cells["DittaBedCmb"].Value.ToString();
                }
                busD.DittaBusiness = "";
                if (riga.Cells["DittaBusinessCmb"].Value != null)
                {
                    busD.DittaBusiness = riga.Cells["DittaBusinessCmb"].Value.ToString();
                }

                return busD;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                return busD;
            }
        }

        public bool Salva()
        {
            bool res = false;
            try
            {
                // Commits the cell being edited so its value is read below.
                grdBusDitte.EndEdit();
                foreach (GridViewRowInfo row in grdBusDitte.Rows)
                {
                    ClsBusDitte originalDitta = new ClsBusDitte();
                    ClsBusDitte modDitta = ValorizzaByRecordGriglia(row);
                    bool isNew;
                    // Returns true only for a new row or one whose combo values differ from the
                    // stored ones; isNew tells which case applies, and originalDitta holds the
                    // stored key values.
                    bool aggiornatoCorrettamente = AggiornaBusDitta(row, modDitta, out isNew, out originalDitta);
                    if (aggiornatoCorrettamente)
                    {
                        if (isNew)
                        {
                            // A new row has an empty AziendaBusiness cell, so the selected
                            // AziendaBusiness is given to it here before validation.
                            modDitta.AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
                            if (modDitta.ValidaDati())
                            {
                                modDitta.Insert();
                                res = true;
                            }
                        }
                        else
                        {
                            if (modDitta.ValidaDati())
                            {
                                // The codes themselves are the stored key, so a change is written
                                // as a delete of the stored record followed by an insert of the
                                // edited one. When ValidaDati fails, the row is skipped with
                                // neither step done.
                                originalDitta.Delete();
                                modDitta.Insert();
                                res = true;
                            }
                        }
                    }
                    else
                    {
                        // res becomes true once any row is inserted or is found unchanged; with an
                        // empty grid it stays false and the grid is not reloaded.
                        res = true;
                    }
                }
                // The edit flag is cleared whatever the outcome of the rows.
                bEditMode = false;
                if (res)
                {
                    this.LoadGriglia();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }

            return res;
        }

        private bool AggiornaBusDitta(GridViewRowInfo riga, ClsBusDitte dittaModifica, out bool isNew, out ClsBusDitte dittaOriginale)
        {
            bool res = false;
            isNew = false;
            dittaOriginale = new ClsBusDitte();
            try
            {
                // The original record is built from the hidden bound columns, which LoadGriglia
                // filled with the stored values.
                dittaOriginale.AziendaBusiness = "";
                if (riga.Cells["AziendaBusiness"].Value != null)
                {
                    dittaOriginale.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                }
                dittaOriginale.DittaBed = "";
                if (riga.Cells["DittaBed"].Value != null)
                {
                    dittaOriginale.DittaBed = riga.Cells["DittaBed"].Value.ToString();
                }
                dittaOriginale.DittaBusiness = "";
                if (riga.Cells["DittaBusiness"].Value != null)
                {
                    dittaOriginale.DittaBusiness = riga.Cells["DittaBusiness"].Value.ToString();
                }

                // All three stored values empty means the row was never saved, and it is treated
                // as new.
                if (dittaOriginale.AziendaBusiness == "" && dittaOriginale.DittaBed == "" && dittaOriginale.DittaBusiness == "")
                {
                    isNew = true;
                    res = true;
                }
                else if (dittaOriginale.AziendaBusiness != dittaModifica.AziendaBusiness || dittaOriginale.DittaBed != dittaModifica.DittaBed || dittaOriginale.DittaBusiness != dittaModifica.DittaBusiness)
                {
                    //Almeno una diversa -> aggiornamento
                    res = true;
                }
                return res;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                // When an exception occurs the result is false, which Salva handles the same way
                // as an unchanged row.
                return false;
            }
        }
        #endregion
    }
}
