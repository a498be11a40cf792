/*
 * Shows and edits, in a Telerik grid, the list of association records between one company code and
 * entries of a registry collection, then writes the list back. The caller sets the code with
 * SetDitta before showing the form. Load puts the code into the title, fills lstAssociazione
 * through GetAssociazione, binds it with ReloadGrid (SetPreferences, then BindToCustomObjects) and
 * restores a saved window size. CellValidating and CellClick enforce the edit rules, Salva
 * persists the whole list, and FormClosed saves the size under the same key that Load reads.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using TelerikWinFormGriglie;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class Frm_AssocDitteAnagImprInf : VELTADEX_RadForm
    {
        /// <summary>
        /// Bound directly as the grid DataSource, so grid edits and deletions act on these items;
        /// Load always replaces it through the out parameter of GetAssociazione.
        /// </summary>
        private List<ClsZalveNixDitteBFDitteImpronta> lstAssociazione;
        /// <summary>
        /// Used both as the title argument and as the key for reading and saving the associations,
        /// so it must be set before the form loads.
        /// </summary>
        private string codDitta;

        private System.ComponentModel.IContainer components = null;
        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_RadGridView grd;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;

        public void SetDitta(string CodiceDitta)
        {
            codDitta = CodiceDitta;
        }

        /// <summary>
        /// Any list passed here is overwritten when Load runs, because GetAssociazione assigns
        /// lstAssociazione through an out parameter.
        /// </summary>
        public void SetListaAssociazioneGruppoUtenti(List<ClsZalveNixDitteBFDitteImpronta> listaAssociazione)
        {
            lstAssociazione = listaAssociazione;
        }

        /// <summary>
        /// Stores the window size per login; FormClosed writes it and Load reads it back under the
        /// same key string.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public Frm_AssocDitteAnagImprInf()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Load later passes this text to string.Format with codDitta, so a {0} placeholder
                // in it receives the company code.
                this.Text = base.GetMsg("40A80F00-378F-40E7-99BC-29BAD85F51CE");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Frm_AssocDitteAnagImprInf_FormClosed(object sender, FormClosedEventArgs e)
        {
            rec.SetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", this.Width, this.Height);
        }

        private void Frm_AssocDitteAnagImprInf_Load(object sender, EventArgs e)
        {
            try
            {
                this.Text = string.Format(this.Text, codDitta);
				ClsZalveNixDitteBFDitteImpronta dittaImpronta = new ClsZalveNixDitteBFDitteImpronta();

                // The grid is bound only when GetAssociazione returns true; otherwise it stays
                // empty and unbound.
                if(dittaImpronta.GetAssociazione(codDitta, out lstAssociazione)){
					ReloadGrid();
				}
				int formWidth = 0;
				int formHeight = 0;
				// The size is applied only when a saved record exists, and CenterToScreen
				// re-centers the form after the resize.
				if (rec.GetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", out formWidth, out formHeight))
				{
					this.Width = formWidth;
					this.Height = formHeight;
					CenterToScreen();
				}
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The form closes only on a successful save; on failure it stays open and keeps
                // the user's edits.
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // If the grid has no current row, the null reference on CurrentRow is caught and
                // reported below.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                this.grd.CurrentRow.Cells["CodiceAnagrafeDittaImprInf"].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Does nothing unless a cell is being edited.
            AnnullaModifiche(grd);
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Acts only when exactly one row is selected and the user confirms; MultiSelect is
            // enabled, so selecting several rows deletes nothing.
            if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
                if (ClsMessaggioCustom.show(enumErrore.ELIMINAZIONE_RIGA, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                    EliminaRiga();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        public void ReloadGrid()
        {
             try
            {
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void SetPreferences()
        {
            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
				grd.ShowGroupPanel = false;
				grd.MasterTemplate.EnableGrouping = false;
				grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void BindToCustomObjects()
        {
            try
            {
                GridViewCheckBoxColumn colPredefinito = (GridViewCheckBoxColumn)grd.Columns["Predefinito"];
                GridViewComboBoxColumn colCodAnag = (GridViewComboBoxColumn)grd.Columns["CodiceAnagrafeDittaImprInf"];
                ClsASZalveNixAnagrafiDitte_Collection anagCollezione = new ClsASZalveNixAnagrafiDitte_Collection();

                // The combo stores the item's Codice and shows its Descrizione, as set in
                // InitializeComponent.
                anagCollezione = ClsASZalveNixAnagrafiDitte.GetAllCollection();
                colCodAnag.DataSource = anagCollezione;

                // Lets the grid add columns for list properties that have no designer column.
                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = lstAssociazione;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        public void AnnullaModifiche(RadGridView grid)
        {
            if (grid.IsInEditMode)
            {
                // After cancelling, the grid is rebound from lstAssociazione and the selection
                // moves back one row.
                grid.CancelEdit();
                this.ReloadGrid();
                grid.GridNavigator.SelectPreviousRow(1);
            }
        }

        private bool Salva()
        {
            bool res = false;
            try
            {
				// Commits the cell being edited into the bound list; without it, the last typed
				// value would be missing from the save.
				grd.EndEdit();
                if (!new ClsZalveNixDitteBFDitteImpronta().SetAssociazione(lstAssociazione, codDitta))
                    return false;
                res = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                // Any exception is reported and counts as a failed save, so the form stays open.
                res = false;
            }
            return res;
        }


        private void EliminaRiga()
        {
            if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
            {
                // The row is deleted through the grid, which removes it from the bound list, and
                // then the grid is rebound.
                this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                this.ReloadGrid();
            }
        }

        private void grd_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            try
            {
                // A null value passes validation unchanged.
                if (e.Value == null) return;

                if (e.Column.Name == "Predefinito")
                {
                    ValidaPredefinito(e.Value, e.RowIndex);
                }

                if (e.Column.Name == "CodiceAnagrafeDittaImprInf")
                {
                    // Compares the new code with every other list item by position, so the grid
                    // row index must match the list index. Example: with codes X at 0 and Y at 1,
                    // setting row 1 to X matches i = 0 and is rejected.
                    for (int i = 0; i < lstAssociazione.Count; i++)
                    {
                        if (i != e.RowIndex && lstAssociazione[i].CodiceAnagrafeDittaImprInf == Convert.ToString(e.Value))
                        {
                            ClsException.GestException(enumErrore.CHIAVE_DUPLICATA);
                            // Cancelling keeps the cell in edit mode with the duplicate value
                            // refused.
                            e.Cancel = true;
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void ValidaPredefinito(object Value, int RowIndex)
        {
            try
            {
                if (Value == null) return;
                // Blank values are ignored before Convert.ToBoolean runs.
                if (Value.ToString().Trim().Length == 0) return;

                if (Convert.ToBoolean(Value))
                {
                    for (int i = 0; i < grd.Rows.Count; i++)
                    {
                        if (i != RowIndex)
                        {
                            // Makes the flag exclusive: with three rows and row 2 checked, rows 0
                            // and 1 are set to Off.
                            grd.Rows[i].Cells["Predefinito"].Value = Telerik.WinControls.Enumerations.ToggleState.Off;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            // Called on click as well as in validation, so the exclusive-flag rule also runs when
            // the checkbox is clicked.
            if (e.Column.Name == "Predefinito")
            {
                ValidaPredefinito(e.Value, e.RowIndex);
            }
        }

        private void Frm_AssocDitteAnagImprInf_FormClosing(object sender, FormClosingEventArgs e)
        {

        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a menu with five items above a grid with a hidden CodiceDittaBF
        /// column, the registry combo and the Predefinito checkbox; the Save item is wired to
        /// btnSalvaEsci_Click.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AssocDitteAnagImprInf));
            this.grd = new VELTADEX_RadGridView();
            this.btnSalvaRiga = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "CodiceDittaBF";
            gridViewTextBoxColumn1.HeaderText = "CodiceDittaBF";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDittaBF";
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CodiceAnagrafeDittaImprInf";
            gridViewComboBoxColumn1.HeaderText = "Codice anagrafe ditta impronta informatica";
            gridViewComboBoxColumn1.Name = "CodiceAnagrafeDittaImprInf";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 279;
            gridViewCheckBoxColumn1.FieldName = "Predefinito";
            gridViewCheckBoxColumn1.HeaderText = "Predefinito";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Predefinito";
            gridViewCheckBoxColumn1.Width = 383;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1,
            gridViewCheckBoxColumn1});
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 314);
            this.grd.TabIndex = 0;
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellClick);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva";
            this.btnSalvaRiga.Text = "Salva";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva";
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaRiga,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // Frm_AssocDitteAnagImprInf
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_AssocDitteAnagImprInf";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Associa ditta impronta informatica su ditta {0}";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_AssocDitteAnagImprInf_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_AssocDitteAnagImprInf_FormClosed);
            this.Load += new System.EventHandler(this.Frm_AssocDitteAnagImprInf_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
