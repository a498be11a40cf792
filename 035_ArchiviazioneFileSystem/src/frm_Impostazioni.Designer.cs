namespace ArchiviazioneFileSystem
{
    partial class frm_Impostazioni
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_Impostazioni));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.txtPathSorgenti = new Telerik.WinControls.UI.RadTextBox();
            this.lblIdMacchina = new Telerik.WinControls.UI.RadLabel();
            this.btnSelezionaPathSorgenti = new Telerik.WinControls.UI.RadButton();
            this.btnSelezionaFileXml = new Telerik.WinControls.UI.RadButton();
            this.txtPathFileMappatura = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.radWaitingBar1 = new Telerik.WinControls.UI.RadWaitingBar();
            this.optScartaSeNomeFileEsistente = new Telerik.WinControls.UI.RadRadioButton();
            this.optArchivia = new Telerik.WinControls.UI.RadRadioButton();
            this.chkMantieniFile = new Telerik.WinControls.UI.RadCheckBox();
            this.optAggiorna = new Telerik.WinControls.UI.RadRadioButton();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathSorgenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaPathSorgenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFileXml)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileMappatura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radWaitingBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optScartaSeNomeFileEsistente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optArchivia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optAggiorna)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(592, 50);
            this.radMenu.TabIndex = 30;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // txtPathSorgenti
            // 
            this.txtPathSorgenti.Location = new System.Drawing.Point(133, 13);
            this.txtPathSorgenti.Name = "txtPathSorgenti";
            this.txtPathSorgenti.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 13, 100, 20);
            this.txtPathSorgenti.RootElement.StretchVertically = true;
            this.txtPathSorgenti.Size = new System.Drawing.Size(386, 23);
            this.txtPathSorgenti.TabIndex = 3;
            this.txtPathSorgenti.TabStop = false;
            // 
            // lblIdMacchina
            // 
            this.lblIdMacchina.Location = new System.Drawing.Point(13, 17);
            this.lblIdMacchina.Name = "lblIdMacchina";
            this.lblIdMacchina.Size = new System.Drawing.Size(79, 19);
            this.lblIdMacchina.TabIndex = 1;
            this.lblIdMacchina.Text = "Path sorgenti";
            // 
            // btnSelezionaPathSorgenti
            // 
            this.btnSelezionaPathSorgenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaPathSorgenti.Location = new System.Drawing.Point(525, 13);
            this.btnSelezionaPathSorgenti.Name = "btnSelezionaPathSorgenti";
            this.btnSelezionaPathSorgenti.RootElement.ControlBounds = new System.Drawing.Rectangle(525, 13, 110, 24);
            this.btnSelezionaPathSorgenti.Size = new System.Drawing.Size(24, 23);
            this.btnSelezionaPathSorgenti.TabIndex = 2;
            this.btnSelezionaPathSorgenti.Text = "...";
            this.btnSelezionaPathSorgenti.Click += new System.EventHandler(this.btnSelezionaPathSorgenti_Click);
            // 
            // btnSelezionaFileXml
            // 
            this.btnSelezionaFileXml.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaFileXml.Location = new System.Drawing.Point(525, 42);
            this.btnSelezionaFileXml.Name = "btnSelezionaFileXml";
            this.btnSelezionaFileXml.RootElement.ControlBounds = new System.Drawing.Rectangle(525, 42, 110, 24);
            this.btnSelezionaFileXml.Size = new System.Drawing.Size(24, 23);
            this.btnSelezionaFileXml.TabIndex = 5;
            this.btnSelezionaFileXml.Text = "...";
            this.btnSelezionaFileXml.Click += new System.EventHandler(this.btnSelezionaFileXml_Click);
            // 
            // txtPathFileMappatura
            // 
            this.txtPathFileMappatura.Location = new System.Drawing.Point(133, 42);
            this.txtPathFileMappatura.Name = "txtPathFileMappatura";
            this.txtPathFileMappatura.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 42, 100, 20);
            this.txtPathFileMappatura.RootElement.StretchVertically = true;
            this.txtPathFileMappatura.Size = new System.Drawing.Size(386, 23);
            this.txtPathFileMappatura.TabIndex = 6;
            this.txtPathFileMappatura.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(13, 46);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(114, 19);
            this.radLabel1.TabIndex = 4;
            this.radLabel1.Text = "Path file mappatura";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(13, 75);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(59, 19);
            this.radLabel2.TabIndex = 7;
            this.radLabel2.Text = "Categoria";
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.Location = new System.Drawing.Point(133, 71);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 71, 125, 20);
            this.cmbCategoria.RootElement.StretchVertically = true;
            this.cmbCategoria.Size = new System.Drawing.Size(386, 23);
            this.cmbCategoria.TabIndex = 8;
            // 
            // radWaitingBar1
            // 
            this.radWaitingBar1.Location = new System.Drawing.Point(0, 0);
            this.radWaitingBar1.Name = "radWaitingBar1";
            this.radWaitingBar1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 130, 24);
            this.radWaitingBar1.Size = new System.Drawing.Size(150, 30);
            this.radWaitingBar1.TabIndex = 0;
            this.radWaitingBar1.WaitingIndicatorSize = new System.Drawing.Size(50, 30);
            // 
            // optScartaSeNomeFileEsistente
            // 
            this.optScartaSeNomeFileEsistente.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optScartaSeNomeFileEsistente.Location = new System.Drawing.Point(13, 133);
            this.optScartaSeNomeFileEsistente.Name = "optScartaSeNomeFileEsistente";
            this.optScartaSeNomeFileEsistente.Size = new System.Drawing.Size(176, 19);
            this.optScartaSeNomeFileEsistente.TabIndex = 10;
            this.optScartaSeNomeFileEsistente.Text = "Scarta se nome file esistente";
            this.optScartaSeNomeFileEsistente.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // optArchivia
            // 
            this.optArchivia.Location = new System.Drawing.Point(195, 133);
            this.optArchivia.Name = "optArchivia";
            this.optArchivia.Size = new System.Drawing.Size(65, 19);
            this.optArchivia.TabIndex = 11;
            this.optArchivia.Text = "Archivia";
            // 
            // chkMantieniFile
            // 
            this.chkMantieniFile.Location = new System.Drawing.Point(133, 100);
            this.chkMantieniFile.Name = "chkMantieniFile";
            this.chkMantieniFile.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 100, 100, 18);
            this.chkMantieniFile.Size = new System.Drawing.Size(91, 18);
            this.chkMantieniFile.TabIndex = 9;
            this.chkMantieniFile.Text = "Mantieni file";
            // 
            // optAggiorna
            // 
            this.optAggiorna.Location = new System.Drawing.Point(266, 133);
            this.optAggiorna.Name = "optAggiorna";
            this.optAggiorna.Size = new System.Drawing.Size(72, 19);
            this.optAggiorna.TabIndex = 12;
            this.optAggiorna.Text = "Aggiorna";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblIdMacchina);
            this.radPanel1.Controls.Add(this.txtPathSorgenti);
            this.radPanel1.Controls.Add(this.optAggiorna);
            this.radPanel1.Controls.Add(this.btnSelezionaPathSorgenti);
            this.radPanel1.Controls.Add(this.optArchivia);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.optScartaSeNomeFileEsistente);
            this.radPanel1.Controls.Add(this.txtPathFileMappatura);
            this.radPanel1.Controls.Add(this.cmbCategoria);
            this.radPanel1.Controls.Add(this.btnSelezionaFileXml);
            this.radPanel1.Controls.Add(this.chkMantieniFile);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 164);
            this.radPanel1.TabIndex = 31;
            // 
            // frm_Impostazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 214);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_Impostazioni";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Archiviazione da file system";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_Impostazioni_FormClosed);
            this.Load += new System.EventHandler(this.frm_Impostazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathSorgenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaPathSorgenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFileXml)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileMappatura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radWaitingBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optScartaSeNomeFileEsistente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optArchivia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optAggiorna)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadTextBox txtPathSorgenti;
        private Telerik.WinControls.UI.RadLabel lblIdMacchina;
        private Telerik.WinControls.UI.RadButton btnSelezionaPathSorgenti;
        private Telerik.WinControls.UI.RadButton btnSelezionaFileXml;
        private Telerik.WinControls.UI.RadTextBox txtPathFileMappatura;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private Telerik.WinControls.UI.RadWaitingBar radWaitingBar1;
        private Telerik.WinControls.UI.RadRadioButton optScartaSeNomeFileEsistente;
        private Telerik.WinControls.UI.RadRadioButton optArchivia;
        private Telerik.WinControls.UI.RadCheckBox chkMantieniFile;
        private Telerik.WinControls.UI.RadRadioButton optAggiorna;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
