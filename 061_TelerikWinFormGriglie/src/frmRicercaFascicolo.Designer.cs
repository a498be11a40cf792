namespace TelerikWinFormGriglie
{
    partial class frmRicercaFascicolo
    {
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.RadListDataItem radListDataItem3 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem4 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition3 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaFascicolo));
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordTrovati = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.lblRecordVisualizzati = new Telerik.WinControls.UI.RadLabel();
            this.txtRiferimento2 = new Telerik.WinControls.UI.RadTextBox();
            this.chkBloccato = new Telerik.WinControls.UI.RadCheckBox();
            this.chkCompleto = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlDataChiusuraA = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataAperturaA = new Telerik.WinControls.UI.RadDropDownList();
            this.lblFiltroDocumenti = new Telerik.WinControls.UI.RadLabel();
            this.ddlFiltroDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.ddlRiferimento3 = new Telerik.WinControls.UI.RadDropDownList();
            this.txtRiferimento3 = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.ddlRiferimento2 = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlRiferimento1 = new Telerik.WinControls.UI.RadDropDownList();
            this.txtRiferimento1 = new Telerik.WinControls.UI.RadTextBox();
            this.ddlNote = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataChiusura = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataApertura = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlFascicolo1 = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.dtDataChiusura2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataChiusura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataApertura2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.txtFascicolo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.dtDataApertura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.pGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grdRisultati = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.pUserControl = new Telerik.WinControls.UI.RadPanel();
            this.ucFascicoli = new TelerikWinFormGriglie.Fascicoli.UC_Fascicoli();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnConferma = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAzzeraFiltri = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAlimenta = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAggiornaRicerca = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAnnulla = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement2 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae = new Telerik.WinControls.RootRadElement();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovoFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSeleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnApriFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRimuoviFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzaFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.SelezionaFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.panel1 = new Telerik.WinControls.UI.RadPanel();
            this.radDock1 = new Telerik.WinControls.UI.Docking.RadDock();
            this.twFiltri = new Telerik.WinControls.UI.Docking.ToolWindow();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.btnRipristinaFiltri = new Telerik.WinControls.UI.RadButton();
            this.lblSpace = new Telerik.WinControls.UI.RadLabel();
            this.btnCerca = new Telerik.WinControls.UI.RadButton();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.documentTabStrip1 = new Telerik.WinControls.UI.Docking.DocumentTabStrip();
            this.dwView = new Telerik.WinControls.UI.Docking.DocumentWindow();
            this.pnlTop = new Telerik.WinControls.UI.RadPanel();
            this.toolTabStrip1 = new Telerik.WinControls.UI.Docking.ToolTabStrip();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordTrovati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisualizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCompleto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusuraA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataAperturaA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFiltroDocumenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFiltroDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataApertura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicolo1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pGriglia)).BeginInit();
            this.pGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pUserControl)).BeginInit();
            this.pUserControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel1)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).BeginInit();
            this.radDock1.SuspendLayout();
            this.twFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnRipristinaFiltri)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSpace)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            this.documentContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).BeginInit();
            this.documentTabStrip1.SuspendLayout();
            this.dwView.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTop)).BeginInit();
            this.pnlTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).BeginInit();
            this.toolTabStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(320, 9);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(60, 23);
            this.txtVisibili.TabIndex = 4;
            this.txtVisibili.TabStop = false;
            this.txtVisibili.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // lblRecordVisibili
            // 
            this.lblRecordVisibili.Location = new System.Drawing.Point(211, 13);
            this.lblRecordVisibili.Name = "lblRecordVisibili";
            this.lblRecordVisibili.Size = new System.Drawing.Size(103, 19);
            this.lblRecordVisibili.TabIndex = 3;
            this.lblRecordVisibili.Text = "Documenti visibili";
            // 
            // txtNumeroFiltrati
            // 
            this.txtNumeroFiltrati.Enabled = false;
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(497, 9);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(60, 23);
            this.txtNumeroFiltrati.TabIndex = 6;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtNumeroFiltrati.Visible = false;
            // 
            // lblRecordTrovati
            // 
            this.lblRecordTrovati.Location = new System.Drawing.Point(386, 13);
            this.lblRecordTrovati.Name = "lblRecordTrovati";
            this.lblRecordTrovati.Size = new System.Drawing.Size(105, 19);
            this.lblRecordTrovati.TabIndex = 5;
            this.lblRecordTrovati.Text = "Documenti trovati";
            this.lblRecordTrovati.Visible = false;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(142, 9);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(60, 23);
            this.txtTop.TabIndex = 2;
            this.txtTop.TabStop = false;
            this.txtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtTop_TextChanging);
            // 
            // lblRecordVisualizzati
            // 
            this.lblRecordVisualizzati.Location = new System.Drawing.Point(8, 13);
            this.lblRecordVisualizzati.Name = "lblRecordVisualizzati";
            this.lblRecordVisualizzati.Size = new System.Drawing.Size(128, 19);
            this.lblRecordVisualizzati.TabIndex = 1;
            this.lblRecordVisualizzati.Text = "Documenti visualizzati";
            // 
            // txtRiferimento2
            // 
            this.txtRiferimento2.Location = new System.Drawing.Point(257, 123);
            this.txtRiferimento2.Name = "txtRiferimento2";
            this.txtRiferimento2.Size = new System.Drawing.Size(278, 23);
            this.txtRiferimento2.TabIndex = 20;
            this.txtRiferimento2.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // chkBloccato
            // 
            this.chkBloccato.Location = new System.Drawing.Point(224, 239);
            this.chkBloccato.Name = "chkBloccato";
            this.chkBloccato.Size = new System.Drawing.Size(70, 18);
            this.chkBloccato.TabIndex = 35;
            this.chkBloccato.Text = "Bloccato";
            this.chkBloccato.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkBloccato_ToggleStateChanged);
            // 
            // chkCompleto
            // 
            this.chkCompleto.Location = new System.Drawing.Point(141, 239);
            this.chkCompleto.Name = "chkCompleto";
            this.chkCompleto.Size = new System.Drawing.Size(77, 18);
            this.chkCompleto.TabIndex = 34;
            this.chkCompleto.Text = "Completo";
            this.chkCompleto.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkCompleto_ToggleStateChanged);
            // 
            // ddlDataChiusuraA
            // 
            radListDataItem3.Text = "a";
            this.ddlDataChiusuraA.Items.Add(radListDataItem3);
            this.ddlDataChiusuraA.Location = new System.Drawing.Point(373, 210);
            this.ddlDataChiusuraA.Name = "ddlDataChiusuraA";
            this.ddlDataChiusuraA.Size = new System.Drawing.Size(46, 23);
            this.ddlDataChiusuraA.TabIndex = 32;
            this.ddlDataChiusuraA.Visible = false;
            this.ddlDataChiusuraA.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlDataAperturaA
            // 
            radListDataItem4.Text = "a";
            this.ddlDataAperturaA.Items.Add(radListDataItem4);
            this.ddlDataAperturaA.Location = new System.Drawing.Point(373, 181);
            this.ddlDataAperturaA.Name = "ddlDataAperturaA";
            this.ddlDataAperturaA.Size = new System.Drawing.Size(46, 23);
            this.ddlDataAperturaA.TabIndex = 27;
            this.ddlDataAperturaA.Visible = false;
            this.ddlDataAperturaA.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // lblFiltroDocumenti
            // 
            this.lblFiltroDocumenti.AutoSize = false;
            this.lblFiltroDocumenti.Location = new System.Drawing.Point(16, 11);
            this.lblFiltroDocumenti.Name = "lblFiltroDocumenti";
            this.lblFiltroDocumenti.Size = new System.Drawing.Size(115, 19);
            this.lblFiltroDocumenti.TabIndex = 7;
            this.lblFiltroDocumenti.Text = "Documento";
            this.lblFiltroDocumenti.Visible = false;
            // 
            // ddlFiltroDocumento
            // 
            this.ddlFiltroDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFiltroDocumento.Location = new System.Drawing.Point(141, 7);
            this.ddlFiltroDocumento.Name = "ddlFiltroDocumento";
            this.ddlFiltroDocumento.Size = new System.Drawing.Size(394, 23);
            this.ddlFiltroDocumento.TabIndex = 8;
            this.ddlFiltroDocumento.Visible = false;
            this.ddlFiltroDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Location = new System.Drawing.Point(16, 127);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(115, 19);
            this.radLabel9.TabIndex = 18;
            this.radLabel9.Text = "Riferimento 2";
            // 
            // radLabel8
            // 
            this.radLabel8.AutoSize = false;
            this.radLabel8.Location = new System.Drawing.Point(16, 156);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(115, 19);
            this.radLabel8.TabIndex = 21;
            this.radLabel8.Text = "Riferimento 3";
            // 
            // ddlRiferimento3
            // 
            this.ddlRiferimento3.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento3.Location = new System.Drawing.Point(141, 152);
            this.ddlRiferimento3.Name = "ddlRiferimento3";
            this.ddlRiferimento3.Size = new System.Drawing.Size(110, 23);
            this.ddlRiferimento3.TabIndex = 22;
            this.ddlRiferimento3.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // txtRiferimento3
            // 
            this.txtRiferimento3.Location = new System.Drawing.Point(257, 152);
            this.txtRiferimento3.Name = "txtRiferimento3";
            this.txtRiferimento3.Size = new System.Drawing.Size(278, 23);
            this.txtRiferimento3.TabIndex = 23;
            this.txtRiferimento3.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // radLabel10
            // 
            this.radLabel10.AutoSize = false;
            this.radLabel10.Location = new System.Drawing.Point(16, 98);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(115, 19);
            this.radLabel10.TabIndex = 15;
            this.radLabel10.Text = "Riferimento 1";
            // 
            // ddlRiferimento2
            // 
            this.ddlRiferimento2.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento2.Location = new System.Drawing.Point(141, 123);
            this.ddlRiferimento2.Name = "ddlRiferimento2";
            this.ddlRiferimento2.Size = new System.Drawing.Size(110, 23);
            this.ddlRiferimento2.TabIndex = 19;
            this.ddlRiferimento2.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlRiferimento1
            // 
            this.ddlRiferimento1.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento1.Location = new System.Drawing.Point(141, 94);
            this.ddlRiferimento1.Name = "ddlRiferimento1";
            this.ddlRiferimento1.Size = new System.Drawing.Size(110, 23);
            this.ddlRiferimento1.TabIndex = 16;
            this.ddlRiferimento1.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // txtRiferimento1
            // 
            this.txtRiferimento1.Location = new System.Drawing.Point(257, 94);
            this.txtRiferimento1.Name = "txtRiferimento1";
            this.txtRiferimento1.Size = new System.Drawing.Size(278, 23);
            this.txtRiferimento1.TabIndex = 17;
            this.txtRiferimento1.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // ddlNote
            // 
            this.ddlNote.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlNote.Location = new System.Drawing.Point(141, 65);
            this.ddlNote.Name = "ddlNote";
            this.ddlNote.Size = new System.Drawing.Size(110, 23);
            this.ddlNote.TabIndex = 13;
            this.ddlNote.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlDataChiusura
            // 
            this.ddlDataChiusura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDataChiusura.Location = new System.Drawing.Point(141, 210);
            this.ddlDataChiusura.Name = "ddlDataChiusura";
            this.ddlDataChiusura.Size = new System.Drawing.Size(110, 23);
            this.ddlDataChiusura.TabIndex = 30;
            this.ddlDataChiusura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlDataChiusura_SelectedIndexChanged);
            // 
            // ddlDataApertura
            // 
            this.ddlDataApertura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDataApertura.Location = new System.Drawing.Point(141, 181);
            this.ddlDataApertura.Name = "ddlDataApertura";
            this.ddlDataApertura.Size = new System.Drawing.Size(110, 23);
            this.ddlDataApertura.TabIndex = 25;
            this.ddlDataApertura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlDataApertura_SelectedIndexChanged);
            // 
            // ddlFascicolo1
            // 
            this.ddlFascicolo1.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFascicolo1.Location = new System.Drawing.Point(141, 36);
            this.ddlFascicolo1.Name = "ddlFascicolo1";
            this.ddlFascicolo1.Size = new System.Drawing.Size(110, 23);
            this.ddlFascicolo1.TabIndex = 10;
            this.ddlFascicolo1.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // radLabel6
            // 
            this.radLabel6.AutoSize = false;
            this.radLabel6.Location = new System.Drawing.Point(16, 69);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(115, 19);
            this.radLabel6.TabIndex = 12;
            this.radLabel6.Text = "Note";
            // 
            // txtNote
            // 
            this.txtNote.Location = new System.Drawing.Point(257, 65);
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(278, 23);
            this.txtNote.TabIndex = 14;
            this.txtNote.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // dtDataChiusura2
            // 
            this.dtDataChiusura2.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataChiusura2.CustomFormat = "dd/MM/yyyy";
            this.dtDataChiusura2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataChiusura2.Location = new System.Drawing.Point(425, 210);
            this.dtDataChiusura2.Name = "dtDataChiusura2";
            this.dtDataChiusura2.Size = new System.Drawing.Size(110, 23);
            this.dtDataChiusura2.TabIndex = 33;
            this.dtDataChiusura2.TabStop = false;
            this.dtDataChiusura2.Text = "27/08/2020";
            this.dtDataChiusura2.Value = new System.DateTime(2020, 8, 27, 16, 37, 26, 814);
            this.dtDataChiusura2.Visible = false;
            this.dtDataChiusura2.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // dtDataChiusura
            // 
            this.dtDataChiusura.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataChiusura.CustomFormat = "dd/MM/yyyy";
            this.dtDataChiusura.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataChiusura.Location = new System.Drawing.Point(257, 210);
            this.dtDataChiusura.Name = "dtDataChiusura";
            this.dtDataChiusura.Size = new System.Drawing.Size(110, 23);
            this.dtDataChiusura.TabIndex = 31;
            this.dtDataChiusura.TabStop = false;
            this.dtDataChiusura.Text = "27/08/2020";
            this.dtDataChiusura.Value = new System.DateTime(2020, 8, 27, 16, 37, 26, 803);
            this.dtDataChiusura.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // dtDataApertura2
            // 
            this.dtDataApertura2.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataApertura2.CustomFormat = "dd/MM/yyyy";
            this.dtDataApertura2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataApertura2.Location = new System.Drawing.Point(425, 181);
            this.dtDataApertura2.Name = "dtDataApertura2";
            this.dtDataApertura2.Size = new System.Drawing.Size(110, 23);
            this.dtDataApertura2.TabIndex = 28;
            this.dtDataApertura2.TabStop = false;
            this.dtDataApertura2.Text = "27/08/2020";
            this.dtDataApertura2.Value = new System.DateTime(2020, 8, 27, 16, 37, 26, 791);
            this.dtDataApertura2.Visible = false;
            this.dtDataApertura2.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // txtFascicolo
            // 
            this.txtFascicolo.Location = new System.Drawing.Point(257, 36);
            this.txtFascicolo.Name = "txtFascicolo";
            this.txtFascicolo.Size = new System.Drawing.Size(278, 23);
            this.txtFascicolo.TabIndex = 11;
            this.txtFascicolo.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Location = new System.Drawing.Point(16, 40);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(115, 19);
            this.radLabel7.TabIndex = 9;
            this.radLabel7.Text = "Descrizione";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Location = new System.Drawing.Point(16, 214);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(115, 19);
            this.radLabel2.TabIndex = 29;
            this.radLabel2.Text = "Data chiusura";
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Location = new System.Drawing.Point(16, 185);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(115, 19);
            this.radLabel1.TabIndex = 24;
            this.radLabel1.Text = "Data apertura";
            // 
            // dtDataApertura
            // 
            this.dtDataApertura.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataApertura.CustomFormat = "dd/MM/yyyy";
            this.dtDataApertura.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataApertura.Location = new System.Drawing.Point(257, 181);
            this.dtDataApertura.Name = "dtDataApertura";
            this.dtDataApertura.Size = new System.Drawing.Size(110, 23);
            this.dtDataApertura.TabIndex = 26;
            this.dtDataApertura.TabStop = false;
            this.dtDataApertura.Text = "27/08/2020";
            this.dtDataApertura.Value = new System.DateTime(2020, 8, 27, 16, 37, 26, 752);
            this.dtDataApertura.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // pGriglia
            // 
            this.pGriglia.Controls.Add(this.grdRisultati);
            this.pGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pGriglia.Location = new System.Drawing.Point(0, 60);
            this.pGriglia.Name = "pGriglia";
            this.pGriglia.Size = new System.Drawing.Size(321, 449);
            this.pGriglia.TabIndex = 4;
            this.pGriglia.Text = "radPanel1";
            // 
            // grdRisultati
            // 
            this.grdRisultati.AllowDrop = true;
            this.grdRisultati.AllowShowFocusCues = true;
            this.grdRisultati.AutoGenerateHierarchy = true;
            this.grdRisultati.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdRisultati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRisultati.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdRisultati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdRisultati.MasterTemplate.AllowAddNewRow = false;
            this.grdRisultati.MasterTemplate.AllowDeleteRow = false;
            this.grdRisultati.MasterTemplate.AllowDragToGroup = false;
            this.grdRisultati.MasterTemplate.AllowEditRow = false;
            this.grdRisultati.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdRisultati.MasterTemplate.AllowRowReorder = true;
            this.grdRisultati.MasterTemplate.AllowRowResize = false;
            this.grdRisultati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdRisultati.MasterTemplate.EnableFiltering = true;
            this.grdRisultati.MasterTemplate.EnableGrouping = false;
            this.grdRisultati.MasterTemplate.ShowFilteringRow = false;
            this.grdRisultati.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdRisultati.MasterTemplate.ViewDefinition = tableViewDefinition3;
            this.grdRisultati.Name = "grdRisultati";
            this.grdRisultati.ShowHeaderCellButtons = true;
            this.grdRisultati.Size = new System.Drawing.Size(321, 449);
            this.grdRisultati.TabIndex = 2;
            this.grdRisultati.ValueChanged += new System.EventHandler(this.grdRisultati_ValueChanged);
            this.grdRisultati.ValueChanging += new Telerik.WinControls.UI.ValueChangingEventHandler(this.grdRisultati_ValueChanging);
            this.grdRisultati.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdRisultati_CellDoubleClick);
            // 
            // pUserControl
            // 
            this.pUserControl.Controls.Add(this.ucFascicoli);
            this.pUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pUserControl.Location = new System.Drawing.Point(0, 60);
            this.pUserControl.Name = "pUserControl";
            this.pUserControl.Size = new System.Drawing.Size(321, 449);
            this.pUserControl.TabIndex = 5;
            this.pUserControl.Text = "radPanel1";
            this.pUserControl.Visible = false;
            // 
            // ucFascicoli
            // 
            this.ucFascicoli.AccessibleName = "ucFascicoli1";
            this.ucFascicoli.AutoSize = true;
            this.ucFascicoli.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ucFascicoli.Documento = null;
            this.ucFascicoli.Location = new System.Drawing.Point(0, 0);
            this.ucFascicoli.Name = "ucFascicoli";
            this.ucFascicoli.Size = new System.Drawing.Size(321, 449);
            this.ucFascicoli.TabIndex = 4;
            this.ucFascicoli.currentFascicoloChanged += new System.EventHandler(this.ucFascicoli1_currentFascicoloChanged);
            this.ucFascicoli.currentFascicoloInserted += new System.EventHandler(this.ucFascicoli1_currentFascicoloInserted);
            this.ucFascicoli.closedUc += new System.EventHandler(this.ucFascicoli1_closedUc);
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnConferma,
            this.btnAzzeraFiltri,
            this.btnAlimenta,
            this.btnAggiornaRicerca,
            this.btnAnnulla});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnConferma
            // 
            this.btnConferma.AccessibleName = "CONFERMA";
            this.btnConferma.DisplayName = "CONFERMA";
            this.btnConferma.Image = ((System.Drawing.Image)(resources.GetObject("btnConferma.Image")));
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Text = "";
            this.btnConferma.ToolTipText = "CONFERMA";
            // 
            // btnAzzeraFiltri
            // 
            this.btnAzzeraFiltri.AccessibleName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.DisplayName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnAzzeraFiltri.Image")));
            this.btnAzzeraFiltri.Name = "btnAzzeraFiltri";
            this.btnAzzeraFiltri.Text = "commandBarButton1";
            this.btnAzzeraFiltri.ToolTipText = "AZZERA FILTRI";
            // 
            // btnAlimenta
            // 
            this.btnAlimenta.AccessibleName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.DisplayName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.Image = ((System.Drawing.Image)(resources.GetObject("btnAlimenta.Image")));
            this.btnAlimenta.Name = "btnAlimenta";
            this.btnAlimenta.Text = "";
            this.btnAlimenta.ToolTipText = "ALIMENTA TABELLA BASE IN ESAME";
            // 
            // btnAggiornaRicerca
            // 
            this.btnAggiornaRicerca.AccessibleName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DisplayName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DrawBorder = true;
            this.btnAggiornaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaRicerca.Image")));
            this.btnAggiornaRicerca.Name = "btnAggiornaRicerca";
            this.btnAggiornaRicerca.Text = "";
            this.btnAggiornaRicerca.ToolTipText = "AGGIORNA RICERCA";
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleName = "ANNULLA";
            this.btnAnnulla.DisplayName = "ANNULLA";
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "";
            this.btnAnnulla.ToolTipText = "ANNULLA";
            // 
            // commandBarStripElement2
            // 
            this.commandBarStripElement2.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement2.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2,
            this.commandBarButton3,
            this.commandBarButton4,
            this.commandBarButton5});
            this.commandBarStripElement2.Name = "commandBarStripElement1";
            this.commandBarStripElement2.Text = "";
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.AccessibleName = "CONFERMA";
            this.commandBarButton1.DisplayName = "CONFERMA";
            this.commandBarButton1.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton1.Image")));
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "";
            this.commandBarButton1.ToolTipText = "CONFERMA";
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.AccessibleName = "AZZERA FILTRI";
            this.commandBarButton2.DisplayName = "AZZERA FILTRI";
            this.commandBarButton2.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton2.Image")));
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "commandBarButton1";
            this.commandBarButton2.ToolTipText = "AZZERA FILTRI";
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.AccessibleName = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.DisplayName = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton3.Image")));
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "";
            this.commandBarButton3.ToolTipText = "ALIMENTA TABELLA BASE IN ESAME";
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.AccessibleName = "AGGIORNA RICERCA";
            this.commandBarButton4.DisplayName = "AGGIORNA RICERCA";
            this.commandBarButton4.DrawBorder = true;
            this.commandBarButton4.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton4.Image")));
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "";
            this.commandBarButton4.ToolTipText = "AGGIORNA RICERCA";
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.AccessibleName = "ANNULLA";
            this.commandBarButton5.DisplayName = "ANNULLA";
            this.commandBarButton5.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton5.Image")));
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "";
            this.commandBarButton5.ToolTipText = "ANNULLA";
            // 
            // object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae
            // 
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.MinSize = new System.Drawing.Size(25, 25);
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.Name = "object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae";
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.StretchHorizontally = true;
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.StretchVertically = true;
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovoFascicolo,
            this.btnSeleziona,
            this.btnApriFiltri,
            this.btnRimuoviFiltri,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(892, 50);
            this.radMenu1.TabIndex = 52;
            // 
            // btnNuovoFascicolo
            // 
            this.btnNuovoFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovoFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoFascicolo.Image")));
            this.btnNuovoFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovoFascicolo.Name = "btnNuovoFascicolo";
            this.btnNuovoFascicolo.Text = "Nuovo";
            this.btnNuovoFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovoFascicolo.ToolTipText = "Nuovo";
            this.btnNuovoFascicolo.Click += new System.EventHandler(this.btnNuovoFascicolo_Click);
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Tag = "Seleziona";
            this.btnSeleziona.Text = "Seleziona";
            this.btnSeleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSeleziona.ToolTipText = "Seleziona";
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // btnApriFiltri
            // 
            this.btnApriFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnApriFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnApriFiltri.Image")));
            this.btnApriFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnApriFiltri.Name = "btnApriFiltri";
            this.btnApriFiltri.Text = "Filtri";
            this.btnApriFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnApriFiltri.ToolTipText = "Filtri";
            this.btnApriFiltri.Click += new System.EventHandler(this.btnApriFiltri_Click);
            // 
            // btnRimuoviFiltri
            // 
            this.btnRimuoviFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRimuoviFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnRimuoviFiltri.Image")));
            this.btnRimuoviFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRimuoviFiltri.Name = "btnRimuoviFiltri";
            this.btnRimuoviFiltri.Text = "Rimuovi filtri";
            this.btnRimuoviFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRimuoviFiltri.ToolTipText = "Rimuovi filtri";
            this.btnRimuoviFiltri.Click += new System.EventHandler(this.btnRimuoviFiltri_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnVisualizzaFascicolo});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnVisualizzaFascicolo
            // 
            this.btnVisualizzaFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaFascicolo.Image")));
            this.btnVisualizzaFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaFascicolo.Name = "btnVisualizzaFascicolo";
            this.btnVisualizzaFascicolo.Text = "Apri nel visualizzatore";
            this.btnVisualizzaFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaFascicolo.ToolTipText = "Apri nel visualizzatore";
            this.btnVisualizzaFascicolo.Click += new System.EventHandler(this.btnVisualizzaFascicolo_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // SelezionaFascicolo
            // 
            this.SelezionaFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.SelezionaFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("SelezionaFascicolo.Image")));
            this.SelezionaFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.SelezionaFascicolo.Name = "SelezionaFascicolo";
            this.SelezionaFascicolo.Text = "Seleziona";
            this.SelezionaFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.SelezionaFascicolo.ToolTipText = "Seleziona";
            this.SelezionaFascicolo.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.dtDataApertura);
            this.panel1.Controls.Add(this.radLabel1);
            this.panel1.Controls.Add(this.radLabel2);
            this.panel1.Controls.Add(this.radLabel7);
            this.panel1.Controls.Add(this.txtFascicolo);
            this.panel1.Controls.Add(this.dtDataApertura2);
            this.panel1.Controls.Add(this.txtRiferimento2);
            this.panel1.Controls.Add(this.dtDataChiusura);
            this.panel1.Controls.Add(this.chkBloccato);
            this.panel1.Controls.Add(this.dtDataChiusura2);
            this.panel1.Controls.Add(this.chkCompleto);
            this.panel1.Controls.Add(this.txtNote);
            this.panel1.Controls.Add(this.ddlDataChiusuraA);
            this.panel1.Controls.Add(this.radLabel6);
            this.panel1.Controls.Add(this.ddlDataAperturaA);
            this.panel1.Controls.Add(this.ddlFascicolo1);
            this.panel1.Controls.Add(this.lblFiltroDocumenti);
            this.panel1.Controls.Add(this.ddlDataApertura);
            this.panel1.Controls.Add(this.ddlFiltroDocumento);
            this.panel1.Controls.Add(this.ddlDataChiusura);
            this.panel1.Controls.Add(this.radLabel9);
            this.panel1.Controls.Add(this.ddlNote);
            this.panel1.Controls.Add(this.radLabel8);
            this.panel1.Controls.Add(this.txtRiferimento1);
            this.panel1.Controls.Add(this.ddlRiferimento3);
            this.panel1.Controls.Add(this.ddlRiferimento1);
            this.panel1.Controls.Add(this.txtRiferimento3);
            this.panel1.Controls.Add(this.ddlRiferimento2);
            this.panel1.Controls.Add(this.radLabel10);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(547, 444);
            this.panel1.TabIndex = 53;
            // 
            // radDock1
            // 
            this.radDock1.ActiveWindow = this.twFiltri;
            this.radDock1.Controls.Add(this.documentContainer1);
            this.radDock1.Controls.Add(this.toolTabStrip1);
            this.radDock1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radDock1.IsCleanUpTarget = true;
            this.radDock1.Location = new System.Drawing.Point(0, 50);
            this.radDock1.MainDocumentContainer = this.documentContainer1;
            this.radDock1.Name = "radDock1";
            this.radDock1.Padding = new System.Windows.Forms.Padding(0);
            // 
            // 
            // 
            this.radDock1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radDock1.Size = new System.Drawing.Size(892, 517);
            this.radDock1.SplitterWidth = 8;
            this.radDock1.TabIndex = 55;
            this.radDock1.TabStop = false;
            // 
            // twFiltri
            // 
            this.twFiltri.Caption = null;
            this.twFiltri.Controls.Add(this.panel1);
            this.twFiltri.Controls.Add(this.radPanel1);
            this.twFiltri.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.twFiltri.Location = new System.Drawing.Point(4, 35);
            this.twFiltri.Name = "twFiltri";
            this.twFiltri.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked;
            this.twFiltri.Size = new System.Drawing.Size(547, 478);
            this.twFiltri.Text = "Filtri";
            this.twFiltri.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.AutoHide;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.btnRipristinaFiltri);
            this.radPanel1.Controls.Add(this.lblSpace);
            this.radPanel1.Controls.Add(this.btnCerca);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.radPanel1.Location = new System.Drawing.Point(0, 444);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Padding = new System.Windows.Forms.Padding(5);
            this.radPanel1.Size = new System.Drawing.Size(547, 34);
            this.radPanel1.TabIndex = 54;
            // 
            // btnRipristinaFiltri
            // 
            this.btnRipristinaFiltri.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnRipristinaFiltri.Location = new System.Drawing.Point(120, 5);
            this.btnRipristinaFiltri.Name = "btnRipristinaFiltri";
            this.btnRipristinaFiltri.Size = new System.Drawing.Size(110, 24);
            this.btnRipristinaFiltri.TabIndex = 2;
            this.btnRipristinaFiltri.Text = "Annulla";
            this.btnRipristinaFiltri.Click += new System.EventHandler(this.btnRipristinaFiltri_Click);
            // 
            // lblSpace
            // 
            this.lblSpace.AutoSize = false;
            this.lblSpace.Dock = System.Windows.Forms.DockStyle.Left;
            this.lblSpace.Location = new System.Drawing.Point(115, 5);
            this.lblSpace.Name = "lblSpace";
            this.lblSpace.Size = new System.Drawing.Size(5, 24);
            this.lblSpace.TabIndex = 0;
            // 
            // btnCerca
            // 
            this.btnCerca.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnCerca.Location = new System.Drawing.Point(5, 5);
            this.btnCerca.Name = "btnCerca";
            this.btnCerca.Size = new System.Drawing.Size(110, 24);
            this.btnCerca.TabIndex = 2;
            this.btnCerca.Text = "Cerca";
            this.btnCerca.Click += new System.EventHandler(this.btnCerca_Click);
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
            this.documentContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(329, 200);
            this.documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.documentContainer1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-355, 0);
            this.documentContainer1.SplitterWidth = 8;
            // 
            // documentTabStrip1
            // 
            this.documentTabStrip1.CanUpdateChildIndex = true;
            this.documentTabStrip1.Controls.Add(this.dwView);
            this.documentTabStrip1.Location = new System.Drawing.Point(0, 0);
            this.documentTabStrip1.Name = "documentTabStrip1";
            // 
            // 
            // 
            this.documentTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentTabStrip1.SelectedIndex = 0;
            this.documentTabStrip1.Size = new System.Drawing.Size(329, 517);
            this.documentTabStrip1.TabIndex = 0;
            this.documentTabStrip1.TabStop = false;
            this.documentTabStrip1.TabStripVisible = false;
            // 
            // dwView
            // 
            this.dwView.Controls.Add(this.pGriglia);
            this.dwView.Controls.Add(this.pUserControl);
            this.dwView.Controls.Add(this.pnlTop);
            this.dwView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dwView.Location = new System.Drawing.Point(4, 4);
            this.dwView.Name = "dwView";
            this.dwView.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument;
            this.dwView.Size = new System.Drawing.Size(321, 509);
            this.dwView.Text = "documentWindow1";
            // 
            // pnlTop
            // 
            this.pnlTop.Controls.Add(this.lblRecordVisualizzati);
            this.pnlTop.Controls.Add(this.txtVisibili);
            this.pnlTop.Controls.Add(this.txtTop);
            this.pnlTop.Controls.Add(this.lblRecordTrovati);
            this.pnlTop.Controls.Add(this.lblRecordVisibili);
            this.pnlTop.Controls.Add(this.txtNumeroFiltrati);
            this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTop.Location = new System.Drawing.Point(0, 0);
            this.pnlTop.Name = "pnlTop";
            this.pnlTop.Size = new System.Drawing.Size(321, 60);
            this.pnlTop.TabIndex = 55;
            // 
            // toolTabStrip1
            // 
            this.toolTabStrip1.CanUpdateChildIndex = true;
            this.toolTabStrip1.Controls.Add(this.twFiltri);
            this.toolTabStrip1.Location = new System.Drawing.Point(337, 0);
            this.toolTabStrip1.Name = "toolTabStrip1";
            // 
            // 
            // 
            this.toolTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.toolTabStrip1.SelectedIndex = 0;
            this.toolTabStrip1.Size = new System.Drawing.Size(555, 517);
            this.toolTabStrip1.SizeInfo.AbsoluteSize = new System.Drawing.Size(555, 200);
            this.toolTabStrip1.SizeInfo.SplitterCorrection = new System.Drawing.Size(355, 0);
            this.toolTabStrip1.TabIndex = 1;
            this.toolTabStrip1.TabStop = false;
            // 
            // frmRicercaFascicolo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 567);
            this.Controls.Add(this.radDock1);
            this.Controls.Add(this.radMenu1);
            this.Name = "frmRicercaFascicolo";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Fascicoli";
            this.Load += new System.EventHandler(this.frmRicercaFascicolo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordTrovati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisualizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCompleto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusuraA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataAperturaA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFiltroDocumenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFiltroDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataApertura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicolo1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pGriglia)).EndInit();
            this.pGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pUserControl)).EndInit();
            this.pUserControl.ResumeLayout(false);
            this.pUserControl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel1)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).EndInit();
            this.radDock1.ResumeLayout(false);
            this.twFiltri.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnRipristinaFiltri)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSpace)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            this.documentContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).EndInit();
            this.documentTabStrip1.ResumeLayout(false);
            this.dwView.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTop)).EndInit();
            this.pnlTop.ResumeLayout(false);
            this.pnlTop.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip1)).EndInit();
            this.toolTabStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
