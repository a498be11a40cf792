namespace TelerikWinFormGriglie
{
    partial class frm_FE_AggiornaStatoSDI
    {
        private const string NomeClasse = "frm_FE_AggiornaStatoSDI";
        private System.ComponentModel.IContainer components = null;
        #region Menù
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem AbilitaFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList dropStatoSDI;
        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_AggiornaStatoSDI));
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.dropStatoSDI = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dropStatoSDI)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.dropStatoSDI);
            this.radPanel.Controls.Add(this.radLabel1);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 50);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(492, 117);
            this.radPanel.TabIndex = 1;
            // 
            // dropStatoSDI
            // 
            this.dropStatoSDI.Location = new System.Drawing.Point(195, 13);
            this.dropStatoSDI.Name = "dropStatoSDI";
            this.dropStatoSDI.Size = new System.Drawing.Size(230, 23);
            this.dropStatoSDI.TabIndex = 1;
            this.dropStatoSDI.Text = "Stato SDI";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 17);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(173, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Seleziona lo Stato da applicare";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Click += new System.EventHandler(this.btnAggiornaStato_Click);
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
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(492, 50);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // frm_FE_AggiornaStatoSDI
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(492, 167);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Aggiorna stato fattura";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_AggiornaStatoSDI_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_AggiornaStatoSDI_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dropStatoSDI)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
