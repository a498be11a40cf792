/*
 * Shows the grouping-class records in an editable grid bound to an in-memory collection and lets
 * the user add, revert, delete and save rows. The constructor builds the controls, sets the title,
 * loads the collection and binds it, then moves to the last row. Editing is guarded by two grid
 * events: existing rows cannot change "Codice", and validation rejects duplicate codes and any
 * value containing "|". Saving walks every grid row and writes each bound object back, by update
 * or by delete-and-insert. The window size is restored on load and stored on close under the same
 * key per login, and errors are reported through ClsException.GestException instead of being
 * thrown.
 */
using Telerik.WinControls.UI;
using Telerik.WinControls;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_ClassiRaggruppamento : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region variabili
        /// <summary>
        /// Replaced on every ReloadGrid; the grid binds to it and grd_CellValidating searches it
        /// for duplicate codes.
        /// </summary>
        ClsClassiRaggruppamento_Collection collClassiRaggruppamento = new ClsClassiRaggruppamento_Collection();
        private const string NomeClasse = "frm_ClassiRaggruppamento";
        /// <summary>
        /// Holds the remembered window size, read in the Load handler and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #endregion
        #region Codice non generato
        /// <summary>
        /// InitializeComponent must run first because it creates grd; ReloadGrid must run before
        /// MoveCursorToLastRow so the rows exist. Any exception is logged under ".ctor" and the
        /// form is still constructed.
        /// </summary>
        public frm_ClassiRaggruppamento()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
                ReloadGrid();
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
            }
            catch (Exception ex)
            {ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor"); }

        }
        #region Metodi custom
        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in finally, so a failing message lookup still restores the
            // default cursor.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //cambia il testo del form
                this.Text = base.GetMsg("41658659-C7F6-4269-99EF-BF0D25461F53");
            }
            catch (Exception e)
            {
                Utility.ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally { Cursor.Current = Cursors.Default; }

        }
        /// <summary>
        /// Also serves the Ripristina button: fetching a fresh collection and rebinding discards
        /// unsaved grid edits.
        /// </summary>
        public void ReloadGrid() //ricarica la lista in maniera corretta, utilizzata al caricamento del form
        {
            try
            {
                collClassiRaggruppamento = ClsClassiRaggruppamento.GetAllCollection();
                SetPreferences();
                BindToCustomObjects();

            }
            catch (Exception err) { Utility.ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "ReloadGrid"); }
        }
        #region Col/griglie
        private void SetPreferences()
        {
            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;

            }
            catch (Exception Err) { Utility.ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "SetPreferences"); }
        }
        /// <summary>
        /// Imposta le sorgenti dati della griglia
        /// </summary>
        private void BindToCustomObjects()
        {
            try
            {
                // Columns are generated from the item properties, which gives the "Codice" column
                // the edit and validation handlers look up by name.
                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = collClassiRaggruppamento;
            }
            catch (Exception Err) { Utility.ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "BindToCustomObjects"); }
        }
        #endregion
        #endregion
        private void grd_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            try
            {
                // A row with a bound item is an existing record, so its code is locked; the new
                // row has no bound item yet, so a code can still be typed there.
                if (e.Column.Name == "Codice" && grd.MasterView.CurrentRow != null && (ClsClassiRaggruppamento)grd.MasterView.CurrentRow.DataBoundItem != null)
                {
                    e.Cancel = true;
                }
            }
            catch (Exception err)
            {
                Utility.ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "grd_CellBeginEdit");
            }
        }
        private void grd_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            try
            {
                // Without a row, column or value there is nothing to check, and the value is used
                // with ToString below.
                if (e.Row == null) { return; }
                if (e.Column == null) { return; }
                if (e.Value == null) { return; }

                if (e.Column.Name == "Codice")
                {
                    // A value equal to the old one is not searched, so confirming an unchanged
                    // code cannot match its own record; old "A1" and new "B2" searches for "B2".
                    if (e.OldValue == null || e.OldValue.ToString() != e.Value.ToString())
                    {// controlla che non sia già stato inserito
                        // Exact, case-sensitive string comparison against every record in the
                        // collection.
                        List<ClsClassiRaggruppamento> lista = collClassiRaggruppamento.FindAll(x => x.Codice == e.Value.ToString());
                        if (lista != null && lista.Count > 0)
                        {
                            ClsException.GestException(Utility.enumErrore._1928, enumErrorType.ERRORE, e.Value.ToString());
                            // Puts the old value back and cancels, so the duplicate never reaches
                            // the bound object.
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                            return;
                        }
                    }
                }
                // Applies to every column, not only "Codice": a value such as "A|B" is rejected
                // with error _16.
                if (e.Value.ToString().Contains("|"))
                {
                    ClsException.GestException(Utility.enumErrore._16, enumErrorType.ERRORE, "|");
                    e.Cancel = true;
                }
            }
            catch (Exception err) { Utility.ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "grd_CellValidating"); }
        }
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // After moving to the last row, editing starts in the first cell of whatever row
                // is then current.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click"); }
        }
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                ReloadGrid();
            }
            catch (Exception ex)
            {Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAnnullaRiga_Click"); }
        }
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // The check needs some selected row, but EliminaRigheSelezionate removes only the
                // current row, not each selected one.
                if (grd.SelectedRows.Count > 0)
                {
                    EliminaRigheSelezionate();
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEliminaRiga_Click"); }
        }
        private void EliminaRigheSelezionate()
        {
            try
            {
                if (grd.MasterView.CurrentRow != null)
                {
                    ClsClassiRaggruppamento obj = (ClsClassiRaggruppamento)grd.MasterView.CurrentRow.DataBoundItem;
                    if (obj != null)
                    {
                        // A record for which IsInCategoria or IsInLotto is true is refused with
                        // error _1046 carrying its code.
                        if (obj.IsInCategoria() || obj.IsInLotto())
                        {
                            Utility.ClsException.GestException(clsErrori.GetErrorDescription(Utility.enumErrore._1046, obj.Codice), enumErrorType.ERRORE, "EliminaRigheSelezionate");
                        }
                        else
                        {
                            if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore._2810) == Utility.DialogResultBF.Si)
                            {
                                // The stored record is deleted before the grid row, so if Delete
                                // throws the row stays visible.
                                obj.Delete();
                                grd.MasterView.CurrentRow.Delete();
                            }
                        }
                    }
                }

            }
            catch (Exception err)
            {
                Utility.ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "EliminaRigheSelezionate");
            }
        }
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // The form closes only when Salva reports that every row was saved.
                if (Salva()) { this.Close(); }
            }
            catch (Exception ex)
            {Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalvaEsci_Click"); }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// Returns false with the exception text in strErrore; a null row or a row without a bound
        /// item counts as success.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (row != null)
                {
                    ClsClassiRaggruppamento obj = (ClsClassiRaggruppamento)row.DataBoundItem;
                    if (obj != null)
                    {
                        // Records for which IsInCategoria or IsInLotto is true are updated in
                        // place; others are deleted and inserted again.
                        if (obj.IsInCategoria() || obj.IsInLotto())
                        {
                            obj.Update();
                        }
                        else
                        {
                            obj.Delete();
                            obj.Insert();
                        }
                    }
                }
                return true;
            }
            catch (Exception err)
            {
                strErrore = err.ToString();
                return false;
            }

        }
        private bool Salva()
        {
            try
            {
                string strErrore = string.Empty;
                radMenu.Focus();
                // Stops at the first failing row: earlier rows stay saved, later ones are not
                // tried, and the user sees only the generic error _1653, not strErrore.
                foreach (GridViewRowInfo row in grd.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out strErrore))
                    {
                        Utility.ClsException.GestException(Utility.enumErrore._1653, enumErrorType.ERRORE);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                Utility.ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // The result is ignored, so the form stays open whether or not the save succeeded.
            Salva();
        }
        private void frm_ClassiRaggruppamento_Load(object sender, EventArgs e)
        {
            try
            {
                int intLarghezza, intAltezza;

                // Size is applied and the form centred only when GetRecent returns true; otherwise
                // the designer size of 692 by 367 client pixels remains.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", out intLarghezza, out intAltezza))
                {
                    this.Width = intLarghezza;
                    this.Height = intAltezza;
                    this.CenterToScreen();
                }


            }
            catch (Exception ex)
            {Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_ClassiRaggruppamento_Load"); }
        }
        private void frm_ClassiRaggruppamento_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the final size under the same key the Load handler reads; a failure is
                // logged with ATTENZIONE severity rather than ERRORE.
                rec.SetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", this.Width, this.Height);
            }
            catch (Exception er) { Utility.ClsException.GestException(er.ToString(), enumErrorType.ATTENZIONE, "frm_ClassiRaggruppamento_FormClosed"); }
        }
        #endregion
    }
}
