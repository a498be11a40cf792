using VELTADEX_Utility = Lanveren.BusinessObject.Utilities;

namespace RegistrazioneBF
{
    partial class Frm_Registrazione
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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Registrazione));
            this.lblFileLicenza = new Telerik.WinControls.UI.RadLabel();
            this.edNomeComputer = new Telerik.WinControls.UI.RadTextBox();
            this.lblNomeComputer = new Telerik.WinControls.UI.RadLabel();
            this.edIdMacchina = new Telerik.WinControls.UI.RadTextBox();
            this.lblIdMacchina = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new VELTADEX_Utility.VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_Utility.VELTADEX_RadMenuItem();
            this.btnInfoLicenza = new VELTADEX_Utility.VELTADEX_RadMenuItem();
            this.edFileLicenza = new Telerik.WinControls.UI.RadBrowseEditor();
            ((System.ComponentModel.ISupportInitialize)(this.lblFileLicenza)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNomeComputer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeComputer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edFileLicenza)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblFileLicenza
            // 
            this.lblFileLicenza.Location = new System.Drawing.Point(12, 125);
            this.lblFileLicenza.Name = "lblFileLicenza";
            this.lblFileLicenza.Size = new System.Drawing.Size(111, 19);
            this.lblFileLicenza.TabIndex = 22;
            this.lblFileLicenza.Text = "File Licenza ( *. dat)";
            // 
            // edNomeComputer
            // 
            this.edNomeComputer.Enabled = false;
            this.edNomeComputer.Location = new System.Drawing.Point(129, 93);
            this.edNomeComputer.Name = "edNomeComputer";
            this.edNomeComputer.Size = new System.Drawing.Size(334, 23);
            this.edNomeComputer.TabIndex = 1;
            this.edNomeComputer.TabStop = false;
            // 
            // lblNomeComputer
            // 
            this.lblNomeComputer.Location = new System.Drawing.Point(12, 97);
            this.lblNomeComputer.Name = "lblNomeComputer";
            this.lblNomeComputer.Size = new System.Drawing.Size(98, 19);
            this.lblNomeComputer.TabIndex = 25;
            this.lblNomeComputer.Text = "Nome Computer";
            // 
            // edIdMacchina
            // 
            this.edIdMacchina.Enabled = false;
            this.edIdMacchina.Location = new System.Drawing.Point(129, 64);
            this.edIdMacchina.Name = "edIdMacchina";
            this.edIdMacchina.Size = new System.Drawing.Size(334, 23);
            this.edIdMacchina.TabIndex = 0;
            this.edIdMacchina.TabStop = false;
            // 
            // lblIdMacchina
            // 
            this.lblIdMacchina.Location = new System.Drawing.Point(12, 68);
            this.lblIdMacchina.Name = "lblIdMacchina";
            this.lblIdMacchina.Size = new System.Drawing.Size(73, 19);
            this.lblIdMacchina.TabIndex = 27;
            this.lblIdMacchina.Text = "ID macchina";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnInfoLicenza,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(511, 50);
            this.radMenuMetadato.TabIndex = 29;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Attiva licenza";
            this.btnElabora.Text = "Salva";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Salva";
            this.btnElabora.Click += new System.EventHandler(this.BtnElabora_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.BorderHighlightColor = System.Drawing.Color.White;
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Info licenza";
            this.btnInfoLicenza.Text = "Info licenza";
            this.btnInfoLicenza.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnInfoLicenza.ToolTipText = "Info licenza";
            this.btnInfoLicenza.Click += new System.EventHandler(this.BtnInfoLicenza_Click);
            // 
            // edFileLicenza
            // 
            this.edFileLicenza.Location = new System.Drawing.Point(129, 122);
            this.edFileLicenza.Name = "edFileLicenza";
            this.edFileLicenza.Size = new System.Drawing.Size(334, 22);
            this.edFileLicenza.TabIndex = 23;
            // 
            // Frm_Registrazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(511, 187);
            this.Controls.Add(this.edFileLicenza);
            this.Controls.Add(this.edIdMacchina);
            this.Controls.Add(this.lblIdMacchina);
            this.Controls.Add(this.edNomeComputer);
            this.Controls.Add(this.lblNomeComputer);
            this.Controls.Add(this.lblFileLicenza);
            this.Controls.Add(this.radMenuMetadato);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_Registrazione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Registrazione licenza";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_Registrazione_FormClosing);
            this.Load += new System.EventHandler(this.Frm_Registrazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblFileLicenza)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNomeComputer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeComputer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edFileLicenza)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadLabel lblFileLicenza;
        private Telerik.WinControls.UI.RadTextBox edNomeComputer;
        private Telerik.WinControls.UI.RadLabel lblNomeComputer;
        private Telerik.WinControls.UI.RadTextBox edIdMacchina;
        private Telerik.WinControls.UI.RadLabel lblIdMacchina;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private VELTADEX_Utility.VELTADEX_RadMenuItem btnElabora;
        private VELTADEX_Utility.VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_Utility.VELTADEX_RadMenuItem btnInfoLicenza;
        private Telerik.WinControls.UI.RadBrowseEditor edFileLicenza;
    }
}
