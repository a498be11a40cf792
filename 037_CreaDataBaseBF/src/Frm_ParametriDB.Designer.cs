namespace CreaDataBaseBF
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using Telerik.WinControls;
    using Telerik.WinControls.UI;

    partial class Frm_ParametriDB
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        #region Windows Form Designer generated code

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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriDB));
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.BtnCartelleLocali = new Telerik.WinControls.UI.RadButton();
            this.TxtCartelleLocali = new Telerik.WinControls.UI.RadTextBox();
            this.BtnCartellaAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.TxtCartellaAggiornamenti = new Telerik.WinControls.UI.RadTextBox();
            this.BtnCartellaIndicizzati = new Telerik.WinControls.UI.RadButton();
            this.TxtCartellaIndicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartelleLocali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartelleLocali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaIndicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaIndicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 75);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(88, 19);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Autenticazione";
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.Location = new System.Drawing.Point(106, 129);
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            // 
            // 
            // 
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 129, 125, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(360, 23);
            this.txtPASSWORD.TabIndex = 9;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.Location = new System.Drawing.Point(12, 133);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(58, 19);
            this.lblPASSWORD.TabIndex = 8;
            this.lblPASSWORD.Text = "Password";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.Location = new System.Drawing.Point(106, 100);
            this.txtUTENTE.Name = "txtUTENTE";
            // 
            // 
            // 
            this.txtUTENTE.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 100, 125, 20);
            this.txtUTENTE.RootElement.StretchVertically = true;
            this.txtUTENTE.Size = new System.Drawing.Size(360, 23);
            this.txtUTENTE.TabIndex = 7;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 104);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(43, 19);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Utente";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.Location = new System.Drawing.Point(106, 42);
            this.txtDATABASE.Name = "txtDATABASE";
            // 
            // 
            // 
            this.txtDATABASE.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 42, 125, 20);
            this.txtDATABASE.RootElement.StretchVertically = true;
            this.txtDATABASE.Size = new System.Drawing.Size(360, 23);
            this.txtDATABASE.TabIndex = 3;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // txtServer
            // 
            this.txtServer.Location = new System.Drawing.Point(106, 13);
            this.txtServer.Name = "txtServer";
            // 
            // 
            // 
            this.txtServer.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 13, 125, 20);
            this.txtServer.RootElement.StretchVertically = true;
            this.txtServer.Size = new System.Drawing.Size(360, 23);
            this.txtServer.TabIndex = 1;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 46);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(57, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Database";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 17);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(41, 19);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Server";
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
            this.btnSalva.Click += new System.EventHandler(this.BtnSalva_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTipoDB.Location = new System.Drawing.Point(106, 71);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 71, 125, 20);
            this.cmbTipoDB.Size = new System.Drawing.Size(360, 23);
            this.cmbTipoDB.TabIndex = 5;
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.CmbTipoDB_SelectedIndexChanged);
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel9);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.radLabel7);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.Controls.Add(this.radLabel6);
            this.radGroupBox1.Controls.Add(this.BtnCartelleLocali);
            this.radGroupBox1.Controls.Add(this.TxtCartelleLocali);
            this.radGroupBox1.Controls.Add(this.BtnCartellaAggiornamenti);
            this.radGroupBox1.Controls.Add(this.TxtCartellaAggiornamenti);
            this.radGroupBox1.Controls.Add(this.BtnCartellaIndicizzati);
            this.radGroupBox1.Controls.Add(this.TxtCartellaIndicizzati);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Configurazione percorsi cartelle";
            this.radGroupBox1.Location = new System.Drawing.Point(7, 236);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(483, 359);
            this.radGroupBox1.TabIndex = 47;
            this.radGroupBox1.Text = "Configurazione percorsi cartelle";
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Location = new System.Drawing.Point(12, 306);
            this.radLabel9.Name = "radLabel9";
            // 
            // 
            // 
            this.radLabel9.RootElement.AutoSize = true;
            this.radLabel9.Size = new System.Drawing.Size(424, 46);
            this.radLabel9.TabIndex = 37;
            this.radLabel9.Text = "Percorso principale contenente le cartelle utilizzate dal programma per elaborare " +
    "i documenti";
            // 
            // radLabel5
            // 
            this.radLabel5.AutoSize = false;
            this.radLabel5.Location = new System.Drawing.Point(12, 79);
            this.radLabel5.Name = "radLabel5";
            // 
            // 
            // 
            this.radLabel5.RootElement.AutoSize = true;
            this.radLabel5.Size = new System.Drawing.Size(424, 59);
            this.radLabel5.TabIndex = 36;
            this.radLabel5.Text = resources.GetString("radLabel5.Text");
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Location = new System.Drawing.Point(12, 192);
            this.radLabel7.Name = "radLabel7";
            // 
            // 
            // 
            this.radLabel7.RootElement.AutoSize = true;
            this.radLabel7.Size = new System.Drawing.Size(424, 60);
            this.radLabel7.TabIndex = 35;
            this.radLabel7.Text = resources.GetString("radLabel7.Text");
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(12, 144);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(166, 19);
            this.radLabel8.TabIndex = 33;
            this.radLabel8.Text = "Cartella degli Aggiornamenti:";
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 258);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(137, 19);
            this.radLabel6.TabIndex = 25;
            this.radLabel6.Text = "Percorso cartelle Locali: ";
            // 
            // BtnCartelleLocali
            // 
            this.BtnCartelleLocali.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartelleLocali.Location = new System.Drawing.Point(442, 280);
            this.BtnCartelleLocali.Name = "BtnCartelleLocali";
            this.BtnCartelleLocali.Size = new System.Drawing.Size(23, 23);
            this.BtnCartelleLocali.TabIndex = 26;
            this.BtnCartelleLocali.Text = "...";
            this.BtnCartelleLocali.Click += new System.EventHandler(this.BtnCartelleLocali_Click);
            // 
            // TxtCartelleLocali
            // 
            this.TxtCartelleLocali.Location = new System.Drawing.Point(12, 280);
            this.TxtCartelleLocali.Name = "TxtCartelleLocali";
            this.TxtCartelleLocali.Size = new System.Drawing.Size(424, 23);
            this.TxtCartelleLocali.TabIndex = 27;
            this.TxtCartelleLocali.TabStop = false;
            // 
            // BtnCartellaAggiornamenti
            // 
            this.BtnCartellaAggiornamenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartellaAggiornamenti.Location = new System.Drawing.Point(442, 166);
            this.BtnCartellaAggiornamenti.Name = "BtnCartellaAggiornamenti";
            this.BtnCartellaAggiornamenti.Size = new System.Drawing.Size(23, 23);
            this.BtnCartellaAggiornamenti.TabIndex = 23;
            this.BtnCartellaAggiornamenti.Text = "...";
            this.BtnCartellaAggiornamenti.Click += new System.EventHandler(this.BtnCartellaAggiornamenti_Click);
            // 
            // TxtCartellaAggiornamenti
            // 
            this.TxtCartellaAggiornamenti.Location = new System.Drawing.Point(12, 166);
            this.TxtCartellaAggiornamenti.Name = "TxtCartellaAggiornamenti";
            this.TxtCartellaAggiornamenti.Size = new System.Drawing.Size(424, 23);
            this.TxtCartellaAggiornamenti.TabIndex = 24;
            this.TxtCartellaAggiornamenti.TabStop = false;
            // 
            // BtnCartellaIndicizzati
            // 
            this.BtnCartellaIndicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartellaIndicizzati.Location = new System.Drawing.Point(442, 53);
            this.BtnCartellaIndicizzati.Name = "BtnCartellaIndicizzati";
            this.BtnCartellaIndicizzati.Size = new System.Drawing.Size(23, 23);
            this.BtnCartellaIndicizzati.TabIndex = 20;
            this.BtnCartellaIndicizzati.Text = "...";
            this.BtnCartellaIndicizzati.Click += new System.EventHandler(this.BtnCartellaIndicizzati_Click);
            // 
            // TxtCartellaIndicizzati
            // 
            this.TxtCartellaIndicizzati.Location = new System.Drawing.Point(12, 53);
            this.TxtCartellaIndicizzati.Name = "TxtCartellaIndicizzati";
            this.TxtCartellaIndicizzati.Size = new System.Drawing.Size(424, 23);
            this.TxtCartellaIndicizzati.TabIndex = 21;
            this.TxtCartellaIndicizzati.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 28);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(127, 19);
            this.radLabel4.TabIndex = 19;
            this.radLabel4.Text = "Cartella file Indicizzati:";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            // 
            // 
            // 
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(498, 50);
            this.radMenu.TabIndex = 46;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radLabel10);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.cmbTipoDB);
            this.radPanel1.Controls.Add(this.txtServer);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.txtDATABASE);
            this.radPanel1.Controls.Add(this.txtPASSWORD);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.lblPASSWORD);
            this.radPanel1.Controls.Add(this.txtUTENTE);
            this.radPanel1.Location = new System.Drawing.Point(7, 56);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(483, 174);
            this.radPanel1.TabIndex = 48;
            // 
            // Frm_ParametriDB
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(498, 604);
            this.Controls.Add(this.radGroupBox1);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.RootElement.MaxSize = new System.Drawing.Size(0, 0);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Creazione database";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_ParametriDB_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ParametriDB_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ParametriDB_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartelleLocali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartelleLocali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaIndicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaIndicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPASSWORD;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMaskedEditBox txtDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private RadDropDownList cmbTipoDB;
        private RadGroupBox radGroupBox1;
        private RadLabel radLabel6;
        private RadButton BtnCartelleLocali;
        private RadTextBox TxtCartelleLocali;
        private RadButton BtnCartellaAggiornamenti;
        private RadTextBox TxtCartellaAggiornamenti;
        private RadButton BtnCartellaIndicizzati;
        private RadTextBox TxtCartellaIndicizzati;
        private RadLabel radLabel4;
        private RadLabel radLabel7;
        private RadLabel radLabel8;
        private RadLabel radLabel5;
        private RadLabel radLabel9;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
