/*
 * Edits, in a two-level grid form, how categories link to business objects of a chosen company.
 * The header grid lists the category links for the company and object picked in the two combos.
 * The detail grid lists the field mappings of the current header row. A combo change calls
 * LoadGridTesta, which binds the header collection and then has LoadGridCorpo rebuild the detail
 * grid. ListChanged events on the two BindingSources set two dirty flags, which Save, Insert,
 * Delete and their detail twins clear after writing through the business objects. Leaving a row
 * saves it, and Escape or the restore button puts back the values captured in CellValidating.
 */
using System.Collections.Generic;
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TorroTia
{
    /// <summary>
    /// The grid columns are not generated from the data: LoadGridTesta and LoadGridCorpo build them
    /// in code, and InitializeDesignComponent wires the grid and binding handlers after the
    /// designer layout exists.
    /// </summary>
    public class frm_DiffAssociaCategorieLink : VELTADEX_RadForm
    {
        #region Variabili

        #region Binding

        /// <summary>
        /// Sits between the header collection and grdTesta. Its ListChanged handler sets the header
        /// dirty flag, and AllowNew is turned on later so the grid's new row can add an item to the
        /// bound list.
        /// </summary>
        private BindingSource bindingSource = new BindingSource();
        /// <summary>
        /// Detail counterpart of bindingSource. LoadGridCorpo unbinds it and binds it again with a
        /// fresh collection each time the current header row changes.
        /// </summary>
        private BindingSource bindingSourceCorpo = new BindingSource();

        #endregion

        #region Classi 

        /// <summary>
        /// Keeps the form's width and height per login under the key
        /// "FORM_DIFFASSOIACATEGORIELINK". Load reads the values back and FormClosed writes them.
        /// </summary>
        private ClsRecent clsRecent = new ClsRecent();

        /// <summary>
        /// Used as the instance on which GetByAziendaBusCodOggetto is called in LoadGridTesta.
        /// </summary>
        private ClsDIFF_LinkOggettiCategorie LinkCategoria = new ClsDIFF_LinkOggettiCategorie();
        /// <summary>
        /// Header rows for the current company and object. LoadGridTesta replaces it on every call,
        /// and it is the list the header grid is bound to.
        /// </summary>
        private ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection collLinkCategoria = new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
        /// <summary>
        /// The business object currently selected in cmbOggettiBusiness. It is found again by
        /// Codice in LoadGridCorpo, and in LoadGridTesta when the columns are rebuilt. Its
        /// AmmetteTipoDoc flag decides whether TipologiaOggetto is required in RowValidating and
        /// ValidaDati.
        /// </summary>
        private ClsBusOggetti OggettoBus = new ClsBusOggetti();
        /// <summary>
        /// Filled by LoadComboOggetti, which also makes it the DataSource of cmbOggettiBusiness.
        /// The form looks up entries in it by Codice to get table names and column flags.
        /// </summary>
        private ClsBusOggetti.BUS_Oggetti_Collection collOggettoBus = new ClsBusOggetti.BUS_Oggetti_Collection();

        #endregion

        #region Variabili di stato

        /// <summary>
        /// Header dirty flag. BindingSource_ListChanged sets it on item changes, adds and deletes;
        /// Insert, Save, Delete and Cancel clear it once they finish.
        /// </summary>
        private bool _isStateListChanged = false;

        #endregion

        #region Variabili gestione valori gridview corrente per cancel
        
        /// <summary>
        /// Maps a column index to the value that cell held the first time it was validated on the
        /// current header row. It is recreated in grdTesta_CurrentRowChanged and written back by
        /// Cancel.
        /// </summary>
        private Dictionary<int, object> initialValuesGridView;
        /// <summary>
        /// Detail counterpart of initialValuesGridView, reset in grdCorpo_CurrentRowChanged and
        /// written back by CancelCorpo.
        /// </summary>
        private Dictionary<int, object> initialValuesGridViewCorpo;

        #endregion

        #region Trace

        /// <summary>
        /// Detail dirty flag. BindingSourceDetail_ListChanged sets it, and InsertCorpo, SaveCorpo,
        /// DeleteCorpo and CancelCorpo clear it.
        /// </summary>
        private bool _isStateListChangedDetail = false;

        /// <summary>
        /// Created with cancellation support in InitializeDesignComponent. UpdateStatusBar starts
        /// it after each write, and FormClosing delays the close while it runs.
        /// </summary>
        private BackgroundWorker BackgroundWorker1;
        /// <summary>
        /// Set by FormClosing when the worker is still busy. WorkerCompleted then closes the form
        /// itself and resets the flag.
        /// </summary>
        private bool closePending = false;

        /// <summary>
        /// Format text loaded through GetMsg in InitializeDesignComponent. The row validators fill
        /// it with the header text of the column that failed, as its only argument.
        /// </summary>
        private string MSG_ROWVALIDATING_COLUMN_NAME;

        /// <summary>
        /// Set to the same collection as collLinkCategoria in LoadGridTesta, and used as the
        /// DataSource of bindingSource.
        /// </summary>
        private IList<ClsDIFF_LinkOggettiCategorie> ListLinkOggettiCategorie;

        /// <summary>
        /// While false, the combos' SelectedIndexChanged handlers do not reload the header grid.
        /// Load clears it while both combos are filled, so assigning their DataSource and
        /// SelectedValue does not trigger repeated reloads. Load then calls LoadGridTesta itself
        /// once.
        /// </summary>
        private bool bAttivaSelectIndexCombo = true;

        #endregion

        #region Controlli

        /// <summary>
        /// Disposed in Dispose when it is not null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadSplitContainer splitContainerTesta;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        /// <summary>
        /// Kept hidden. It holds the TabellaGestionale of the selected object, which
        /// cmbOggettiBusiness_SelectedIndexChanged refreshes and DuplicaAssocCategOgg reads as the
        /// table code.
        /// </summary>
        private Telerik.WinControls.UI.RadLabel lblNomeTabella;
        /// <summary>
        /// Shows Descrizione and uses Codice as its value. That code is the object key in every
        /// load and duplicate call.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
        /// <summary>
        /// Both display and value are AziendaBusiness. SelectedValue is the company code passed to
        /// the table, column and tipologia lookups.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList cmbAziendeBusiness;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        /// <summary>
        /// Header grid of category links. MultiSelect is off, so Delete works on a single selected
        /// row.
        /// </summary>
        private VELTADEX_RadGridView grdTesta;
        /// <summary>
        /// Detail grid of field mappings for the current header row. MultiSelect is on, so
        /// DeleteCorpo can remove several rows at once.
        /// </summary>
        private VELTADEX_RadGridView grdCorpo;
        private VELTADEX_RadMenuItem btnSalvaEsci;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnDuplicaAssociazCategorieOggetti;
        private VELTADEX_RadMenuItem btnDuplicaAssociazioniOggettiTraAziende;
        private VELTADEX_RadMenuItem btnDuplicaImpostazTuttiOggettiTraAziende;
        private VELTADEX_RadMenuItem btnControlloCorrettezzaRigaAssociata;
        private VELTADEX_RadMenuItem btnAggiornaDatiCategoriaConDatiGest;
        private VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnNuovo;
        private VELTADEX_RadMenuItem btnRipristinaRiga;
        private VELTADEX_RadMenuItem radMenuItem4;
        private VELTADEX_RadMenuItem btnStrumenti;

        #endregion

        #endregion

        #region Properties Variabili di stato e flag

        /// <summary>
        /// Reading this property has a side effect: when the flag is false it first calls Validate
        /// on the form. Validating the active control can commit a cell edit in progress, whose
        /// ListChanged then sets the flag, so the value returned already counts that edit. Validate
        /// can also raise the grids' validation events.
        /// </summary>
        private bool IsStateListChanged
        {
            get
            {
                if (_isStateListChanged == false)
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

        /// <summary>
        /// Same read-time Validate as IsStateListChanged, applied to the detail flag, so a pending
        /// detail edit is counted before the flag is returned.
        /// </summary>
        private bool IsStateListChangedCorpo
        {
            get
            {
                if (_isStateListChangedDetail == false)
                {
                    this.Validate();
                }
                return _isStateListChangedDetail;
            }
            set
            {
                _isStateListChangedDetail = value;
            }
        }

        #endregion

        #region frm_DiffAssociaTabelleConTabelleGestione

        /// <summary>
        /// The order matters: InitializeComponent creates the controls, and
        /// InitializeDesignComponent then sets their texts, handlers and the worker, which needs
        /// those controls to exist.
        /// </summary>
        public frm_DiffAssociaCategorieLink()
        {
            InitializeComponent();
            InitializeDesignComponent();
        }

        #endregion

        #region frm_DiffAssociaTabelleConTabelleGestione_Load

        /// <summary>
        /// LOAD DELLA FORM
        /// </summary>
        /// <param name="sender">OGGETTO CHIAMANTE</param>
        /// <param name="e">PARAMETRI</param>
        private void frm_DiffAssociaCategorieLink_Load(object sender, EventArgs e)
        {
            // Restores the saved size if there is one, then loads the company combo, the object
            // combo and the header grid in that order. LoadGridTesta returns at once unless both
            // combos have a selection.
            try
            {
                int wRec = 0;
                int hRec = 0;



                // GetRecent returns false when nothing was saved for this login and key; the
                // designer size is then kept and the form is not re-centred.
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_DIFFASSOIACATEGORIELINK", out wRec, out hRec))
                {
                    Width = wRec;
                    Height = hRec;
                    CenterToScreen();
                }

                // Keeps the SelectedIndexChanged handlers from reloading the header grid while the
                // combos are being filled.
                bAttivaSelectIndexCombo = false;
                this.LoadComboAziende();
                this.LoadComboOggetti();
                this.LoadGridTesta(true);
                bAttivaSelectIndexCombo = true;
            }
            catch (Exception ex)
            {
                // Any failure during load is reported in a message box and the form stays open
                // with whatever was loaded so far.
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "frm_DiffAssociaCategorieLink_Load");
            }
        }

        #endregion

        #region frm_DiffAssociaTabelleConTabelleGestione_FormClosing

        private void frm_DiffAssociaCategorieLink_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The close is refused while the worker runs: cancellation is requested and
            // closePending is set. DoWork checks CancellationPending on each pass before sleeping
            // 100 ms, so it stops soon after, and WorkerCompleted then calls Close again, which
            // passes here because the worker is no longer busy.
            if (BackgroundWorker1.IsBusy)
            {
                closePending = true;

                // Stop the asynchronous operation.
                BackgroundWorker1.CancelAsync();

                e.Cancel = true;
                return;
            }
        }

        #endregion

        #region frm_DiffAssociaTabelleConTabelleGestione_FormClosed

        private void frm_DiffAssociaCategorieLink_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {

                // Runs only once a close has been accepted, including the second close that
                // WorkerCompleted issues, so the size is saved once per real close.
                clsRecent.SetRecent(ClsFramework.Login, "FORM_DIFFASSOIACATEGORIELINK",
                                    this.Width,
                                    this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "frm_DiffAssociaCategorieLink_FormClosed");
            }
        }

        #endregion

        #region UpdateStatusStripBar

        private void UpdateStatusStripBar(string messaggio)
        {
        }

        #endregion

        #region Gestione RadGridView

        #region TestaGrid

        /// <summary>
        /// Records the value a header cell holds the first time that column is validated on the
        /// current row. ContainsKey keeps the earliest value, so if a cell goes from "A" to "B" to
        /// "C", Cancel restores "A". Nothing is recorded while the dictionary is still null, before
        /// the first current-row change.
        /// </summary>
        private void grdTesta_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (this.grdTesta.CurrentCell != null)
            {
                int colIndex = e.ColumnIndex;
                object wInitval = e.Row.Cells[colIndex].Value;
                if (initialValuesGridView != null && initialValuesGridView.ContainsKey(colIndex) == false)
                {
                    initialValuesGridView.Add(colIndex, wInitval);
                }
            }
        }

        /// <summary>
        /// By operator precedence, the test reads as (grid has rows and the row is a data row) or
        /// (the row is the new row and has been modified). An untouched new row is therefore not
        /// checked and can be left empty. Setting e.Cancel keeps the user on the row and shows
        /// ErrorText.
        /// </summary>
        private void grdTesta_RowValidating(object sender, RowValidatingEventArgs e)
        {
            GridViewRowInfo Row = e.Row;

            if (((sender as VELTADEX_RadGridView)).Rows.Count > 0 && (e.Row is GridViewDataRowInfo) || (e.Row is GridViewNewRowInfo && e.Row.IsModified))
            {
                Row.ErrorText = string.Empty;

                // Convert.ToInt32 turns a null cell into 0, so an empty category and a zero
                // category are both rejected by the same check.
                int idCategoria = Convert.ToInt32(Row.Cells["CodCategoria"].Value);

                if (idCategoria == 0)
                {
                    Row.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, Row.Cells["CodCategoria"].ColumnInfo.HeaderText);
                    e.Cancel = true;
                    return;
                }

                // The type becomes required only when the selected object admits document types;
                // OggettoBus is whatever the latest lookup by object code found.
                if (this.OggettoBus.AmmetteTipoDoc == true)
                {
                    string wTipoOgg = (string)Row.Cells["TipologiaOggetto"].Value;
                    if (string.IsNullOrEmpty(wTipoOgg) || wTipoOgg.Trim() == string.Empty)
                    {
                        Row.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, Row.Cells["TipologiaOggetto"].ColumnInfo.HeaderText);
                        e.Cancel = true;
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Builds a normalised copy of the row through SetOggetto_CORPO_ByGrid and compares its
        /// CodiceCampoBed with every other row in grdCorpo. For example, with existing rows 3 and
        /// 5, a row set to 5 matches at the second row. The error is then shown, the edit
        /// cancelled, the row removed and false returned. Any exception is reported and the row
        /// counts as valid.
        /// </summary>
        private bool ValidaRigaCorpo(GridViewRowInfo Row)
        {


            try
            {
                clsDIFF_Link_CampiOggetto_CampiCategoria wRowCorpo = this.SetOggetto_CORPO_ByGrid(
                     Row.DataBoundItem as clsDIFF_Link_CampiOggetto_CampiCategoria);

                for (int i = 0; i < this.grdCorpo.Rows.Count; i++)
                {
                    if (i != Row.Index)
                    {
                        // The comparison is done on ToString results, so a boxed int 5 and a cell
                        // holding 5 of another type still match as "5".
                        if (wRowCorpo.CodiceCampoBed.ToString() == this.grdCorpo.Rows[i].Cells["CodiceCampoBed"].Value.ToString())
                        {
                            ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICATECODCAMPOBED,
                            enumErrorType.MSGBOX_ERROR);

                            // Editing is cancelled before the row is removed by its index, so the
                            // grid no longer holds an open edit on a row that is being dropped.
                            this.GridViewCancelEditCorpo();
                            this.grdCorpo.Rows.RemoveAt(Row.Index);

                            return false;
                        }
                    }

                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "ValidaRigaCorpo");
            }

            return true;
        }

        /// <summary>
        /// Pre-fills TabellaGestionale on a new header row with the table of the selected object,
        /// when that table is not empty. Errors here are swallowed, and the new row then simply has
        /// no default.
        /// </summary>
        private void grdTesta_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            try
            {
                if (this.cmbOggettiBusiness.SelectedValue == null)
                    return;

                string key_CodOggettoBus = this.cmbOggettiBusiness.SelectedValue.ToString();


                ClsBusOggetti wobj = this.collOggettoBus.Find(
                               delegate (ClsBusOggetti x) { return x.Codice == key_CodOggettoBus; });

                if (wobj != null && wobj.TabellaGestionale != string.Empty)
                {
                    e.Row.Cells["TabellaGestionale"].Value = wobj.TabellaGestionale;

                }
            }
            catch
            { }

        }

        /// <summary>
        /// Escape on a current header row goes to Cancel, which asks before restoring the captured
        /// values when the row is dirty.
        /// </summary>
        private void grdTesta_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (this.grdTesta.CurrentRow != null && e.KeyData == Keys.Escape)
            {
                Cancel();
            }

        }

        /// <summary>
        /// Leaving a header row saves it, whether it is a data row or the new row. Save does
        /// nothing unless the dirty flag is set. The row change goes ahead even when Save returns
        /// false, since e.Cancel is not touched.
        /// </summary>
        private void grdTesta_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            if (e.CurrentRow is GridViewDataRowInfo || e.CurrentRow is GridViewNewRowInfo)
            {
                this.Save();
            }
        }

        /// <summary>
        /// Starts a fresh capture dictionary for the new current row and then rebuilds the detail
        /// grid. LoadGridCorpo also runs when there is no current row, and it then leaves the
        /// detail grid empty and without columns.
        /// </summary>
        private void grdTesta_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if(e.CurrentRow != null)
            {
                initialValuesGridView = new Dictionary<int, object>();
            }
            this.LoadGridCorpo();
        }

        /// <summary>
        /// Runs after the user commits the new header row. It persists the row only when the dirty
        /// flag is set, which this read may first set through Validate. The copy made by
        /// SetOggetto_TESTA_ByGrid, not the bound item, is validated and passed to Insert, and the
        /// copy is marked IsNew when the row had no company yet.
        /// </summary>
        private void grdTesta_UserAddedRow(object sender, GridViewRowEventArgs e)
        {
            if (IsStateListChanged == true)
            {
                GridViewRowInfo row = e.Row;
                if (row != null && row.DataBoundItem != null)
                {
                    ClsDIFF_LinkOggettiCategorie newObject = row.DataBoundItem as ClsDIFF_LinkOggettiCategorie;
                    if (newObject != null)
                    {
                        newObject = this.SetOggetto_TESTA_ByGrid(newObject);
                        if (newObject.ValidaDati(this.OggettoBus.AmmetteTipoDoc) == false)
                            return;

                        this.Insert(newObject);
                    }
                }
            }
        }

        /// <summary>
        /// Asks Yes/No before a new header row is committed. No cancels the add and discards the
        /// new row through GridViewCancelEdit.
        /// </summary>
        private void grdTesta_UserAddingRow(object sender, GridViewRowCancelEventArgs e)
        {
            if(ClsMessaggioCustom.show(enumErrore.COMUNE_STD_INS_RIGA,MessageBoxButtonsBF.YesNo)==DialogResultBF.No)
            {
                e.Cancel = true;
                GridViewCancelEdit();
            }
        }

        /// <summary>
        /// The grid's own delete is replaced by Delete, which asks for confirmation, deletes in the
        /// store and removes the rows itself. e.Cancel stops the grid from removing the row a
        /// second time.
        /// </summary>
        private void grdTesta_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
        {
            Delete();
            e.Cancel = true;
        }

        /// <summary>
        /// Category, register and series are locked once the header row has detail rows, because
        /// LoadGridCorpo looks up those detail rows by these values together with company, object
        /// and type.
        /// </summary>
        private void grdTesta_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Row.DataBoundItem is ClsDIFF_LinkOggettiCategorie)
            {
                if (e.Column.Name == "CodCategoria" || e.Column.Name == "Registro" || e.Column.Name == "Serie")
                {
                    if (this.grdCorpo.RowCount > 0)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

            }
        }

        #endregion

        #region CorpoGrid

        /// <summary>
        /// Detail counterpart of grdTesta_CellValidating: the earliest value of each column on the
        /// current detail row is kept for CancelCorpo.
        /// </summary>
        private void grdCorpo_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (grdCorpo.CurrentCell != null)
            {
                int colIndex = e.ColumnIndex;
                object wInitval = e.Row.Cells[colIndex].Value;
                if (initialValuesGridViewCorpo != null && initialValuesGridViewCorpo.ContainsKey(colIndex) == false)
                {
                    initialValuesGridViewCorpo.Add(colIndex, wInitval);
                }
            }
        }

        /// <summary>
        /// Requires a category field (CodiceCampoBed not 0 or null) and a non-blank business field
        /// name. Existing data rows are also checked for a duplicate CodiceCampoBed, which can
        /// remove the row. The new row gets its duplicate check in grdCorpo_UserAddedRow instead.
        /// </summary>
        private void grdCorpo_RowValidating(object sender, RowValidatingEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                GridViewRowInfo Row = e.Row;

                if ((e.Row is GridViewDataRowInfo) || (e.Row is GridViewNewRowInfo && e.Row.IsModified))
                {
                    Row.ErrorText = string.Empty;

                    int idCampoBed = Convert.ToInt32(Row.Cells["CodiceCampoBed"].Value);

                    if (idCampoBed == 0)
                    {
                        Row.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, Row.Cells["CodiceCampoBed"].ColumnInfo.HeaderText);
                        e.Cancel = true;
                        return;
                    }

                    string wCampoBus = (string)Row.Cells["NomeCampoBus"].Value;
                    if (string.IsNullOrEmpty(wCampoBus) || wCampoBus.Trim() == string.Empty)
                    {
                        Row.ErrorText = string.Format(MSG_ROWVALIDATING_COLUMN_NAME, Row.Cells["NomeCampoBus"].ColumnInfo.HeaderText);
                        e.Cancel = true;
                        return;
                    }


                    if (e.Row is GridViewDataRowInfo)
                    {


                        // ValidaRigaCorpo returns false after removing a duplicate row, and
                        // cancelling validation then stops the row change.
                        e.Cancel = !ValidaRigaCorpo(Row);
                    }
                }

                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.MSGBOX, "grdCorpo_RowValidating");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void grdCorpo_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
        }

        /// <summary>
        /// Escape on a current detail row goes to CancelCorpo.
        /// </summary>
        private void grdCorpo_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (this.grdCorpo.CurrentRow != null && e.KeyData == Keys.Escape)
            {
                CancelCorpo();
            }

        }

        /// <summary>
        /// Leaving a detail row saves it through SaveCorpo, which acts only when the detail dirty
        /// flag is set.
        /// </summary>
        private void grdCorpo_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            if (e.CurrentRow is GridViewDataRowInfo || e.CurrentRow is GridViewNewRowInfo)
            {
                this.SaveCorpo();
            }
        }

        /// <summary>
        /// Each new current detail row gets a fresh dictionary, so CancelCorpo restores only values
        /// captured on that row.
        /// </summary>
        private void grdCorpo_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null)
            {
                initialValuesGridViewCorpo = new Dictionary<int, object>();
            }
        }

        /// <summary>
        /// Persists a committed new detail row only when the detail flag is set and the current
        /// header row is selected. The duplicate check runs first because it may remove the row.
        /// The normalised copy is then checked by ValidaDati and passed to InsertCorpo.
        /// </summary>
        private void grdCorpo_UserAddedRow(object sender, GridViewRowEventArgs e)
        {
            if (this.IsStateListChangedCorpo == true && this.grdTesta.CurrentRow.IsSelected == true)
            {

                GridViewRowInfo row = e.Row;
                if (row != null && row.DataBoundItem != null)
                {
                    clsDIFF_Link_CampiOggetto_CampiCategoria newObject = row.DataBoundItem as clsDIFF_Link_CampiOggetto_CampiCategoria;
                    if (newObject != null)
                    {
                        if (!ValidaRigaCorpo(row))
                            return;

                        newObject = this.SetOggetto_CORPO_ByGrid(newObject);
                        if (newObject.ValidaDati(this.OggettoBus.AmmetteTipoDoc) != true)
                            return;


                        this.InsertCorpo(newObject);
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as the header grid: DeleteCorpo confirms, deletes and removes the rows, and
        /// e.Cancel prevents the grid from removing them again.
        /// </summary>
        private void grdCorpo_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
        {
            this.DeleteCorpo();
            e.Cancel = true;
        }

        /// <summary>
        /// CodiceCampoBed can be chosen only on the new row. Once a mapping exists its category
        /// field is fixed, and that field is the one the duplicate check keys on.
        /// </summary>
        private void grdCorpo_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Row is GridViewDataRowInfo && e.Row.DataBoundItem is clsDIFF_Link_CampiOggetto_CampiCategoria &&
                e.Column.Name == "CodiceCampoBed")
            {
                e.Cancel = true;
                return;
            }
        }
        #endregion

        #endregion

        #region Gestione Controlli

        #region LoadComboAziende

        /// <summary>
        /// Fills the company combo from ClsBusConnessioni.GetAllCollection(false) and preselects
        /// ClsFramework.AziendaBusiness. With no connections it disables the combo, posts a
        /// status-bar message and returns false.
        /// </summary>
        private bool LoadComboAziende()
        {
            try
            {
                ClsBusConnessioni wObj;
                ClsBusConnessioni.BUS_Connessioni_Collection wColl;

                wObj = new ClsBusConnessioni();
                wObj.senderPerGestore = this;

                wColl = wObj.GetAllCollection(false);
                if (wColl.Count == 0)
                {
                    cmbAziendeBusiness.Enabled = false;
                    ClsException.GestException(enumErrore.LINKDIFF_ERR_CONNESSIONE_NOT_FOUND, enumErrorType.STATUSBAR);
                    return false;
                }

                cmbAziendeBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendeBusiness.ValueMember = "AziendaBusiness";
                cmbAziendeBusiness.DataSource = wColl;
                this.cmbAziendeBusiness.DropDownListElement.Focus();

                cmbAziendeBusiness.SelectedValue = ClsFramework.AziendaBusiness;

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "LoadComboAziende");

                return false;
            }
        }

        #endregion

        #region LoadComboOggetti

        /// <summary>
        /// Clears the object combo's DataSource before reloading it from
        /// ClsBusOggetti.GetAllFl_Diff(true), so the combo never shows a stale list. On an empty
        /// result it disables the company combo, clears the table label, posts a status message and
        /// returns false.
        /// </summary>
        private bool LoadComboOggetti()
        {
            try
            {
                cmbOggettiBusiness.DataSource = null;
                this.collOggettoBus = ClsBusOggetti.GetAllFl_Diff(true);
                if (collOggettoBus.Count == 0)
                {
                    cmbAziendeBusiness.Enabled = false;
                    lblNomeTabella.Text = "";
                    ClsException.GestException(enumErrore.LINKDIFF_ERR_OGGETTI_NOT_FOUND, enumErrorType.STATUSBAR);
                    return false;
                }

                cmbOggettiBusiness.DisplayMember = "Descrizione";
                cmbOggettiBusiness.ValueMember = "Codice";
                cmbOggettiBusiness.DataSource = collOggettoBus;

                // The label gets the table of the first object, which matches the item the combo
                // shows first after binding. It is then hidden, and only its text is used later.
                lblNomeTabella.Text = collOggettoBus[0].TabellaGestionale.ToString();
                lblNomeTabella.Visible = false;

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "LoadComboOggetti");

                return false;
            }
        }

        #endregion

        #endregion

        #region Funzioni e Procedure
        /// <summary>
        /// Sets the localised texts through GetMsg, creates the worker, turns on AllowNew,
        /// configures both grids and subscribes every grid and binding handler. Each call
        /// subscribes these handlers again, so a second call would make each of them run twice.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Text = GetMsg("B53DA18E-5189-4721-9221-664008FD8C7A"); // Associazione Categorie con Tabelle del gestionale

                btnAggiornaDatiCategoriaConDatiGest.Text = GetMsg("B59D62D4-4072-43DC-8601-23D0EF75693E");
                btnDuplicaAssociazCategorieOggetti.Text = GetMsg("86B1334A-444D-4C6F-931F-652A5D4AC6AE");
                btnDuplicaImpostazTuttiOggettiTraAziende.Text = GetMsg("E5E5EF5D-BB5D-4B81-AE63-D982689E129A");
                btnDuplicaAssociazioniOggettiTraAziende.Text = GetMsg("5B03CF36-9075-40E2-8560-59CE0F815D3D");

                radLabel1.Text = GetMsg("2D167FD9-3756-45BC-B3E1-50A6E483C291");
                radLabel2.Text = GetMsg("48C50D0E-3889-49AC-948F-B5D58FA00504");
                radLabel3.Text = GetMsg("BFE098CB-BDFC-47AD-9A55-8BEA912FA24B");

                // The validation message is loaded once here and then formatted with a column
                // header in both RowValidating handlers.
                MSG_ROWVALIDATING_COLUMN_NAME = GetMsg("4951AF0F-23BB-4E4E-B7B0-C0777FB63C04");
                #region Background
                // DoWork and RunWorkerCompleted are attached before any call to UpdateStatusBar
                // can start the worker.
                BackgroundWorker1 = new BackgroundWorker();
                BackgroundWorker1.WorkerSupportsCancellation = true;
                BackgroundWorker1.DoWork += BackgroundWorker1_DoWork;
                BackgroundWorker1.RunWorkerCompleted += BackgroundWorker1_RunWorkerCompleted;
                #endregion

                #region Binding

                #region TestaGrid

                // Without AllowNew the BindingSource could not create items for the grid's new
                // row, and user adds would fail.
                bindingSource.AllowNew = true;

                #endregion

                #region CorpoGrid

                bindingSourceCorpo.AllowNew = true;



                #endregion
                #endregion

                #region GridView

                #region Testa

                this.grdTesta.EnableGrouping = true;
                grdTesta.ShowGroupedColumns = true;

                this.grdTesta.ShowCellErrors = true;
                this.grdTesta.ShowRowErrors = true;
                this.grdTesta.MultiSelect = false;
                this.grdTesta.AllowDeleteRow = true; //** Default == true

                // Columns come only from LoadGridTesta, so the grid shows nothing but the columns
                // built there, with their combo lists.
                this.grdTesta.MasterTemplate.AutoGenerateColumns = false;
                // After an add, the new row becomes selected, which grdCorpo_UserAddedRow and
                // btnNuovaRiga_Click check through grdTesta.CurrentRow.IsSelected.
                this.grdTesta.MasterTemplate.SelectLastAddedRow = true;

                #region Event bindingSource
                // Every item change, add or delete in the header list marks the header as dirty.
                this.bindingSource.ListChanged += new ListChangedEventHandler(this.BindingSource_ListChanged);
                #endregion

                #region Event GridView

                this.grdTesta.CellValidating += new CellValidatingEventHandler(grdTesta_CellValidating);
                this.grdTesta.RowValidating += new RowValidatingEventHandler(grdTesta_RowValidating);

                this.grdTesta.DefaultValuesNeeded += new GridViewRowEventHandler(grdTesta_DefaultValuesNeeded);
                grdTesta.PreviewKeyDown += new PreviewKeyDownEventHandler(grdTesta_PreviewKeyDown);

                this.grdTesta.UserAddedRow += new GridViewRowEventHandler(grdTesta_UserAddedRow);
                this.grdTesta.UserAddingRow += new GridViewRowCancelEventHandler(grdTesta_UserAddingRow);
                this.grdTesta.UserDeletingRow += new GridViewRowCancelEventHandler(grdTesta_UserDeletingRow);

                // CurrentRowChanging saves the row being left before CurrentRowChanged reloads the
                // detail grid for the new one.
                this.grdTesta.CurrentRowChanging += new CurrentRowChangingEventHandler(grdTesta_CurrentRowChanging);
                this.grdTesta.CurrentRowChanged += new CurrentRowChangedEventHandler(grdTesta_CurrentRowChanged);

                this.grdTesta.CellBeginEdit += new GridViewCellCancelEventHandler(grdTesta_CellBeginEdit);

                #endregion
                #endregion

                #region Corpo

                this.grdCorpo.EnableGrouping = true;
                grdCorpo.ShowGroupedColumns = true;

                this.grdCorpo.ShowCellErrors = true;
                this.grdCorpo.ShowRowErrors = true;
                // Multi-select lets DeleteCorpo remove several mappings behind one confirmation,
                // which shows the count.
                this.grdCorpo.MultiSelect = true;
                this.grdCorpo.AllowDeleteRow = true;

                this.grdCorpo.MasterTemplate.AutoGenerateColumns = false;

                #region Event bindingSource
                // Every item change, add or delete in the detail list marks the detail as dirty.
                this.bindingSourceCorpo.ListChanged += new ListChangedEventHandler(this.BindingSourceDetail_ListChanged);
                #endregion

                #region Event GridView
                this.grdCorpo.CellValidating += new CellValidatingEventHandler(grdCorpo_CellValidating);
                this.grdCorpo.RowValidating += new RowValidatingEventHandler(grdCorpo_RowValidating);

                this.grdCorpo.DefaultValuesNeeded += new GridViewRowEventHandler(grdCorpo_DefaultValuesNeeded);
                grdCorpo.PreviewKeyDown += new PreviewKeyDownEventHandler(grdCorpo_PreviewKeyDown);

                this.grdCorpo.UserAddedRow += new GridViewRowEventHandler(grdCorpo_UserAddedRow);
                this.grdCorpo.UserDeletingRow += new GridViewRowCancelEventHandler(grdCorpo_UserDeletingRow);

                this.grdCorpo.CurrentRowChanging += new CurrentRowChangingEventHandler(grdCorpo_CurrentRowChanging);
                this.grdCorpo.CurrentRowChanged += new CurrentRowChangedEventHandler(grdCorpo_CurrentRowChanged);

                this.grdCorpo.CellBeginEdit += new GridViewCellCancelEventHandler(grdCorpo_CellBeginEdit);

                #endregion

                #endregion
                #endregion
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "InitializeDesignComponent");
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
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Called after each successful insert, save or delete. The IsBusy test matters because
        /// RunWorkerAsync throws InvalidOperationException when the worker is already running.
        /// </summary>
        private void UpdateStatusBar()
        {
            // The worker clears the status bar's items after the change.
            if (!BackgroundWorker1.IsBusy)
                BackgroundWorker1.RunWorkerAsync();
        }

        private void DeleteItemStatusBar(int count)
        {
        }
        #region BindingEvent

        /// <summary>
        /// NewIndex below zero, as with a list reset, is ignored. Only ItemChanged, ItemAdded and
        /// ItemDeleted set the header flag; moves and descriptor changes do not. The
        /// non-short-circuit | on three bools gives the same result as ||.
        /// </summary>
        private void BindingSource_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.NewIndex < 0) return;

            if (e.ListChangedType == ListChangedType.ItemChanged |
                e.ListChangedType == ListChangedType.ItemAdded |
                e.ListChangedType == ListChangedType.ItemDeleted)
            {
                IsStateListChanged = true;
            }
        }

        /// <summary>
        /// Detail version of BindingSource_ListChanged, with the same filtering, setting the detail
        /// flag.
        /// </summary>
        private void BindingSourceDetail_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.NewIndex < 0) return;

            if (e.ListChangedType == ListChangedType.ItemChanged |
                e.ListChangedType == ListChangedType.ItemAdded |
                e.ListChangedType == ListChangedType.ItemDeleted)
            {
                IsStateListChangedCorpo = true;
            }
        }

        #endregion

        #endregion

        #region Metodi Carica Combo

        /// <summary>
        /// A company change rebuilds the header columns too, since the table list and, for
        /// PRIMA_NOTA, the type list are fetched per company.
        /// </summary>
        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if(bAttivaSelectIndexCombo == true)
            {
                this.LoadGridTesta(true);
            }
            

        }

        /// <summary>
        /// The reload waits on bAttivaSelectIndexCombo, but the table label is refreshed through
        /// ClsBusOggetti.GetByPK on every change, also during Load.
        /// </summary>
        private void cmbOggettiBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bAttivaSelectIndexCombo == true)
            {
                this.LoadGridTesta(true);
            }
            if (cmbOggettiBusiness.SelectedValue != null)
            {
               ClsBusOggetti wBusOggetto = ClsBusOggetti.GetByPK(cmbOggettiBusiness.SelectedValue);

                if (wBusOggetto != null)
                {
                    lblNomeTabella.Text = wBusOggetto.TabellaGestionale.ToString();
                }
            }
            

        }

        #endregion

        #region Stati GRID

        #region Testa

        /// <summary>
        /// Undoes a header edit in steps: the cell edit, then the row error text, then the pending
        /// new row if it is current. Last, bindingSource.CancelEdit discards an item that was added
        /// but not yet committed.
        /// </summary>
        private void GridViewCancelEdit()
        {
            this.grdTesta.CancelEdit();
            if (this.grdTesta.CurrentRow != null)
            {
                this.grdTesta.CurrentRow.ErrorText = string.Empty;
            }
            if (this.grdTesta.MasterView.TableAddNewRow.IsCurrent)
            {
                this.grdTesta.MasterView.TableAddNewRow.CancelAddNewRow();
            }
            this.bindingSource.CancelEdit();
        }

        /// <summary>
        /// Validate first so the active editor commits its value, then end the grid edit, then
        /// commit the item on the BindingSource. That commit raises ListChanged and so sets the
        /// dirty flag.
        /// </summary>
        private void GridViewEndEdit()
        {
            this.Validate();
            this.grdTesta.EndEdit();
            this.bindingSource.EndEdit();
        }

        /// <summary>
        /// Moves to the grid's new row and opens the category cell for editing, but only when the
        /// header has no unsaved changes; otherwise nothing happens.
        /// </summary>
        private void GridViewAddNewRow()
        {
            if (this.IsStateListChanged == false)
            {
                this.grdTesta.CurrentRow = this.grdTesta.MasterView.TableAddNewRow;
                this.grdTesta.CurrentRow.Cells["CodCategoria"].BeginEdit();
            }
        }

        #endregion

        #region Corpo

        /// <summary>
        /// Detail version of GridViewCancelEdit, with the same order of steps on grdCorpo and
        /// bindingSourceCorpo.
        /// </summary>
        private void GridViewCancelEditCorpo()
        {
            this.grdCorpo.CancelEdit();
            if (this.grdCorpo.CurrentRow != null)
            {
                this.grdCorpo.CurrentRow.ErrorText = string.Empty;
            }
            if (this.grdCorpo.MasterView.TableAddNewRow.IsCurrent)
            {
                this.grdCorpo.MasterView.TableAddNewRow.CancelAddNewRow();
            }
            this.bindingSourceCorpo.CancelEdit();
        }

        /// <summary>
        /// Detail version of GridViewEndEdit: validate, end the grid edit, then commit on
        /// bindingSourceCorpo.
        /// </summary>
        private void GridViewEndEditCorpo()
        {
            this.Validate();
            this.grdCorpo.EndEdit();
            this.bindingSourceCorpo.EndEdit();
        }

        /// <summary>
        /// Opens CodiceCampoBed on the detail new row, the only row where that column can be
        /// edited, and only when the detail has no unsaved changes.
        /// </summary>
        private void GridViewAddNewRowCorpo()
        {
            if (this.IsStateListChangedCorpo == false)
            {
                this.grdCorpo.CurrentRow = this.grdCorpo.MasterView.TableAddNewRow;
                this.grdCorpo.CurrentRow.Cells["CodiceCampoBed"].BeginEdit();
            }
        }

        #endregion

        #endregion

        #region LoadGrid

        /// <summary>
        /// Returns at once unless both combos have a selection. With loadColumns true it unbinds
        /// the grid and rebuilds the columns from the selected object's flags and the company's
        /// lookups. With false it keeps the current columns and their combo lists and only rebinds
        /// the data. Either way it ends by reloading the detail grid.
        /// </summary>
        private void LoadGridTesta(bool loadColumns)
        {
            try
            {
                if (cmbAziendeBusiness.SelectedValue == null) return;
                if (cmbOggettiBusiness.SelectedValue == null) return;

                string key_CodAziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                string key_CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();

                // The header rows are fetched for the selected company and object on every call,
                // so any edit not yet saved in the old list is dropped with it.
                this.collLinkCategoria = LinkCategoria.GetByAziendaBusCodOggetto(cmbAziendeBusiness.SelectedItem.ToString(), key_CodOggettoBus);

                #region Column
                if (loadColumns == true)
                {
                    bindingSource.DataSource = null;
                    this.grdTesta.DataSource = null;
                    grdTesta.Columns.Clear();

                    GridViewTextBoxColumn AziendaBusiness = new GridViewTextBoxColumn("AziendaBusiness");
                    AziendaBusiness.IsVisible = false;
                    grdTesta.MasterTemplate.Columns.Add(AziendaBusiness);

                    GridViewTextBoxColumn CodOggetto = new GridViewTextBoxColumn("CodOggetto");
                    CodOggetto.IsVisible = false;
                    grdTesta.MasterTemplate.Columns.Add(CodOggetto);

                    GridViewComboBoxColumn CodCategoria = new GridViewComboBoxColumn("CodCategoria");
                    CodCategoria.HeaderText = "Categoria";
                    CodCategoria.Width = 150;
                    CodCategoria.FieldName = "CodCategoria";
                    CodCategoria.ValueMember = "codice";
                    CodCategoria.DisplayMember = "Descrizione";
                    CodCategoria.DataSource = TestaCategoria.GetAllCollection();
                    grdTesta.Columns.Add(CodCategoria);


                    // OggettoBus is refreshed here only when the columns are rebuilt;
                    // LoadGridCorpo looks it up again on its own.
                    this.OggettoBus = this.collOggettoBus.Find(
                                delegate (ClsBusOggetti x) { return x.Codice == key_CodOggettoBus; });


                    GridViewComboBoxColumn TipologiaOggetto = new GridViewComboBoxColumn("TipologiaOggetto");
                    TipologiaOggetto.HeaderText = "Tipologia Oggetto";
                    TipologiaOggetto.FieldName = "TipologiaOggetto";
                    TipologiaOggetto.Width = 150;

                    // When the code is not found, the type, series and register columns keep their
                    // default visibility.
                    if (this.OggettoBus != null)
                    {
                        TipologiaOggetto.IsVisible = this.OggettoBus.AmmetteTipoDoc;
                    }

                    // For the object code "PRIMA_NOTA" the type list comes from ClsTabcauc for the
                    // company; any other object uses its internal codes from
                    // ClsBus_CodificaInternaOggetti.
                    if (key_CodOggettoBus == "PRIMA_NOTA")
                    {
                        TipologiaOggetto.ValueMember = "tb_codcauc";
                        TipologiaOggetto.DisplayMember = "tb_descauc";
                        TipologiaOggetto.DataSource = ClsTabcauc.GetListTabCauc(key_CodAziendaBusiness);
                    }
                    else
                    {
                        TipologiaOggetto.ValueMember = "TipologiaOggetto";
                        TipologiaOggetto.DisplayMember = "DescrizioneEstesa";
                        TipologiaOggetto.DataSource = ClsBus_CodificaInternaOggetti.GetByCodOggetto(key_CodOggettoBus);
                    }

                    grdTesta.MasterTemplate.Columns.Add(TipologiaOggetto);

                    GridViewTextBoxColumn Serie = new GridViewTextBoxColumn("Serie");

                    if (this.OggettoBus != null)
                    {
                        Serie.IsVisible = this.OggettoBus.AmmetteSerie;
                    }

                    grdTesta.MasterTemplate.Columns.Add(Serie);


                    GridViewTextBoxColumn Registro = new GridViewTextBoxColumn("Registro");
                    if (this.OggettoBus != null)
                    {
                        Registro.IsVisible = this.OggettoBus.AmmetteRegistro;
                    }
                    grdTesta.MasterTemplate.Columns.Add(Registro);

                    ClsFiltro clsFiltro = new ClsFiltro();
                    GridViewComboBoxColumn TabellaGestionale = new GridViewComboBoxColumn("TabellaGestionale");
                    TabellaGestionale.HeaderText = "Tab. Gestionale";
                    TabellaGestionale.FieldName = "TabellaGestionale";
                    TabellaGestionale.ValueMember = "Codice";
                    TabellaGestionale.DisplayMember = "Codice";
                    TabellaGestionale.AutoCompleteMode = AutoCompleteMode.Append;
                    TabellaGestionale.Width = 150;
                    // The table choices are the company's tables from ClsFiltro.GetAllTables;
                    // grdTesta_DefaultValuesNeeded pre-fills this column on new rows.
                    TabellaGestionale.DataSource = clsFiltro.GetAllTables(key_CodAziendaBusiness, true);
                    grdTesta.Columns.Add(TabellaGestionale);
                }
                #endregion

                // The same collection instance is kept in both fields and bound through
                // bindingSource, so grid edits land in collLinkCategoria.
                this.ListLinkOggettiCategorie = this.collLinkCategoria;
                bindingSource.DataSource = ListLinkOggettiCategorie;
                grdTesta.DataSource = bindingSource;


                ClsUtilityTelerik.ImpostaLarghezza(grdTesta);

                // The header current row may now be a different row, so the detail grid is rebuilt
                // from it.
                this.LoadGridCorpo();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "LoadGridTesta");
            }
        }

        /// <summary>
        /// Always unbinds and clears the detail grid first, so without a current header row the
        /// detail grid stays empty. Otherwise it adds hidden key columns, a combo of the category's
        /// fields and a combo of the business table's columns, then binds the mappings found by the
        /// six header keys.
        /// </summary>
        private void LoadGridCorpo()
        {
            try
            {
                bindingSourceCorpo.DataSource = null;
                grdCorpo.DataSource = null;

                grdCorpo.Columns.Clear();

                var rowTesta = this.grdTesta.CurrentRow?.DataBoundItem as ClsDIFF_LinkOggettiCategorie;

                ClsDIFF_LinkOggettiCategorie wRowTesta = this.SetOggetto_TESTA_ByGrid(rowTesta);

                if (wRowTesta != null)
                {
                    // SetOggetto_TESTA_ByGrid leaves CodCategoria null when the row has none, and
                    // the lookups below receive 0 instead.
                    if (wRowTesta.CodCategoria == null)
                    {
                        wRowTesta.CodCategoria = 0;
                    }

                    GridViewTextBoxColumn AziendaBusiness = new GridViewTextBoxColumn("AziendaBusiness");
                    AziendaBusiness.IsVisible = false;
                    grdCorpo.Columns.Add(AziendaBusiness);

                    GridViewTextBoxColumn CodOggetto = new GridViewTextBoxColumn("CodOggetto");
                    CodOggetto.IsVisible = false;
                    grdCorpo.Columns.Add(CodOggetto);

                    GridViewTextBoxColumn CodCategoria = new GridViewTextBoxColumn("CodCategoria");
                    CodCategoria.IsVisible = false;
                    grdCorpo.Columns.Add(CodCategoria);

                    GridViewTextBoxColumn TipologiaOggetto = new GridViewTextBoxColumn("TipologiaOggetto");
                    TipologiaOggetto.IsVisible = false;
                    grdCorpo.Columns.Add(TipologiaOggetto);

                    GridViewTextBoxColumn Serie = new GridViewTextBoxColumn("Serie");
                    Serie.IsVisible = false;
                    grdCorpo.Columns.Add(Serie);

                    GridViewTextBoxColumn Registro = new GridViewTextBoxColumn("Registro");
                    Registro.IsVisible = false;
                    grdCorpo.Columns.Add(Registro);

                    GridViewComboBoxColumn CodiceCampoBed = new GridViewComboBoxColumn("CodiceCampoBed");
                    CodiceCampoBed.HeaderText = "Campo Categoria";
                    CodiceCampoBed.FieldName = "CodiceCampoBed";
                    CodiceCampoBed.ValueMember = "NumCampo";
                    CodiceCampoBed.DisplayMember = "Descrizione";
                    CodiceCampoBed.AutoCompleteMode = AutoCompleteMode.Suggest;
                    CodiceCampoBed.Width = 150;
                    // The field list comes from CorpoCategoria.GetByCodiceAllAssociabili for the
                    // header's category, displayed by Descrizione and stored as NumCampo.
                    CodiceCampoBed.DataSource = CorpoCategoria.GetByCodiceAllAssociabili(wRowTesta.CodCategoria, "Descrizione", (List<int>)null, true);
                    grdCorpo.Columns.Add(CodiceCampoBed);


                    ClsFiltro clsFiltro = new ClsFiltro();
                    GridViewComboBoxColumn NomeCampoBus = new GridViewComboBoxColumn("NomeCampoBus");
                    NomeCampoBus.HeaderText = "Campo Business";
                    NomeCampoBus.FieldName = "NomeCampoBus";
                    NomeCampoBus.ValueMember = "Codice";
                    NomeCampoBus.DisplayMember = "Codice";
                    NomeCampoBus.AutoCompleteMode = AutoCompleteMode.Suggest;
                    NomeCampoBus.Width = 200;

                    string wTableName = "";


                    string key_CodOggettoBus = this.cmbOggettiBusiness.SelectedValue.ToString();
                    this.OggettoBus = this.collOggettoBus.Find(delegate (ClsBusOggetti x) { return x.Codice == key_CodOggettoBus; });
                    // The table for the column list is chosen by precedence. The object's table is
                    // the default, and a non-empty TabellaGestionale on the header row overrides
                    // it: for an object table T1 and a row table T2, T2 is used; with the row's
                    // value empty, T1 is used.
                    if (this.OggettoBus.TabellaGestionale != string.Empty)
                    {
                        wTableName = this.OggettoBus.TabellaGestionale;
                    }
                    if (wRowTesta.TabellaGestionale != string.Empty)
                    {
                        wTableName = wRowTesta.TabellaGestionale;
                    }

                    NomeCampoBus.DataSource = clsFiltro.GetAllCololumns(this.cmbAziendeBusiness.SelectedValue.ToString(), wTableName);
                    grdCorpo.Columns.Add(NomeCampoBus);

                    // Detail rows are looked up by company, object, type, category, series and
                    // register of the header row. This is why grdTesta_CellBeginEdit locks
                    // category, register and series once detail rows exist.
                    clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection CollLinkData =
                        clsDIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(wRowTesta.AziendaBusiness, 
                                                                                                    wRowTesta.CodOggetto,
                                                                                                    wRowTesta.TipologiaOggetto,
                                                                                                    wRowTesta.CodCategoria,
                                                                                                    wRowTesta.Serie,
                                                                                                    wRowTesta.Registro);
                    bindingSourceCorpo.DataSource = CollLinkData;
                    grdCorpo.DataSource = bindingSourceCorpo;

                    ClsUtilityTelerik.ImpostaLarghezza(grdCorpo);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "LoadGridCorpo");
            }
        }
        #endregion

        #region Set Oggetti

        #region Testa

        /// <summary>
        /// Viene creato un oggetto di testa di tipo bus e viene associato all'oggetto testa della grid
        /// </summary>
        /// <param name="oggettoLinkCategorie"></param>
        /// <returns></returns>
        private ClsDIFF_LinkOggettiCategorie SetOggetto_TESTA_ByGrid(ClsDIFF_LinkOggettiCategorie oggettoLinkCategorie)
        {
            // Copies the bound header item into a new ClsDIFF_LinkOggettiCategorie with defaults,
            // and returns null for a null input. A missing company comes from the combo and marks
            // the copy IsNew. A missing object code comes from the combo and is also written back
            // into the bound item. Register and series default to "*", and type and table to
            // empty; each is copied only when its column exists and the value is not null. On an
            // exception the partly filled copy is returned.
            ClsDIFF_LinkOggettiCategorie wOggettoTESTA = new ClsDIFF_LinkOggettiCategorie(this);
            try
            {
                if (oggettoLinkCategorie == null) return null;


                // These defaults are overwritten field by field below. For example, an item with
                // company null, object null, series "A", register null and category 7 yields the
                // combo company with IsNew set, the combo object, series "A", register "*" and
                // category 7.
                wOggettoTESTA.AziendaBusiness = string.Empty;
                wOggettoTESTA.CodOggetto = string.Empty;
                wOggettoTESTA.Registro = "*";
                wOggettoTESTA.Serie = "*";
                wOggettoTESTA.CodCategoria = 0;
                wOggettoTESTA.TipologiaOggetto = string.Empty;
                wOggettoTESTA.TabellaGestionale = string.Empty;

                if (oggettoLinkCategorie.AziendaBusiness != null)
                {
                    wOggettoTESTA.AziendaBusiness = oggettoLinkCategorie.AziendaBusiness;
                }
                else
                {
                    wOggettoTESTA.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                    wOggettoTESTA.IsNew = true;
                }

                if (oggettoLinkCategorie.CodOggetto != null)
                {
                    wOggettoTESTA.CodOggetto = oggettoLinkCategorie.CodOggetto;
                }
                else
                {
                    wOggettoTESTA.CodOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();
                    // This is the only field the method writes back into the grid's bound item;
                    // every other value is set on the copy alone.
                    oggettoLinkCategorie.CodOggetto = wOggettoTESTA.CodOggetto;
                }

                wOggettoTESTA.Registro = "*";

                // The Columns.Contains checks keep the "*" and empty defaults when LoadGridTesta
                // has not built these columns.
                if (this.grdTesta.MasterTemplate.Columns.Contains("Registro") && oggettoLinkCategorie.Registro != null)
                {
                    wOggettoTESTA.Registro = oggettoLinkCategorie.Registro;
                }

                wOggettoTESTA.Serie = "*";

                if (this.grdTesta.MasterTemplate.Columns.Contains("Serie") && oggettoLinkCategorie.Serie != null)
                {
                    wOggettoTESTA.Serie = oggettoLinkCategorie.Serie;
                }

                // CodCategoria stays null when the item has none. Callers such as LoadGridCorpo
                // replace that null with 0.
                wOggettoTESTA.CodCategoria = null;
                if (oggettoLinkCategorie.CodCategoria != null)
                {
                    wOggettoTESTA.CodCategoria = Convert.ToInt32(oggettoLinkCategorie.CodCategoria);
                }

                wOggettoTESTA.TipologiaOggetto = string.Empty;

                if (this.grdTesta.MasterTemplate.Columns.Contains("TipologiaOggetto") && oggettoLinkCategorie.TipologiaOggetto != null)
                {
                    wOggettoTESTA.TipologiaOggetto = oggettoLinkCategorie.TipologiaOggetto;
                }

                wOggettoTESTA.TabellaGestionale = string.Empty;
                if (this.grdTesta.MasterTemplate.Columns.Contains("TabellaGestionale") && oggettoLinkCategorie.TabellaGestionale != null)
                {
                    wOggettoTESTA.TabellaGestionale = oggettoLinkCategorie.TabellaGestionale;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.MSGBOX, "SetOggetto_TESTA_ByGrid");
                return wOggettoTESTA;
            }

            return wOggettoTESTA;
        }
        #endregion

        #region Corpo
        /// <summary>
        /// Viene creato un oggetto di corpo di tipo bus e viene associato all'oggetto corpo della grid
        /// </summary>
        /// <param name="oggettoLinkCampiCategoria"></param>
        /// <returns></returns>
        private clsDIFF_Link_CampiOggetto_CampiCategoria SetOggetto_CORPO_ByGrid(clsDIFF_Link_CampiOggetto_CampiCategoria oggettoLinkCampiCategoria)
        {
            // Copies a bound detail item into a new mapping object, and returns null for a null
            // input. Missing company or object values come from the combos and mark the copy
            // IsNew. Missing category, type and series come from the current header row's cells.
            // Register falls back to "*" without looking at the header. Filling these from the
            // header needs grdTesta to have a current row.
            if (oggettoLinkCampiCategoria == null) return null;

            clsDIFF_Link_CampiOggetto_CampiCategoria wOggettoCORPO = new clsDIFF_Link_CampiOggetto_CampiCategoria();
            try
            {
                wOggettoCORPO.AziendaBusiness = string.Empty;

                if (oggettoLinkCampiCategoria.AziendaBusiness != null)
                {
                    wOggettoCORPO.AziendaBusiness = oggettoLinkCampiCategoria.AziendaBusiness;
                }
                else
                {
                    wOggettoCORPO.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                    wOggettoCORPO.IsNew = true;
                }


                wOggettoCORPO.CodOggetto = string.Empty;

                if (oggettoLinkCampiCategoria.CodOggetto != null)
                {
                    wOggettoCORPO.CodOggetto = oggettoLinkCampiCategoria.CodOggetto;
                }
                else
                {
                    wOggettoCORPO.CodOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();
                    wOggettoCORPO.IsNew = true;
                }

                // A CodiceCampoBed of 0 stays 0 on the copy, which the detail RowValidating check
                // then rejects.
                wOggettoCORPO.CodiceCampoBed = 0;
                if (oggettoLinkCampiCategoria.CodiceCampoBed != 0)
                {
                    wOggettoCORPO.CodiceCampoBed = oggettoLinkCampiCategoria.CodiceCampoBed;
                }

                wOggettoCORPO.NomeCampoBus = null;
                if (oggettoLinkCampiCategoria.NomeCampoBus != null)
                {
                    wOggettoCORPO.NomeCampoBus = oggettoLinkCampiCategoria.NomeCampoBus;
                }


                wOggettoCORPO.CodCategoria = null;
                if (oggettoLinkCampiCategoria.CodCategoria != null)
                {
                    wOggettoCORPO.CodCategoria = Convert.ToInt32(oggettoLinkCampiCategoria.CodCategoria);
                }
                else if (this.grdTesta.CurrentRow.Cells["CodCategoria"].Value != null)
                {
                    // int.TryParse sets the out value to 0 when parsing fails, so the header cell
                    // "12" gives 12 and "abc" gives 0. That is why the unconditional assignment
                    // after the if still gives a defined category.
                    int wCodCategoria;
                    if (int.TryParse(this.grdTesta.CurrentRow.Cells["CodCategoria"].Value.ToString(), out wCodCategoria))
                    {
                        wOggettoCORPO.CodCategoria = wCodCategoria;
                    }
                    wOggettoCORPO.CodCategoria = wCodCategoria;
                }
                else
                {
                    wOggettoCORPO.CodCategoria = 0;
                }

                wOggettoCORPO.TipologiaOggetto = string.Empty;

                if (oggettoLinkCampiCategoria.TipologiaOggetto != null)
                {
                    wOggettoCORPO.TipologiaOggetto = oggettoLinkCampiCategoria.TipologiaOggetto;
                }
                else if (this.grdTesta.CurrentRow.Cells["TipologiaOggetto"].Value != null)
                {
                    wOggettoCORPO.TipologiaOggetto = this.grdTesta.CurrentRow.Cells["TipologiaOggetto"].Value.ToString();
                 }

                // Unlike series, a missing register never takes the header row's value; it stays
                // "*".
                wOggettoCORPO.Registro = "*";

                if (oggettoLinkCampiCategoria.Registro != null)
                {
                    wOggettoCORPO.Registro = oggettoLinkCampiCategoria.Registro;
                }
                else
                {
                    wOggettoCORPO.Registro = "*";
                }

                wOggettoCORPO.Serie = "*";

                // Series precedence is the item's own value, then the current header row's Serie
                // cell, then "*".
                if (oggettoLinkCampiCategoria.Serie != null)
                {
                    wOggettoCORPO.Serie = oggettoLinkCampiCategoria.Serie;
                }
                else if (this.grdTesta.CurrentRow.Cells["Serie"].Value != null)
                {
                    wOggettoCORPO.Serie = this.grdTesta.CurrentRow.Cells["Serie"].Value.ToString();
                }

                return wOggettoCORPO;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX_ERROR, "SetOggetto_CORPO_ByGrid");
                return wOggettoCORPO;
            }
        }
        #endregion

        #endregion

        #region Metodi Grid

        #region Testa

        #region Insert
        /// <summary>
        /// Writes only when the header is dirty: the item is inserted, the flag is cleared and the
        /// status worker is started. It returns true also when there was nothing to write, and
        /// false only after an exception.
        /// </summary>
        private bool Insert(ClsDIFF_LinkOggettiCategorie newObject)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (IsStateListChanged == true)
                {
                    if (newObject != null)
                    {
                        newObject.Insert();
                    }

                    IsStateListChanged = false;
                    UpdateStatusBar();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "Insert");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;
        }
        #endregion

        #region Update
        /// <summary>
        /// Commits any pending edit, then updates only the current header row, through its
        /// normalised copy. The flag is cleared even when there is no row to update. It returns
        /// false on a failed ValidaDati or an exception, and true otherwise.
        /// </summary>
        private bool Save()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (IsStateListChanged == true)
                {
                    this.GridViewEndEdit();

                    if (this.grdTesta.RowCount > 0)
                    {
                        if (this.grdTesta.CurrentRow != null)
                        {
                            if (this.grdTesta.CurrentRow.DataBoundItem != null)
                            {
                                ClsDIFF_LinkOggettiCategorie wRow = this.grdTesta.CurrentRow.DataBoundItem as ClsDIFF_LinkOggettiCategorie;

                                if (wRow != null && IsStateListChanged == true)
                                {
                                    wRow = SetOggetto_TESTA_ByGrid(wRow);
                                    // Returning here skips the flag reset, so the row stays dirty
                                    // and the next row change or press of Save tries again.
                                    if (wRow.ValidaDati(OggettoBus.AmmetteTipoDoc) == false)
                                        return false;

                                    wRow.Update();
                                }
                            }
                        }
                    }
                    IsStateListChanged = false;
                    UpdateStatusBar();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "Save");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;
        }
        #endregion

        #region Delete

        /// <summary>
        /// Asks OK/Cancel with the number of selected rows; on OK each row is deleted in the store
        /// and then removed from the grid. The flag is cleared and the worker started even when the
        /// user cancels or nothing is selected.
        /// </summary>
        private void Delete()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.grdTesta != null && this.grdTesta.RowCount > 0 && this.grdTesta.SelectedRows.Count > 0)
                {
                    //AVVISO
                    if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.ERR3113, this.grdTesta.SelectedRows.Count.ToString()) == DialogResultBF.OK)
                    {
                        // prendo il bookmark della riga per effettuare la ricerca dell'elemento da cancellare nella lista
                        GridViewRowInfo[] wArrayGridViewRowInfo = this.grdTesta.SelectedRows.ToArray();

                        // DeferRefresh batches the grid refresh until all selected rows have been
                        // removed.
                        using (this.grdTesta.DeferRefresh())
                        {
                            foreach (GridViewRowInfo rowInfo in wArrayGridViewRowInfo)
                            {
                                ClsDIFF_LinkOggettiCategorie wRow = rowInfo.DataBoundItem as ClsDIFF_LinkOggettiCategorie;
                                if (wRow != null)
                                {
                                    wRow = SetOggetto_TESTA_ByGrid(wRow);
                                    wRow.Delete();
                                    this.grdTesta.Rows.Remove(rowInfo);
                                }
                            }
                        }
                    }
                }


                IsStateListChanged = false;
                UpdateStatusBar();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "Delete");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Cancel
        /// <summary>
        /// Commits the pending edit first, so the dirty flag also counts it. If the row is dirty
        /// and the user confirms, it cancels any open edit, writes the captured first values back
        /// into the current row's cells, clears their errors and resets the flag. A clean row only
        /// gets its open edit cancelled.
        /// </summary>
        private void Cancel()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (this.grdTesta != null && this.grdTesta != null)
                {
                    GridViewEndEdit();

                    if (this.IsStateListChanged == true)
                    {
                        if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.COMUNE_RIPRISTINO) == DialogResultBF.OK)
                        {
                            this.GridViewCancelEdit();

                            foreach (KeyValuePair<int, object> item in initialValuesGridView)
                            {
                                if (this.grdTesta.CurrentRow != null)
                                {
                                    grdTesta.CurrentRow.Cells[item.Key].Value = item.Value;
                                    grdTesta.CurrentRow.Cells[item.Key].ErrorText = string.Empty;

                                }
                            }

                            this.IsStateListChanged = false;

                        }
                    }
                    else
                    {
                        this.GridViewCancelEdit();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "Cancel");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #endregion

        #region Corpo
        #region InsertCorpo

        /// <summary>
        /// Detail version of Insert. It writes only when the detail flag is set, and returns false
        /// only after an exception.
        /// </summary>
        private bool InsertCorpo(clsDIFF_Link_CampiOggetto_CampiCategoria newObject)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.IsStateListChangedCorpo == true)
                {
                    if (newObject != null)
                    {
                        newObject.Insert();
                    }
                    IsStateListChangedCorpo = false;
                    UpdateStatusBar();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "InsertCorpo");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return false;
        }

        #endregion

        #region UpdateCorpo

        /// <summary>
        /// Detail version of Save. It commits the pending edit and updates the current detail row's
        /// copy when ValidaDati passes with the object's AmmetteTipoDoc. A failed check returns
        /// false and leaves the detail flag set.
        /// </summary>
        private bool SaveCorpo()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.IsStateListChangedCorpo == true)
                {
                    this.GridViewEndEditCorpo();

                    if (this.grdCorpo.RowCount > 0)
                    {
                        if (this.grdCorpo.CurrentRow != null)
                        {
                            if (this.grdCorpo.CurrentRow.DataBoundItem != null)
                            {
                                clsDIFF_Link_CampiOggetto_CampiCategoria wRow = this.grdCorpo.CurrentRow.DataBoundItem as clsDIFF_Link_CampiOggetto_CampiCategoria;
                                if (wRow != null && IsStateListChangedCorpo == true)
                                {
                                    wRow = SetOggetto_CORPO_ByGrid(wRow);

                                    if (wRow.ValidaDati(this.OggettoBus.AmmetteTipoDoc) != true)
                                        return false;

                                    wRow.Update();
                                }
                            }
                        }
                    }
                    IsStateListChangedCorpo = false;
                    UpdateStatusBar();
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "SaveCorpo");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return false;
        }

        #endregion

        #region DeleteCorpo

        /// <summary>
        /// Detail version of Delete, without DeferRefresh. Here the flag reset and the worker start
        /// happen only when rows were selected, whether the user confirmed or not.
        /// </summary>
        private void DeleteCorpo()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.grdCorpo != null && this.grdCorpo.RowCount > 0 && this.grdCorpo.SelectedRows.Count > 0)
                {
                    //AVVISO
                    if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.LINKDIFF_ERR_C_REMOVE, this.grdCorpo.SelectedRows.Count.ToString()) == DialogResultBF.OK)
                    {
                        // prendo il bookmark della riga per effettuare la ricerca dell'elemento da cancellare nella lista
                        GridViewRowInfo[] wArrayGridViewRowInfoCorpo = this.grdCorpo.SelectedRows.ToArray();

                        foreach (GridViewRowInfo rowInfo in wArrayGridViewRowInfoCorpo)
                        {
                            clsDIFF_Link_CampiOggetto_CampiCategoria wRow = rowInfo.DataBoundItem as clsDIFF_Link_CampiOggetto_CampiCategoria;
                            if (wRow != null)
                            {
                                wRow = SetOggetto_CORPO_ByGrid(wRow);
                                wRow.Delete();
                                this.grdCorpo.Rows.Remove(rowInfo);
                            }
                        }
                    }
                    IsStateListChangedCorpo = false;
                    UpdateStatusBar();
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "DeleteCorpo");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region CancelCorpo

        /// <summary>
        /// Detail version of Cancel. It uses the CancelCorpo dictionary and the detail flag, with
        /// the same confirmation before restoring.
        /// </summary>
        private void CancelCorpo()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (this.grdCorpo != null && this.grdCorpo != null)
                {
                    GridViewEndEditCorpo();

                    if (this.IsStateListChangedCorpo == true)
                    {
                        if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.COMUNE_RIPRISTINO) == DialogResultBF.OK)
                        {
                            this.GridViewCancelEditCorpo();

                            foreach (KeyValuePair<int, object> item in initialValuesGridViewCorpo)
                            {
                                if (this.grdCorpo.CurrentRow != null)
                                {
                                    grdCorpo.CurrentRow.Cells[item.Key].Value = item.Value;
                                    grdCorpo.CurrentRow.Cells[item.Key].ErrorText = string.Empty;

                                }
                            }

                            this.IsStateListChangedCorpo = false;

                        }
                    }
                    else
                    {
                        this.GridViewCancelEditCorpo();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "CancelCorpo");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #endregion
        #endregion
        #region
        /// <summary>
        /// Copies the selected header row's associations to a category picked in Frm_Seleziona. The
        /// source category, object code, register, series, type and the hidden label's table go to
        /// DuplicaAssociazioneCategorieOggetto, together with the series and register returned by
        /// the dialog. On success the header grid is reloaded without rebuilding its columns. It
        /// needs a company shown, and a selected header row when the grid has rows.
        /// </summary>
        private bool DuplicaAssocCategOgg()
        {
            bool success;

            try
            {
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    ClsException.GestException(enumErrore.LINKDIFF_ERR_NON_CI_SONO_AZIENDE, enumErrorType.MSGBOX_ERROR);
                    return false;
                }


                TelerikWinFormGriglie.Frm_Seleziona frmSeleziona = new TelerikWinFormGriglie.Frm_Seleziona();

                frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.DuplicaAssocCategoriaOggetti);

                String wSelezione = string.Empty;
                frmSeleziona.itemPartenza = wSelezione;


                // With an empty header grid these stay at 0 and empty strings, and the dialog gets
                // no category code. intCodLinkOggCategoria is passed as -1.
                int intCodCategoria = 0;//Cod Categoria
                int intCodLinkOggCategoria = -1;
                string stringaregistrotesta = string.Empty;
                string stringaserietesta = string.Empty;
                string tipologiaOggetto = string.Empty;
                string vdc_tbg_cod = string.Empty;

                if (this.grdTesta.Rows.Count > 0)
                {
                    intCodCategoria = Convert.ToInt32(this.grdTesta.SelectedRows[0].Cells["CodCategoria"].Value);

                    //Prendere codice riga associazione
                    vdc_tbg_cod = lblNomeTabella.Text;
                    frmSeleziona.codiceCategoria = intCodCategoria;

                    if (this.grdTesta.SelectedRows[0].Cells["Registro"].Value != null)
                    {
                        stringaregistrotesta = this.grdTesta.SelectedRows[0].Cells["Registro"].Value.ToString();
                    }
                    if (this.grdTesta.SelectedRows[0].Cells["Serie"].Value != null)
                    {
                        stringaserietesta = this.grdTesta.SelectedRows[0].Cells["Serie"].Value.ToString();
                    }
                    if (this.grdTesta.SelectedRows[0].Cells["TipologiaOggetto"].Value != null)
                    {
                        tipologiaOggetto = this.grdTesta.SelectedRows[0].Cells["TipologiaOggetto"].Value.ToString();
                    }

                }//fine if grd



                frmSeleziona.codiceOggetto = this.cmbOggettiBusiness.SelectedValue.ToString();

                frmSeleziona.ShowDialog();
                
                wSelezione = frmSeleziona.itemSelezionato;
                string stringaserievalida = frmSeleziona.serie;
                string stringaregistrovalida = frmSeleziona.registro;


                // All three dialog results empty counts as nothing chosen and returns true. A
                // series or register without a selection, such as series "B" with an empty
                // selection, reaches the else branch below and returns false.
                if (stringaserievalida == string.Empty && stringaregistrovalida == string.Empty && wSelezione == string.Empty)
                {
                    return true;
                }


                if (!string.IsNullOrEmpty(wSelezione))
                {
                    if (!ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioneCategorieOggetto(
                        intCodCategoria,
                        this.cmbAziendeBusiness.SelectedValue.ToString(),
                        this.cmbOggettiBusiness.SelectedValue.ToString(),
                        wSelezione,
                        intCodLinkOggCategoria, vdc_tbg_cod,
                        stringaserievalida,
                        stringaregistrovalida,
                        stringaserietesta,
                        stringaregistrotesta,
                        tipologiaOggetto
                        ))

                    {
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_ERRORE, enumErrorType.STATUSBAR);
                    }
                    else
                    {
                        this.LoadGridTesta(false);
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_SUCCESSO,
                                                       enumErrorType.STATUSBAR);
                    }

                }
                else
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "DuplicaAssocCategOgg");
                success = false;

            }

            return success;
        }

        /// <summary>
        /// Copies the current object's associations from the selected company to the company chosen
        /// in Frm_Seleziona, after a Yes/No question. A failure is shown in a message box and
        /// success in the status bar; the grids are not reloaded.
        /// </summary>
        private void DuplicaAssocOggettoAziende()
        {
            try
            {
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    ClsException.GestException(enumErrore.LINKDIFF_ERR_NON_CI_SONO_AZIENDE, enumErrorType.MSGBOX_ERROR);
                    return;
                }

                TelerikWinFormGriglie.Frm_Seleziona frmSeleziona = new TelerikWinFormGriglie.Frm_Seleziona();

                frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.DuplicaAziendeOggetto);

                string wSelezionePart = this.cmbAziendeBusiness.SelectedValue.ToString();
                frmSeleziona.itemPartenza = wSelezionePart;
                String wSelezione = string.Empty;
                frmSeleziona.ShowDialog();
                wSelezione = frmSeleziona.itemSelezionato;
                if (!string.IsNullOrEmpty(wSelezione) && ClsMessaggioCustom.show(enumErrore.OGGETTO_DUPLICA_DOMANDA, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    frmSeleziona.itemPartenza = wSelezionePart;//** devo riassegnare altrimenti dopo il primo ShowDialog contiene l'elemento selezionato
                    if (!ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioniOggettoAziende(
                        wSelezionePart,
                        wSelezione,
                        this.cmbOggettiBusiness.SelectedValue.ToString())
                        )
                    {
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_ERRORE, enumErrorType.MSGBOX);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_SUCCESSO,
                                                       enumErrorType.STATUSBAR);
                    }
                    
                }
                

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "DuplicaAssocOggettoAziende");
            }
        }

        /// <summary>
        /// Like DuplicaAssocOggettoAziende, but the confirmation is OK/Cancel and shows the
        /// selected object's text. DuplicaAssociazioneTraAziende receives only the source and
        /// target company codes, with no object code. It returns true unless an exception occurs,
        /// whatever the user chose.
        /// </summary>
        private bool DuplicaTutteImpostazioniTraAziende()
        {
            try
            {
                if (cmbAziendeBusiness.Text.Equals(string.Empty))
                {
                    ClsException.GestException(enumErrore.LINKDIFF_ERR_NON_CI_SONO_AZIENDE, enumErrorType.STATUSBAR);
                    return false;
                }

                TelerikWinFormGriglie.Frm_Seleziona frmSeleziona = new TelerikWinFormGriglie.Frm_Seleziona();

                frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.DuplicaAziendeOggetto);

                string wSelezionePart = this.cmbAziendeBusiness.SelectedValue.ToString();
                frmSeleziona.itemPartenza = wSelezionePart;
                String wSelezione = string.Empty;  

                frmSeleziona.ShowDialog();
                wSelezione = frmSeleziona.itemSelezionato;
                if (!string.IsNullOrEmpty(wSelezione) && ClsMessaggioCustom.showOptionOKCancel(enumErrore.OGGETTO_DUPLICA_DOMANDA, cmbOggettiBusiness.SelectedItem.Text)==DialogResultBF.OK)
                {
                    if (!ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioneTraAziende(
                        wSelezionePart,
                        wSelezione)
                        )
                    {
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_ERRORE, enumErrorType.MSGBOX);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.LINKDIFF_ERR_DUPLICA_SUCCESSO,
                                                       enumErrorType.STATUSBAR);
                    }


                }
                frmSeleziona.Dispose();
                return true;


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "DuplicaTutteImpostazioniTraAziende");
                return false;
            }

        }

        #endregion

        #region BackgroundWorker
        /// <summary>
        /// Parte in esecuzione il processo backgroud
        /// </summary>
        /// <param name="sender">oggetto che genera l'evento</param>
        /// <param name="e">parametri associati all'evento</param>
        private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
        {
            // Each pass first checks CancellationPending, then sleeps 100 ms, so a cancel
            // requested by FormClosing is seen within about one sleep. It runs on a pool thread,
            // so the code inside must not touch controls.
            for (int i = 0; i < 10000; i++)
            {
                if (BackgroundWorker1.CancellationPending) { e.Cancel = true; return; }
                System.Threading.Thread.Sleep(100);
                DeleteItemStatusBar(i++);
            }
        }

        /// <summary>
        /// Quando il back ground è terminato
        /// </summary>
        /// <param name="sender">oggetto che ha generato l'evento</param>
        /// <param name="e">parametri dell'evento</param>
        private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // BackgroundWorker raises this event on the thread that started it, here the UI
            // thread, so WorkerCompleted can call Close directly.
            WorkerCompleted(sender, e);
        }
        #endregion

        #region WorkerCompleted
        /// <summary>
        /// When a close was put off by FormClosing, it is repeated now that the worker is idle. The
        /// flag is reset afterwards, and FormClosed then saves the size. Otherwise only the cursor
        /// is reset.
        /// </summary>
        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (closePending == true)
            {
                this.Close();
                closePending = false;
                return;
            }
            Cursor.Current = Cursors.Default;
        }
        #endregion

        #region Events        

        #region GESTIONE TOOLBAR BTN
        /// <summary>
        /// Requires a selection in both combos. The &amp;&amp; chain stops at the first failure, so
        /// a failed header Save skips SaveCorpo, and the success message appears only when the
        /// validation and both saves pass. Each save covers only the current row of its grid.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if ((this.cmbAziendeBusiness.SelectedIndex == -1) ||
                      (this.cmbOggettiBusiness.SelectedIndex == -1))
                {
                    return;
                }

                if (this.Validate() && this.Save() && this.SaveCorpo())
                {
                    ClsException.GestException(enumErrore.COMUNE_FL_ODIERNO_SALVATO, enumErrorType.STATUSBAR);
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Also handles btnNuovo. The target grid is chosen by the active control's name. A header
        /// focus adds a header row; anything else adds a detail row, but only while the current
        /// header row is selected.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.ActiveControl.Name ==
                      this.grdTesta.Name)
                {
                    this.GridViewAddNewRow();
                }

                else
                {
                    if (this.grdTesta.CurrentRow.IsSelected == true)
                    {
                        this.GridViewAddNewRowCorpo();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "btnNuovaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Restores the header row when the header grid has focus, and the detail row otherwise.
        /// </summary>
        private void btnRipristinaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.ActiveControl.Name == this.grdTesta.Name)
                {
                    this.Cancel();
                }
                else
                {
                    this.CancelCorpo();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "btnRipristinaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Deletes the selected header rows when the header grid has focus, and the selected detail
        /// rows otherwise, each after confirmation.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (this.ActiveControl.Name == this.grdTesta.Name)
                {
                    this.Delete();
                }
                else
                {
                    this.DeleteCorpo();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "btnEliminaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Close goes through FormClosing, which may put off the close until the status worker
        /// stops.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Close();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.MSGBOX, "btnChiudi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// The bool results of the three duplicate methods are ignored; their outcome reaches the
        /// user through messages.
        /// </summary>
        private void btnDuplicaAssociazCategorieOggetti_Click(object sender, EventArgs e)
        {
            DuplicaAssocCategOgg();
        }

        private void btnDuplicaAssociazioniOggettiTraAziende_Click(object sender, EventArgs e)
        {
            DuplicaAssocOggettoAziende();
        }

        private void btnDuplicaImpostazTuttiOggettiTraAziende_Click(object sender, EventArgs e)
        {
            DuplicaTutteImpostazioniTraAziende();
        }



        #endregion
        #endregion

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out the menu bar, a panel with the company and object combos and the hidden table
        /// label, and a horizontal split holding the header and detail grids under caption labels.
        /// It wires the combos' SelectedIndexChanged, the menu clicks and the form's Load,
        /// FormClosing and FormClosed. The form title, the three caption labels and the tool items'
        /// texts set here are replaced by InitializeDesignComponent with GetMsg texts.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DiffAssociaCategorieLink));
            this.splitContainerTesta = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdTesta = new VELTADEX_RadGridView();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCorpo = new VELTADEX_RadGridView();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.lblNomeTabella = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbAziendeBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.btnSalvaEsci = new VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnDuplicaAssociazCategorieOggetti = new VELTADEX_RadMenuItem();
            this.btnDuplicaAssociazioniOggettiTraAziende = new VELTADEX_RadMenuItem();
            this.btnDuplicaImpostazTuttiOggettiTraAziende = new VELTADEX_RadMenuItem();
            this.btnControlloCorrettezzaRigaAssociata = new VELTADEX_RadMenuItem();
            this.btnAggiornaDatiCategoriaConDatiGest = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnNuovo = new VELTADEX_RadMenuItem();
            this.radMenuItem4 = new VELTADEX_RadMenuItem();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnRipristinaRiga = new VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).BeginInit();
            this.splitContainerTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTesta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTesta.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCorpo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCorpo.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeTabella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainerTesta
            // 
            this.splitContainerTesta.Controls.Add(this.splitPanel2);
            this.splitContainerTesta.Controls.Add(this.splitPanel3);
            this.splitContainerTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerTesta.Location = new System.Drawing.Point(0, 133);
            this.splitContainerTesta.Name = "splitContainerTesta";
            this.splitContainerTesta.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.splitContainerTesta.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContainerTesta.Size = new System.Drawing.Size(692, 234);
            this.splitContainerTesta.SplitterWidth = 8;
            this.splitContainerTesta.TabIndex = 4;
            this.splitContainerTesta.TabStop = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdTesta);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 105);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.0371179F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -26);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdTesta
            // 
            this.grdTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTesta.Location = new System.Drawing.Point(0, 25);
            this.grdTesta.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTesta.MasterTemplate.AllowDeleteRow = false;
            this.grdTesta.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdTesta.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTesta.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdTesta.MasterTemplate.EnableFiltering = true;
            this.grdTesta.MasterTemplate.EnableGrouping = false;
            this.grdTesta.MasterTemplate.ShowFilteringRow = false;
            this.grdTesta.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTesta.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdTesta.Name = "grdTesta";
            this.grdTesta.ShowHeaderCellButtons = true;
            this.grdTesta.Size = new System.Drawing.Size(692, 80);
            this.grdTesta.TabIndex = 5;
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel1.Location = new System.Drawing.Point(0, 0);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(692, 25);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Associazione categorie - oggetti del gestionale";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdCorpo);
            this.splitPanel3.Controls.Add(this.radLabel2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 113);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 121);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.0371179F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 52);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grdCorpo
            // 
            this.grdCorpo.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCorpo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCorpo.Location = new System.Drawing.Point(0, 25);
            this.grdCorpo.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCorpo.MasterTemplate.AllowDeleteRow = false;
            this.grdCorpo.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCorpo.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCorpo.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdCorpo.MasterTemplate.EnableFiltering = true;
            this.grdCorpo.MasterTemplate.EnableGrouping = false;
            this.grdCorpo.MasterTemplate.ShowFilteringRow = false;
            this.grdCorpo.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCorpo.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdCorpo.Name = "grdCorpo";
            this.grdCorpo.ShowHeaderCellButtons = true;
            this.grdCorpo.Size = new System.Drawing.Size(692, 96);
            this.grdCorpo.TabIndex = 6;
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel2.Location = new System.Drawing.Point(0, 0);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(692, 25);
            this.radLabel2.TabIndex = 1;
            this.radLabel2.Text = "Associazione campi categoria -  campi del gestionale";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNomeTabella
            // 
            this.lblNomeTabella.Location = new System.Drawing.Point(575, 48);
            this.lblNomeTabella.Name = "lblNomeTabella";
            this.lblNomeTabella.Size = new System.Drawing.Size(105, 19);
            this.lblNomeTabella.TabIndex = 4;
            this.lblNomeTabella.Text = "Tabella gestionale";
            // 
            // cmbOggettiBusiness
            // 
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(138, 44);
            this.cmbOggettiBusiness.Name = "cmbOggettiBusiness";
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(431, 23);
            this.cmbOggettiBusiness.TabIndex = 3;
            this.cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
            // 
            // cmbAziendeBusiness
            // 
            this.cmbAziendeBusiness.Location = new System.Drawing.Point(138, 15);
            this.cmbAziendeBusiness.Name = "cmbAziendeBusiness";
            this.cmbAziendeBusiness.Size = new System.Drawing.Size(431, 23);
            this.cmbAziendeBusiness.TabIndex = 1;
            this.cmbAziendeBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 48);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(102, 19);
            this.radLabel3.TabIndex = 2;
            this.radLabel3.Text = "Oggetto Business";
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(12, 19);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(100, 19);
            this.lbl.TabIndex = 0;
            this.lbl.Text = "Azienda Business";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = null;
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "SALVA e ESCI";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "SALVA e ESCI";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Image = null;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Text = "";
            this.btnNuovaRiga.ToolTipText = "NUOVA RIGA";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "SALVA RIGA";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "SALVA RIGA";
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnDuplicaAssociazCategorieOggetti
            // 
            this.btnDuplicaAssociazCategorieOggetti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDuplicaAssociazCategorieOggetti.Image = null;
            this.btnDuplicaAssociazCategorieOggetti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDuplicaAssociazCategorieOggetti.Name = "btnDuplicaAssociazCategorieOggetti";
            this.btnDuplicaAssociazCategorieOggetti.Tag = "Duplica associazione categorie oggetti";
            this.btnDuplicaAssociazCategorieOggetti.Text = "Duplica associazione categorie oggetti";
            this.btnDuplicaAssociazCategorieOggetti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDuplicaAssociazCategorieOggetti.ToolTipText = "Duplica associazione categorie oggetti";
            this.btnDuplicaAssociazCategorieOggetti.Click += new System.EventHandler(this.btnDuplicaAssociazCategorieOggetti_Click);
            // 
            // btnDuplicaAssociazioniOggettiTraAziende
            // 
            this.btnDuplicaAssociazioniOggettiTraAziende.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDuplicaAssociazioniOggettiTraAziende.Image = null;
            this.btnDuplicaAssociazioniOggettiTraAziende.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDuplicaAssociazioniOggettiTraAziende.Name = "btnDuplicaAssociazioniOggettiTraAziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Tag = "Duplica impostazioni oggetto corrente tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Text = "Duplica impostazioni oggetto corrente tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDuplicaAssociazioniOggettiTraAziende.ToolTipText = "Duplica impostazioni oggetto corrente tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Click += new System.EventHandler(this.btnDuplicaAssociazioniOggettiTraAziende_Click);
            // 
            // btnDuplicaImpostazTuttiOggettiTraAziende
            // 
            this.btnDuplicaImpostazTuttiOggettiTraAziende.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Image = null;
            this.btnDuplicaImpostazTuttiOggettiTraAziende.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Name = "btnDuplicaImpostazTuttiOggettiTraAziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Tag = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Text = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDuplicaImpostazTuttiOggettiTraAziende.ToolTipText = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Click += new System.EventHandler(this.btnDuplicaImpostazTuttiOggettiTraAziende_Click);
            // 
            // btnControlloCorrettezzaRigaAssociata
            // 
            this.btnControlloCorrettezzaRigaAssociata.AccessibleDescription = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.AccessibleName = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.Image = ((System.Drawing.Image)(resources.GetObject("btnControlloCorrettezzaRigaAssociata.Image")));
            this.btnControlloCorrettezzaRigaAssociata.Name = "btnControlloCorrettezzaRigaAssociata";
            this.btnControlloCorrettezzaRigaAssociata.Text = "";
            this.btnControlloCorrettezzaRigaAssociata.ToolTipText = "Controllo correttezza riga associazione";
            // 
            // btnAggiornaDatiCategoriaConDatiGest
            // 
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleDescription = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleName = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaDatiCategoriaConDatiGest.Image")));
            this.btnAggiornaDatiCategoriaConDatiGest.Name = "btnAggiornaDatiCategoriaConDatiGest";
            this.btnAggiornaDatiCategoriaConDatiGest.Text = "";
            this.btnAggiornaDatiCategoriaConDatiGest.ToolTipText = "Aggiorna dati categoria con dati gestionale";
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuova riga";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuova riga";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Text = "";
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnDuplicaAssociazCategorieOggetti,
            this.btnDuplicaAssociazioniOggettiTraAziende,
            this.btnDuplicaImpostazTuttiOggettiTraAziende});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblNomeTabella);
            this.radPanel1.Controls.Add(this.cmbOggettiBusiness);
            this.radPanel1.Controls.Add(this.cmbAziendeBusiness);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.lbl);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 53);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 80);
            this.radPanel1.TabIndex = 5;
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovo,
            this.btnRipristinaRiga,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 53);
            this.radMenu1.TabIndex = 5;
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Text = "Ripristina riga";
            this.btnRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristinaRiga.ToolTipText = "Ripristina riga";
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaRiga_Click);
            // 
            // frm_DiffAssociaCategorieLink
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.splitContainerTesta);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu1);
            this.Name = "frm_DiffAssociaCategorieLink";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Link differito - associazione categorie con tabelle del gestionale";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_DiffAssociaCategorieLink_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_DiffAssociaCategorieLink_FormClosed);
            this.Load += new System.EventHandler(this.frm_DiffAssociaCategorieLink_Load);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).EndInit();
            this.splitContainerTesta.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTesta.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTesta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCorpo.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCorpo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeTabella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
