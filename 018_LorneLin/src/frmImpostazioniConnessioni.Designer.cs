namespace LorneLin
{
    partial class frmImpostazioniConnessioni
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn12 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniConnessioni));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn13 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition3 = new Telerik.WinControls.UI.TableViewDefinition();
            this.wzdIntegrazioneBus = new Telerik.WinControls.UI.RadWizard();
            this.panel2 = new System.Windows.Forms.Panel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.btnNuovo = new Telerik.WinControls.UI.RadButton();
            this.btnIntegrazionidisponibili = new Telerik.WinControls.UI.RadButton();
            this.btnCancella = new Telerik.WinControls.UI.RadButton();
            this.grdDatabase = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.gbGestione = new Telerik.WinControls.UI.RadGroupBox();
            this.chkSBC = new Telerik.WinControls.UI.RadCheckBox();
            this.txtCodice = new Telerik.WinControls.UI.RadTextBox();
            this.txtDescrizione = new Telerik.WinControls.UI.RadTextBox();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.gbMenuFE = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.txtPosizioneMenuFE = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTipoConnesssione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.gbPath = new Telerik.WinControls.UI.RadGroupBox();
            this.lblPathRpt = new Telerik.WinControls.UI.RadLabel();
            this.lblPathAgg = new Telerik.WinControls.UI.RadLabel();
            this.txtPathRpt = new Telerik.WinControls.UI.RadTextBox();
            this.btnFiltraAgg = new Telerik.WinControls.UI.RadButton();
            this.txtPathAgg = new Telerik.WinControls.UI.RadTextBox();
            this.btnFiltraRpt = new Telerik.WinControls.UI.RadButton();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtServer = new Telerik.WinControls.UI.RadTextBox();
            this.ddltipoAutenticazione = new Telerik.WinControls.UI.RadDropDownList();
            this.txtDataBase = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.txtUserName = new Telerik.WinControls.UI.RadTextBox();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.btnTestConnessione = new Telerik.WinControls.UI.RadButton();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCompatibilita = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.lblNonProcedere = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblAnomalie = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblIntegrazioniAttive = new Telerik.WinControls.UI.RadLabel();
            this.btnAttivaintegrazione = new Telerik.WinControls.UI.RadButton();
            this.btnImportConnessioniPersonalizzate = new Telerik.WinControls.UI.RadButton();
            this.panel3 = new System.Windows.Forms.Panel();
            this.radSplitContainer3 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grdElencoIntegrazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.btnViewLog = new Telerik.WinControls.UI.RadButton();
            this.wzdPageImpostazioniconnessione = new Telerik.WinControls.UI.WizardPage();
            this.wzdPageVerificaIntegarazioni = new Telerik.WinControls.UI.WizardPage();
            this.wzpTermina = new Telerik.WinControls.UI.WizardPage();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            ((System.ComponentModel.ISupportInitialize)(this.wzdIntegrazioneBus)).BeginInit();
            this.wzdIntegrazioneBus.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnNuovo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnIntegrazionidisponibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbGestione)).BeginInit();
            this.gbGestione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkSBC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbMenuFE)).BeginInit();
            this.gbMenuFE.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPosizioneMenuFE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoConnesssione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbPath)).BeginInit();
            this.gbPath.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathRpt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathAgg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathRpt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltraAgg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAgg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltraRpt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddltipoAutenticazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUserName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnTestConnessione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNonProcedere)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblAnomalie)).BeginInit();
            this.lblAnomalie.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblIntegrazioniAttive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaintegrazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportConnessioniPersonalizzate)).BeginInit();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).BeginInit();
            this.radSplitContainer3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            this.splitPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnViewLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // wzdIntegrazioneBus
            // 
            this.wzdIntegrazioneBus.CompletionPage = null;
            this.wzdIntegrazioneBus.Controls.Add(this.panel2);
            this.wzdIntegrazioneBus.Controls.Add(this.panel1);
            this.wzdIntegrazioneBus.Controls.Add(this.panel3);
            this.wzdIntegrazioneBus.Dock = System.Windows.Forms.DockStyle.Fill;
            this.wzdIntegrazioneBus.EnableAeroStyle = false;
            this.wzdIntegrazioneBus.Location = new System.Drawing.Point(0, 0);
            this.wzdIntegrazioneBus.Name = "wzdIntegrazioneBus";
            this.wzdIntegrazioneBus.PageHeaderIcon = ((System.Drawing.Image)(resources.GetObject("wzdIntegrazioneBus.PageHeaderIcon")));
            this.wzdIntegrazioneBus.Pages.Add(this.wzdPageImpostazioniconnessione);
            this.wzdIntegrazioneBus.Pages.Add(this.wzdPageVerificaIntegarazioni);
            this.wzdIntegrazioneBus.Pages.Add(this.wzpTermina);
            this.wzdIntegrazioneBus.Size = new System.Drawing.Size(888, 688);
            this.wzdIntegrazioneBus.TabIndex = 0;
            this.wzdIntegrazioneBus.WelcomePage = null;
            this.wzdIntegrazioneBus.Next += new Telerik.WinControls.UI.WizardCancelEventHandler(this.wzdIntegrazioneBus_Next);
            this.wzdIntegrazioneBus.Previous += new Telerik.WinControls.UI.WizardCancelEventHandler(this.wzdIntegrazioneBus_Previous);
            this.wzdIntegrazioneBus.Finish += new System.EventHandler(this.wzdIntegrazioneBus_Finish);
            this.wzdIntegrazioneBus.Cancel += new System.EventHandler(this.wzdIntegrazioneBus_Cancel);
            this.wzdIntegrazioneBus.SelectedPageChanged += new Telerik.WinControls.UI.SelectedPageChangedEventHandler(this.wzdIntegrazioneBus_SelectedPageChanged);
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(225)))), ((int)(((byte)(225)))));
            this.panel2.Controls.Add(this.radSplitContainer1);
            this.panel2.Location = new System.Drawing.Point(0, 31);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(888, 625);
            this.panel2.TabIndex = 1;
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(888, 625);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.AutoScroll = true;
            this.splitPanel1.Controls.Add(this.btnNuovo);
            this.splitPanel1.Controls.Add(this.btnIntegrazionidisponibili);
            this.splitPanel1.Controls.Add(this.btnCancella);
            this.splitPanel1.Controls.Add(this.grdDatabase);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(390, 625);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.04914004F, -0.0888078F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-238, -31);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // btnNuovo
            // 
            this.btnNuovo.Location = new System.Drawing.Point(7, 15);
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Size = new System.Drawing.Size(80, 24);
            this.btnNuovo.TabIndex = 17;
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnIntegrazionidisponibili
            // 
            this.btnIntegrazionidisponibili.Location = new System.Drawing.Point(179, 15);
            this.btnIntegrazionidisponibili.Name = "btnIntegrazionidisponibili";
            this.btnIntegrazionidisponibili.Size = new System.Drawing.Size(176, 24);
            this.btnIntegrazionidisponibili.TabIndex = 19;
            this.btnIntegrazionidisponibili.Text = "Integrazioni disponibili";
            this.btnIntegrazionidisponibili.Click += new System.EventHandler(this.btnIntegrazionidisponibili_Click);
            // 
            // btnCancella
            // 
            this.btnCancella.Location = new System.Drawing.Point(93, 15);
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.Size = new System.Drawing.Size(80, 24);
            this.btnCancella.TabIndex = 18;
            this.btnCancella.Text = "Elimina";
            this.btnCancella.Click += new System.EventHandler(this.btnCancella_Click);
            // 
            // grdDatabase
            // 
            this.grdDatabase.AutoScroll = true;
            this.grdDatabase.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.grdDatabase.Location = new System.Drawing.Point(0, 54);
            // 
            // 
            // 
            this.grdDatabase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDatabase.MasterTemplate.AllowAddNewRow = false;
            this.grdDatabase.MasterTemplate.AllowCellContextMenu = false;
            this.grdDatabase.MasterTemplate.AllowDeleteRow = false;
            this.grdDatabase.MasterTemplate.AllowEditRow = false;
            this.grdDatabase.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdDatabase.MasterTemplate.AutoGenerateColumns = false;
            this.grdDatabase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdDatabase.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Tipo";
            gridViewTextBoxColumn1.HeaderText = "Tipo";
            gridViewTextBoxColumn1.MaxWidth = 100;
            gridViewTextBoxColumn1.MinWidth = 50;
            gridViewTextBoxColumn1.Name = "Tipo";
            gridViewTextBoxColumn1.Width = 57;
            gridViewTextBoxColumn2.FieldName = "AziendaBusiness";
            gridViewTextBoxColumn2.HeaderText = "Codice";
            gridViewTextBoxColumn2.MaxWidth = 200;
            gridViewTextBoxColumn2.MinWidth = 100;
            gridViewTextBoxColumn2.Name = "AziendaBusiness";
            gridViewTextBoxColumn2.Width = 105;
            gridViewTextBoxColumn3.FieldName = "Descrizione";
            gridViewTextBoxColumn3.HeaderText = "Descrizione";
            gridViewTextBoxColumn3.MinWidth = 100;
            gridViewTextBoxColumn3.Name = "Descrizione";
            gridViewTextBoxColumn3.Width = 198;
            this.grdDatabase.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3});
            this.grdDatabase.MasterTemplate.EnableFiltering = true;
            this.grdDatabase.MasterTemplate.EnableGrouping = false;
            this.grdDatabase.MasterTemplate.ShowFilteringRow = false;
            this.grdDatabase.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDatabase.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdDatabase.Name = "grdDatabase";
            this.grdDatabase.ReadOnly = true;
            this.grdDatabase.ShowHeaderCellButtons = true;
            this.grdDatabase.Size = new System.Drawing.Size(390, 571);
            this.grdDatabase.TabIndex = 16;
            this.grdDatabase.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdDatabase_RowValidating);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radPanel1);
            this.splitPanel2.Location = new System.Drawing.Point(398, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(490, 625);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.04914004F, 0.3217762F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(490, 0);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(490, 300);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(22, 34);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.gbGestione);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(490, 625);
            this.radPanel1.TabIndex = 27;
            // 
            // gbGestione
            // 
            this.gbGestione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbGestione.Controls.Add(this.chkSBC);
            this.gbGestione.Controls.Add(this.txtCodice);
            this.gbGestione.Controls.Add(this.txtDescrizione);
            this.gbGestione.Controls.Add(this.btnAnnulla);
            this.gbGestione.Controls.Add(this.gbMenuFE);
            this.gbGestione.Controls.Add(this.btnConferma);
            this.gbGestione.Controls.Add(this.radLabel1);
            this.gbGestione.Controls.Add(this.ddlTipoConnesssione);
            this.gbGestione.Controls.Add(this.radLabel2);
            this.gbGestione.Controls.Add(this.gbPath);
            this.gbGestione.Controls.Add(this.radLabel10);
            this.gbGestione.Controls.Add(this.radGroupBox1);
            this.gbGestione.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbGestione.HeaderText = "Inserimento connessione";
            this.gbGestione.Location = new System.Drawing.Point(14, 11);
            this.gbGestione.Name = "gbGestione";
            this.gbGestione.Size = new System.Drawing.Size(462, 588);
            this.gbGestione.TabIndex = 26;
            this.gbGestione.Text = "Inserimento connessione";
            // 
            // chkSBC
            // 
            this.chkSBC.Location = new System.Drawing.Point(116, 113);
            this.chkSBC.Name = "chkSBC";
            this.chkSBC.Size = new System.Drawing.Size(229, 18);
            this.chkSBC.TabIndex = 5;
            this.chkSBC.Text = "Utilizzo di Smart Business Client (SBC)";
            // 
            // txtCodice
            // 
            this.txtCodice.Location = new System.Drawing.Point(116, 55);
            this.txtCodice.MaxLength = 100;
            this.txtCodice.Name = "txtCodice";
            this.txtCodice.Size = new System.Drawing.Size(222, 23);
            this.txtCodice.TabIndex = 3;
            // 
            // txtDescrizione
            // 
            this.txtDescrizione.Location = new System.Drawing.Point(116, 84);
            this.txtDescrizione.MaxLength = 100;
            this.txtDescrizione.Name = "txtDescrizione";
            this.txtDescrizione.Size = new System.Drawing.Size(222, 23);
            this.txtDescrizione.TabIndex = 4;
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(354, 544);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(100, 24);
            this.btnAnnulla.TabIndex = 20;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // gbMenuFE
            // 
            this.gbMenuFE.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbMenuFE.Controls.Add(this.radLabel11);
            this.gbMenuFE.Controls.Add(this.txtPosizioneMenuFE);
            this.gbMenuFE.Controls.Add(this.radLabel8);
            this.gbMenuFE.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbMenuFE.HeaderText = "Voce di menu Business fatturazione elettronica";
            this.gbMenuFE.Location = new System.Drawing.Point(17, 441);
            this.gbMenuFE.Name = "gbMenuFE";
            this.gbMenuFE.Size = new System.Drawing.Size(437, 87);
            this.gbMenuFE.TabIndex = 17;
            this.gbMenuFE.Text = "Voce di menu Business fatturazione elettronica";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(17, 58);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(420, 19);
            this.radLabel11.TabIndex = 16;
            this.radLabel11.Text = "* In assenza della posizione del Menu, nessuna voce verrà creata in Business";
            // 
            // txtPosizioneMenuFE
            // 
            this.txtPosizioneMenuFE.Location = new System.Drawing.Point(99, 30);
            this.txtPosizioneMenuFE.MaxLength = 2;
            this.txtPosizioneMenuFE.Name = "txtPosizioneMenuFE";
            this.txtPosizioneMenuFE.Size = new System.Drawing.Size(57, 23);
            this.txtPosizioneMenuFE.TabIndex = 18;
            this.txtPosizioneMenuFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(17, 34);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(72, 19);
            this.radLabel8.TabIndex = 12;
            this.radLabel8.Text = "Pos. Menu *";
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(248, 544);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(100, 24);
            this.btnConferma.TabIndex = 19;
            this.btnConferma.Text = "Salva";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(14, 30);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(76, 19);
            this.radLabel1.TabIndex = 1;
            this.radLabel1.Text = "Connessione";
            // 
            // ddlTipoConnesssione
            // 
            this.ddlTipoConnesssione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipoConnesssione.Location = new System.Drawing.Point(116, 26);
            this.ddlTipoConnesssione.Name = "ddlTipoConnesssione";
            this.ddlTipoConnesssione.RootElement.DefaultSize = new System.Drawing.Size(20, 20);
            this.ddlTipoConnesssione.Size = new System.Drawing.Size(222, 23);
            this.ddlTipoConnesssione.TabIndex = 2;
            this.ddlTipoConnesssione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipoConnessione_SelectedIndexChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(14, 59);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(44, 19);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Codice";
            // 
            // gbPath
            // 
            this.gbPath.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbPath.Controls.Add(this.lblPathRpt);
            this.gbPath.Controls.Add(this.lblPathAgg);
            this.gbPath.Controls.Add(this.txtPathRpt);
            this.gbPath.Controls.Add(this.btnFiltraAgg);
            this.gbPath.Controls.Add(this.txtPathAgg);
            this.gbPath.Controls.Add(this.btnFiltraRpt);
            this.gbPath.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbPath.HeaderText = "Percorsi";
            this.gbPath.Location = new System.Drawing.Point(17, 338);
            this.gbPath.Name = "gbPath";
            this.gbPath.Size = new System.Drawing.Size(437, 97);
            this.gbPath.TabIndex = 12;
            this.gbPath.Text = "Percorsi";
            // 
            // lblPathRpt
            // 
            this.lblPathRpt.Location = new System.Drawing.Point(17, 30);
            this.lblPathRpt.Name = "lblPathRpt";
            this.lblPathRpt.Size = new System.Drawing.Size(49, 19);
            this.lblPathRpt.TabIndex = 11;
            this.lblPathRpt.Text = "Reports";
            // 
            // lblPathAgg
            // 
            this.lblPathAgg.Location = new System.Drawing.Point(17, 59);
            this.lblPathAgg.Name = "lblPathAgg";
            this.lblPathAgg.Size = new System.Drawing.Size(88, 19);
            this.lblPathAgg.TabIndex = 13;
            this.lblPathAgg.Text = "Aggiornamenti";
            // 
            // txtPathRpt
            // 
            this.txtPathRpt.Location = new System.Drawing.Point(108, 26);
            this.txtPathRpt.MaxLength = 550;
            this.txtPathRpt.Name = "txtPathRpt";
            this.txtPathRpt.Size = new System.Drawing.Size(260, 23);
            this.txtPathRpt.TabIndex = 13;
            // 
            // btnFiltraAgg
            // 
            this.btnFiltraAgg.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltraAgg.Location = new System.Drawing.Point(374, 55);
            this.btnFiltraAgg.Name = "btnFiltraAgg";
            this.btnFiltraAgg.Size = new System.Drawing.Size(23, 23);
            this.btnFiltraAgg.TabIndex = 16;
            this.btnFiltraAgg.Text = "...";
            this.btnFiltraAgg.Click += new System.EventHandler(this.btnFiltraAgg_Click);
            // 
            // txtPathAgg
            // 
            this.txtPathAgg.Location = new System.Drawing.Point(108, 55);
            this.txtPathAgg.MaxLength = 550;
            this.txtPathAgg.Name = "txtPathAgg";
            this.txtPathAgg.Size = new System.Drawing.Size(260, 23);
            this.txtPathAgg.TabIndex = 15;
            // 
            // btnFiltraRpt
            // 
            this.btnFiltraRpt.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltraRpt.Location = new System.Drawing.Point(374, 26);
            this.btnFiltraRpt.Name = "btnFiltraRpt";
            this.btnFiltraRpt.Size = new System.Drawing.Size(23, 23);
            this.btnFiltraRpt.TabIndex = 14;
            this.btnFiltraRpt.Text = "...";
            this.btnFiltraRpt.Click += new System.EventHandler(this.btnFiltraRpt_Click);
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(14, 88);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(69, 19);
            this.radLabel10.TabIndex = 5;
            this.radLabel10.Text = "Descrizione";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel3);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.txtServer);
            this.radGroupBox1.Controls.Add(this.ddltipoAutenticazione);
            this.radGroupBox1.Controls.Add(this.txtDataBase);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.radLabel6);
            this.radGroupBox1.Controls.Add(this.txtUserName);
            this.radGroupBox1.Controls.Add(this.txtPassword);
            this.radGroupBox1.Controls.Add(this.btnTestConnessione);
            this.radGroupBox1.Controls.Add(this.radLabel9);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Parametri di connessione";
            this.radGroupBox1.Location = new System.Drawing.Point(17, 147);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(437, 185);
            this.radGroupBox1.TabIndex = 5;
            this.radGroupBox1.Text = "Parametri di connessione";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(17, 31);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(41, 19);
            this.radLabel3.TabIndex = 7;
            this.radLabel3.Text = "Server";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(17, 60);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(57, 19);
            this.radLabel4.TabIndex = 6;
            this.radLabel4.Text = "Database";
            // 
            // txtServer
            // 
            this.txtServer.Location = new System.Drawing.Point(108, 27);
            this.txtServer.MaxLength = 100;
            this.txtServer.Name = "txtServer";
            this.txtServer.Size = new System.Drawing.Size(223, 23);
            this.txtServer.TabIndex = 6;
            // 
            // ddltipoAutenticazione
            // 
            this.ddltipoAutenticazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddltipoAutenticazione.Location = new System.Drawing.Point(108, 85);
            this.ddltipoAutenticazione.Name = "ddltipoAutenticazione";
            this.ddltipoAutenticazione.Size = new System.Drawing.Size(223, 23);
            this.ddltipoAutenticazione.TabIndex = 8;
            this.ddltipoAutenticazione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddltipoAutenticazione_SelectedIndexChanged);
            // 
            // txtDataBase
            // 
            this.txtDataBase.Location = new System.Drawing.Point(108, 56);
            this.txtDataBase.MaxLength = 100;
            this.txtDataBase.Name = "txtDataBase";
            this.txtDataBase.Size = new System.Drawing.Size(223, 23);
            this.txtDataBase.TabIndex = 7;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(17, 89);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(88, 19);
            this.radLabel5.TabIndex = 3;
            this.radLabel5.Text = "Autenticazione";
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(17, 118);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(61, 19);
            this.radLabel6.TabIndex = 8;
            this.radLabel6.Text = "Username";
            // 
            // txtUserName
            // 
            this.txtUserName.Location = new System.Drawing.Point(108, 114);
            this.txtUserName.MaxLength = 100;
            this.txtUserName.Name = "txtUserName";
            this.txtUserName.Size = new System.Drawing.Size(223, 23);
            this.txtUserName.TabIndex = 9;
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(108, 143);
            this.txtPassword.MaxLength = 100;
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(223, 23);
            this.txtPassword.TabIndex = 10;
            // 
            // btnTestConnessione
            // 
            this.btnTestConnessione.Location = new System.Drawing.Point(337, 142);
            this.btnTestConnessione.Name = "btnTestConnessione";
            this.btnTestConnessione.Size = new System.Drawing.Size(90, 24);
            this.btnTestConnessione.TabIndex = 11;
            this.btnTestConnessione.Text = "Test";
            this.btnTestConnessione.Click += new System.EventHandler(this.btnTestConnessione_Click);
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(17, 147);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(58, 19);
            this.radLabel9.TabIndex = 10;
            this.radLabel9.Text = "Password";
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(225)))), ((int)(((byte)(225)))));
            this.panel1.Controls.Add(this.radSplitContainer2);
            this.panel1.Location = new System.Drawing.Point(0, 31);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(888, 625);
            this.panel1.TabIndex = 2;
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(888, 625);
            this.radSplitContainer2.SplitterWidth = 8;
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdCompatibilita);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(888, 349);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.06511628F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 28);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grdCompatibilita
            // 
            this.grdCompatibilita.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCompatibilita.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdCompatibilita.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCompatibilita.MasterTemplate.AllowCellContextMenu = false;
            this.grdCompatibilita.MasterTemplate.AllowDeleteRow = false;
            this.grdCompatibilita.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCompatibilita.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCompatibilita.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn4.FieldName = "ArcProc";
            gridViewTextBoxColumn4.HeaderText = "ArcProc";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "ArcProc";
            gridViewTextBoxColumn4.Width = 77;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "ID_Rilascio";
            gridViewDecimalColumn1.HeaderText = "ID Rilascio";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "ID_Rilascio";
            gridViewDecimalColumn1.Width = 93;
            gridViewTextBoxColumn5.FieldName = "VersioneBusiness";
            gridViewTextBoxColumn5.HeaderText = "Versione Business";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "VersioneBusiness";
            gridViewTextBoxColumn5.Width = 137;
            gridViewCheckBoxColumn1.FieldName = "Compatibile";
            gridViewCheckBoxColumn1.HeaderText = "Compatibile";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Compatibile";
            gridViewCheckBoxColumn1.Width = 123;
            gridViewCheckBoxColumn2.FieldName = "AggiornamentoBloccato";
            gridViewCheckBoxColumn2.HeaderText = "Aggiornamento Bloccato";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "AggiornamentoBloccato";
            gridViewCheckBoxColumn2.Width = 199;
            gridViewTextBoxColumn6.FieldName = "Dettaglio";
            gridViewTextBoxColumn6.HeaderText = "Dettaglio";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "Dettaglio";
            gridViewTextBoxColumn6.Width = 229;
            gridViewTextBoxColumn7.FieldName = "PathRpt";
            gridViewTextBoxColumn7.HeaderText = "Path Rpt";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.IsVisible = false;
            gridViewTextBoxColumn7.Name = "PathRpt";
            gridViewTextBoxColumn7.Width = 56;
            gridViewTextBoxColumn8.FieldName = "PathAgg";
            gridViewTextBoxColumn8.HeaderText = "Path Agg";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.IsVisible = false;
            gridViewTextBoxColumn8.Name = "PathAgg";
            gridViewTextBoxColumn8.Width = 61;
            gridViewTextBoxColumn9.FieldName = "PathDllZip";
            gridViewTextBoxColumn9.HeaderText = "Path DllZip";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.IsVisible = false;
            gridViewTextBoxColumn9.Name = "PathDllZip";
            gridViewTextBoxColumn9.Width = 66;
            gridViewTextBoxColumn10.FieldName = "PathImgZip";
            gridViewTextBoxColumn10.HeaderText = "Path ImgZip";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.IsVisible = false;
            gridViewTextBoxColumn10.Name = "PathImgZip";
            gridViewTextBoxColumn10.Width = 72;
            gridViewTextBoxColumn11.FieldName = "PathScriptZip";
            gridViewTextBoxColumn11.HeaderText = "Path ScriptZip";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.IsVisible = false;
            gridViewTextBoxColumn11.Name = "PathScriptZip";
            gridViewTextBoxColumn11.Width = 80;
            gridViewTextBoxColumn12.FieldName = "PathRptZip";
            gridViewTextBoxColumn12.HeaderText = "Path RptZip";
            gridViewTextBoxColumn12.IsAutoGenerated = true;
            gridViewTextBoxColumn12.IsVisible = false;
            gridViewTextBoxColumn12.Name = "PathRptZip";
            gridViewTextBoxColumn12.Width = 90;
            gridViewCheckBoxColumn3.FieldName = "Personalizzato";
            gridViewCheckBoxColumn3.HeaderText = "Personalizzato";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.IsVisible = false;
            gridViewCheckBoxColumn3.Name = "Personalizzato";
            gridViewCheckBoxColumn3.Width = 109;
            this.grdCompatibilita.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn4,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn5,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10,
            gridViewTextBoxColumn11,
            gridViewTextBoxColumn12,
            gridViewCheckBoxColumn3});
            this.grdCompatibilita.MasterTemplate.EnableFiltering = true;
            this.grdCompatibilita.MasterTemplate.EnableGrouping = false;
            this.grdCompatibilita.MasterTemplate.ShowFilteringRow = false;
            this.grdCompatibilita.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCompatibilita.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdCompatibilita.Name = "grdCompatibilita";
            this.grdCompatibilita.ReadOnly = true;
            this.grdCompatibilita.ShowHeaderCellButtons = true;
            this.grdCompatibilita.Size = new System.Drawing.Size(888, 349);
            this.grdCompatibilita.TabIndex = 1;
            this.grdCompatibilita.RowFormatting += new Telerik.WinControls.UI.RowFormattingEventHandler(this.grdCompatibilita_RowFormatting);
            this.grdCompatibilita.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdCompatibilita_CellFormatting);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.radPanel2);
            this.splitPanel4.Location = new System.Drawing.Point(0, 357);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(888, 268);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.06511628F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -28);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.lblNonProcedere);
            this.radPanel2.Controls.Add(this.radGroupBox2);
            this.radPanel2.Controls.Add(this.radGroupBox3);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel2.Location = new System.Drawing.Point(0, 0);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(888, 268);
            this.radPanel2.TabIndex = 28;
            // 
            // lblNonProcedere
            // 
            this.lblNonProcedere.ForeColor = System.Drawing.Color.Red;
            this.lblNonProcedere.Location = new System.Drawing.Point(668, 182);
            this.lblNonProcedere.Name = "lblNonProcedere";
            this.lblNonProcedere.Size = new System.Drawing.Size(208, 19);
            this.lblNonProcedere.TabIndex = 1;
            this.lblNonProcedere.Text = "ATTENZIONE! Impossibile continuare";
            this.lblNonProcedere.Visible = false;
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.lblAnomalie);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Note";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 84);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(864, 83);
            this.radGroupBox2.TabIndex = 26;
            this.radGroupBox2.Text = "Note";
            // 
            // lblAnomalie
            // 
            this.lblAnomalie.AutoSize = false;
            this.lblAnomalie.Controls.Add(this.radLabel7);
            this.lblAnomalie.Location = new System.Drawing.Point(15, 16);
            this.lblAnomalie.Name = "lblAnomalie";
            this.lblAnomalie.Size = new System.Drawing.Size(735, 62);
            this.lblAnomalie.TabIndex = 0;
            this.lblAnomalie.Text = resources.GetString("lblAnomalie.Text");
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Location = new System.Drawing.Point(0, 0);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(2, 2);
            this.radLabel7.TabIndex = 1;
            this.radLabel7.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.lblIntegrazioniAttive);
            this.radGroupBox3.Controls.Add(this.btnAttivaintegrazione);
            this.radGroupBox3.Controls.Add(this.btnImportConnessioniPersonalizzate);
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Integrazioni";
            this.radGroupBox3.Location = new System.Drawing.Point(12, 14);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Size = new System.Drawing.Size(864, 64);
            this.radGroupBox3.TabIndex = 27;
            this.radGroupBox3.Text = "Integrazioni";
            // 
            // lblIntegrazioniAttive
            // 
            this.lblIntegrazioniAttive.AutoSize = false;
            this.lblIntegrazioniAttive.Location = new System.Drawing.Point(15, 21);
            this.lblIntegrazioniAttive.Name = "lblIntegrazioniAttive";
            this.lblIntegrazioniAttive.Size = new System.Drawing.Size(426, 33);
            this.lblIntegrazioniAttive.TabIndex = 0;
            this.lblIntegrazioniAttive.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit. Sed scelerisque dui purus, ac fringilla risus iaculis eu. Pellentesque gravida ante id est vehicula faucibus.";
            // 
            // btnAttivaintegrazione
            // 
            this.btnAttivaintegrazione.Location = new System.Drawing.Point(537, 21);
            this.btnAttivaintegrazione.Name = "btnAttivaintegrazione";
            this.btnAttivaintegrazione.Size = new System.Drawing.Size(140, 24);
            this.btnAttivaintegrazione.TabIndex = 25;
            this.btnAttivaintegrazione.Text = "Attiva integrazione";
            this.btnAttivaintegrazione.Click += new System.EventHandler(this.btnAttivaintegrazione_Click);
            // 
            // btnImportConnessioniPersonalizzate
            // 
            this.btnImportConnessioniPersonalizzate.Location = new System.Drawing.Point(683, 21);
            this.btnImportConnessioniPersonalizzate.Name = "btnImportConnessioniPersonalizzate";
            this.btnImportConnessioniPersonalizzate.Size = new System.Drawing.Size(170, 24);
            this.btnImportConnessioniPersonalizzate.TabIndex = 24;
            this.btnImportConnessioniPersonalizzate.Text = "Importa personalizzate";
            this.btnImportConnessioniPersonalizzate.Click += new System.EventHandler(this.btnImportConnessioniPersonalizzate_Click);
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(225)))), ((int)(((byte)(225)))));
            this.panel3.Controls.Add(this.radSplitContainer3);
            this.panel3.Location = new System.Drawing.Point(0, 31);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(888, 625);
            this.panel3.TabIndex = 5;
            // 
            // radSplitContainer3
            // 
            this.radSplitContainer3.Controls.Add(this.splitPanel5);
            this.radSplitContainer3.Controls.Add(this.splitPanel6);
            this.radSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer3.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer3.Name = "radSplitContainer3";
            this.radSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer3.Size = new System.Drawing.Size(888, 625);
            this.radSplitContainer3.SplitterWidth = 8;
            this.radSplitContainer3.TabIndex = 2;
            this.radSplitContainer3.TabStop = false;
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.grdElencoIntegrazioni);
            this.splitPanel5.Location = new System.Drawing.Point(0, 0);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(888, 567);
            this.splitPanel5.TabIndex = 0;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            // 
            // grdElencoIntegrazioni
            // 
            this.grdElencoIntegrazioni.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElencoIntegrazioni.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdElencoIntegrazioni.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdElencoIntegrazioni.MasterTemplate.AllowAddNewRow = false;
            this.grdElencoIntegrazioni.MasterTemplate.AllowColumnReorder = false;
            this.grdElencoIntegrazioni.MasterTemplate.AllowDeleteRow = false;
            this.grdElencoIntegrazioni.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdElencoIntegrazioni.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdElencoIntegrazioni.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn13.FieldName = "DescrizioneFase";
            gridViewTextBoxColumn13.HeaderText = "Descrizione Fase";
            gridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            gridViewTextBoxColumn13.Name = "DescrizioneFase";
            gridViewTextBoxColumn13.ReadOnly = true;
            gridViewTextBoxColumn13.Width = 858;
            this.grdElencoIntegrazioni.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn13});
            this.grdElencoIntegrazioni.MasterTemplate.EnableFiltering = true;
            this.grdElencoIntegrazioni.MasterTemplate.EnableGrouping = false;
            this.grdElencoIntegrazioni.MasterTemplate.ShowFilteringRow = false;
            this.grdElencoIntegrazioni.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdElencoIntegrazioni.MasterTemplate.ViewDefinition = tableViewDefinition3;
            this.grdElencoIntegrazioni.Name = "grdElencoIntegrazioni";
            this.grdElencoIntegrazioni.ReadOnly = true;
            this.grdElencoIntegrazioni.ShowHeaderCellButtons = true;
            this.grdElencoIntegrazioni.Size = new System.Drawing.Size(888, 567);
            this.grdElencoIntegrazioni.TabIndex = 2;
            // 
            // splitPanel6
            // 
            this.splitPanel6.Controls.Add(this.btnViewLog);
            this.splitPanel6.Location = new System.Drawing.Point(0, 575);
            this.splitPanel6.Name = "splitPanel6";
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(888, 50);
            this.splitPanel6.SizeInfo.MaximumSize = new System.Drawing.Size(0, 50);
            this.splitPanel6.SizeInfo.MinimumSize = new System.Drawing.Size(25, 50);
            this.splitPanel6.TabIndex = 1;
            this.splitPanel6.TabStop = false;
            this.splitPanel6.Text = "splitPanel6";
            // 
            // btnViewLog
            // 
            this.btnViewLog.Location = new System.Drawing.Point(736, 12);
            this.btnViewLog.Name = "btnViewLog";
            this.btnViewLog.Size = new System.Drawing.Size(140, 24);
            this.btnViewLog.TabIndex = 25;
            this.btnViewLog.Text = "Visualizza dettagli";
            this.btnViewLog.Click += new System.EventHandler(this.btnViewLog_Click);
            // 
            // wzdPageImpostazioniconnessione
            // 
            this.wzdPageImpostazioniconnessione.ContentArea = this.panel2;
            this.wzdPageImpostazioniconnessione.Header = "";
            this.wzdPageImpostazioniconnessione.Name = "wzdPageImpostazioniconnessione";
            this.wzdPageImpostazioniconnessione.Title = "Dati per connessioni db di Business";
            // 
            // wzdPageVerificaIntegarazioni
            // 
            this.wzdPageVerificaIntegarazioni.ContentArea = this.panel1;
            this.wzdPageVerificaIntegarazioni.Header = "";
            this.wzdPageVerificaIntegarazioni.Name = "wzdPageVerificaIntegarazioni";
            this.wzdPageVerificaIntegarazioni.Title = "Verifica compatibilità integrazioni";
            // 
            // wzpTermina
            // 
            this.wzpTermina.ContentArea = this.panel3;
            this.wzpTermina.Header = "";
            this.wzpTermina.Name = "wzpTermina";
            this.wzpTermina.Title = "Aggiornamento in corso...";
            // 
            // frmImpostazioniConnessioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(888, 688);
            this.Controls.Add(this.wzdIntegrazioneBus);
            this.Name = "frmImpostazioniConnessioni";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Integrazione con Business";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniConnessioni_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniConnessioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.wzdIntegrazioneBus)).EndInit();
            this.wzdIntegrazioneBus.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnNuovo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnIntegrazionidisponibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gbGestione)).EndInit();
            this.gbGestione.ResumeLayout(false);
            this.gbGestione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkSBC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbMenuFE)).EndInit();
            this.gbMenuFE.ResumeLayout(false);
            this.gbMenuFE.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPosizioneMenuFE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoConnesssione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbPath)).EndInit();
            this.gbPath.ResumeLayout(false);
            this.gbPath.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathRpt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathAgg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathRpt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltraAgg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAgg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltraRpt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddltipoAutenticazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUserName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnTestConnessione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNonProcedere)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lblAnomalie)).EndInit();
            this.lblAnomalie.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lblIntegrazioniAttive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaintegrazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportConnessioniPersonalizzate)).EndInit();
            this.panel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).EndInit();
            this.radSplitContainer3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            this.splitPanel6.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnViewLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadWizard wzdIntegrazioneBus;
        private System.Windows.Forms.Panel panel2;
        private Telerik.WinControls.UI.WizardPage wzdPageImpostazioniconnessione;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdDatabase;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadTextBox txtUserName;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtDataBase;
        private Telerik.WinControls.UI.RadDropDownList ddltipoAutenticazione;
        private Telerik.WinControls.UI.RadTextBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtCodice;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlTipoConnesssione;
        private Telerik.WinControls.UI.RadLabel lblPathAgg;
        private Telerik.WinControls.UI.RadLabel lblPathRpt;
        private Telerik.WinControls.UI.RadButton btnTestConnessione;
        private Telerik.WinControls.UI.RadButton btnCancella;
        private Telerik.WinControls.UI.RadButton btnIntegrazionidisponibili;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadTextBox txtDescrizione;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadButton btnFiltraAgg;
        private Telerik.WinControls.UI.RadButton btnFiltraRpt;
        private Telerik.WinControls.UI.RadTextBox txtPathAgg;
        private Telerik.WinControls.UI.RadTextBox txtPathRpt;
        private System.Windows.Forms.Panel panel1;
        private Telerik.WinControls.UI.WizardPage wzdPageVerificaIntegarazioni;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCompatibilita;
        private Telerik.WinControls.UI.RadLabel lblAnomalie;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadLabel lblNonProcedere;
        private Telerik.WinControls.UI.RadButton btnImportConnessioniPersonalizzate;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private System.Windows.Forms.Panel panel3;
        private Telerik.WinControls.UI.WizardPage wzpTermina;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdElencoIntegrazioni;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadButton btnViewLog;
        private Telerik.WinControls.UI.RadButton btnAttivaintegrazione;
        private Telerik.WinControls.UI.RadGroupBox gbPath;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadGroupBox gbGestione;
        private Telerik.WinControls.UI.RadGroupBox gbMenuFE;
        private Telerik.WinControls.UI.RadTextBox txtPosizioneMenuFE;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        private Telerik.WinControls.UI.RadLabel lblIntegrazioniAttive;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnNuovo;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadCheckBox chkSBC;
    }
}
