namespace TelerikWinFormGriglie
{
    partial class Frm_TabelleBaseExcel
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_TabelleBaseExcel));
            this.txtPathFileExcel = new Telerik.WinControls.UI.RadTextBox();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.radThemeManager1 = new Telerik.WinControls.RadThemeManager();
            this.rdAggiungiDati = new Telerik.WinControls.UI.RadRadioButton();
            this.rdSovrascriviDati = new Telerik.WinControls.UI.RadRadioButton();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.btn_ApriFieExcel = new Telerik.WinControls.UI.RadButton();
            this.btn_ImportaDati = new Telerik.WinControls.UI.RadButton();
            this.cmbTabBase = new Telerik.WinControls.UI.RadDropDownList();
            this.btn_CreaModelloExcel = new Telerik.WinControls.UI.RadButton();
            this.pnlCreaModelloExcel = new Telerik.WinControls.UI.RadPanel();
            this.pnlImportaDatiExcel = new Telerik.WinControls.UI.RadPanel();
            this.btnSfoglia = new Telerik.WinControls.UI.RadButton();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileExcel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdAggiungiDati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdSovrascriviDati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ApriFieExcel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ImportaDati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_CreaModelloExcel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).BeginInit();
            this.pnlCreaModelloExcel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlImportaDatiExcel)).BeginInit();
            this.pnlImportaDatiExcel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnSfoglia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtPathFileExcel
            // 
            this.txtPathFileExcel.Location = new System.Drawing.Point(12, 36);
            this.txtPathFileExcel.Name = "txtPathFileExcel";
            this.txtPathFileExcel.Size = new System.Drawing.Size(471, 23);
            this.txtPathFileExcel.TabIndex = 24;
            this.txtPathFileExcel.TabStop = false;
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 11);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(193, 19);
            this.lblNuovaTabellaBase.TabIndex = 23;
            this.lblNuovaTabellaBase.Text = "Modello Excel dal quale importare";
            // 
            // rdAggiungiDati
            // 
            this.rdAggiungiDati.CheckState = System.Windows.Forms.CheckState.Checked;
            this.rdAggiungiDati.Location = new System.Drawing.Point(14, 12);
            this.rdAggiungiDati.Name = "rdAggiungiDati";
            this.rdAggiungiDati.Size = new System.Drawing.Size(186, 19);
            this.rdAggiungiDati.TabIndex = 27;
            this.rdAggiungiDati.Text = "Aggiungi dati a quelli esistenti";
            this.rdAggiungiDati.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // rdSovrascriviDati
            // 
            this.rdSovrascriviDati.Location = new System.Drawing.Point(14, 37);
            this.rdSovrascriviDati.Name = "rdSovrascriviDati";
            this.rdSovrascriviDati.Size = new System.Drawing.Size(343, 19);
            this.rdSovrascriviDati.TabIndex = 28;
            this.rdSovrascriviDati.Text = "Sovrascrivi dati (i dati esistenti in tabella saranno cancellati)";
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.DefaultExt = "xls";
            this.openFileDialog1.Title = "file excel";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.rdAggiungiDati);
            this.radGroupBox1.Controls.Add(this.rdSovrascriviDati);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 65);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(366, 66);
            this.radGroupBox1.TabIndex = 26;
            // 
            // btn_ApriFieExcel
            // 
            this.btn_ApriFieExcel.Location = new System.Drawing.Point(384, 65);
            this.btn_ApriFieExcel.Name = "btn_ApriFieExcel";
            this.btn_ApriFieExcel.Size = new System.Drawing.Size(129, 24);
            this.btn_ApriFieExcel.TabIndex = 29;
            this.btn_ApriFieExcel.Text = "Apri file Excel";
            this.btn_ApriFieExcel.Click += new System.EventHandler(this.btnApriFileExcel_Click);
            // 
            // btn_ImportaDati
            // 
            this.btn_ImportaDati.Location = new System.Drawing.Point(384, 95);
            this.btn_ImportaDati.Name = "btn_ImportaDati";
            this.btn_ImportaDati.Size = new System.Drawing.Size(129, 24);
            this.btn_ImportaDati.TabIndex = 30;
            this.btn_ImportaDati.Text = "Importa dati";
            this.btn_ImportaDati.Click += new System.EventHandler(this.btn_ImportaDati_Click);
            // 
            // cmbTabBase
            // 
            this.cmbTabBase.Location = new System.Drawing.Point(12, 11);
            this.cmbTabBase.Name = "cmbTabBase";
            this.cmbTabBase.Size = new System.Drawing.Size(250, 23);
            this.cmbTabBase.TabIndex = 21;
            // 
            // btn_CreaModelloExcel
            // 
            this.btn_CreaModelloExcel.Location = new System.Drawing.Point(268, 11);
            this.btn_CreaModelloExcel.Name = "btn_CreaModelloExcel";
            this.btn_CreaModelloExcel.Size = new System.Drawing.Size(110, 24);
            this.btn_CreaModelloExcel.TabIndex = 22;
            this.btn_CreaModelloExcel.Text = "Crea modello";
            this.btn_CreaModelloExcel.Click += new System.EventHandler(this.btn_CreaModelloExcel_Click);
            // 
            // pnlCreaModelloExcel
            // 
            this.pnlCreaModelloExcel.Controls.Add(this.cmbTabBase);
            this.pnlCreaModelloExcel.Controls.Add(this.btn_CreaModelloExcel);
            this.pnlCreaModelloExcel.Location = new System.Drawing.Point(8, 56);
            this.pnlCreaModelloExcel.Name = "pnlCreaModelloExcel";
            this.pnlCreaModelloExcel.Size = new System.Drawing.Size(530, 46);
            this.pnlCreaModelloExcel.TabIndex = 22;
            this.pnlCreaModelloExcel.ThemeName = "ThemeName";
            // 
            // pnlImportaDatiExcel
            // 
            this.pnlImportaDatiExcel.Controls.Add(this.lblNuovaTabellaBase);
            this.pnlImportaDatiExcel.Controls.Add(this.btnSfoglia);
            this.pnlImportaDatiExcel.Controls.Add(this.txtPathFileExcel);
            this.pnlImportaDatiExcel.Controls.Add(this.btn_ImportaDati);
            this.pnlImportaDatiExcel.Controls.Add(this.btn_ApriFieExcel);
            this.pnlImportaDatiExcel.Controls.Add(this.radGroupBox1);
            this.pnlImportaDatiExcel.Location = new System.Drawing.Point(8, 108);
            this.pnlImportaDatiExcel.Name = "pnlImportaDatiExcel";
            this.pnlImportaDatiExcel.Size = new System.Drawing.Size(530, 152);
            this.pnlImportaDatiExcel.TabIndex = 23;
            // 
            // btnSfoglia
            // 
            this.btnSfoglia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSfoglia.Location = new System.Drawing.Point(489, 36);
            this.btnSfoglia.Name = "btnSfoglia";
            this.btnSfoglia.Size = new System.Drawing.Size(23, 23);
            this.btnSfoglia.TabIndex = 25;
            this.btnSfoglia.Text = "...";
            this.btnSfoglia.Click += new System.EventHandler(this.btnSfoglia_Click);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(546, 50);
            this.radMenu1.TabIndex = 24;
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // Frm_TabelleBaseExcel
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(546, 268);
            this.Controls.Add(this.pnlImportaDatiExcel);
            this.Controls.Add(this.pnlCreaModelloExcel);
            this.Controls.Add(this.radMenu1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_TabelleBaseExcel";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Importa dati Excel";
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileExcel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdAggiungiDati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdSovrascriviDati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ApriFieExcel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ImportaDati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_CreaModelloExcel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).EndInit();
            this.pnlCreaModelloExcel.ResumeLayout(false);
            this.pnlCreaModelloExcel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlImportaDatiExcel)).EndInit();
            this.pnlImportaDatiExcel.ResumeLayout(false);
            this.pnlImportaDatiExcel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnSfoglia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.btnCreaModello = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCreaModello.Name = "btnCreaModello";
            this.btnCreaModello.Text = "Crea modello Excel";
            this.btnImportaDatiExcel = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnImportaDatiExcel.Name = "btnImportaDatiExcel";
            this.btnImportaDatiExcel.Text = "Importa dati Excel";
            this.radMenu1.Items.Insert(0, this.btnImportaDatiExcel);
            this.radMenu1.Items.Insert(0, this.btnCreaModello);
            this.btnCreaModello.Click += this.commandBarLabel1_Click;
            this.btnImportaDatiExcel.Click += this.commandBarLabel2_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadTextBox txtPathFileExcel;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.UI.RadRadioButton rdAggiungiDati;
        private Telerik.WinControls.UI.RadRadioButton rdSovrascriviDati;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Telerik.WinControls.UI.RadButton btnSfoglia;
        private Telerik.WinControls.UI.RadButton btn_ApriFieExcel;
        private Telerik.WinControls.UI.RadButton btn_ImportaDati;
        private Telerik.WinControls.UI.RadDropDownList cmbTabBase;
        private Telerik.WinControls.UI.RadButton btn_CreaModelloExcel;
        private Telerik.WinControls.UI.RadPanel pnlCreaModelloExcel;
        private Telerik.WinControls.UI.RadPanel pnlImportaDatiExcel;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCreaModello;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnImportaDatiExcel;
    }
}
