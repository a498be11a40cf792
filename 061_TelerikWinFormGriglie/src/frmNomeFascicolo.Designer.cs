namespace TelerikWinFormGriglie
{
    partial class frmNomeFascicolo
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmNomeFascicolo));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdBusOggetti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.bUSOggettiCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusOggetti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusOggetti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bUSOggettiCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnElimina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 53);
            this.radMenu.TabIndex = 8;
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
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Tag = "Elimina riga";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
            // grdBusOggetti
            // 
            this.grdBusOggetti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdBusOggetti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdBusOggetti.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grdBusOggetti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdBusOggetti.MasterTemplate.AllowAddNewRow = false;
            this.grdBusOggetti.MasterTemplate.AllowCellContextMenu = false;
            this.grdBusOggetti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdBusOggetti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdBusOggetti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Codice";
            gridViewTextBoxColumn1.HeaderText = "Codice";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Codice";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 70;
            gridViewTextBoxColumn2.FieldName = "Descrizione";
            gridViewTextBoxColumn2.HeaderText = "Descrizione";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Descrizione";
            gridViewTextBoxColumn2.ReadOnly = true;
            gridViewTextBoxColumn2.Width = 98;
            gridViewTextBoxColumn3.FieldName = "TabellaGestionale";
            gridViewTextBoxColumn3.HeaderText = "Tabella Gestionale";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "TabellaGestionale";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 135;
            gridViewTextBoxColumn4.FieldName = "CampiSalvataggioDoc";
            gridViewTextBoxColumn4.HeaderText = "Parametri Funzione";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "CampiSalvataggioDoc";
            gridViewTextBoxColumn4.ReadOnly = true;
            gridViewTextBoxColumn4.Width = 142;
            gridViewTextBoxColumn5.FieldName = "FunzioneNomeFascicolo";
            gridViewTextBoxColumn5.HeaderText = "Nome Funzione Fascicolo";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "FunzioneNomeFascicolo";
            gridViewTextBoxColumn5.Width = 217;
            this.grdBusOggetti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5});
            this.grdBusOggetti.MasterTemplate.DataSource = this.bUSOggettiCollectionBindingSource;
            this.grdBusOggetti.MasterTemplate.EnableFiltering = true;
            this.grdBusOggetti.MasterTemplate.EnableGrouping = false;
            this.grdBusOggetti.MasterTemplate.MultiSelect = true;
            this.grdBusOggetti.MasterTemplate.ShowFilteringRow = false;
            this.grdBusOggetti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdBusOggetti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdBusOggetti.Name = "grdBusOggetti";
            this.grdBusOggetti.NewRowEnterKeyMode = Telerik.WinControls.UI.RadGridViewNewRowEnterKeyMode.EnterMovesToNextRow;
            this.grdBusOggetti.ShowHeaderCellButtons = true;
            this.grdBusOggetti.Size = new System.Drawing.Size(692, 314);
            this.grdBusOggetti.TabIndex = 9;
            // 
            // bUSOggettiCollectionBindingSource
            // 
            this.bUSOggettiCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsBusOggetti.BUS_Oggetti_Collection);
            // 
            // frmNomeFascicolo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdBusOggetti);
            this.Controls.Add(this.radMenu);
            this.Name = "frmNomeFascicolo";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Nome fascicolo";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmNomeFascicolo_FormClosed);
            this.Load += new System.EventHandler(this.frmNomeFascicolo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusOggetti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusOggetti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bUSOggettiCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdBusOggetti;
        private System.Windows.Forms.BindingSource bUSOggettiCollectionBindingSource;
    }
}
