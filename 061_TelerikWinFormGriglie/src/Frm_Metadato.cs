/*
 * Edits the full set of metadata records in one grid. On load the grid is bound to every record
 * from ClsMetadato, an unbound combo column "cmbTipo" is added and filled from each row's hidden
 * "Tipo" value, and the window size is restored from the per-login store in rec. Each modified row
 * is checked and written as the user leaves it in RowValidating: it is inserted when no record
 * with its Nome exists and updated otherwise. The row and cell change events decide which cells
 * are editable: Nome only on the new row, Lunghezza only for type "A". bAnnullaModifiche is shared
 * by AnnullaModifiche and RowValidating so that a row whose edit was cancelled is not saved. Every
 * handler catches its own exceptions and reports them through ClsException.GestException instead
 * of letting them propagate.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using System.ComponentModel;
using System.Collections.Generic;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Metadato : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_Metadato";
        /// <summary>
        /// Set by AnnullaModifiche just before the grid is reloaded. The next RowValidating call
        /// that sees a modified row resets it to false and skips all checks and the save for that
        /// single pass.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// Per-login store for the window size. Load reads it and FormClosed writes it, both under
        /// the key "FORM_METADATI".
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Working record for RowValidating. It is filled from the row for the duplicate check and
        /// again for the save, then set to null after Insert or Update. Inside Esiste a parameter
        /// with the same name hides this field.
        /// </summary>
        private ClsMetadato MetadatoCorrente = new ClsMetadato();

        public Frm_Metadato()
        {
            // Runs first so that the designer's title "Gestione metadati" is overwritten by the
            // title that InitializeDesignComponent loads next.
            InitializeComponent();
            InitializeDesignComponent();
        }

        public void InitializeDesignComponent()
        {
            // Shows the wait cursor while the title is looked up. The finally block restores the
            // default cursor even when GetMsg throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The title comes from the message lookup keyed by this identifier.
                Text = GetMsg("9B96199D-5F27-4C8B-BAF3-95652DC27BEE");
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region Menù di Sistema

        #region Nuova riga

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            // Bound to the "Nuova riga" menu item in the designer.
            this.NuovaRiga();
        }
        #endregion

        #region Annulla riga

        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            // The designer binds the "Ripristina riga" item to this handler. It does something
            // only while a cell is being edited.
            AnnullaModifiche(grd);
        }
        #endregion

        #region Elimina riga

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Needs both a selection and a current row. The grid is reloaded after the delete step
            // even when the user cancels the confirmation or a record is skipped, so the grid
            // always shows what is in the database.
            if (grd.SelectedRows.Count > 0 && grd.CurrentRow != null)
            {
                this.EliminaRigheSelezionate(grd);
                this.ReloadGrid(grd);
            }
        }
        #endregion

        #region Esci
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which stores the window size.
            Close();
        }
        #endregion

        #region Salva

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Salva catches its own exceptions, so the form closes even when saving a row fails.
            this.Salva();
            Close();
        }
        #endregion

        #endregion

        #region Funzioni di utilità Dati e Griglia
        /// <summary>
        /// Aggiungo una nuova riga alla griglia e mi posiziono per inserire un valore.
        /// </summary>
        private void NuovaRiga()
        {
            try
            {
                // Moves to the last row, which is where the designer places the new row
                // (AddNewRowPosition is Bottom). Editing then starts in the first cell. If
                // CurrentRow is null, the resulting exception is caught and reported below.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "NuovaRiga");
            }
        }

        /// <summary>
        /// Salva le modifiche effettuate sulla griglia.
        /// </summary>
        public void Salva()
        {
            try
            {
                // The cursor is moved before the rows are read.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
                // Each data row is rebuilt as a ClsMetadato and written with Update. An exception
                // stops the loop at that row, and the rows after it are not written.
                foreach (GridViewRowInfo riga in grd.Rows)
                {
                    ValorizzaByRecordGriglia(riga).Update();
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Salva");
            }
        }

        /// <summary>
        /// Ricarico la griglia passata come parametro.
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid)
        {
            try
            {
                // Binding must come first: the settings step refers to columns that are only
                // created by binding and to the combo column added there.
                this.ValorizzaDataSource(grid);
                this.ImpostazioniGrigliaMetadato(grid);
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// Valorizzo la sorgente dati alla griglia passata come parametro.
        /// </summary>
        /// <param name="grid"></param>
        public void ValorizzaDataSource(RadGridView grid)
        {
            try
            {
                // Clears the binding and removes the unbound combo column before rebinding. After
                // repeated reloads there is still just one cmbTipo column.
                grid.DataSource = null;
                grid.Columns.Remove("cmbTipo");
                ClsMetadato metadato = new ClsMetadato();
                ClsMetadato.Metadato_Collection raccoltaMetadati = new ClsMetadato.Metadato_Collection();
                raccoltaMetadati = metadato.GetAllCollection();
                grid.DataSource = raccoltaMetadati;
                // The combo lists the generic types, shows their Descrizione and stores their
                // Lettera. Its cell value is therefore the same letter the record keeps in Tipo.
                // For example, a row with Tipo "A" shows the description of the type whose Lettera
                // is "A".
                GridViewComboBoxColumn cmb = new GridViewComboBoxColumn();
                cmb.FieldName = "cmbTipo";
                grid.Columns.Add(cmb);
                cmb.DataSource = Tipo.GetTipoGeneric();
                cmb.Width = 100;
                cmb.DisplayMember = "Descrizione";
                cmb.ValueMember = "Lettera";
                // The combo column is not filled by binding here, so each row's letter is copied
                // from its Tipo cell. ValorizzaByRecordGriglia later reads the type back from
                // cmbTipo, not from Tipo.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["Tipo"].Value;
                }
                // cmbTipo was just added as the last column. Moving Lunghezza to that index places
                // Lunghezza last, right after the combo.
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, grid.Columns["cmbTipo"].Index);
                // The flag column gets a readable header; the other columns keep the headers that
                // binding gave them.
                grid.Columns["fInDocumentiVisione"].HeaderText = "Documenti in visione";
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ValorizzaDataSource");
            }
        }

        /// <summary>
        /// Gestisco le impostazioni grafiche per la griglia della finestra di gestione metadati.
        /// </summary>
        /// <param name="grid"></param>
        public void ImpostazioniGrigliaMetadato(RadGridView grid)
        {
            try
            {
                grid.Columns["Nome"].Width = 80;
                grid.Columns["Descrizione"].Width = 150;
                grid.Columns["Lunghezza"].Width = 150;
                // Tipo is hidden because the combo shows the same value. The combo takes over the
                // "Tipo" header.
                grid.Columns["Tipo"].IsVisible = false;
                grid.Columns["cmbTipo"].HeaderText = "Tipo";
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ImpostazioniGrigliaMetadato");
            }
        }

        /// <summary>
        /// Annulla le modifiche apportate alla griglia.
        /// </summary>
        /// <param name="grid"></param>
        public void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                // Outside edit mode the button does nothing.
                if (grid.IsInEditMode)
                {
                    // Discards the value in the open editor. The flag is set before the reload so
                    // that the next validation of a modified row skips its checks and does not
                    // save.
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    this.ReloadGrid(grid);
                    // After the reload the selection moves back one row.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");
            }
        }

        /// <summary>
        /// Cancella i record selezionati nella griglia.
        /// </summary>
        /// <param name="grid"></param>
        public void EliminaRigheSelezionate(RadGridView grid)
        {
            try
            {
                GridViewSelectedRowsCollection dvr = grid.SelectedRows;
                string messaggio = string.Empty;
                // One selected row gets the single-row message. Otherwise the count goes into the
                // confirmation text; for example, 3 selected rows produce a message built with
                // "3".
                if (dvr.Count == 1)
                {
                    messaggio = clsErrori.GetErrorDescription(enumErrore.ELIMINARE_LA_RIGA);
                }
                else
                {
                    messaggio = clsErrori.GetErrorDescription(enumErrore.CONFERMA_ELIMINAZIONE_RIGHE, dvr.Count.ToString());
                }

                // Rows are deleted only when the user confirms with OK. Cancel leaves every record
                // as it is.
                if (ClsMessaggioCustom.showOptionOKCancel(
                    enumErrore.OPERAZIONE_IRREVERSIBILE,
                    messaggio)
                    == DialogResultBF.OK)
                {
                    // Each selected row is rebuilt as a record and checked with IsUtilizzato. A
                    // record in use is reported and skipped, and the loop goes on with the
                    // remaining rows.
                    foreach (GridViewRowInfo riga in dvr)
                    {
                        ClsMetadato metadatoCorrente = this.ValorizzaByRecordGriglia(riga);

                        if (!metadatoCorrente.IsUtilizzato(metadatoCorrente))
                        {
                            metadatoCorrente.Delete();
                        }
                        else
                        {
                            ClsException.GestException(enumErrore.METADATO_UTILIZZATO, enumErrorType.ERRORE);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "EliminaRigheSelezionate");
            }
        }

        /// <summary>
        /// Dato un riferimento di riga della griglia, restituisco il corrispondente record del database.
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        private ClsMetadato ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            // The record is created before the try block, so the method returns a non-null object
            // even on failure. When a cell read throws, the fields filled up to that point are
            // kept.
            ClsMetadato metadatoCorrente = new ClsMetadato();
            try
            {
                // Nome, Descrizione and cmbTipo must be non-null. A null value makes ToString
                // throw, the error is reported in the catch block, and a partly filled record is
                // returned.
                metadatoCorrente.Nome = riga.Cells["Nome"].Value.ToString();
                metadatoCorrente.Descrizione = riga.Cells["Descrizione"].Value.ToString();
                metadatoCorrente.Tipo = riga.Cells["cmbTipo"].Value.ToString();
                // A null Lunghezza becomes 0. The type can then replace it: "D" forces 10 and "N"
                // forces 9, while other types keep the grid value. For example, a row of type "N"
                // with Lunghezza 5 is saved with 9.
                metadatoCorrente.Lunghezza = riga.Cells["Lunghezza"].Value == null ? 0 : Convert.ToInt32(riga.Cells["Lunghezza"].Value.ToString());
                if (metadatoCorrente.Tipo == "D")
                {
                    metadatoCorrente.Lunghezza = 10;
                }

                else if (metadatoCorrente.Tipo == "N")
                {
                    metadatoCorrente.Lunghezza = 9;
                }
                //Ha lunghezza minima in caso alfanumerico controllato nella griglia dalle funzioni AnnullaIfAlfanumericoHaLunghezzaNulla e AnnullaIfLength
                metadatoCorrente.fInDocumentiVisione = riga.Cells["fInDocumentiVisione"].Value == null ? false : (bool)riga.Cells["fInDocumentiVisione"].Value;
                // A null flag cell is read as false.
                return metadatoCorrente;
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ValorizzaByRecordGriglia");
                return metadatoCorrente;
            }
        }

        /// <summary>
        /// Verifica se esiste il metadato passato come parametro con il tipo specificato nella griglia.
        /// </summary>
        /// <param name="MetadatoCorrente"></param>
        /// <returns></returns>
        private bool Esiste(ClsMetadato MetadatoCorrente)
        {
            try
            {
                // The lookup uses only Nome, the primary key; the type is not part of it. The
                // result replaces only the parameter, not the field of the same name.
                MetadatoCorrente = ClsMetadato.GetByPK(MetadatoCorrente.Nome);
                if (MetadatoCorrente == null)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception e)
            {
                // A lookup error is reported and treated as "not found", so RowValidating would
                // then try to Insert.
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Esiste");
                return false;
            }
        }
        #endregion

        #region Eventi sulla griglia
        private void grdMetadato_CurrentRowChanged(object sender, Telerik.WinControls.UI.CurrentRowChangedEventArgs e)
        {
            try
            {
                // Nome can be edited only on the new row. Once a record exists its key is locked,
                // because Update and Esiste find records by Nome.
                if (e.CurrentRow != null)
                {
                    #region gestione cella di Codice

                    if (e.CurrentRow is GridViewNewRowInfo)
                    {
                        //ABBIAMO UNA RIGA NUOVA
                        if (e.CurrentRow.Cells["Nome"] != null)
                        {
                            e.CurrentRow.Cells["Nome"].ReadOnly = false;
                        }
                    }
                    else
                    {
                        //ABBIAMO UNA RIGA ESISTENTE
                        e.CurrentRow.Cells["Nome"].ReadOnly = true;
                    }
                    #endregion

                    // The Lunghezza lock is based on the hidden Tipo cell, which holds the saved
                    // value, not an unsaved choice in the combo. When Tipo is null the Lunghezza
                    // lock is left unchanged.
                    if (e.CurrentRow.Cells.Count > 0 && e.CurrentRow.Cells["Tipo"].Value != null)
                    {
                        // Only the type whose Lettera matches type "A" may have its length edited.
                        // For every other type the length comes from the type.
                        if (e.CurrentRow.Cells["Tipo"].Value.ToString().Equals(Tipo.GetTipoGenericByLettera("A").Lettera))
                        {
                            e.CurrentRow.Cells["Lunghezza"].ReadOnly = false;
                        }
                        else
                        {
                            e.CurrentRow.Cells["Lunghezza"].ReadOnly = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdMetadato_CurrentRowChanged");
            }
        }

        private void grdMetadato_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    // The error text is cleared on every call so that an earlier failure does not
                    // block this attempt.
                    e.Row.ErrorText = string.Empty;
                    string messaggio = string.Empty;
                    e.Cancel = false;
                    // Taken case by case, this condition is true exactly when the row is modified,
                    // whether or not it is bound to a record.
                    if ((e.Row.DataBoundItem == null && e.Row.IsModified) ||
                        ((e.Row is GridViewNewRowInfo) && (e.Row.DataBoundItem == null && e.Row.IsModified) ||
                        (e.Row.DataBoundItem != null && e.Row.IsModified)))
                    {
                        // Consumes the flag set by AnnullaModifiche. Only one validation pass is
                        // skipped, and the row is not saved in that pass.
                        if (bAnnullaModifiche)
                        {
                            bAnnullaModifiche = false;
                        }
                        else
                        {
                            if (e.Row.IsModified)
                            {
                                // The checks run in a fixed order, and each one runs only while
                                // messaggio is still empty. Only the first failure is reported.
                                // Its text also stops the duplicate check and the save further
                                // down. Whether the row change is cancelled depends on the value
                                // the helper returns.
                                if (messaggio.Equals(string.Empty))
                                {
                                    // Nome must not be empty. On failure the cell is selected and
                                    // reopened for editing.
                                    bool annulla = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "Nome", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        e.Row.Cells["Nome"].IsSelected = true;
                                        e.Row.Cells["Nome"].BeginEdit();
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                    }
                                }

                                if (messaggio.Equals(string.Empty))
                                {
                                    bool annulla = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "Descrizione", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        e.Row.Cells["Descrizione"].IsSelected = true;
                                        e.Row.Cells["Descrizione"].BeginEdit();
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                    }
                                }

                                if (messaggio.Equals(string.Empty))
                                {
                                    // The type checked is the combo value, which is what gets
                                    // saved.
                                    bool annulla = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "cmbTipo", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        e.Row.Cells["cmbTipo"].IsSelected = true;
                                        e.Row.Cells["cmbTipo"].BeginEdit();
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                    }
                                }
                                if (messaggio.Equals(string.Empty))
                                {
                                    // A missing length gets the default for the chosen type before
                                    // the alphanumeric check runs. That is why a new row of type
                                    // "D" or "N" can pass without a length being typed.
                                    if (e.Row.Cells["Lunghezza"].Value == null)
                                    {
                                        e.Row.Cells["Lunghezza"].Value = Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(e.Row.Cells["cmbTipo"].Value.ToString()));
                                    }
                                    bool annulla = ClsWinFormGriglie.AnnullaIfAlfanumericoHaLunghezzaNulla(e.Row, "Lunghezza", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        e.Row.Cells["Lunghezza"].IsSelected = true;
                                        e.Row.Cells["Lunghezza"].BeginEdit();
                                        // From this check on, a failure also leaves the handler at
                                        // once.
                                        return;
                                    }
                                }

                                if (messaggio.Equals(string.Empty))
                                {
                                    // Length limits are checked for Descrizione first, then for
                                    // Nome.
                                    bool annulla = ClsWinFormGriglie.AnnullaIfLength(e.Row, "Descrizione", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        return;
                                    }
                                }
                                if (messaggio.Equals(string.Empty))
                                {
                                    bool annulla = ClsWinFormGriglie.AnnullaIfLength(e.Row, "Nome", out messaggio);
                                    e.Row.ErrorText = messaggio;
                                    if (!messaggio.Equals(string.Empty))
                                    {
                                        ClsException.GestException(messaggio, enumErrorType.ERRORE, "grdMetadato_RowValidating");
                                        e.Cancel = annulla;
                                        e.Row.ErrorText = messaggio;
                                        return;
                                    }
                                }

                                // Only for the new row: a Nome that already exists in the database
                                // cancels the row change. The duplicate message is then added to
                                // the error text, so the save step below does not run.
                                if (e.Row.ErrorText.Equals(string.Empty) &&
                                    (e.Row.IsModified) &&
                                    (e.Row is GridViewNewRowInfo))
                                {
                                    //controllo inserimento nuovo record se NON esiste
                                    MetadatoCorrente = ValorizzaByRecordGriglia(e.Row);
                                    if (MetadatoCorrente != null)
                                    {
                                        if (this.Esiste(MetadatoCorrente))
                                        {
                                            e.Cancel = true;
                                            e.Row.ErrorText = e.Row.ErrorText + clsErrori.GetErrorDescription(enumErrore.CONCETTO_DUPLICATO);
                                            ClsException.GestException(enumErrore.CONCETTO_DUPLICATO, enumErrorType.ERRORE);
                                        }
                                        else
                                        {
                                            e.Row.ErrorText = e.Row.ErrorText + string.Empty;
                                        }
                                    }
                                }

                                //salvo la modifica della esistente
                                if (e.Row.ErrorText.Equals(string.Empty))
                                {
                                    e.Row.ErrorText = string.Empty;
                                    MetadatoCorrente = ValorizzaByRecordGriglia(e.Row);
                                    if (MetadatoCorrente != null)
                                    {
                                        if (Esiste(MetadatoCorrente))
                                        {
                                            MetadatoCorrente.Update();
                                            MetadatoCorrente = null;
                                        }
                                        else
                                        {
                                            MetadatoCorrente.Insert();
                                            MetadatoCorrente = null;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdMetadato_RowValidating");
            }
        }

        private void grdMetadato_CurrentCellChanged(object sender, Telerik.WinControls.UI.CurrentCellChangedEventArgs e)
        {
            try
            {
                //Stabilisce l'abilitazione o meno la casella di testo lunghezza
                if (grd.CurrentRow != null)
                {
                    if (e.CurrentCell != null)
                    {
                        if (e.CurrentCell.RowInfo != null)
                        {
                            if (!e.CurrentCell.RowInfo.GetType().Name.Equals("GridViewFilteringRowInfo"))
                            {
                                if (e.CurrentCell.RowInfo.Cells["cmbTipo"] != null)
                                {
                                    if (e.CurrentCell.RowInfo.Cells["Lunghezza"] != null)
                                    {
                                        if (grd.CurrentRow.Cells["cmbTipo"].Value != null)
                                        {
                                            // Unlike CurrentRowChanged, this reads the combo, so
                                            // choosing type "A" in an unsaved row unlocks
                                            // Lunghezza straight away. Another non-null type
                                            // leaves the lock as it was.
                                            if (grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals(Tipo.GetTipoGenericByLettera("A").Lettera))
                                            {
                                                grd.CurrentRow.Cells["Lunghezza"].ReadOnly = false;
                                            }
                                        }
                                        else
                                        {
                                            if (grd.CurrentRow.Cells["cmbTipo"].Value != null)
                                            {
                                                grd.CurrentRow.Cells["Lunghezza"].Value = Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(grd.CurrentRow.Cells["cmbTipo"].Value.ToString()));
                                            }
                                            // With no type chosen, Lunghezza is locked.
                                            grd.CurrentRow.Cells["Lunghezza"].ReadOnly = true;
                                        }

                                        if (e.CurrentCell.ColumnInfo.Name == "Lunghezza")
                                        {
                                            if (e.CurrentCell.RowInfo.Cells["Lunghezza"].Value != null)
                                            {
                                                if (Convert.ToInt32(e.CurrentCell.RowInfo.Cells["Lunghezza"].Value) <= 0 &&
                                                    grd.CurrentRow.Cells["Tipo"].Equals("A"))
                                                {
                                                    ClsException.GestException(enumErrore.IMPOSTARE_CIFRE, enumErrorType.ERRORE);
                                                    e.CurrentCell.RowInfo.Cells["Lunghezza"].Value = 1;
                                                    e.CurrentCell.RowInfo.Cells["Lunghezza"].BeginEdit();
                                                }
                                            }
                                            else
                                            {
                                                if (grd.CurrentRow.Cells["Tipo"].Equals("A"))
                                                {
                                                    ClsException.GestException(enumErrore.VALORE_OBBLIGATORIO, enumErrorType.ERRORE);//campo lunghezza nel record diverso da null
                                                    e.CurrentCell.RowInfo.Cells["Lunghezza"].BeginEdit();
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdMetadato_CurrentCellChanged");
            }
        }


        #endregion

        private void Frm_Metadato_Load(object sender, EventArgs e)
        {
            try
            {
                // The grid is reloaded first, and then the cursor moves to the last row, which is
                // where new entries are added.
                this.ReloadGrid(this.grd);
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);

                int lar, alt;

                // Restores the size stored for this login and recenters the window. When nothing
                // is stored, the designer size of 692 by 367 is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_METADATI", out lar, out alt))
                {
                    this.Width = lar;
                    this.Height = alt;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Metadato_Load");
            }
        }

        private void Frm_Metadato_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saved under the same key that Load reads, so the next opening for this login
                // gets this size.
                rec.SetRecent(ClsFramework.Login, "FORM_METADATI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Metadato_FormClosed");
            }
        }
    }
}
