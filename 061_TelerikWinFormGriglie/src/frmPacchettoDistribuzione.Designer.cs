namespace TelerikWinFormGriglie
{
    partial class frmPacchettoDistribuzione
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
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.RadListDataItem radListDataItem1 = new Telerik.WinControls.UI.RadListDataItem();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPacchettoDistribuzione));
            this.grdMetadatiIndici = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.txtNumDocSelezionati = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordSelezionati = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.btnMaster = new Telerik.WinControls.UI.RadButton();
            this.dtMaster2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtMaster = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.txtMaster2 = new Telerik.WinControls.UI.RadTextBox();
            this.cmbMaster2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList();
            this.txtMaster = new Telerik.WinControls.UI.RadTextBox();
            this.cmbMaster = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList();
            this.lblMaster = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaSelezione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnullaSelezione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnFiltra = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnFiltraRimuovi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSelezionatutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeSelezionatutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnPdV = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnVisualizzaIPdD = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.pnlCampi = new Telerik.WinControls.UI.RadPanel();
            this.pnlSeleziona = new Telerik.WinControls.UI.RadPanel();
            this.chkNotifiche = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlTipologiaDocumento = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList();
            this.lblTipologiaDocumento = new Telerik.WinControls.UI.RadLabel();
            this.radDock1 = new Telerik.WinControls.UI.Docking.RadDock();
            this.documentWindow1 = new Telerik.WinControls.UI.Docking.DocumentWindow();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.documentTabStrip1 = new Telerik.WinControls.UI.Docking.DocumentTabStrip();
            this.toolTabStrip1 = new Telerik.WinControls.UI.Docking.ToolTabStrip();
            this.twFiltri = new Telerik.WinControls.UI.Docking.ToolWindow();
            this.pnlButton = new Telerik.WinControls.UI.RadPanel();
            this.btnAnnullaFiltri = new Telerik.WinControls.UI.RadButton();
            this.btnCerca = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumDocSelezionati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordSelezionati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCampi)).BeginInit();
            this.pnlCampi.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlSeleziona)).BeginInit();
            this.pnlSeleziona.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotifiche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipologiaDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).BeginInit();
            this.radDock1.SuspendLayout();
            this.documentWindow1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            this.documentContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).BeginInit();
            this.documentTabStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).BeginInit();
            this.toolTabStrip1.SuspendLayout();
            this.twFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlButton)).BeginInit();
            this.pnlButton.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnullaFiltri)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdMetadatiIndici
            // 
            this.grdMetadatiIndici.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdMetadatiIndici.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdMetadatiIndici.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdMetadatiIndici.MasterTemplate.AllowCellContextMenu = false;
            this.grdMetadatiIndici.MasterTemplate.AllowDeleteRow = false;
            this.grdMetadatiIndici.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdMetadatiIndici.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewCheckBoxColumn1.FieldName = "IsSelezionato";
            gridViewCheckBoxColumn1.HeaderText = "Seleziona";
            gridViewCheckBoxColumn1.MinWidth = 80;
            gridViewCheckBoxColumn1.Name = "Seleziona";
            gridViewCheckBoxColumn1.Width = 101;
            this.grdMetadatiIndici.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1});
            this.grdMetadatiIndici.MasterTemplate.EnableFiltering = true;
            this.grdMetadatiIndici.MasterTemplate.EnableGrouping = false;
            this.grdMetadatiIndici.MasterTemplate.ShowFilteringRow = false;
            this.grdMetadatiIndici.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdMetadatiIndici.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdMetadatiIndici.Name = "grdMetadatiIndici";
            this.grdMetadatiIndici.ShowHeaderCellButtons = true;
            this.grdMetadatiIndici.Size = new System.Drawing.Size(425, 319);
            this.grdMetadatiIndici.TabIndex = 6;
            this.grdMetadatiIndici.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdMetadatiIndici_CellBeginEdit);
            this.grdMetadatiIndici.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdMetadatiIndici_CellDoubleClick);
            // 
            // txtNumDocSelezionati
            // 
            this.txtNumDocSelezionati.Location = new System.Drawing.Point(145, 40);
            this.txtNumDocSelezionati.Name = "txtNumDocSelezionati";
            this.txtNumDocSelezionati.ReadOnly = true;
            this.txtNumDocSelezionati.Size = new System.Drawing.Size(70, 23);
            this.txtNumDocSelezionati.TabIndex = 5;
            this.txtNumDocSelezionati.TabStop = false;
            this.txtNumDocSelezionati.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // lblRecordSelezionati
            // 
            this.lblRecordSelezionati.Location = new System.Drawing.Point(12, 44);
            this.lblRecordSelezionati.Name = "lblRecordSelezionati";
            this.lblRecordSelezionati.Size = new System.Drawing.Size(127, 19);
            this.lblRecordSelezionati.TabIndex = 4;
            this.lblRecordSelezionati.Text = "Documenti selezionati";
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(355, 40);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(70, 23);
            this.txtTop.TabIndex = 7;
            this.txtTop.TabStop = false;
            this.txtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txt_TextChanging);
            // 
            // lblRecordVisibili
            // 
            this.lblRecordVisibili.Location = new System.Drawing.Point(221, 44);
            this.lblRecordVisibili.Name = "lblRecordVisibili";
            this.lblRecordVisibili.Size = new System.Drawing.Size(128, 19);
            this.lblRecordVisibili.TabIndex = 6;
            this.lblRecordVisibili.Text = "Documenti visualizzati";
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(583, 8);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(23, 23);
            this.btnMaster2.TabIndex = 15;
            this.btnMaster2.Text = "...";
            this.btnMaster2.Visible = false;
            // 
            // btnMaster
            // 
            this.btnMaster.Location = new System.Drawing.Point(386, 8);
            this.btnMaster.Name = "btnMaster";
            this.btnMaster.Size = new System.Drawing.Size(23, 23);
            this.btnMaster.TabIndex = 12;
            this.btnMaster.Text = "...";
            this.btnMaster.Visible = false;
            // 
            // dtMaster2
            // 
            this.dtMaster2.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtMaster2.CustomFormat = "dd/MM/yyyy";
            this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtMaster2.Location = new System.Drawing.Point(467, 8);
            this.dtMaster2.Name = "dtMaster2";
            this.dtMaster2.Size = new System.Drawing.Size(110, 23);
            this.dtMaster2.TabIndex = 14;
            this.dtMaster2.TabStop = false;
            this.dtMaster2.Text = "30/07/2020";
            this.dtMaster2.Value = new System.DateTime(2020, 7, 30, 10, 28, 10, 944);
            this.dtMaster2.Visible = false;
            // 
            // dtMaster
            // 
            this.dtMaster.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtMaster.CustomFormat = "dd/MM/yyyy";
            this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtMaster.Location = new System.Drawing.Point(270, 8);
            this.dtMaster.Name = "dtMaster";
            this.dtMaster.Size = new System.Drawing.Size(110, 23);
            this.dtMaster.TabIndex = 11;
            this.dtMaster.TabStop = false;
            this.dtMaster.Text = "30/07/2020";
            this.dtMaster.Value = new System.DateTime(2020, 7, 30, 10, 28, 10, 948);
            this.dtMaster.Visible = false;
            // 
            // txtMaster2
            // 
            this.txtMaster2.Location = new System.Drawing.Point(467, 8);
            this.txtMaster2.Name = "txtMaster2";
            this.txtMaster2.Size = new System.Drawing.Size(110, 23);
            this.txtMaster2.TabIndex = 17;
            this.txtMaster2.Visible = false;
            // 
            // cmbMaster2
            // 
            this.cmbMaster2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            radListDataItem1.Text = "a";
            this.cmbMaster2.Items.Add(radListDataItem1);
            this.cmbMaster2.Location = new System.Drawing.Point(415, 8);
            this.cmbMaster2.Name = "cmbMaster2";
            this.cmbMaster2.Size = new System.Drawing.Size(46, 23);
            this.cmbMaster2.TabIndex = 13;
            this.cmbMaster2.Visible = false;
            // 
            // txtMaster
            // 
            this.txtMaster.Location = new System.Drawing.Point(270, 8);
            this.txtMaster.Name = "txtMaster";
            this.txtMaster.Size = new System.Drawing.Size(110, 23);
            this.txtMaster.TabIndex = 16;
            this.txtMaster.Visible = false;
            // 
            // cmbMaster
            // 
            this.cmbMaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbMaster.Location = new System.Drawing.Point(164, 8);
            this.cmbMaster.Name = "cmbMaster";
            this.cmbMaster.Size = new System.Drawing.Size(100, 23);
            this.cmbMaster.TabIndex = 10;
            this.cmbMaster.Visible = false;
            // 
            // lblMaster
            // 
            this.lblMaster.AutoSize = false;
            this.lblMaster.Location = new System.Drawing.Point(8, 12);
            this.lblMaster.Name = "lblMaster";
            this.lblMaster.Size = new System.Drawing.Size(150, 19);
            this.lblMaster.TabIndex = 9;
            this.lblMaster.Text = "label1";
            this.lblMaster.Visible = false;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaSelezione,
            this.btnAnnullaSelezione,
            this.btnFiltra,
            this.btnFiltraRimuovi,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(849, 50);
            this.radMenu.TabIndex = 4;
            // 
            // btnSalvaSelezione
            // 
            this.btnSalvaSelezione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaSelezione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaSelezione.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaSelezione.Image")));
            this.btnSalvaSelezione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaSelezione.Name = "btnSalvaSelezione";
            this.btnSalvaSelezione.Text = "Salva";
            this.btnSalvaSelezione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaSelezione.ToolTipText = "Salva";
            this.btnSalvaSelezione.Click += new System.EventHandler(this.btnSalvaSelezione_Click);
            // 
            // btnAnnullaSelezione
            // 
            this.btnAnnullaSelezione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnullaSelezione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnullaSelezione.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnullaSelezione.Image")));
            this.btnAnnullaSelezione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnullaSelezione.Name = "btnAnnullaSelezione";
            this.btnAnnullaSelezione.Text = "Annulla";
            this.btnAnnullaSelezione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnullaSelezione.ToolTipText = "Annulla";
            this.btnAnnullaSelezione.Click += new System.EventHandler(this.btnAnnullaSelezione_Click);
            // 
            // btnFiltra
            // 
            this.btnFiltra.BorderHighlightColor = System.Drawing.Color.White;
            this.btnFiltra.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "Filtri";
            this.btnFiltra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnFiltra.ToolTipText = "Filtri";
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // btnFiltraRimuovi
            // 
            this.btnFiltraRimuovi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnFiltraRimuovi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnFiltraRimuovi.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltraRimuovi.Image")));
            this.btnFiltraRimuovi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltraRimuovi.Name = "btnFiltraRimuovi";
            this.btnFiltraRimuovi.Text = "Rimuovi filtri";
            this.btnFiltraRimuovi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnFiltraRimuovi.ToolTipText = "Rimuovi filtri";
            this.btnFiltraRimuovi.Click += new System.EventHandler(this.btnFiltraRimuovi_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSelezionatutti,
            this.btnDeSelezionatutti,
            this.radMenuSeparatorItem1,
            this.btnPdV,
            this.radMenuSeparatorItem2,
            this.btnVisualizzaIPdD});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnSelezionatutti
            // 
            this.btnSelezionatutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionatutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelezionatutti.Image = null;
            this.btnSelezionatutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionatutti.Name = "btnSelezionatutti";
            this.btnSelezionatutti.Text = "Seleziona tutti";
            this.btnSelezionatutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionatutti.ToolTipText = "Seleziona tutti";
            this.btnSelezionatutti.Click += new System.EventHandler(this.btnSelezionatutti_Click);
            // 
            // btnDeSelezionatutti
            // 
            this.btnDeSelezionatutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeSelezionatutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeSelezionatutti.Image = null;
            this.btnDeSelezionatutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeSelezionatutti.Name = "btnDeSelezionatutti";
            this.btnDeSelezionatutti.Text = "Deseleziona tutti";
            this.btnDeSelezionatutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeSelezionatutti.ToolTipText = "Deseleziona tutti";
            this.btnDeSelezionatutti.Click += new System.EventHandler(this.btnDeSelezionatutti_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnPdV
            // 
            this.btnPdV.BorderHighlightColor = System.Drawing.Color.White;
            this.btnPdV.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnPdV.Image = null;
            this.btnPdV.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPdV.Name = "btnPdV";
            this.btnPdV.Text = "Crea pacchetto PdD";
            this.btnPdV.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnPdV.ToolTipText = "Crea pacchetto PdD";
            this.btnPdV.Click += new System.EventHandler(this.btnPdV_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnVisualizzaIPdD
            // 
            this.btnVisualizzaIPdD.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaIPdD.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVisualizzaIPdD.Image = null;
            this.btnVisualizzaIPdD.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaIPdD.Name = "btnVisualizzaIPdD";
            this.btnVisualizzaIPdD.Text = "Visualizza indici PdD";
            this.btnVisualizzaIPdD.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaIPdD.ToolTipText = "Visualizza indici PdD";
            this.btnVisualizzaIPdD.Click += new System.EventHandler(this.btnVisualizzaIPdD_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlCampi
            // 
            this.pnlCampi.AutoScroll = true;
            this.pnlCampi.AutoSize = true;
            this.pnlCampi.Controls.Add(this.btnMaster2);
            this.pnlCampi.Controls.Add(this.btnMaster);
            this.pnlCampi.Controls.Add(this.dtMaster2);
            this.pnlCampi.Controls.Add(this.dtMaster);
            this.pnlCampi.Controls.Add(this.txtMaster2);
            this.pnlCampi.Controls.Add(this.cmbMaster2);
            this.pnlCampi.Controls.Add(this.txtMaster);
            this.pnlCampi.Controls.Add(this.cmbMaster);
            this.pnlCampi.Controls.Add(this.lblMaster);
            this.pnlCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlCampi.Location = new System.Drawing.Point(0, 0);
            this.pnlCampi.Name = "pnlCampi";
            this.pnlCampi.Padding = new System.Windows.Forms.Padding(0, 0, 0, 20);
            this.pnlCampi.Size = new System.Drawing.Size(400, 249);
            this.pnlCampi.TabIndex = 5;
            // 
            // pnlSeleziona
            // 
            this.pnlSeleziona.Controls.Add(this.chkNotifiche);
            this.pnlSeleziona.Controls.Add(this.ddlTipologiaDocumento);
            this.pnlSeleziona.Controls.Add(this.txtNumDocSelezionati);
            this.pnlSeleziona.Controls.Add(this.lblRecordSelezionati);
            this.pnlSeleziona.Controls.Add(this.lblTipologiaDocumento);
            this.pnlSeleziona.Controls.Add(this.txtTop);
            this.pnlSeleziona.Controls.Add(this.lblRecordVisibili);
            this.pnlSeleziona.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlSeleziona.Location = new System.Drawing.Point(0, 50);
            this.pnlSeleziona.MinimumSize = new System.Drawing.Size(0, 90);
            this.pnlSeleziona.Name = "pnlSeleziona";
            // 
            // 
            // 
            this.pnlSeleziona.RootElement.MinSize = new System.Drawing.Size(0, 90);
            this.pnlSeleziona.Size = new System.Drawing.Size(849, 90);
            this.pnlSeleziona.TabIndex = 7;
            // 
            // chkNotifiche
            // 
            this.chkNotifiche.Location = new System.Drawing.Point(483, 16);
            this.chkNotifiche.Name = "chkNotifiche";
            this.chkNotifiche.Size = new System.Drawing.Size(73, 18);
            this.chkNotifiche.TabIndex = 8;
            this.chkNotifiche.Text = "Notifiche";
            // 
            // ddlTipologiaDocumento
            // 
            this.ddlTipologiaDocumento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlTipologiaDocumento.Location = new System.Drawing.Point(145, 11);
            this.ddlTipologiaDocumento.Name = "ddlTipologiaDocumento";
            this.ddlTipologiaDocumento.Size = new System.Drawing.Size(323, 23);
            this.ddlTipologiaDocumento.TabIndex = 5;
            this.ddlTipologiaDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipologiaDocumento_SelectedIndexChanged);
            // 
            // lblTipologiaDocumento
            // 
            this.lblTipologiaDocumento.Location = new System.Drawing.Point(12, 15);
            this.lblTipologiaDocumento.Name = "lblTipologiaDocumento";
            this.lblTipologiaDocumento.Size = new System.Drawing.Size(123, 19);
            this.lblTipologiaDocumento.TabIndex = 4;
            this.lblTipologiaDocumento.Text = "Tipologia documento";
            // 
            // radDock1
            // 
            this.radDock1.ActiveWindow = this.documentWindow1;
            this.radDock1.Controls.Add(this.documentContainer1);
            this.radDock1.Controls.Add(this.toolTabStrip1);
            this.radDock1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radDock1.IsCleanUpTarget = true;
            this.radDock1.Location = new System.Drawing.Point(0, 140);
            this.radDock1.MainDocumentContainer = this.documentContainer1;
            this.radDock1.Name = "radDock1";
            this.radDock1.Padding = new System.Windows.Forms.Padding(0);
            // 
            // 
            // 
            this.radDock1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radDock1.Size = new System.Drawing.Size(849, 327);
            this.radDock1.SplitterWidth = 8;
            this.radDock1.TabIndex = 8;
            this.radDock1.TabStop = false;
            // 
            // documentWindow1
            // 
            this.documentWindow1.Controls.Add(this.grdMetadatiIndici);
            this.documentWindow1.DocumentButtons = Telerik.WinControls.UI.Docking.DocumentStripButtons.None;
            this.documentWindow1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.documentWindow1.Location = new System.Drawing.Point(4, 4);
            this.documentWindow1.Name = "documentWindow1";
            this.documentWindow1.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument;
            this.documentWindow1.Size = new System.Drawing.Size(425, 319);
            this.documentWindow1.Text = "documentWindow1";
            // 
            // documentContainer1
            // 
            this.documentContainer1.Controls.Add(this.documentTabStrip1);
            this.documentContainer1.Name = "documentContainer1";
            this.documentContainer1.Padding = new System.Windows.Forms.Padding(0);
            // 
            // 
            // 
            this.documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(433, 200);
            this.documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.documentContainer1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-208, 0);
            this.documentContainer1.SplitterWidth = 8;
            // 
            // documentTabStrip1
            // 
            this.documentTabStrip1.CanUpdateChildIndex = true;
            this.documentTabStrip1.Controls.Add(this.documentWindow1);
            this.documentTabStrip1.Location = new System.Drawing.Point(0, 0);
            this.documentTabStrip1.Name = "documentTabStrip1";
            // 
            // 
            // 
            this.documentTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentTabStrip1.SelectedIndex = 0;
            this.documentTabStrip1.Size = new System.Drawing.Size(433, 327);
            this.documentTabStrip1.TabIndex = 0;
            this.documentTabStrip1.TabStop = false;
            this.documentTabStrip1.TabStripVisible = false;
            // 
            // toolTabStrip1
            // 
            this.toolTabStrip1.CanUpdateChildIndex = true;
            this.toolTabStrip1.Controls.Add(this.twFiltri);
            this.toolTabStrip1.Location = new System.Drawing.Point(441, 0);
            this.toolTabStrip1.Name = "toolTabStrip1";
            // 
            // 
            // 
            this.toolTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.toolTabStrip1.SelectedIndex = 0;
            this.toolTabStrip1.Size = new System.Drawing.Size(408, 327);
            this.toolTabStrip1.SizeInfo.AbsoluteSize = new System.Drawing.Size(408, 200);
            this.toolTabStrip1.SizeInfo.SplitterCorrection = new System.Drawing.Size(208, 0);
            this.toolTabStrip1.TabIndex = 1;
            this.toolTabStrip1.TabStop = false;
            // 
            // twFiltri
            // 
            this.twFiltri.Caption = null;
            this.twFiltri.Controls.Add(this.pnlCampi);
            this.twFiltri.Controls.Add(this.pnlButton);
            this.twFiltri.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.twFiltri.Location = new System.Drawing.Point(4, 35);
            this.twFiltri.Name = "twFiltri";
            this.twFiltri.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked;
            this.twFiltri.Size = new System.Drawing.Size(400, 288);
            this.twFiltri.Text = "Filtri";
            this.twFiltri.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.AutoHide;
            // 
            // pnlButton
            // 
            this.pnlButton.Controls.Add(this.btnAnnullaFiltri);
            this.pnlButton.Controls.Add(this.btnCerca);
            this.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlButton.Location = new System.Drawing.Point(0, 249);
            this.pnlButton.Name = "pnlButton";
            this.pnlButton.Padding = new System.Windows.Forms.Padding(5);
            this.pnlButton.Size = new System.Drawing.Size(400, 39);
            this.pnlButton.TabIndex = 6;
            // 
            // btnAnnullaFiltri
            // 
            this.btnAnnullaFiltri.Location = new System.Drawing.Point(124, 8);
            this.btnAnnullaFiltri.Name = "btnAnnullaFiltri";
            this.btnAnnullaFiltri.Size = new System.Drawing.Size(110, 24);
            this.btnAnnullaFiltri.TabIndex = 1;
            this.btnAnnullaFiltri.Text = "Annulla";
            this.btnAnnullaFiltri.Click += new System.EventHandler(this.btnAnnullaFiltri_Click);
            // 
            // btnCerca
            // 
            this.btnCerca.Location = new System.Drawing.Point(8, 8);
            this.btnCerca.Name = "btnCerca";
            this.btnCerca.Size = new System.Drawing.Size(110, 24);
            this.btnCerca.TabIndex = 0;
            this.btnCerca.Text = "Cerca";
            this.btnCerca.Click += new System.EventHandler(this.btnCerca_Click);
            // 
            // frmPacchettoDistribuzione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(849, 467);
            this.Controls.Add(this.radDock1);
            this.Controls.Add(this.pnlSeleziona);
            this.Controls.Add(this.radMenu);
            this.Name = "frmPacchettoDistribuzione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Pacchetto di distribuzione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmPacchettoDistribuzione_FormClosed);
            this.Load += new System.EventHandler(this.frmPacchettoDistribuzione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumDocSelezionati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordSelezionati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCampi)).EndInit();
            this.pnlCampi.ResumeLayout(false);
            this.pnlCampi.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlSeleziona)).EndInit();
            this.pnlSeleziona.ResumeLayout(false);
            this.pnlSeleziona.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotifiche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipologiaDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).EndInit();
            this.radDock1.ResumeLayout(false);
            this.documentWindow1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            this.documentContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).EndInit();
            this.documentTabStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).EndInit();
            this.toolTabStrip1.ResumeLayout(false);
            this.twFiltri.ResumeLayout(false);
            this.twFiltri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlButton)).EndInit();
            this.pnlButton.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnullaFiltri)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFiltra;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFiltraRimuovi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnPdV;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtMaster2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtMaster;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdMetadatiIndici;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSelezionatutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeSelezionatutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaSelezione;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnullaSelezione;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzaIPdD;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadPanel pnlCampi;
        private Telerik.WinControls.UI.RadPanel pnlSeleziona;
        private Telerik.WinControls.UI.RadCheckBox chkNotifiche;
        private Telerik.WinControls.UI.RadLabel lblTipologiaDocumento;
        private Telerik.WinControls.UI.RadPanel pnlButton;
        private Telerik.WinControls.UI.RadButton btnCerca;
        private Telerik.WinControls.UI.RadButton btnAnnullaFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList cmbMaster2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList cmbMaster;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList ddlTipologiaDocumento;
        private Telerik.WinControls.UI.RadButton btnMaster2;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadTextBox txtMaster2;
        private Telerik.WinControls.UI.RadTextBox txtMaster;
        private Telerik.WinControls.UI.RadLabel lblMaster;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadLabel lblRecordVisibili;
        private Telerik.WinControls.UI.RadTextBox txtNumDocSelezionati;
        private Telerik.WinControls.UI.RadLabel lblRecordSelezionati;
        private Telerik.WinControls.UI.Docking.RadDock radDock1;
        private Telerik.WinControls.UI.Docking.DocumentContainer documentContainer1;
        private Telerik.WinControls.UI.Docking.ToolWindow twFiltri;
        private Telerik.WinControls.UI.Docking.DocumentTabStrip documentTabStrip1;
        private Telerik.WinControls.UI.Docking.DocumentWindow documentWindow1;
        private Telerik.WinControls.UI.Docking.ToolTabStrip toolTabStrip1;
    }
}
