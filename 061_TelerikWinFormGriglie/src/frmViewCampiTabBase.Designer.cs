namespace TelerikWinFormGriglie
{
    partial class frmViewCampiTabBase
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.BindingSource dcGrid;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbCancella;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grGrid;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu radMenu1;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.GridViewTextBoxColumn colNome = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn colSelezionato = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmViewCampiTabBase));
            this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
            this.tlbCancella = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grGrid = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // tlbCancella
            // 
            this.tlbCancella.AccessibleDescription = "Cancella associazione";
            this.tlbCancella.AccessibleName = "Cancella associazione";
            this.tlbCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.tlbCancella.Name = "tlbCancella";
            this.tlbCancella.Tag = "Ripristina";
            this.tlbCancella.Text = "Ripristina";
            this.tlbCancella.ToolTipText = "Ripristina";
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 50);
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
            colNome.FieldName = "Nome";
            colNome.HeaderText = "Nome campo";
            colNome.Name = "Nome";
            colNome.ReadOnly = true;
            colNome.Width = 108;
            colSelezionato.FieldName = "Selezionato";
            colSelezionato.HeaderText = "Selezionato";
            colSelezionato.Name = "Selezionato";
            colSelezionato.Width = 554;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            colNome,
            colSelezionato});
            this.grGrid.MasterTemplate.EnableFiltering = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowFilteringRow = false;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 317);
            this.grGrid.TabIndex = 0;
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva ed esci";
            this.btnSalva.AccessibleName = "Salva ed esci";
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva ed esci";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva ed esci";
            this.btnSalva.Click += new System.EventHandler(this.tlbSalvaEsci_Click);
            // 
            // tlbRipristina
            // 
            this.tlbRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbRipristina.Image = ((System.Drawing.Image)(resources.GetObject("tlbRipristina.Image")));
            this.tlbRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbRipristina.Name = "tlbRipristina";
            this.tlbRipristina.Tag = "Ripristina";
            this.tlbRipristina.Text = "Ripristina";
            this.tlbRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbRipristina.ToolTipText = "Ripristina";
            this.tlbRipristina.Click += new System.EventHandler(this.tlbRipristina_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.tlbExit_Click);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.tlbRipristina,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 50);
            this.radMenu1.TabIndex = 7;
            // 
            // frmViewCampiTabBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.radMenu1);
            this.Name = "frmViewCampiTabBase";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Campi da visualizzare";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmViewCampiTabBase_FormClosed);
            this.Load += new System.EventHandler(this.frmViewCampiTabBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
