namespace TelerikWinFormGriglie
{
    partial class frmProtocollo
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProtocollo));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbSalvaEdEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdProtocollo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsProtocolloCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsProtocolloCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovo,
            this.tlbSalvaEdEsci,
            this.btnAnnulla,
            this.btnChiudi,
            this.btnStrumenti});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 7;
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuovo";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // tlbSalvaEdEsci
            // 
            this.tlbSalvaEdEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbSalvaEdEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbSalvaEdEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalvaEdEsci.Image")));
            this.tlbSalvaEdEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbSalvaEdEsci.Name = "tlbSalvaEdEsci";
            this.tlbSalvaEdEsci.Tag = "Salva";
            this.tlbSalvaEdEsci.Text = "Salva";
            this.tlbSalvaEdEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbSalvaEdEsci.ToolTipText = "Salva";
            this.tlbSalvaEdEsci.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElmina_Click);
            // 
            // grdProtocollo
            // 
            this.grdProtocollo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdProtocollo.Location = new System.Drawing.Point(0, 50);
            // 
            // 
            // 
            this.grdProtocollo.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdProtocollo.MasterTemplate.AllowAddNewRow = false;
            this.grdProtocollo.MasterTemplate.AllowCellContextMenu = false;
            this.grdProtocollo.MasterTemplate.AllowDeleteRow = false;
            this.grdProtocollo.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdProtocollo.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdProtocollo.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.HeaderText = "Codice Ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "ProtocoloID";
            gridViewDecimalColumn1.HeaderText = "Id Protocollo";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "ProtocoloID";
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "Tipo";
            gridViewComboBoxColumn1.HeaderText = "Tipo";
            gridViewComboBoxColumn1.Name = "ddlTipo";
            gridViewComboBoxColumn1.Width = 54;
            gridViewTextBoxColumn2.FieldName = "Serie";
            gridViewTextBoxColumn2.HeaderText = "Serie";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Serie";
            gridViewTextBoxColumn2.Width = 57;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "Anno";
            gridViewDecimalColumn2.HeaderText = "Anno";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Anno";
            gridViewDecimalColumn2.Width = 60;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "NumeroProtocollo";
            gridViewDecimalColumn3.HeaderText = "Ultimo numero usato";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.Name = "NumeroProtocollo";
            gridViewDecimalColumn3.Width = 150;
            gridViewCheckBoxColumn1.FieldName = "DisbilitaUnivocitaUpdate";
            gridViewCheckBoxColumn1.HeaderText = "Disabilita univocità modifica";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "DisbilitaUnivocitaUpdate";
            gridViewCheckBoxColumn1.Width = 207;
            gridViewCheckBoxColumn2.FieldName = "DisabilitaUnivocitaInsert";
            gridViewCheckBoxColumn2.HeaderText = "Disabilita univocità inserimento";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "DisabilitaUnivocitaInsert";
            gridViewCheckBoxColumn2.Width = 134;
            this.grdProtocollo.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewDecimalColumn1,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2});
            this.grdProtocollo.MasterTemplate.DataSource = this.clsProtocolloCollectionBindingSource;
            this.grdProtocollo.MasterTemplate.EnableFiltering = true;
            this.grdProtocollo.MasterTemplate.EnableGrouping = false;
            this.grdProtocollo.MasterTemplate.ShowFilteringRow = false;
            this.grdProtocollo.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdProtocollo.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdProtocollo.Name = "grdProtocollo";
            this.grdProtocollo.ShowHeaderCellButtons = true;
            this.grdProtocollo.Size = new System.Drawing.Size(692, 317);
            this.grdProtocollo.TabIndex = 47;
            // 
            // clsProtocolloCollectionBindingSource
            // 
            this.clsProtocolloCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsProtocollo_Collection);
            // 
            // frmProtocollo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdProtocollo);
            this.Controls.Add(this.radMenu);
            this.Name = "frmProtocollo";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Numeratori protocollo";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmProtocollo_FormClosed);
            this.Load += new System.EventHandler(this.frmProtocollo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsProtocolloCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.grdProtocollo.CellBeginEdit += this.grdProtocollo_CellBeginEdit;
            this.grdProtocollo.CellEndEdit += this.grdProtocollo_CellEndEdit;
            this.grdProtocollo.RowValidated += this.grdProtocollo_RowValidated;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbSalvaEdEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private System.Windows.Forms.BindingSource clsProtocolloCollectionBindingSource;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdProtocollo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    }
}
