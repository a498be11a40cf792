namespace TelerikWinFormGriglie
{
    partial class frmRicercaEsteseCategorie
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

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaEsteseCategorie));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSeleziona = new Telerik.WinControls.UI.CommandBarButton();
            this.btnFiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRimuovifiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNuovoFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizzaFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarRowElement2 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdElncoCategorie = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElncoCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElncoCategorie.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Name = "commandBarRowElement1";
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement3});
            this.commandBarRowElement1.Text = "";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement3";
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSeleziona,
            this.btnFiltro,
            this.btnRimuovifiltro,
            this.btnNuovoFascicolo,
            this.btnVisualizzaFascicolo,
            this.btnChiudi});
            this.commandBarStripElement3.Name = "commandBarStripElement3";
            this.commandBarStripElement3.Text = "";
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.AccessibleDescription = "Seleziona";
            this.btnSeleziona.AccessibleName = "Seleziona";
            this.btnSeleziona.DisplayName = "Seleziona";
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Tag = "Salva ed esci";
            this.btnSeleziona.Text = "Salva ed esci";
            this.btnSeleziona.ToolTipText = "Salva ed esci";
            // 
            // btnFiltro
            // 
            this.btnFiltro.AccessibleDescription = "Filtro";
            this.btnFiltro.AccessibleName = "Filtro";
            this.btnFiltro.DisplayName = "Filtro";
            this.btnFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltro.Image")));
            this.btnFiltro.Name = "btnFiltro";
            this.btnFiltro.Tag = "Applica Filtri";
            this.btnFiltro.Text = "Applica Filtri";
            this.btnFiltro.ToolTipText = "Applica Filtri";
            // 
            // btnRimuovifiltro
            // 
            this.btnRimuovifiltro.AccessibleDescription = "Rimuovi filtro";
            this.btnRimuovifiltro.AccessibleName = "Rimuovi filtro";
            this.btnRimuovifiltro.AutoSize = false;
            this.btnRimuovifiltro.Bounds = new System.Drawing.Rectangle(0, 0, 25, 26);
            this.btnRimuovifiltro.DisplayName = "Rimuovi filtro";
            this.btnRimuovifiltro.DrawText = false;
            this.btnRimuovifiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnRimuovifiltro.Image")));
            this.btnRimuovifiltro.Name = "btnRimuovifiltro";
            this.btnRimuovifiltro.Tag = "Rimuovi Filtri";
            this.btnRimuovifiltro.Text = "Rimuovi Filtri";
            this.btnRimuovifiltro.ToolTipText = "Rimuovi Filtri";
            // 
            // btnNuovoFascicolo
            // 
            this.btnNuovoFascicolo.AccessibleDescription = "NuovoFascicolo";
            this.btnNuovoFascicolo.AccessibleName = "NuovoFascicolo";
            this.btnNuovoFascicolo.DisplayName = "commandBarButton6";
            this.btnNuovoFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoFascicolo.Image")));
            this.btnNuovoFascicolo.Name = "btnNuovoFascicolo";
            this.btnNuovoFascicolo.Text = "Fascicoli";
            this.btnNuovoFascicolo.ToolTipText = "Nuovo Fascicolo";
            // 
            // btnVisualizzaFascicolo
            // 
            this.btnVisualizzaFascicolo.DisplayName = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaFascicolo.Image")));
            this.btnVisualizzaFascicolo.Name = "btnVisualizzaFascicolo";
            this.btnVisualizzaFascicolo.Text = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.ToolTipText = "Visualizza  Fascicolo";
            // 
            // btnChiudi
            // 
            this.btnChiudi.AutoSize = true;
            this.btnChiudi.DisplayName = "Chiudi";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.ToolTipText = "Esci";
            // 
            // commandBarRowElement2
            // 
            this.commandBarRowElement2.DisplayName = null;
            this.commandBarRowElement2.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement2.Name = "commandBarRowElement2";
            this.commandBarRowElement2.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1});
            this.commandBarRowElement2.Text = "";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement3";
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2,
            this.commandBarButton3,
            this.commandBarButton4,
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement1.Name = "commandBarStripElement3";
            this.commandBarStripElement1.Text = "";
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.AccessibleDescription = "Seleziona";
            this.commandBarButton1.AccessibleName = "Seleziona";
            this.commandBarButton1.DisplayName = "Seleziona";
            this.commandBarButton1.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton1.Image")));
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Tag = "Salva ed esci";
            this.commandBarButton1.Text = "Salva ed esci";
            this.commandBarButton1.ToolTipText = "Salva ed esci";
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.AccessibleDescription = "Filtro";
            this.commandBarButton2.AccessibleName = "Filtro";
            this.commandBarButton2.DisplayName = "Filtro";
            this.commandBarButton2.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton2.Image")));
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Tag = "Applica Filtri";
            this.commandBarButton2.Text = "Applica Filtri";
            this.commandBarButton2.ToolTipText = "Applica Filtri";
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.AccessibleDescription = "Rimuovi filtro";
            this.commandBarButton3.AccessibleName = "Rimuovi filtro";
            this.commandBarButton3.AutoSize = false;
            this.commandBarButton3.Bounds = new System.Drawing.Rectangle(0, 0, 25, 26);
            this.commandBarButton3.DisplayName = "Rimuovi filtro";
            this.commandBarButton3.DrawText = false;
            this.commandBarButton3.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton3.Image")));
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Tag = "Rimuovi Filtri";
            this.commandBarButton3.Text = "Rimuovi Filtri";
            this.commandBarButton3.ToolTipText = "Rimuovi Filtri";
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.AccessibleDescription = "NuovoFascicolo";
            this.commandBarButton4.AccessibleName = "NuovoFascicolo";
            this.commandBarButton4.DisplayName = "commandBarButton6";
            this.commandBarButton4.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton4.Image")));
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "Fascicoli";
            this.commandBarButton4.ToolTipText = "Nuovo Fascicolo";
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.DisplayName = "Visualizza Fascicolo";
            this.commandBarButton5.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton5.Image")));
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "Visualizza Fascicolo";
            this.commandBarButton5.ToolTipText = "Visualizza  Fascicolo";
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.AutoSize = true;
            this.commandBarButton6.DisplayName = "Chiudi";
            this.commandBarButton6.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton6.Image")));
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "Chiudi";
            this.commandBarButton6.ToolTipText = "Esci";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 1;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Seleziona";
            this.btnSalvaEsci.Text = "Seleziona";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Seleziona";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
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
            // grdElncoCategorie
            // 
            this.grdElncoCategorie.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElncoCategorie.Location = new System.Drawing.Point(0, 50);
            // 
            // grdElncoCategorie
            // 
            this.grdElncoCategorie.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdElncoCategorie.MasterTemplate.AllowAddNewRow = false;
            this.grdElncoCategorie.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdElncoCategorie.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewCheckBoxColumn1.FieldName = "Selected";
            gridViewCheckBoxColumn1.HeaderText = "Selected";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Selected";
            gridViewCheckBoxColumn1.Width = 76;
            gridViewDecimalColumn1.DataType = typeof(int?);
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.Width = 84;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Descrizione";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 504;
            this.grdElncoCategorie.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1});
            this.grdElncoCategorie.MasterTemplate.EnableFiltering = true;
            this.grdElncoCategorie.MasterTemplate.EnableGrouping = false;
            this.grdElncoCategorie.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdElncoCategorie.Name = "grdElncoCategorie";
            this.grdElncoCategorie.Size = new System.Drawing.Size(692, 317);
            this.grdElncoCategorie.TabIndex = 2;
            this.grdElncoCategorie.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdElncoCategorie_CellBeginEdit);
            // 
            // frmRicercaEsteseCategorie
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdElncoCategorie);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "frmRicercaEsteseCategorie";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Ricerca estesa seleziona categoria";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmRicercaEsteseCategorie_FormClosed);
            this.Load += new System.EventHandler(this.frmRicercaEsteseCategorie_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElncoCategorie.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElncoCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton btnSeleziona;
        private Telerik.WinControls.UI.CommandBarButton btnFiltro;
        private Telerik.WinControls.UI.CommandBarButton btnRimuovifiltro;
        private Telerik.WinControls.UI.CommandBarButton btnNuovoFascicolo;
        private Telerik.WinControls.UI.CommandBarButton btnVisualizzaFascicolo;
        private Telerik.WinControls.UI.CommandBarButton btnChiudi;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton2;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton4;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton6;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdElncoCategorie;
    }
}
