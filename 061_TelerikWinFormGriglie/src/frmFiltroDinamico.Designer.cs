namespace TelerikWinFormGriglie
{
    partial class frmFiltroDinamico
    {
        /// <summary> 
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnApriFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnullaFiltro;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAlimentaTabelle;
        private Visualizzatore.UC_Filtro ucFiltro;
        private Telerik.WinControls.UI.RadLabel lblRecordVisualizzati;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadTextBox txtNumeroFiltrati;
        private Telerik.WinControls.UI.RadLabel lblRecordTrovati;
        private Telerik.WinControls.UI.RadLabel lblRecordVisibili;
        private Telerik.WinControls.UI.RadTextBox txtVisibili;
        private Telerik.WinControls.UI.RadCheckBox chkVisualizzaVersioni;
        private Telerik.WinControls.UI.RadCheckBox chkFiltraFileFirmati;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSeleziona;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSelezionaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeSelezionaTutti;
        private Telerik.WinControls.UI.RadCheckBox chkFileNonFirmati;
        private Telerik.WinControls.UI.RadCheckBox chkVisualizzaScaduti;
        private Telerik.WinControls.UI.RadCheckBox chkVisualizzaNoInLotto;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.Docking.RadDock radDock1;
        private Telerik.WinControls.UI.Docking.DocumentContainer documentContainer1;
        private Telerik.WinControls.UI.Docking.ToolWindow twFiltri;
        private Telerik.WinControls.UI.Docking.DocumentTabStrip documentTabStrip1;
        private Telerik.WinControls.UI.Docking.DocumentWindow dwGrid;
        private Telerik.WinControls.UI.Docking.ToolTabStrip toolTabStrip1;
        private Telerik.WinControls.UI.RadButton btnRipristinaFiltri;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadLabel lblSpace;
        private Telerik.WinControls.UI.RadButton btnCerca;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFiltroDinamico));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordVisualizzati = new Telerik.WinControls.UI.RadLabel();
            this.lblRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.lblRecordTrovati = new Telerik.WinControls.UI.RadLabel();
            this.chkVisualizzaVersioni = new Telerik.WinControls.UI.RadCheckBox();
            this.chkFiltraFileFirmati = new Telerik.WinControls.UI.RadCheckBox();
            this.chkFileNonFirmati = new Telerik.WinControls.UI.RadCheckBox();
            this.chkVisualizzaScaduti = new Telerik.WinControls.UI.RadCheckBox();
            this.chkVisualizzaNoInLotto = new Telerik.WinControls.UI.RadCheckBox();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSeleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnApriFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnullaFiltro = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAlimentaTabelle = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSelezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeSelezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radDock1 = new Telerik.WinControls.UI.Docking.RadDock();
            this.dwGrid = new Telerik.WinControls.UI.Docking.DocumentWindow();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.documentTabStrip1 = new Telerik.WinControls.UI.Docking.DocumentTabStrip();
            this.toolTabStrip1 = new Telerik.WinControls.UI.Docking.ToolTabStrip();
            this.twFiltri = new Telerik.WinControls.UI.Docking.ToolWindow();
            this.ucFiltro = new TelerikWinFormGriglie.Visualizzatore.UC_Filtro();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.btnRipristinaFiltri = new Telerik.WinControls.UI.RadButton();
            this.lblSpace = new Telerik.WinControls.UI.RadLabel();
            this.btnCerca = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisualizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordTrovati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaVersioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltraFileFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileNonFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaScaduti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaNoInLotto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).BeginInit();
            this.radDock1.SuspendLayout();
            this.dwGrid.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            this.documentContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).BeginInit();
            this.documentTabStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).BeginInit();
            this.toolTabStrip1.SuspendLayout();
            this.twFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnRipristinaFiltri)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSpace)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // commandBarRowElementMenu
            this.commandBarRowElementMenu.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElementMenu.Name = "commandBarRowElementMenu";
            // btnSalva
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "SALVA";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "SALVA";
            // btnEsci
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "SALVA NUOVA E E SCI";
            // radPanel2
            this.radPanel2.Controls.Add(this.txtVisibili);
            this.radPanel2.Controls.Add(this.txtTop);
            this.radPanel2.Controls.Add(this.txtNumeroFiltrati);
            this.radPanel2.Controls.Add(this.lblRecordVisualizzati);
            this.radPanel2.Controls.Add(this.lblRecordVisibili);
            this.radPanel2.Controls.Add(this.lblRecordTrovati);
            this.radPanel2.Controls.Add(this.chkVisualizzaVersioni);
            this.radPanel2.Controls.Add(this.chkFiltraFileFirmati);
            this.radPanel2.Controls.Add(this.chkFileNonFirmati);
            this.radPanel2.Controls.Add(this.chkVisualizzaScaduti);
            this.radPanel2.Controls.Add(this.chkVisualizzaNoInLotto);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel2.Location = new System.Drawing.Point(0, 0);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(396, 97);
            this.radPanel2.TabIndex = 11;
            // txtVisibili
            this.txtVisibili.Location = new System.Drawing.Point(142, 36);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.ReadOnly = true;
            this.txtVisibili.Size = new System.Drawing.Size(60, 23);
            this.txtVisibili.TabIndex = 3;
            this.txtVisibili.TabStop = false;
            this.txtVisibili.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // txtTop
            this.txtTop.Location = new System.Drawing.Point(142, 7);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(60, 23);
            this.txtTop.TabIndex = 1;
            this.txtTop.TabStop = false;
            this.txtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtTop_TextChanging);
            // txtNumeroFiltrati
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(142, 65);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.ReadOnly = true;
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(60, 23);
            this.txtNumeroFiltrati.TabIndex = 5;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtNumeroFiltrati.Visible = false;
            // lblRecordVisualizzati
            this.lblRecordVisualizzati.Location = new System.Drawing.Point(8, 11);
            this.lblRecordVisualizzati.Name = "lblRecordVisualizzati";
            this.lblRecordVisualizzati.Size = new System.Drawing.Size(128, 19);
            this.lblRecordVisualizzati.TabIndex = 0;
            this.lblRecordVisualizzati.Text = "Documenti visualizzati";
            // lblRecordVisibili
            this.lblRecordVisibili.Location = new System.Drawing.Point(8, 40);
            this.lblRecordVisibili.Name = "lblRecordVisibili";
            this.lblRecordVisibili.Size = new System.Drawing.Size(103, 19);
            this.lblRecordVisibili.TabIndex = 2;
            this.lblRecordVisibili.Text = "Documenti visibili";
            // lblRecordTrovati
            this.lblRecordTrovati.Location = new System.Drawing.Point(8, 69);
            this.lblRecordTrovati.Name = "lblRecordTrovati";
            this.lblRecordTrovati.Size = new System.Drawing.Size(105, 19);
            this.lblRecordTrovati.TabIndex = 4;
            this.lblRecordTrovati.Text = "Documenti trovati";
            this.lblRecordTrovati.Visible = false;
            // chkVisualizzaVersioni
            this.chkVisualizzaVersioni.Enabled = false;
            this.chkVisualizzaVersioni.Location = new System.Drawing.Point(217, 55);
            this.chkVisualizzaVersioni.Name = "chkVisualizzaVersioni";
            this.chkVisualizzaVersioni.Size = new System.Drawing.Size(196, 18);
            this.chkVisualizzaVersioni.TabIndex = 8;
            this.chkVisualizzaVersioni.Text = "Visualizza revisioni automatiche";
            this.chkVisualizzaVersioni.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chVisualizzaVersioni_ToggleStateChanged);
            // chkFiltraFileFirmati
            this.chkFiltraFileFirmati.Location = new System.Drawing.Point(217, 31);
            this.chkFiltraFileFirmati.Name = "chkFiltraFileFirmati";
            this.chkFiltraFileFirmati.Size = new System.Drawing.Size(203, 18);
            this.chkFiltraFileFirmati.TabIndex = 7;
            this.chkFiltraFileFirmati.Text = "Visualizza solo documenti firmati";
            this.chkFiltraFileFirmati.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.radChkFiltraFileFirmati_ToggleStateChanged);
            // chkFileNonFirmati
            this.chkFileNonFirmati.Location = new System.Drawing.Point(430, 7);
            this.chkFileNonFirmati.Name = "chkFileNonFirmati";
            this.chkFileNonFirmati.Size = new System.Drawing.Size(227, 18);
            this.chkFileNonFirmati.TabIndex = 9;
            this.chkFileNonFirmati.Text = "Visualizza solo documenti non firmati";
            this.chkFileNonFirmati.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chFileNonFirmati_ToggleStateChanged);
            // chkVisualizzaScaduti
            this.chkVisualizzaScaduti.Location = new System.Drawing.Point(217, 7);
            this.chkVisualizzaScaduti.Name = "chkVisualizzaScaduti";
            this.chkVisualizzaScaduti.Size = new System.Drawing.Size(180, 18);
            this.chkVisualizzaScaduti.TabIndex = 6;
            this.chkVisualizzaScaduti.Text = "Visualizza documenti scaduti";
            this.chkVisualizzaScaduti.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkVisualizzaScaduti_ToggleStateChanged);
            // chkVisualizzaNoInLotto
            this.chkVisualizzaNoInLotto.Location = new System.Drawing.Point(430, 31);
            this.chkVisualizzaNoInLotto.Name = "chkVisualizzaNoInLotto";
            this.chkVisualizzaNoInLotto.Size = new System.Drawing.Size(300, 18);
            this.chkVisualizzaNoInLotto.TabIndex = 10;
            this.chkVisualizzaNoInLotto.Text = "Visualizza documenti che non sono collegati a lotti";
            this.chkVisualizzaNoInLotto.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkVisualizzaNoInLotto_ToggleStateChanged);
            // grd
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 97);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ReadOnly = true;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(396, 412);
            this.grd.TabIndex = 0;
            this.grd.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellClick);
            this.grd.FilterChanged += new Telerik.WinControls.UI.GridViewCollectionChangedEventHandler(this.grd_FilterChanged);
            this.grd.DoubleClick += new System.EventHandler(this.grd_DoubleClick);
            // btnSeleziona
            this.btnSeleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Text = "Seleziona";
            this.btnSeleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSeleziona.ToolTipText = "Seleziona";
            this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // btnApriFiltri
            this.btnApriFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnApriFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnApriFiltri.Image")));
            this.btnApriFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnApriFiltri.Name = "btnApriFiltri";
            this.btnApriFiltri.Tag = "Filtro";
            this.btnApriFiltri.Text = "Filtri";
            this.btnApriFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnApriFiltri.ToolTipText = "Filtri";
            this.btnApriFiltri.Click += new System.EventHandler(this.btnApriFiltri_Click);
            // btnAnnullaFiltro
            this.btnAnnullaFiltro.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnullaFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnullaFiltro.Image")));
            this.btnAnnullaFiltro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnullaFiltro.Name = "btnAnnullaFiltro";
            this.btnAnnullaFiltro.StretchVertically = true;
            this.btnAnnullaFiltro.Tag = "Rimuovi filtri";
            this.btnAnnullaFiltro.Text = "Rimuovi filtri";
            this.btnAnnullaFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnullaFiltro.ToolTipText = "Rimuovi filtri";
            this.btnAnnullaFiltro.Click += new System.EventHandler(this.btnAnnullaFiltro_Click);
            // btnAlimentaTabelle
            this.btnAlimentaTabelle.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAlimentaTabelle.Image = null;
            this.btnAlimentaTabelle.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAlimentaTabelle.Name = "btnAlimentaTabelle";
            this.btnAlimentaTabelle.Tag = "Alimenta tabelle";
            this.btnAlimentaTabelle.Text = "Alimenta tabelle";
            this.btnAlimentaTabelle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAlimentaTabelle.ToolTipText = "Alimenta tabelle";
            this.btnAlimentaTabelle.Click += new System.EventHandler(this.cmdAlimentaTabelle_Click);
            // btnSelezionaTutti
            this.btnSelezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaTutti.Image = null;
            this.btnSelezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaTutti.Name = "btnSelezionaTutti";
            this.btnSelezionaTutti.Text = "Seleziona tutti";
            this.btnSelezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaTutti.ToolTipText = "Seleziona tutti";
            this.btnSelezionaTutti.Click += new System.EventHandler(this.cmdSelezionaTutti_Click);
            // btnDeSelezionaTutti
            this.btnDeSelezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeSelezionaTutti.Image = null;
            this.btnDeSelezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeSelezionaTutti.Name = "btnDeSelezionaTutti";
            this.btnDeSelezionaTutti.Text = "Deseleziona tutti";
            this.btnDeSelezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeSelezionaTutti.ToolTipText = "Deseleziona tutti";
            this.btnDeSelezionaTutti.Click += new System.EventHandler(this.cmdDeSelezionaTutti_Click);
            // btnChiudi
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // radMenu1
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSeleziona,
            this.btnApriFiltri,
            this.btnAnnullaFiltro,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(892, 50);
            this.radMenu1.TabIndex = 1;
            // btnStrumenti
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAlimentaTabelle,
            this.radMenuSeparatorItem1,
            this.btnSelezionaTutti,
            this.btnDeSelezionaTutti});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // radMenuSeparatorItem1
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // radDock1
            this.radDock1.ActiveWindow = this.dwGrid;
            this.radDock1.Controls.Add(this.documentContainer1);
            this.radDock1.Controls.Add(this.toolTabStrip1);
            this.radDock1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radDock1.IsCleanUpTarget = true;
            this.radDock1.Location = new System.Drawing.Point(0, 50);
            this.radDock1.MainDocumentContainer = this.documentContainer1;
            this.radDock1.Name = "radDock1";
            this.radDock1.Padding = new System.Windows.Forms.Padding(0);
            this.radDock1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radDock1.Size = new System.Drawing.Size(892, 517);
            this.radDock1.SplitterWidth = 8;
            this.radDock1.TabIndex = 1;
            this.radDock1.TabStop = false;
            // dwGrid
            this.dwGrid.Controls.Add(this.grd);
            this.dwGrid.Controls.Add(this.radPanel2);
            this.dwGrid.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.dwGrid.Location = new System.Drawing.Point(4, 4);
            this.dwGrid.Name = "dwGrid";
            this.dwGrid.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument;
            this.dwGrid.Size = new System.Drawing.Size(396, 509);
            this.dwGrid.Text = "documentWindow1";
            // documentContainer1
            this.documentContainer1.Controls.Add(this.documentTabStrip1);
            this.documentContainer1.Name = "documentContainer1";
            this.documentContainer1.Padding = new System.Windows.Forms.Padding(0);
            this.documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(404, 200);
            this.documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.documentContainer1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-280, 0);
            this.documentContainer1.SplitterWidth = 8;
            // documentTabStrip1
            this.documentTabStrip1.CanUpdateChildIndex = true;
            this.documentTabStrip1.Controls.Add(this.dwGrid);
            this.documentTabStrip1.Location = new System.Drawing.Point(0, 0);
            this.documentTabStrip1.Name = "documentTabStrip1";
            this.documentTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentTabStrip1.SelectedIndex = 0;
            this.documentTabStrip1.Size = new System.Drawing.Size(404, 517);
            this.documentTabStrip1.TabIndex = 0;
            this.documentTabStrip1.TabStop = false;
            this.documentTabStrip1.TabStripVisible = false;
            // toolTabStrip1
            this.toolTabStrip1.CanUpdateChildIndex = true;
            this.toolTabStrip1.Controls.Add(this.twFiltri);
            this.toolTabStrip1.Location = new System.Drawing.Point(412, 0);
            this.toolTabStrip1.Name = "toolTabStrip1";
            this.toolTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.toolTabStrip1.SelectedIndex = 0;
            this.toolTabStrip1.Size = new System.Drawing.Size(480, 517);
            this.toolTabStrip1.SizeInfo.AbsoluteSize = new System.Drawing.Size(480, 200);
            this.toolTabStrip1.SizeInfo.SplitterCorrection = new System.Drawing.Size(280, 0);
            this.toolTabStrip1.TabIndex = 1;
            this.toolTabStrip1.TabStop = false;
            // twFiltri
            this.twFiltri.Caption = null;
            this.twFiltri.Controls.Add(this.ucFiltro);
            this.twFiltri.Controls.Add(this.radPanel1);
            this.twFiltri.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.twFiltri.Location = new System.Drawing.Point(4, 35);
            this.twFiltri.Name = "twFiltri";
            this.twFiltri.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked;
            this.twFiltri.Size = new System.Drawing.Size(472, 478);
            this.twFiltri.Text = "Filtri";
            this.twFiltri.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.SystemMenu;
            // ucFiltro
            this.ucFiltro.AutoScroll = true;
            this.ucFiltro.AutoScrollMargin = new System.Drawing.Size(10, 10);
            this.ucFiltro.AutoSize = true;
            this.ucFiltro.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ucFiltro.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ucFiltro.Location = new System.Drawing.Point(0, 0);
            this.ucFiltro.Name = "ucFiltro";
            this.ucFiltro.Size = new System.Drawing.Size(472, 444);
            this.ucFiltro.TabIndex = 1;
            // radPanel1
            this.radPanel1.Controls.Add(this.btnRipristinaFiltri);
            this.radPanel1.Controls.Add(this.lblSpace);
            this.radPanel1.Controls.Add(this.btnCerca);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.radPanel1.Location = new System.Drawing.Point(0, 444);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Padding = new System.Windows.Forms.Padding(5);
            this.radPanel1.Size = new System.Drawing.Size(472, 34);
            this.radPanel1.TabIndex = 3;
            // btnRipristinaFiltri
            this.btnRipristinaFiltri.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnRipristinaFiltri.Location = new System.Drawing.Point(120, 5);
            this.btnRipristinaFiltri.Name = "btnRipristinaFiltri";
            this.btnRipristinaFiltri.Size = new System.Drawing.Size(110, 24);
            this.btnRipristinaFiltri.TabIndex = 2;
            this.btnRipristinaFiltri.Text = "Annulla";
            this.btnRipristinaFiltri.Click += new System.EventHandler(this.btnRipristinaFiltri_Click);
            // lblSpace
            this.lblSpace.AutoSize = false;
            this.lblSpace.Dock = System.Windows.Forms.DockStyle.Left;
            this.lblSpace.Location = new System.Drawing.Point(115, 5);
            this.lblSpace.Name = "lblSpace";
            this.lblSpace.Size = new System.Drawing.Size(5, 24);
            this.lblSpace.TabIndex = 0;
            // btnCerca
            this.btnCerca.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnCerca.Location = new System.Drawing.Point(5, 5);
            this.btnCerca.Name = "btnCerca";
            this.btnCerca.Size = new System.Drawing.Size(110, 24);
            this.btnCerca.TabIndex = 2;
            this.btnCerca.Text = "Cerca";
            this.btnCerca.Click += new System.EventHandler(this.btnCerca_Click);
            // radLabel1
            this.radLabel1.Location = new System.Drawing.Point(8, 15);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(187, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Numero max record visualizzabili";
            // frmFiltroDinamico
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 567);
            this.Controls.Add(this.radDock1);
            this.Controls.Add(this.radMenu1);
            this.Name = "frmFiltroDinamico";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Filtri";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFiltroDinamico_FormClosed);
            this.Load += new System.EventHandler(this.frmFiltroDinamico_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisualizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordTrovati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaVersioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltraFileFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileNonFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaScaduti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaNoInLotto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).EndInit();
            this.radDock1.ResumeLayout(false);
            this.dwGrid.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            this.documentContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).EndInit();
            this.documentTabStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).EndInit();
            this.toolTabStrip1.ResumeLayout(false);
            this.twFiltri.ResumeLayout(false);
            this.twFiltri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnRipristinaFiltri)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSpace)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.grd.Click += this.grd_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
