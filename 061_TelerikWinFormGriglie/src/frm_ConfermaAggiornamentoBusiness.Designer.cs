namespace TelerikWinFormGriglie
{
    partial class frm_ConfermaAggiornamentoBusiness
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ConfermaAggiornamentoBusiness));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radGroupSicurezzaEstesa = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel31 = new Telerik.WinControls.UI.RadLabel();
            this.lblAziendaBusiness = new Telerik.WinControls.UI.RadLabel();
            this.chkBarcode = new Telerik.WinControls.UI.RadCheckBox();
            this.chkFE = new Telerik.WinControls.UI.RadCheckBox();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupSicurezzaEstesa)).BeginInit();
            this.radGroupSicurezzaEstesa.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBarcode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalva,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(551, 50);
            this.radMenu.TabIndex = 6;
            // 
            // tlbSalva
            // 
            this.tlbSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbSalva.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Image")));
            this.tlbSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbSalva.Name = "tlbSalva";
            this.tlbSalva.Text = "Salva";
            this.tlbSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbSalva.ToolTipText = "Salva";
            this.tlbSalva.Click += new System.EventHandler(this.tlbSalva_Click);
            // 
            // tlbEsci
            // 
            this.tlbEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Image")));
            this.tlbEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Tag = "Esci";
            this.tlbEsci.Text = "Chiudi";
            this.tlbEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbEsci.ToolTipText = "Chiudi";
            this.tlbEsci.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // radGroupSicurezzaEstesa
            // 
            this.radGroupSicurezzaEstesa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupSicurezzaEstesa.Controls.Add(this.radLabel31);
            this.radGroupSicurezzaEstesa.Controls.Add(this.lblAziendaBusiness);
            this.radGroupSicurezzaEstesa.Controls.Add(this.chkBarcode);
            this.radGroupSicurezzaEstesa.Controls.Add(this.chkFE);
            this.radGroupSicurezzaEstesa.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupSicurezzaEstesa.HeaderText = "Aggiornamento Business";
            this.radGroupSicurezzaEstesa.Location = new System.Drawing.Point(6, 6);
            this.radGroupSicurezzaEstesa.Name = "radGroupSicurezzaEstesa";
            this.radGroupSicurezzaEstesa.RootElement.MinSize = new System.Drawing.Size(0, 0);
            this.radGroupSicurezzaEstesa.Size = new System.Drawing.Size(537, 132);
            this.radGroupSicurezzaEstesa.TabIndex = 34;
            this.radGroupSicurezzaEstesa.Text = "Aggiornamento Business";
            // 
            // radLabel31
            // 
            this.radLabel31.Location = new System.Drawing.Point(16, 35);
            this.radLabel31.Name = "radLabel31";
            this.radLabel31.Size = new System.Drawing.Size(102, 19);
            this.radLabel31.TabIndex = 28;
            this.radLabel31.Text = "Azienda Business:";
            this.radLabel31.ThemeName = "ThemeBF";
            // 
            // lblAziendaBusiness
            // 
            this.lblAziendaBusiness.Location = new System.Drawing.Point(124, 35);
            this.lblAziendaBusiness.Name = "lblAziendaBusiness";
            this.lblAziendaBusiness.Size = new System.Drawing.Size(110, 19);
            this.lblAziendaBusiness.TabIndex = 27;
            this.lblAziendaBusiness.Text = "lblAziendaBusiness";
            // 
            // chkBarcode
            // 
            this.chkBarcode.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkBarcode.Location = new System.Drawing.Point(16, 93);
            this.chkBarcode.Name = "chkBarcode";
            this.chkBarcode.Size = new System.Drawing.Size(494, 18);
            this.chkBarcode.TabIndex = 26;
            this.chkBarcode.Text = "Barcode personalizzato: Crea/Aggiorna vista in Business - Crea barcode in business file";
            this.chkBarcode.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // chkFE
            // 
            this.chkFE.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkFE.Location = new System.Drawing.Point(16, 69);
            this.chkFE.Name = "chkFE";
            this.chkFE.Size = new System.Drawing.Size(154, 18);
            this.chkFE.TabIndex = 25;
            this.chkFE.Text = "Aggiorna oggetti per FE";
            this.chkFE.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radGroupSicurezzaEstesa);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(551, 146);
            this.radPanel1.TabIndex = 35;
            // 
            // frm_ConfermaAggiornamentoBusiness
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(551, 196);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Aggiornamento Business";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ConfermaAggiornamentoBusiness_FormClosed);
            this.Load += new System.EventHandler(this.frm_ConfermaAggiornamentoBusiness_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupSicurezzaEstesa)).EndInit();
            this.radGroupSicurezzaEstesa.ResumeLayout(false);
            this.radGroupSicurezzaEstesa.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBarcode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadGroupBox radGroupSicurezzaEstesa;
        private Telerik.WinControls.UI.RadLabel lblAziendaBusiness;
        private Telerik.WinControls.UI.RadCheckBox chkBarcode;
        private Telerik.WinControls.UI.RadCheckBox chkFE;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadLabel radLabel31;
    }
}
