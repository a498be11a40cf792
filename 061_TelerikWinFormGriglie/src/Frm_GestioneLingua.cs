/*
 * Shows the message texts for a chosen language in a grid where only the personalized text can be
 * edited, and saves each row through its bound ClsFwMessaggiLing item. The constructor builds the
 * controls, fills the language drop-down and binds the grid, through one shared BindingSource, to
 * the messages of the selected language. A dirty flag set by the binding source's ListChanged
 * event drives saving: leaving a row, pressing Save or switching language saves only the current
 * row. Original cell values captured during validation let Ripristina riga or Escape restore that
 * row. The window size is remembered per login between openings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.Data;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Scopo:  Gestione messaggi in lingua
    /// </summary>
    public partial class Frm_GestioneLingua : VELTADEX_RadForm
    {
        /// <summary>
        /// Value each column of the current row held before its first validation in that row, keyed
        /// by column index; it is replaced with an empty dictionary when the current row changes,
        /// and Cancel writes these values back.
        /// </summary>
        Dictionary<int, object> initialValuesGridView;
        /// <summary>
        /// Set by BindingSource_ListChanged when a bound item changes, and cleared after a save or
        /// a confirmed restore; read it through IsStateListChanged, which may validate before
        /// returning it.
        /// </summary>
        private bool _isStateListChanged = false;
        /// <summary>
        /// Localized prompt that the language drop-down shows while nothing is selected.
        /// </summary>
        string MSG_CMB_SELEZIONA;
        /// <summary>
        /// One instance for the form's lifetime: only its DataSource is replaced for each language,
        /// so the ListChanged handler attached once stays in place.
        /// </summary>
        BindingSource bindingSource = new BindingSource();
        /// <summary>
        /// Stores and restores the window size for the logged-in user.
        /// </summary>
        ClsRecent clsRecent = new ClsRecent();

        private bool IsStateListChanged
        {
            get
            {
                // While the flag is still false, Validate runs first so that a value still in an
                // editor can reach the bound item and raise ListChanged before the flag is read; a
                // flag that is already true is returned without validating.
                if (_isStateListChanged == false)
                {
                    Validate();
                }

                return _isStateListChanged;
            }
            set
            {
                _isStateListChanged = value;
            }
        }

        /// <summary>
        /// Evento di creazione istanza classe
        /// </summary>
        public Frm_GestioneLingua()
        {
            try
            {
                // Order matters: the grid columns and the drop-down must be set up before
                // InizializzaBinding reads the selected language.
                InitializeComponent();
                InitializeDesignComponent();
                InizializzaBinding();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Evento di clic sul pulsante SALVA
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Only the current row is written here; other rows were saved as the user left
                // them.
                Save(grdLingua);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Evento di clic sul pulsante RIPRISTINA RIGA
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void btnRipristinaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Cancel(grdLingua);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristinaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Evento di caricamento della classe
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void Frm_GestioneLingua_Load(object sender, EventArgs e)
        {
            try
            {
                int width;
                int height;

                // GetRecent reports whether a size was stored for this login and key; when it
                // returns false, the designer size and position are kept.
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;

                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_GestioneLingua_Load");
            }
        }
        /// <summary>
        /// Evento di chiusura della classe
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void Frm_GestioneLingua_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {

                // Same key as in Load, so the size stored here is the one restored the next time
                // the form opens.
                clsRecent.SetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", this.Width, this.Height);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_GestioneLingua_FormClosed");
            }
        }
        /// <summary>
        /// Evento di chiusura della classe
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Closing raises FormClosed, which stores the window size.
                Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnChiudi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Inizializza le etichette di testo per il form in lingua
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Texts are read from the message table by identifier, so they follow the current
                // language.
                this.Text = GetMsg("A19618DD-6D83-4BB3-BFB6-B0B1334B2A4C"); //Gestione messaggi in lingua
                MSG_CMB_SELEZIONA = GetMsg("5581E966-E4B9-4703-A361-03798BE79304"); //Selezionare elemento...

                // BeginInit and EndInit group the column changes so the grid applies them in one
                // pass.
                grdLingua.BeginInit();

                grdLingua.AutoGenerateColumns = false;

                grdLingua.MasterTemplate.AllowDeleteRow = false;
                grdLingua.MasterTemplate.AllowEditRow = true;
                grdLingua.MasterTemplate.AllowAddNewRow = false;

                grdLingua.AllowDeleteRow = false;
                grdLingua.AllowEditRow = true;
                grdLingua.AllowAddNewRow = false;

                grdLingua.Columns["IdMessaggio"].IsVisible = false;
                grdLingua.Columns["Livello2"].IsVisible = true;
                grdLingua.Columns["Livello3"].IsVisible = false;
                grdLingua.Columns["NomeProp"].IsVisible = false;

                grdLingua.Columns["IdMessaggio"].ReadOnly = true;
                grdLingua.Columns["Livello1"].ReadOnly = true;
                grdLingua.Columns["Livello2"].ReadOnly = true;
                grdLingua.Columns["Livello3"].ReadOnly = true;
                grdLingua.Columns["Tipo"].ReadOnly = true;
                grdLingua.Columns["NomeProp"].ReadOnly = true;
                grdLingua.Columns["Testo"].ReadOnly = true;
                grdLingua.Columns["Traduzione"].ReadOnly = true;

                // TestoPers is the only editable column, so in practice the original-value capture
                // and the restore only ever involve the personalized text.
                grdLingua.Columns["TestoPers"].ReadOnly = false;

                grdLingua.EndInit();

                using (ClsLingue lingue = new ClsLingue())
                {
                    dropLingua.Items.Clear();
                    dropLingua.DisplayMember = "Descrizione";
                    dropLingua.ValueMember = "CodLingua";
                    dropLingua.NullText = MSG_CMB_SELEZIONA;
                    // The handler is detached while the list is bound, so filling the drop-down
                    // does not run the save-and-rebind handler during construction; the designer
                    // already subscribed it, and removing then re-adding leaves exactly one
                    // subscription.
                    dropLingua.SelectedValueChanged -= dropLingua_SelectedValueChanged;
                    dropLingua.DataSource = lingue.GetLingua();
                    dropLingua.SelectedValueChanged += dropLingua_SelectedValueChanged;
                }

                // These handlers are attached once, here; the constructor is the only caller
                // shown.
                bindingSource.ListChanged += BindingSource_ListChanged;
                grdLingua.CellValidating += grdLingua_CellValidating;
                grdLingua.RowValidating += grdLingua_RowValidating;
                grdLingua.DefaultValuesNeeded += grdLingua_DefaultValuesNeeded;
                grdLingua.PreviewKeyDown += grdLingua_PreviewKeyDown;
                grdLingua.CurrentRowChanging += grdLingua_CurrentRowChanging;
                grdLingua.CurrentRowChanged += grdLingua_CurrentRowChanged;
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

        private void dropLingua_SelectedValueChanged(object sender, EventArgs e)
        {
            // Saving comes first, while the grid still holds the previous language's rows, so a
            // pending edit of the current row is written before InizializzaBinding replaces the
            // list.
            btnSalva_Click(this, new EventArgs());
            InizializzaBinding();
        }

        #region Funzioni private

        /// <summary>
        /// Inizializza il data dource con tutti i valori, nella lingua selezionata
        /// </summary>
        private void InizializzaBinding()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (ClsFwMessaggiLing messaggiLing = new ClsFwMessaggiLing())
                {
                    // Needs a selected language whose value converts to a 16-bit integer;
                    // otherwise the exception is logged by the catch below and the grid keeps its
                    // previous data.
                    Int16 codLingua = Convert.ToInt16(dropLingua.SelectedValue.ToString());

                    // Replacing the DataSource raises a list-wide notification with no item index,
                    // which BindingSource_ListChanged ignores, so a fresh load is not marked as
                    // changed.
                    bindingSource.DataSource = messaggiLing.GetMessaggiLing(codLingua);
                    grdLingua.DataSource = bindingSource;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InizializzaBinding");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Salva i valori nel data source
        /// </summary>
        /// <param name="gridview"></param>
        /// <returns></returns>
        private bool Save(RadGridView gridview)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Every condition must hold before anything is written; otherwise nothing is saved
                // and the method still returns true, so true means no error rather than data
                // written.
                if (IsStateListChanged && gridview != null && gridview.RowCount > 0 && gridview.CurrentRow != null && gridview.CurrentRow.DataBoundItem != null)
                {
                    ClsFwMessaggiLing objFwMessaggiLing = gridview.CurrentRow.DataBoundItem as ClsFwMessaggiLing;

                    if (objFwMessaggiLing != null)
                    {
                        // Pending editor values must be committed to the bound item before its
                        // Save, or the text typed last would be lost.
                        GridViewEndEdit(gridview);
                        objFwMessaggiLing.Save();
                        IsStateListChanged = false;
                        return true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Save");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            // Reached only after an exception has been logged.
            return false;
        }

        /// <summary>
        /// Annulla le modifiche nel data source, e reimposta i valori originali
        /// </summary>
        /// <param name="gridview"></param>
        private void Cancel(RadGridView gridview)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (gridview != null)
                {
                    // The question is asked only when there are unsaved changes; without any,
                    // Escape or Ripristina riga does nothing.
                    if (IsStateListChanged && MessageBox.Show(String.Format("Ripristinare i valori originali della riga?", grdLingua.SelectedRows.Count), "Business File", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                    {
                        // The open editor and the binding source's pending edit are discarded
                        // before the originals are written back into the cells.
                        GridViewCancelEdit(gridview);

                        // Writes back each captured original: if TestoPers (column index 8) went
                        // from A to B and then to C, its entry still holds A, so the cell returns
                        // to A and its error text is cleared.
                        foreach (KeyValuePair<int, Object> kvp in initialValuesGridView)
                        {
                            if (gridview.CurrentRow != null)
                            {
                                gridview.CurrentRow.Cells[kvp.Key].Value = kvp.Value;
                                gridview.CurrentRow.Cells[kvp.Key].ErrorText = string.Empty;
                            }

                        }
                        // The flag is cleared only on Yes: after No the kept edit is still saved.
                        IsStateListChanged = false;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Cancel");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Rileva le modifiche alla lista del data source
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void BindingSource_ListChanged(object sender, ListChangedEventArgs e)
        {
            // List-wide notifications, such as a reset, carry a negative index and are ignored.
            if (e.NewIndex < 0)
                return;

            // Other change types, such as moves or property-descriptor changes, leave the flag as
            // it is.
            if (e.ListChangedType == ListChangedType.ItemChanged || e.ListChangedType == ListChangedType.ItemAdded || e.ListChangedType == ListChangedType.ItemDeleted)
            {
                IsStateListChanged = true;
            }
        }

        /// <summary>
        /// Annullamento delle modifiche sulla riga della griglia
        /// </summary>
        /// <param name="gridview"></param>
        private void GridViewCancelEdit(RadGridView gridview)
        {
            // Undoes the edit at both levels: the grid's open editor first, then the binding
            // source's pending item edit; a new row, if it is current, is discarded as well.
            gridview.CancelEdit();
            gridview.CurrentRow.ErrorText = string.Empty;
            if (gridview.MasterView.TableAddNewRow.IsCurrent)
            {
                gridview.MasterView.TableAddNewRow.CancelAddNewRow();
            }
            bindingSource.CancelEdit();
        }

        /// <summary>
        /// Conferma ed aggiornamento delle modifiche sulla riga della griglia
        /// </summary>
        /// <param name="gridview"></param>
        private void GridViewEndEdit(RadGridView gridview)
        {
            // Runs validation, closes the grid editor and commits the binding source's current
            // item, in that order, so the value typed last is in the data object when Save writes
            // it.
            Validate();
            gridview.EndEdit();
            bindingSource.EndEdit();
        }
        #endregion

        #region Eventi griglie

        /// <summary>
        /// Evento di esecuzione della validazione della proprietà di una cella della griglia
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (grdLingua.CurrentCell != null)
            {
                // Reads the cell's stored value, not the value being validated, so the entry holds
                // the pre-edit value; the ContainsKey check keeps only the first validation for
                // each column in a row.
                int colIndex = e.ColumnIndex;
                object value = e.Row.Cells[colIndex].Value;
                if (!initialValuesGridView.ContainsKey(colIndex))
                {
                    initialValuesGridView.Add(colIndex, value);
                }
            }
        }

        /// <summary>
        /// Evento che viene generato su ciascuna riga dopo la validazione della cella
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_RowValidating(object sender, RowValidatingEventArgs e)
        {
        }

        /// <summary>
        /// Evento che viene generato quando la griglia deve determinare la riga di default
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            e.Row.Cells["TestoIta"].Value = string.Empty;
        }

        /// <summary>
        /// Evento di pressione di un tasto, sulla griglia principale di ricerca
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            // Escape on a row offers to restore it, the same path as the Ripristina riga menu
            // item.
            if (grdLingua.CurrentRow != null && e.KeyData == Keys.Escape)
            {
                Cancel(grdLingua);
            }
        }

        /// <summary>
        /// Evento di uscita da una riga della griglia
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            // Saves the row being left while it is still CurrentRow, because Save only writes the
            // current row.
            Save(grdLingua);
        }

        /// <summary>
        /// Evento di visualizzazione di una riga della griglia
        /// </summary>
        /// <param name="sender">Parametro</param>
        /// <param name="e">Parametro</param>
        private void grdLingua_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null)
            {
                // A new dictionary for each row keeps the originals of one row from being restored
                // into another.
                initialValuesGridView = new Dictionary<int, object>();
            }
        }
        #endregion

    }
}
