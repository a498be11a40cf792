namespace TelerikWinFormGriglie
{
  partial class frm_ImpostazioniGDPR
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

    #region Codice generato da Progettazione Windows Form

    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ImpostazioniGDPR));
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
      this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
      this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnCriptoDescripto = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnDecryp = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
      this.btnVerificaCategoria = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.pgViewParametri = new Telerik.WinControls.UI.RadPageView();
      this.radPageViewPage1 = new Telerik.WinControls.UI.RadPageViewPage();
      this.grpOpzioni = new Telerik.WinControls.UI.RadGroupBox();
      this.grpImpostazioni = new Telerik.WinControls.UI.RadGroupBox();
      this.txtDescrizionePassStrong = new Telerik.WinControls.UI.RadTextBox();
      this.btnReset = new Telerik.WinControls.UI.RadButton();
      this.radLabel20 = new Telerik.WinControls.UI.RadLabel();
      this.cmbTipologiaLogAccessi = new Telerik.WinControls.UI.RadDropDownList();
      this.txtGiorniMaxNoLogin = new Telerik.WinControls.UI.RadMaskedEditBox();
      this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
      this.txtNumeroPasswordUsate = new Telerik.WinControls.UI.RadMaskedEditBox();
      this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
      this.txtGiorniScadenzaPassword = new Telerik.WinControls.UI.RadMaskedEditBox();
      this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
      this.txtLunghezzaMinimaPassword = new Telerik.WinControls.UI.RadMaskedEditBox();
      this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
      this.chkPasswordStrong = new Telerik.WinControls.UI.RadCheckBox();
      this.chkModuloGDPR = new Telerik.WinControls.UI.RadCheckBox();
      this.radPageViewPage2 = new Telerik.WinControls.UI.RadPageViewPage();
      this.grdCategorie = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
      this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
      this.cmbGruppi = new Telerik.WinControls.UI.RadDropDownList();
      this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
      this.pageImpostaCategoriaDocumenti = new Telerik.WinControls.UI.RadPageViewPage();
      this.grdDocumentiCriptati = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
      this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBar();
      this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
      ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).BeginInit();
      this.pgViewParametri.SuspendLayout();
      this.radPageViewPage1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).BeginInit();
      this.grpOpzioni.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioni)).BeginInit();
      this.grpImpostazioni.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDescrizionePassStrong)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.btnReset)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbTipologiaLogAccessi)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorniMaxNoLogin)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtNumeroPasswordUsate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorniScadenzaPassword)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtLunghezzaMinimaPassword)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkPasswordStrong)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkModuloGDPR)).BeginInit();
      this.radPageViewPage2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
      this.radPanel2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
      this.pageImpostaCategoriaDocumenti.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati.MasterTemplate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // radMenuMetadato
      // 
      this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnStrumenti,
            this.btnChiudi});
      this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
      this.radMenuMetadato.Name = "radMenuMetadato";
      this.radMenuMetadato.Size = new System.Drawing.Size(727, 50);
      this.radMenuMetadato.TabIndex = 24;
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
      // btnStrumenti
      // 
      this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
      this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
      this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
      this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCriptoDescripto,
            this.btnDecryp,
            this.radMenuSeparatorItem1,
            this.btnVerificaCategoria});
      this.btnStrumenti.Name = "btnStrumenti";
      this.btnStrumenti.Tag = "Strumenti";
      this.btnStrumenti.Text = "Strumenti";
      this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.btnStrumenti.ToolTipText = "Strumenti";
      // 
      // btnCriptoDescripto
      // 
      this.btnCriptoDescripto.AccessibleDescription = "Cripto";
      this.btnCriptoDescripto.AccessibleName = "Cripto";
      this.btnCriptoDescripto.BorderHighlightColor = System.Drawing.Color.White;
      this.btnCriptoDescripto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
      this.btnCriptoDescripto.Enabled = false;
      this.btnCriptoDescripto.Image = null;
      this.btnCriptoDescripto.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
      this.btnCriptoDescripto.Name = "btnCriptoDescripto";
      this.btnCriptoDescripto.Text = "Criptazione dei documenti";
      this.btnCriptoDescripto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
      this.btnCriptoDescripto.ToolTipText = "Cripto";
      this.btnCriptoDescripto.Click += new System.EventHandler(this.btnCriptoDescripto_Click);
      // 
      // btnDecryp
      // 
      this.btnDecryp.BorderHighlightColor = System.Drawing.Color.White;
      this.btnDecryp.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
      this.btnDecryp.Image = null;
      this.btnDecryp.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
      this.btnDecryp.Name = "btnDecryp";
      this.btnDecryp.Text = "Decripto";
      this.btnDecryp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
      this.btnDecryp.ToolTipText = "Decriptazione dei documenti";
      this.btnDecryp.Click += new System.EventHandler(this.btnDecryp_Click);
      // 
      // radMenuSeparatorItem1
      // 
      this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
      this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
      this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // btnVerificaCategoria
      // 
      this.btnVerificaCategoria.AccessibleDescription = "VerificaCategoria";
      this.btnVerificaCategoria.AccessibleName = "VerificaCategoria";
      this.btnVerificaCategoria.BorderHighlightColor = System.Drawing.Color.White;
      this.btnVerificaCategoria.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
      this.btnVerificaCategoria.Enabled = false;
      this.btnVerificaCategoria.Image = null;
      this.btnVerificaCategoria.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
      this.btnVerificaCategoria.Name = "btnVerificaCategoria";
      this.btnVerificaCategoria.Text = "Verifica categoria";
      this.btnVerificaCategoria.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
      this.btnVerificaCategoria.ToolTipText = "VerificaCategoria";
      this.btnVerificaCategoria.Click += new System.EventHandler(this.btnVerificaCategoria_Click);
      // 
      // pgViewParametri
      // 
      this.pgViewParametri.Controls.Add(this.radPageViewPage1);
      this.pgViewParametri.Controls.Add(this.radPageViewPage2);
      this.pgViewParametri.Controls.Add(this.pageImpostaCategoriaDocumenti);
      this.pgViewParametri.Dock = System.Windows.Forms.DockStyle.Fill;
      this.pgViewParametri.Location = new System.Drawing.Point(0, 50);
      this.pgViewParametri.Name = "pgViewParametri";
      this.pgViewParametri.SelectedPage = this.radPageViewPage1;
      this.pgViewParametri.Size = new System.Drawing.Size(727, 529);
      this.pgViewParametri.TabIndex = 33;
      this.pgViewParametri.SelectedPageChanged += new System.EventHandler(this.pgViewParametri_SelectedPageChanged);
      ((Telerik.WinControls.UI.RadPageViewStripElement)(this.pgViewParametri.GetChildAt(0))).StripButtons = Telerik.WinControls.UI.StripViewButtons.All;
      // 
      // radPageViewPage1
      // 
      this.radPageViewPage1.Controls.Add(this.grpOpzioni);
      this.radPageViewPage1.ItemSize = new System.Drawing.SizeF(104F, 29F);
      this.radPageViewPage1.Location = new System.Drawing.Point(6, 35);
      this.radPageViewPage1.Name = "radPageViewPage1";
      this.radPageViewPage1.Size = new System.Drawing.Size(715, 488);
      this.radPageViewPage1.Text = "Opzioni generali";
      // 
      // grpOpzioni
      // 
      this.grpOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
      this.grpOpzioni.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
      this.grpOpzioni.Controls.Add(this.grpImpostazioni);
      this.grpOpzioni.Controls.Add(this.chkModuloGDPR);
      this.grpOpzioni.HeaderMargin = new System.Windows.Forms.Padding(1);
      this.grpOpzioni.HeaderText = "Opzioni";
      this.grpOpzioni.Location = new System.Drawing.Point(3, 13);
      this.grpOpzioni.MinimumSize = new System.Drawing.Size(560, 0);
      this.grpOpzioni.Name = "grpOpzioni";
      this.grpOpzioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
      this.grpOpzioni.Size = new System.Drawing.Size(707, 469);
      this.grpOpzioni.TabIndex = 25;
      this.grpOpzioni.Text = "Opzioni";
      this.grpOpzioni.Click += new System.EventHandler(this.grpOpzioni_Click);
      // 
      // grpImpostazioni
      // 
      this.grpImpostazioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
      this.grpImpostazioni.Controls.Add(this.txtDescrizionePassStrong);
      this.grpImpostazioni.Controls.Add(this.btnReset);
      this.grpImpostazioni.Controls.Add(this.radLabel20);
      this.grpImpostazioni.Controls.Add(this.cmbTipologiaLogAccessi);
      this.grpImpostazioni.Controls.Add(this.txtGiorniMaxNoLogin);
      this.grpImpostazioni.Controls.Add(this.radLabel3);
      this.grpImpostazioni.Controls.Add(this.txtNumeroPasswordUsate);
      this.grpImpostazioni.Controls.Add(this.radLabel2);
      this.grpImpostazioni.Controls.Add(this.txtGiorniScadenzaPassword);
      this.grpImpostazioni.Controls.Add(this.radLabel1);
      this.grpImpostazioni.Controls.Add(this.txtLunghezzaMinimaPassword);
      this.grpImpostazioni.Controls.Add(this.radLabel8);
      this.grpImpostazioni.Controls.Add(this.chkPasswordStrong);
      this.grpImpostazioni.Enabled = false;
      this.grpImpostazioni.HeaderMargin = new System.Windows.Forms.Padding(1);
      this.grpImpostazioni.HeaderText = "";
      this.grpImpostazioni.Location = new System.Drawing.Point(19, 68);
      this.grpImpostazioni.MinimumSize = new System.Drawing.Size(560, 0);
      this.grpImpostazioni.Name = "grpImpostazioni";
      this.grpImpostazioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
      this.grpImpostazioni.Size = new System.Drawing.Size(673, 244);
      this.grpImpostazioni.TabIndex = 52;
      // 
      // txtDescrizionePassStrong
      // 
      this.txtDescrizionePassStrong.Enabled = false;
      this.txtDescrizionePassStrong.Location = new System.Drawing.Point(382, 50);
      this.txtDescrizionePassStrong.Multiline = true;
      this.txtDescrizionePassStrong.Name = "txtDescrizionePassStrong";
      this.txtDescrizionePassStrong.RootElement.StretchVertically = true;
      this.txtDescrizionePassStrong.Size = new System.Drawing.Size(277, 139);
      this.txtDescrizionePassStrong.TabIndex = 64;
      this.txtDescrizionePassStrong.TabStop = false;
      // 
      // btnReset
      // 
      this.btnReset.Location = new System.Drawing.Point(519, 204);
      this.btnReset.Name = "btnReset";
      this.btnReset.Size = new System.Drawing.Size(140, 24);
      this.btnReset.TabIndex = 63;
      this.btnReset.Text = "Ripristina valori";
      this.btnReset.Click += new System.EventHandler(this.btnReset_Click);
      // 
      // radLabel20
      // 
      this.radLabel20.Location = new System.Drawing.Point(9, 170);
      this.radLabel20.Name = "radLabel20";
      this.radLabel20.Size = new System.Drawing.Size(137, 19);
      this.radLabel20.TabIndex = 61;
      this.radLabel20.Text = "Log accessi abilitato per";
      // 
      // cmbTipologiaLogAccessi
      // 
      this.cmbTipologiaLogAccessi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
      this.cmbTipologiaLogAccessi.Location = new System.Drawing.Point(233, 166);
      this.cmbTipologiaLogAccessi.Name = "cmbTipologiaLogAccessi";
      this.cmbTipologiaLogAccessi.Size = new System.Drawing.Size(143, 23);
      this.cmbTipologiaLogAccessi.TabIndex = 62;
      this.cmbTipologiaLogAccessi.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipologiaLogAccessi_SelectedIndexChanged);
      // 
      // txtGiorniMaxNoLogin
      // 
      this.txtGiorniMaxNoLogin.Location = new System.Drawing.Point(233, 137);
      this.txtGiorniMaxNoLogin.Name = "txtGiorniMaxNoLogin";
      this.txtGiorniMaxNoLogin.Size = new System.Drawing.Size(143, 23);
      this.txtGiorniMaxNoLogin.TabIndex = 60;
      this.txtGiorniMaxNoLogin.TabStop = false;
      this.txtGiorniMaxNoLogin.TextChanged += new System.EventHandler(this.txtGiorniMaxNoLogin_TextChanged);
      // 
      // radLabel3
      // 
      this.radLabel3.Location = new System.Drawing.Point(9, 141);
      this.radLabel3.Name = "radLabel3";
      this.radLabel3.Size = new System.Drawing.Size(181, 19);
      this.radLabel3.TabIndex = 59;
      this.radLabel3.Text = "Max num. giorni senza accedere";
      // 
      // txtNumeroPasswordUsate
      // 
      this.txtNumeroPasswordUsate.Location = new System.Drawing.Point(233, 108);
      this.txtNumeroPasswordUsate.Name = "txtNumeroPasswordUsate";
      this.txtNumeroPasswordUsate.Size = new System.Drawing.Size(143, 23);
      this.txtNumeroPasswordUsate.TabIndex = 58;
      this.txtNumeroPasswordUsate.TabStop = false;
      this.txtNumeroPasswordUsate.TextChanged += new System.EventHandler(this.txtNumeroPasswordUsate_TextChanged);
      // 
      // radLabel2
      // 
      this.radLabel2.Location = new System.Drawing.Point(9, 112);
      this.radLabel2.Name = "radLabel2";
      this.radLabel2.Size = new System.Drawing.Size(218, 19);
      this.radLabel2.TabIndex = 57;
      this.radLabel2.Text = "Blocco su riutilizzo ultime (n) password";
      // 
      // txtGiorniScadenzaPassword
      // 
      this.txtGiorniScadenzaPassword.Location = new System.Drawing.Point(233, 79);
      this.txtGiorniScadenzaPassword.Name = "txtGiorniScadenzaPassword";
      this.txtGiorniScadenzaPassword.Size = new System.Drawing.Size(143, 23);
      this.txtGiorniScadenzaPassword.TabIndex = 56;
      this.txtGiorniScadenzaPassword.TabStop = false;
      this.txtGiorniScadenzaPassword.TextChanged += new System.EventHandler(this.txtGiorniScadenzaPassword_TextChanged);
      // 
      // radLabel1
      // 
      this.radLabel1.Location = new System.Drawing.Point(9, 83);
      this.radLabel1.Name = "radLabel1";
      this.radLabel1.Size = new System.Drawing.Size(148, 19);
      this.radLabel1.TabIndex = 55;
      this.radLabel1.Text = "Giorni scadenza password";
      // 
      // txtLunghezzaMinimaPassword
      // 
      this.txtLunghezzaMinimaPassword.Location = new System.Drawing.Point(233, 50);
      this.txtLunghezzaMinimaPassword.Name = "txtLunghezzaMinimaPassword";
      this.txtLunghezzaMinimaPassword.Size = new System.Drawing.Size(143, 23);
      this.txtLunghezzaMinimaPassword.TabIndex = 54;
      this.txtLunghezzaMinimaPassword.TabStop = false;
      this.txtLunghezzaMinimaPassword.TextChanged += new System.EventHandler(this.txtLunghezzaMinimaPassword_TextChanged);
      // 
      // radLabel8
      // 
      this.radLabel8.Location = new System.Drawing.Point(9, 54);
      this.radLabel8.Name = "radLabel8";
      this.radLabel8.Size = new System.Drawing.Size(180, 19);
      this.radLabel8.TabIndex = 53;
      this.radLabel8.Text = "Num. caratteri minimi password";
      // 
      // chkPasswordStrong
      // 
      this.chkPasswordStrong.Location = new System.Drawing.Point(9, 11);
      this.chkPasswordStrong.Name = "chkPasswordStrong";
      this.chkPasswordStrong.Size = new System.Drawing.Size(290, 18);
      this.chkPasswordStrong.TabIndex = 52;
      this.chkPasswordStrong.Text = "Attivazione criteri sicurezza avanzati su password";
      this.chkPasswordStrong.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkPasswordStrong_ToggleStateChanged);
      // 
      // chkModuloGDPR
      // 
      this.chkModuloGDPR.Location = new System.Drawing.Point(19, 35);
      this.chkModuloGDPR.Name = "chkModuloGDPR";
      this.chkModuloGDPR.Size = new System.Drawing.Size(220, 18);
      this.chkModuloGDPR.TabIndex = 42;
      this.chkModuloGDPR.Text = "Attivazione modulo Privacy e GDPR ";
      this.chkModuloGDPR.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkModuloGDPR_ToggleStateChanged);
      // 
      // radPageViewPage2
      // 
      this.radPageViewPage2.Controls.Add(this.grdCategorie);
      this.radPageViewPage2.Controls.Add(this.radPanel2);
      this.radPageViewPage2.ItemSize = new System.Drawing.SizeF(144F, 29F);
      this.radPageViewPage2.Location = new System.Drawing.Point(6, 35);
      this.radPageViewPage2.Name = "radPageViewPage2";
      this.radPageViewPage2.Size = new System.Drawing.Size(715, 488);
      this.radPageViewPage2.Text = "Impostazione log azioni";
      // 
      // grdCategorie
      // 
      this.grdCategorie.Dock = System.Windows.Forms.DockStyle.Fill;
      this.grdCategorie.Location = new System.Drawing.Point(0, 60);
      // 
      // 
      // 
      this.grdCategorie.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      this.grdCategorie.MasterTemplate.AllowAddNewRow = false;
      this.grdCategorie.MasterTemplate.AllowCellContextMenu = false;
      this.grdCategorie.MasterTemplate.AllowRowHeaderContextMenu = false;
      this.grdCategorie.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
      gridViewTextBoxColumn1.FieldName = "DescrizioneCategoria";
      gridViewTextBoxColumn1.HeaderText = "Categoria";
      gridViewTextBoxColumn1.IsAutoGenerated = true;
      gridViewTextBoxColumn1.Name = "DescrizioneCategoria";
      gridViewTextBoxColumn1.Width = 84;
      gridViewDecimalColumn1.DataType = typeof(int);
      gridViewDecimalColumn1.FieldName = "CodiceCategoria";
      gridViewDecimalColumn1.HeaderText = "CodiceCategoria";
      gridViewDecimalColumn1.IsAutoGenerated = true;
      gridViewDecimalColumn1.IsVisible = false;
      gridViewDecimalColumn1.Name = "CodiceCategoria";
      gridViewTextBoxColumn2.FieldName = "CodiceGruppo";
      gridViewTextBoxColumn2.HeaderText = "CodiceGruppo";
      gridViewTextBoxColumn2.IsAutoGenerated = true;
      gridViewTextBoxColumn2.IsVisible = false;
      gridViewTextBoxColumn2.Name = "CodiceGruppo";
      gridViewCheckBoxColumn1.FieldName = "EventoInserimento";
      gridViewCheckBoxColumn1.HeaderText = "Inserimento";
      gridViewCheckBoxColumn1.IsAutoGenerated = true;
      gridViewCheckBoxColumn1.Name = "EventoInserimento";
      gridViewCheckBoxColumn1.Width = 115;
      gridViewCheckBoxColumn2.FieldName = "EventoVisualizzazione";
      gridViewCheckBoxColumn2.HeaderText = "Visualizzazione";
      gridViewCheckBoxColumn2.IsAutoGenerated = true;
      gridViewCheckBoxColumn2.Name = "EventoVisualizzazione";
      gridViewCheckBoxColumn2.Width = 132;
      gridViewCheckBoxColumn3.FieldName = "EventoModifica";
      gridViewCheckBoxColumn3.HeaderText = "Modifica";
      gridViewCheckBoxColumn3.IsAutoGenerated = true;
      gridViewCheckBoxColumn3.Name = "EventoModifica";
      gridViewCheckBoxColumn3.Width = 97;
      gridViewCheckBoxColumn4.FieldName = "EventoCancellazione";
      gridViewCheckBoxColumn4.HeaderText = "Cancellazione";
      gridViewCheckBoxColumn4.IsAutoGenerated = true;
      gridViewCheckBoxColumn4.Name = "EventoCancellazione";
      gridViewCheckBoxColumn4.Width = 124;
      gridViewCheckBoxColumn5.FieldName = "EventoExport";
      gridViewCheckBoxColumn5.HeaderText = "Export";
      gridViewCheckBoxColumn5.IsAutoGenerated = true;
      gridViewCheckBoxColumn5.Name = "EventoExport";
      gridViewCheckBoxColumn5.Width = 84;
      gridViewCheckBoxColumn6.FieldName = "EventoStampa";
      gridViewCheckBoxColumn6.HeaderText = "Stampa";
      gridViewCheckBoxColumn6.IsAutoGenerated = true;
      gridViewCheckBoxColumn6.Name = "EventoStampa";
      gridViewCheckBoxColumn6.Width = 90;
      this.grdCategorie.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn2,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewCheckBoxColumn3,
            gridViewCheckBoxColumn4,
            gridViewCheckBoxColumn5,
            gridViewCheckBoxColumn6});
      this.grdCategorie.MasterTemplate.EnableFiltering = true;
      this.grdCategorie.MasterTemplate.EnableGrouping = false;
      this.grdCategorie.MasterTemplate.ShowFilteringRow = false;
      this.grdCategorie.MasterTemplate.ShowHeaderCellButtons = true;
      this.grdCategorie.MasterTemplate.ViewDefinition = tableViewDefinition1;
      this.grdCategorie.Name = "grdCategorie";
      this.grdCategorie.ShowHeaderCellButtons = true;
      this.grdCategorie.Size = new System.Drawing.Size(715, 428);
      this.grdCategorie.TabIndex = 0;
      this.grdCategorie.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCategorie_CellBeginEdit);
      this.grdCategorie.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategorie_CellEndEdit);
      // 
      // radPanel2
      // 
      this.radPanel2.Controls.Add(this.cmbGruppi);
      this.radPanel2.Controls.Add(this.radLabel4);
      this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
      this.radPanel2.Location = new System.Drawing.Point(0, 0);
      this.radPanel2.Name = "radPanel2";
      this.radPanel2.Size = new System.Drawing.Size(715, 60);
      this.radPanel2.TabIndex = 65;
      // 
      // cmbGruppi
      // 
      this.cmbGruppi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
      this.cmbGruppi.AutoSize = false;
      this.cmbGruppi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
      this.cmbGruppi.Location = new System.Drawing.Point(81, 14);
      this.cmbGruppi.Name = "cmbGruppi";
      this.cmbGruppi.Size = new System.Drawing.Size(228, 23);
      this.cmbGruppi.TabIndex = 64;
      this.cmbGruppi.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbGruppi_SelectedIndexChanged);
      // 
      // radLabel4
      // 
      this.radLabel4.Location = new System.Drawing.Point(17, 18);
      this.radLabel4.Name = "radLabel4";
      this.radLabel4.Size = new System.Drawing.Size(48, 19);
      this.radLabel4.TabIndex = 63;
      this.radLabel4.Text = "Gruppo";
      // 
      // pageImpostaCategoriaDocumenti
      // 
      this.pageImpostaCategoriaDocumenti.Controls.Add(this.grdDocumentiCriptati);
      this.pageImpostaCategoriaDocumenti.Controls.Add(this.prBarElaborazione);
      this.pageImpostaCategoriaDocumenti.ItemSize = new System.Drawing.SizeF(151F, 29F);
      this.pageImpostaCategoriaDocumenti.Location = new System.Drawing.Point(6, 35);
      this.pageImpostaCategoriaDocumenti.Name = "pageImpostaCategoriaDocumenti";
      this.pageImpostaCategoriaDocumenti.Size = new System.Drawing.Size(715, 488);
      this.pageImpostaCategoriaDocumenti.Text = "Impostazione crittografia";
      // 
      // grdDocumentiCriptati
      // 
      this.grdDocumentiCriptati.Cursor = System.Windows.Forms.Cursors.Default;
      this.grdDocumentiCriptati.Dock = System.Windows.Forms.DockStyle.Fill;
      this.grdDocumentiCriptati.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(39)))), ((int)(((byte)(45)))), ((int)(((byte)(52)))));
      this.grdDocumentiCriptati.ImeMode = System.Windows.Forms.ImeMode.NoControl;
      this.grdDocumentiCriptati.Location = new System.Drawing.Point(0, 0);
      // 
      // 
      // 
      this.grdDocumentiCriptati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      this.grdDocumentiCriptati.MasterTemplate.AllowAddNewRow = false;
      this.grdDocumentiCriptati.MasterTemplate.AllowCellContextMenu = false;
      this.grdDocumentiCriptati.MasterTemplate.AllowRowHeaderContextMenu = false;
      this.grdDocumentiCriptati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
      gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
      gridViewDecimalColumn2.EnableExpressionEditor = false;
      gridViewDecimalColumn2.FieldName = "Codice";
      gridViewDecimalColumn2.HeaderText = "Codice Categoria";
      gridViewDecimalColumn2.IsAutoGenerated = true;
      gridViewDecimalColumn2.Name = "Codice";
      gridViewDecimalColumn2.ReadOnly = true;
      gridViewDecimalColumn2.Width = 125;
      gridViewTextBoxColumn3.EnableExpressionEditor = false;
      gridViewTextBoxColumn3.FieldName = "Descrizione";
      gridViewTextBoxColumn3.HeaderText = "Descrizione";
      gridViewTextBoxColumn3.IsAutoGenerated = true;
      gridViewTextBoxColumn3.Name = "Descrizione";
      gridViewTextBoxColumn3.ReadOnly = true;
      gridViewTextBoxColumn3.Width = 94;
      gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
      gridViewDecimalColumn3.EnableExpressionEditor = false;
      gridViewDecimalColumn3.FieldName = "CartellaCorrente";
      gridViewDecimalColumn3.HeaderText = "CartellaCorrente";
      gridViewDecimalColumn3.IsAutoGenerated = true;
      gridViewDecimalColumn3.IsVisible = false;
      gridViewDecimalColumn3.Name = "CartellaCorrente";
      gridViewDecimalColumn4.DataType = typeof(System.Nullable<int>);
      gridViewDecimalColumn4.EnableExpressionEditor = false;
      gridViewDecimalColumn4.FieldName = "ProgressivoFile";
      gridViewDecimalColumn4.HeaderText = "ProgressivoFile";
      gridViewDecimalColumn4.IsAutoGenerated = true;
      gridViewDecimalColumn4.IsVisible = false;
      gridViewDecimalColumn4.Name = "ProgressivoFile";
      gridViewCheckBoxColumn7.EnableExpressionEditor = false;
      gridViewCheckBoxColumn7.FieldName = "Versioning";
      gridViewCheckBoxColumn7.HeaderText = "Categoria con Revisioni";
      gridViewCheckBoxColumn7.IsAutoGenerated = true;
      gridViewCheckBoxColumn7.MinWidth = 20;
      gridViewCheckBoxColumn7.Name = "Versioning";
      gridViewCheckBoxColumn7.ReadOnly = true;
      gridViewCheckBoxColumn7.Width = 179;
      gridViewCheckBoxColumn8.EnableExpressionEditor = false;
      gridViewCheckBoxColumn8.FieldName = "Selected";
      gridViewCheckBoxColumn8.HeaderText = "Selected";
      gridViewCheckBoxColumn8.IsAutoGenerated = true;
      gridViewCheckBoxColumn8.IsVisible = false;
      gridViewCheckBoxColumn8.MinWidth = 20;
      gridViewCheckBoxColumn8.Name = "Selected";
      gridViewTextBoxColumn4.EnableExpressionEditor = false;
      gridViewTextBoxColumn4.FieldName = "TipoProtocollo";
      gridViewTextBoxColumn4.HeaderText = "TipoProtocollo";
      gridViewTextBoxColumn4.IsAutoGenerated = true;
      gridViewTextBoxColumn4.IsVisible = false;
      gridViewTextBoxColumn4.Name = "TipoProtocollo";
      gridViewTextBoxColumn5.EnableExpressionEditor = false;
      gridViewTextBoxColumn5.FieldName = "SerieProtocollo";
      gridViewTextBoxColumn5.HeaderText = "SerieProtocollo";
      gridViewTextBoxColumn5.IsAutoGenerated = true;
      gridViewTextBoxColumn5.IsVisible = false;
      gridViewTextBoxColumn5.Name = "SerieProtocollo";
      gridViewCheckBoxColumn9.EnableExpressionEditor = false;
      gridViewCheckBoxColumn9.FieldName = "AmmettiCambioProtocollo";
      gridViewCheckBoxColumn9.HeaderText = "AmmettiCambioProtocollo";
      gridViewCheckBoxColumn9.IsAutoGenerated = true;
      gridViewCheckBoxColumn9.IsVisible = false;
      gridViewCheckBoxColumn9.MinWidth = 20;
      gridViewCheckBoxColumn9.Name = "AmmettiCambioProtocollo";
      gridViewCheckBoxColumn10.EnableExpressionEditor = false;
      gridViewCheckBoxColumn10.FieldName = "DocumentiCriptati";
      gridViewCheckBoxColumn10.HeaderText = "Documenti criptati";
      gridViewCheckBoxColumn10.IsAutoGenerated = true;
      gridViewCheckBoxColumn10.MinWidth = 20;
      gridViewCheckBoxColumn10.Name = "DocumentiCriptati";
      gridViewCheckBoxColumn10.Width = 152;
      gridViewDecimalColumn5.DataType = typeof(int);
      gridViewDecimalColumn5.EnableExpressionEditor = false;
      gridViewDecimalColumn5.FieldName = "NumeroMesiValiditaDocumenti";
      gridViewDecimalColumn5.HeaderText = "N. mesi validita documenti";
      gridViewDecimalColumn5.IsAutoGenerated = true;
      gridViewDecimalColumn5.Name = "NumeroMesiValiditaDocumenti";
      gridViewDecimalColumn5.Width = 179;
      this.grdDocumentiCriptati.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn2,
            gridViewTextBoxColumn3,
            gridViewDecimalColumn3,
            gridViewDecimalColumn4,
            gridViewCheckBoxColumn7,
            gridViewCheckBoxColumn8,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewCheckBoxColumn9,
            gridViewCheckBoxColumn10,
            gridViewDecimalColumn5});
      this.grdDocumentiCriptati.MasterTemplate.EnableFiltering = true;
      this.grdDocumentiCriptati.MasterTemplate.EnableGrouping = false;
      this.grdDocumentiCriptati.MasterTemplate.ShowFilteringRow = false;
      this.grdDocumentiCriptati.MasterTemplate.ShowHeaderCellButtons = true;
      this.grdDocumentiCriptati.MasterTemplate.ViewDefinition = tableViewDefinition2;
      this.grdDocumentiCriptati.Name = "grdDocumentiCriptati";
      this.grdDocumentiCriptati.RightToLeft = System.Windows.Forms.RightToLeft.No;
      this.grdDocumentiCriptati.ShowHeaderCellButtons = true;
      this.grdDocumentiCriptati.Size = new System.Drawing.Size(715, 458);
      this.grdDocumentiCriptati.TabIndex = 1;
      this.grdDocumentiCriptati.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdDocumentiCriptati_CellEndEdit);
      // 
      // prBarElaborazione
      // 
      this.prBarElaborazione.Dock = System.Windows.Forms.DockStyle.Bottom;
      this.prBarElaborazione.ImageScalingSize = new System.Drawing.Size(0, 0);
      this.prBarElaborazione.Location = new System.Drawing.Point(0, 458);
      this.prBarElaborazione.Name = "prBarElaborazione";
      this.prBarElaborazione.SeparatorWidth = 0;
      this.prBarElaborazione.ShowProgressIndicators = true;
      this.prBarElaborazione.Size = new System.Drawing.Size(715, 30);
      this.prBarElaborazione.Step = 1;
      this.prBarElaborazione.StepWidth = 13;
      this.prBarElaborazione.SweepAngle = 120;
      this.prBarElaborazione.TabIndex = 283;
      this.prBarElaborazione.Text = " ";
      // 
      // radPanel1
      // 
      this.radPanel1.Location = new System.Drawing.Point(0, 0);
      this.radPanel1.Name = "radPanel1";
      this.radPanel1.Size = new System.Drawing.Size(200, 100);
      this.radPanel1.TabIndex = 0;
      // 
      // frm_ImpostazioniGDPR
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.BackColor = System.Drawing.Color.Transparent;
      this.ClientSize = new System.Drawing.Size(727, 579);
      this.Controls.Add(this.pgViewParametri);
      this.Controls.Add(this.radMenuMetadato);
      this.Name = "frm_ImpostazioniGDPR";
      // 
      // 
      // 
      this.RootElement.ApplyShapeToControl = true;
      this.Text = "General Data Protection Regulation (GDPR)";
      this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ImpostazioniGDPR_FormClosed);
      this.Load += new System.EventHandler(this.frm_ImpostazioniGDPR_Load);
      ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).EndInit();
      this.pgViewParametri.ResumeLayout(false);
      this.radPageViewPage1.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).EndInit();
      this.grpOpzioni.ResumeLayout(false);
      this.grpOpzioni.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioni)).EndInit();
      this.grpImpostazioni.ResumeLayout(false);
      this.grpImpostazioni.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDescrizionePassStrong)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.btnReset)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbTipologiaLogAccessi)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorniMaxNoLogin)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtNumeroPasswordUsate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorniScadenzaPassword)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtLunghezzaMinimaPassword)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkPasswordStrong)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkModuloGDPR)).EndInit();
      this.radPageViewPage2.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
      this.radPanel2.ResumeLayout(false);
      this.radPanel2.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
      this.pageImpostaCategoriaDocumenti.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati.MasterTemplate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();

    }

    #endregion

    private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
    private Telerik.WinControls.UI.RadPageView pgViewParametri;
    private Telerik.WinControls.UI.RadPageViewPage radPageViewPage1;
    private Telerik.WinControls.UI.RadGroupBox grpOpzioni;
    private Telerik.WinControls.UI.RadCheckBox chkModuloGDPR;
    private Telerik.WinControls.UI.RadGroupBox grpImpostazioni;
    private Telerik.WinControls.UI.RadMaskedEditBox txtGiorniMaxNoLogin;
    private Telerik.WinControls.UI.RadLabel radLabel3;
    private Telerik.WinControls.UI.RadMaskedEditBox txtNumeroPasswordUsate;
    private Telerik.WinControls.UI.RadLabel radLabel2;
    private Telerik.WinControls.UI.RadMaskedEditBox txtGiorniScadenzaPassword;
    private Telerik.WinControls.UI.RadLabel radLabel1;
    private Telerik.WinControls.UI.RadMaskedEditBox txtLunghezzaMinimaPassword;
    private Telerik.WinControls.UI.RadLabel radLabel8;
    private Telerik.WinControls.UI.RadCheckBox chkPasswordStrong;
    private Telerik.WinControls.UI.RadLabel radLabel20;
    private Telerik.WinControls.UI.RadDropDownList cmbTipologiaLogAccessi;
    private Telerik.WinControls.UI.RadPageViewPage radPageViewPage2;
    private Telerik.WinControls.UI.RadLabel radLabel4;
    private Telerik.WinControls.UI.RadDropDownList cmbGruppi;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCategorie;
    private Telerik.WinControls.UI.RadButton btnReset;
    private Telerik.WinControls.UI.RadPageViewPage pageImpostaCategoriaDocumenti;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdDocumentiCriptati;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCriptoDescripto;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDecryp;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVerificaCategoria;
    private Telerik.WinControls.UI.RadProgressBar prBarElaborazione;
    private Telerik.WinControls.UI.RadTextBox txtDescrizionePassStrong;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
    private Telerik.WinControls.UI.RadPanel radPanel2;
    private Telerik.WinControls.UI.RadPanel radPanel1;
  }
}
