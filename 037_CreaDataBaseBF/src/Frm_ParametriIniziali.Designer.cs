namespace CreaDataBaseBF
{
    partial class Frm_ParametriIniziali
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

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriIniziali));
            this.grpImpostazioniCartelle = new Telerik.WinControls.UI.RadGroupBox();
            this.btnModificati = new Telerik.WinControls.UI.RadButton();
            this.btnReindicizzati = new Telerik.WinControls.UI.RadButton();
            this.txtModificati = new Telerik.WinControls.UI.RadTextBox();
            this.txtReindicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.btnCartellaSorgente = new Telerik.WinControls.UI.RadButton();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.btnScollegati = new Telerik.WinControls.UI.RadButton();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtScollegati = new Telerik.WinControls.UI.RadTextBox();
            this.txtCartellaSorgente = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseFileSalvati = new Telerik.WinControls.UI.RadButton();
            this.btnPathAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtPathBaseFileSalvati = new Telerik.WinControls.UI.RadTextBox();
            this.txtPathAggiornamenti = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).BeginInit();
            this.grpImpostazioniCartelle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grpImpostazioniCartelle
            // 
            this.grpImpostazioniCartelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpImpostazioniCartelle.Controls.Add(this.btnModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel6);
            this.grpImpostazioniCartelle.Controls.Add(this.btnScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel5);
            this.grpImpostazioniCartelle.Controls.Add(this.txtScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel3);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel2);
            this.grpImpostazioniCartelle.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpImpostazioniCartelle.HeaderText = "Impostazioni di base per l'utente admin";
            this.grpImpostazioniCartelle.Location = new System.Drawing.Point(7, 288);
            this.grpImpostazioniCartelle.Name = "grpImpostazioniCartelle";
            this.grpImpostazioniCartelle.Size = new System.Drawing.Size(619, 265);
            this.grpImpostazioniCartelle.TabIndex = 20;
            this.grpImpostazioniCartelle.Text = "Impostazioni di base per l'utente admin";
            // 
            // btnModificati
            // 
            this.btnModificati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModificati.Location = new System.Drawing.Point(581, 226);
            this.btnModificati.Name = "btnModificati";
            this.btnModificati.Size = new System.Drawing.Size(23, 23);
            this.btnModificati.TabIndex = 6;
            this.btnModificati.Text = "...";
            this.btnModificati.Click += new System.EventHandler(this.btnModificati_Click);
            // 
            // btnReindicizzati
            // 
            this.btnReindicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnReindicizzati.Location = new System.Drawing.Point(581, 172);
            this.btnReindicizzati.Name = "btnReindicizzati";
            this.btnReindicizzati.Size = new System.Drawing.Size(23, 23);
            this.btnReindicizzati.TabIndex = 4;
            this.btnReindicizzati.Text = "...";
            this.btnReindicizzati.Click += new System.EventHandler(this.btnReindicizzati_Click);
            // 
            // txtModificati
            // 
            this.txtModificati.Location = new System.Drawing.Point(9, 226);
            this.txtModificati.Name = "txtModificati";
            this.txtModificati.Size = new System.Drawing.Size(566, 23);
            this.txtModificati.TabIndex = 7;
            this.txtModificati.TabStop = false;
            // 
            // txtReindicizzati
            // 
            this.txtReindicizzati.Location = new System.Drawing.Point(9, 172);
            this.txtReindicizzati.Name = "txtReindicizzati";
            this.txtReindicizzati.Size = new System.Drawing.Size(566, 23);
            this.txtReindicizzati.TabIndex = 5;
            this.txtReindicizzati.TabStop = false;
            // 
            // btnCartellaSorgente
            // 
            this.btnCartellaSorgente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCartellaSorgente.Location = new System.Drawing.Point(581, 64);
            this.btnCartellaSorgente.Name = "btnCartellaSorgente";
            this.btnCartellaSorgente.Size = new System.Drawing.Size(23, 23);
            this.btnCartellaSorgente.TabIndex = 0;
            this.btnCartellaSorgente.Text = "...";
            this.btnCartellaSorgente.Click += new System.EventHandler(this.btnCartellaSorgente_Click);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(9, 201);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(133, 19);
            this.radLabel6.TabIndex = 21;
            this.radLabel6.Text = "Cartella Files Modificati";
            // 
            // btnScollegati
            // 
            this.btnScollegati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScollegati.Location = new System.Drawing.Point(581, 118);
            this.btnScollegati.Name = "btnScollegati";
            this.btnScollegati.Size = new System.Drawing.Size(23, 23);
            this.btnScollegati.TabIndex = 2;
            this.btnScollegati.Text = "...";
            this.btnScollegati.Click += new System.EventHandler(this.btnScollegati_Click);
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(9, 147);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(146, 19);
            this.radLabel5.TabIndex = 21;
            this.radLabel5.Text = "Cartella Files Reindicizzati";
            // 
            // txtScollegati
            // 
            this.txtScollegati.Location = new System.Drawing.Point(9, 118);
            this.txtScollegati.Name = "txtScollegati";
            this.txtScollegati.Size = new System.Drawing.Size(566, 23);
            this.txtScollegati.TabIndex = 3;
            this.txtScollegati.TabStop = false;
            // 
            // txtCartellaSorgente
            // 
            this.txtCartellaSorgente.Location = new System.Drawing.Point(9, 64);
            this.txtCartellaSorgente.Name = "txtCartellaSorgente";
            this.txtCartellaSorgente.Size = new System.Drawing.Size(566, 23);
            this.txtCartellaSorgente.TabIndex = 1;
            this.txtCartellaSorgente.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 39);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(101, 19);
            this.radLabel3.TabIndex = 9;
            this.radLabel3.Text = "Cartella Sorgente";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(9, 93);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(131, 19);
            this.radLabel2.TabIndex = 9;
            this.radLabel2.Text = "Cartella Files Scollegati";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(11, 162);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(419, 19);
            this.radLabel11.TabIndex = 31;
            this.radLabel11.Text = "che utilizzeranno il programma devono avere diritti di lettura su tale cartella";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(11, 137);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(552, 19);
            this.radLabel7.TabIndex = 32;
            this.radLabel7.Text = "ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\\\server\\cartellaAgg) e tutti gli utenti";
            // 
            // btnPathBaseFileSalvati
            // 
            this.btnPathBaseFileSalvati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseFileSalvati.Location = new System.Drawing.Point(581, 83);
            this.btnPathBaseFileSalvati.Name = "btnPathBaseFileSalvati";
            this.btnPathBaseFileSalvati.Size = new System.Drawing.Size(23, 23);
            this.btnPathBaseFileSalvati.TabIndex = 8;
            this.btnPathBaseFileSalvati.Text = "...";
            this.btnPathBaseFileSalvati.Click += new System.EventHandler(this.btnPathBaseFileSalvati_Click);
            // 
            // btnPathAggiornamenti
            // 
            this.btnPathAggiornamenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathAggiornamenti.Location = new System.Drawing.Point(581, 186);
            this.btnPathAggiornamenti.Name = "btnPathAggiornamenti";
            this.btnPathAggiornamenti.Size = new System.Drawing.Size(23, 23);
            this.btnPathAggiornamenti.TabIndex = 10;
            this.btnPathAggiornamenti.Text = "...";
            this.btnPathAggiornamenti.Click += new System.EventHandler(this.btnPathAggiornamenti_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(11, 112);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(432, 19);
            this.radLabel1.TabIndex = 29;
            this.radLabel1.Text = "Cartella Aggiornamenti (cartella che distribuisce le varie Patch di una versione)";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(11, 58);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(564, 19);
            this.radLabel4.TabIndex = 30;
            this.radLabel4.Text = "e tutti gli utenti che utilizzeranno il programma devono avere diritti di lettura e scrittura su tale cartella";
            // 
            // txtPathBaseFileSalvati
            // 
            this.txtPathBaseFileSalvati.Location = new System.Drawing.Point(11, 83);
            this.txtPathBaseFileSalvati.Name = "txtPathBaseFileSalvati";
            this.txtPathBaseFileSalvati.Size = new System.Drawing.Size(564, 23);
            this.txtPathBaseFileSalvati.TabIndex = 9;
            this.txtPathBaseFileSalvati.TabStop = false;
            // 
            // txtPathAggiornamenti
            // 
            this.txtPathAggiornamenti.Location = new System.Drawing.Point(11, 187);
            this.txtPathAggiornamenti.Name = "txtPathAggiornamenti";
            this.txtPathAggiornamenti.Size = new System.Drawing.Size(564, 23);
            this.txtPathAggiornamenti.TabIndex = 11;
            this.txtPathAggiornamenti.TabStop = false;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(11, 8);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(366, 19);
            this.radLabel8.TabIndex = 24;
            this.radLabel8.Text = "Cartella Base File Indicizzati (cartella dove finiscono i file archiviati)";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(11, 33);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(487, 19);
            this.radLabel9.TabIndex = 25;
            this.radLabel9.Text = "ATTENZIONE: questa cartella deve essere un percorso assoluto (es. \\\\server\\cartellaArch)";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(635, 50);
            this.radMenu.TabIndex = 47;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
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
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radLabel8);
            this.radPanel1.Controls.Add(this.radLabel11);
            this.radPanel1.Controls.Add(this.radLabel9);
            this.radPanel1.Controls.Add(this.radLabel7);
            this.radPanel1.Controls.Add(this.txtPathAggiornamenti);
            this.radPanel1.Controls.Add(this.btnPathBaseFileSalvati);
            this.radPanel1.Controls.Add(this.txtPathBaseFileSalvati);
            this.radPanel1.Controls.Add(this.btnPathAggiornamenti);
            this.radPanel1.Controls.Add(this.radLabel4);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Location = new System.Drawing.Point(7, 57);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(619, 225);
            this.radPanel1.TabIndex = 48;
            // 
            // Frm_ParametriIniziali
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(635, 566);
            this.Controls.Add(this.grpImpostazioniCartelle);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_ParametriIniziali";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Impostazioni iniziali";
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).EndInit();
            this.grpImpostazioniCartelle.ResumeLayout(false);
            this.grpImpostazioniCartelle.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Telerik.WinControls.UI.RadGroupBox grpImpostazioniCartelle;
        private Telerik.WinControls.UI.RadButton btnModificati;
        private Telerik.WinControls.UI.RadButton btnReindicizzati;
        private Telerik.WinControls.UI.RadTextBox txtModificati;
        private Telerik.WinControls.UI.RadTextBox txtReindicizzati;
        private Telerik.WinControls.UI.RadButton btnCartellaSorgente;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton btnScollegati;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtScollegati;
        private Telerik.WinControls.UI.RadTextBox txtCartellaSorgente;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadButton btnPathBaseFileSalvati;
        private Telerik.WinControls.UI.RadButton btnPathAggiornamenti;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseFileSalvati;
        private Telerik.WinControls.UI.RadTextBox txtPathAggiornamenti;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
