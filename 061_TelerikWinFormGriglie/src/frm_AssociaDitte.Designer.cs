namespace TelerikWinFormGriglie
{
    partial class frm_AssociaDitte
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
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AssociaDitte));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.cmbAziendBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.grdBusDitte = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.lbl);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Controls.Add(this.cmbAziendBusiness);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel.Location = new System.Drawing.Point(0, 53);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(692, 50);
            this.radPanel.TabIndex = 3;
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(5, 16);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(100, 19);
            this.lbl.TabIndex = 5;
            this.lbl.Text = "Azienda Business";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(3, 11);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // cmbAziendBusiness
            // 
            this.cmbAziendBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendBusiness.Location = new System.Drawing.Point(111, 12);
            this.cmbAziendBusiness.Name = "cmbAziendBusiness";
            this.cmbAziendBusiness.Size = new System.Drawing.Size(569, 23);
            this.cmbAziendBusiness.TabIndex = 18;
            this.cmbAziendBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdBusDitte.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdBusDitte.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdBusDitte.Location = new System.Drawing.Point(0, 103);
            // 
            // 
            // 
            this.grdBusDitte.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdBusDitte.MasterTemplate.AllowCellContextMenu = false;
            this.grdBusDitte.MasterTemplate.AllowDeleteRow = false;
            this.grdBusDitte.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdBusDitte.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdBusDitte.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdBusDitte.MasterTemplate.EnableFiltering = true;
            this.grdBusDitte.MasterTemplate.EnableGrouping = false;
            this.grdBusDitte.MasterTemplate.MultiSelect = true;
            this.grdBusDitte.MasterTemplate.ShowFilteringRow = false;
            this.grdBusDitte.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdBusDitte.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdBusDitte.Name = "grdBusDitte";
            this.grdBusDitte.ShowGroupPanel = false;
            this.grdBusDitte.ShowHeaderCellButtons = true;
            this.grdBusDitte.Size = new System.Drawing.Size(692, 264);
            this.grdBusDitte.TabIndex = 1;
            this.grdBusDitte.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdBusDitte_CellBeginEdit);
            this.grdBusDitte.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdBusDitte_CellValidating);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova Riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga ";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 2;
            // 
            // frm_AssociaDitte
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdBusDitte);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.MinimumSize = new System.Drawing.Size(700, 0);
            this.Name = "frm_AssociaDitte";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Associazione ditte del gestionale - Business File";
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList cmbAziendBusiness;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdBusDitte;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    }
}
