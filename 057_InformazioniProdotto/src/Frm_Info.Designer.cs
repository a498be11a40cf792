namespace InformazioniProdotto
{
    partial class Frm_Info
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">
        /// true if managed resources should be disposed; otherwise, false.
        /// </param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Info));
            this.radPageView1 = new Telerik.WinControls.UI.RadPageView();
            this.pgDatiLicenza = new Telerik.WinControls.UI.RadPageViewPage();
            this.image = new Telerik.WinControls.UI.RadLabel();
            this.lblChangelog = new Telerik.WinControls.UI.RadLabel();
            this.lblProdottoDa = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.lbPIC = new Telerik.WinControls.UI.RadLabel();
            this.lbINDC = new Telerik.WinControls.UI.RadLabel();
            this.lbRSC = new Telerik.WinControls.UI.RadLabel();
            this.lblProduttore = new Telerik.WinControls.UI.RadLabel();
            this.lbDatScad = new Telerik.WinControls.UI.RadLabel();
            this.lblVersione = new Telerik.WinControls.UI.RadLabel();
            this.pgRivenditore = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.lbPIR = new Telerik.WinControls.UI.RadLabel();
            this.lbindR = new Telerik.WinControls.UI.RadLabel();
            this.lbRSR = new Telerik.WinControls.UI.RadLabel();
            this.pgModuli = new Telerik.WinControls.UI.RadPageViewPage();
            this.ucModuliAttivi1 = new TelerikWinFormGriglie.UC_ModuliAttivi();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).BeginInit();
            this.radPageView1.SuspendLayout();
            this.pgDatiLicenza.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.image)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblChangelog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProdottoDa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbINDC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProduttore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDatScad)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblVersione)).BeginInit();
            this.pgRivenditore.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbindR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSR)).BeginInit();
            this.pgModuli.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPageView1
            // 
            this.radPageView1.Controls.Add(this.pgDatiLicenza);
            this.radPageView1.Controls.Add(this.pgRivenditore);
            this.radPageView1.Controls.Add(this.pgModuli);
            this.radPageView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPageView1.Location = new System.Drawing.Point(0, 0);
            this.radPageView1.Name = "radPageView1";
            this.radPageView1.SelectedPage = this.pgDatiLicenza;
            this.radPageView1.Size = new System.Drawing.Size(602, 487);
            this.radPageView1.TabIndex = 0;
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.radPageView1.GetChildAt(0))).StripButtons = Telerik.WinControls.UI.StripViewButtons.All;
            // 
            // pgDatiLicenza
            // 
            this.pgDatiLicenza.Controls.Add(this.image);
            this.pgDatiLicenza.Controls.Add(this.lblChangelog);
            this.pgDatiLicenza.Controls.Add(this.lblProdottoDa);
            this.pgDatiLicenza.Controls.Add(this.radGroupBox1);
            this.pgDatiLicenza.Controls.Add(this.lblProduttore);
            this.pgDatiLicenza.Controls.Add(this.lbDatScad);
            this.pgDatiLicenza.Controls.Add(this.lblVersione);
            this.pgDatiLicenza.ItemSize = new System.Drawing.SizeF(80F, 29F);
            this.pgDatiLicenza.Location = new System.Drawing.Point(6, 35);
            this.pgDatiLicenza.Name = "pgDatiLicenza";
            this.pgDatiLicenza.Size = new System.Drawing.Size(590, 446);
            this.pgDatiLicenza.Text = "Dati Licenza";
            // 
            // image
            // 
            this.image.Image = ((System.Drawing.Image)(resources.GetObject("image.Image")));
            this.image.Location = new System.Drawing.Point(382, 14);
            this.image.Name = "image";
            this.image.Size = new System.Drawing.Size(202, 90);
            this.image.TabIndex = 13;
            // 
            // lblChangelog
            // 
            this.lblChangelog.Location = new System.Drawing.Point(7, 336);
            this.lblChangelog.Name = "lblChangelog";
            this.lblChangelog.Size = new System.Drawing.Size(79, 19);
            this.lblChangelog.TabIndex = 12;
            this.lblChangelog.Text = "lblChangelog";
            // 
            // lblProdottoDa
            // 
            this.lblProdottoDa.Location = new System.Drawing.Point(6, 46);
            this.lblProdottoDa.Name = "lblProdottoDa";
            this.lblProdottoDa.Size = new System.Drawing.Size(78, 19);
            this.lblProdottoDa.TabIndex = 11;
            this.lblProdottoDa.Text = "Prodotto da :";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.lbPIC);
            this.radGroupBox1.Controls.Add(this.lbINDC);
            this.radGroupBox1.Controls.Add(this.lbRSC);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Titolare licenza d\'uso";
            this.radGroupBox1.Location = new System.Drawing.Point(6, 196);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(578, 124);
            this.radGroupBox1.TabIndex = 10;
            this.radGroupBox1.Text = "Titolare licenza d\'uso";
            // 
            // lbPIC
            // 
            this.lbPIC.Location = new System.Drawing.Point(13, 89);
            this.lbPIC.Name = "lbPIC";
            this.lbPIC.Size = new System.Drawing.Size(67, 19);
            this.lbPIC.TabIndex = 2;
            this.lbPIC.Text = "Partita IVA:";
            // 
            // lbINDC
            // 
            this.lbINDC.Location = new System.Drawing.Point(13, 60);
            this.lbINDC.Name = "lbINDC";
            this.lbINDC.Size = new System.Drawing.Size(55, 19);
            this.lbINDC.TabIndex = 1;
            this.lbINDC.Text = "Comune:";
            // 
            // lbRSC
            // 
            this.lbRSC.Location = new System.Drawing.Point(13, 30);
            this.lbRSC.Name = "lbRSC";
            this.lbRSC.Size = new System.Drawing.Size(95, 19);
            this.lbRSC.TabIndex = 0;
            this.lbRSC.Text = "Ragione Sociale:";
            // 
            // lblProduttore
            // 
            this.lblProduttore.AutoSize = false;
            this.lblProduttore.Location = new System.Drawing.Point(29, 71);
            this.lblProduttore.Name = "lblProduttore";
            this.lblProduttore.Size = new System.Drawing.Size(290, 105);
            this.lblProduttore.TabIndex = 9;
            // 
            // lbDatScad
            // 
            this.lbDatScad.Location = new System.Drawing.Point(382, 107);
            this.lbDatScad.Name = "lbDatScad";
            this.lbDatScad.Size = new System.Drawing.Size(85, 19);
            this.lbDatScad.TabIndex = 8;
            this.lbDatScad.Text = "Data scadenza";
            // 
            // lblVersione
            // 
            this.lblVersione.Location = new System.Drawing.Point(6, 14);
            this.lblVersione.Name = "lblVersione";
            this.lblVersione.Size = new System.Drawing.Size(60, 19);
            this.lblVersione.TabIndex = 7;
            this.lblVersione.Text = "Versione :";
            // 
            // pgRivenditore
            // 
            this.pgRivenditore.Controls.Add(this.radGroupBox2);
            this.pgRivenditore.ItemSize = new System.Drawing.SizeF(77F, 29F);
            this.pgRivenditore.Location = new System.Drawing.Point(6, 35);
            this.pgRivenditore.Name = "pgRivenditore";
            this.pgRivenditore.Size = new System.Drawing.Size(590, 446);
            this.pgRivenditore.Text = "Rivenditore";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.lbPIR);
            this.radGroupBox2.Controls.Add(this.lbindR);
            this.radGroupBox2.Controls.Add(this.lbRSR);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Rivenditore";
            this.radGroupBox2.Location = new System.Drawing.Point(6, 15);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(578, 124);
            this.radGroupBox2.TabIndex = 1;
            this.radGroupBox2.Text = "Rivenditore";
            // 
            // lbPIR
            // 
            this.lbPIR.Location = new System.Drawing.Point(13, 89);
            this.lbPIR.Name = "lbPIR";
            this.lbPIR.Size = new System.Drawing.Size(67, 19);
            this.lbPIR.TabIndex = 2;
            this.lbPIR.Text = "Partita IVA:";
            // 
            // lbindR
            // 
            this.lbindR.Location = new System.Drawing.Point(13, 60);
            this.lbindR.Name = "lbindR";
            this.lbindR.Size = new System.Drawing.Size(55, 19);
            this.lbindR.TabIndex = 1;
            this.lbindR.Text = "Comune:";
            // 
            // lbRSR
            // 
            this.lbRSR.Location = new System.Drawing.Point(13, 30);
            this.lbRSR.Name = "lbRSR";
            this.lbRSR.Size = new System.Drawing.Size(95, 19);
            this.lbRSR.TabIndex = 0;
            this.lbRSR.Text = "Ragione Sociale:";
            // 
            // pgModuli
            // 
            this.pgModuli.AutoScroll = true;
            this.pgModuli.Controls.Add(this.ucModuliAttivi1);
            this.pgModuli.ItemSize = new System.Drawing.SizeF(53F, 29F);
            this.pgModuli.Location = new System.Drawing.Point(6, 35);
            this.pgModuli.Name = "pgModuli";
            this.pgModuli.Size = new System.Drawing.Size(590, 446);
            this.pgModuli.Text = "Moduli";
            // 
            // ucModuliAttivi1
            // 
            this.ucModuliAttivi1.AutoSize = true;
            this.ucModuliAttivi1.Location = new System.Drawing.Point(0, 0);
            this.ucModuliAttivi1.Name = "ucModuliAttivi1";
            this.ucModuliAttivi1.Size = new System.Drawing.Size(557, 643);
            this.ucModuliAttivi1.TabIndex = 0;
            // 
            // Frm_Info
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(602, 487);
            this.Controls.Add(this.radPageView1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_Info";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "";
            this.Load += new System.EventHandler(this.Frm_Info_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).EndInit();
            this.radPageView1.ResumeLayout(false);
            this.pgDatiLicenza.ResumeLayout(false);
            this.pgDatiLicenza.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.image)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblChangelog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProdottoDa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbINDC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProduttore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDatScad)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblVersione)).EndInit();
            this.pgRivenditore.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbindR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSR)).EndInit();
            this.pgModuli.ResumeLayout(false);
            this.pgModuli.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadPageView radPageView1;
        private Telerik.WinControls.UI.RadPageViewPage pgDatiLicenza;
        private Telerik.WinControls.UI.RadPageViewPage pgRivenditore;
        private Telerik.WinControls.UI.RadPageViewPage pgModuli;
        private Telerik.WinControls.UI.RadLabel lblProdottoDa;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadLabel lbPIC;
        private Telerik.WinControls.UI.RadLabel lbINDC;
        private Telerik.WinControls.UI.RadLabel lbRSC;
        private Telerik.WinControls.UI.RadLabel lblProduttore;
        private Telerik.WinControls.UI.RadLabel lbDatScad;
        private Telerik.WinControls.UI.RadLabel lblVersione;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadLabel lbPIR;
        private Telerik.WinControls.UI.RadLabel lbindR;
        private Telerik.WinControls.UI.RadLabel lbRSR;
        private TelerikWinFormGriglie.UC_ModuliAttivi ucModuliAttivi1;
        private Telerik.WinControls.UI.RadLabel lblChangelog;
        private Telerik.WinControls.UI.RadLabel image;
    }
}
