namespace TelerikWinFormGriglie
{
    partial class Frm_WF_PermessiAttivitaGruppi
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate; in caso contrario, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione componenti

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_WF_PermessiAttivitaGruppi));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdPermessiGruppo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsWFAttivitaGruppiCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPermessiGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPermessiGruppo.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaGruppiCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 24;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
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
            // grdPermessiGruppo
            // 
            this.grdPermessiGruppo.AutoScroll = true;
            this.grdPermessiGruppo.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdPermessiGruppo.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdPermessiGruppo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdPermessiGruppo.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdPermessiGruppo.Location = new System.Drawing.Point(0, 50);
            // 
            // 
            // 
            this.grdPermessiGruppo.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdPermessiGruppo.MasterTemplate.AllowAddNewRow = false;
            this.grdPermessiGruppo.MasterTemplate.AllowCellContextMenu = false;
            this.grdPermessiGruppo.MasterTemplate.AllowDeleteRow = false;
            this.grdPermessiGruppo.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdPermessiGruppo.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdPermessiGruppo.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdPermessiGruppo.MasterTemplate.EnableGrouping = false;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "wmc_codice";
            gridViewDecimalColumn1.HeaderText = "wmc_codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "wmc_codice";
            gridViewTextBoxColumn1.FieldName = "CodGruppo";
            gridViewTextBoxColumn1.HeaderText = "CodGruppo";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodGruppo";
            gridViewTextBoxColumn2.FieldName = "GruppoDescrizione";
            gridViewTextBoxColumn2.HeaderText = "Gruppo";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "GruppoDescrizione";
            gridViewTextBoxColumn2.Width = 276;
            gridViewCheckBoxColumn1.FieldName = "Permesso";
            gridViewCheckBoxColumn1.HeaderText = "Permesso";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Permesso";
            gridViewCheckBoxColumn1.Width = 386;
            this.grdPermessiGruppo.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
            this.grdPermessiGruppo.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdPermessiGruppo.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdPermessiGruppo.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grdPermessiGruppo.MasterTemplate.DataSource = this.clsWFAttivitaGruppiCollectionBindingSource;
            this.grdPermessiGruppo.MasterTemplate.EnableFiltering = true;
            this.grdPermessiGruppo.MasterTemplate.MultiSelect = true;
            this.grdPermessiGruppo.MasterTemplate.ShowFilteringRow = false;
            this.grdPermessiGruppo.MasterTemplate.ShowGroupedColumns = true;
            this.grdPermessiGruppo.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdPermessiGruppo.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdPermessiGruppo.Name = "grdPermessiGruppo";
            this.grdPermessiGruppo.ShowHeaderCellButtons = true;
            this.grdPermessiGruppo.Size = new System.Drawing.Size(692, 317);
            this.grdPermessiGruppo.TabIndex = 9;
            this.grdPermessiGruppo.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdPermessiGruppo_CellBeginEdit);
            // 
            // clsWFAttivitaGruppiCollectionBindingSource
            // 
            this.clsWFAttivitaGruppiCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita_Gruppi_Collection);
            // 
            // Frm_WF_PermessiAttivitaGruppi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdPermessiGruppo);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Permessi task liberi - gruppi";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_WF_PermessiAttivitaGruppi_FormClosed);
            this.Load += new System.EventHandler(this.Frm_WF_PermessiAttivitaGruppi_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPermessiGruppo.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPermessiGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaGruppiCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        public Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdPermessiGruppo;
        private System.Windows.Forms.BindingSource clsWFAttivitaGruppiCollectionBindingSource;
    }
}
