/*
 * Shows the protocol numerators returned by the data layer in a Telerik grid and writes the user's
 * changes back row by row. LoadGriglia fills the type combo column, fetches the collection and
 * binds it to the grid. CellBeginEdit limits which cells of an already stored row can be edited.
 * CellEndEdit updates stored rows at once, while RowValidated and the save button go through
 * SalvaRiga, which inserts rows without an ID and updates the others. The bAnnulla flag is shared
 * by Annulla, CellEndEdit and SalvaRiga to stop writes while the grid is reloaded. Every handler
 * catches its own exceptions and reports them through ClsException.GestException instead of
 * letting them escape.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI.Export;

namespace TelerikWinFormGriglie
{
    public partial class frmProtocollo : VELTADEX_RadForm
    {

        #region Attrbiuti
        private const string NomeClasse = "frmProtocollo";
       
        /// <summary>
        /// Replaced by a fresh collection on every LoadGriglia call and bound to the grid, so it
        /// always mirrors the last reload rather than accumulating rows.
        /// </summary>
        private ClsProtocollo_Collection collProtocolli = new ClsProtocollo_Collection();
        
        /// <summary>
        /// True only while Annulla reloads the grid, so that CellEndEdit and SalvaRiga return
        /// without writing anything during the rebind.
        /// </summary>
        private bool bAnnulla = false;
        #endregion

        #region Costruttori
        public frmProtocollo()
        {
            try
            {
                InitializeComponent(); 
                // Must run after InitializeComponent because it overwrites the caption the
                // designer set with the message resolved by GetMsg.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }


        public void InitializeDesignComponent()
        {
            // The finally block restores the default cursor even when the message lookup throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Text = GetMsg("A4D01C09-8E9C-417E-895E-70851C645C37");
             
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Set only by the overloaded constructor; with the parameterless constructor it keeps its
        /// default of 0.
        /// </summary>
        int idCodCategoria;
        public frmProtocollo(int idCategoria)
        {
            try
            {
                InitializeComponent(); 
                InitializeDesignComponent();
                idCodCategoria = idCategoria;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        
        
        #endregion

        #region eventi

        private void frmProtocollo_Load(object sender, EventArgs e)
        {
             
            try
            {
             
                // The grid is loaded before BestFitColumns so the column widths are computed from
                // the loaded data.
                LoadGriglia();
                this.grdProtocollo.MasterTemplate.BestFitColumns();

                int W;
                int H;
                // The stored width and height for this login under the key "FORM_PROTOCOLLO" are
                // applied only when GetRecent returns true; otherwise the designer size is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_PROTOCOLLO", out W, out H))
                {
                    this.Width = W;
                    this.Height = H;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "frmProtocollo_Load");
            }
        }

        /// <summary>
        /// Shared by Load, which reads the saved size, and FormClosed, which writes it.
        /// </summary>
        ClsRecent rec = new ClsRecent();
        private void frmProtocollo_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                //Se il focus è sulla griglia confermo
                this.grdProtocollo.EndEdit();
                // Stores the current size on every close, so the next Load reopens the form at
                // this size.
                rec.SetRecent(ClsFramework.Login, "FORM_PROTOCOLLO", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "frmProtocollo_FormClosed");
            }
        }
        #endregion

        #region Metodi

        /// <summary>
        /// Carico qui le griglie, la combo e gli alberi
        /// </summary>
        private void LoadGriglia()
        {

            try
            {

                // The column is looked up by its designer name "ddlTipo"; its FieldName "Tipo"
                // matches the ValueMember below, so each row's Tipo value is shown as the matching
                // Descrizione.
                GridViewComboBoxColumn combo = (GridViewComboBoxColumn)grdProtocollo.Columns["ddlTipo"];
                combo.DataSource = ClsProtocolloTipo.GetAllCollection();
                combo.DisplayMember = "Descrizione";//nome della proprieta da visualizzare
                combo.ValueMember = "Tipo";//valore salvato nel database e letto quando la lista e caricata e la riga diventa corrente
                combo.DisplayMemberSort = true;

                // Rebinding to a newly fetched collection discards any unsaved in-memory changes,
                // which is how Annulla reverts the grid.
                collProtocolli = ClsProtocollo.GetAllCollectionByDitta();
                grdProtocollo.DataSource = collProtocolli;

                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "LoadGriglia");
            }
        }

        /// <summary>
        /// Metodo per l'uscita dalla form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tlbEsci_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "tlbEsci_Click");
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                Annulla();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "btnAnnulla_Click");
            }
        }

        private void Annulla()
        {
            try
            {
                // LoadGriglia catches its own exceptions, so the flag is always reset on the next
                // line.
                this.bAnnulla = true;
                LoadGriglia();
                this.bAnnulla = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "Annulla");
            }

        }
        
        private void btnElmina_Click(object sender, EventArgs e)
        {
            try
            {
               
                // A current row with a bound item is deleted only when it has an ID; a bound row
                // without an ID is left alone, and a row with no bound item triggers a full reload
                // instead.
                if (this.grdProtocollo.CurrentRow.DataBoundItem != null)
                {
                    ClsProtocollo p = (ClsProtocollo)this.grdProtocollo.CurrentRow.DataBoundItem;
                    if (p.ProtocoloID.HasValue)
                    {
                        string rslt = "";
                        // On failure the message in rslt is reported and the grid is not reloaded;
                        // on success the reload drops the deleted row.
                        if (!p.Delete(ref rslt))
                        {
                            ClsException.GestException(rslt, Utility.enumErrorType.INFORMAZIONE, "btnElmina_Click");
                            return;
                        }
                        else
                        {
                            LoadGriglia();
                        }
                    }
                }
                else
                {
                    Annulla();
                }
              
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "btnElmina_Click");
            }
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                // The added row becomes current, so the CurrentRow checked below is the new one.
                this.grdProtocollo.Rows.AddNew();
                this.grdProtocollo.CurrentColumn = this.grdProtocollo.Columns[1];
                this.grdProtocollo.BeginEdit();

                if (this.grdProtocollo.CurrentRow.DataBoundItem != null)
                {
                    ClsProtocollo p = (ClsProtocollo)this.grdProtocollo.CurrentRow.DataBoundItem;
                    // Defaults are set only on an unsaved object: counter 0, the current calendar
                    // year, insert uniqueness disabled and update uniqueness left enabled.
                    if (!p.ProtocoloID.HasValue)
                    {
                        p.NumeroProtocollo = 0;
                        p.Anno = DateTime.Now.Year;
                        p.DisabilitaUnivocitaInsert = true;
                        p.DisbilitaUnivocitaUpdate = false;
                       
                    }
                }
               

              
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "btnNuovo_Click");
            }
        }
        #endregion

        #region Metodi

        /// <summary>
        /// Salvataggio dati nel database
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // Commits the value still in an open editor to the bound object, so the loop below
                // saves it too.
                this.grdProtocollo.EndEdit();

                if (this.grdProtocollo.Rows.Count > 0)
                {                   
                    // A failure on one row is reported inside SalvaRiga and does not stop the
                    // loop; afterwards LoadGriglia re-fetches the collection so the grid shows
                    // what the data layer holds.
                    foreach (GridViewRowInfo dr in this.grdProtocollo.Rows)
                    {
                        SalvaRiga(dr);
                    }
                }
                LoadGriglia();                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "tlbSalvaEdEsci_Click");
            }
        }


        /// <summary>
        /// Salvataggio dei dati dopo la modifica dei campi nell'xafcollection
        /// evento scatenato alla modifica di un singolo campo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grdProtocollo_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                // Skips writes while Annulla is reloading the grid.
                if (this.bAnnulla)
                    return;

                //Abbiamo il puntamento dell'xafcollection
                if (e.Row.DataBoundItem != null)
                {
                    ClsProtocollo p = (ClsProtocollo)e.Row.DataBoundItem;
                    // Only stored rows are updated here; a new row is inserted later through
                    // RowValidated or the save button.
                    if (p.ProtocoloID.HasValue)
                    {
                        string rslt = "";
                        // On a failed update the message is shown and the same cell is made
                        // current, selected and put back in edit mode, so the user can correct the
                        // rejected value, which is still held by the bound object.
                        if (!p.Update(ref rslt))
                        {
                            ClsException.GestException(rslt, Utility.enumErrorType.INFORMAZIONE, "grdProtocollo_CellEndEdit");
                            e.Row.IsCurrent = true;
                            this.grdProtocollo.Columns[e.ColumnIndex].IsCurrent = true;
                            this.grdProtocollo.PerformLayout();
                            this.grdProtocollo.TableElement.EndUpdate(true);
                            this.grdProtocollo.BeginEdit();
                            this.grdProtocollo.Focus();
                            this.grdProtocollo.ClearSelection();
                            this.grdProtocollo.Rows[e.Row.Index].Cells[e.ColumnIndex].IsSelected = true;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "grdProtocollo_CellEndEdit");
            }
        }
        /// <summary>
        /// Impendisco l'editing della riga con il dato gia caricato del database, tranne il numeratore e i flag di univocita; consento la modifica completa solo della riga usata dal form per inserimento nuovi dati
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grdProtocollo_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                //Hai a video un datasource
                if (e.Row.DataBoundItem != null)
                {
                    ClsProtocollo p = (ClsProtocollo)e.Row.DataBoundItem;
                    if (p.ProtocoloID.HasValue)
                    {
                        // The comparison trims and lowercases the column name. For a stored row
                        // every column except these three is cancelled; for example, editing Serie
                        // on a row with an ID is refused, while NumeroProtocollo stays editable.
                        // Rows without an ID stay fully editable.
                        if (e.Column.Name.Trim().ToLower() != "NumeroProtocollo".ToLower() &&
                            e.Column.Name.Trim().ToLower() != "DisbilitaUnivocitaUpdate".ToLower() &&
                            e.Column.Name.Trim().ToLower() != "DisabilitaUnivocitaInsert".ToLower())
                            e.Cancel = true;
                    }
                }               
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "grdProtocollo_CellBeginEdit");
            }
        }

        private void grdProtocollo_RowValidated(object sender, RowValidatedEventArgs e)
        {
            try
            {
                // Fires once the grid has validated a row, so leaving an edited row saves it
                // without pressing the save button.
                SalvaRiga(e.Row);  
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "grdProtocollo_RowValidated");
            }
        }



        /// <summary>
        /// Salvataggio dei dati nel collection
        /// </summary>
        /// <param name="dr"></param>
        private void SalvaRiga(GridViewRowInfo dr)
        {
            try
            {

                // The guards make calls during a reload, with no row or with an unbound row, end
                // without doing anything.
                if (this.bAnnulla)
                    return;
                
                if (dr == null)
                    return;
                
                if (dr.DataBoundItem != null)
                {
                    ClsProtocollo p = (ClsProtocollo)dr.DataBoundItem;
                    string rslt = "";
                    // A row without an ID is inserted, and any other row is updated.
                    if (!p.ProtocoloID.HasValue)
                    {
                        int id = 0;
                        if (!p.Insert(ref rslt, ref id))
                        {
                            ClsException.GestException(rslt, Utility.enumErrorType.INFORMAZIONE, "SalvaRiga");

                            dr.IsCurrent = true;
                            // Column index 3 is the Serie column in the designer's column order,
                            // so after a failed insert the Serie cell of that row is selected and
                            // opened for editing.
                            this.grdProtocollo.Columns[3].IsCurrent = true;
                            this.grdProtocollo.PerformLayout();
                            this.grdProtocollo.Focus();
                            this.grdProtocollo.ClearSelection();
                            this.grdProtocollo.TableElement.EndUpdate(true);
                            this.grdProtocollo.Rows[dr.Index].IsSelected = true;
                            this.grdProtocollo.Rows[dr.Index].Cells[3].IsSelected = true;
                            this.grdProtocollo.BeginEdit();
                            return;
                        }
                    }
                    else
                    {
                        // A failed update is only reported; unlike a failed insert, the row is not
                        // refocused.
                        if (!p.Update(ref rslt))
                            ClsException.GestException(rslt, Utility.enumErrorType.INFORMAZIONE, "SalvaRiga");
                    }
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "SalvaRiga");
            }
        }

       
        
        #endregion

       
    }
}
