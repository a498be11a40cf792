/*
 * Loads the delegate records into an editable grid and saves edits back one row at a time. Load
 * calls ReloadGrid, which fetches a fresh collection, sets grid options and binds the combo
 * columns and data source. Save commits the open cell editor, then walks the rows: rows without an
 * Id are inserted and the rest are updated, stopping at the first failure. Delete refuses a
 * delegate linked to a company and asks for confirmation otherwise, while Restore refetches and
 * rebinds the collection. The window size is stored on close and restored on load under a fixed
 * key for the current login.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Localization;

namespace TelerikWinFormGriglie
{
    public partial class frm_DelegatiConservazione : VELTADEX_RadForm
    {
        /// <summary>
        /// Stores and reads the form's width and height under the key "FORM_DELEGATI_CONSERVAZIONE"
        /// for the current login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// The grid's data source: each grid row's DataBoundItem is one item of this collection,
        /// and ReloadGrid replaces the whole collection on every call.
        /// </summary>
        private ClsAsZalveNixDelegati_Collection collAsZalveNixDelegati = new ClsAsZalveNixDelegati_Collection();

        public frm_DelegatiConservazione()
        {
            try
            {
                #region InitializeComponent
                InitializeComponent();

                #endregion InitializeComponent

                // Runs after InitializeComponent so the title it sets replaces the designer's
                // "Delegati"; if either step throws, the error is logged and the form is still
                // built.
                InitializeDesignComponent();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        private void frm_DelegatiConservazione_Load(object sender, EventArgs e)
        {
            try
            {
                // The grid is bound before the size is restored, so a stored size also applies to
                // the bound grid, which fills the client area.
                this.ReloadGrid();

                int locWidth = 0;
                int locHeight = 0;

                // With no stored size, the designer size of 692x367 stays and the form is centered
                // by StartPosition; with one, the form is resized and then re-centered, since a
                // resize keeps the old top-left corner.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DELEGATI_CONSERVAZIONE", out locWidth, out locHeight))
                {
                    this.Width = locWidth;
                    this.Height = locHeight;
                    this.CenterToScreen();
                }
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "frm_DelegatiConservazione_Load");
            }
        }

        private void frm_DelegatiConservazione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Written here and read back by GetRecent at the next Load, so the last closed
                // size wins.
                rec.SetRecent(ClsFramework.Login, "FORM_DELEGATI_CONSERVAZIONE", this.Width, this.Height);

                ClsUtilityLayoutGrid.SaveLayoutGriglie(this);
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "frm_DelegatiConservazione_FormClosed");
            }
        }

        #region Gestione Object

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The title comes from a message looked up by key; if the lookup throws, the
                // designer title stays.
                this.Text = GetMsg("4EC1CF63-6B12-41D5-92D8-9541E5969B33");
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Metodo per ricaricare la griglia
        /// </summary>
        public void ReloadGrid()
        {
            try
            {
                // Each call fetches a new collection, so values bound before this call and never
                // saved do not carry over to the new binding.
                this.collAsZalveNixDelegati = ClsAsZalveNixDelegati.GetAllCollection();
                
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// Metodo per gestire proprietà sulla griglia
        /// </summary>
        private void SetPreferences()
        {
            try
            {
                // Grouping is turned off both here and in the designer, so the group panel stays
                // hidden even if a saved layout re-enabled it.
                this.grdDelegati.ShowGroupPanel = false;
                this.grdDelegati.MasterTemplate.EnableGrouping = false;
                this.grdDelegati.EnableHotTracking = true;
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "SetPreferences");
            }
        }

        private void BindToCustomObjects()
        {
            try
            {
                // Codes map to labels: the row stores the dictionary Key ("M"/"F") and the cell
                // shows the Value, because a Dictionary used as a DataSource yields KeyValuePair
                // items.
                Dictionary<string, string> dictSesso = new Dictionary<string, string>();
                dictSesso.Add("M", "Maschio");
                dictSesso.Add("F", "Femmina");
                GridViewComboBoxColumn cmbSesso = (GridViewComboBoxColumn)grdDelegati.Columns["Sesso"];
                cmbSesso.FieldName = "Sesso";
                cmbSesso.ValueMember = "Key";
                cmbSesso.DisplayMember = "Value";
                cmbSesso.DataSource = dictSesso;

                // For the subject type, "F" means a natural person and "G" a legal person; the "F"
                // code also occurs in the sex list, but each column has its own dictionary, so
                // they do not clash.
                Dictionary<string, string> dictTipoSoggetto = new Dictionary<string, string>();
                dictTipoSoggetto.Add("F", "Persona fisica");
                dictTipoSoggetto.Add("G", "Persona giuridica");
                GridViewComboBoxColumn cmbTipoSoggetto = (GridViewComboBoxColumn)grdDelegati.Columns["TipoSoggetto"];
                cmbTipoSoggetto.FieldName = "TipoSoggetto";
                cmbTipoSoggetto.ValueMember = "Key";
                cmbTipoSoggetto.DisplayMember = "Value";
                cmbTipoSoggetto.DataSource = dictTipoSoggetto;

                // The combo columns are set up before the DataSource is assigned, so bound values
                // already show their labels on the first display.
                this.grdDelegati.MasterTemplate.AutoGenerateColumns = true;
                this.grdDelegati.DataSource = collAsZalveNixDelegati;
                // Resizes the columns to fit their content, which overrides the widths set in the
                // designer.
                this.grdDelegati.BestFitColumns();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "BindToCustomObjects");
            }
        }

        /// <summary>
        /// Rejects any edited value containing a comma, for example "Rossi, Mario": an error is
        /// shown and the edit is cancelled. Null values pass, and any exception thrown here is
        /// swallowed, so the value is then accepted.
        /// </summary>
        private void grdDelegati_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.Value == null)
                {
                    return;
                }
                if (e.Value.ToString().Contains(","))
                {
                    ClsException.GestException(enumErrore.VirgolaNonConsentita, enumErrorType.ERRORE, new string[] { "," });
                    e.Cancel = true;
                }
            }
            catch { }
        }

        private void grdDelegati_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            // These defaults match the dictionary keys, so a new row shows "Maschio" and "Persona
            // fisica".
            e.Row.Cells["Sesso"].Value = "M";
            e.Row.Cells["TipoSoggetto"].Value = "F";
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Although MultiSelect is on, EliminaRigheSelezionate acts only on the current
                // row, so each click removes at most one record.
                if (grdDelegati.SelectedRows.Count > 0)
                {
                    EliminaRigheSelezionate();
                }
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught, enumErrorType.ERRORE, "btnEliminaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                Salva();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                this.ReloadGrid();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grdDelegati);
                // Editing starts on the "DescrSintetica" cell of whichever row is current after
                // the move.
                grdDelegati.CurrentRow.Cells["DescrSintetica"].BeginEdit();
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }
        }

        private void EliminaRigheSelezionate()
        {
            try
            {
                if (grdDelegati.MasterView.CurrentRow != null)
                {
                    // A direct cast: a null bound item gives null, which is checked next, while an
                    // item of another type throws and is logged by the catch below.
                    ClsAsZalveNixDelegati locDelegatoToDelete = (ClsAsZalveNixDelegati)grdDelegati.MasterView.CurrentRow.DataBoundItem;
                    if (locDelegatoToDelete != null)
                    {
                        // A delegate linked to a company is never deleted; an information message
                        // is shown instead.
                        if (locDelegatoToDelete.IsDelegatoAssociatoADitta())
                        {
                            ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.DelegatoAssociatoADitta), enumErrorType.INFORMAZIONE, "EliminaRigheSelezionate");
                        }
                        else
                        {
                            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.EliminaDelegato) == Utility.DialogResultBF.SI)
                            {
                                // The record is deleted first and the grid row second, so if
                                // Delete throws, the row stays in the grid.
                                locDelegatoToDelete.Delete();
                                grdDelegati.MasterView.CurrentRow.Delete();
                            }
                        }
                    }
                }
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught, enumErrorType.ERRORE, "EliminaRigheSelezionate");
            }
        }

        private bool Salva()
        {
            try
            {
                // Commits the cell being edited so that its value reaches the bound object before
                // the rows are saved.
                ClsWinFormGriglie.EndEditor(grdDelegati);

                string locDescrizione = string.Empty;

                // Rows are saved in view order, and the loop stops at the first failure; rows
                // saved before it stay saved.
                foreach (GridViewRowInfo locRow in this.grdDelegati.MasterView.Rows)
                {
                    if (!SalvaRiga(locRow, out locDescrizione))
                    {
                        // A failure reported only by a -1 result leaves the description empty, so
                        // no message is shown, but Salva still returns false.
                        if (locDescrizione?.Length > 0)
                        {
                            ClsException.GestException(enumErrore.SalvataggioInErrore, enumErrorType.ERRORE, new string[] { locDescrizione });
                        }
                        return false;
                    }
                }

                // On success locDescrizione is empty, either from the last SalvaRiga call or from
                // its initial value when there are no rows.
                ClsException.GestException(enumErrore.SalvataggioCompletato, enumErrorType.INFORMAZIONE, new string[] { locDescrizione });

                return true;
            }
            catch (Exception caught)
            {
                ClsException.GestException(caught, enumErrorType.ERRORE, "Salva");
            }

            return false;
        }

        /// <summary>
        /// Metodo per salvare il risultato
        /// </summary>
        /// <returns></returns>
        /// <remarks>
        /// Eventuali modifiche effettuate sulla griglia all'Enetr vengono salvate su questo modello
        /// </remarks>
        private bool SalvaRiga(GridViewRowInfo row, out string errore)
        {
            errore = string.Empty;

            try
            {
                if (row != null)
                {
                    ClsAsZalveNixDelegati locDelegato = row.DataBoundItem as ClsAsZalveNixDelegati;

                    if (locDelegato != null)
                    {
                        // The form is passed to the record before Update or Insert runs.
                        locDelegato.senderPerGestore = this;
                        int locId = -1;

                        // A record without an Id, such as a row just added in the grid, is
                        // inserted; one with an Id is updated. Either call returning -1 counts as
                        // a failure.
                        if (locDelegato.Id.HasValue)
                        {
                            locId = locDelegato.Update();
                        }
                        else
                        {
                            locId = locDelegato.Insert();
                        }

                        if (locId == -1)
                        {
                            return false;
                        }
                    }
                }

                // A null row, or a row whose bound item is not a ClsAsZalveNixDelegati, counts
                // as saved.
                return true;
            }
            catch (Exception caught)
            {
                // The full exception text is passed back to Salva, which shows it in the
                // save-error message.
                errore = caught.ToString();
            }

            return false;
        }
            #endregion Gestione Object
        }
}
