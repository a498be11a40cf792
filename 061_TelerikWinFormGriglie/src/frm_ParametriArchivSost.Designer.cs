namespace TelerikWinFormGriglie
{
    partial class frm_ParametriArchivSost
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ParametriArchivSost));
            this.ragbFirmaDigitale = new Telerik.WinControls.UI.RadGroupBox();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkRichiediTimestamp = new Telerik.WinControls.UI.RadCheckBox();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkVerificaCRL = new Telerik.WinControls.UI.RadCheckBox();
            this.chkControllaValiditaCertificatoFirma = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.chkAmmettiTutteLeEsten = new Telerik.WinControls.UI.RadCheckBox();
            this.txtPercentuleControllo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.cmbVerificatore = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumGGAvviso = new Telerik.WinControls.UI.RadTextBox();
            this.txtNumMinAnniVerif = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.cmbRappControlloInteg = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.cmbIndicePdD = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbIndicePdV = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel22 = new Telerik.WinControls.UI.RadLabel();
            this.cmbRicevute = new Telerik.WinControls.UI.RadDropDownList();
            this.btnArchiviazioneSostitutiva = new Telerik.WinControls.UI.RadButton();
            this.txtArchiviazioneSostitutiva = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseLottiMasterizzati = new Telerik.WinControls.UI.RadButton();
            this.txtPathBaseLottiMasterizzati = new Telerik.WinControls.UI.RadTextBox();
            this.btnPathBaseLottiFirmati = new Telerik.WinControls.UI.RadButton();
            this.txtPathBaseLottiFirmati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox4 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkProgressiviPartonoDaUno = new Telerik.WinControls.UI.RadCheckBox();
            this.radGroupBox5 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkFileFirmatiInLottiChiusi = new Telerik.WinControls.UI.RadCheckBox();
            this.cmbGruppo = new Telerik.WinControls.UI.RadDropDownList();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.ragbFirmaDigitale)).BeginInit();
            this.ragbFirmaDigitale.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRichiediTimestamp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVerificaCRL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValiditaCertificatoFirma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAmmettiTutteLeEsten)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentuleControllo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbVerificatore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumGGAvviso)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumMinAnniVerif)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRappControlloInteg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdV)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnArchiviazioneSostitutiva)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtArchiviazioneSostitutiva)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiMasterizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiMasterizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).BeginInit();
            this.radGroupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkProgressiviPartonoDaUno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).BeginInit();
            this.radGroupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileFirmatiInLottiChiusi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // ragbFirmaDigitale
            // 
            this.ragbFirmaDigitale.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.ragbFirmaDigitale.Controls.Add(this.radGroupBox1);
            this.ragbFirmaDigitale.Controls.Add(this.radGroupBox2);
            this.ragbFirmaDigitale.Controls.Add(this.radLabel3);
            this.ragbFirmaDigitale.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.ragbFirmaDigitale.HeaderText = "Firma digitale";
            this.ragbFirmaDigitale.Location = new System.Drawing.Point(538, 6);
            this.ragbFirmaDigitale.Name = "ragbFirmaDigitale";
            this.ragbFirmaDigitale.Size = new System.Drawing.Size(518, 213);
            this.ragbFirmaDigitale.TabIndex = 26;
            this.ragbFirmaDigitale.Text = "Firma digitale";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.chkRichiediTimestamp);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Marcatura temporale";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 31);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(495, 62);
            this.radGroupBox1.TabIndex = 27;
            this.radGroupBox1.Text = "Marcatura temporale";
            // 
            // chkRichiediTimestamp
            // 
            this.chkRichiediTimestamp.Location = new System.Drawing.Point(16, 28);
            this.chkRichiediTimestamp.Name = "chkRichiediTimestamp";
            this.chkRichiediTimestamp.Size = new System.Drawing.Size(450, 18);
            this.chkRichiediTimestamp.TabIndex = 28;
            this.chkRichiediTimestamp.Text = "Chiedi se applicare marcatura temporale al file al momento della firma digitale";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.chkVerificaCRL);
            this.radGroupBox2.Controls.Add(this.chkControllaValiditaCertificatoFirma);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Controlli su certificati";
            this.radGroupBox2.Location = new System.Drawing.Point(13, 102);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(495, 90);
            this.radGroupBox2.TabIndex = 29;
            this.radGroupBox2.Text = "Controlli su certificati";
            // 
            // chkVerificaCRL
            // 
            this.chkVerificaCRL.Location = new System.Drawing.Point(15, 50);
            this.chkVerificaCRL.Name = "chkVerificaCRL";
            this.chkVerificaCRL.Size = new System.Drawing.Size(479, 18);
            this.chkVerificaCRL.TabIndex = 31;
            this.chkVerificaCRL.Text = "Verifica sospensione\\revoca certificato firma digitale (richiede connessione Internet)";
            // 
            // chkControllaValiditaCertificatoFirma
            // 
            this.chkControllaValiditaCertificatoFirma.Location = new System.Drawing.Point(15, 26);
            this.chkControllaValiditaCertificatoFirma.Name = "chkControllaValiditaCertificatoFirma";
            this.chkControllaValiditaCertificatoFirma.Size = new System.Drawing.Size(249, 18);
            this.chkControllaValiditaCertificatoFirma.TabIndex = 30;
            this.chkControllaValiditaCertificatoFirma.Text = "Controllo validità certificato firma digitale";
            this.chkControllaValiditaCertificatoFirma.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkControllaValiditaCertificatoFirma_ToggleStateChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 28);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(139, 19);
            this.radLabel3.TabIndex = 17;
            this.radLabel3.Text = "Cartella Base File Firmati";
            this.radLabel3.Visible = false;
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.radLabel2);
            this.radGroupBox3.Controls.Add(this.chkAmmettiTutteLeEsten);
            this.radGroupBox3.Controls.Add(this.txtPercentuleControllo);
            this.radGroupBox3.Controls.Add(this.radLabel11);
            this.radGroupBox3.Controls.Add(this.cmbVerificatore);
            this.radGroupBox3.Controls.Add(this.radLabel10);
            this.radGroupBox3.Controls.Add(this.txtNumGGAvviso);
            this.radGroupBox3.Controls.Add(this.txtNumMinAnniVerif);
            this.radGroupBox3.Controls.Add(this.radLabel9);
            this.radGroupBox3.Controls.Add(this.radLabel8);
            this.radGroupBox3.Controls.Add(this.cmbRappControlloInteg);
            this.radGroupBox3.Controls.Add(this.radLabel7);
            this.radGroupBox3.Controls.Add(this.cmbIndicePdD);
            this.radGroupBox3.Controls.Add(this.cmbIndicePdV);
            this.radGroupBox3.Controls.Add(this.radLabel6);
            this.radGroupBox3.Controls.Add(this.radLabel5);
            this.radGroupBox3.Controls.Add(this.radLabel22);
            this.radGroupBox3.Controls.Add(this.cmbRicevute);
            this.radGroupBox3.Controls.Add(this.btnArchiviazioneSostitutiva);
            this.radGroupBox3.Controls.Add(this.txtArchiviazioneSostitutiva);
            this.radGroupBox3.Controls.Add(this.radLabel4);
            this.radGroupBox3.Controls.Add(this.btnPathBaseLottiMasterizzati);
            this.radGroupBox3.Controls.Add(this.txtPathBaseLottiMasterizzati);
            this.radGroupBox3.Controls.Add(this.btnPathBaseLottiFirmati);
            this.radGroupBox3.Controls.Add(this.txtPathBaseLottiFirmati);
            this.radGroupBox3.Controls.Add(this.radLabel1);
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Archiviazione sostitutiva";
            this.radGroupBox3.Location = new System.Drawing.Point(8, 6);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Size = new System.Drawing.Size(524, 394);
            this.radGroupBox3.TabIndex = 0;
            this.radGroupBox3.Text = "Archiviazione sostitutiva";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Location = new System.Drawing.Point(15, 53);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(169, 40);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Cartella base preparazione masterizzazione lotti firmati";
            // 
            // chkAmmettiTutteLeEsten
            // 
            this.chkAmmettiTutteLeEsten.Location = new System.Drawing.Point(189, 348);
            this.chkAmmettiTutteLeEsten.Name = "chkAmmettiTutteLeEsten";
            this.chkAmmettiTutteLeEsten.Size = new System.Drawing.Size(280, 18);
            this.chkAmmettiTutteLeEsten.TabIndex = 25;
            this.chkAmmettiTutteLeEsten.Text = "Ammetti in conservazione tutti i tipi documenti";
            // 
            // txtPercentuleControllo
            // 
            this.txtPercentuleControllo.Location = new System.Drawing.Point(446, 253);
            this.txtPercentuleControllo.MaxLength = 3;
            this.txtPercentuleControllo.Name = "txtPercentuleControllo";
            this.txtPercentuleControllo.Size = new System.Drawing.Size(63, 23);
            this.txtPercentuleControllo.TabIndex = 20;
            this.txtPercentuleControllo.TabStop = false;
            this.txtPercentuleControllo.Text = "50";
            this.txtPercentuleControllo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel11
            // 
            this.radLabel11.AutoSize = false;
            this.radLabel11.Location = new System.Drawing.Point(258, 258);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(195, 18);
            this.radLabel11.TabIndex = 19;
            this.radLabel11.Text = "Percentuale controllo file in lotto";
            // 
            // cmbVerificatore
            // 
            this.cmbVerificatore.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbVerificatore.Location = new System.Drawing.Point(189, 310);
            this.cmbVerificatore.Name = "cmbVerificatore";
            this.cmbVerificatore.Size = new System.Drawing.Size(321, 23);
            this.cmbVerificatore.TabIndex = 24;
            this.cmbVerificatore.Text = "radDropDownList1";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(15, 314);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(114, 19);
            this.radLabel10.TabIndex = 23;
            this.radLabel10.Text = "Gruppo Verificatore";
            // 
            // txtNumGGAvviso
            // 
            this.txtNumGGAvviso.Location = new System.Drawing.Point(189, 281);
            this.txtNumGGAvviso.MaxLength = 3;
            this.txtNumGGAvviso.Name = "txtNumGGAvviso";
            this.txtNumGGAvviso.Size = new System.Drawing.Size(63, 23);
            this.txtNumGGAvviso.TabIndex = 22;
            this.txtNumGGAvviso.TabStop = false;
            this.txtNumGGAvviso.Text = "90";
            this.txtNumGGAvviso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // txtNumMinAnniVerif
            // 
            this.txtNumMinAnniVerif.Location = new System.Drawing.Point(189, 252);
            this.txtNumMinAnniVerif.MaxLength = 3;
            this.txtNumMinAnniVerif.Name = "txtNumMinAnniVerif";
            this.txtNumMinAnniVerif.Size = new System.Drawing.Size(63, 23);
            this.txtNumMinAnniVerif.TabIndex = 18;
            this.txtNumMinAnniVerif.TabStop = false;
            this.txtNumMinAnniVerif.Text = "5";
            this.txtNumMinAnniVerif.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Location = new System.Drawing.Point(15, 286);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(138, 18);
            this.radLabel9.TabIndex = 21;
            this.radLabel9.Text = "Num. gg per avviso";
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(16, 256);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(142, 19);
            this.radLabel8.TabIndex = 17;
            this.radLabel8.Text = "Num. min anni di verifica";
            // 
            // cmbRappControlloInteg
            // 
            this.cmbRappControlloInteg.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbRappControlloInteg.AutoSize = false;
            this.cmbRappControlloInteg.Location = new System.Drawing.Point(189, 223);
            this.cmbRappControlloInteg.Name = "cmbRappControlloInteg";
            this.cmbRappControlloInteg.Size = new System.Drawing.Size(320, 23);
            this.cmbRappControlloInteg.TabIndex = 16;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(15, 225);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(139, 19);
            this.radLabel7.TabIndex = 15;
            this.radLabel7.Text = "Rapp. controllo integrità";
            // 
            // cmbIndicePdD
            // 
            this.cmbIndicePdD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbIndicePdD.AutoSize = false;
            this.cmbIndicePdD.Location = new System.Drawing.Point(189, 194);
            this.cmbIndicePdD.Name = "cmbIndicePdD";
            this.cmbIndicePdD.Size = new System.Drawing.Size(320, 23);
            this.cmbIndicePdD.TabIndex = 14;
            // 
            // cmbIndicePdV
            // 
            this.cmbIndicePdV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbIndicePdV.AutoSize = false;
            this.cmbIndicePdV.Location = new System.Drawing.Point(189, 165);
            this.cmbIndicePdV.Name = "cmbIndicePdV";
            this.cmbIndicePdV.Size = new System.Drawing.Size(320, 23);
            this.cmbIndicePdV.TabIndex = 12;
            // 
            // radLabel6
            // 
            this.radLabel6.AutoSize = false;
            this.radLabel6.Location = new System.Drawing.Point(16, 197);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(138, 16);
            this.radLabel6.TabIndex = 13;
            this.radLabel6.Text = "Indice PdD";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(15, 167);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(64, 19);
            this.radLabel5.TabIndex = 11;
            this.radLabel5.Text = "Indice PdV";
            // 
            // radLabel22
            // 
            this.radLabel22.AutoSize = false;
            this.radLabel22.Location = new System.Drawing.Point(15, 139);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(138, 16);
            this.radLabel22.TabIndex = 9;
            this.radLabel22.Text = "Categoria RdV";
            // 
            // cmbRicevute
            // 
            this.cmbRicevute.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbRicevute.AutoSize = false;
            this.cmbRicevute.Location = new System.Drawing.Point(189, 136);
            this.cmbRicevute.Name = "cmbRicevute";
            this.cmbRicevute.Size = new System.Drawing.Size(320, 23);
            this.cmbRicevute.TabIndex = 10;
            // 
            // btnArchiviazioneSostitutiva
            // 
            this.btnArchiviazioneSostitutiva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnArchiviazioneSostitutiva.Location = new System.Drawing.Point(487, 98);
            this.btnArchiviazioneSostitutiva.Name = "btnArchiviazioneSostitutiva";
            this.btnArchiviazioneSostitutiva.Size = new System.Drawing.Size(23, 23);
            this.btnArchiviazioneSostitutiva.TabIndex = 8;
            this.btnArchiviazioneSostitutiva.Text = "...";
            this.btnArchiviazioneSostitutiva.Click += new System.EventHandler(this.btnArchiviazioneSostitutiva_Click);
            // 
            // txtArchiviazioneSostitutiva
            // 
            this.txtArchiviazioneSostitutiva.Location = new System.Drawing.Point(190, 98);
            this.txtArchiviazioneSostitutiva.Name = "txtArchiviazioneSostitutiva";
            this.txtArchiviazioneSostitutiva.Size = new System.Drawing.Size(292, 23);
            this.txtArchiviazioneSostitutiva.TabIndex = 7;
            this.txtArchiviazioneSostitutiva.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(15, 102);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(145, 19);
            this.radLabel4.TabIndex = 6;
            this.radLabel4.Text = "Cartella archiv. sostitutiva";
            // 
            // btnPathBaseLottiMasterizzati
            // 
            this.btnPathBaseLottiMasterizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseLottiMasterizzati.Location = new System.Drawing.Point(487, 60);
            this.btnPathBaseLottiMasterizzati.Name = "btnPathBaseLottiMasterizzati";
            this.btnPathBaseLottiMasterizzati.Size = new System.Drawing.Size(23, 23);
            this.btnPathBaseLottiMasterizzati.TabIndex = 5;
            this.btnPathBaseLottiMasterizzati.Text = "...";
            this.btnPathBaseLottiMasterizzati.Click += new System.EventHandler(this.btnPathBaseLottiMasterizzati_Click);
            // 
            // txtPathBaseLottiMasterizzati
            // 
            this.txtPathBaseLottiMasterizzati.Location = new System.Drawing.Point(189, 60);
            this.txtPathBaseLottiMasterizzati.Name = "txtPathBaseLottiMasterizzati";
            this.txtPathBaseLottiMasterizzati.Size = new System.Drawing.Size(292, 23);
            this.txtPathBaseLottiMasterizzati.TabIndex = 4;
            this.txtPathBaseLottiMasterizzati.TabStop = false;
            // 
            // btnPathBaseLottiFirmati
            // 
            this.btnPathBaseLottiFirmati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseLottiFirmati.Location = new System.Drawing.Point(487, 26);
            this.btnPathBaseLottiFirmati.Name = "btnPathBaseLottiFirmati";
            this.btnPathBaseLottiFirmati.Size = new System.Drawing.Size(23, 23);
            this.btnPathBaseLottiFirmati.TabIndex = 2;
            this.btnPathBaseLottiFirmati.Text = "...";
            this.btnPathBaseLottiFirmati.Click += new System.EventHandler(this.btnPathBaseLottiFirmati_Click);
            // 
            // txtPathBaseLottiFirmati
            // 
            this.txtPathBaseLottiFirmati.Location = new System.Drawing.Point(189, 26);
            this.txtPathBaseLottiFirmati.Name = "txtPathBaseLottiFirmati";
            this.txtPathBaseLottiFirmati.Size = new System.Drawing.Size(292, 23);
            this.txtPathBaseLottiFirmati.TabIndex = 1;
            this.txtPathBaseLottiFirmati.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(14, 28);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(140, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Cartella base lotti firmati";
            // 
            // radGroupBox4
            // 
            this.radGroupBox4.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox4.Controls.Add(this.chkProgressiviPartonoDaUno);
            this.radGroupBox4.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox4.HeaderText = "Controlli chiusura lotto";
            this.radGroupBox4.Location = new System.Drawing.Point(538, 225);
            this.radGroupBox4.Name = "radGroupBox4";
            this.radGroupBox4.Size = new System.Drawing.Size(518, 61);
            this.radGroupBox4.TabIndex = 32;
            this.radGroupBox4.Text = "Controlli chiusura lotto";
            // 
            // chkProgressiviPartonoDaUno
            // 
            this.chkProgressiviPartonoDaUno.Location = new System.Drawing.Point(13, 26);
            this.chkProgressiviPartonoDaUno.Name = "chkProgressiviPartonoDaUno";
            this.chkProgressiviPartonoDaUno.Size = new System.Drawing.Size(350, 18);
            this.chkProgressiviPartonoDaUno.TabIndex = 33;
            this.chkProgressiviPartonoDaUno.Text = "Controllo progressivi numerici (parte da 1 per il primo lotto)";
            // 
            // radGroupBox5
            // 
            this.radGroupBox5.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox5.Controls.Add(this.chkFileFirmatiInLottiChiusi);
            this.radGroupBox5.Controls.Add(this.cmbGruppo);
            this.radGroupBox5.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox5.HeaderText = "Gruppo gestione lotti";
            this.radGroupBox5.Location = new System.Drawing.Point(538, 297);
            this.radGroupBox5.Name = "radGroupBox5";
            this.radGroupBox5.Size = new System.Drawing.Size(518, 103);
            this.radGroupBox5.TabIndex = 34;
            this.radGroupBox5.Text = "Gruppo gestione lotti";
            // 
            // chkFileFirmatiInLottiChiusi
            // 
            this.chkFileFirmatiInLottiChiusi.Location = new System.Drawing.Point(13, 57);
            this.chkFileFirmatiInLottiChiusi.Name = "chkFileFirmatiInLottiChiusi";
            this.chkFileFirmatiInLottiChiusi.Size = new System.Drawing.Size(199, 18);
            this.chkFileFirmatiInLottiChiusi.TabIndex = 36;
            this.chkFileFirmatiInLottiChiusi.Text = "Obbligo file firmati in lotti chiusi";
            // 
            // cmbGruppo
            // 
            this.cmbGruppo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppo.Location = new System.Drawing.Point(13, 27);
            this.cmbGruppo.Name = "cmbGruppo";
            this.cmbGruppo.Size = new System.Drawing.Size(259, 23);
            this.cmbGruppo.TabIndex = 35;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnAnnulla,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(1063, 50);
            this.radMenu.TabIndex = 2;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Annulla";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnRipristina_Click);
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
            this.radPanel1.AutoScroll = true;
            this.radPanel1.Controls.Add(this.ragbFirmaDigitale);
            this.radPanel1.Controls.Add(this.radGroupBox3);
            this.radPanel1.Controls.Add(this.radGroupBox4);
            this.radPanel1.Controls.Add(this.radGroupBox5);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(1063, 412);
            this.radPanel1.TabIndex = 3;
            // 
            // frm_ParametriArchivSost
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1063, 462);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_ParametriArchivSost";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds;
            this.Text = "Parametri archiviazione sostitutiva";
            this.Load += new System.EventHandler(this.frm_ParametriArchivSost_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ragbFirmaDigitale)).EndInit();
            this.ragbFirmaDigitale.ResumeLayout(false);
            this.ragbFirmaDigitale.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRichiediTimestamp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVerificaCRL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValiditaCertificatoFirma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            this.radGroupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAmmettiTutteLeEsten)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentuleControllo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbVerificatore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumGGAvviso)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumMinAnniVerif)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRappControlloInteg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdV)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnArchiviazioneSostitutiva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtArchiviazioneSostitutiva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiMasterizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiMasterizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).EndInit();
            this.radGroupBox4.ResumeLayout(false);
            this.radGroupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkProgressiviPartonoDaUno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).EndInit();
            this.radGroupBox5.ResumeLayout(false);
            this.radGroupBox5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileFirmatiInLottiChiusi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadGroupBox ragbFirmaDigitale;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadCheckBox chkVerificaCRL;
        private Telerik.WinControls.UI.RadCheckBox chkControllaValiditaCertificatoFirma;
        private Telerik.WinControls.UI.RadCheckBox chkRichiediTimestamp;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        private Telerik.WinControls.UI.RadButton btnPathBaseLottiMasterizzati;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseLottiMasterizzati;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadButton btnPathBaseLottiFirmati;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseLottiFirmati;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox4;
        private Telerik.WinControls.UI.RadCheckBox chkProgressiviPartonoDaUno;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox5;
        private Telerik.WinControls.UI.RadDropDownList cmbGruppo;
        private Telerik.WinControls.UI.RadCheckBox chkFileFirmatiInLottiChiusi;
        private Telerik.WinControls.UI.RadButton btnArchiviazioneSostitutiva;
        private Telerik.WinControls.UI.RadTextBox txtArchiviazioneSostitutiva;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel22;
        private Telerik.WinControls.UI.RadDropDownList cmbRicevute;
        private Telerik.WinControls.UI.RadTextBox txtNumGGAvviso;
        private Telerik.WinControls.UI.RadTextBox txtNumMinAnniVerif;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadDropDownList cmbRappControlloInteg;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadDropDownList cmbIndicePdD;
        private Telerik.WinControls.UI.RadDropDownList cmbIndicePdV;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadDropDownList cmbVerificatore;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadTextBox txtPercentuleControllo;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadCheckBox chkAmmettiTutteLeEsten;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
