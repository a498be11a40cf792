/*
 * Edits a grid of magic-number decoding records, one row per ClsDecodificaMagicNumber returned by
 * GetAllCollection, and writes each change to the store through the item's own Save and Delete.
 * The constructor builds the controls, wires the grid and BindingSource handlers, and only then
 * binds the collection. ListChanged raises a shared dirty flag that Save, Insert, Delete and
 * Cancel read and reset. Leaving a row saves it, a user-added row is saved at once, and Escape or
 * the restore button rolls the current row back to values captured during cell validation. Rows
 * whose Sistema is S cannot be edited or deleted, and the window size is restored on load and
 * stored on close for each login.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
public partial class frm_FE_MagicNumber : VELTADEX_RadForm
{
    public frm_FE_MagicNumber()
    {
        try
        {
            // The order matters: the columns and toolbar built here are used by the handlers wired
            // next, and the ListChanged subscription must exist before the data is bound.
            this.InitializeComponent();
            this.InitializeDesignComponent();
            this.InizializzaBinding();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, ".ctor");
        }
    }


    /// <summary>
    /// Holds the current row's pre-edit cell values, keyed by column index; it is replaced on every
    /// row change and read back by Cancel.
    /// </summary>
    private Dictionary<int, object> initialValuesGridView = new Dictionary<int, object>();
    /// <summary>
    /// Backing field of IsStateListChanged; set by ListChanged and cleared after each save, insert,
    /// delete or confirmed rollback.
    /// </summary>
    private bool _isStateListChanged = false;

    /// <summary>
    /// Sits between the collection and the grid; its ListChanged event drives the dirty flag.
    /// </summary>
    BindingSource bindingSource = new BindingSource();
    /// <summary>
    /// Created in InitializeDesignComponent; FormClosing checks IsBusy before it lets the form
    /// close.
    /// </summary>
    private BackgroundWorker BackgroundWorker1;
    /// <summary>
    /// Set when a close is deferred while the worker runs; WorkerCompleted closes the form and
    /// clears it.
    /// </summary>
    private bool closePending;

    // Gestore recent
    private ClsRecent clsRecent = new ClsRecent();

    /// <summary>
    /// Texts loaded by key in InitializeDesignComponent; the first is used as a format string whose
    /// argument is a column header text.
    /// </summary>
    private string MSG_ROWVALIDATING_COLUMN_NAME;
    private string MSG_ELIMINA_RIGA_SELEZIONATA;
    private string MSG_MODIFICA_RIGA_SELEZIONATA;

    /// <summary>
    /// The records returned by GetAllCollection, bound to the grid through bindingSource.
    /// </summary>
    private System.Collections.Generic.IList<ClsDecodificaMagicNumber> ListMagicNumber;

    #region Properties

    /// <summary>
    /// Indica se è stato alterato il RecordSet
    /// </summary>
    private bool IsStateListChanged
    {
        get
        {
            // While the flag is false, Validate first commits the active grid editor, so an edit
            // still open in a cell can reach the bound list and raise ListChanged, and the getter
            // then returns true.
            if (!_isStateListChanged)
            {
                this.Validate();
            }
            return _isStateListChanged;
        }
        set
        {
            _isStateListChanged = value;
        }
    }

    #endregion

    #region "Form"

    #region "Events"


    private void frm_FE_MagicNumber_Load(object sender, System.EventArgs e)
    {
        try
        {
            int Width;
            int Height;
            // The size is keyed on the login and FORM_MAGIC_NUMBER, the same pair FormClosed
            // writes; when nothing is stored, the designer size stays.
            if (clsRecent.GetRecent(ClsFramework.Login, "FORM_MAGIC_NUMBER", out Width, out Height))
            {
                this.Width = Width;
                this.Height = Height;
                this.CenterToScreen();
            }
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "frm_FE_MagicNumber_Load");
        }
    }

    private void frm_FE_MagicNumber_FormClosing(object sender, FormClosingEventArgs e)
    {
        // Closing during a running worker is deferred: cancellation is requested and
        // WorkerCompleted closes the form later.
        if (BackgroundWorker1.IsBusy == true)
        {
            // Segnala che è richiesta la chiusura del form
            closePending = true;
            // Richiede la cancellazione di BackGroundWorker1
            BackgroundWorker1.CancelAsync();
            // Cancella l'evento di chiusura del form
            e.Cancel = true;
            return;
        }
    }

    private void frm_FE_MagicNumber_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
    {
        // Stores the final size under the same login and key that the Load handler reads, so the
        // next opening reuses it.
        try
        {
            // Salvataggio larghezza e altezza del form
            clsRecent.SetRecent(ClsFramework.Login, "FORM_MAGIC_NUMBER", this.Width, this.Height);
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "frm_FE_MagicNumber_FormClosed");
        }
    }
    #endregion

    #region "Functions"

    private void UpdateStatusStripBar(string messaggio)
    {
    }

    private void grdRecord_CellValidating(object sender, CellValidatingEventArgs e)
    {
        if (grdRecord.CurrentCell != null)
        {
            int columnIndex = e.ColumnIndex;
            object itemValue = e.Row.Cells[columnIndex].Value;

            // Only the first value seen per column is kept. For example, if tipo goes from A to B
            // to C on the same row, index 1 still holds A, so Cancel restores the value the row
            // had when it became current.
            if (!initialValuesGridView.ContainsKey(columnIndex))
                initialValuesGridView.Add(columnIndex, itemValue);
        }
    }

    /// <summary>
    /// Controlla i campi obbligatori alla modifica di un RowInfo
    /// </summary>
    private void grdRecord_RowValidating(object sender, RowValidatingEventArgs e)
    {
        GridViewRowInfo rowInfo = e.Row;

        // Existing data rows are always checked; the add-new row is checked only once modified, so
        // moving past an untouched new row is not blocked.
        if (e.Row is GridViewDataRowInfo || (e.Row is GridViewNewRowInfo && e.Row.IsModified == true))
        {
            // Clearing first removes an earlier message once the row passes.
            rowInfo.ErrorText = string.Empty;
            // Stringa
            string valueString = (string)rowInfo.Cells["column_tipo"].Value;
            // A value of only spaces counts as missing, just like null or empty.
            if (string.IsNullOrEmpty(valueString) || valueString.Trim() == string.Empty)
            {
                rowInfo.ErrorText = string.Format(this.MSG_ROWVALIDATING_COLUMN_NAME, rowInfo.Cells["column_tipo"].ColumnInfo.HeaderText);
                // Cancelling keeps the user on the row; only the first missing field is reported,
                // so the hex field is checked only after Tipo is filled.
                e.Cancel = true;
                return;
            }

            valueString = (string)rowInfo.Cells["column_magicnumberhex"].Value;
            if (string.IsNullOrEmpty(valueString) || valueString.Trim() == string.Empty)
            {
                rowInfo.ErrorText = string.Format(this.MSG_ROWVALIDATING_COLUMN_NAME, rowInfo.Cells["column_magicnumberhex"].ColumnInfo.HeaderText);
                e.Cancel = true;
                return;
            }
        }
    }

    private void grdRecord_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
    {
        // New rows start with id 0, an empty Tipo that RowValidating will reject until filled, and
        // Sistema N, which keeps them editable and deletable.
        e.Row.Cells["column_id"].Value = 0;
        e.Row.Cells["column_tipo"].Value = string.Empty;
        e.Row.Cells["column_sistema"].Value = "N";
    }

    private void grdRecord_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
    {
        // Escape on a current row takes the same path as the restore button.
        if (grdRecord.CurrentRow != null && e.KeyData == Keys.Escape)
        {
            this.Cancel();
        }
    }

    private void grdRecord_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
    {
        // Leaving a data or new row saves it first; Save does nothing unless the dirty flag is
        // set.
        if ((e.CurrentRow is GridViewDataRowInfo) || e.CurrentRow is GridViewNewRowInfo)
        {
            // Salvataggio della vecchia riga dati
            this.Save();
        }
    }

    private void grdRecord_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
    {
        if (e.CurrentRow != null)
        {
            // A fresh dictionary per row keeps captured values from one row from being restored
            // onto another.
            this.initialValuesGridView = new Dictionary<int, object>();
        }
    }

    private void grdRecord_UserAddedRow(object sender, GridViewRowEventArgs e)
    {
        // The new bound object is saved only when the list reports a change; Insert checks again
        // and clears the flag.
        if (this.IsStateListChanged == true)
        {
            GridViewRowInfo rowInfo = e.Row;
            if (rowInfo != null && rowInfo.DataBoundItem != null)
            {
                ClsDecodificaMagicNumber newObject = rowInfo.DataBoundItem as ClsDecodificaMagicNumber;

                if (newObject != null)
                {
                    this.Insert(newObject);
                }
            }
        }
    }

    private void grdRecord_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
    {
        // The grid's own removal is always cancelled; Delete asks for confirmation, skips system
        // rows and removes the rest itself.
        this.Delete();
        e.Cancel = true;
    }

    private void grdRecord_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
    {
        ClsDecodificaMagicNumber ritem = e.Row.DataBoundItem as ClsDecodificaMagicNumber;
        // ToUpper makes a lowercase s block editing as well.
        if ((ritem != null) && (ritem.Sistema.ToUpper() == "S"))
        {
            Utility.ClsException.GestException(MSG_MODIFICA_RIGA_SELEZIONATA, enumErrorType.ATTENZIONE, "grdRecord_CellBeginEdit");
            e.Cancel = true;
            return;
        }
    }
    #endregion


    #region "Metodi"

    public void InitializeDesignComponent()
    {
        Cursor.Current = Cursors.WaitCursor;
        try
        {
            // The caption and the three message texts are fetched by key when the form is built.
            this.Text = GetMsg("F1F9445C-5F91-4C48-BE29-9E0574607E0D");

            this.MSG_ROWVALIDATING_COLUMN_NAME = GetMsg("4951AF0F-23BB-4E4E-B7B0-C0777FB63C04");
            this.MSG_ELIMINA_RIGA_SELEZIONATA = GetMsg("55B5A261-370E-47B1-9827-0E499AAC471B");
            this.MSG_MODIFICA_RIGA_SELEZIONATA = GetMsg("009B1704-924B-489C-903D-71CF0478B2C9");

            // Creazione di BackgroundWorker1
            this.BackgroundWorker1 = new System.ComponentModel.BackgroundWorker();

            // GridView
            this.grdRecord.EnableGrouping = true;
            this.grdRecord.ShowGroupedColumns = true;
            this.grdRecord.ShowCellErrors = true;
            this.grdRecord.ShowRowErrors = true;

            // Collegamento al BindingSource
            this.bindingSource.AllowNew = true;
            this.grdRecord.MultiSelect = true;
            this.grdRecord.AllowDeleteRow = true;
            // Fisso le maschere di inserimento
            this.grdRecord.Columns["column_id"].ReadOnly = true;
            this.grdRecord.Columns["column_sistema"].ReadOnly = true;

            this.bindingSource.ListChanged += BindingSource_ListChanged;
            this.grdRecord.CellValidating += grdRecord_CellValidating;
            this.grdRecord.RowValidating += grdRecord_RowValidating;
            this.grdRecord.DefaultValuesNeeded += grdRecord_DefaultValuesNeeded;
            this.grdRecord.PreviewKeyDown += grdRecord_PreviewKeyDown;
            this.grdRecord.UserAddedRow += grdRecord_UserAddedRow;
            this.grdRecord.UserDeletingRow += grdRecord_UserDeletingRow;

            this.grdRecord.CurrentRowChanging += grdRecord_CurrentRowChanging;
            this.grdRecord.CurrentRowChanged += grdRecord_CurrentRowChanged;

            this.grdRecord.CellBeginEdit += grdRecord_CellBeginEdit;
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    } 

    private void InizializzaBinding()
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {

            // Creazione della collection
            ListMagicNumber = Lanveren.BusinessObject.GestoreFramework.ClsDecodificaMagicNumber.GetAllCollection();

            // Binding chain: collection, then bindingSource, then grid. Handlers are already
            // attached, so the reset raised here reaches ListChanged.
            bindingSource.DataSource = ListMagicNumber;
            grdRecord.DataSource = bindingSource;

            // Aggiornamento StatusBar
            this.UpdateStatusBar();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "InizializzaBinding");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }

    }

    private void UpdateStatusBar()
    {
    }

    private void DeleteItemStatusBar(int count)
    {
    }

    private void BindingSource_ListChanged(object sender, ListChangedEventArgs e)
    {
        // List-wide notifications, such as the Reset raised when the data source is assigned,
        // carry a negative NewIndex and leave the flag untouched.
        if (e.NewIndex < 0)
            return;

        // Only item-level changes, additions and deletions mark the list as changed; moves and
        // schema notifications do not.
        if ( (e.ListChangedType == ListChangedType.ItemChanged) || 
             (e.ListChangedType == ListChangedType.ItemAdded) ||
             (e.ListChangedType == ListChangedType.ItemDeleted))
            this.IsStateListChanged = true;
    }

    private void GridViewCancelEdit()
    {
        // Order: drop the grid editor, clear the row error, discard the add-new row if it is
        // current, then drop the pending item edit in the BindingSource.
        grdRecord.CancelEdit();

        if (grdRecord.CurrentRow != null)
        {
            grdRecord.CurrentRow.ErrorText = string.Empty;
        }
        if (grdRecord.MasterView.TableAddNewRow.IsCurrent == true)
            grdRecord.MasterView.TableAddNewRow.CancelAddNewRow();

        this.bindingSource.CancelEdit();
    }

    private void GridViewEndEdit()
    {
        // Validate, then the grid EndEdit, then BindingSource.EndEdit push an open edit all the
        // way into the bound item.
        this.Validate();
        grdRecord.EndEdit();
        this.bindingSource.EndEdit();
    }

    /// <summary>
    /// Aggiunge una nuova riga (fa anche il focus sul campo 1) e mette la griglia nello
    /// stato di editing
    /// </summary>
    private void GridViewAddNewRow()
    {
        // With unsaved changes nothing happens; the user has to save or roll back before a new row
        // can be started.
        if (this.IsStateListChanged == false)
        {
            grdRecord.CurrentRow = grdRecord.MasterView.TableAddNewRow;
            // Cells[1] is column_tipo in the designer order, the first editable column because id
            // is read-only.
            grdRecord.CurrentRow.Cells[1].BeginEdit();
        }
    } 

    private bool Insert(ClsDecodificaMagicNumber newObject)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            if (this.IsStateListChanged == true)
            {
                // Returns true also when nothing needed saving; false only after an exception has
                // been reported.
                if (newObject != null)
                {
                    newObject.Save();
                }
                // The flag is cleared even when newObject is null.
                this.IsStateListChanged = false;

                this.UpdateStatusBar();

            }
            return true;
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "Insert");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }

        return false;
    }

    private bool Save()
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            if (this.IsStateListChanged == true)
            {
                this.GridViewEndEdit();

                // Only the current row's bound item is saved; changes to other rows were saved
                // when the user left them.
                if (this.grdRecord.RowCount > 0 && this.grdRecord.CurrentRow != null && this.grdRecord.CurrentRow.DataBoundItem != null)
                {
                    ClsDecodificaMagicNumber item = this.grdRecord.CurrentRow.DataBoundItem as ClsDecodificaMagicNumber;

                    if  (item != null && this.IsStateListChanged == true)
                    {
                        item.Save();
                    }
                }
                // Cleared after saving, so the next save or row change does nothing until
                // ListChanged fires again.
                this.IsStateListChanged = false;

                this.UpdateStatusBar();
            }
            // Returns true also when the flag was false and nothing was written.
            return true;
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "Save");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
        return false;
    }

    private void Delete()
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            if (grdRecord != null && grdRecord.RowCount > 0 && grdRecord.SelectedRows.Count > 0)
            {
                // The confirmation shows how many rows are selected.
                if ((ClsMessaggioCustom.showOptionOKCancel(Utility.enumErrore.ErrorConfermaEliminaRecordMulti, grdRecord.SelectedRows.Count.ToString()) == Utility.DialogResultBF.BF_OK))
                {
                    // ToArray takes a snapshot because rows are removed from the grid inside the
                    // loop.
                    foreach (GridViewRowInfo item in grdRecord.SelectedRows.ToArray())
                    {
                        ClsDecodificaMagicNumber ritem = item.DataBoundItem as ClsDecodificaMagicNumber;
                        if (ritem != null)
                        {
                            // Each system row gets its own warning and is kept; every other row is
                            // deleted from the store first and then from the grid.
                            if (ritem.Sistema.ToUpper() == "S")
                            {
                                Utility.ClsException.GestException(MSG_ELIMINA_RIGA_SELEZIONATA, enumErrorType.ATTENZIONE, "Delete");
                            }
                            else
                            {
                                ritem.Delete();
                                grdRecord.Rows.Remove(item);
                            }
                        }
                    }
                }
                // The flag is cleared whether or not the user confirmed.
                this.IsStateListChanged = false;

                this.UpdateStatusBar();
            }
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "Delete");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    /// <summary>
    /// Annullamento modifiche
    /// </summary>
    private void Cancel()
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            if (grdRecord != null)
            {
                if (grdRecord != null)
                {
                    // Committing first lets an open editor's value reach the list, so the flag
                    // read next reflects it; with no changes the edit is simply cancelled without
                    // asking.
                    this.GridViewEndEdit();
                    if (this.IsStateListChanged == true)
                    {
                        if ((ClsMessaggioCustom.showOptionOKCancel(Utility.enumErrore.ErrorConfermaAnnullaModificheRecord) == Utility.DialogResultBF.BF_OK))
                        {
                            GridViewCancelEdit();

                            // Writing the captured values back raises ListChanged, so the flag is
                            // cleared only after the loop.
                            foreach (KeyValuePair<int, object> item in this.initialValuesGridView)
                            {
                                if (grdRecord.CurrentRow != null)
                                {
                                    grdRecord.CurrentRow.Cells[item.Key].Value = item.Value;
                                    grdRecord.CurrentRow.Cells[item.Key].ErrorText = string.Empty;
                                }
                            }
                            this.IsStateListChanged = false;
                        }
                    }
                    else
                        GridViewCancelEdit();
                }
            }
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "Cancel");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    #endregion



    #region "Metodi BackGroundWorker"

    private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
    {
        for (int i = 0; i < 10000; i++)
        {
            System.Threading.Thread.Sleep(100);
            DeleteItemStatusBar(i++);
        }
    }

    private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
    {
        this.WorkerCompleted(sender, e);
    }

    private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
    {
        // With the worker finished, this Close passes FormClosing because IsBusy is now false.
        if (this.closePending)
        {
            this.Close();
            this.closePending = false;
            return;
        }
        Cursor.Current = Cursors.Default;
    }
    #endregion

    #endregion

    #region "Eventi"

    /// <summary>
    /// Every toolbar handler wraps one form action with a wait cursor and exception reporting; this
    /// one saves the current row's pending changes.
    /// </summary>
    private void tlbSalva_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            this.Save();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "tlbSalva_Click");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void tlbNuovaRiga_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            // Starts a new row only when there are no unsaved changes.
            this.GridViewAddNewRow();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "tlbNuovaRiga_Click");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void tlbRipristinaRiga_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            // Rolls back the current row, asking first when there are changes.
            this.Cancel();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "tlbRipristinaRiga_Click");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void tlbEliminaRiga_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            // Deletes the selected non-system rows after confirmation.
            this.Delete();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "tlbEliminaRiga_Click");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    private void tlbChiudi_Click(object sender, EventArgs e)
    {
        Cursor.Current = Cursors.WaitCursor;

        try
        {
            // Runs FormClosing, which may defer the close, and then FormClosed, which stores the
            // size.
            this.Close();
        }
        catch (Exception exception)
        {
            Utility.ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "tlbChiudi_Click");
        }
        finally
        {
            Cursor.Current = Cursors.Default;
        }
    }

    #endregion

}
}
