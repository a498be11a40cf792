namespace TelerikWinFormGriglie
{
    using System.ComponentModel;
    using System.Windows.Forms;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Telerik.WinControls.UI;

    /// <summary>
    /// Maschera Di Gestione Tipologia e-mail
    /// </summary>
    public class FrmWF_Email : VELTADEX_RadForm
    {
        #region Propety

        private RadTextBox lastTxt;
        #endregion

        #region designer
        private const string NomeClasse = "FrmWF_Email";

        #endregion

        #region components
        public ClsRecent rec = new ClsRecent();

        private ClsWF_Email clsEmail = new ClsWF_Email();

        #endregion

        #region FrmWF_Email

        public FrmWF_Email()
        {
            InitializeComponent();

            InitializeDesignComponent();
        }
        #endregion

        #region events

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Titolo Maschera.
                this.Text = base.GetMsg("AE652713-4D87-49CA-AC75-0B83B7C1FDDF");

                lblCodice.Text = base.GetMsg("2E81003A-E390-45CB-9189-E7C1400A3A87");
                radLabel1.Text = base.GetMsg("F33E28C6-8EC8-41CB-94A9-E298BDACCA82");
                radLabel2.Text = base.GetMsg("D39DB518-C620-429C-974F-C34BDE3FD4FD");
                radLabel3.Text = base.GetMsg("DA3FD35F-E0DB-4991-8868-2C452B014C28");
            }
            catch (System.Exception ex)
            {
                // Errore Caricamento iniziale della form
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        // Bottone Nuovo
        private void btnNuovo_Click(object sender, System.EventArgs e)
        {
            this.txtNuovo.Visible = true;
            this.ddlTipolgiaEmail.Visible = false;
            ResetTextDefault();
        }

        private void ResetTextDefault()
        {
            this.txtNuovo.Text = "";
            this.txtOggetto.Text = "";
            this.txtTestEmail.Text = "";
            clsEmail = new ClsWF_Email();
        }

        /// <summary>
        /// FrmWF_Email_Load
        /// </summary>
        private void FrmWF_Email_Load(object sender, System.EventArgs e)
        {
            try
            {
                this.CaricaElencoTipiEMail();
                this.CaricaParaemtriEmail();
                if (this.ddlTipolgiaEmail.SelectedValue != null)
                    this.CaricaEmail(this.ddlTipolgiaEmail.SelectedValue.ToString());
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_Email_Load");
            }
        }

        /// <summary>
        /// FrmWF_Email_FormClosed
        /// </summary>
        private void FrmWF_Email_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
        }


        private void CaricaElencoTipiEMail()
        {
            // Carica L'elenco delle Tipologie E-Mail.
            this.clsWFEmailCollectionBindingSource.DataSource = ClsWF_Email.GetAll();
        }

        private void CaricaParaemtriEmail()
        {
             ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione flusso", "@wmt_codice_desc@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Codice flusso", "@wmc_codicewmt@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione attività","@wmc_codice_desc@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Codice attività", "@wmc_codice@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Nome attività", "@wmc_nome@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione fascicolo", "@codicefascicolo_desc@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Gruppo", "@wmc_CodGruppo@"));
             ddlElencoCampi.Items.Add(new RadListDataItem("Giorni stimati", "@wmc_ggStima@"));
        }



        private void ddlTipolgiaEmail_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                if (this.ddlTipolgiaEmail.SelectedValue != null)
                    this.CaricaEmail(this.ddlTipolgiaEmail.SelectedValue.ToString());
                else
                    ResetTextDefault();
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlTipolgiaEmail_SelectedIndexChanged");

            }
        }

        /// <summary>
        /// CaricaEmail
        /// </summary>
        /// <param name="codiceEmail">
        /// The codice Email.
        /// </param>
        private void CaricaEmail(string codiceEmail)
        {
            // Carico i ferdti della Tipologia E-Mail Scelta.
            this.clsEmail = ClsWF_Email.GetByPk(codiceEmail);
            if (this.clsEmail != null)
            {
                this.txtNuovo.Text = "";
                this.txtOggetto.Text = this.clsEmail.Testo;
                this.txtTestEmail.Text = this.clsEmail.Corpo;
            }
        }

        private void btnAnnulla_Click(object sender, System.EventArgs e)
        {
            this.Reset();
        }

        /// <summary>
        /// Pulisco Selezione
        /// </summary>
        private void Reset()
        {
            if (string.IsNullOrEmpty(this.clsEmail.wfe_CodiceEmail))
            {
                // il clsEmail non esiste lo sto creando quindi resetto i campi.
                this.txtNuovo.Visible = false;
                this.ddlTipolgiaEmail.Visible = true;
                this.ResetTextDefault();
            }

            // Carico Email.
            if (this.ddlTipolgiaEmail.SelectedValue != null)
                this.CaricaEmail(this.ddlTipolgiaEmail.SelectedValue.ToString());
            else
                ResetTextDefault();
        }

        // Bottone Elimina
        private void btnElimina_Click(object sender, System.EventArgs e)
        {
            if (string.IsNullOrEmpty(this.clsEmail.wfe_CodiceEmail))
            {
                this.Reset();
            }
            else
            {
                // cerco se il tipo email e presente sui flussi di lavoro.
                var elencoFlussi = clsWF_MCorpo.GetAllByCodiceEmail(this.clsEmail.wfe_CodiceEmail);
                if (elencoFlussi != null && elencoFlussi.Count > 0)
                {
                    // se trovo la tipologia email associata ad almeno un flusso non posso procedere con la cancellazione.
                    ClsException.GestException(Utility.enumErrore.errore_CancellaTipoEmail_trovata_flusso, enumErrorType.ERRORE);
                    return;
                }

                // chiedo se vuole procedere con la cancellazione.
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.DomandaCancellazione, this.clsEmail.wfe_CodiceEmail) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes)
                {
                    this.clsEmail.Delete();
                    this.CaricaElencoTipiEMail();
                }
            }
        }

        private void btnEsci_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, System.EventArgs e)
        {
            try
            {
                this.clsEmail.Corpo = this.txtTestEmail.Text.Trim();
                this.clsEmail.Testo = this.txtOggetto.Text.Trim();

                if (string.IsNullOrEmpty(this.clsEmail.Corpo) || string.IsNullOrEmpty(this.clsEmail.Testo))
                {
                    ClsException.GestException(Utility.enumErrore.ErroreControlloSalvataggio, enumErrorType.ERRORE);
                }
                else
                {
                    if (string.IsNullOrEmpty(this.clsEmail.wfe_CodiceEmail))
                    {
                        if (string.IsNullOrEmpty(this.txtNuovo.Text.Trim()))
                        {
                            ClsException.GestException(Utility.enumErrore.errore_CampoCodiceEmail_Vuoto, enumErrorType.ERRORE);
                            return;
                        }

                        if (ClsWF_Email.GetByPk(this.txtNuovo.Text.Trim()) != null)
                        {
                            ClsException.GestException(Utility.enumErrore.errore_ChiaveDuplicata, enumErrorType.ERRORE);
                            return;
                        }

                        this.clsEmail.wfe_CodiceEmail = this.txtNuovo.Text.Trim();

                        if (this.clsEmail.Insert() == -1)
                        {
                            this.clsEmail.wfe_CodiceEmail = "";
                            return;
                        }

                        this.CaricaElencoTipiEMail();
                    }
                    else
                    {
                        this.clsEmail.Update();
                    }

                    this.txtNuovo.Visible = false;
                    this.ddlTipolgiaEmail.Visible = true;

                    ClsException.GestException(Utility.enumErrore.SalvataggioEffettuato, enumErrorType.INFORMAZIONE);
                }
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }

        private void btnCategorie_Click(object sender, System.EventArgs e)
        {
            if (lastTxt == null)
                lastTxt = this.txtTestEmail;

            lastTxt.Text += " " + this.ddlElencoCampi.SelectedValue;
        }

        private void txtOggetto_Leave(object sender, System.EventArgs e)
        {
            lastTxt = this.txtOggetto;
        }

        private void txtTestEmail_Leave(object sender, System.EventArgs e)
        {
            lastTxt = this.txtTestEmail;
        }

        #endregion

        #region Metodi
        #endregion

        #region Dispose

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #endregion

        #region Inizializzazione Componente Designer form
        private IContainer components;

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadDropDownList ddlTipolgiaEmail;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadDropDownList ddlElencoCampi;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtTestEmail;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtOggetto;
        private Telerik.WinControls.UI.RadTextBox txtNuovo;
        private System.Windows.Forms.BindingSource clsWFEmailCollectionBindingSource;
        private Telerik.WinControls.UI.RadButton btnCategorie;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_Email));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.ddlTipolgiaEmail = new Telerik.WinControls.UI.RadDropDownList();
            this.clsWFEmailCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.ddlElencoCampi = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtTestEmail = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtOggetto = new Telerik.WinControls.UI.RadTextBox();
            this.txtNuovo = new Telerik.WinControls.UI.RadTextBox();
            this.btnCategorie = new Telerik.WinControls.UI.RadButton();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipolgiaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFEmailCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlElencoCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovo,
            this.btnSalva,
            this.btnAnnulla,
            this.btnStrumenti,
            ((Telerik.WinControls.RadItem)(this.btnChiudi))});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 7;
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuovo";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // ddlTipolgiaEmail
            // 
            this.ddlTipolgiaEmail.AutoCompleteDisplayMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.AutoCompleteValueMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.DataSource = this.clsWFEmailCollectionBindingSource;
            this.ddlTipolgiaEmail.DisplayMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.Location = new System.Drawing.Point(119, 14);
            this.ddlTipolgiaEmail.Name = "ddlTipolgiaEmail";
            this.ddlTipolgiaEmail.Size = new System.Drawing.Size(490, 23);
            this.ddlTipolgiaEmail.TabIndex = 30;
            this.ddlTipolgiaEmail.ValueMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipolgiaEmail_SelectedIndexChanged);
            // 
            // lblCodice
            // 
            this.lblCodice.Location = new System.Drawing.Point(12, 18);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(44, 19);
            this.lblCodice.TabIndex = 29;
            this.lblCodice.Text = "Codice";
            // 
            // ddlElencoCampi
            // 
            this.ddlElencoCampi.Location = new System.Drawing.Point(119, 43);
            this.ddlElencoCampi.Name = "ddlElencoCampi";
            this.ddlElencoCampi.Size = new System.Drawing.Size(490, 23);
            this.ddlElencoCampi.TabIndex = 32;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 47);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(99, 19);
            this.radLabel1.TabIndex = 31;
            this.radLabel1.Text = "Campi utilizzabili";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 76);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(52, 19);
            this.radLabel2.TabIndex = 34;
            this.radLabel2.Text = "Oggetto";
            // 
            // txtTestEmail
            // 
            this.txtTestEmail.Location = new System.Drawing.Point(119, 103);
            this.txtTestEmail.MaxLength = 10000;
            this.txtTestEmail.Multiline = true;
            this.txtTestEmail.Name = "txtTestEmail";
            this.txtTestEmail.RootElement.StretchVertically = true;
            this.txtTestEmail.Size = new System.Drawing.Size(491, 180);
            this.txtTestEmail.TabIndex = 34;
            this.txtTestEmail.TabStop = false;
            this.txtTestEmail.Leave += new System.EventHandler(this.txtTestEmail_Leave);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 103);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(67, 19);
            this.radLabel3.TabIndex = 33;
            this.radLabel3.Text = "Test e-mail";
            // 
            // txtOggetto
            // 
            this.txtOggetto.Location = new System.Drawing.Point(119, 72);
            this.txtOggetto.MaxLength = 255;
            this.txtOggetto.Name = "txtOggetto";
            this.txtOggetto.Size = new System.Drawing.Size(491, 23);
            this.txtOggetto.TabIndex = 33;
            this.txtOggetto.TabStop = false;
            this.txtOggetto.Leave += new System.EventHandler(this.txtOggetto_Leave);
            // 
            // txtNuovo
            // 
            this.txtNuovo.Location = new System.Drawing.Point(119, 14);
            this.txtNuovo.MaxLength = 10;
            this.txtNuovo.Name = "txtNuovo";
            this.txtNuovo.Size = new System.Drawing.Size(355, 23);
            this.txtNuovo.TabIndex = 37;
            this.txtNuovo.TabStop = false;
            this.txtNuovo.Visible = false;
            // 
            // btnCategorie
            // 
            this.btnCategorie.Location = new System.Drawing.Point(615, 14);
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Size = new System.Drawing.Size(24, 24);
            this.btnCategorie.TabIndex = 31;
            this.btnCategorie.Tag = "Base";
            this.btnCategorie.Text = "+";
            this.btnCategorie.Click += new System.EventHandler(this.btnCategorie_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblCodice);
            this.radPanel1.Controls.Add(this.btnCategorie);
            this.radPanel1.Controls.Add(this.ddlTipolgiaEmail);
            this.radPanel1.Controls.Add(this.txtNuovo);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.ddlElencoCampi);
            this.radPanel1.Controls.Add(this.txtTestEmail);
            this.radPanel1.Controls.Add(this.txtOggetto);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Location = new System.Drawing.Point(4, 57);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(676, 298);
            this.radPanel1.TabIndex = 39;
            // 
            // FrmWF_Email
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Tipologia e-mail";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Email_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_Email_Load);

            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipolgiaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFEmailCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlElencoCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
