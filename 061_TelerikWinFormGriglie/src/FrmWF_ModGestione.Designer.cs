namespace TelerikWinFormGriglie
{
    partial class FrmWF_ModGestione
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
            this.components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_ModGestione));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            this.pnMain = new Telerik.WinControls.UI.RadPanel();
            this.groupDettaglio = new Telerik.WinControls.UI.RadGroupBox();
            this.radScrollablePanel1 = new Telerik.WinControls.UI.RadScrollablePanel();
            this.TLPanel = new System.Windows.Forms.TableLayoutPanel();
            this.groupCat = new Telerik.WinControls.UI.RadGroupBox();
            this.gridTestaCatego = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuTestaCategoria = new Telerik.WinControls.UI.RadMenu();
            this.radMenuTestaCatRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSelezionaTutteCategorieTesta = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuDeselezionaCategorie = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radMenuCancella = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.groupTask = new Telerik.WinControls.UI.RadGroupBox();
            this.cbStoreProcedure = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList();
            this.lblNomeSp = new Telerik.WinControls.UI.RadLabel();
            this.txtGGScosData2 = new Telerik.WinControls.UI.RadTextBox();
            this.lblGGScosData2 = new Telerik.WinControls.UI.RadLabel();
            this.txtGGScosData1 = new Telerik.WinControls.UI.RadTextBox();
            this.lblGGScosData1 = new Telerik.WinControls.UI.RadLabel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.gridCorpoCatego = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuCategorieCampo = new Telerik.WinControls.UI.RadMenu();
            this.radMenuCatRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti4 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuCatCampoSelAll = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuCatCampoDesel = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radMenuCatCampoElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.lbTipoMail = new Telerik.WinControls.UI.RadLabel();
            this.lbPadre = new Telerik.WinControls.UI.RadLabel();
            this.lbMail = new Telerik.WinControls.UI.RadLabel();
            this.lbGGStima = new Telerik.WinControls.UI.RadLabel();
            this.txtGGStima = new Telerik.WinControls.UI.RadTextBox();
            this.ckAbilAnnullRiapertTask = new Telerik.WinControls.UI.RadCheckBox();
            this.txtNome = new Telerik.WinControls.UI.RadTextBox();
            this.ckAbilitaNote = new Telerik.WinControls.UI.RadCheckBox();
            this.txtDescAtt = new Telerik.WinControls.UI.RadTextBox();
            this.ckAggArticoloDocFull = new Telerik.WinControls.UI.RadCheckBox();
            this.cbTipoMail = new Telerik.WinControls.UI.RadDropDownList();
            this.ckChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.txtMail = new Telerik.WinControls.UI.RadTextBox();
            this.cbGruppoUtenti = new Telerik.WinControls.UI.RadDropDownList();
            this.lbNome = new Telerik.WinControls.UI.RadLabel();
            this.cbPadre = new Telerik.WinControls.UI.RadDropDownList();
            this.lbDescAtt = new Telerik.WinControls.UI.RadLabel();
            this.lbGruppo = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovoRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRefreshRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti3 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCancellaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.lbModelli = new Telerik.WinControls.UI.RadLabel();
            this.cbModelli = new Telerik.WinControls.UI.RadDropDownList();
            this.txtDescModello = new Telerik.WinControls.UI.RadTextBox();
            this.txtCodModello = new Telerik.WinControls.UI.RadTextBox();
            this.chkBloccaMod = new Telerik.WinControls.UI.RadCheckBox();
            this.ckAbilitaAttPers = new Telerik.WinControls.UI.RadCheckBox();
            this.chkDisableControlloCategoria = new Telerik.WinControls.UI.RadCheckBox();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnNuova = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnModifica = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDuplica = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.bTesta = new System.Windows.Forms.BindingSource(this.components);
            this.bTestaCateg = new System.Windows.Forms.BindingSource(this.components);
            this.bCorpo = new System.Windows.Forms.BindingSource(this.components);
            this.bCorpoCateg = new System.Windows.Forms.BindingSource(this.components);
            this.BindingModelli = new System.Windows.Forms.BindingSource(this.components);
            this.printDialog1 = new System.Windows.Forms.PrintDialog();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.pnMain)).BeginInit();
            this.pnMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.groupDettaglio)).BeginInit();
            this.groupDettaglio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radScrollablePanel1)).BeginInit();
            this.radScrollablePanel1.PanelContainer.SuspendLayout();
            this.radScrollablePanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.groupCat)).BeginInit();
            this.groupCat.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestaCatego)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestaCatego.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuTestaCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupTask)).BeginInit();
            this.groupTask.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbStoreProcedure)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeSp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGScosData2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGGScosData2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGScosData1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGGScosData1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuCategorieCampo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTipoMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbPadre)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGGStima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGStima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilAnnullRiapertTask)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescAtt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAggArticoloDocFull)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTipoMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbGruppoUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPadre)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDescAtt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbModelli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbModelli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescModello)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodModello)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccaMod)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaAttPers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDisableControlloCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bTesta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bTestaCateg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpoCateg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingModelli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // pnMain
            // 
            this.pnMain.Controls.Add(this.groupDettaglio);
            this.pnMain.Controls.Add(this.groupCat);
            this.pnMain.Controls.Add(this.groupTask);
            this.pnMain.Controls.Add(this.lbModelli);
            this.pnMain.Controls.Add(this.cbModelli);
            this.pnMain.Controls.Add(this.txtDescModello);
            this.pnMain.Controls.Add(this.txtCodModello);
            this.pnMain.Controls.Add(this.chkBloccaMod);
            this.pnMain.Controls.Add(this.ckAbilitaAttPers);
            this.pnMain.Controls.Add(this.chkDisableControlloCategoria);
            this.pnMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnMain.Location = new System.Drawing.Point(0, 50);
            this.pnMain.Name = "pnMain";
            this.pnMain.Size = new System.Drawing.Size(953, 867);
            this.pnMain.TabIndex = 1;
            // 
            // groupDettaglio
            // 
            this.groupDettaglio.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupDettaglio.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.groupDettaglio.Controls.Add(this.radScrollablePanel1);
            this.groupDettaglio.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupDettaglio.HeaderText = "Elenco Task";
            this.groupDettaglio.Location = new System.Drawing.Point(3, 52);
            this.groupDettaglio.Name = "groupDettaglio";
            this.groupDettaglio.Padding = new System.Windows.Forms.Padding(8, 25, 8, 8);
            this.groupDettaglio.Size = new System.Drawing.Size(445, 812);
            this.groupDettaglio.TabIndex = 32;
            this.groupDettaglio.Text = "Elenco Task";
            // 
            // radScrollablePanel1
            // 
            this.radScrollablePanel1.BackColor = System.Drawing.Color.White;
            this.radScrollablePanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radScrollablePanel1.Location = new System.Drawing.Point(8, 25);
            this.radScrollablePanel1.Name = "radScrollablePanel1";
            this.radScrollablePanel1.PanelContainer.Controls.Add(this.TLPanel);
            this.radScrollablePanel1.PanelContainer.Size = new System.Drawing.Size(427, 777);
            this.radScrollablePanel1.Size = new System.Drawing.Size(429, 779);
            this.radScrollablePanel1.TabIndex = 35;
            // 
            // TLPanel
            // 
            this.TLPanel.BackColor = System.Drawing.Color.White;
            this.TLPanel.ColumnCount = 20;
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            this.TLPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TLPanel.Location = new System.Drawing.Point(0, 0);
            this.TLPanel.Name = "TLPanel";
            this.TLPanel.RowCount = 21;
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.TLPanel.Size = new System.Drawing.Size(427, 777);
            this.TLPanel.TabIndex = 0;
            this.TLPanel.Paint += new System.Windows.Forms.PaintEventHandler(this.TLPanel_Paint);
            // 
            // groupCat
            // 
            this.groupCat.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupCat.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.groupCat.Controls.Add(this.gridTestaCatego);
            this.groupCat.Controls.Add(this.radMenuTestaCategoria);
            this.groupCat.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupCat.HeaderText = "Categorie";
            this.groupCat.Location = new System.Drawing.Point(452, 52);
            this.groupCat.Name = "groupCat";
            this.groupCat.Size = new System.Drawing.Size(498, 173);
            this.groupCat.TabIndex = 62;
            this.groupCat.Text = "Categorie";
            // 
            // gridTestaCatego
            // 
            this.gridTestaCatego.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridTestaCatego.Location = new System.Drawing.Point(2, 61);
            this.gridTestaCatego.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.gridTestaCatego.MasterTemplate.AllowDeleteRow = false;
            this.gridTestaCatego.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.gridTestaCatego.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.gridTestaCatego.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.gridTestaCatego.MasterTemplate.EnableFiltering = true;
            this.gridTestaCatego.MasterTemplate.EnableGrouping = false;
            this.gridTestaCatego.MasterTemplate.ShowFilteringRow = false;
            this.gridTestaCatego.MasterTemplate.ShowHeaderCellButtons = true;
            this.gridTestaCatego.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.gridTestaCatego.Name = "gridTestaCatego";
            this.gridTestaCatego.ShowHeaderCellButtons = true;
            this.gridTestaCatego.Size = new System.Drawing.Size(494, 110);
            this.gridTestaCatego.TabIndex = 61;
            this.gridTestaCatego.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.gridTestaCatego_RowValidating);
            this.gridTestaCatego.RowValidated += new Telerik.WinControls.UI.RowValidatedEventHandler(this.grid_RowValidated);
            // 
            // radMenuTestaCategoria
            // 
            this.radMenuTestaCategoria.AutoSize = false;
            this.radMenuTestaCategoria.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuTestaCatRipristina,
            this.btnStrumenti2});
            this.radMenuTestaCategoria.Location = new System.Drawing.Point(2, 18);
            this.radMenuTestaCategoria.Name = "radMenuTestaCategoria";
            this.radMenuTestaCategoria.Size = new System.Drawing.Size(494, 43);
            this.radMenuTestaCategoria.TabIndex = 62;
            // 
            // radMenuTestaCatRipristina
            // 
            this.radMenuTestaCatRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuTestaCatRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuTestaCatRipristina.Image = ((System.Drawing.Image)(resources.GetObject("radMenuTestaCatRipristina.Image")));
            this.radMenuTestaCatRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuTestaCatRipristina.Name = "radMenuTestaCatRipristina";
            this.radMenuTestaCatRipristina.Text = "Annulla";
            this.radMenuTestaCatRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuTestaCatRipristina.ToolTipText = "Annulla";
            this.radMenuTestaCatRipristina.Click += new System.EventHandler(this.radMenuTestaCatRipristina_Click);
            // 
            // btnStrumenti2
            // 
            this.btnStrumenti2.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti2.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti2.Image")));
            this.btnStrumenti2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuSelezionaTutteCategorieTesta,
            this.radMenuDeselezionaCategorie,
            this.radMenuSeparatorItem2,
            this.radMenuCancella});
            this.btnStrumenti2.Name = "btnStrumenti2";
            this.btnStrumenti2.Text = "Strumenti";
            this.btnStrumenti2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti2.ToolTipText = "Strumenti";
            // 
            // radMenuSelezionaTutteCategorieTesta
            // 
            this.radMenuSelezionaTutteCategorieTesta.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuSelezionaTutteCategorieTesta.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuSelezionaTutteCategorieTesta.Image = null;
            this.radMenuSelezionaTutteCategorieTesta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuSelezionaTutteCategorieTesta.Name = "radMenuSelezionaTutteCategorieTesta";
            this.radMenuSelezionaTutteCategorieTesta.Tag = "Seleziona";
            this.radMenuSelezionaTutteCategorieTesta.Text = "Seleziona tutti";
            this.radMenuSelezionaTutteCategorieTesta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuSelezionaTutteCategorieTesta.ToolTipText = "Seleziona tutti";
            this.radMenuSelezionaTutteCategorieTesta.Click += new System.EventHandler(this.radMenuSelezionaTutteCategorieTesta_Click);
            // 
            // radMenuDeselezionaCategorie
            // 
            this.radMenuDeselezionaCategorie.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuDeselezionaCategorie.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuDeselezionaCategorie.Image = null;
            this.radMenuDeselezionaCategorie.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuDeselezionaCategorie.Name = "radMenuDeselezionaCategorie";
            this.radMenuDeselezionaCategorie.Text = "Deseleziona tutti";
            this.radMenuDeselezionaCategorie.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuDeselezionaCategorie.ToolTipText = "Deseleziona tutti";
            this.radMenuDeselezionaCategorie.Click += new System.EventHandler(this.radMenuDeselezionaCategorie_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuCancella
            // 
            this.radMenuCancella.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuCancella.Image = ((System.Drawing.Image)(resources.GetObject("radMenuCancella.Image")));
            this.radMenuCancella.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuCancella.Name = "radMenuCancella";
            this.radMenuCancella.Text = "Elimina";
            this.radMenuCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuCancella.ToolTipText = "Elimina";
            this.radMenuCancella.Click += new System.EventHandler(this.radMenuCancella_Click);
            // 
            // groupTask
            // 
            this.groupTask.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupTask.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.groupTask.Controls.Add(this.cbStoreProcedure);
            this.groupTask.Controls.Add(this.lblNomeSp);
            this.groupTask.Controls.Add(this.txtGGScosData2);
            this.groupTask.Controls.Add(this.lblGGScosData2);
            this.groupTask.Controls.Add(this.txtGGScosData1);
            this.groupTask.Controls.Add(this.lblGGScosData1);
            this.groupTask.Controls.Add(this.radPanel1);
            this.groupTask.Controls.Add(this.lbTipoMail);
            this.groupTask.Controls.Add(this.lbPadre);
            this.groupTask.Controls.Add(this.lbMail);
            this.groupTask.Controls.Add(this.lbGGStima);
            this.groupTask.Controls.Add(this.txtGGStima);
            this.groupTask.Controls.Add(this.ckAbilAnnullRiapertTask);
            this.groupTask.Controls.Add(this.txtNome);
            this.groupTask.Controls.Add(this.ckAbilitaNote);
            this.groupTask.Controls.Add(this.txtDescAtt);
            this.groupTask.Controls.Add(this.ckAggArticoloDocFull);
            this.groupTask.Controls.Add(this.cbTipoMail);
            this.groupTask.Controls.Add(this.ckChiusura);
            this.groupTask.Controls.Add(this.txtMail);
            this.groupTask.Controls.Add(this.cbGruppoUtenti);
            this.groupTask.Controls.Add(this.lbNome);
            this.groupTask.Controls.Add(this.cbPadre);
            this.groupTask.Controls.Add(this.lbDescAtt);
            this.groupTask.Controls.Add(this.lbGruppo);
            this.groupTask.Controls.Add(this.radMenu);
            this.groupTask.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupTask.HeaderText = "Attività";
            this.groupTask.Location = new System.Drawing.Point(452, 229);
            this.groupTask.Name = "groupTask";
            this.groupTask.Size = new System.Drawing.Size(498, 635);
            this.groupTask.TabIndex = 61;
            this.groupTask.Text = "Attività";
            // 
            // cbStoreProcedure
            // 
            this.cbStoreProcedure.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.cbStoreProcedure.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbStoreProcedure.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cbStoreProcedure.Location = new System.Drawing.Point(132, 334);
            this.cbStoreProcedure.Name = "cbStoreProcedure";
            this.cbStoreProcedure.Size = new System.Drawing.Size(295, 23);
            this.cbStoreProcedure.TabIndex = 25;
            // 
            // lblNomeSp
            // 
            this.lblNomeSp.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lblNomeSp.Location = new System.Drawing.Point(15, 338);
            this.lblNomeSp.Name = "lblNomeSp";
            this.lblNomeSp.Size = new System.Drawing.Size(106, 19);
            this.lblNomeSp.TabIndex = 68;
            this.lblNomeSp.Text = "Store Proc. (POST)";
            // 
            // txtGGScosData2
            // 
            this.txtGGScosData2.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtGGScosData2.Location = new System.Drawing.Point(388, 276);
            this.txtGGScosData2.Name = "txtGGScosData2";
            this.txtGGScosData2.Size = new System.Drawing.Size(45, 23);
            this.txtGGScosData2.TabIndex = 23;
            // 
            // lblGGScosData2
            // 
            this.lblGGScosData2.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lblGGScosData2.Location = new System.Drawing.Point(311, 280);
            this.lblGGScosData2.Name = "lblGGScosData2";
            this.lblGGScosData2.Size = new System.Drawing.Size(71, 19);
            this.lblGGScosData2.TabIndex = 67;
            this.lblGGScosData2.Text = "GG. Scost. 2";
            // 
            // txtGGScosData1
            // 
            this.txtGGScosData1.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtGGScosData1.Location = new System.Drawing.Point(260, 276);
            this.txtGGScosData1.Name = "txtGGScosData1";
            this.txtGGScosData1.Size = new System.Drawing.Size(45, 23);
            this.txtGGScosData1.TabIndex = 22;
            // 
            // lblGGScosData1
            // 
            this.lblGGScosData1.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lblGGScosData1.Location = new System.Drawing.Point(183, 280);
            this.lblGGScosData1.Name = "lblGGScosData1";
            this.lblGGScosData1.Size = new System.Drawing.Size(71, 19);
            this.lblGGScosData1.TabIndex = 65;
            this.lblGGScosData1.Text = "GG. Scost. 1";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.gridCorpoCatego);
            this.radPanel1.Controls.Add(this.radMenuCategorieCampo);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.radPanel1.Location = new System.Drawing.Point(2, 436);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(494, 197);
            this.radPanel1.TabIndex = 64;
            // 
            // gridCorpoCatego
            // 
            this.gridCorpoCatego.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridCorpoCatego.Location = new System.Drawing.Point(0, 53);
            this.gridCorpoCatego.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.gridCorpoCatego.MasterTemplate.AllowDeleteRow = false;
            this.gridCorpoCatego.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.gridCorpoCatego.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.gridCorpoCatego.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.gridCorpoCatego.MasterTemplate.EnableFiltering = true;
            this.gridCorpoCatego.MasterTemplate.EnableGrouping = false;
            this.gridCorpoCatego.MasterTemplate.ShowFilteringRow = false;
            this.gridCorpoCatego.MasterTemplate.ShowHeaderCellButtons = true;
            this.gridCorpoCatego.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.gridCorpoCatego.Name = "gridCorpoCatego";
            this.gridCorpoCatego.ShowHeaderCellButtons = true;
            this.gridCorpoCatego.Size = new System.Drawing.Size(494, 144);
            this.gridCorpoCatego.TabIndex = 26;
            // 
            // radMenuCategorieCampo
            // 
            this.radMenuCategorieCampo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuCatRipristina,
            this.btnStrumenti4});
            this.radMenuCategorieCampo.Location = new System.Drawing.Point(0, 0);
            this.radMenuCategorieCampo.Name = "radMenuCategorieCampo";
            this.radMenuCategorieCampo.Size = new System.Drawing.Size(494, 53);
            this.radMenuCategorieCampo.TabIndex = 59;
            // 
            // radMenuCatRipristina
            // 
            this.radMenuCatRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuCatRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuCatRipristina.Image = ((System.Drawing.Image)(resources.GetObject("radMenuCatRipristina.Image")));
            this.radMenuCatRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuCatRipristina.Name = "radMenuCatRipristina";
            this.radMenuCatRipristina.Text = "Ripristina riga";
            this.radMenuCatRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuCatRipristina.ToolTipText = "Ripristina riga";
            this.radMenuCatRipristina.Click += new System.EventHandler(this.radMenuCatRipristina_Click);
            // 
            // btnStrumenti4
            // 
            this.btnStrumenti4.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti4.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti4.Image")));
            this.btnStrumenti4.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti4.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuCatCampoSelAll,
            this.radMenuCatCampoDesel,
            this.radMenuSeparatorItem3,
            this.radMenuCatCampoElimina});
            this.btnStrumenti4.Name = "btnStrumenti4";
            this.btnStrumenti4.Text = "Strumenti";
            this.btnStrumenti4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti4.ToolTipText = "Strumenti";
            // 
            // radMenuCatCampoSelAll
            // 
            this.radMenuCatCampoSelAll.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuCatCampoSelAll.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuCatCampoSelAll.Image = null;
            this.radMenuCatCampoSelAll.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuCatCampoSelAll.Name = "radMenuCatCampoSelAll";
            this.radMenuCatCampoSelAll.Tag = "Ripristina riga";
            this.radMenuCatCampoSelAll.Text = "Seleziona tutti";
            this.radMenuCatCampoSelAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuCatCampoSelAll.ToolTipText = "Seleziona tutti";
            this.radMenuCatCampoSelAll.Click += new System.EventHandler(this.radMenuCatCampoSelAll_Click);
            // 
            // radMenuCatCampoDesel
            // 
            this.radMenuCatCampoDesel.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuCatCampoDesel.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuCatCampoDesel.Image = null;
            this.radMenuCatCampoDesel.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuCatCampoDesel.Name = "radMenuCatCampoDesel";
            this.radMenuCatCampoDesel.Text = "Deseleziona tutti";
            this.radMenuCatCampoDesel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuCatCampoDesel.ToolTipText = "Deseleziona tutti";
            this.radMenuCatCampoDesel.Click += new System.EventHandler(this.radMenuCatCampoDesel_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuCatCampoElimina
            // 
            this.radMenuCatCampoElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuCatCampoElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuCatCampoElimina.Image = ((System.Drawing.Image)(resources.GetObject("radMenuCatCampoElimina.Image")));
            this.radMenuCatCampoElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuCatCampoElimina.Name = "radMenuCatCampoElimina";
            this.radMenuCatCampoElimina.Text = "Elimina";
            this.radMenuCatCampoElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.radMenuCatCampoElimina.ToolTipText = "Elimina";
            this.radMenuCatCampoElimina.Click += new System.EventHandler(this.radMenuCatCampoElimina_Click);
            // 
            // lbTipoMail
            // 
            this.lbTipoMail.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbTipoMail.Location = new System.Drawing.Point(15, 201);
            this.lbTipoMail.Name = "lbTipoMail";
            this.lbTipoMail.Size = new System.Drawing.Size(68, 19);
            this.lbTipoMail.TabIndex = 60;
            this.lbTipoMail.Text = "Tipo e-mail";
            // 
            // lbPadre
            // 
            this.lbPadre.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbPadre.Location = new System.Drawing.Point(15, 309);
            this.lbPadre.Name = "lbPadre";
            this.lbPadre.Size = new System.Drawing.Size(38, 19);
            this.lbPadre.TabIndex = 63;
            this.lbPadre.Text = "Padre";
            // 
            // lbMail
            // 
            this.lbMail.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbMail.Location = new System.Drawing.Point(15, 143);
            this.lbMail.Name = "lbMail";
            this.lbMail.Size = new System.Drawing.Size(41, 19);
            this.lbMail.TabIndex = 59;
            this.lbMail.Text = "E-mail";
            // 
            // lbGGStima
            // 
            this.lbGGStima.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbGGStima.Location = new System.Drawing.Point(15, 280);
            this.lbGGStima.Name = "lbGGStima";
            this.lbGGStima.Size = new System.Drawing.Size(60, 19);
            this.lbGGStima.TabIndex = 61;
            this.lbGGStima.Text = "GG. Stima";
            // 
            // txtGGStima
            // 
            this.txtGGStima.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtGGStima.Location = new System.Drawing.Point(132, 276);
            this.txtGGStima.Name = "txtGGStima";
            this.txtGGStima.Size = new System.Drawing.Size(45, 23);
            this.txtGGStima.TabIndex = 21;
            // 
            // ckAbilAnnullRiapertTask
            // 
            this.ckAbilAnnullRiapertTask.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.ckAbilAnnullRiapertTask.Location = new System.Drawing.Point(272, 226);
            this.ckAbilAnnullRiapertTask.Name = "ckAbilAnnullRiapertTask";
            this.ckAbilAnnullRiapertTask.Size = new System.Drawing.Size(131, 18);
            this.ckAbilAnnullRiapertTask.TabIndex = 19;
            this.ckAbilAnnullRiapertTask.Text = "Abilita respinta task";
            // 
            // txtNome
            // 
            this.txtNome.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtNome.Location = new System.Drawing.Point(132, 81);
            this.txtNome.Name = "txtNome";
            this.txtNome.Size = new System.Drawing.Size(317, 23);
            this.txtNome.TabIndex = 8;
            // 
            // ckAbilitaNote
            // 
            this.ckAbilitaNote.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.ckAbilitaNote.Location = new System.Drawing.Point(132, 250);
            this.ckAbilitaNote.Name = "ckAbilitaNote";
            this.ckAbilitaNote.Size = new System.Drawing.Size(134, 18);
            this.ckAbilitaNote.TabIndex = 18;
            this.ckAbilitaNote.Text = "Obbliga note utente";
            // 
            // txtDescAtt
            // 
            this.txtDescAtt.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtDescAtt.Location = new System.Drawing.Point(132, 110);
            this.txtDescAtt.Name = "txtDescAtt";
            this.txtDescAtt.Size = new System.Drawing.Size(317, 23);
            this.txtDescAtt.TabIndex = 10;
            // 
            // ckAggArticoloDocFull
            // 
            this.ckAggArticoloDocFull.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.ckAggArticoloDocFull.Location = new System.Drawing.Point(272, 250);
            this.ckAggArticoloDocFull.Name = "ckAggArticoloDocFull";
            this.ckAggArticoloDocFull.Size = new System.Drawing.Size(177, 18);
            this.ckAggArticoloDocFull.TabIndex = 20;
            this.ckAggArticoloDocFull.Text = "Agg. Articolo doc. Completa";
            this.ckAggArticoloDocFull.Visible = false;
            // 
            // cbTipoMail
            // 
            this.cbTipoMail.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.cbTipoMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbTipoMail.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cbTipoMail.Location = new System.Drawing.Point(132, 197);
            this.cbTipoMail.Name = "cbTipoMail";
            this.cbTipoMail.Size = new System.Drawing.Size(198, 23);
            this.cbTipoMail.TabIndex = 16;
            // 
            // ckChiusura
            // 
            this.ckChiusura.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.ckChiusura.Location = new System.Drawing.Point(132, 226);
            this.ckChiusura.Name = "ckChiusura";
            this.ckChiusura.Size = new System.Drawing.Size(110, 18);
            this.ckChiusura.TabIndex = 17;
            this.ckChiusura.Text = "Task di chiusura";
            // 
            // txtMail
            // 
            this.txtMail.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.txtMail.Location = new System.Drawing.Point(132, 139);
            this.txtMail.Name = "txtMail";
            this.txtMail.Size = new System.Drawing.Size(317, 23);
            this.txtMail.TabIndex = 12;
            // 
            // cbGruppoUtenti
            // 
            this.cbGruppoUtenti.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.cbGruppoUtenti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbGruppoUtenti.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cbGruppoUtenti.Location = new System.Drawing.Point(132, 168);
            this.cbGruppoUtenti.Name = "cbGruppoUtenti";
            this.cbGruppoUtenti.Size = new System.Drawing.Size(198, 23);
            this.cbGruppoUtenti.TabIndex = 14;
            // 
            // lbNome
            // 
            this.lbNome.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbNome.Location = new System.Drawing.Point(15, 85);
            this.lbNome.Name = "lbNome";
            this.lbNome.Size = new System.Drawing.Size(81, 19);
            this.lbNome.TabIndex = 7;
            this.lbNome.Text = "Nome attività";
            // 
            // cbPadre
            // 
            this.cbPadre.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.cbPadre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbPadre.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cbPadre.Location = new System.Drawing.Point(132, 305);
            this.cbPadre.Name = "cbPadre";
            this.cbPadre.Size = new System.Drawing.Size(198, 23);
            this.cbPadre.TabIndex = 24;
            // 
            // lbDescAtt
            // 
            this.lbDescAtt.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbDescAtt.Location = new System.Drawing.Point(15, 114);
            this.lbDescAtt.Name = "lbDescAtt";
            this.lbDescAtt.Size = new System.Drawing.Size(82, 19);
            this.lbDescAtt.TabIndex = 9;
            this.lbDescAtt.Text = "Descr. Attività";
            // 
            // lbGruppo
            // 
            this.lbGruppo.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.lbGruppo.Location = new System.Drawing.Point(15, 172);
            this.lbGruppo.Name = "lbGruppo";
            this.lbGruppo.Size = new System.Drawing.Size(83, 19);
            this.lbGruppo.TabIndex = 13;
            this.lbGruppo.Text = "Gruppo utenti";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovoRiga,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnRefreshRiga,
            this.btnStrumenti3});
            this.radMenu.Location = new System.Drawing.Point(2, 18);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(494, 52);
            this.radMenu.TabIndex = 57;
            // 
            // btnNuovoRiga
            // 
            this.btnNuovoRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovoRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovoRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoRiga.Image")));
            this.btnNuovoRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovoRiga.Name = "btnNuovoRiga";
            this.btnNuovoRiga.Text = "Nuovo";
            this.btnNuovoRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovoRiga.ToolTipText = "Nuovo";
            this.btnNuovoRiga.Click += new System.EventHandler(this.btnNuovoRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "Salva";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva";
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Tag = "Ripristina riga";
            this.btnRipristinaRiga.Text = "Annulla";
            this.btnRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristinaRiga.ToolTipText = "Annulla";
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaRiga_Click);
            // 
            // btnRefreshRiga
            // 
            this.btnRefreshRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRefreshRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRefreshRiga.Image")));
            this.btnRefreshRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRefreshRiga.Name = "btnRefreshRiga";
            this.btnRefreshRiga.Text = "Aggiorna";
            this.btnRefreshRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRefreshRiga.ToolTipText = "Aggiorna";
            this.btnRefreshRiga.Click += new System.EventHandler(this.btnRefreshRiga_Click);
            // 
            // btnStrumenti3
            // 
            this.btnStrumenti3.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti3.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti3.Image")));
            this.btnStrumenti3.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti3.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCancellaRiga});
            this.btnStrumenti3.Name = "btnStrumenti3";
            this.btnStrumenti3.Text = "Strumenti";
            this.btnStrumenti3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti3.ToolTipText = "Strumenti";
            // 
            // btnCancellaRiga
            // 
            this.btnCancellaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCancellaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCancellaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnCancellaRiga.Image")));
            this.btnCancellaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancellaRiga.Name = "btnCancellaRiga";
            this.btnCancellaRiga.RightToLeft = false;
            this.btnCancellaRiga.Tag = "Elimina riga";
            this.btnCancellaRiga.Text = "Elimina";
            this.btnCancellaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCancellaRiga.ToolTipText = "Elimina";
            this.btnCancellaRiga.Click += new System.EventHandler(this.btnCancellaRiga_Click);
            // 
            // lbModelli
            // 
            this.lbModelli.Location = new System.Drawing.Point(8, 15);
            this.lbModelli.Name = "lbModelli";
            this.lbModelli.Size = new System.Drawing.Size(48, 19);
            this.lbModelli.TabIndex = 61;
            this.lbModelli.Text = "Modelli";
            // 
            // cbModelli
            // 
            this.cbModelli.Location = new System.Drawing.Point(62, 11);
            this.cbModelli.Name = "cbModelli";
            this.cbModelli.Size = new System.Drawing.Size(364, 23);
            this.cbModelli.TabIndex = 62;
            this.cbModelli.KeyDown += new System.Windows.Forms.KeyEventHandler(this.cbModelli_KeyDown);
            this.cbModelli.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cbModelli_SelectedIndexChanged);
            // 
            // txtDescModello
            // 
            this.txtDescModello.Location = new System.Drawing.Point(103, 11);
            this.txtDescModello.MaxLength = 50;
            this.txtDescModello.Name = "txtDescModello";
            this.txtDescModello.Size = new System.Drawing.Size(323, 23);
            this.txtDescModello.TabIndex = 63;
            this.txtDescModello.TabStop = false;
            // 
            // txtCodModello
            // 
            this.txtCodModello.Enabled = false;
            this.txtCodModello.Location = new System.Drawing.Point(62, 11);
            this.txtCodModello.Name = "txtCodModello";
            this.txtCodModello.Size = new System.Drawing.Size(35, 23);
            this.txtCodModello.TabIndex = 67;
            this.txtCodModello.TabStop = false;
            // 
            // chkBloccaMod
            // 
            this.chkBloccaMod.Location = new System.Drawing.Point(624, 16);
            this.chkBloccaMod.Name = "chkBloccaMod";
            this.chkBloccaMod.Size = new System.Drawing.Size(126, 18);
            this.chkBloccaMod.TabIndex = 65;
            this.chkBloccaMod.Text = "Blocca fasc. Chiuso";
            // 
            // ckAbilitaAttPers
            // 
            this.ckAbilitaAttPers.Location = new System.Drawing.Point(756, 16);
            this.ckAbilitaAttPers.Name = "ckAbilitaAttPers";
            this.ckAbilitaAttPers.Size = new System.Drawing.Size(125, 18);
            this.ckAbilitaAttPers.TabIndex = 66;
            this.ckAbilitaAttPers.Text = "Task personalizzati";
            // 
            // chkDisableControlloCategoria
            // 
            this.chkDisableControlloCategoria.Location = new System.Drawing.Point(438, 16);
            this.chkDisableControlloCategoria.Name = "chkDisableControlloCategoria";
            this.chkDisableControlloCategoria.Size = new System.Drawing.Size(180, 18);
            this.chkDisableControlloCategoria.TabIndex = 64;
            this.chkDisableControlloCategoria.Text = "Disabilita controllo categorie";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuova,
            this.btnSalva,
            this.btnModifica,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(953, 50);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // btnNuova
            // 
            this.btnNuova.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuova.Image = ((System.Drawing.Image)(resources.GetObject("btnNuova.Image")));
            this.btnNuova.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuova.Name = "btnNuova";
            this.btnNuova.Tag = "Nuova";
            this.btnNuova.Text = "Nuovo";
            this.btnNuova.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuova.ToolTipText = "Nuovo";
            this.btnNuova.Click += new System.EventHandler(this.btnNuovo_Click);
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
            // btnModifica
            // 
            this.btnModifica.BorderHighlightColor = System.Drawing.Color.White;
            this.btnModifica.Image = ((System.Drawing.Image)(resources.GetObject("btnModifica.Image")));
            this.btnModifica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModifica.Name = "btnModifica";
            this.btnModifica.Text = "Modifica";
            this.btnModifica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnModifica.ToolTipText = "Modifica";
            this.btnModifica.Click += new System.EventHandler(this.cbModelli_SelectedValueChanged);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnDuplica,
            this.radMenuSeparatorItem1,
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnDuplica
            // 
            this.btnDuplica.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDuplica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDuplica.Name = "btnDuplica";
            this.btnDuplica.Tag = "Duplica";
            this.btnDuplica.Text = "Duplica";
            this.btnDuplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDuplica.ToolTipText = "Duplica";
            this.btnDuplica.Click += new System.EventHandler(this.btnDuplica_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Tag = "Elimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // documentContainer1
            // 
            this.documentContainer1.Name = "documentContainer1";
            this.documentContainer1.Padding = new System.Windows.Forms.Padding(0);
            this.documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.documentContainer1.SplitterWidth = 8;
            // 
            // printDialog1
            // 
            this.printDialog1.UseEXDialog = true;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuItem2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "Cancella";
            this.radMenuItem2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem2.ToolTipText = "Elimina Categoria";
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuCatRipristina";
            this.radMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem1.ToolTipText = "radMenuCatRipristina";
            // 
            // FrmWF_ModGestione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(953, 917);
            this.Controls.Add(this.pnMain);
            this.Controls.Add(this.radMenuMetadato);
            this.MinimumSize = new System.Drawing.Size(900, 800);
            this.Name = "FrmWF_ModGestione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Gestione modelli workflow";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_ModGestione_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_ModGestione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnMain)).EndInit();
            this.pnMain.ResumeLayout(false);
            this.pnMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.groupDettaglio)).EndInit();
            this.groupDettaglio.ResumeLayout(false);
            this.radScrollablePanel1.PanelContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radScrollablePanel1)).EndInit();
            this.radScrollablePanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.groupCat)).EndInit();
            this.groupCat.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTestaCatego.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestaCatego)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuTestaCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupTask)).EndInit();
            this.groupTask.ResumeLayout(false);
            this.groupTask.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbStoreProcedure)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeSp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGScosData2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGGScosData2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGScosData1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGGScosData1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuCategorieCampo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTipoMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbPadre)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGGStima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGStima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilAnnullRiapertTask)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescAtt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAggArticoloDocFull)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTipoMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbGruppoUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPadre)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDescAtt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbModelli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbModelli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescModello)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodModello)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccaMod)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaAttPers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDisableControlloCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bTesta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bTestaCateg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpoCateg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingModelli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.gridCorpoCatego.RowValidating += this.gridCorpoCatego_RowValidating;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadPanel pnMain;
        private Telerik.WinControls.UI.RadGroupBox groupDettaglio;
        private Telerik.WinControls.UI.RadScrollablePanel radScrollablePanel1;
        private Telerik.WinControls.UI.Docking.DocumentContainer documentContainer1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuova;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private System.Windows.Forms.BindingSource bTesta;
        private System.Windows.Forms.BindingSource bTestaCateg;
        private Telerik.WinControls.UI.RadCheckBox ckChiusura;
        private Telerik.WinControls.UI.RadDropDownList cbGruppoUtenti;
        private Telerik.WinControls.UI.RadTextBox txtMail;
        private Telerik.WinControls.UI.RadTextBox txtDescAtt;
        private Telerik.WinControls.UI.RadTextBox txtNome;
        private Telerik.WinControls.UI.RadLabel lbGruppo;
        private Telerik.WinControls.UI.RadLabel lbDescAtt;
        private Telerik.WinControls.UI.RadLabel lbNome;
        private Telerik.WinControls.UI.RadCheckBox ckAbilitaNote;
        private Telerik.WinControls.UI.RadCheckBox ckAggArticoloDocFull;
        private Telerik.WinControls.UI.RadCheckBox ckAbilAnnullRiapertTask;
        private System.Windows.Forms.BindingSource bCorpo;
        private Telerik.WinControls.UI.RadDropDownList cbPadre;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovoRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristinaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCancellaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRefreshRiga;
        private System.Windows.Forms.TableLayoutPanel TLPanel;
        private System.Windows.Forms.BindingSource bCorpoCateg;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private System.Windows.Forms.BindingSource BindingModelli;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnModifica;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDuplica;
        private Telerik.WinControls.UI.RadDropDownList cbTipoMail;
        private System.Windows.Forms.PrintDialog printDialog1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadLabel lbModelli;
        private Telerik.WinControls.UI.RadDropDownList cbModelli;
        private Telerik.WinControls.UI.RadTextBox txtDescModello;
        private Telerik.WinControls.UI.RadTextBox txtCodModello;
        private Telerik.WinControls.UI.RadCheckBox chkBloccaMod;
        private Telerik.WinControls.UI.RadCheckBox ckAbilitaAttPers;
        private Telerik.WinControls.UI.RadCheckBox chkDisableControlloCategoria;
        private Telerik.WinControls.UI.RadGroupBox groupTask;
        private Telerik.WinControls.UI.RadGroupBox groupCat;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView gridTestaCatego;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuCancella;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuTestaCatRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuDeselezionaCategorie;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuSelezionaTutteCategorieTesta;
        private Telerik.WinControls.UI.RadLabel lbTipoMail;
        private Telerik.WinControls.UI.RadLabel lbPadre;
        private Telerik.WinControls.UI.RadLabel lbMail;
        private Telerik.WinControls.UI.RadLabel lbGGStima;
        private Telerik.WinControls.UI.RadTextBox txtGGStima;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuCatCampoElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuCatRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuCatCampoDesel;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuCatCampoSelAll;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView gridCorpoCatego;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti2;
        private Telerik.WinControls.UI.RadMenu radMenuTestaCategoria;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti3;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti4;
        private Telerik.WinControls.UI.RadMenu radMenuCategorieCampo;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
        private Telerik.WinControls.UI.RadTextBox txtGGScosData2;
        private Telerik.WinControls.UI.RadLabel lblGGScosData2;
        private Telerik.WinControls.UI.RadTextBox txtGGScosData1;
        private Telerik.WinControls.UI.RadLabel lblGGScosData1;
        private Telerik.WinControls.UI.RadLabel lblNomeSp;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList cbStoreProcedure;
    }
}
