namespace ArchiviazioneBarcode
{
    partial class fmArchiviazioneConBarcode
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(fmArchiviazioneConBarcode));
            this.lblCartellaBaseLavoro = new Telerik.WinControls.UI.RadLabel();
            this.statusStrip1 = new Telerik.WinControls.UI.RadStatusStrip();
            this.stStatoElaborazione = new Telerik.WinControls.UI.RadLabelElement();
            this.grpModoRiconoscimento = new Telerik.WinControls.UI.RadGroupBox();
            this.lblNoteBarcodeSpecifici = new Telerik.WinControls.UI.RadLabel();
            this.optRiconoscimentoBarcodePersonalizzati = new Telerik.WinControls.UI.RadRadioButton();
            this.optRiconoscimentoBarcodeGenerici = new Telerik.WinControls.UI.RadRadioButton();
            this.optRiconoscimentoBarcodeSpecifici = new Telerik.WinControls.UI.RadRadioButton();
            this.grpOpzioniArchiviazione = new Telerik.WinControls.UI.RadGroupBox();
            this.optAppendFile = new Telerik.WinControls.UI.RadRadioButton();
            this.optSostituisciFile = new Telerik.WinControls.UI.RadRadioButton();
            this.optNessunaArchviazione = new Telerik.WinControls.UI.RadRadioButton();
            this.chkSpezzaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.chkArchiviaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.chkImpostaCartelleComeDefaultTutteDitta = new Telerik.WinControls.UI.RadCheckBox();
            this.edCartellaBaseLavoro = new Telerik.WinControls.UI.RadTextBox();
            this.edCartellaInputSpezzamento = new Telerik.WinControls.UI.RadTextBox();
            this.cmdCambiaCartellaBaseLavoro = new Telerik.WinControls.UI.RadButton();
            this.cmdCambiaCartellaInputSpezzamento = new Telerik.WinControls.UI.RadButton();
            this.lblCartellaInputSpezzamento = new Telerik.WinControls.UI.RadLabel();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnInfoLicenza = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.groupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radCbSaltaPaginaBianca = new Telerik.WinControls.UI.RadCheckBox();
            this.chkImpostaCartelleComeDefaultDittaCorrente = new Telerik.WinControls.UI.RadCheckBox();
            this.chkInvioEmailProblArchiviazione = new Telerik.WinControls.UI.RadCheckBox();
            this.lblNumFilePrevisti = new Telerik.WinControls.UI.RadLabel();
            this.edNumeroFilePrevisti = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.groupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkEliminaPagineBianche = new Telerik.WinControls.UI.RadCheckBox();
            this.chkArchiviazioneMultipla = new Telerik.WinControls.UI.RadCheckBox();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.statusStrip1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpModoRiconoscimento)).BeginInit();
            this.grpModoRiconoscimento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNoteBarcodeSpecifici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodePersonalizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodeGenerici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodeSpecifici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioniArchiviazione)).BeginInit();
            this.grpOpzioniArchiviazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optAppendFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optSostituisciFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optNessunaArchviazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSpezzaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultTutteDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox1)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCbSaltaPaginaBianca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultDittaCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkInvioEmailProblArchiviazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumFilePrevisti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNumeroFilePrevisti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox2)).BeginInit();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEliminaPagineBianche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviazioneMultipla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblCartellaBaseLavoro
            // 
            this.lblCartellaBaseLavoro.AutoSize = false;
            this.lblCartellaBaseLavoro.Location = new System.Drawing.Point(12, 390);
            this.lblCartellaBaseLavoro.Name = "lblCartellaBaseLavoro";
            this.lblCartellaBaseLavoro.Size = new System.Drawing.Size(628, 14);
            this.lblCartellaBaseLavoro.TabIndex = 0;
            this.lblCartellaBaseLavoro.Text = "Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l'elaborazione)";
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.stStatoElaborazione});
            this.statusStrip1.Location = new System.Drawing.Point(0, 572);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(692, 25);
            this.statusStrip1.TabIndex = 10;
            // 
            // stStatoElaborazione
            // 
            this.stStatoElaborazione.Name = "stStatoElaborazione";
            this.statusStrip1.SetSpring(this.stStatoElaborazione, false);
            this.stStatoElaborazione.TextWrap = true;
            // 
            // grpModoRiconoscimento
            // 
            this.grpModoRiconoscimento.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpModoRiconoscimento.Controls.Add(this.lblNoteBarcodeSpecifici);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodePersonalizzati);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodeGenerici);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodeSpecifici);
            this.grpModoRiconoscimento.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpModoRiconoscimento.HeaderText = "Modalità riconoscimento Barcode";
            this.grpModoRiconoscimento.Location = new System.Drawing.Point(12, 67);
            this.grpModoRiconoscimento.Name = "grpModoRiconoscimento";
            this.grpModoRiconoscimento.Size = new System.Drawing.Size(659, 122);
            this.grpModoRiconoscimento.TabIndex = 11;
            this.grpModoRiconoscimento.TabStop = false;
            this.grpModoRiconoscimento.Text = "Modalità riconoscimento Barcode";
            // 
            // lblNoteBarcodeSpecifici
            // 
            this.lblNoteBarcodeSpecifici.AutoSize = false;
            this.lblNoteBarcodeSpecifici.BorderVisible = true;
            this.lblNoteBarcodeSpecifici.Location = new System.Drawing.Point(164, 33);
            this.lblNoteBarcodeSpecifici.Name = "lblNoteBarcodeSpecifici";
            this.lblNoteBarcodeSpecifici.Size = new System.Drawing.Size(488, 35);
            this.lblNoteBarcodeSpecifici.TabIndex = 8;
            // 
            // optRiconoscimentoBarcodePersonalizzati
            // 
            this.optRiconoscimentoBarcodePersonalizzati.Location = new System.Drawing.Point(10, 83);
            this.optRiconoscimentoBarcodePersonalizzati.Name = "optRiconoscimentoBarcodePersonalizzati";
            this.optRiconoscimentoBarcodePersonalizzati.Size = new System.Drawing.Size(144, 19);
            this.optRiconoscimentoBarcodePersonalizzati.TabIndex = 7;
            this.optRiconoscimentoBarcodePersonalizzati.Text = "Barcode personalizzati";
            this.optRiconoscimentoBarcodePersonalizzati.CheckStateChanged += new System.EventHandler(this.optRiconoscimentoBarcodePersonalizzati_CheckedChanged);
            // 
            // optRiconoscimentoBarcodeGenerici
            // 
            this.optRiconoscimentoBarcodeGenerici.Location = new System.Drawing.Point(10, 58);
            this.optRiconoscimentoBarcodeGenerici.Name = "optRiconoscimentoBarcodeGenerici";
            this.optRiconoscimentoBarcodeGenerici.Size = new System.Drawing.Size(112, 19);
            this.optRiconoscimentoBarcodeGenerici.TabIndex = 6;
            this.optRiconoscimentoBarcodeGenerici.Text = "Barcode generici";
            this.optRiconoscimentoBarcodeGenerici.CheckStateChanged += new System.EventHandler(this.optRiconoscimentoBarcodeGenerici_CheckedChanged);
            // 
            // optRiconoscimentoBarcodeSpecifici
            // 
            this.optRiconoscimentoBarcodeSpecifici.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optRiconoscimentoBarcodeSpecifici.Location = new System.Drawing.Point(10, 33);
            this.optRiconoscimentoBarcodeSpecifici.Name = "optRiconoscimentoBarcodeSpecifici";
            this.optRiconoscimentoBarcodeSpecifici.Size = new System.Drawing.Size(112, 19);
            this.optRiconoscimentoBarcodeSpecifici.TabIndex = 5;
            this.optRiconoscimentoBarcodeSpecifici.Text = "Barcode specifici";
            this.optRiconoscimentoBarcodeSpecifici.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optRiconoscimentoBarcodeSpecifici.CheckStateChanged += new System.EventHandler(this.optRiconoscimentoBarcodeSpecifici_CheckedChanged);
            // 
            // grpOpzioniArchiviazione
            // 
            this.grpOpzioniArchiviazione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpOpzioniArchiviazione.Controls.Add(this.optAppendFile);
            this.grpOpzioniArchiviazione.Controls.Add(this.optSostituisciFile);
            this.grpOpzioniArchiviazione.Controls.Add(this.optNessunaArchviazione);
            this.grpOpzioniArchiviazione.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpOpzioniArchiviazione.HeaderText = "Opzioni archiviazione se presente";
            this.grpOpzioniArchiviazione.Location = new System.Drawing.Point(12, 198);
            this.grpOpzioniArchiviazione.Name = "grpOpzioniArchiviazione";
            this.grpOpzioniArchiviazione.Size = new System.Drawing.Size(319, 125);
            this.grpOpzioniArchiviazione.TabIndex = 12;
            this.grpOpzioniArchiviazione.TabStop = false;
            this.grpOpzioniArchiviazione.Text = "Opzioni archiviazione se presente";
            // 
            // optAppendFile
            // 
            this.optAppendFile.Location = new System.Drawing.Point(9, 73);
            this.optAppendFile.Name = "optAppendFile";
            this.optAppendFile.Size = new System.Drawing.Size(181, 19);
            this.optAppendFile.TabIndex = 24;
            this.optAppendFile.Text = "Aggiungi file a quelli presenti";
            // 
            // optSostituisciFile
            // 
            this.optSostituisciFile.Location = new System.Drawing.Point(9, 50);
            this.optSostituisciFile.Name = "optSostituisciFile";
            this.optSostituisciFile.Size = new System.Drawing.Size(157, 19);
            this.optSostituisciFile.TabIndex = 23;
            this.optSostituisciFile.Text = "Sostituisci il file esistente";
            // 
            // optNessunaArchviazione
            // 
            this.optNessunaArchviazione.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optNessunaArchviazione.Location = new System.Drawing.Point(9, 28);
            this.optNessunaArchviazione.Name = "optNessunaArchviazione";
            this.optNessunaArchviazione.Size = new System.Drawing.Size(142, 19);
            this.optNessunaArchviazione.TabIndex = 22;
            this.optNessunaArchviazione.Text = "Nessuna archiviazione";
            this.optNessunaArchviazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // chkSpezzaFile
            // 
            this.chkSpezzaFile.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkSpezzaFile.Location = new System.Drawing.Point(12, 17);
            this.chkSpezzaFile.Name = "chkSpezzaFile";
            this.chkSpezzaFile.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 17, 100, 18);
            this.chkSpezzaFile.Size = new System.Drawing.Size(83, 18);
            this.chkSpezzaFile.TabIndex = 13;
            this.chkSpezzaFile.Text = "Spezza File";
            this.chkSpezzaFile.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.chkSpezzaFile.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkSpezzaFile_ToggleStateChanged);
            // 
            // chkArchiviaFile
            // 
            this.chkArchiviaFile.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkArchiviaFile.Location = new System.Drawing.Point(12, 41);
            this.chkArchiviaFile.Name = "chkArchiviaFile";
            this.chkArchiviaFile.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 41, 100, 18);
            this.chkArchiviaFile.Size = new System.Drawing.Size(89, 18);
            this.chkArchiviaFile.TabIndex = 14;
            this.chkArchiviaFile.Text = "Archivia File";
            this.chkArchiviaFile.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.chkArchiviaFile.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkArchiviaFile_ToggleStateChanged);
            // 
            // chkImpostaCartelleComeDefaultTutteDitta
            // 
            this.chkImpostaCartelleComeDefaultTutteDitta.Location = new System.Drawing.Point(12, 444);
            this.chkImpostaCartelleComeDefaultTutteDitta.Name = "chkImpostaCartelleComeDefaultTutteDitta";
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 444, 100, 18);
            this.chkImpostaCartelleComeDefaultTutteDitta.Size = new System.Drawing.Size(264, 18);
            this.chkImpostaCartelleComeDefaultTutteDitta.TabIndex = 15;
            this.chkImpostaCartelleComeDefaultTutteDitta.Text = "Imposta le cartelle come default per l'utente";
            // 
            // edCartellaBaseLavoro
            // 
            this.edCartellaBaseLavoro.Location = new System.Drawing.Point(12, 410);
            this.edCartellaBaseLavoro.Name = "edCartellaBaseLavoro";
            this.edCartellaBaseLavoro.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 410, 100, 20);
            this.edCartellaBaseLavoro.RootElement.StretchVertically = true;
            this.edCartellaBaseLavoro.Size = new System.Drawing.Size(628, 23);
            this.edCartellaBaseLavoro.TabIndex = 18;
            this.edCartellaBaseLavoro.TabStop = false;
            // 
            // edCartellaInputSpezzamento
            // 
            this.edCartellaInputSpezzamento.Location = new System.Drawing.Point(12, 361);
            this.edCartellaInputSpezzamento.Name = "edCartellaInputSpezzamento";
            this.edCartellaInputSpezzamento.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 361, 100, 20);
            this.edCartellaInputSpezzamento.RootElement.StretchVertically = true;
            this.edCartellaInputSpezzamento.Size = new System.Drawing.Size(629, 23);
            this.edCartellaInputSpezzamento.TabIndex = 19;
            this.edCartellaInputSpezzamento.TabStop = false;
            // 
            // cmdCambiaCartellaBaseLavoro
            // 
            this.cmdCambiaCartellaBaseLavoro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.cmdCambiaCartellaBaseLavoro.Location = new System.Drawing.Point(646, 410);
            this.cmdCambiaCartellaBaseLavoro.Name = "cmdCambiaCartellaBaseLavoro";
            this.cmdCambiaCartellaBaseLavoro.RootElement.ControlBounds = new System.Drawing.Rectangle(646, 410, 110, 24);
            this.cmdCambiaCartellaBaseLavoro.Size = new System.Drawing.Size(23, 23);
            this.cmdCambiaCartellaBaseLavoro.TabIndex = 21;
            this.cmdCambiaCartellaBaseLavoro.Tag = "";
            this.cmdCambiaCartellaBaseLavoro.Text = "...";
            this.cmdCambiaCartellaBaseLavoro.Click += new System.EventHandler(this.cmdCambiaCartellaBaseLavoro_Click);
            // 
            // cmdCambiaCartellaInputSpezzamento
            // 
            this.cmdCambiaCartellaInputSpezzamento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.cmdCambiaCartellaInputSpezzamento.Location = new System.Drawing.Point(648, 361);
            this.cmdCambiaCartellaInputSpezzamento.Name = "cmdCambiaCartellaInputSpezzamento";
            this.cmdCambiaCartellaInputSpezzamento.RootElement.ControlBounds = new System.Drawing.Rectangle(648, 361, 110, 24);
            this.cmdCambiaCartellaInputSpezzamento.Size = new System.Drawing.Size(23, 23);
            this.cmdCambiaCartellaInputSpezzamento.TabIndex = 22;
            this.cmdCambiaCartellaInputSpezzamento.Text = "...";
            this.cmdCambiaCartellaInputSpezzamento.Click += new System.EventHandler(this.cmdCambiaCartellaInputSpezzamento_Click);
            // 
            // lblCartellaInputSpezzamento
            // 
            this.lblCartellaInputSpezzamento.AutoSize = false;
            this.lblCartellaInputSpezzamento.Location = new System.Drawing.Point(12, 339);
            this.lblCartellaInputSpezzamento.Name = "lblCartellaInputSpezzamento";
            this.lblCartellaInputSpezzamento.Size = new System.Drawing.Size(629, 16);
            this.lblCartellaInputSpezzamento.TabIndex = 24;
            this.lblCartellaInputSpezzamento.Text = "Cartella input (cartella in cui devono risiedere i file da analizzare)";
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.UseCompatibleTextRendering = true;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.BorderHighlightColor = System.Drawing.Color.White;
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Info";
            this.btnInfoLicenza.Text = "Info licenza";
            this.btnInfoLicenza.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnInfoLicenza.ToolTipText = "Info licenza";
            this.btnInfoLicenza.UseCompatibleTextRendering = true;
            this.btnInfoLicenza.Click += new System.EventHandler(this.btnInfoLicenza_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Chiudi";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.UseCompatibleTextRendering = true;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnInfoLicenza,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 27;
            // 
            // groupBox1
            // 
            this.groupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox1.Controls.Add(this.radCbSaltaPaginaBianca);
            this.groupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox1.HeaderText = "Opzioni spezzamento";
            this.groupBox1.Location = new System.Drawing.Point(351, 198);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(319, 50);
            this.groupBox1.TabIndex = 15;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Opzioni spezzamento";
            // 
            // radCbSaltaPaginaBianca
            // 
            this.radCbSaltaPaginaBianca.Location = new System.Drawing.Point(5, 27);
            this.radCbSaltaPaginaBianca.Name = "radCbSaltaPaginaBianca";
            this.radCbSaltaPaginaBianca.RootElement.ControlBounds = new System.Drawing.Rectangle(5, 27, 100, 18);
            this.radCbSaltaPaginaBianca.Size = new System.Drawing.Size(137, 18);
            this.radCbSaltaPaginaBianca.TabIndex = 14;
            this.radCbSaltaPaginaBianca.Text = "Salta pagine bianche";
            // 
            // chkImpostaCartelleComeDefaultDittaCorrente
            // 
            this.chkImpostaCartelleComeDefaultDittaCorrente.Location = new System.Drawing.Point(12, 468);
            this.chkImpostaCartelleComeDefaultDittaCorrente.Name = "chkImpostaCartelleComeDefaultDittaCorrente";
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 468, 100, 18);
            this.chkImpostaCartelleComeDefaultDittaCorrente.Size = new System.Drawing.Size(442, 18);
            this.chkImpostaCartelleComeDefaultDittaCorrente.TabIndex = 28;
            this.chkImpostaCartelleComeDefaultDittaCorrente.Text = "Imposta le cartelle come default per l'utente e la ditta corrente (param. pers.)";
            // 
            // chkInvioEmailProblArchiviazione
            // 
            this.chkInvioEmailProblArchiviazione.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkInvioEmailProblArchiviazione.Location = new System.Drawing.Point(12, 490);
            this.chkInvioEmailProblArchiviazione.Name = "chkInvioEmailProblArchiviazione";
            this.chkInvioEmailProblArchiviazione.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 490, 100, 18);
            this.chkInvioEmailProblArchiviazione.Size = new System.Drawing.Size(448, 18);
            this.chkInvioEmailProblArchiviazione.TabIndex = 29;
            this.chkInvioEmailProblArchiviazione.Text = "Invia e-mail di notifica in caso di errori/anomalie rilevati durante l’acquisizione";
            this.chkInvioEmailProblArchiviazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // lblNumFilePrevisti
            // 
            this.lblNumFilePrevisti.Font = new System.Drawing.Font("Segoe UI", 8F);
            this.lblNumFilePrevisti.Location = new System.Drawing.Point(175, 22);
            this.lblNumFilePrevisti.Name = "lblNumFilePrevisti";
            this.lblNumFilePrevisti.Size = new System.Drawing.Size(399, 18);
            this.lblNumFilePrevisti.TabIndex = 30;
            this.lblNumFilePrevisti.Text = "Numero di documenti complessivi attesi dallo spezza file (0=non fare il controllo)";
            // 
            // edNumeroFilePrevisti
            // 
            this.edNumeroFilePrevisti.Location = new System.Drawing.Point(580, 17);
            this.edNumeroFilePrevisti.Name = "edNumeroFilePrevisti";
            this.edNumeroFilePrevisti.RootElement.ControlBounds = new System.Drawing.Rectangle(580, 17, 125, 20);
            this.edNumeroFilePrevisti.RootElement.StretchVertically = true;
            this.edNumeroFilePrevisti.Size = new System.Drawing.Size(44, 23);
            this.edNumeroFilePrevisti.TabIndex = 35;
            this.edNumeroFilePrevisti.TabStop = false;
            this.edNumeroFilePrevisti.Text = "0";
            this.edNumeroFilePrevisti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.edNumeroFilePrevisti.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // groupBox2
            // 
            this.groupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox2.Controls.Add(this.chkEliminaPagineBianche);
            this.groupBox2.Controls.Add(this.chkArchiviazioneMultipla);
            this.groupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox2.HeaderText = "Opzioni archiviazione";
            this.groupBox2.Location = new System.Drawing.Point(352, 254);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(319, 69);
            this.groupBox2.TabIndex = 36;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Opzioni archiviazione";
            // 
            // chkEliminaPagineBianche
            // 
            this.chkEliminaPagineBianche.Location = new System.Drawing.Point(5, 50);
            this.chkEliminaPagineBianche.Name = "chkEliminaPagineBianche";
            this.chkEliminaPagineBianche.RootElement.ControlBounds = new System.Drawing.Rectangle(5, 50, 100, 18);
            this.chkEliminaPagineBianche.Size = new System.Drawing.Size(138, 18);
            this.chkEliminaPagineBianche.TabIndex = 16;
            this.chkEliminaPagineBianche.Text = "Elimina prima pagina";
            // 
            // chkArchiviazioneMultipla
            // 
            this.chkArchiviazioneMultipla.Location = new System.Drawing.Point(5, 26);
            this.chkArchiviazioneMultipla.Name = "chkArchiviazioneMultipla";
            this.chkArchiviazioneMultipla.RootElement.ControlBounds = new System.Drawing.Rectangle(5, 26, 100, 18);
            this.chkArchiviazioneMultipla.Size = new System.Drawing.Size(211, 18);
            this.chkArchiviazioneMultipla.TabIndex = 0;
            this.chkArchiviazioneMultipla.Text = "Archiviazione multipla in categorie";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.chkSpezzaFile);
            this.radPanel1.Controls.Add(this.grpModoRiconoscimento);
            this.radPanel1.Controls.Add(this.groupBox2);
            this.radPanel1.Controls.Add(this.grpOpzioniArchiviazione);
            this.radPanel1.Controls.Add(this.edNumeroFilePrevisti);
            this.radPanel1.Controls.Add(this.chkArchiviaFile);
            this.radPanel1.Controls.Add(this.lblNumFilePrevisti);
            this.radPanel1.Controls.Add(this.chkImpostaCartelleComeDefaultTutteDitta);
            this.radPanel1.Controls.Add(this.chkInvioEmailProblArchiviazione);
            this.radPanel1.Controls.Add(this.edCartellaBaseLavoro);
            this.radPanel1.Controls.Add(this.chkImpostaCartelleComeDefaultDittaCorrente);
            this.radPanel1.Controls.Add(this.edCartellaInputSpezzamento);
            this.radPanel1.Controls.Add(this.groupBox1);
            this.radPanel1.Controls.Add(this.cmdCambiaCartellaBaseLavoro);
            this.radPanel1.Controls.Add(this.lblCartellaBaseLavoro);
            this.radPanel1.Controls.Add(this.cmdCambiaCartellaInputSpezzamento);
            this.radPanel1.Controls.Add(this.lblCartellaInputSpezzamento);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 522);
            this.radPanel1.TabIndex = 37;
            // 
            // fmArchiviazioneConBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 597);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenuMetadato);
            this.Controls.Add(this.statusStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.Name = "fmArchiviazioneConBarcode";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Archiviazione barcode";
            this.Load += new System.EventHandler(this.fmArchiviazioneConBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.statusStrip1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpModoRiconoscimento)).EndInit();
            this.grpModoRiconoscimento.ResumeLayout(false);
            this.grpModoRiconoscimento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNoteBarcodeSpecifici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodePersonalizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodeGenerici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optRiconoscimentoBarcodeSpecifici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioniArchiviazione)).EndInit();
            this.grpOpzioniArchiviazione.ResumeLayout(false);
            this.grpOpzioniArchiviazione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optAppendFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optSostituisciFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optNessunaArchviazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSpezzaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultTutteDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCbSaltaPaginaBianca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultDittaCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkInvioEmailProblArchiviazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumFilePrevisti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNumeroFilePrevisti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox2)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEliminaPagineBianche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviazioneMultipla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Telerik.WinControls.UI.RadLabel lblCartellaBaseLavoro;
        private Telerik.WinControls.UI.RadStatusStrip statusStrip1;
        private Telerik.WinControls.UI.RadLabelElement stStatoElaborazione;
        private Telerik.WinControls.UI.RadGroupBox grpModoRiconoscimento;
        private Telerik.WinControls.UI.RadGroupBox grpOpzioniArchiviazione;
        private Telerik.WinControls.UI.RadRadioButton optRiconoscimentoBarcodePersonalizzati;
        private Telerik.WinControls.UI.RadRadioButton optRiconoscimentoBarcodeGenerici;
        private Telerik.WinControls.UI.RadRadioButton optRiconoscimentoBarcodeSpecifici;
        private Telerik.WinControls.UI.RadCheckBox chkSpezzaFile;
        private Telerik.WinControls.UI.RadCheckBox chkArchiviaFile;
        private Telerik.WinControls.UI.RadCheckBox chkImpostaCartelleComeDefaultTutteDitta;
        private Telerik.WinControls.UI.RadTextBox edCartellaBaseLavoro;
        private Telerik.WinControls.UI.RadTextBox edCartellaInputSpezzamento;
        private Telerik.WinControls.UI.RadButton cmdCambiaCartellaBaseLavoro;
        private Telerik.WinControls.UI.RadButton cmdCambiaCartellaInputSpezzamento;
        private Telerik.WinControls.UI.RadLabel lblCartellaInputSpezzamento;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnInfoLicenza;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadGroupBox groupBox1;
        private Telerik.WinControls.UI.RadCheckBox radCbSaltaPaginaBianca;
        private Telerik.WinControls.UI.RadLabel lblNoteBarcodeSpecifici;
        private Telerik.WinControls.UI.RadCheckBox chkImpostaCartelleComeDefaultDittaCorrente;
        private Telerik.WinControls.UI.RadCheckBox chkInvioEmailProblArchiviazione;
        private Telerik.WinControls.UI.RadLabel lblNumFilePrevisti;
        private Telerik.WinControls.UI.RadMaskedEditBox edNumeroFilePrevisti;
        private Telerik.WinControls.UI.RadRadioButton optAppendFile;
        private Telerik.WinControls.UI.RadRadioButton optSostituisciFile;
        private Telerik.WinControls.UI.RadRadioButton optNessunaArchviazione;
        private Telerik.WinControls.UI.RadGroupBox groupBox2;
        private Telerik.WinControls.UI.RadCheckBox chkArchiviazioneMultipla;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadCheckBox chkEliminaPagineBianche;
    }
}
