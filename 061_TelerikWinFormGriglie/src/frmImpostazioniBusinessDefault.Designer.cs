namespace TelerikWinFormGriglie
{
    partial class frmImpostazioniBusinessDefault
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniBusinessDefault));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.lblTipo = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.lblCategoria = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grGrid = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsOutlookBusinessDefaultCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsOutlookBusinessDefaultCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblTipo
            // 
            this.lblTipo.Location = new System.Drawing.Point(111, 40);
            this.lblTipo.Name = "lblTipo";
            this.lblTipo.Size = new System.Drawing.Size(30, 19);
            this.lblTipo.TabIndex = 39;
            this.lblTipo.Text = "Tipo";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 40);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(30, 19);
            this.radLabel2.TabIndex = 38;
            this.radLabel2.Text = "Tipo";
            // 
            // lblCategoria
            // 
            this.lblCategoria.Location = new System.Drawing.Point(111, 15);
            this.lblCategoria.Name = "lblCategoria";
            this.lblCategoria.Size = new System.Drawing.Size(59, 19);
            this.lblCategoria.TabIndex = 36;
            this.lblCategoria.Text = "Categoria";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 15);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(59, 19);
            this.radLabel4.TabIndex = 36;
            this.radLabel4.Text = "Categoria";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 8;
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
            this.btnSalva.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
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
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 130);
            // 
            // 
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowCellContextMenu = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grGrid.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "Codicecategoria";
            gridViewDecimalColumn1.HeaderText = "Codice Categoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "Codicecategoria";
            gridViewDecimalColumn1.Width = 162;
            gridViewTextBoxColumn1.FieldName = "TipoEmail";
            gridViewTextBoxColumn1.HeaderText = "Tipo Email";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "TipoEmail";
            gridViewTextBoxColumn1.Width = 202;
            gridViewTextBoxColumn2.FieldName = "CodiceBusOggetti";
            gridViewTextBoxColumn2.HeaderText = "Codice BusOggetti";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "CodiceBusOggetti";
            gridViewTextBoxColumn2.ReadOnly = true;
            gridViewTextBoxColumn2.Width = 138;
            gridViewTextBoxColumn3.FieldName = "Descrizione";
            gridViewTextBoxColumn3.HeaderText = "Descrizione";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Descrizione";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 96;
            gridViewCheckBoxColumn1.FieldName = "Selezionato";
            gridViewCheckBoxColumn1.HeaderText = "Selezionato";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Selezionato";
            gridViewCheckBoxColumn1.Width = 428;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewCheckBoxColumn1});
            this.grGrid.MasterTemplate.DataSource = this.clsOutlookBusinessDefaultCollectionBindingSource;
            this.grGrid.MasterTemplate.EnableFiltering = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowFilteringRow = false;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 237);
            this.grGrid.TabIndex = 3;
            // 
            // clsOutlookBusinessDefaultCollectionBindingSource
            // 
            this.clsOutlookBusinessDefaultCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsOutlook_Business_Default_Collection);
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.lblTipo);
            this.radPanel2.Controls.Add(this.radLabel2);
            this.radPanel2.Controls.Add(this.lblCategoria);
            this.radPanel2.Controls.Add(this.radLabel4);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel2.Location = new System.Drawing.Point(0, 50);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(692, 80);
            this.radPanel2.TabIndex = 1;
            // 
            // frmImpostazioniBusinessDefault
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.radPanel2);
            this.Controls.Add(this.radMenu);
            this.Name = "frmImpostazioniBusinessDefault";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Outlook Business";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniBusinessDefault_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniBusinessDefault_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsOutlookBusinessDefaultCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadLabel lblCategoria;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadLabel lblTipo;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grGrid;
        private System.Windows.Forms.BindingSource clsOutlookBusinessDefaultCollectionBindingSource;
        private Telerik.WinControls.UI.RadPanel radPanel2;
    }
}
