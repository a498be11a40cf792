namespace TelerikWinFormGriglie
{
    using System.Drawing;
    
    public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_lotti));
            this.grdLottiGestione = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalva = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnFiltra = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnFiltraRimuovi = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnViewDoc = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudiLotto = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnApriLotto = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnFirmaLotto = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btPreparaMasterizzazione = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSpezzaLotto = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnInviaDocumentiDocEasy = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.radStatusStrip1 = new Telerik.WinControls.UI.RadStatusStrip();
            this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBarElement();
            this.BtnCancelProcess = new Telerik.WinControls.UI.RadButtonElement();
            this.btnStrumenti = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem5 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnRiepilogaAnalisiDocumenti = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnInviaDocumentiArancia = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnInviaDocumentiFenberia = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAggiornaStatoFenberia = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAggiornaStatoArancia = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnExportPdVZipArancia = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem4 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnPdA = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzaIPdV = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzaRicevute = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnViewIControlloPeriodico = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVerificaIntegritaperiodica = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem6 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnExportPdVZip = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem7 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.ddlStatoArancia = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlOperatoreStatoArancia = new Telerik.WinControls.UI.RadDropDownList();
            this.lblstatoArancia = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreStatoConservazione = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlStatoConservazione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreAnnoImp = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlOperatoreDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreClasse = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlClasse = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.ddlAnnoA = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlAnno = new Telerik.WinControls.UI.RadDropDownList();
            this.txtAnnoAlabel = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlOperatoreStatoDoceasy = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlOperatoreStato = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.dtDataFirmaA = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataFirmaDa = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.txtDataFirmaA = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreDataFirma = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.dtDataChiusuraA = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataChiusuraDa = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.txtDataChiusuraA = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreDatatChiusura = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.dtDataCreazionaA = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataCreazioneDa = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.txtDataCreazioneA = new Telerik.WinControls.UI.RadLabel();
            this.ddlOperatoreDatatCreazione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.ddlStatoDoceasy = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlStato = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtCodice = new Telerik.WinControls.UI.RadTextBox();
            this.ddlOperatoreCodici = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuItem1 = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new  Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.commandBarSeparator1 = new Telerik.WinControls.UI.CommandBarSeparator();
            this.BtnAnnulla = new Telerik.WinControls.UI.RadButtonElement();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.pnlFiltri = new Telerik.WinControls.UI.RadPanel();
            this.radDock1 = new Telerik.WinControls.UI.Docking.RadDock();
            this.documentWindow1 = new Telerik.WinControls.UI.Docking.DocumentWindow();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.documentTabStrip1 = new Telerik.WinControls.UI.Docking.DocumentTabStrip();
            this.toolTabStrip2 = new Telerik.WinControls.UI.Docking.ToolTabStrip();
            this.twLog = new Telerik.WinControls.UI.Docking.ToolWindow();
            this.TxtLogging = new Telerik.WinControls.UI.RadTextBox();
            this.toolTabStrip4 = new Telerik.WinControls.UI.Docking.ToolTabStrip();
            this.twFiltri = new Telerik.WinControls.UI.Docking.ToolWindow();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.btnCancel = new Telerik.WinControls.UI.RadButton();
            this.lblSeparator = new Telerik.WinControls.UI.RadLabel();
            this.btnCerca = new Telerik.WinControls.UI.RadButton();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnFileNotificheAgg = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoArancia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoArancia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblstatoArancia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoConservazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoConservazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreAnnoImp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreClasse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlClasse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAnnoA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAnno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnnoAlabel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoDoceasy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaDa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataFirmaA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDataFirma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraDa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataChiusuraA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataCreazionaA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataCreazioneDa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataCreazioneA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatCreazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoDoceasy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreCodici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlFiltri)).BeginInit();
            this.pnlFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).BeginInit();
            this.radDock1.SuspendLayout();
            this.documentWindow1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            this.documentContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).BeginInit();
            this.documentTabStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip2)).BeginInit();
            this.toolTabStrip2.SuspendLayout();
            this.twLog.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtLogging)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip4)).BeginInit();
            this.toolTabStrip4.SuspendLayout();
            this.twFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSeparator)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdLottiGestione
            // 
            this.grdLottiGestione.AutoScroll = true;
            this.grdLottiGestione.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdLottiGestione.Cursor = System.Windows.Forms.Cursors.Default;
            this.grdLottiGestione.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdLottiGestione.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.grdLottiGestione.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdLottiGestione.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdLottiGestione.MasterTemplate.AllowCellContextMenu = false;
            this.grdLottiGestione.MasterTemplate.AllowDeleteRow = false;
            this.grdLottiGestione.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdLottiGestione.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn4 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn5 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn12 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn13 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn14 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn15 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn16 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn17 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn18 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn6 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            gridViewCheckBoxColumn1.EnableExpressionEditor = false;
            gridViewCheckBoxColumn1.FieldName = "IsSeleziona";
            gridViewCheckBoxColumn1.HeaderText = "Seleziona";
            gridViewCheckBoxColumn1.MinWidth = 50;
            gridViewCheckBoxColumn1.Name = "Seleziona";
            gridViewCheckBoxColumn1.SortOrder = Telerik.WinControls.UI.RadSortOrder.None;
            gridViewCheckBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn1.Width = 119;
            gridViewTextBoxColumn1.EnableExpressionEditor = false;
            gridViewTextBoxColumn1.FieldName = "CodDescrittivo";
            gridViewTextBoxColumn1.HeaderText = "Nome Lotto";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.MinWidth = 50;
            gridViewTextBoxColumn1.Name = "CodDescrittivo";
            gridViewTextBoxColumn1.Width = 97;
            gridViewDecimalColumn1.EnableExpressionEditor = false;
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.MinWidth = 50;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewDecimalColumn1.Width = 68;
            gridViewTextBoxColumn2.FieldName = "StatoFenberia";
            gridViewTextBoxColumn2.HeaderText = "Fenberia";
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "StatoFenberia";
            gridViewComboBoxColumn1.DisplayMember = "Value";
            gridViewComboBoxColumn1.EnableExpressionEditor = false;
            gridViewComboBoxColumn1.FieldName = "Stato";
            gridViewComboBoxColumn1.HeaderText = "Stato";
            gridViewComboBoxColumn1.MinWidth = 50;
            gridViewComboBoxColumn1.Name = "Stato";
            gridViewComboBoxColumn1.ReadOnly = true;
            gridViewComboBoxColumn1.ValueMember = "key";
            gridViewComboBoxColumn1.Width = 59;
            gridViewTextBoxColumn3.EnableExpressionEditor = false;
            gridViewTextBoxColumn3.FieldName = "PDV_Stato";
            gridViewTextBoxColumn3.HeaderText = "Stato Versamento";
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.MinWidth = 50;
            gridViewTextBoxColumn3.Name = "StatoVersamento";
            gridViewTextBoxColumn4.EnableExpressionEditor = false;
            gridViewTextBoxColumn4.FieldName = "PDA_Stato";
            gridViewTextBoxColumn4.HeaderText = "Stato Archiviazione";
            gridViewTextBoxColumn4.MinWidth = 50;
            gridViewTextBoxColumn4.Name = "Archiviazione";
            gridViewTextBoxColumn4.Width = 138;
            gridViewTextBoxColumn5.EnableExpressionEditor = false;
            gridViewTextBoxColumn5.FieldName = "StatoDocEasy";
            gridViewTextBoxColumn5.HeaderText = "DocEasy";
            gridViewTextBoxColumn5.MinWidth = 50;
            gridViewTextBoxColumn5.Name = "Doc Easy";
            gridViewTextBoxColumn5.ReadOnly = true;
            gridViewTextBoxColumn5.Width = 76;
            gridViewTextBoxColumn5.WrapText = true;
            gridViewDateTimeColumn1.EnableExpressionEditor = false;
            gridViewDateTimeColumn1.FieldName = "DataCreazione";
            gridViewDateTimeColumn1.HeaderText = "Data Creazione";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.MinWidth = 50;
            gridViewDateTimeColumn1.Name = "DataCreazione";
            gridViewDateTimeColumn1.ReadOnly = true;
            gridViewDateTimeColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            gridViewDateTimeColumn1.Width = 115;
            gridViewDateTimeColumn2.EnableExpressionEditor = false;
            gridViewDateTimeColumn2.FieldName = "DataChiusura";
            gridViewDateTimeColumn2.HeaderText = "Data Chiusura";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.MinWidth = 50;
            gridViewDateTimeColumn2.Name = "DataChiusura";
            gridViewDateTimeColumn2.ReadOnly = true;
            gridViewDateTimeColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            gridViewDateTimeColumn2.Width = 108;
            gridViewDateTimeColumn3.EnableExpressionEditor = false;
            gridViewDateTimeColumn3.FieldName = "DataFirma";
            gridViewDateTimeColumn3.HeaderText = "Data Firma";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.MinWidth = 50;
            gridViewDateTimeColumn3.Name = "DataFirma";
            gridViewDateTimeColumn3.ReadOnly = true;
            gridViewDateTimeColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            gridViewDateTimeColumn3.Width = 91;
            gridViewComboBoxColumn2.DisplayMember = "Descrizione";
            gridViewComboBoxColumn2.EnableExpressionEditor = false;
            gridViewComboBoxColumn2.FieldName = "TipoDocumento";
            gridViewComboBoxColumn2.HeaderText = "Tipo Documento";
            gridViewComboBoxColumn2.MinWidth = 50;
            gridViewComboBoxColumn2.Name = "TipoDocumento";
            gridViewComboBoxColumn2.ValueMember = "Codice";
            gridViewComboBoxColumn2.Width = 124;
            gridViewComboBoxColumn3.DisplayMember = "Descrizione";
            gridViewComboBoxColumn3.EnableExpressionEditor = false;
            gridViewComboBoxColumn3.FieldName = "ClasseRaggruppamento";
            gridViewComboBoxColumn3.HeaderText = "Classe Raggr.";
            gridViewComboBoxColumn3.MinWidth = 50;
            gridViewComboBoxColumn3.Name = "ClasseRaggruppamento";
            gridViewComboBoxColumn3.ValueMember = "Codice";
            gridViewComboBoxColumn3.Width = 104;
            gridViewDecimalColumn2.EnableExpressionEditor = false;
            gridViewDecimalColumn2.FieldName = "AnnoImpostaZalveNix";
            gridViewDecimalColumn2.HeaderText = "Anno Imposta";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.MinWidth = 50;
            gridViewDecimalColumn2.Name = "AnnoImpostaZalveNix";
            gridViewDecimalColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            gridViewDecimalColumn2.Width = 109;
            gridViewComboBoxColumn4.DisplayMember = "Descrizione";
            gridViewComboBoxColumn4.EnableExpressionEditor = false;
            gridViewComboBoxColumn4.FieldName = "CodiceAnagraficaDittaZalveNix";
            gridViewComboBoxColumn4.HeaderText = "Anagrafica Ditta Imp. Inf.";
            gridViewComboBoxColumn4.MinWidth = 50;
            gridViewComboBoxColumn4.Name = "CodiceAnagraficaDittaZalveNix";
            gridViewComboBoxColumn4.ValueMember = "Codice";
            gridViewComboBoxColumn4.Width = 170;
            gridViewTextBoxColumn6.EnableExpressionEditor = false;
            gridViewTextBoxColumn6.FieldName = "ValoreCampoRottura";
            gridViewTextBoxColumn6.HeaderText = "Valore Rottura 1";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.MinWidth = 50;
            gridViewTextBoxColumn6.Name = "ValoreCampoRottura";
            gridViewTextBoxColumn6.Width = 120;
            gridViewTextBoxColumn7.EnableExpressionEditor = false;
            gridViewTextBoxColumn7.FieldName = "ValoreCampoRottura2";
            gridViewTextBoxColumn7.HeaderText = "Valore Rottura 2";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.MinWidth = 50;
            gridViewTextBoxColumn7.Name = "ValoreCampoRottura2";
            gridViewTextBoxColumn7.Width = 122;
            gridViewDecimalColumn3.EnableExpressionEditor = false;
            gridViewDecimalColumn3.FieldName = "InizioProgressivo";
            gridViewDecimalColumn3.HeaderText = "Progr. Num Iniziale";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.MinWidth = 50;
            gridViewDecimalColumn3.Name = "InizioProgressivo";
            gridViewDecimalColumn3.Width = 137;
            gridViewDecimalColumn4.EnableExpressionEditor = false;
            gridViewDecimalColumn4.FieldName = "FineProgressivo";
            gridViewDecimalColumn4.HeaderText = "Progr. Num. Finale";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.MinWidth = 50;
            gridViewDecimalColumn4.Name = "FineProgressivo";
            gridViewDecimalColumn4.Width = 134;
            gridViewDateTimeColumn4.EnableExpressionEditor = false;
            gridViewDateTimeColumn4.FieldName = "InizioProgressivoData";
            gridViewDateTimeColumn4.HeaderText = "Progr. Data Iniziale";
            gridViewDateTimeColumn4.IsAutoGenerated = true;
            gridViewDateTimeColumn4.MinWidth = 50;
            gridViewDateTimeColumn4.Name = "InizioProgressivoData";
            gridViewDateTimeColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            gridViewDateTimeColumn4.Width = 136;
            gridViewDateTimeColumn5.EnableExpressionEditor = false;
            gridViewDateTimeColumn5.FieldName = "FineProgressivoData";
            gridViewDateTimeColumn5.HeaderText = "Progr. Data Finale";
            gridViewDateTimeColumn5.IsAutoGenerated = true;
            gridViewDateTimeColumn5.MinWidth = 50;
            gridViewDateTimeColumn5.Name = "FineProgressivoData";
            gridViewDateTimeColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            gridViewDateTimeColumn5.Width = 130;
            gridViewCheckBoxColumn2.EnableExpressionEditor = false;
            gridViewCheckBoxColumn2.FieldName = "SaltaControlliProgrConAltriLotti";
            gridViewCheckBoxColumn2.HeaderText = "Salta Controlli Progr. con altri Lotti";
            gridViewCheckBoxColumn2.MinWidth = 50;
            gridViewCheckBoxColumn2.Name = "SaltaControlliProgrConAltriLotti";
            gridViewCheckBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn2.Width = 242;
            gridViewCheckBoxColumn3.EnableExpressionEditor = false;
            gridViewCheckBoxColumn3.FieldName = "SaltaControlliProgrInLotto";
            gridViewCheckBoxColumn3.HeaderText = "Salta Controlli Progr. in Lotto";
            gridViewCheckBoxColumn3.MinWidth = 50;
            gridViewCheckBoxColumn3.Name = "SaltaControlliProgrInLotto";
            gridViewCheckBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn3.Width = 211;
            gridViewCheckBoxColumn4.FieldName = "SaltaControlliFirmaValida";
            gridViewCheckBoxColumn4.HeaderText = "Salta Controlli Firma Valida";
            gridViewCheckBoxColumn4.Name = "SaltaControlliFirmaValida";
            gridViewCheckBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            gridViewCheckBoxColumn4.Width = 200;
            gridViewTextBoxColumn8.EnableExpressionEditor = false;
            gridViewTextBoxColumn8.FieldName = "CodSupportoArchiviazioneMassa";
            gridViewTextBoxColumn8.HeaderText = "Cod. Supporto Archiviaz.";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.MinWidth = 50;
            gridViewTextBoxColumn8.Name = "CodSupportoArchiviazioneMassa";
            gridViewTextBoxColumn8.Width = 168;
            gridViewTextBoxColumn9.EnableExpressionEditor = false;
            gridViewTextBoxColumn9.FieldName = "Note";
            gridViewTextBoxColumn9.HeaderText = "Note";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.MinWidth = 50;
            gridViewTextBoxColumn9.Name = "Note";
            gridViewTextBoxColumn9.Width = 57;
            gridViewTextBoxColumn10.EnableExpressionEditor = false;
            gridViewTextBoxColumn10.FieldName = "CodiceDitta";
            gridViewTextBoxColumn10.HeaderText = "Cod. Ditta";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.IsVisible = false;
            gridViewTextBoxColumn10.MinWidth = 50;
            gridViewTextBoxColumn10.Name = "CodiceDitta";
            gridViewTextBoxColumn11.EnableExpressionEditor = false;
            gridViewTextBoxColumn11.FieldName = "DataChiusura_Str";
            gridViewTextBoxColumn11.HeaderText = "DataChiusura_Str";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.IsVisible = false;
            gridViewTextBoxColumn11.Name = "DataChiusura_Str";
            gridViewTextBoxColumn12.EnableExpressionEditor = false;
            gridViewTextBoxColumn12.FieldName = "DataFirma_Str";
            gridViewTextBoxColumn12.HeaderText = "DataFirma_Str";
            gridViewTextBoxColumn12.IsAutoGenerated = true;
            gridViewTextBoxColumn12.IsVisible = false;
            gridViewTextBoxColumn12.Name = "DataFirma_Str";
            gridViewTextBoxColumn13.EnableExpressionEditor = false;
            gridViewTextBoxColumn13.FieldName = "DataCreazione_Str";
            gridViewTextBoxColumn13.HeaderText = "DataCreazione_Str";
            gridViewTextBoxColumn13.IsAutoGenerated = true;
            gridViewTextBoxColumn13.IsVisible = false;
            gridViewTextBoxColumn13.Name = "DataCreazione_Str";
            gridViewTextBoxColumn14.EnableExpressionEditor = false;
            gridViewTextBoxColumn14.FieldName = "InizioProgressivoData_Str";
            gridViewTextBoxColumn14.HeaderText = "InizioProgressivoData_Str";
            gridViewTextBoxColumn14.IsAutoGenerated = true;
            gridViewTextBoxColumn14.IsVisible = false;
            gridViewTextBoxColumn14.Name = "InizioProgressivoData_Str";
            gridViewTextBoxColumn15.EnableExpressionEditor = false;
            gridViewTextBoxColumn15.FieldName = "FineProgressivoData_Str";
            gridViewTextBoxColumn15.HeaderText = "FineProgressivoData_Str";
            gridViewTextBoxColumn15.IsAutoGenerated = true;
            gridViewTextBoxColumn15.IsVisible = false;
            gridViewTextBoxColumn15.MinWidth = 50;
            gridViewTextBoxColumn15.Name = "FineProgressivoData_Str";
            gridViewTextBoxColumn16.EnableExpressionEditor = false;
            gridViewTextBoxColumn16.FieldName = "NomeXmlPerInvioAPostel";
            gridViewTextBoxColumn16.HeaderText = "NomeXmlPerInvioAPostel";
            gridViewTextBoxColumn16.IsAutoGenerated = true;
            gridViewTextBoxColumn16.IsVisible = false;
            gridViewTextBoxColumn16.MinWidth = 50;
            gridViewTextBoxColumn16.Name = "NomeXmlPerInvioAPostel";
            gridViewTextBoxColumn17.EnableExpressionEditor = false;
            gridViewTextBoxColumn17.FieldName = "RespintoDaPostel";
            gridViewTextBoxColumn17.HeaderText = "RespintoDaPostel";
            gridViewTextBoxColumn17.IsAutoGenerated = true;
            gridViewTextBoxColumn17.IsVisible = false;
            gridViewTextBoxColumn17.MinWidth = 50;
            gridViewTextBoxColumn17.Name = "RespintoDaPostel";
            gridViewTextBoxColumn18.EnableExpressionEditor = false;
            gridViewTextBoxColumn18.FieldName = "ScartiDocEasy";
            gridViewTextBoxColumn18.HeaderText = "Scarti DocEasy";
            gridViewTextBoxColumn18.MinWidth = 50;
            gridViewTextBoxColumn18.Name = "ScartiDocEasy";
            gridViewTextBoxColumn18.ReadOnly = true;
            gridViewTextBoxColumn18.Width = 111;
            gridViewDateTimeColumn6.FieldName = "DataUltimaVerificaIntegrita";
            gridViewDateTimeColumn6.HeaderText = "Ultima Verifica Integrità";
            gridViewDateTimeColumn6.Name = "UltimaVerificaIntegrita";
            gridViewDateTimeColumn6.ReadOnly = true;
            gridViewDateTimeColumn6.Width = 163;
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn1);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn2);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn3);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn2);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn3);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn2);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn4);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn7);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn3);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn4);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn4);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn5);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn2);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn3);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn4);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn8);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn9);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn10);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn11);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn12);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn13);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn14);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn15);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn16);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn17);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn18);
            this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn6);
            this.grdLottiGestione.MasterTemplate.EnableFiltering = true;
            this.grdLottiGestione.MasterTemplate.EnableGrouping = false;
            this.grdLottiGestione.MasterTemplate.MultiSelect = true;
            this.grdLottiGestione.MasterTemplate.ShowFilteringRow = false;
            this.grdLottiGestione.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "Seleziona";
            this.grdLottiGestione.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
            sortDescriptor1});
            this.grdLottiGestione.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdLottiGestione.Name = "grdLottiGestione";
            this.grdLottiGestione.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.grdLottiGestione.ShowHeaderCellButtons = true;
            this.grdLottiGestione.Size = new System.Drawing.Size(283, 305);
            this.grdLottiGestione.TabIndex = 4;
            this.grdLottiGestione.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdLottiGestione_CellBeginEdit);
            this.grdLottiGestione.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grd_DefaultValuesNeeded);

            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.UseCompatibleTextRendering = true;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.UseCompatibleTextRendering = true;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.UseCompatibleTextRendering = true;
            this.btnRipristina.Click += new System.EventHandler(this.btnAnnullaRiga_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.UseCompatibleTextRendering = true;
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnFiltra
            // 
            this.btnFiltra.BorderHighlightColor = Color.White;
            this.btnFiltra.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "Filtri";
            this.btnFiltra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnFiltra.ToolTipText = "Filtri";
            this.btnFiltra.UseCompatibleTextRendering = true;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltri_Click);
            // 
            // btnFiltraRimuovi
            // 
            this.btnFiltraRimuovi.BorderHighlightColor = Color.White;
            this.btnFiltraRimuovi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnFiltraRimuovi.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltraRimuovi.Image")));
            this.btnFiltraRimuovi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltraRimuovi.Name = "btnFiltraRimuovi";
            this.btnFiltraRimuovi.Text = "Rimuovi filtri";
            this.btnFiltraRimuovi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnFiltraRimuovi.ToolTipText = "Rimuovi filtri";
            this.btnFiltraRimuovi.UseCompatibleTextRendering = true;
            this.btnFiltraRimuovi.Click += new System.EventHandler(this.btnRimuoviFiltri_Click);
            // 
            // btnViewDoc
            // 
            this.btnViewDoc.BorderHighlightColor = Color.White;
            this.btnViewDoc.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnViewDoc.Image = ((System.Drawing.Image)(resources.GetObject("btnViewDoc.Image")));
            this.btnViewDoc.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnViewDoc.Name = "btnViewDoc";
            this.btnViewDoc.Text = "Apri nel visualizzatore";
            this.btnViewDoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnViewDoc.ToolTipText = "Apri nel visualizzatore";
            this.btnViewDoc.UseCompatibleTextRendering = true;
            this.btnViewDoc.Click += new System.EventHandler(this.btnViewDoc_Click);
            // 
            // btnChiudiLotto
            // 
            this.btnChiudiLotto.BorderHighlightColor = Color.White;
            this.btnChiudiLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudiLotto.Image = null;
            this.btnChiudiLotto.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudiLotto.Name = "btnChiudiLotto";
            this.btnChiudiLotto.Text = "Chiusura del lotto";
            this.btnChiudiLotto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnChiudiLotto.ToolTipText = "Chiusura del lotto";
            this.btnChiudiLotto.UseCompatibleTextRendering = true;
            this.btnChiudiLotto.Click += new System.EventHandler(this.btnChiudiLotto_Click);
            // 
            // btnApriLotto
            // 
            this.btnApriLotto.BorderHighlightColor = Color.White;
            this.btnApriLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnApriLotto.Image = null;
            this.btnApriLotto.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnApriLotto.Name = "btnApriLotto";
            this.btnApriLotto.Text = "Riapertura del lotto";
            this.btnApriLotto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnApriLotto.ToolTipText = "Riapertura del lotto";
            this.btnApriLotto.UseCompatibleTextRendering = true;
            this.btnApriLotto.Click += new System.EventHandler(this.btnApriLotto_Click);
            // 
            // btnFirmaLotto
            // 
            this.btnFirmaLotto.BorderHighlightColor = Color.White;
            this.btnFirmaLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnFirmaLotto.Image = null;
            this.btnFirmaLotto.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFirmaLotto.Name = "btnFirmaLotto";
            this.btnFirmaLotto.Tag = "";
            this.btnFirmaLotto.Text = "Firma digitalmente il lotto";
            this.btnFirmaLotto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnFirmaLotto.ToolTipText = "Firma digitalmente il lotto";
            this.btnFirmaLotto.UseCompatibleTextRendering = true;
            this.btnFirmaLotto.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnFirmaLotto.Click += new System.EventHandler(this.btnFirmaLotto_Click);
            // 
            // btPreparaMasterizzazione
            // 
            this.btPreparaMasterizzazione.BorderHighlightColor = Color.White;
            this.btPreparaMasterizzazione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btPreparaMasterizzazione.Image = null;
            this.btPreparaMasterizzazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btPreparaMasterizzazione.Name = "btPreparaMasterizzazione";
            this.btPreparaMasterizzazione.Text = "Prepara masterizzazione";
            this.btPreparaMasterizzazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btPreparaMasterizzazione.ToolTipText = "Prepara masterizzazione";
            this.btPreparaMasterizzazione.UseCompatibleTextRendering = true;
            this.btPreparaMasterizzazione.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btPreparaMasterizzazione.Click += new System.EventHandler(this.btPreparaMasterizzazione_Click);
            // 
            // btnSpezzaLotto
            // 
            this.btnSpezzaLotto.BorderHighlightColor = Color.White;
            this.btnSpezzaLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSpezzaLotto.Image = null;
            this.btnSpezzaLotto.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpezzaLotto.Name = "btnSpezzaLotto";
            this.btnSpezzaLotto.Text = "Spezza il lotto";
            this.btnSpezzaLotto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSpezzaLotto.ToolTipText = "Spezza il lotto";
            this.btnSpezzaLotto.UseCompatibleTextRendering = true;
            this.btnSpezzaLotto.Click += new System.EventHandler(this.btnSpezzaLotto_Click);
            // 
            // btnInviaDocumentiDocEasy
            // 
            this.btnInviaDocumentiDocEasy.BorderHighlightColor = Color.White;
            this.btnInviaDocumentiDocEasy.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInviaDocumentiDocEasy.Image = null;
            this.btnInviaDocumentiDocEasy.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInviaDocumentiDocEasy.Name = "btnInviaDocumentiDocEasy";
            this.btnInviaDocumentiDocEasy.Text = "Invia i documenti a Doceasy";
            this.btnInviaDocumentiDocEasy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnInviaDocumentiDocEasy.ToolTipText = "Invia i documenti a Doceasy";
            this.btnInviaDocumentiDocEasy.UseCompatibleTextRendering = true;
            this.btnInviaDocumentiDocEasy.Click += new System.EventHandler(this.btnInviaDocumentiDocEasy_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = Color.White;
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
            // radStatusStrip1
            // 
            this.radStatusStrip1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.prBarElaborazione,
            this.BtnCancelProcess});
            this.radStatusStrip1.Location = new System.Drawing.Point(0, 537);
            this.radStatusStrip1.Name = "radStatusStrip1";
            this.radStatusStrip1.Size = new System.Drawing.Size(792, 30);
            this.radStatusStrip1.TabIndex = 5;
            // 
            // prBarElaborazione
            // 
            this.prBarElaborazione.AccessibleName = "0";
            this.prBarElaborazione.Alignment = System.Drawing.ContentAlignment.TopLeft;
            this.prBarElaborazione.AutoSize = true;
            this.prBarElaborazione.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.prBarElaborazione.BackColor = Color.Empty;
            this.prBarElaborazione.Name = "prBarElaborazione";
            this.prBarElaborazione.SeparatorColor1 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorGradientAngle = 0;
            this.prBarElaborazione.SeparatorGradientPercentage1 = 0.4F;
            this.prBarElaborazione.SeparatorGradientPercentage2 = 0.6F;
            this.prBarElaborazione.SeparatorNumberOfColors = 2;
            this.radStatusStrip1.SetSpring(this.prBarElaborazione, false);
            this.prBarElaborazione.StepWidth = 14;
            this.prBarElaborazione.SweepAngle = 90;
            this.prBarElaborazione.Text = "Stato: terminato";
            // 
            // BtnCancelProcess
            // 
            this.BtnCancelProcess.AccessibleName = "&Annulla";
            this.BtnCancelProcess.AutoSize = false;
            this.BtnCancelProcess.Bounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.BtnCancelProcess.Name = "BtnCancelProcess";
            this.BtnCancelProcess.ShowBorder = false;
            this.radStatusStrip1.SetSpring(this.BtnCancelProcess, false);
            this.BtnCancelProcess.Text = "Annulla";
            this.BtnCancelProcess.Click += new System.EventHandler(this.BtnCancelProcess_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnViewDoc,
            this.radMenuSeparatorItem5,
            this.btnApriLotto,
            this.btnChiudiLotto,
            this.btnSpezzaLotto,
            this.radMenuSeparatorItem2,
            this.btnRiepilogaAnalisiDocumenti,
            this.radMenuSeparatorItem3,
            this.btnInviaDocumentiDocEasy,
            this.btnInviaDocumentiArancia,
            this.btnInviaDocumentiFenberia,
            this.btnAggiornaStatoFenberia,
            this.btnAggiornaStatoArancia,
            this.btnExportPdVZipArancia,
            this.radMenuSeparatorItem4,
            this.btnPdA,
            this.btnVisualizzaIPdV,
            this.btnVisualizzaRicevute,
            this.btnViewIControlloPeriodico,
            this.btnVerificaIntegritaperiodica,
            this.radMenuSeparatorItem6,
            this.btnExportPdVZip,
            this.radMenuSeparatorItem7,
            this.btnFirmaLotto,
            this.btPreparaMasterizzazione,
            this.radMenuSeparatorItem1,
                        this.btnFileNotificheAgg});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            this.btnStrumenti.UseCompatibleTextRendering = true;
            // 
            // radMenuSeparatorItem5
            // 
            this.radMenuSeparatorItem5.Name = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.Text = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnRiepilogaAnalisiDocumenti
            // 
            this.btnRiepilogaAnalisiDocumenti.BorderHighlightColor = Color.White;
            this.btnRiepilogaAnalisiDocumenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRiepilogaAnalisiDocumenti.Image = null;
            this.btnRiepilogaAnalisiDocumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRiepilogaAnalisiDocumenti.Name = "btnRiepilogaAnalisiDocumenti";
            this.btnRiepilogaAnalisiDocumenti.Text = "Riepilogo analisi sui documenti";
            this.btnRiepilogaAnalisiDocumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnRiepilogaAnalisiDocumenti.ToolTipText = "Riepilogo analisi sui documenti";
            this.btnRiepilogaAnalisiDocumenti.UseCompatibleTextRendering = true;
            this.btnRiepilogaAnalisiDocumenti.Click += new System.EventHandler(this.btnRiepilogaAnalisiDocumenti_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnInviaDocumentiArancia
            // 
            this.btnInviaDocumentiArancia.BorderHighlightColor = Color.White;
            this.btnInviaDocumentiArancia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInviaDocumentiArancia.Image = null;
            this.btnInviaDocumentiArancia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInviaDocumentiArancia.Name = "btnInviaDocumentiArancia";
            this.btnInviaDocumentiArancia.Text = "Invia i documenti ad Arancia";
            this.btnInviaDocumentiArancia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnInviaDocumentiArancia.ToolTipText = "Invia i documenti ad Arancia";
            this.btnInviaDocumentiArancia.UseCompatibleTextRendering = true;
            this.btnInviaDocumentiArancia.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnInviaDocumentiArancia.Click += new System.EventHandler(this.btnInviaDocumentiArancia_Click);
            // 
            // btnInviaDocumentiFenberia
            // 
            this.btnInviaDocumentiFenberia.BorderHighlightColor = Color.White;
            this.btnInviaDocumentiFenberia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInviaDocumentiFenberia.Image = null;
            this.btnInviaDocumentiFenberia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInviaDocumentiFenberia.Name = "btnInviaDocumentiFenberia";
            this.btnInviaDocumentiFenberia.Text = "Invia i documenti a Fenberia";
            this.btnInviaDocumentiFenberia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnInviaDocumentiFenberia.ToolTipText = "Invia i documenti a Fenberia";
            this.btnInviaDocumentiFenberia.UseCompatibleTextRendering = true;
            this.btnInviaDocumentiFenberia.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnInviaDocumentiFenberia.Click += new System.EventHandler(this.btnInviaDocumentiFenberia_Click);
            // 
            // btnAggiornaStatoFenberia
            // 
            this.btnAggiornaStatoFenberia.BorderHighlightColor = Color.White;
            this.btnAggiornaStatoFenberia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiornaStatoFenberia.Image = null;
            this.btnAggiornaStatoFenberia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiornaStatoFenberia.Name = "btnAggiornaStatoFenberia";
            this.btnAggiornaStatoFenberia.Text = "Aggiorna stato documento Fenberia";
            this.btnAggiornaStatoFenberia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAggiornaStatoFenberia.ToolTipText = "Aggiorna stato documento Fenberia";
            this.btnAggiornaStatoFenberia.UseCompatibleTextRendering = true;
            this.btnAggiornaStatoFenberia.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnAggiornaStatoFenberia.Click += new System.EventHandler(this.btnAggiornaStatoFenberia_Click);
            // 
            // btnAggiornaStatoArancia
            // 
            this.btnAggiornaStatoArancia.BorderHighlightColor = Color.White;
            this.btnAggiornaStatoArancia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiornaStatoArancia.Image = null;
            this.btnAggiornaStatoArancia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiornaStatoArancia.Name = "btnAggiornaStatoArancia";
            this.btnAggiornaStatoArancia.Text = "Aggiorna stato documento Arancia";
            this.btnAggiornaStatoArancia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAggiornaStatoArancia.ToolTipText = "Aggiorna stato documento Arancia";
            this.btnAggiornaStatoArancia.UseCompatibleTextRendering = true;
            this.btnAggiornaStatoArancia.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnAggiornaStatoArancia.Click += new System.EventHandler(this.btnAggiornaStatoArancia_Click);
            // 
            // btnExportPdVZipArancia
            // 
            this.btnExportPdVZipArancia.BorderHighlightColor = Color.White;
            this.btnExportPdVZipArancia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnExportPdVZipArancia.Image = null;
            this.btnExportPdVZipArancia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnExportPdVZipArancia.Name = "btnExportPdVZipArancia";
            this.btnExportPdVZipArancia.Text = "Invia file zip ad Arancia";
            this.btnExportPdVZipArancia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnExportPdVZipArancia.ToolTipText = "Invia file zip ad Arancia";
            this.btnExportPdVZipArancia.UseCompatibleTextRendering = true;
            this.btnExportPdVZipArancia.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnExportPdVZipArancia.Click += new System.EventHandler(this.btnExportPdVZipArancia_Click);
            // 
            // radMenuSeparatorItem4
            // 
            this.radMenuSeparatorItem4.Name = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.Text = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnPdA
            // 
            this.btnPdA.BorderHighlightColor = Color.White;
            this.btnPdA.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPdA.Name = "btnPdA";
            this.btnPdA.Text = "Pacchetto di Archiviazione (PdA)";
            this.btnPdA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnPdA.ToolTipText = "Pacchetto di Archiviazione (PdA)";
            this.btnPdA.UseCompatibleTextRendering = true;
            this.btnPdA.Click += new System.EventHandler(this.btnPdA_Click);
            // 
            // btnVisualizzaIPdV
            // 
            this.btnVisualizzaIPdV.AutoSize = true;
            this.btnVisualizzaIPdV.BorderHighlightColor = Color.White;
            this.btnVisualizzaIPdV.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVisualizzaIPdV.Image = null;
            this.btnVisualizzaIPdV.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaIPdV.Name = "btnVisualizzaIPdV";
            this.btnVisualizzaIPdV.Text = "Visualizza il Pacchetto di Versamento (PdV)";
            this.btnVisualizzaIPdV.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaIPdV.ToolTipText = "Visualizza il Pacchetto di Versamento (PdV)";
            this.btnVisualizzaIPdV.UseCompatibleTextRendering = true;
            this.btnVisualizzaIPdV.Click += new System.EventHandler(this.btnVisualizzaIPdV_Click);
            // 
            // btnVisualizzaRicevute
            // 
            this.btnVisualizzaRicevute.BorderHighlightColor = Color.White;
            this.btnVisualizzaRicevute.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaRicevute.Name = "btnVisualizzaRicevute";
            this.btnVisualizzaRicevute.Text = "Visualizza ricevute";
            this.btnVisualizzaRicevute.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaRicevute.ToolTipText = "Visualizza ricevute";
            this.btnVisualizzaRicevute.UseCompatibleTextRendering = true;
            this.btnVisualizzaRicevute.Click += new System.EventHandler(this.btnVisualizzaRicevute_Click);
            // 
            // btnViewIControlloPeriodico
            // 
            this.btnViewIControlloPeriodico.AutoSize = true;
            this.btnViewIControlloPeriodico.BorderHighlightColor = Color.White;
            this.btnViewIControlloPeriodico.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnViewIControlloPeriodico.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentBounds;
            this.btnViewIControlloPeriodico.Image = null;
            this.btnViewIControlloPeriodico.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnViewIControlloPeriodico.Name = "btnViewIControlloPeriodico";
            this.btnViewIControlloPeriodico.StretchHorizontally = true;
            this.btnViewIControlloPeriodico.StretchVertically = true;
            this.btnViewIControlloPeriodico.Text = "Visualizza indici controllo periodico";
            this.btnViewIControlloPeriodico.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnViewIControlloPeriodico.ToolTipText = "Visualizza indici controllo periodico";
            this.btnViewIControlloPeriodico.UseCompatibleTextRendering = true;
            this.btnViewIControlloPeriodico.Click += new System.EventHandler(this.btnViewIControlloPeriodico_Click);
            // 
            // btnVerificaIntegritaperiodica
            // 
            this.btnVerificaIntegritaperiodica.BorderHighlightColor = Color.White;
            this.btnVerificaIntegritaperiodica.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVerificaIntegritaperiodica.Image = null;
            this.btnVerificaIntegritaperiodica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVerificaIntegritaperiodica.Name = "btnVerificaIntegritaperiodica";
            this.btnVerificaIntegritaperiodica.Text = "Verifica integrità pacchetto";
            this.btnVerificaIntegritaperiodica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVerificaIntegritaperiodica.ToolTipText = "Verifica integrità pacchetto";
            this.btnVerificaIntegritaperiodica.UseCompatibleTextRendering = true;
            this.btnVerificaIntegritaperiodica.Click += new System.EventHandler(this.btnVerificaIntegritaperiodica_Click);
            // 
            // radMenuSeparatorItem6
            // 
            this.radMenuSeparatorItem6.Name = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.Text = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnExportPdVZip
            // 
            this.btnExportPdVZip.BorderHighlightColor = Color.White;
            this.btnExportPdVZip.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnExportPdVZip.Image = null;
            this.btnExportPdVZip.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnExportPdVZip.Name = "btnExportPdVZip";
            this.btnExportPdVZip.Text = "Esporta PdV in formato zip";
            this.btnExportPdVZip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnExportPdVZip.ToolTipText = "Esporta PdV in formato zip";
            this.btnExportPdVZip.UseCompatibleTextRendering = true;
            this.btnExportPdVZip.Click += new System.EventHandler(this.btnExportPdVZip_Click);
            // 
            // radMenuSeparatorItem7
            // 
            this.radMenuSeparatorItem7.Name = "radMenuSeparatorItem7";
            this.radMenuSeparatorItem7.Text = "radMenuSeparatorItem7";
            this.radMenuSeparatorItem7.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // ddlStatoArancia
            // 
            this.ddlStatoArancia.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStatoArancia.Location = new System.Drawing.Point(229, 333);
            this.ddlStatoArancia.Name = "ddlStatoArancia";
            this.ddlStatoArancia.Size = new System.Drawing.Size(120, 23);
            this.ddlStatoArancia.TabIndex = 268;
            this.ddlStatoArancia.Visible = false;
            // 
            // ddlOperatoreStatoArancia
            // 
            this.ddlOperatoreStatoArancia.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreStatoArancia.Location = new System.Drawing.Point(143, 333);
            this.ddlOperatoreStatoArancia.Name = "ddlOperatoreStatoArancia";
            this.ddlOperatoreStatoArancia.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreStatoArancia.TabIndex = 267;
            this.ddlOperatoreStatoArancia.Visible = false;
            // 
            // lblstatoArancia
            // 
            this.lblstatoArancia.Location = new System.Drawing.Point(12, 337);
            this.lblstatoArancia.Name = "lblstatoArancia";
            this.lblstatoArancia.Size = new System.Drawing.Size(79, 19);
            this.lblstatoArancia.TabIndex = 287;
            this.lblstatoArancia.Text = "Stato Arancia";
            this.lblstatoArancia.Visible = false;
            // 
            // ddlOperatoreStatoConservazione
            // 
            this.ddlOperatoreStatoConservazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreStatoConservazione.Location = new System.Drawing.Point(143, 159);
            this.ddlOperatoreStatoConservazione.Name = "ddlOperatoreStatoConservazione";
            this.ddlOperatoreStatoConservazione.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreStatoConservazione.TabIndex = 255;
            // 
            // ddlStatoConservazione
            // 
            this.ddlStatoConservazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStatoConservazione.Location = new System.Drawing.Point(229, 159);
            this.ddlStatoConservazione.Name = "ddlStatoConservazione";
            this.ddlStatoConservazione.Size = new System.Drawing.Size(120, 23);
            this.ddlStatoConservazione.TabIndex = 266;
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(12, 163);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(109, 19);
            this.radLabel11.TabIndex = 284;
            this.radLabel11.Text = "Stato archiviazione";
            // 
            // ddlOperatoreAnnoImp
            // 
            this.ddlOperatoreAnnoImp.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreAnnoImp.Location = new System.Drawing.Point(143, 275);
            this.ddlOperatoreAnnoImp.Name = "ddlOperatoreAnnoImp";
            this.ddlOperatoreAnnoImp.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreAnnoImp.TabIndex = 288;
            this.ddlOperatoreAnnoImp.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreAnnoImp_SelectedIndexChanged);
            // 
            // ddlOperatoreDitta
            // 
            this.ddlOperatoreDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreDitta.Location = new System.Drawing.Point(143, 304);
            this.ddlOperatoreDitta.Name = "ddlOperatoreDitta";
            this.ddlOperatoreDitta.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreDitta.TabIndex = 281;
            // 
            // ddlDitta
            // 
            this.ddlDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDitta.Location = new System.Drawing.Point(229, 304);
            this.ddlDitta.Name = "ddlDitta";
            this.ddlDitta.Size = new System.Drawing.Size(120, 23);
            this.ddlDitta.TabIndex = 282;
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 308);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(125, 19);
            this.radLabel10.TabIndex = 278;
            this.radLabel10.Text = "Ditta Imp. Informatica";
            // 
            // ddlOperatoreClasse
            // 
            this.ddlOperatoreClasse.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreClasse.Location = new System.Drawing.Point(143, 130);
            this.ddlOperatoreClasse.Name = "ddlOperatoreClasse";
            this.ddlOperatoreClasse.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreClasse.TabIndex = 253;
            // 
            // ddlClasse
            // 
            this.ddlClasse.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlClasse.Location = new System.Drawing.Point(229, 130);
            this.ddlClasse.Name = "ddlClasse";
            this.ddlClasse.Size = new System.Drawing.Size(120, 23);
            this.ddlClasse.TabIndex = 254;
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(12, 134);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(44, 19);
            this.radLabel9.TabIndex = 275;
            this.radLabel9.Text = "Classe ";
            // 
            // ddlAnnoA
            // 
            this.ddlAnnoA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlAnnoA.Location = new System.Drawing.Point(375, 275);
            this.ddlAnnoA.Name = "ddlAnnoA";
            this.ddlAnnoA.Size = new System.Drawing.Size(100, 23);
            this.ddlAnnoA.TabIndex = 280;
            // 
            // ddlAnno
            // 
            this.ddlAnno.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlAnno.Location = new System.Drawing.Point(229, 275);
            this.ddlAnno.Name = "ddlAnno";
            this.ddlAnno.Size = new System.Drawing.Size(120, 23);
            this.ddlAnno.TabIndex = 279;
            // 
            // txtAnnoAlabel
            // 
            this.txtAnnoAlabel.Location = new System.Drawing.Point(355, 279);
            this.txtAnnoAlabel.Name = "txtAnnoAlabel";
            this.txtAnnoAlabel.Size = new System.Drawing.Size(14, 19);
            this.txtAnnoAlabel.TabIndex = 272;
            this.txtAnnoAlabel.Text = "A";
            this.txtAnnoAlabel.Visible = false;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(12, 280);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(36, 19);
            this.radLabel5.TabIndex = 271;
            this.radLabel5.Text = "Anno";
            // 
            // ddlOperatoreTipoDocumento
            // 
            this.ddlOperatoreTipoDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreTipoDocumento.Location = new System.Drawing.Point(143, 101);
            this.ddlOperatoreTipoDocumento.Name = "ddlOperatoreTipoDocumento";
            this.ddlOperatoreTipoDocumento.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreTipoDocumento.TabIndex = 251;
            // 
            // ddlOperatoreStatoDoceasy
            // 
            this.ddlOperatoreStatoDoceasy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreStatoDoceasy.Location = new System.Drawing.Point(143, 72);
            this.ddlOperatoreStatoDoceasy.Name = "ddlOperatoreStatoDoceasy";
            this.ddlOperatoreStatoDoceasy.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreStatoDoceasy.TabIndex = 249;
            // 
            // ddlOperatoreStato
            // 
            this.ddlOperatoreStato.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreStato.Location = new System.Drawing.Point(143, 43);
            this.ddlOperatoreStato.Name = "ddlOperatoreStato";
            this.ddlOperatoreStato.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreStato.TabIndex = 247;
            // 
            // ddlTipoDocumento
            // 
            this.ddlTipoDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipoDocumento.Location = new System.Drawing.Point(229, 101);
            this.ddlTipoDocumento.Name = "ddlTipoDocumento";
            this.ddlTipoDocumento.Size = new System.Drawing.Size(120, 23);
            this.ddlTipoDocumento.TabIndex = 252;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(12, 106);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(97, 19);
            this.radLabel8.TabIndex = 266;
            this.radLabel8.Text = "Tipo documento";
            // 
            // dtDataFirmaA
            // 
            this.dtDataFirmaA.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataFirmaA.CustomFormat = "dd/MM/yyyy";
            this.dtDataFirmaA.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataFirmaA.Location = new System.Drawing.Point(375, 246);
            this.dtDataFirmaA.Name = "dtDataFirmaA";
            this.dtDataFirmaA.Size = new System.Drawing.Size(100, 23);
            this.dtDataFirmaA.TabIndex = 277;
            this.dtDataFirmaA.TabStop = false;
            this.dtDataFirmaA.Text = "31/07/2020";
            this.dtDataFirmaA.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 866);
            this.dtDataFirmaA.Visible = false;
            // 
            // dtDataFirmaDa
            // 
            this.dtDataFirmaDa.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataFirmaDa.CustomFormat = "dd/MM/yyyy";
            this.dtDataFirmaDa.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataFirmaDa.Location = new System.Drawing.Point(229, 246);
            this.dtDataFirmaDa.Name = "dtDataFirmaDa";
            this.dtDataFirmaDa.Size = new System.Drawing.Size(120, 23);
            this.dtDataFirmaDa.TabIndex = 276;
            this.dtDataFirmaDa.TabStop = false;
            this.dtDataFirmaDa.Text = "31/07/2020";
            this.dtDataFirmaDa.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 871);
            // 
            // txtDataFirmaA
            // 
            this.txtDataFirmaA.Location = new System.Drawing.Point(355, 250);
            this.txtDataFirmaA.Name = "txtDataFirmaA";
            this.txtDataFirmaA.Size = new System.Drawing.Size(14, 19);
            this.txtDataFirmaA.TabIndex = 263;
            this.txtDataFirmaA.Text = "A";
            this.txtDataFirmaA.Visible = false;
            // 
            // ddlOperatoreDataFirma
            // 
            this.ddlOperatoreDataFirma.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreDataFirma.Location = new System.Drawing.Point(143, 246);
            this.ddlOperatoreDataFirma.Name = "ddlOperatoreDataFirma";
            this.ddlOperatoreDataFirma.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreDataFirma.TabIndex = 275;
            this.ddlOperatoreDataFirma.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDataFirma_SelectedIndexChanged);
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(12, 253);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(63, 19);
            this.radLabel7.TabIndex = 261;
            this.radLabel7.Text = "Data firma";
            // 
            // dtDataChiusuraA
            // 
            this.dtDataChiusuraA.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataChiusuraA.CustomFormat = "dd/MM/yyyy";
            this.dtDataChiusuraA.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataChiusuraA.Location = new System.Drawing.Point(375, 217);
            this.dtDataChiusuraA.Name = "dtDataChiusuraA";
            this.dtDataChiusuraA.Size = new System.Drawing.Size(100, 23);
            this.dtDataChiusuraA.TabIndex = 274;
            this.dtDataChiusuraA.TabStop = false;
            this.dtDataChiusuraA.Text = "31/07/2020";
            this.dtDataChiusuraA.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 880);
            this.dtDataChiusuraA.Visible = false;
            // 
            // dtDataChiusuraDa
            // 
            this.dtDataChiusuraDa.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataChiusuraDa.CustomFormat = "dd/MM/yyyy";
            this.dtDataChiusuraDa.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataChiusuraDa.Location = new System.Drawing.Point(229, 217);
            this.dtDataChiusuraDa.Name = "dtDataChiusuraDa";
            this.dtDataChiusuraDa.Size = new System.Drawing.Size(120, 23);
            this.dtDataChiusuraDa.TabIndex = 273;
            this.dtDataChiusuraDa.TabStop = false;
            this.dtDataChiusuraDa.Text = "31/07/2020";
            this.dtDataChiusuraDa.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 897);
            // 
            // txtDataChiusuraA
            // 
            this.txtDataChiusuraA.Location = new System.Drawing.Point(355, 221);
            this.txtDataChiusuraA.Name = "txtDataChiusuraA";
            this.txtDataChiusuraA.Size = new System.Drawing.Size(14, 19);
            this.txtDataChiusuraA.TabIndex = 258;
            this.txtDataChiusuraA.Text = "A";
            this.txtDataChiusuraA.Visible = false;
            // 
            // ddlOperatoreDatatChiusura
            // 
            this.ddlOperatoreDatatChiusura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreDatatChiusura.Location = new System.Drawing.Point(143, 217);
            this.ddlOperatoreDatatChiusura.Name = "ddlOperatoreDatatChiusura";
            this.ddlOperatoreDatatChiusura.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreDatatChiusura.TabIndex = 272;
            this.ddlOperatoreDatatChiusura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDatatChiusura_SelectedIndexChanged);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 221);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(81, 19);
            this.radLabel6.TabIndex = 256;
            this.radLabel6.Text = "Data chiusura";
            // 
            // dtDataCreazionaA
            // 
            this.dtDataCreazionaA.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataCreazionaA.CustomFormat = "dd/MM/yyyy";
            this.dtDataCreazionaA.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataCreazionaA.Location = new System.Drawing.Point(375, 188);
            this.dtDataCreazionaA.Name = "dtDataCreazionaA";
            this.dtDataCreazionaA.Size = new System.Drawing.Size(100, 23);
            this.dtDataCreazionaA.TabIndex = 271;
            this.dtDataCreazionaA.TabStop = false;
            this.dtDataCreazionaA.Text = "31/07/2020";
            this.dtDataCreazionaA.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 907);
            this.dtDataCreazionaA.Visible = false;
            // 
            // dtDataCreazioneDa
            // 
            this.dtDataCreazioneDa.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataCreazioneDa.CustomFormat = "dd/MM/yyyy";
            this.dtDataCreazioneDa.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataCreazioneDa.Location = new System.Drawing.Point(229, 188);
            this.dtDataCreazioneDa.Name = "dtDataCreazioneDa";
            this.dtDataCreazioneDa.Size = new System.Drawing.Size(120, 23);
            this.dtDataCreazioneDa.TabIndex = 270;
            this.dtDataCreazioneDa.TabStop = false;
            this.dtDataCreazioneDa.Text = "31/07/2020";
            this.dtDataCreazioneDa.Value = new System.DateTime(2020, 7, 31, 14, 8, 58, 912);
            // 
            // txtDataCreazioneA
            // 
            this.txtDataCreazioneA.Location = new System.Drawing.Point(355, 192);
            this.txtDataCreazioneA.Name = "txtDataCreazioneA";
            this.txtDataCreazioneA.Size = new System.Drawing.Size(14, 19);
            this.txtDataCreazioneA.TabIndex = 253;
            this.txtDataCreazioneA.Text = "A";
            this.txtDataCreazioneA.Visible = false;
            // 
            // ddlOperatoreDatatCreazione
            // 
            this.ddlOperatoreDatatCreazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreDatatCreazione.Location = new System.Drawing.Point(143, 188);
            this.ddlOperatoreDatatCreazione.Name = "ddlOperatoreDatatCreazione";
            this.ddlOperatoreDatatCreazione.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreDatatCreazione.TabIndex = 269;
            this.ddlOperatoreDatatCreazione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDatatCreazione_SelectedIndexChanged);
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 192);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(87, 19);
            this.radLabel4.TabIndex = 251;
            this.radLabel4.Text = "Data creazione";
            // 
            // ddlStatoDoceasy
            // 
            this.ddlStatoDoceasy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStatoDoceasy.Location = new System.Drawing.Point(229, 72);
            this.ddlStatoDoceasy.Name = "ddlStatoDoceasy";
            this.ddlStatoDoceasy.Size = new System.Drawing.Size(120, 23);
            this.ddlStatoDoceasy.TabIndex = 250;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 76);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(84, 19);
            this.radLabel3.TabIndex = 249;
            this.radLabel3.Text = "Stato DocEasy";
            // 
            // ddlStato
            // 
            this.ddlStato.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStato.Location = new System.Drawing.Point(229, 43);
            this.ddlStato.Name = "ddlStato";
            this.ddlStato.Size = new System.Drawing.Size(120, 23);
            this.ddlStato.TabIndex = 248;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 47);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(35, 19);
            this.radLabel2.TabIndex = 247;
            this.radLabel2.Text = "Stato";
            // 
            // txtCodice
            // 
            this.txtCodice.Location = new System.Drawing.Point(229, 14);
            this.txtCodice.Name = "txtCodice";
            this.txtCodice.Size = new System.Drawing.Size(120, 23);
            this.txtCodice.TabIndex = 246;
            this.txtCodice.TabStop = false;
            // 
            // ddlOperatoreCodici
            // 
            this.ddlOperatoreCodici.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreCodici.Location = new System.Drawing.Point(143, 14);
            this.ddlOperatoreCodici.Name = "ddlOperatoreCodici";
            this.ddlOperatoreCodici.Size = new System.Drawing.Size(80, 23);
            this.ddlOperatoreCodici.TabIndex = 245;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 18);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(104, 19);
            this.radLabel1.TabIndex = 244;
            this.radLabel1.Text = "Codice descrittivo";
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem1.Enabled = false;
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "";
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem2.Enabled = false;
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "";
            // 
            // commandBarSeparator1
            // 
            this.commandBarSeparator1.AccessibleName = "commandBarSeparator1";
            this.commandBarSeparator1.DisplayName = null;
            this.commandBarSeparator1.Name = "commandBarSeparator1";
            this.commandBarSeparator1.VisibleInOverflowMenu = false;
            // 
            // BtnAnnulla
            // 
            
            this.BtnAnnulla.Name = "BtnAnnulla";
            this.BtnAnnulla.Text = "Annulla";
            // 
            // radPanel1
            // 
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(200, 100);
            this.radPanel1.TabIndex = 0;
            // 
            // pnlFiltri
            // 
            this.pnlFiltri.AutoScroll = true;
            this.pnlFiltri.Controls.Add(this.ddlStatoArancia);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreStatoArancia);
            this.pnlFiltri.Controls.Add(this.lblstatoArancia);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreStatoConservazione);
            this.pnlFiltri.Controls.Add(this.ddlStatoConservazione);
            this.pnlFiltri.Controls.Add(this.radLabel11);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreAnnoImp);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreDitta);
            this.pnlFiltri.Controls.Add(this.ddlDitta);
            this.pnlFiltri.Controls.Add(this.radLabel10);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreClasse);
            this.pnlFiltri.Controls.Add(this.ddlClasse);
            this.pnlFiltri.Controls.Add(this.radLabel9);
            this.pnlFiltri.Controls.Add(this.ddlAnnoA);
            this.pnlFiltri.Controls.Add(this.ddlAnno);
            this.pnlFiltri.Controls.Add(this.txtAnnoAlabel);
            this.pnlFiltri.Controls.Add(this.radLabel5);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreTipoDocumento);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreStatoDoceasy);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreStato);
            this.pnlFiltri.Controls.Add(this.ddlTipoDocumento);
            this.pnlFiltri.Controls.Add(this.radLabel8);
            this.pnlFiltri.Controls.Add(this.dtDataFirmaA);
            this.pnlFiltri.Controls.Add(this.dtDataFirmaDa);
            this.pnlFiltri.Controls.Add(this.txtDataFirmaA);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreDataFirma);
            this.pnlFiltri.Controls.Add(this.radLabel7);
            this.pnlFiltri.Controls.Add(this.dtDataChiusuraA);
            this.pnlFiltri.Controls.Add(this.dtDataChiusuraDa);
            this.pnlFiltri.Controls.Add(this.txtDataChiusuraA);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreDatatChiusura);
            this.pnlFiltri.Controls.Add(this.radLabel6);
            this.pnlFiltri.Controls.Add(this.dtDataCreazionaA);
            this.pnlFiltri.Controls.Add(this.dtDataCreazioneDa);
            this.pnlFiltri.Controls.Add(this.txtDataCreazioneA);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreDatatCreazione);
            this.pnlFiltri.Controls.Add(this.radLabel4);
            this.pnlFiltri.Controls.Add(this.ddlStatoDoceasy);
            this.pnlFiltri.Controls.Add(this.radLabel3);
            this.pnlFiltri.Controls.Add(this.ddlStato);
            this.pnlFiltri.Controls.Add(this.radLabel2);
            this.pnlFiltri.Controls.Add(this.txtCodice);
            this.pnlFiltri.Controls.Add(this.ddlOperatoreCodici);
            this.pnlFiltri.Controls.Add(this.radLabel1);
            this.pnlFiltri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlFiltri.Location = new System.Drawing.Point(0, 0);
            this.pnlFiltri.Name = "pnlFiltri";
            this.pnlFiltri.Size = new System.Drawing.Size(485, 409);
            this.pnlFiltri.TabIndex = 1;
            // 
            // radDock1
            // 
            this.radDock1.ActiveWindow = this.documentWindow1;
            this.radDock1.Controls.Add(this.radSplitContainer2);
            this.radDock1.Controls.Add(this.toolTabStrip4);
            this.radDock1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radDock1.IsCleanUpTarget = true;
            this.radDock1.Location = new System.Drawing.Point(0, 53);
            this.radDock1.MainDocumentContainer = this.documentContainer1;
            this.radDock1.Name = "radDock1";
            this.radDock1.Padding = new System.Windows.Forms.Padding(0);
            this.radDock1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radDock1.Size = new System.Drawing.Size(792, 484);
            this.radDock1.SplitterWidth = 8;
            this.radDock1.TabIndex = 6;
            this.radDock1.TabStop = false;
            // 
            // documentWindow1
            // 
            this.documentWindow1.Controls.Add(this.grdLottiGestione);
            this.documentWindow1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,
            ((byte)(0)));
            this.documentWindow1.Location = new System.Drawing.Point(4, 4);
            this.documentWindow1.Name = "documentWindow1";
            this.documentWindow1.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument;
            this.documentWindow1.Size = new System.Drawing.Size(283, 305);
            this.documentWindow1.Text = "documentWindow1";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.documentContainer1);
            this.radSplitContainer2.Controls.Add(this.toolTabStrip2);
            this.radSplitContainer2.IsCleanUpTarget = true;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(291, 484);
            this.radSplitContainer2.SizeInfo.AbsoluteSize = new System.Drawing.Size(493, 200);
            this.radSplitContainer2.SizeInfo.SplitterCorrection = new System.Drawing.Size(293, 0);
            this.radSplitContainer2.SplitterWidth = 8;
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            // 
            // documentContainer1
            // 
            this.documentContainer1.Controls.Add(this.documentTabStrip1);
            this.documentContainer1.Name = "documentContainer1";
            this.documentContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.documentContainer1.Padding = new System.Windows.Forms.Padding(0);
            this.documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(291, 200);
            this.documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.documentContainer1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-293, 0);
            this.documentContainer1.SplitterWidth = 8;
            // 
            // documentTabStrip1
            // 
            this.documentTabStrip1.CanUpdateChildIndex = true;
            this.documentTabStrip1.Controls.Add(this.documentWindow1);
            this.documentTabStrip1.Location = new System.Drawing.Point(0, 0);
            this.documentTabStrip1.Name = "documentTabStrip1";
            this.documentTabStrip1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentTabStrip1.SelectedIndex = 0;
            this.documentTabStrip1.Size = new System.Drawing.Size(291, 313);
            this.documentTabStrip1.TabIndex = 0;
            this.documentTabStrip1.TabStop = false;
            this.documentTabStrip1.TabStripVisible = false;
            // 
            // toolTabStrip2
            // 
            this.toolTabStrip2.CanUpdateChildIndex = true;
            this.toolTabStrip2.Controls.Add(this.twLog);
            this.toolTabStrip2.Location = new System.Drawing.Point(0, 321);
            this.toolTabStrip2.Name = "toolTabStrip2";
            this.toolTabStrip2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.toolTabStrip2.SelectedIndex = 0;
            this.toolTabStrip2.Size = new System.Drawing.Size(291, 163);
            this.toolTabStrip2.TabIndex = 3;
            this.toolTabStrip2.TabStop = false;
            this.toolTabStrip2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 163);
            this.toolTabStrip2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -37);
            // 
            // twLog
            // 
            this.twLog.Caption = null;
            this.twLog.Controls.Add(this.TxtLogging);
            this.twLog.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,
            ((byte)(0)));
            this.twLog.Location = new System.Drawing.Point(4, 35);
            this.twLog.Name = "twLog";
            this.twLog.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked;
            this.twLog.Size = new System.Drawing.Size(283, 124);
            this.twLog.Text = "Log";
            this.twLog.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.SystemMenu;
            // 
            // TxtLogging
            // 
            this.TxtLogging.AutoScroll = true;
            this.TxtLogging.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TxtLogging.Location = new System.Drawing.Point(0, 0);
            this.TxtLogging.Multiline = true;
            this.TxtLogging.Name = "TxtLogging";
            this.TxtLogging.ReadOnly = true;
            this.TxtLogging.RootElement.StretchVertically = true;
            this.TxtLogging.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TxtLogging.Size = new System.Drawing.Size(283, 124);
            this.TxtLogging.TabIndex = 0;
            this.TxtLogging.TabStop = false;
            // 
            // toolTabStrip4
            // 
            this.toolTabStrip4.CanUpdateChildIndex = true;
            this.toolTabStrip4.Controls.Add(this.twFiltri);
            this.toolTabStrip4.Location = new System.Drawing.Point(299, 0);
            this.toolTabStrip4.Name = "toolTabStrip4";
            this.toolTabStrip4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.toolTabStrip4.SelectedIndex = 0;
            this.toolTabStrip4.Size = new System.Drawing.Size(493, 484);
            this.toolTabStrip4.TabIndex = 1;
            this.toolTabStrip4.TabStop = false;
            this.toolTabStrip4.SizeInfo.AbsoluteSize = new System.Drawing.Size(493, 200);
            this.toolTabStrip4.SizeInfo.SplitterCorrection = new System.Drawing.Size(293, 0);
            // 
            // twFiltri
            // 
            this.twFiltri.Caption = null;
            this.twFiltri.Controls.Add(this.pnlFiltri);
            this.twFiltri.Controls.Add(this.radPanel2);
            this.twFiltri.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,
            ((byte)(0)));
            this.twFiltri.Location = new System.Drawing.Point(4, 35);
            this.twFiltri.Name = "twFiltri";
            this.twFiltri.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked;
            this.twFiltri.Size = new System.Drawing.Size(485, 445);
            this.twFiltri.Text = "Filtri";
            this.twFiltri.ToolCaptionButtons = Telerik.WinControls.UI.Docking.ToolStripCaptionButtons.SystemMenu;
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.btnCancel);
            this.radPanel2.Controls.Add(this.lblSeparator);
            this.radPanel2.Controls.Add(this.btnCerca);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.radPanel2.Location = new System.Drawing.Point(0, 409);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Padding = new System.Windows.Forms.Padding(5);
            this.radPanel2.Size = new System.Drawing.Size(485, 36);
            this.radPanel2.TabIndex = 2;
            // 
            // btnCancel
            // 
            this.btnCancel.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnCancel.Location = new System.Drawing.Point(120, 5);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(110, 26);
            this.btnCancel.TabIndex = 284;
            this.btnCancel.Text = "Annulla";
            this.btnCancel.Click += new System.EventHandler(this.btnResetFiltri_Click);
            // 
            // lblSeparator
            // 
            this.lblSeparator.AutoSize = false;
            this.lblSeparator.Dock = System.Windows.Forms.DockStyle.Left;
            this.lblSeparator.Location = new System.Drawing.Point(115, 5);
            this.lblSeparator.Name = "lblSeparator";
            this.lblSeparator.Size = new System.Drawing.Size(5, 26);
            this.lblSeparator.TabIndex = 285;
            this.lblSeparator.Text = "radLabel12";
            // 
            // btnCerca
            // 
            this.btnCerca.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnCerca.Location = new System.Drawing.Point(5, 5);
            this.btnCerca.Name = "btnCerca";
            this.btnCerca.Size = new System.Drawing.Size(110, 26);
            this.btnCerca.TabIndex = 283;
            this.btnCerca.Text = "Cerca";
            this.btnCerca.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnFiltra,
            this.btnFiltraRimuovi,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(792, 53);
            this.radMenu.TabIndex = 3;
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnFileNotificheAgg
            // 
            this.btnFileNotificheAgg.AccessibleDescription = "Aggiorna nomi file notifiche";
            this.btnFileNotificheAgg.AccessibleName = "Aggiorna nomi file notifiche";
            this.btnFileNotificheAgg.Name = "btnFileNotificheAgg";
            this.btnFileNotificheAgg.Text = "Recupera il nome file originale delle Notifiche Sdi";
                        this.btnFileNotificheAgg.Click += new System.EventHandler(this.btnFileNotificaAgg_Click);
            // 
            // frm_lotti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 567);
            this.Controls.Add(this.radDock1);
            this.Controls.Add(this.radStatusStrip1);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_lotti";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Gestione lotti";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_lotti_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_lotti_FormClosed);
            this.Load += new System.EventHandler(this.frm_lotti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoArancia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoArancia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblstatoArancia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoConservazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoConservazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreAnnoImp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreClasse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlClasse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAnnoA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAnno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnnoAlabel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoDoceasy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaDa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataFirmaA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDataFirma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraDa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataChiusuraA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataCreazionaA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataCreazioneDa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataCreazioneA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatCreazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStatoDoceasy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlStato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreCodici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlFiltri)).EndInit();
            this.pnlFiltri.ResumeLayout(false);
            this.pnlFiltri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radDock1)).EndInit();
            this.radDock1.ResumeLayout(false);
            this.documentWindow1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            this.documentContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.documentTabStrip1)).EndInit();
            this.documentTabStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip2)).EndInit();
            this.toolTabStrip2.ResumeLayout(false);
            this.twLog.ResumeLayout(false);
            this.twLog.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtLogging)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.toolTabStrip4)).EndInit();
            this.toolTabStrip4.ResumeLayout(false);
            this.twFiltri.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnCancel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSeparator)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.radMenuItem1.Click += this.btnPdD_Click;
            this.radMenuItem2.Click += this.btnIPdD_Click;
            this.btnCheck = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCheck.Name = "btnCheck";
            this.btnCheck.Text = "Verifica chiusura lotto";
            this.btnStrumenti.Items.Add(this.btnCheck);
            this.btnCheck.Click += this.btnCheck_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
