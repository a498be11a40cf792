namespace AggiornaTabelleBase
{
    partial class frmImpostazioni
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSeleziona;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeseleziona;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private System.Windows.Forms.BindingSource testaTabellaBaseCollectionBindingSource;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdTabBase;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumenti;
        private Telerik.WinControls.UI.RadMenu radMenu;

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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioni));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSeleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeseleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.testaTabellaBaseCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.grdTabBase = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.testaTabellaBaseCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Elabora";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Elabora";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // rdmnuStrumenti
            // 
            this.rdmnuStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuStrumenti.Image")));
            this.rdmnuStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSeleziona,
            this.btnDeseleziona});
            this.rdmnuStrumenti.Name = "rdmnuStrumenti";
            this.rdmnuStrumenti.Text = "Strumenti";
            this.rdmnuStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuStrumenti.ToolTipText = "Strumenti";
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSeleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSeleziona.Image = null;
            this.btnSeleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Text = "Seleziona tutti";
            this.btnSeleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSeleziona.ToolTipText = "Seleziona tutti";
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // btnDeseleziona
            // 
            this.btnDeseleziona.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.btnDeseleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeseleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeseleziona.Image = null;
            this.btnDeseleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeseleziona.Name = "btnDeseleziona";
            this.btnDeseleziona.Text = "Deseleziona tutti";
            this.btnDeseleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeseleziona.ToolTipText = "Deseleziona tutti";
            this.btnDeseleziona.Click += new System.EventHandler(this.btnDeseleziona_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // testaTabellaBaseCollectionBindingSource
            // 
            this.testaTabellaBaseCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase_Collection);
            // 
            // grdTabBase
            // 
            this.grdTabBase.AutoScroll = true;
            this.grdTabBase.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdTabBase.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdTabBase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabBase.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.WinMenu;
            this.grdTabBase.Location = new System.Drawing.Point(0, 50);
            // 
            // 
            // 
            this.grdTabBase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabBase.MasterTemplate.AllowAddNewRow = false;
            this.grdTabBase.MasterTemplate.AllowCellContextMenu = false;
            this.grdTabBase.MasterTemplate.AllowDeleteRow = false;
            this.grdTabBase.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdTabBase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTabBase.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewCheckBoxColumn1.FieldName = "Selected";
            gridViewCheckBoxColumn1.HeaderText = "Selected";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.MaxWidth = 100;
            gridViewCheckBoxColumn1.Name = "Selected";
            gridViewCheckBoxColumn1.Width = 98;
            gridViewDecimalColumn1.DataType = typeof(int?);
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.MaxWidth = 100;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewDecimalColumn1.Width = 68;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Descrizione";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 496;
            this.grdTabBase.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1});
            this.grdTabBase.MasterTemplate.DataSource = this.testaTabellaBaseCollectionBindingSource;
            this.grdTabBase.MasterTemplate.EnableFiltering = true;
            this.grdTabBase.MasterTemplate.EnableGrouping = false;
            this.grdTabBase.MasterTemplate.ShowFilteringRow = false;
            this.grdTabBase.MasterTemplate.ShowGroupedColumns = true;
            this.grdTabBase.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTabBase.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdTabBase.Name = "grdTabBase";
            this.grdTabBase.ShowHeaderCellButtons = true;
            this.grdTabBase.Size = new System.Drawing.Size(692, 317);
            this.grdTabBase.TabIndex = 8;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.rdmnuStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 7;
            // 
            // frmImpostazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdTabBase);
            this.Controls.Add(this.radMenu);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Impostazioni";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Consolle_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.testaTabellaBaseCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
