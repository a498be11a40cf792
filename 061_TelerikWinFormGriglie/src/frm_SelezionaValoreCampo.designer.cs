namespace TelerikWinFormGriglie
{
    partial class frm_SelezionaValoreCampo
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

        #region Codice generato da Progettazione componenti

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_SelezionaValoreCampo));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition3 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdSelezionaCampo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaCampo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaCampo.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 2;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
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
            // grdSelezionaCampo
            // 
            this.grdSelezionaCampo.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2;
            this.grdSelezionaCampo.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdSelezionaCampo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdSelezionaCampo.Location = new System.Drawing.Point(0, 50);
            // 
            // grdSelezionaCampo
            // 
            this.grdSelezionaCampo.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdSelezionaCampo.MasterTemplate.AllowAddNewRow = false;
            this.grdSelezionaCampo.MasterTemplate.AllowCellContextMenu = false;
            this.grdSelezionaCampo.MasterTemplate.AllowEditRow = false;
            this.grdSelezionaCampo.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdSelezionaCampo.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdSelezionaCampo.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdSelezionaCampo.MasterTemplate.EnableFiltering = true;
            this.grdSelezionaCampo.MasterTemplate.EnableGrouping = false;
            this.grdSelezionaCampo.MasterTemplate.MultiSelect = true;
            this.grdSelezionaCampo.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdSelezionaCampo.MasterTemplate.ViewDefinition = tableViewDefinition3;
            this.grdSelezionaCampo.Name = "grdSelezionaCampo";
            this.grdSelezionaCampo.ShowHeaderCellButtons = true;
            this.grdSelezionaCampo.Size = new System.Drawing.Size(692, 317);
            this.grdSelezionaCampo.TabIndex = 1;
            this.grdSelezionaCampo.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdSelezionaCampo_CellDoubleClick);
            this.grdSelezionaCampo.Click += new System.EventHandler(this.grdSelezionaCampo_Click);
            // 
            // frm_SelezionaValoreCampo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdSelezionaCampo);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_SelezionaValoreCampo";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Seleziona valore campo";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_SelezionaValoreCampo_FormClosed);
            this.Load += new System.EventHandler(this.frm_SelezionaValoreCampo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaCampo.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaCampo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdSelezionaCampo;

    }
}
