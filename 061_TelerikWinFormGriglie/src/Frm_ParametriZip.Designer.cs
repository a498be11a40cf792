using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
namespace TelerikWinFormGriglie
{
    partial class frm_ParametriZip
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">Vero se le risorse gestite devono essere eliminate; falso in caso contrario.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ParametriZip));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.lblMotivazione = new Telerik.WinControls.UI.RadLabel();
            this.txtMotivazione = new Telerik.WinControls.UI.RadTextBox();
            this.grdCategorieSele = new Telerik.WinControls.UI.RadGroupBox();
            this.btnCategorie = new Telerik.WinControls.UI.RadButton();
            this.lvCategorie = new Telerik.WinControls.UI.RadListView();
            this.grdOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.chkFirmato = new Telerik.WinControls.UI.RadCheckBox();
            this.chkApriCartella = new Telerik.WinControls.UI.RadCheckBox();
            this.chkConservaSeparazioneCategorie = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAllegaEmail = new Telerik.WinControls.UI.RadCheckBox();
            this.grdCommento = new Telerik.WinControls.UI.RadGroupBox();
            this.txtCommento = new Telerik.WinControls.UI.RadTextBox();
            this.chkCommento = new Telerik.WinControls.UI.RadCheckBox();
            this.grdPassword = new Telerik.WinControls.UI.RadGroupBox();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.chkPassword = new Telerik.WinControls.UI.RadCheckBox();
            this.txtNomeFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.edCartellaDestinazione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMotivazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMotivazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieSele)).BeginInit();
            this.grdCategorieSele.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdOpzioni)).BeginInit();
            this.grdOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApriCartella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkConservaSeparazioneCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllegaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCommento)).BeginInit();
            this.grdCommento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCommento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCommento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPassword)).BeginInit();
            this.grdPassword.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 6;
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
            this.btnElabora.UseCompatibleTextRendering = true;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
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
            this.btnEsci.UseCompatibleTextRendering = true;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // lblMotivazione
            // 
            this.lblMotivazione.Location = new System.Drawing.Point(12, 76);
            this.lblMotivazione.Name = "lblMotivazione";
            this.lblMotivazione.Size = new System.Drawing.Size(74, 19);
            this.lblMotivazione.TabIndex = 4;
            this.lblMotivazione.Text = "Motivazione";
            this.lblMotivazione.Visible = false;
            // 
            // txtMotivazione
            // 
            this.txtMotivazione.Location = new System.Drawing.Point(179, 72);
            this.txtMotivazione.Name = "txtMotivazione";
            this.txtMotivazione.Size = new System.Drawing.Size(501, 23);
            this.txtMotivazione.TabIndex = 5;
            this.txtMotivazione.TabStop = false;
            this.txtMotivazione.Visible = false;
            // 
            // grdCategorieSele
            // 
            this.grdCategorieSele.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdCategorieSele.Controls.Add(this.btnCategorie);
            this.grdCategorieSele.Controls.Add(this.lvCategorie);
            this.grdCategorieSele.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grdCategorieSele.HeaderText = "Categorie";
            this.grdCategorieSele.Location = new System.Drawing.Point(12, 246);
            this.grdCategorieSele.Name = "grdCategorieSele";
            this.grdCategorieSele.Size = new System.Drawing.Size(668, 144);
            this.grdCategorieSele.TabIndex = 11;
            this.grdCategorieSele.Text = "Categorie";
            // 
            // btnCategorie
            // 
            this.btnCategorie.Location = new System.Drawing.Point(632, 21);
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Size = new System.Drawing.Size(23, 23);
            this.btnCategorie.TabIndex = 9;
            this.btnCategorie.Tag = "Base";
            this.btnCategorie.Text = "...";
            this.btnCategorie.Click += new System.EventHandler(this.btnCategorie_Click);
            // 
            // lvCategorie
            // 
            this.lvCategorie.AllowColumnResize = false;
            this.lvCategorie.AllowEdit = false;
            this.lvCategorie.GroupItemSize = new System.Drawing.Size(200, 28);
            this.lvCategorie.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide;
            this.lvCategorie.ItemSize = new System.Drawing.Size(200, 28);
            this.lvCategorie.Location = new System.Drawing.Point(12, 21);
            this.lvCategorie.Name = "lvCategorie";
            this.lvCategorie.Size = new System.Drawing.Size(614, 111);
            this.lvCategorie.TabIndex = 8;
            this.lvCategorie.Tag = "Base";
            // 
            // grdOpzioni
            // 
            this.grdOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdOpzioni.Controls.Add(this.chkFirmato);
            this.grdOpzioni.Controls.Add(this.chkApriCartella);
            this.grdOpzioni.Controls.Add(this.chkConservaSeparazioneCategorie);
            this.grdOpzioni.Controls.Add(this.chkAllegaEmail);
            this.grdOpzioni.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grdOpzioni.HeaderText = "Opzioni";
            this.grdOpzioni.Location = new System.Drawing.Point(12, 396);
            this.grdOpzioni.Name = "grdOpzioni";
            this.grdOpzioni.Size = new System.Drawing.Size(670, 138);
            this.grdOpzioni.TabIndex = 14;
            this.grdOpzioni.Text = "Opzioni";
            // 
            // chkFirmato
            // 
            this.chkFirmato.Location = new System.Drawing.Point(15, 102);
            this.chkFirmato.Name = "chkFirmato";
            this.chkFirmato.Size = new System.Drawing.Size(122, 18);
            this.chkFirmato.TabIndex = 13;
            this.chkFirmato.Text = "Includi file firmato";
            // 
            // chkApriCartella
            // 
            this.chkApriCartella.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkApriCartella.Location = new System.Drawing.Point(15, 54);
            this.chkApriCartella.Name = "chkApriCartella";
            this.chkApriCartella.Size = new System.Drawing.Size(369, 18);
            this.chkApriCartella.TabIndex = 11;
            this.chkApriCartella.Text = "Apri cartella destinazione file(s) .zip al termine dell\'elaborazione";
            this.chkApriCartella.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // chkConservaSeparazioneCategorie
            // 
            this.chkConservaSeparazioneCategorie.Location = new System.Drawing.Point(15, 30);
            this.chkConservaSeparazioneCategorie.Name = "chkConservaSeparazioneCategorie";
            this.chkConservaSeparazioneCategorie.Size = new System.Drawing.Size(222, 18);
            this.chkConservaSeparazioneCategorie.TabIndex = 10;
            this.chkConservaSeparazioneCategorie.Text = "Conserva la separazione in categorie";
            // 
            // chkAllegaEmail
            // 
            this.chkAllegaEmail.Location = new System.Drawing.Point(15, 78);
            this.chkAllegaEmail.Name = "chkAllegaEmail";
            this.chkAllegaEmail.Size = new System.Drawing.Size(371, 18);
            this.chkAllegaEmail.TabIndex = 12;
            this.chkAllegaEmail.Text = "Invia file(s) .zip coma allegati e-mail al termine dell\'elaborazione";
            // 
            // grdCommento
            // 
            this.grdCommento.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdCommento.Controls.Add(this.txtCommento);
            this.grdCommento.Controls.Add(this.chkCommento);
            this.grdCommento.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grdCommento.HeaderText = "Commento";
            this.grdCommento.Location = new System.Drawing.Point(329, 109);
            this.grdCommento.Name = "grdCommento";
            this.grdCommento.Size = new System.Drawing.Size(351, 131);
            this.grdCommento.TabIndex = 8;
            this.grdCommento.Text = "Commento";
            // 
            // txtCommento
            // 
            this.txtCommento.Location = new System.Drawing.Point(14, 54);
            this.txtCommento.Multiline = true;
            this.txtCommento.Name = "txtCommento";
            this.txtCommento.ReadOnly = true;
            this.txtCommento.RootElement.StretchVertically = true;
            this.txtCommento.Size = new System.Drawing.Size(325, 66);
            this.txtCommento.TabIndex = 7;
            this.txtCommento.TabStop = false;
            this.txtCommento.Text = " ";
            // 
            // chkCommento
            // 
            this.chkCommento.Location = new System.Drawing.Point(14, 30);
            this.chkCommento.Name = "chkCommento";
            this.chkCommento.Size = new System.Drawing.Size(129, 18);
            this.chkCommento.TabIndex = 6;
            this.chkCommento.Text = "Inserisci commento";
            this.chkCommento.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkCommento_ToggleStateChanged);
            // 
            // grdPassword
            // 
            this.grdPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdPassword.Controls.Add(this.txtPassword);
            this.grdPassword.Controls.Add(this.chkPassword);
            this.grdPassword.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grdPassword.HeaderText = "Password";
            this.grdPassword.Location = new System.Drawing.Point(12, 109);
            this.grdPassword.Name = "grdPassword";
            this.grdPassword.Size = new System.Drawing.Size(311, 131);
            this.grdPassword.TabIndex = 5;
            this.grdPassword.Text = "Password";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(12, 54);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.ReadOnly = true;
            this.txtPassword.Size = new System.Drawing.Size(289, 23);
            this.txtPassword.TabIndex = 5;
            this.txtPassword.TabStop = false;
            // 
            // chkPassword
            // 
            this.chkPassword.Location = new System.Drawing.Point(12, 30);
            this.chkPassword.Name = "chkPassword";
            this.chkPassword.Size = new System.Drawing.Size(122, 18);
            this.chkPassword.TabIndex = 4;
            this.chkPassword.Text = "Inserisci password";
            this.chkPassword.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkPassword_ToggleStateChanged);
            // 
            // txtNomeFile
            // 
            this.txtNomeFile.Location = new System.Drawing.Point(179, 43);
            this.txtNomeFile.Name = "txtNomeFile";
            this.txtNomeFile.Size = new System.Drawing.Size(220, 23);
            this.txtNomeFile.TabIndex = 3;
            this.txtNomeFile.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 47);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(82, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Nome file .zip";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 18);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(161, 19);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Cartella destinazione file .zip";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.edCartellaDestinazione);
            this.radPanel1.Controls.Add(this.lblMotivazione);
            this.radPanel1.Controls.Add(this.txtMotivazione);
            this.radPanel1.Controls.Add(this.grdCategorieSele);
            this.radPanel1.Controls.Add(this.grdOpzioni);
            this.radPanel1.Controls.Add(this.grdCommento);
            this.radPanel1.Controls.Add(this.grdPassword);
            this.radPanel1.Controls.Add(this.txtNomeFile);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 547);
            this.radPanel1.TabIndex = 15;
            // 
            // edCartellaDestinazione
            // 
            this.edCartellaDestinazione.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
            this.edCartellaDestinazione.Location = new System.Drawing.Point(179, 15);
            this.edCartellaDestinazione.Name = "edCartellaDestinazione";
            this.edCartellaDestinazione.Size = new System.Drawing.Size(501, 22);
            this.edCartellaDestinazione.TabIndex = 1;
            this.edCartellaDestinazione.Click += new System.EventHandler(this.edCartellaDestinazione_Click);
            // 
            // frm_ParametriZip
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 597);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_ParametriZip";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Parametri pacchetto .zip";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ParametriZip_FormClosed);
            this.Load += new System.EventHandler(this.frm_ParametriZip_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMotivazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMotivazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieSele)).EndInit();
            this.grdCategorieSele.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdOpzioni)).EndInit();
            this.grdOpzioni.ResumeLayout(false);
            this.grdOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApriCartella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkConservaSeparazioneCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllegaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCommento)).EndInit();
            this.grdCommento.ResumeLayout(false);
            this.grdCommento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCommento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCommento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPassword)).EndInit();
            this.grdPassword.ResumeLayout(false);
            this.grdPassword.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private VELTADEX_RadMenuItem btnEsci;
        private RadLabel radLabel3;
        private RadGroupBox grdOpzioni;
        private RadGroupBox grdCommento;
        private RadGroupBox grdPassword;
        private RadTextBox txtNomeFile;
        private RadLabel radLabel1;
        private RadTextBox txtPassword;
        private RadCheckBox chkPassword;
        private VELTADEX_RadMenuItem btnElabora;
        private RadCheckBox chkApriCartella;
        private RadCheckBox chkConservaSeparazioneCategorie;
        private RadCheckBox chkAllegaEmail;
        private RadCheckBox chkCommento;
        private RadTextBox txtCommento;
        private RadCheckBox chkFirmato;
        private RadGroupBox grdCategorieSele;
        private RadListView lvCategorie;
        private RadButton btnCategorie;
        private RadLabel lblMotivazione;
        private RadTextBox txtMotivazione;
        private RadMenu radMenu;
        private RadPanel radPanel1;
        private VELTADEX_RadBrowserEditor edCartellaDestinazione;
    }
}
