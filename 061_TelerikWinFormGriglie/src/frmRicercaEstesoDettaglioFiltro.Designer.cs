namespace TelerikWinFormGriglie
{
  partial class frmRicercaEstesoDettaglioFiltro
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
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaEstesoDettaglioFiltro));
      Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
      this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
      this.btnFiltro = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
      this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
      this.txtTop = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
      this.grdElencoCategorie = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
      this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
      ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie.MasterTemplate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
      this.radPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // radMenuMetadato
      // 
      this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnFiltro,
            this.btnEsci});
      this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
      this.radMenuMetadato.Name = "radMenuMetadato";
      this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
      this.radMenuMetadato.TabIndex = 3;
      // 
      // btnFiltro
      // 
      this.btnFiltro.BorderHighlightColor = System.Drawing.Color.White;
      this.btnFiltro.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
      this.btnFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltro.Image")));
      this.btnFiltro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
      this.btnFiltro.Name = "btnFiltro";
      this.btnFiltro.Text = "Filtri";
      this.btnFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.btnFiltro.ToolTipText = "Filtri";
      this.btnFiltro.Click += new System.EventHandler(this.radMenuItem1_Click);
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
      // radLabel3
      // 
      this.radLabel3.Location = new System.Drawing.Point(12, 44);
      this.radLabel3.Name = "radLabel3";
      this.radLabel3.Size = new System.Drawing.Size(86, 19);
      this.radLabel3.TabIndex = 7;
      this.radLabel3.Text = "Record estratti";
      // 
      // txtVisibili
      // 
      this.txtVisibili.Enabled = false;
      this.txtVisibili.Location = new System.Drawing.Point(124, 11);
      this.txtVisibili.Name = "txtVisibili";
      this.txtVisibili.Size = new System.Drawing.Size(100, 23);
      this.txtVisibili.TabIndex = 8;
      this.txtVisibili.TabStop = false;
      // 
      // txtTop
      // 
      this.txtTop.Location = new System.Drawing.Point(124, 40);
      this.txtTop.Name = "txtTop";
      this.txtTop.Size = new System.Drawing.Size(100, 23);
      this.txtTop.TabIndex = 6;
      this.txtTop.TabStop = false;
      this.txtTop.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtTop_KeyPress);
      // 
      // radLabel1
      // 
      this.radLabel1.Location = new System.Drawing.Point(12, 15);
      this.radLabel1.Name = "radLabel1";
      this.radLabel1.Size = new System.Drawing.Size(106, 19);
      this.radLabel1.TabIndex = 5;
      this.radLabel1.Text = "Record visualizzati";
      // 
      // grdElencoCategorie
      // 
      this.grdElencoCategorie.Dock = System.Windows.Forms.DockStyle.Fill;
      this.grdElencoCategorie.Location = new System.Drawing.Point(0, 129);
      // 
      // 
      // 
      this.grdElencoCategorie.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      this.grdElencoCategorie.MasterTemplate.AllowAddNewRow = false;
      this.grdElencoCategorie.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
      this.grdElencoCategorie.MasterTemplate.EnableFiltering = true;
      this.grdElencoCategorie.MasterTemplate.EnableGrouping = false;
      this.grdElencoCategorie.MasterTemplate.ShowFilteringRow = false;
      this.grdElencoCategorie.MasterTemplate.ShowHeaderCellButtons = true;
      this.grdElencoCategorie.MasterTemplate.ViewDefinition = tableViewDefinition1;
      this.grdElencoCategorie.Name = "grdElencoCategorie";
      this.grdElencoCategorie.ReadOnly = true;
      this.grdElencoCategorie.ShowHeaderCellButtons = true;
      this.grdElencoCategorie.Size = new System.Drawing.Size(692, 238);
      this.grdElencoCategorie.TabIndex = 5;
      this.grdElencoCategorie.DoubleClick += new System.EventHandler(this.grdElncoCategorie_DoubleClick);
      this.grdElencoCategorie.Resize += new System.EventHandler(this.grdElncoCategorie_Resize);
      // 
      // radPanel1
      // 
      this.radPanel1.Controls.Add(this.radLabel1);
      this.radPanel1.Controls.Add(this.txtTop);
      this.radPanel1.Controls.Add(this.txtVisibili);
      this.radPanel1.Controls.Add(this.radLabel3);
      this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
      this.radPanel1.Location = new System.Drawing.Point(0, 50);
      this.radPanel1.Name = "radPanel1";
      this.radPanel1.Size = new System.Drawing.Size(692, 79);
      this.radPanel1.TabIndex = 0;
      // 
      // frmRicercaEstesoDettaglioFiltro
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(692, 367);
      this.Controls.Add(this.grdElencoCategorie);
      this.Controls.Add(this.radPanel1);
      this.Controls.Add(this.radMenuMetadato);
      this.Name = "frmRicercaEstesoDettaglioFiltro";
      // 
      // 
      // 
      this.RootElement.ApplyShapeToControl = true;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Ricerca estesa dettaglio filtro";
      this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmRicercaEstesoDettaglioFiltro_FormClosed);
      this.Load += new System.EventHandler(this.frmRicercaEstesoDettaglioFiltro_Load);
      ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie.MasterTemplate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
      this.radPanel1.ResumeLayout(false);
      this.radPanel1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();

    }

    #endregion

    private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdElencoCategorie;
    private Telerik.WinControls.UI.RadLabel radLabel3;
    private Telerik.WinControls.UI.RadTextBox txtVisibili;
    private Telerik.WinControls.UI.RadTextBox txtTop;
    private Telerik.WinControls.UI.RadLabel radLabel1;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFiltro;
    private Telerik.WinControls.UI.RadPanel radPanel1;
  }
}
