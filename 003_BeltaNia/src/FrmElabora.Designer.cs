namespace BeltaNia
{
    partial class FrmElabora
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
            this.gbOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.ckQueue = new Telerik.WinControls.UI.RadCheckBox();
            this.ckNodependencies = new Telerik.WinControls.UI.RadCheckBox();
            this.opUninstall = new Telerik.WinControls.UI.RadRadioButton();
            this.opInstall = new Telerik.WinControls.UI.RadRadioButton();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.opX64 = new Telerik.WinControls.UI.RadRadioButton();
            this.opX86 = new Telerik.WinControls.UI.RadRadioButton();
            this.txtPathBusinessFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtPathCartellaFramework = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtLogMultiRiga = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnAvvia = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.gbOpzioni)).BeginInit();
            this.gbOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ckQueue)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckNodependencies)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opUninstall)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInstall)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opX64)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opX86)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathCartellaFramework)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLogMultiRiga)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAvvia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // gbOpzioni
            // 
            this.gbOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbOpzioni.Controls.Add(this.ckQueue);
            this.gbOpzioni.Controls.Add(this.ckNodependencies);
            this.gbOpzioni.Controls.Add(this.opUninstall);
            this.gbOpzioni.Controls.Add(this.opInstall);
            this.gbOpzioni.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbOpzioni.HeaderText = "Operazione";
            this.gbOpzioni.Location = new System.Drawing.Point(12, 12);
            this.gbOpzioni.Name = "gbOpzioni";
            // 
            // 
            // 
            this.gbOpzioni.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 12, 200, 100);
            this.gbOpzioni.Size = new System.Drawing.Size(314, 106);
            this.gbOpzioni.TabIndex = 0;
            this.gbOpzioni.Text = "Operazione";
            // 
            // ckQueue
            // 
            this.ckQueue.Location = new System.Drawing.Point(115, 31);
            this.ckQueue.Name = "ckQueue";
            // 
            // 
            // 
            this.ckQueue.RootElement.ControlBounds = new System.Drawing.Rectangle(125, 33, 100, 18);
            this.ckQueue.Size = new System.Drawing.Size(60, 18);
            this.ckQueue.TabIndex = 2;
            this.ckQueue.Text = "Queue";
            // 
            // ckNodependencies
            // 
            this.ckNodependencies.Location = new System.Drawing.Point(181, 32);
            this.ckNodependencies.Name = "ckNodependencies";
            // 
            // 
            // 
            this.ckNodependencies.RootElement.ControlBounds = new System.Drawing.Rectangle(191, 32, 100, 18);
            this.ckNodependencies.Size = new System.Drawing.Size(117, 18);
            this.ckNodependencies.TabIndex = 3;
            this.ckNodependencies.Text = "NoDependencies";
            // 
            // opUninstall
            // 
            this.opUninstall.Location = new System.Drawing.Point(15, 56);
            this.opUninstall.Name = "opUninstall";
            // 
            // 
            // 
            this.opUninstall.RootElement.ControlBounds = new System.Drawing.Rectangle(15, 55, 110, 18);
            this.opUninstall.Size = new System.Drawing.Size(69, 19);
            this.opUninstall.TabIndex = 1;
            this.opUninstall.Text = "Uninstall";
            // 
            // opInstall
            // 
            this.opInstall.Location = new System.Drawing.Point(15, 31);
            this.opInstall.Name = "opInstall";
            // 
            // 
            // 
            this.opInstall.RootElement.ControlBounds = new System.Drawing.Rectangle(15, 31, 110, 18);
            this.opInstall.Size = new System.Drawing.Size(53, 19);
            this.opInstall.TabIndex = 0;
            this.opInstall.Text = "Install";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.opX64);
            this.radGroupBox1.Controls.Add(this.opX86);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Piattaforma";
            this.radGroupBox1.Location = new System.Drawing.Point(332, 12);
            this.radGroupBox1.Name = "radGroupBox1";
            // 
            // 
            // 
            this.radGroupBox1.RootElement.ControlBounds = new System.Drawing.Rectangle(332, 12, 200, 100);
            this.radGroupBox1.Size = new System.Drawing.Size(133, 106);
            this.radGroupBox1.TabIndex = 1;
            this.radGroupBox1.Text = "Piattaforma";
            // 
            // opX64
            // 
            this.opX64.Location = new System.Drawing.Point(14, 55);
            this.opX64.Name = "opX64";
            // 
            // 
            // 
            this.opX64.RootElement.ControlBounds = new System.Drawing.Rectangle(14, 55, 110, 18);
            this.opX64.Size = new System.Drawing.Size(40, 19);
            this.opX64.TabIndex = 2;
            this.opX64.Text = "x64";
            // 
            // opX86
            // 
            this.opX86.Location = new System.Drawing.Point(14, 31);
            this.opX86.Name = "opX86";
            // 
            // 
            // 
            this.opX86.RootElement.ControlBounds = new System.Drawing.Rectangle(14, 31, 110, 18);
            this.opX86.Size = new System.Drawing.Size(40, 19);
            this.opX86.TabIndex = 1;
            this.opX86.Text = "x86";
            // 
            // txtPathBusinessFile
            // 
            this.txtPathBusinessFile.Location = new System.Drawing.Point(11, 149);
            this.txtPathBusinessFile.Name = "txtPathBusinessFile";
            // 
            // 
            // 
            this.txtPathBusinessFile.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 149, 100, 20);
            this.txtPathBusinessFile.RootElement.StretchVertically = true;
            this.txtPathBusinessFile.Size = new System.Drawing.Size(453, 23);
            this.txtPathBusinessFile.TabIndex = 2;
            this.txtPathBusinessFile.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 124);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(139, 19);
            this.radLabel1.TabIndex = 3;
            this.radLabel1.Text = "Percorso di Business File";
            // 
            // txtPathCartellaFramework
            // 
            this.txtPathCartellaFramework.Location = new System.Drawing.Point(11, 203);
            this.txtPathCartellaFramework.Name = "txtPathCartellaFramework";
            // 
            // 
            // 
            this.txtPathCartellaFramework.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 203, 100, 20);
            this.txtPathCartellaFramework.RootElement.StretchVertically = true;
            this.txtPathCartellaFramework.Size = new System.Drawing.Size(453, 23);
            this.txtPathCartellaFramework.TabIndex = 4;
            this.txtPathCartellaFramework.TabStop = false;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 178);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(188, 19);
            this.radLabel2.TabIndex = 5;
            this.radLabel2.Text = "Percorso cartella .NET Framework";
            // 
            // txtLogMultiRiga
            // 
            this.txtLogMultiRiga.Location = new System.Drawing.Point(11, 257);
            this.txtLogMultiRiga.Multiline = true;
            this.txtLogMultiRiga.Name = "txtLogMultiRiga";
            this.txtLogMultiRiga.ReadOnly = true;
            // 
            // 
            // 
            this.txtLogMultiRiga.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 257, 100, 20);
            this.txtLogMultiRiga.RootElement.StretchVertically = true;
            this.txtLogMultiRiga.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtLogMultiRiga.Size = new System.Drawing.Size(453, 250);
            this.txtLogMultiRiga.TabIndex = 6;
            this.txtLogMultiRiga.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 232);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(27, 19);
            this.radLabel3.TabIndex = 7;
            this.radLabel3.Text = "Log";
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(374, 542);
            this.btnAnnulla.Name = "btnAnnulla";
            // 
            // 
            // 
            this.btnAnnulla.RootElement.ControlBounds = new System.Drawing.Rectangle(365, 542, 110, 24);
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 8;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.BtnAnnulla_Click);
            // 
            // btnAvvia
            // 
            this.btnAvvia.Location = new System.Drawing.Point(278, 542);
            this.btnAvvia.Name = "btnAvvia";
            // 
            // 
            // 
            this.btnAvvia.RootElement.ControlBounds = new System.Drawing.Rectangle(259, 542, 110, 24);
            this.btnAvvia.Size = new System.Drawing.Size(90, 24);
            this.btnAvvia.TabIndex = 9;
            this.btnAvvia.Text = "Avvia";
            this.btnAvvia.Click += new System.EventHandler(this.BtnAvvia_Click);
            // 
            // FrmElabora
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(477, 578);
            this.Controls.Add(this.btnAvvia);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.txtLogMultiRiga);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.txtPathCartellaFramework);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.txtPathBusinessFile);
            this.Controls.Add(this.radGroupBox1);
            this.Controls.Add(this.gbOpzioni);
            this.Controls.Add(this.radLabel3);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmElabora";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Busfgen";
            this.Load += new System.EventHandler(this.FrmElabora_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gbOpzioni)).EndInit();
            this.gbOpzioni.ResumeLayout(false);
            this.gbOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ckQueue)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckNodependencies)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opUninstall)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInstall)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opX64)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opX86)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathCartellaFramework)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLogMultiRiga)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAvvia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private Telerik.WinControls.UI.RadGroupBox gbOpzioni;
        private Telerik.WinControls.UI.RadRadioButton opUninstall;
        private Telerik.WinControls.UI.RadRadioButton opInstall;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadCheckBox ckQueue;
        private Telerik.WinControls.UI.RadCheckBox ckNodependencies;
        private Telerik.WinControls.UI.RadRadioButton opX64;
        private Telerik.WinControls.UI.RadRadioButton opX86;
        private Telerik.WinControls.UI.RadTextBox txtPathBusinessFile;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtPathCartellaFramework;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtLogMultiRiga;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnAvvia;
    }
}
