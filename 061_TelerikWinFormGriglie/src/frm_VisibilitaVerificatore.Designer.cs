namespace TelerikWinFormGriglie
{
    using System;
    
    public partial class frm_VisibilitaVerificatore
    {
        private System.ComponentModel.IContainer components;
        
        protected override void Dispose(bool disposing)
        {
            if ((disposing && (components != null)))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private Telerik.WinControls.UI.RadTextBox txtAnno;

        private Telerik.WinControls.UI.RadLabel radLabel1;

        private Telerik.WinControls.UI.RadLabel radLabel3;

        private Telerik.WinControls.UI.RadButton cmdAggiungi;

        private Telerik.WinControls.UI.RadDropDownList ddlTipodocumento;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grGrid;

        private System.Windows.Forms.BindingSource clsASVisibilitaVerificatoreCollectionBindingSource;

        private Telerik.WinControls.UI.RadMenu radMenu;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaTutte;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;

        private Telerik.WinControls.UI.RadPanel radPanel1;
        
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_VisibilitaVerificatore));
            this.txtAnno = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
            this.ddlTipodocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.grGrid = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsASVisibilitaVerificatoreCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaTutte = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipodocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsASVisibilitaVerificatoreCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtAnno
            // 
            this.txtAnno.Location = new System.Drawing.Point(360, 11);
            this.txtAnno.Name = "txtAnno";
            this.txtAnno.Size = new System.Drawing.Size(69, 23);
            this.txtAnno.TabIndex = 3;
            this.txtAnno.TabStop = false;
            this.txtAnno.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtAnno_TextChanging);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(318, 16);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(36, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Anno";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(5, 17);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(97, 19);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Tipo documento";
            // 
            // cmdAggiungi
            // 
            this.cmdAggiungi.Location = new System.Drawing.Point(435, 11);
            this.cmdAggiungi.Name = "cmdAggiungi";
            this.cmdAggiungi.Size = new System.Drawing.Size(23, 23);
            this.cmdAggiungi.TabIndex = 4;
            this.cmdAggiungi.Text = "+";
            this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
            // 
            // ddlTipodocumento
            // 
            this.ddlTipodocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipodocumento.Location = new System.Drawing.Point(108, 13);
            this.ddlTipodocumento.Name = "ddlTipodocumento";
            this.ddlTipodocumento.Size = new System.Drawing.Size(194, 23);
            this.ddlTipodocumento.TabIndex = 1;
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 110);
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
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "CodiceTipoDocumento";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "CodiceTipoDocumento";
            gridViewDecimalColumn1.Width = 70;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "Anno";
            gridViewDecimalColumn2.HeaderText = "Anno";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Anno";
            gridViewDecimalColumn2.Width = 63;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Tipo documento";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 529;
            this.grGrid.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
            this.grGrid.MasterTemplate.Columns.Add(gridViewDecimalColumn2);
            this.grGrid.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grGrid.MasterTemplate.DataSource = this.clsASVisibilitaVerificatoreCollectionBindingSource;
            this.grGrid.MasterTemplate.EnableFiltering = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowFilteringRow = false;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grGrid.Name = "grGrid";
            this.grGrid.ReadOnly = true;
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 257);
            this.grGrid.TabIndex = 5;
            // 
            // clsASVisibilitaVerificatoreCollectionBindingSource
            // 
            this.clsASVisibilitaVerificatoreCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsAS_VisibilitaVerificatore_Collection);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElimina,
            this.btnEliminaTutte,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 8;
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Tag = "";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Click += new System.EventHandler(this.tlbCancella_Click);
            // 
            // btnEliminaTutte
            // 
            this.btnEliminaTutte.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaTutte.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaTutte.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaTutte.Image")));
            this.btnEliminaTutte.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaTutte.Name = "btnEliminaTutte";
            this.btnEliminaTutte.Tag = "Elimina";
            this.btnEliminaTutte.Text = "Elimina tutto";
            this.btnEliminaTutte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaTutte.ToolTipText = "Elimina tutto";
            this.btnEliminaTutte.Click += new System.EventHandler(this.btnEliminaTutte_Click);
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
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.txtAnno);
            this.radPanel1.Controls.Add(this.ddlTipodocumento);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.cmdAggiungi);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 60);
            this.radPanel1.TabIndex = 1;
            // 
            // frm_VisibilitaVerificatore
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_VisibilitaVerificatore";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Visibilità verificatore";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_VisibilitaVerificatore_FormClosed);
            this.Load += new System.EventHandler(this.frm_VisibilitaVerificatore_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipodocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsASVisibilitaVerificatoreCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
