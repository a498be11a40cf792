namespace TelerikWinFormGriglie
{
    partial class FrmSelezionaFascicoloCategoriaImport
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmSelezionaFascicoloCategoriaImport));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.lblGruppoDestinazione = new Telerik.WinControls.UI.RadLabel();
            this.ddlFascicoliImportabili = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.categoriaBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdCategorie = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.chDuplicaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnSelezionaFascicolo = new Telerik.WinControls.UI.RadButton();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicoliImportabili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.categoriaBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chDuplicaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFascicolo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(12, 18);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(56, 19);
            this.lblGruppoDestinazione.TabIndex = 19;
            this.lblGruppoDestinazione.Text = "Fascicolo";
            // 
            // ddlFascicoliImportabili
            // 
            this.ddlFascicoliImportabili.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFascicoliImportabili.Location = new System.Drawing.Point(82, 16);
            this.ddlFascicoliImportabili.Name = "ddlFascicoliImportabili";
            this.ddlFascicoliImportabili.Size = new System.Drawing.Size(401, 23);
            this.ddlFascicoliImportabili.TabIndex = 18;
            this.ddlFascicoliImportabili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFascicoliImportabili_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 45);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(59, 19);
            this.radLabel1.TabIndex = 21;
            this.radLabel1.Text = "Categoria";
            // 
            // categoriaBindingSource
            // 
            this.categoriaBindingSource.DataSource = typeof(Lanveren.BusinessObject.Utilities.Utility.Categoria);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(592, 50);
            this.radMenu.TabIndex = 24;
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
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // grdCategorie
            // 
            this.grdCategorie.Location = new System.Drawing.Point(82, 45);
            // 
            // 
            // 
            this.grdCategorie.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCategorie.MasterTemplate.AllowAddNewRow = false;
            this.grdCategorie.MasterTemplate.AllowCellContextMenu = false;
            this.grdCategorie.MasterTemplate.AllowDeleteRow = false;
            this.grdCategorie.MasterTemplate.AllowEditRow = false;
            this.grdCategorie.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCategorie.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCategorie.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewTextBoxColumn2.FieldName = "DescrizioneCategoria";
            gridViewTextBoxColumn2.HeaderText = "Descrizione Categoria";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "DescrizioneCategoria";
            gridViewTextBoxColumn2.Width = 371;
            this.grdCategorie.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdCategorie.MasterTemplate.DataSource = this.categoriaBindingSource;
            this.grdCategorie.MasterTemplate.EnableFiltering = true;
            this.grdCategorie.MasterTemplate.EnableGrouping = false;
            this.grdCategorie.MasterTemplate.MultiSelect = true;
            this.grdCategorie.MasterTemplate.ShowFilteringRow = false;
            this.grdCategorie.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCategorie.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdCategorie.Name = "grdCategorie";
            this.grdCategorie.ShowHeaderCellButtons = true;
            this.grdCategorie.Size = new System.Drawing.Size(401, 176);
            this.grdCategorie.TabIndex = 25;
            // 
            // chDuplicaFile
            // 
            this.chDuplicaFile.Location = new System.Drawing.Point(82, 252);
            this.chDuplicaFile.Name = "chDuplicaFile";
            this.chDuplicaFile.Size = new System.Drawing.Size(131, 18);
            this.chDuplicaFile.TabIndex = 26;
            this.chDuplicaFile.Text = "Duplica documento";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(82, 227);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(355, 19);
            this.radLabel2.TabIndex = 27;
            this.radLabel2.Text = "ATTENZIONE: Per selezionare più categorie utilizzare il tasto Ctrl";
            // 
            // btnSelezionaFascicolo
            // 
            this.btnSelezionaFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaFascicolo.Location = new System.Drawing.Point(489, 16);
            this.btnSelezionaFascicolo.Name = "btnSelezionaFascicolo";
            this.btnSelezionaFascicolo.Size = new System.Drawing.Size(23, 23);
            this.btnSelezionaFascicolo.TabIndex = 29;
            this.btnSelezionaFascicolo.Text = "+";
            this.btnSelezionaFascicolo.Click += new System.EventHandler(this.btnSelezionaFascicolo_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblGruppoDestinazione);
            this.radPanel1.Controls.Add(this.btnSelezionaFascicolo);
            this.radPanel1.Controls.Add(this.ddlFascicoliImportabili);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.chDuplicaFile);
            this.radPanel1.Controls.Add(this.grdCategorie);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 287);
            this.radPanel1.TabIndex = 30;
            // 
            // FrmSelezionaFascicoloCategoriaImport
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(592, 337);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmSelezionaFascicoloCategoriaImport";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Seleziona fascicolo - categoria";
            this.Load += new System.EventHandler(this.FrmSelezionaFascicoloCategoriaImport_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicoliImportabili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.categoriaBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chDuplicaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFascicolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.BindingSource categoriaBindingSource;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCategorie;
        private Telerik.WinControls.UI.RadDropDownList ddlFascicoliImportabili;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel lblGruppoDestinazione;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadCheckBox chDuplicaFile;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadButton btnSelezionaFascicolo;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
