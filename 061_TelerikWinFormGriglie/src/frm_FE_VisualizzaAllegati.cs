/*
 * Shows a list of attachment records in a read-only grid and lets the user open any attachment
 * with its default program or save it to a chosen folder. The constructor stores the collection
 * and builds the controls. The Load handler binds the collection to the grid and restores the
 * window size saved for the current login. The "View" command writes the attachment bytes to a
 * "_tmp_"-prefixed file under the local user root and launches it. On close, matching temporary
 * files are deleted and the window size is saved. Errors are passed to ClsException.GestException
 * rather than rethrown.
 */
namespace TelerikWinFormGriglie {
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Windows.Forms;
    using Telerik.WinControls.UI;
    
    
    public class frm_FE_VisualizzaAllegati : VELTADEX_RadForm {
        
        /// <summary>
        /// Collection given to the constructor; it becomes the grid's DataSource at Load, so each
        /// row's DataBoundItem is cast back to ClsAllegatiFe in the command handler.
        /// </summary>
        private Lanveren.BusinessObject.GestoreFramework.ClsAllegatiFe_Collection feAllegatiCol;
        
        /// <summary>
        /// Stores and restores the window size under the key "FORM_FE_VISUALIZZA_ALLEGATI" for the
        /// logged-in user.
        /// </summary>
        public ClsRecent clsRecent = new ClsRecent();
        
        /// <summary>
        /// Must match the Name given to the command columns in InitializeComponent; used to index
        /// the columns and compared case-insensitively in the click handler.
        /// </summary>
        private const string C_NOME_COLONNA_VIEW = "View";
        
        private const string C_NOME_COLONNA_DOWNLOAD = "download";
        
        private IContainer components;

        private VELTADEX_RadMenuItem tlbChiudi;

        private RadMenu rdMenuForm;

        private RadPanel pnlNomeForm;

        private VELTADEX_RadGridView grdAllegati;
        
        public frm_FE_VisualizzaAllegati(Lanveren.BusinessObject.GestoreFramework.ClsAllegatiFe_Collection _feAllegatiCol) {
            try {
                this.feAllegatiCol = _feAllegatiCol;
                // InitializeComponent must run before InitializeDesignComponent, which indexes
                // grid columns that only exist once the designer code has created them.
                this.InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (System.Exception ex) {
                // A construction failure is reported, not thrown, so the caller may still get a
                // partly built form.
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, ".ctor");
            }

        }
        
        private void tlbChiudi_Click(object sender, System.EventArgs e) {
            Cursor.Current = Cursors.WaitCursor;
            try {
                this.Close();
            }
            catch (System.Exception ex) {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "tlbChiudi_Click");
            }
            finally {
                Cursor.Current = Cursors.Default;
            }
        }
        
        private void FRM_FE_VisualizzaAllegati_Load(object sender, System.EventArgs e) {
            try {
                this.grdAllegati.DataSource = this.feAllegatiCol;
                int _width;
                int _height;
                // The saved size is applied only when GetRecent returns true; the form is
                // recentred because CenterScreen placement was computed for the designer size.
                if (this.clsRecent.GetRecent(ClsFramework.Login, "FORM_FE_VISUALIZZA_ALLEGATI", out _width, out _height)) {
                    this.Width = _width;
                    this.Height = _height;
                    this.CenterToScreen();
                }
            }
            catch (System.Exception ex) {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "frm_FE_VisualizzaAllegati_Load");
            }
        }

        private void FRM_FE_VisualizzaAllegati_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                try
                {
                    // Scans every file in the user root, not only files written by this form: any
                    // name containing "_tmp_" is deleted.
                    DirectoryInfo _dirInfo = new DirectoryInfo(ClsFramework.PATH_LOCAL_USER_ROOT);
                    foreach (FileInfo _info in _dirInfo.GetFiles())
                    {
                        if (_info.Name.Contains("_tmp_"))
                        {
                            _info.Delete();
                        }
                    }
                }
                catch { }
                this.clsRecent.SetRecent(ClsFramework.Login, "FORM_FE_VISUALIZZA_ALLEGATI", this.Width, this.Height);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "frm_FE_VisualizzaAllegati_FormClosed");
            }
        }

		#region INIT DESIGN, INIT BUSINESS, INIT CURRENT DATA

		public void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				// Replaces the designer title with a message looked up by this key.
				this.Text = GetMsg("12207F74-25C2-4BF9-ACE9-25F4C75CEB5E");

				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_DOWNLOAD])).Image = ClsUtilityTelerik.GetResourceIcon("icon_esporta");
				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_DOWNLOAD])).ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_DOWNLOAD])).TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_VIEW])).Image = ClsUtilityTelerik.GetResourceIcon("icon_toolbar_apri_con_programma_predefinito");
				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_VIEW])).ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
				((GridViewCommandColumn)(this.grdAllegati.Columns[C_NOME_COLONNA_VIEW])).TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;

				this.InizializzaLayoutGrigliePers = true;
			}
			catch (System.Exception ex)
			{
				ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "InitializeDesignComponent");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}

		}
		#endregion

		private void grdAllegati_CommandCellClick(object sender, GridViewCellEventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Clicks on rows without a bound item are ignored.
                if (e.Row == null)
                {
                    return;
                }
                if (e.Row.DataBoundItem == null)
                {
                    return;
                }

                ClsAllegatiFe _item = null;
                // _item is set only for the two command columns; for any other column it stays
                // null and neither branch below runs.
                if (e.Column.Name.ToLower() == C_NOME_COLONNA_VIEW.ToLower() || e.Column.Name.ToLower() == C_NOME_COLONNA_DOWNLOAD.ToLower())
                    _item = (ClsAllegatiFe)e.Row.DataBoundItem;


                if (e.Column.Name.ToLower() == C_NOME_COLONNA_VIEW.ToLower())
                {
                    // For an attachment named "a.pdf" the path becomes the user root plus
                    // "_tmp_a.pdf", after the name passes through ClsHelper.GetPathCharsChek; the
                    // "_tmp_" part is what the close handler matches when cleaning up.
                    string _temp = Path.Combine(ClsFramework.PATH_LOCAL_USER_ROOT, string.Format("_tmp_{0}", ClsHelper.GetPathCharsChek(_item.NomeAttachment)));
                    if (File.Exists(_temp))
                        File.Delete(_temp);

                    File.WriteAllBytes(_temp, _item.Attachment);
                    // Passing a file path to Process.Start opens it with the program associated
                    // with its extension.
                    Process.Start(_temp);
                }


                if (e.Column.Name.ToLower() == C_NOME_COLONNA_DOWNLOAD.ToLower())
                {
                    FolderBrowserDialog _fileDialog = new FolderBrowserDialog();
                    _fileDialog.ShowNewFolderButton = true;
                    // The wait cursor is cleared while the folder dialog is open and restored once
                    // it returns.
                    Cursor.Current = Cursors.Default;
                    _fileDialog.ShowDialog();
                    Cursor.Current = Cursors.WaitCursor;

                    // The dialog result is not checked; an empty selected path simply skips the
                    // save.
                    string _pathSaveFile = _fileDialog.SelectedPath.Trim();
                    if (_pathSaveFile != String.Empty)
                    {
                        // costruisco il nome file..
                        _pathSaveFile = Path.Combine(_pathSaveFile, ClsHelper.GetPathCharsChek(_item.NomeAttachment));
                        try
                        {
                            if (File.Exists(_pathSaveFile))
                                File.Delete(_pathSaveFile);


                            // An existing file of the same name is removed first, then the bytes
                            // are written and an informational message is shown.
                            File.WriteAllBytes(_pathSaveFile, _item.Attachment);

                            ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.frmStampaFatturaPDFUtilityErrConservaPDF, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                        }
                        catch (System.Exception ex)
                        {
                            // A write error is reported here, so the outer handler does not also
                            // report it.
                            ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "grdAllegati_CommandCellClick");
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "grdAllegati_CommandCellClick");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #region Component Designer generated code
        
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            // Releases the designer component container only during explicit disposal.
            if ((disposing && (components != null))) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a 50-pixel menu holding the close item above a grid that fills the
        /// rest. The grid shows name and description, keeps three bound columns hidden (including
        /// the raw bytes), and ends with the two command columns named by the constants.
        /// </summary>
        private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_VisualizzaAllegati));
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewImageColumn gridViewImageColumn1 = new Telerik.WinControls.UI.GridViewImageColumn();
			Telerik.WinControls.UI.GridViewCommandColumn gridViewCommandColumn1 = new Telerik.WinControls.UI.GridViewCommandColumn();
			Telerik.WinControls.UI.GridViewCommandColumn gridViewCommandColumn2 = new Telerik.WinControls.UI.GridViewCommandColumn();
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			this.tlbChiudi = new VELTADEX_RadMenuItem();
			this.pnlNomeForm = new Telerik.WinControls.UI.RadPanel();
			this.grdAllegati = new VELTADEX_RadGridView();
			this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
			((System.ComponentModel.ISupportInitialize)(this.pnlNomeForm)).BeginInit();
			this.pnlNomeForm.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdAllegati)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grdAllegati.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// tlbChiudi
			// 
			this.tlbChiudi.BorderHighlightColor = System.Drawing.Color.White;
			this.tlbChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.tlbChiudi.Image = ((System.Drawing.Image)(resources.GetObject("tlbChiudi.Image")));
			this.tlbChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.tlbChiudi.Name = "tlbChiudi";
			this.tlbChiudi.Tag = "Esci";
			this.tlbChiudi.Text = "Chiudi";
			this.tlbChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.tlbChiudi.ToolTipText = "Chiudi";
			this.tlbChiudi.Click += new System.EventHandler(this.tlbChiudi_Click);
			// 
			// pnlNomeForm
			// 
			this.pnlNomeForm.Controls.Add(this.grdAllegati);
			this.pnlNomeForm.Controls.Add(this.rdMenuForm);
			this.pnlNomeForm.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlNomeForm.Location = new System.Drawing.Point(0, 0);
			this.pnlNomeForm.Name = "pnlNomeForm";
			this.pnlNomeForm.Size = new System.Drawing.Size(692, 267);
			this.pnlNomeForm.TabIndex = 1;
			// 
			// grdAllegati
			// 
			this.grdAllegati.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grdAllegati.Location = new System.Drawing.Point(0, 50);
			// 
			// 
			// 
			this.grdAllegati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grdAllegati.MasterTemplate.AllowAddNewRow = false;
			this.grdAllegati.MasterTemplate.AllowCellContextMenu = false;
			this.grdAllegati.MasterTemplate.AllowDeleteRow = false;
			this.grdAllegati.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grdAllegati.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grdAllegati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
			gridViewTextBoxColumn1.FieldName = "NomeAttachment";
			gridViewTextBoxColumn1.HeaderText = "Nome Allegato";
			gridViewTextBoxColumn1.IsAutoGenerated = true;
			gridViewTextBoxColumn1.Name = "NomeAttachment";
			gridViewTextBoxColumn1.Width = 179;
			gridViewTextBoxColumn2.FieldName = "AlgoritmoCompressione";
			gridViewTextBoxColumn2.HeaderText = "Algoritmo Compressione";
			gridViewTextBoxColumn2.IsAutoGenerated = true;
			gridViewTextBoxColumn2.IsVisible = false;
			gridViewTextBoxColumn2.Name = "AlgoritmoCompressione";
			gridViewTextBoxColumn2.Width = 15;
			gridViewTextBoxColumn3.FieldName = "FormatoAttachment";
			gridViewTextBoxColumn3.HeaderText = "Formato Allegato";
			gridViewTextBoxColumn3.IsAutoGenerated = true;
			gridViewTextBoxColumn3.IsVisible = false;
			gridViewTextBoxColumn3.Name = "FormatoAttachment";
			gridViewTextBoxColumn3.Width = 16;
			gridViewTextBoxColumn4.FieldName = "DescrizioneAttachment";
			gridViewTextBoxColumn4.HeaderText = "Descrizione Allegato";
			gridViewTextBoxColumn4.IsAutoGenerated = true;
			gridViewTextBoxColumn4.Name = "DescrizioneAttachment";
			gridViewTextBoxColumn4.Width = 303;
			gridViewImageColumn1.DataType = typeof(byte[]);
			gridViewImageColumn1.FieldName = "Attachment";
			gridViewImageColumn1.HeaderText = "Allegato";
			gridViewImageColumn1.IsAutoGenerated = true;
			gridViewImageColumn1.IsVisible = false;
			gridViewImageColumn1.Name = "Attachment";
			gridViewImageColumn1.Width = 53;
			gridViewCommandColumn1.DefaultText = "Anteprima";
			gridViewCommandColumn1.HeaderText = "Apri file";
			gridViewCommandColumn1.MaxWidth = 90;
			gridViewCommandColumn1.Name = C_NOME_COLONNA_VIEW;
			gridViewCommandColumn1.Width = 90;
			gridViewCommandColumn2.HeaderText = "Esporta file";
			gridViewCommandColumn2.MaxWidth = 90;
			gridViewCommandColumn2.Name = C_NOME_COLONNA_DOWNLOAD;
			gridViewCommandColumn2.Width = 90;
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewImageColumn1);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewCommandColumn1);
			this.grdAllegati.MasterTemplate.Columns.Add(gridViewCommandColumn2);
			this.grdAllegati.MasterTemplate.EnableFiltering = true;
			this.grdAllegati.MasterTemplate.EnableGrouping = false;
			this.grdAllegati.MasterTemplate.ShowFilteringRow = false;
			this.grdAllegati.MasterTemplate.ShowHeaderCellButtons = true;
			this.grdAllegati.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grdAllegati.Name = "grdAllegati";
			this.grdAllegati.ReadOnly = true;
			this.grdAllegati.ShowHeaderCellButtons = true;
			this.grdAllegati.Size = new System.Drawing.Size(692, 217);
			this.grdAllegati.TabIndex = 1;
			this.grdAllegati.CommandCellClick += new Telerik.WinControls.UI.CommandCellClickEventHandler(this.grdAllegati_CommandCellClick);
			// 
			// rdMenuForm
			// 
			this.rdMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbChiudi});
			this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
			this.rdMenuForm.Name = "rdMenuForm";
			this.rdMenuForm.Size = new System.Drawing.Size(692, 50);
			this.rdMenuForm.TabIndex = 0;
			// 
			// frm_FE_VisualizzaAllegati
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(692, 267);
			this.Controls.Add(this.pnlNomeForm);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frm_FE_VisualizzaAllegati";
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Visualizza allegati fatture elettroniche passive";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FRM_FE_VisualizzaAllegati_FormClosed);
			this.Load += new System.EventHandler(this.FRM_FE_VisualizzaAllegati_Load);
			((System.ComponentModel.ISupportInitialize)(this.pnlNomeForm)).EndInit();
			this.pnlNomeForm.ResumeLayout(false);
			this.pnlNomeForm.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdAllegati.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grdAllegati)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		}
        #endregion
    }
}
