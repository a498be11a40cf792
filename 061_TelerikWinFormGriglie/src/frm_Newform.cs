/*
 * Edits a list of ClsDecodificaMagicNumber records in a grid bound through a BindingSource, and
 * persists the current record through its own Save or Delete when the user changes row or uses the
 * toolbar. The constructor builds the controls, loads message texts and wires the grid events, and
 * only then loads and binds all records. BindingSource_ListChanged sets the shared dirty flag, and
 * Insert, Save, Delete and Cancel read and clear it. initialValuesGridView keeps the first value
 * seen per column of the current row, so that Cancel can put it back. The form size is restored on
 * Load and stored on close, and a close is put off while the background worker is busy.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    #region Public partial class: frm_Newform
    /// <summary>
    /// Classe frm_Newform.
    /// </summary>
    public partial class frm_Newform : VELTADEX_RadForm
    {
        #region Variabili membro

        /// <summary>
        /// BindingSource
        /// </summary>
        BindingSource bindingSource = new BindingSource();

        /// <summary>
        /// initialValuesGridView
        /// </summary>
        private Dictionary<int, object> initialValuesGridView;

        /// <summary>
        /// clsRecent
        /// </summary>
        private ClsRecent clsRecent = new ClsRecent();

        /// <summary>
        /// Worker in background
        /// </summary>
        private BackgroundWorker BackgroundWorker1;

        /// <summary>
        /// Chiusura in attesa del termine del worker
        /// </summary>
        private bool closePending;

        /// <summary>
        /// Messaggi
        /// </summary>
        private string MSG_ROWVALIDATING_COLUMN_NAME;
        /// <summary>
        /// Shown when a selected row with Sistema equal to S is about to be deleted; that row is
        /// skipped and the others are still processed.
        /// </summary>
        private string MSG_ELIMINA_RIGA_SELEZIONATA;
        /// <summary>
        /// Shown when editing starts on a row whose Sistema is S; the edit is then cancelled.
        /// </summary>
        private string MSG_MODIFICA_RIGA_SELEZIONATA;

        /// <summary>
        /// Lista delle decodifiche magic number
        /// </summary>
        private IList<ClsDecodificaMagicNumber> ListMagicNumber;

        /// <summary>
        /// Verifica modifiche griglia documenti
        /// </summary>
        bool _isStateListChanged;

        /// <summary>
        /// Verifica modifiche griglia documenti
        /// </summary>
        private bool IsStateListChanged
        {
            // Each read has a side effect: while the flag is false, Form.Validate runs first and
            // may commit a pending edit, which can set the flag through BindingSource_ListChanged
            // before it is returned.
            get
            {
                if (!this._isStateListChanged)
                {
                    this.Validate();
                }
                return this._isStateListChanged;
            }
            // The setter only stores the value and runs no validation; it is cleared after a
            // successful save, insert, confirmed delete or confirmed restore.
            set { this._isStateListChanged = value; }
        }
        #endregion //Variabili membro

        #region Costruttore
        /// <summary>
        /// CostructorForm.
        /// </summary>
        public frm_Newform()
        {
            // The order matters: InitializeComponent creates grdRecord, which the design step
            // configures, and the grid and ListChanged handlers must be attached before
            // InizializzaBinding assigns the data.
            try
            {
                //*** costruttore ***
                this.InitializeComponent();

                //*** inizializza il design dei controlli        
                this.InitializeDesignComponent();

                //*** inizializza il binding
                this.InizializzaBinding();
            }
            catch (Exception ex)
            {
                // The error is reported and the form is still created, so a failed step can leave
                // it only partly set up.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion //Costruttore

        #region Eventi della form

        /// <summary>
        /// Load della form.
        /// </summary>
        private void frm_Newform_Load(object sender, EventArgs e)
        {
            try
            {
                // The stored size is applied only when GetRecent returns true; otherwise the
                // designer client size of 692 by 367 remains.
                int width, higth;
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_MAGIC_NUMBER", out width, out higth))
                {
                    this.Width = width;
                    this.Height = higth;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.frm_Newform_Load));
            }
        }

        /// <summary>
        /// Chiusura della form.
        /// </summary>
        private void frm_Newform_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Cancel the asynchronous operation.
            if (this.BackgroundWorker1.IsBusy == true)
            {
                // Cancel the asynchronous operation.
                this.closePending = true;
                // CancelAsync only asks the worker to stop; closePending makes WorkerCompleted
                // call Close again once the worker has finished.
                BackgroundWorker1.CancelAsync();

                // This close is refused for now, and the second Close goes through because IsBusy
                // is then false.
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Chiusura della form.
        /// </summary>
        private void frm_Newform_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Width and Height are the outer form size, the same values that Load reads back
                // under this key.
                clsRecent.SetRecent(ClsFramework.Login, "FORM_MAGIC_NUMBER", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.frm_Newform_FormClosed));
            }
        }
        #endregion

        #region Metodi privati

        /// <summary>
        /// Updates the status strip bar.
        /// </summary>
        /// <param name="messaggio">The message.</param>
        private void UpdateStatusStripBar(string messaggio)
        {
        }

        #region Eventi griglia generale

        /// <summary>
        /// Cuando la celda cambia
        /// </summary>
        private void grdRecord_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            // Quando l'evento avviene su riga vuota non gestisco
            if (grdRecord.CurrentCell != null)
            {
                // The value is read from the row's cell, not from the event args, and stored per
                // column index.
                int columnIndex = e.ColumnIndex;
                object valoreCella = e.Row.Cells[columnIndex].Value;

                // Only the first value per column is kept, so a second edit of the same cell
                // cannot overwrite the value that Cancel restores; the dictionary is replaced on
                // every row change.
                if (!initialValuesGridView.ContainsKey(columnIndex))
                {
                    initialValuesGridView.Add(columnIndex, valoreCella);
                }

            }
        }

        /// <summary>
        /// Fired when user is about to finish editing a row
        /// </summary>
        private void grdRecord_RowValidating(object sender, RowValidatingEventArgs e)
        {
            // Data rows are always checked, but the new row only once it is modified, so an
            // untouched new row can be left without an error.
            GridViewRowInfo rowInfo = e.Row;
            if (e.Row is GridViewDataRowInfo ||
                (e.Row is GridViewNewRowInfo && e.Row.IsModified))
            {
                // A previous error is cleared first, so a row that now passes shows none.
                rowInfo.ErrorText = String.Empty;

                // Se non ho selezionato un tipo documento non effettuo operazioni
                string valoreCella = (string)rowInfo.Cells["column_tipo"].Value;
                // Null, empty and whitespace-only values all fail; for example "  " trims to empty
                // and is rejected.
                if (string.IsNullOrEmpty(valoreCella) || valoreCella.Trim() == string.Empty)
                {
                    rowInfo.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, rowInfo.Cells["column_tipo"].ColumnInfo.HeaderText);
                    // Cancelling keeps the user on the row, and the error shows on it because
                    // ShowRowErrors is on.
                    e.Cancel = true;
                    return;
                }

                // The checks stop at the first failure, so only one missing column is reported at
                // a time.
                valoreCella = (string)rowInfo.Cells["column_magicnumberhex"].Value;
                if (string.IsNullOrEmpty(valoreCella) || valoreCella.Trim() == string.Empty)
                {
                    rowInfo.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, rowInfo.Cells["column_magicnumberhex"].ColumnInfo.HeaderText);
                    e.Cancel = true;
                    return;
                }
            }
        }

        private void grdRecord_DefaultValuesNeeded(object sender, Telerik.WinControls.UI.GridViewRowEventArgs e)
        {
            // Id 0 is the value the new row gets before the record is saved.
            e.Row.Cells["column_id"].Value = 0;
            // An empty type makes the new row fail RowValidating until the user fills it in.
            e.Row.Cells["column_tipo"].Value = string.Empty;
            // "N" keeps a new row editable and deletable, because CellBeginEdit and Delete block
            // only "S".
            e.Row.Cells["column_sistema"].Value = "N";
        }

        private void grdRecord_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (grdRecord.CurrentRow != null)
            {
                // Escape restores the row through Cancel, and only when a current row exists.
                if (e.KeyData == System.Windows.Forms.Keys.Escape)
                {
                    this.Cancel();
                }
            }
        }

        private void grdRecord_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            // CurrentRowChanging fires while the old row is still current, so Save commits and
            // stores that row; Save does nothing unless the dirty flag is set.
            if (e.CurrentRow is GridViewDataRowInfo || e.CurrentRow is GridViewNewRowInfo)
            {
                // Gestisco il cambio di riga
                this.Save();
            }
        }

        private void grdRecord_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null)
            {
                // A fresh dictionary per row means values saved for the previous row are never
                // restored into the new one.
                this.initialValuesGridView = new Dictionary<int, object>();
            }
        }

        // Quando aggiungo una riga
        private void grdRecord_UserAddedRow(object sender, GridViewRowEventArgs e)
        {
            // Insert runs only when the dirty flag is set and the added row carries a
            // ClsDecodificaMagicNumber; a null DataBoundItem skips it.
            if (IsStateListChanged)
            {
                GridViewRowInfo rowInfo = e.Row;
                if (rowInfo != null && rowInfo.DataBoundItem != null)
                {
                    ClsDecodificaMagicNumber magicNumber = rowInfo.DataBoundItem as ClsDecodificaMagicNumber;
                    if (magicNumber != null)
                    {
                        this.Insert(magicNumber);
                    }
                }
            }
        }

        private void grdRecord_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
        {
            // Delete asks for confirmation, skips rows with Sistema S and removes confirmed rows
            // itself.
            this.Delete();
            // Cancelling stops the grid from removing the row a second time, and keeps it when the
            // user declines.
            e.Cancel = true;
        }

        private void grdRecord_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            ClsDecodificaMagicNumber currentObject = e.Row.DataBoundItem as ClsDecodificaMagicNumber;

            // ToUpper makes the check case-insensitive, so "s" also blocks editing.
            if (currentObject != null &&
                currentObject.Sistema.ToUpper() == "S")
            {
                ClsException.GestException(MSG_MODIFICA_RIGA_SELEZIONATA, enumErrorType.ERRORE, nameof(this.grdRecord_CellBeginEdit));
                e.Cancel = true;
            }
        }

        private void grdRecord_CellFormatting(object sender, CellFormattingEventArgs e)
        {
        }
        #endregion

        #region Metodi

        /// <summary>
        /// Metodo che inizializza i componenti Design.
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in finally, even when a step throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The title comes from a message lookup by key and replaces the designer text.
                this.Text = base.GetMsg("F1F9445C-5F91-4C48-BE29-9E0574607E0D");

                //messaggi
                MSG_ROWVALIDATING_COLUMN_NAME = base.GetMsg("4951AF0F-23BB-4E4E-B7B0-C0777FB63C04");
                MSG_ELIMINA_RIGA_SELEZIONATA = base.GetMsg("55B5A261-370E-47B1-9827-0E499AAC471B");
                MSG_MODIFICA_RIGA_SELEZIONATA = base.GetMsg("009B1704-924B-489C-903D-71CF0478B2C9");

                // The worker is created here, and FormClosing reads its IsBusy, so this must run
                // before the form can close.
                this.BackgroundWorker1 = new BackgroundWorker();

                // These settings override the designer, which had grouping turned off.
                grdRecord.EnableGrouping = true;
                grdRecord.ShowGroupedColumns = true;

                // Mostro gli errori nelle celle e nelle righe
                grdRecord.ShowCellErrors = true;
                grdRecord.ShowRowErrors = true;

                //*** binding
                bindingSource.AllowNew = true;
                // Multi-select lets Delete act on several rows at once.
                this.grdRecord.MultiSelect = true;
                // This overrides the designer's AllowDeleteRow false, so the delete key reaches
                // grdRecord_UserDeletingRow.
                this.grdRecord.AllowDeleteRow = true;

                // impostazioni
                this.grdRecord.Columns["column_id"].ReadOnly = true;
                // Sistema cannot be changed in the grid, so the edit and delete lock on S rows
                // cannot be removed through it.
                this.grdRecord.Columns["column_sistema"].ReadOnly = true;

                // Eventi griglia
                bindingSource.ListChanged += new ListChangedEventHandler(this.BindingSource_ListChanged);

                // Eventi griglia generali
                grdRecord.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdRecord_CellValidating);
                // The handlers are attached here rather than in the designer, before
                // InizializzaBinding assigns the data.
                grdRecord.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdRecord_RowValidating);
                grdRecord.DefaultValuesNeeded += new GridViewRowEventHandler(this.grdRecord_DefaultValuesNeeded);
                grdRecord.PreviewKeyDown += new PreviewKeyDownEventHandler(this.grdRecord_PreviewKeyDown);
                grdRecord.UserAddedRow += new GridViewRowEventHandler(this.grdRecord_UserAddedRow);
                grdRecord.UserDeletingRow += new GridViewRowCancelEventHandler(this.grdRecord_UserDeletingRow);
                grdRecord.CurrentRowChanging += new CurrentRowChangingEventHandler(this.grdRecord_CurrentRowChanging);
                grdRecord.CurrentRowChanged += new CurrentRowChangedEventHandler(this.grdRecord_CurrentRowChanged);
                grdRecord.CellBeginEdit += new GridViewCellCancelEventHandler(this.grdRecord_CellBeginEdit);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.InitializeDesignComponent));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Metodo che inizializza il bind di tutti i controlli.
        /// </summary>
        private void InizializzaBinding()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The list is kept in a field, and all records are loaded in one call.
                this.ListMagicNumber = ClsDecodificaMagicNumber.GetAllCollection();
                this.bindingSource.DataSource = this.ListMagicNumber;
                // The grid is bound to the BindingSource, not to the list, so its changes raise
                // ListChanged and reach the dirty-flag handler.
                this.grdRecord.DataSource = this.bindingSource;

                // aggiorna stato della StatusBar
                UpdateStatusBar();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.InizializzaBinding));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Updates the status bar.
        /// </summary>
        private void UpdateStatusBar()
        {
        }

        /// <summary>
        /// Delete file sle status strip bar.
        /// </summary>
        private void DeleteItemStatusBar(int count)
        {
        }

        /// <summary>
        /// Evento che rileva i cambiamenti sulla struttura del BindingSource.
        /// </summary>
        private void BindingSource_ListChanged(object sender, System.ComponentModel.ListChangedEventArgs e)
        {
            // A Reset, such as the one raised when the DataSource is assigned, has NewIndex -1 and
            // is ignored, so loading does not mark the list dirty.
            if (e.NewIndex < 0)
            {
                return;
            }

            // Only item changes, additions and deletions set the flag; other change types such as
            // moves are ignored.
            if (e.ListChangedType == ListChangedType.ItemChanged ||
                e.ListChangedType == ListChangedType.ItemAdded ||
                e.ListChangedType == ListChangedType.ItemDeleted)
            {
                // The flag is only ever set here; clearing is left to Insert, Save, Delete and
                // Cancel.
                IsStateListChanged = true;
            }
        }

        /// <summary>
        /// Metodo che elimina il binding.
        /// </summary>
        private void GridViewCancelEdit()
        {
            // The cell editor is dropped first, so its uncommitted value never reaches the row.
            this.grdRecord.CancelEdit();

            if (grdRecord.CurrentRow != null)
            {
                this.grdRecord.CurrentRow.ErrorText = string.Empty;
            }

            // Svuoto la new row
            if (this.grdRecord.MasterView.TableAddNewRow.IsCurrent)
            {
                // An add-new row that is current is discarded instead of being left half filled.
                this.grdRecord.MasterView.TableAddNewRow.CancelAddNewRow();
            }

            // Pending edits held in the BindingSource are discarded last, after the grid has let
            // go of them.
            this.bindingSource.CancelEdit();
        }

        /// <summary>
        /// Metodo che effettua la validazione dei dati.
        /// </summary>
        private void GridViewEndEdit()
        {
            // Validate commits the active control, grid EndEdit commits the editor to the row, and
            // bindingSource EndEdit commits to the list item, in that order, so Save reads
            // committed values.
            this.Validate();
            this.grdRecord.EndEdit();
            this.bindingSource.EndEdit();
        }

        /// <summary>
        /// Metodo per svuotare i campi della new row.
        /// Aggiungo nuova riga
        /// </summary>
        private void GridViewAddNewRow()
        {
            // A new row is offered only when there are no unsaved changes; otherwise the click
            // does nothing.
            if (!IsStateListChanged)
            {
                this.grdRecord.CurrentRow = grdRecord.MasterView.TableAddNewRow;
                // Editing starts at cell index 1, not on the first column.
                this.grdRecord.CurrentRow.Cells[1].BeginEdit();
            }
        }

        /// <summary>
        /// Metodo per inserire un nuovo oggetto.
        /// </summary>
        private bool Insert(ClsDecodificaMagicNumber newObject)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // With no pending change the method still returns true; false is returned only
                // after an exception.
                if (IsStateListChanged)
                {
                    if (newObject != null)
                    {
                        newObject.Save();
                    }

                    // The flag is cleared even when newObject is null.
                    IsStateListChanged = false;
                    UpdateStatusBar();
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.Insert));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return false;
        }

        /// <summary>
        /// Metodo per salvare le modifiche sull'oggetto.
        /// </summary>
        private bool Save()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (IsStateListChanged)
                {
                    // Edits are committed before the object is read, otherwise the value still in
                    // the editor would not be saved.
                    this.GridViewEndEdit();

                    if (grdRecord.RowCount > 0 && grdRecord.CurrentRow != null && grdRecord.CurrentRow.DataBoundItem != null)
                    {
                        ClsDecodificaMagicNumber currentObject = grdRecord.CurrentRow.DataBoundItem as ClsDecodificaMagicNumber;

                        // Reading IsStateListChanged again can run Validate once more if the flag
                        // was cleared in the meantime.
                        if (currentObject != null && IsStateListChanged)
                        {
                            currentObject.Save();
                        }
                    }

                    // If currentObject.Save throws, these lines are skipped, so the flag and the
                    // stored values stay as they were and the next row change tries again.
                    IsStateListChanged = false;
                    this.initialValuesGridView = new Dictionary<int, object>();
                    UpdateStatusBar();
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.Save));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return false;
        }

        /// <summary>
        /// Metodo per eliminare l'oggetto selezionato.
        /// </summary>
        private void Delete()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.grdRecord != null && grdRecord.RowCount > 0 && grdRecord.SelectedRows.Count > 0)
                {
                    // The confirmation shows the number of selected rows, for example "3".
                    if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.MSG_LabelMsgDeleteRecord, grdRecord.SelectedRows.Count.ToString()) == DialogResultBF.OK)
                    {
                        // ToArray takes a copy because rows are removed from the grid inside the
                        // loop.
                        foreach (GridViewRowInfo rowInfo in grdRecord.SelectedRows.ToArray())
                        {
                            ClsDecodificaMagicNumber cls = rowInfo.DataBoundItem as ClsDecodificaMagicNumber;
                            if (cls != null)
                            {
                                // For example, with 3 rows selected and one of them S, two are
                                // deleted and one message is shown.
                                if (cls.Sistema.ToUpper() == "S")
                                {
                                    ClsException.GestException(MSG_ELIMINA_RIGA_SELEZIONATA, enumErrorType.ERRORE, nameof(this.Delete));
                                }
                                else
                                {
                                    // The record is deleted first and only then removed from the
                                    // grid, so a failed delete leaves its row on screen.
                                    cls.Delete();
                                    grdRecord.Rows.Remove(rowInfo);
                                }
                            }
                        }

                        // The flag is cleared only when the user confirms the deletion.
                        IsStateListChanged = false;
                    }

                    // This runs whether or not the user confirmed.
                    UpdateStatusBar();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.Delete));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Metodo per annullo, reimposta l'oggetto alle condizioni di partenza.
        /// </summary>
        private void Cancel()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.grdRecord != null && grdRecord != null)
                {
                    // Edits are committed first, and reading the flag then tells whether anything
                    // is pending.
                    this.GridViewEndEdit();

                    if (IsStateListChanged)
                    {
                        // Messaggio di conferma perdita dati
                        if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.MSG_ConfirmLabelMsgRestoreRow) == DialogResultBF.OK)
                        {
                            GridViewCancelEdit();

                            // recupero il valore iniziale per le celle modificate
                            foreach (KeyValuePair<int, object> item in this.initialValuesGridView)
                            {
                                if (grdRecord.CurrentRow != null)
                                {
                                    this.grdRecord.CurrentRow.Cells[item.Key].Value = item.Value;
                                    this.grdRecord.CurrentRow.Cells[item.Key].ErrorText = string.Empty;
                                }
                            }

                            // The flag is cleared after the restore writes, so any list change
                            // raised by those writes does not leave the row marked dirty.
                            this.IsStateListChanged = false;
                        }
                    }
                    else
                    {
                        // With nothing pending, the edit is simply dropped and no confirmation is
                        // asked.
                        GridViewCancelEdit();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.Cancel));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region Gestione BeckGround

        /// <summary>
        /// Do the work.
        /// </summary>
        private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
        {
            for (int i = 0; i < 10000; i++)
            {
                // Sleep
                System.Threading.Thread.Sleep(100);
                // Delete from status bar
                this.DeleteItemStatusBar(i++);
            }
        }

        /// <summary>
        /// Die workder completed.
        /// </summary>
        private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            this.WorkerCompleted(sender, e);
        }

        /// <summary>
        /// Worker completed.
        /// </summary>
        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Check if there is a pending close
            if (this.closePending == true)
            {
                // The close refused in frm_Newform_FormClosing is repeated now that the worker is
                // no longer busy.
                this.Close();
                // Resetting the flag stops a later completion from closing the form again.
                closePending = false;
                return;
            }

            Cursor.Current = Cursors.Default;
        }
        #endregion
        #endregion

        #endregion //END: Metodi

        #region Eventi dei controlli

        /// <summary>
        /// Salva riga in memoria
        /// </summary>
        private void tlbSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The result is ignored because Save already reports its own errors.
                this.Save();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.tlbSalva_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Aggunge nuova riga
        /// </summary>
        private void tlbNuovaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Nothing happens when there are unsaved changes, because GridViewAddNewRow checks
                // the dirty flag.
                this.GridViewAddNewRow();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.tlbNuovaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Ripristina riga
        /// </summary>
        private void tlbRipristinaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Asks before discarding changes, the same as pressing Escape in the grid.
                this.Cancel();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.tlbRipristinaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Elimina riga
        /// </summary>
        private void tlbEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Same path as the grid's delete key: confirmation, the S check, then removal.
                this.Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.tlbEliminaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Esci
        /// </summary>
        private void tlbChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Close goes through frm_Newform_FormClosing, which can put it off while the
                // worker is busy, and then through FormClosed, which stores the size.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, nameof(this.tlbChiudi_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion //END: Eventi dei controlli
    }
    #endregion //Public partial class: frm_Newform
}
