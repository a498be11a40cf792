namespace TelerikWinFormGriglie
{
    partial class frm_AggiornaAttributiFS
    {
        private System.ComponentModel.IContainer components = null;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem BtnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem BtnElabora;
        private Telerik.WinControls.UI.RadStatusStrip StatusStrip;
        private Telerik.WinControls.UI.RadLabelElement LblStatusStripMessage;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadButton btnSfoglia;
        private Telerik.WinControls.UI.RadTextBox txtPathFileConfigurazione;
        private Telerik.WinControls.UI.RadLabel lblPathFileConfigurazione;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AggiornaAttributiFS));
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblPathFileConfigurazione = new Telerik.WinControls.UI.RadLabel();
            this.btnSfoglia = new Telerik.WinControls.UI.RadButton();
            this.txtPathFileConfigurazione = new Telerik.WinControls.UI.RadTextBox();
            this.StatusStrip = new Telerik.WinControls.UI.RadStatusStrip();
            this.LblStatusStripMessage = new Telerik.WinControls.UI.RadLabelElement();
            this.BtnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.BtnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathFileConfigurazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSfoglia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileConfigurazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.lblPathFileConfigurazione);
            this.radGroupBox2.Controls.Add(this.btnSfoglia);
            this.radGroupBox2.Controls.Add(this.txtPathFileConfigurazione);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Parametri";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 16);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(838, 123);
            this.radGroupBox2.TabIndex = 0;
            this.radGroupBox2.Text = "Parametri";
            // 
            // lblPathFileConfigurazione
            // 
            this.lblPathFileConfigurazione.Location = new System.Drawing.Point(25, 36);
            this.lblPathFileConfigurazione.Name = "lblPathFileConfigurazione";
            this.lblPathFileConfigurazione.Size = new System.Drawing.Size(123, 19);
            this.lblPathFileConfigurazione.TabIndex = 28;
            this.lblPathFileConfigurazione.Text = "File di configurazione";
            // 
            // btnSfoglia
            // 
            this.btnSfoglia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSfoglia.Location = new System.Drawing.Point(777, 61);
            this.btnSfoglia.Name = "btnSfoglia";
            this.btnSfoglia.Size = new System.Drawing.Size(23, 23);
            this.btnSfoglia.TabIndex = 27;
            this.btnSfoglia.Text = "...";
            this.btnSfoglia.Click += new System.EventHandler(this.btnSfoglia_Click);
            // 
            // txtPathFileConfigurazione
            // 
            this.txtPathFileConfigurazione.Location = new System.Drawing.Point(25, 61);
            this.txtPathFileConfigurazione.Name = "txtPathFileConfigurazione";
            this.txtPathFileConfigurazione.Size = new System.Drawing.Size(746, 23);
            this.txtPathFileConfigurazione.TabIndex = 26;
            this.txtPathFileConfigurazione.TabStop = false;
            // 
            // StatusStrip
            // 
            this.StatusStrip.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.LblStatusStripMessage});
            this.StatusStrip.Location = new System.Drawing.Point(0, 214);
            this.StatusStrip.Name = "StatusStrip";
            this.StatusStrip.Size = new System.Drawing.Size(862, 25);
            this.StatusStrip.TabIndex = 57;
            // 
            // LblStatusStripMessage
            // 
            this.LblStatusStripMessage.AutoSize = true;
            this.LblStatusStripMessage.Name = "LblStatusStripMessage";
            this.StatusStrip.SetSpring(this.LblStatusStripMessage, false);
            this.LblStatusStripMessage.Text = "Stato: nessuno";
            this.LblStatusStripMessage.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.LblStatusStripMessage.TextWrap = true;
            // 
            // BtnElabora
            // 
            this.BtnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnElabora.Image = ((System.Drawing.Image)(resources.GetObject("BtnElabora.Image")));
            this.BtnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnElabora.Name = "BtnElabora";
            this.BtnElabora.PopupDirection = Telerik.WinControls.UI.RadDirection.Right;
            this.BtnElabora.Text = "Elabora";
            this.BtnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.BtnElabora.ToolTipText = "Elabora";
            this.BtnElabora.Click += new System.EventHandler(this.BtnElabora_Click_1);
            // 
            // BtnEsci
            // 
            this.BtnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnEsci.Image = ((System.Drawing.Image)(resources.GetObject("BtnEsci.Image")));
            this.BtnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnEsci.Name = "BtnEsci";
            this.BtnEsci.Tag = "Esci";
            this.BtnEsci.Text = "Chiudi";
            this.BtnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.BtnEsci.ToolTipText = "Chiudi";
            this.BtnEsci.Click += new System.EventHandler(this.BtnEsci_Click_1);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radGroupBox2);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(862, 164);
            this.radPanel1.TabIndex = 58;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.DefaultExt = "xls";
            this.openFileDialog1.Title = "file excel";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnElabora,
            this.BtnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(862, 50);
            this.radMenu.TabIndex = 54;
            // 
            // frm_AggiornaAttributiFS
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(862, 239);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.StatusStrip);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.Name = "FormAggiornaAttributiFS";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Aggiorna attributi da file system";
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathFileConfigurazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSfoglia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileConfigurazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.Load += this.FormAggiornaAttributiFS_Load;
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
