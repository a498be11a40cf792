namespace Manager
{
    partial class FrmManager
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
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmManager));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition3 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.GrdUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.GrdModuli = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnAggiornaElenco = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaUtente = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaModulo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSpostaModulo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnInfoLicenza = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.GrdSessioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radPageView1 = new Telerik.WinControls.UI.RadPageView();
            this.viewPageModuli = new Telerik.WinControls.UI.RadPageViewPage();
            this.viewPageSessioni = new Telerik.WinControls.UI.RadPageViewPage();
            this.rdMenu2 = new Telerik.WinControls.UI.RadMenu();
            this.tlbAggiorna = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu2 = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GrdUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdUtenti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdSessioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdSessioni.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).BeginInit();
            this.radPageView1.SuspendLayout();
            this.viewPageModuli.SuspendLayout();
            this.viewPageSessioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenu2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 52);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(680, 423);
            this.radSplitContainer2.SplitterWidth = 8;
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.GrdUtenti);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(336, 423);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // GrdUtenti
            // 
            this.GrdUtenti.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.GrdUtenti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.GrdUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GrdUtenti.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.GrdUtenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.GrdUtenti.MasterTemplate.AllowAddNewRow = false;
            this.GrdUtenti.MasterTemplate.AllowEditRow = false;
            this.GrdUtenti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.GrdUtenti.MasterTemplate.AutoGenerateColumns = false;
            this.GrdUtenti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.GrdUtenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.EnableAlwaysIncludeHeaderText;
            gridViewTextBoxColumn1.FieldName = "Login";
            gridViewTextBoxColumn1.HeaderText = "Utente";
            gridViewTextBoxColumn1.Name = "Login";
            gridViewTextBoxColumn1.Width = 306;
            this.GrdUtenti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1});
            this.GrdUtenti.MasterTemplate.EnableFiltering = true;
            this.GrdUtenti.MasterTemplate.EnableGrouping = false;
            this.GrdUtenti.MasterTemplate.ShowFilteringRow = false;
            this.GrdUtenti.MasterTemplate.ShowHeaderCellButtons = true;
            this.GrdUtenti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.GrdUtenti.Name = "GrdUtenti";
            this.GrdUtenti.ReadOnly = true;
            this.GrdUtenti.ShowGroupPanel = false;
            this.GrdUtenti.ShowHeaderCellButtons = true;
            this.GrdUtenti.Size = new System.Drawing.Size(336, 423);
            this.GrdUtenti.TabIndex = 3;
            this.GrdUtenti.SelectionChanged += new System.EventHandler(this.GrdPC_SelectionChanged);
            this.GrdUtenti.ContextMenuOpening += new Telerik.WinControls.UI.ContextMenuOpeningEventHandler(this.GrdUtenti_ContextMenuOpening);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.GrdModuli);
            this.splitPanel4.Location = new System.Drawing.Point(344, 0);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(336, 423);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // GrdModuli
            // 
            this.GrdModuli.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.GrdModuli.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.GrdModuli.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GrdModuli.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.GrdModuli.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.GrdModuli.MasterTemplate.AllowAddNewRow = false;
            this.GrdModuli.MasterTemplate.AllowEditRow = false;
            this.GrdModuli.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.GrdModuli.MasterTemplate.AutoGenerateColumns = false;
            this.GrdModuli.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.GrdModuli.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.EnableAlwaysIncludeHeaderText;
            gridViewTextBoxColumn2.FieldName = "NomeModulo";
            gridViewTextBoxColumn2.HeaderText = "Nome Modulo";
            gridViewTextBoxColumn2.Name = "NomeModulo";
            gridViewTextBoxColumn2.Width = 118;
            gridViewTextBoxColumn3.FieldName = "DataAttivazione";
            gridViewTextBoxColumn3.HeaderText = "Attivata il";
            gridViewTextBoxColumn3.Name = "DataAttivazione";
            gridViewTextBoxColumn3.Width = 188;
            this.GrdModuli.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3});
            this.GrdModuli.MasterTemplate.EnableFiltering = true;
            this.GrdModuli.MasterTemplate.EnableGrouping = false;
            this.GrdModuli.MasterTemplate.ShowFilteringRow = false;
            this.GrdModuli.MasterTemplate.ShowHeaderCellButtons = true;
            this.GrdModuli.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.GrdModuli.Name = "GrdModuli";
            this.GrdModuli.ReadOnly = true;
            this.GrdModuli.ShowGroupPanel = false;
            this.GrdModuli.ShowHeaderCellButtons = true;
            this.GrdModuli.Size = new System.Drawing.Size(336, 423);
            this.GrdModuli.TabIndex = 4;
            this.GrdModuli.ContextMenuOpening += new Telerik.WinControls.UI.ContextMenuOpeningEventHandler(this.GrdModuli_ContextMenuOpening);
            // 
            // splitPanel1
            // 
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(200, 200);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAggiornaElenco,
            this.btnStrumenti});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(680, 52);
            this.radMenu1.TabIndex = 5;
            // 
            // btnAggiornaElenco
            // 
            this.btnAggiornaElenco.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAggiornaElenco.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiornaElenco.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaElenco.Image")));
            this.btnAggiornaElenco.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiornaElenco.Name = "btnAggiornaElenco";
            this.btnAggiornaElenco.Tag = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.Text = "Aggiorna";
            this.btnAggiornaElenco.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAggiornaElenco.ToolTipText = "Aggiorna";
            this.btnAggiornaElenco.Click += new System.EventHandler(this.BtnAggiorna_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnEliminaUtente,
            this.btnEliminaModulo,
            this.btnSpostaModulo});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnEliminaUtente
            // 
            this.btnEliminaUtente.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaUtente.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaUtente.Image = null;
            this.btnEliminaUtente.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnEliminaUtente.Name = "btnEliminaUtente";
            this.btnEliminaUtente.Tag = "Elimina utente";
            this.btnEliminaUtente.Text = "Elimina utente";
            this.btnEliminaUtente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaUtente.ToolTipText = "Elimina utente";
            this.btnEliminaUtente.Click += new System.EventHandler(this.BtnEliminaUtente_Click);
            // 
            // btnEliminaModulo
            // 
            this.btnEliminaModulo.AutoSize = true;
            this.btnEliminaModulo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaModulo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaModulo.Image = null;
            this.btnEliminaModulo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnEliminaModulo.Name = "btnEliminaModulo";
            this.btnEliminaModulo.Tag = "Elimina il modulo";
            this.btnEliminaModulo.Text = "Elimina il modulo";
            this.btnEliminaModulo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaModulo.ToolTipText = "Elimina il modulo";
            this.btnEliminaModulo.Click += new System.EventHandler(this.BtnEliminaModulo_Click);
            // 
            // btnSpostaModulo
            // 
            this.btnSpostaModulo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSpostaModulo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSpostaModulo.Image = null;
            this.btnSpostaModulo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSpostaModulo.Name = "btnSpostaModulo";
            this.btnSpostaModulo.Tag = "Sposta il modulo";
            this.btnSpostaModulo.Text = "Sposta il modulo";
            this.btnSpostaModulo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSpostaModulo.ToolTipText = "Sposta il modulo";
            this.btnSpostaModulo.Click += new System.EventHandler(this.BtnSpostaModulo_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.BorderHighlightColor = System.Drawing.Color.White;
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Informazioni";
            this.btnInfoLicenza.Text = "Informazioni";
            this.btnInfoLicenza.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnInfoLicenza.ToolTipText = "Informazioni";
            this.btnInfoLicenza.Click += new System.EventHandler(this.BtnInfoLicenza_Click);
            // 
            // GrdSessioni
            // 
            this.GrdSessioni.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GrdSessioni.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.GrdSessioni.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.GrdSessioni.MasterTemplate.AllowAddNewRow = false;
            this.GrdSessioni.MasterTemplate.AllowCellContextMenu = false;
            this.GrdSessioni.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.GrdSessioni.MasterTemplate.AutoGenerateColumns = false;
            this.GrdSessioni.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.GrdSessioni.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.EnableAlwaysIncludeHeaderText;
            gridViewTextBoxColumn4.FieldName = "UtenteWindows";
            gridViewTextBoxColumn4.HeaderText = "Utente Windows";
            gridViewTextBoxColumn4.Name = "column1";
            gridViewTextBoxColumn4.Width = 128;
            gridViewTextBoxColumn5.FieldName = "NomeMacchina";
            gridViewTextBoxColumn5.HeaderText = "PC";
            gridViewTextBoxColumn5.Name = "column2";
            gridViewTextBoxColumn5.Width = 46;
            gridViewDecimalColumn1.FieldName = "PID";
            gridViewDecimalColumn1.HeaderText = "PID";
            gridViewDecimalColumn1.Name = "column3";
            gridViewDecimalColumn1.Width = 51;
            gridViewDecimalColumn2.FieldName = "UID";
            gridViewDecimalColumn2.HeaderText = "UID";
            gridViewDecimalColumn2.Name = "column4";
            gridViewDecimalColumn2.Width = 53;
            gridViewTextBoxColumn6.FieldName = "Login";
            gridViewTextBoxColumn6.HeaderText = "Login";
            gridViewTextBoxColumn6.Name = "column6";
            gridViewTextBoxColumn6.Width = 63;
            gridViewDateTimeColumn1.FieldName = "DataOraInizio";
            gridViewDateTimeColumn1.HeaderText = "Data e ora";
            gridViewDateTimeColumn1.Name = "column5";
            gridViewDateTimeColumn1.Width = 309;
            this.GrdSessioni.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewTextBoxColumn6,
            gridViewDateTimeColumn1});
            this.GrdSessioni.MasterTemplate.EnableFiltering = true;
            this.GrdSessioni.MasterTemplate.EnableGrouping = false;
            this.GrdSessioni.MasterTemplate.MultiSelect = true;
            this.GrdSessioni.MasterTemplate.ShowFilteringRow = false;
            this.GrdSessioni.MasterTemplate.ShowHeaderCellButtons = true;
            this.GrdSessioni.MasterTemplate.ViewDefinition = tableViewDefinition3;
            this.GrdSessioni.Name = "GrdSessioni";
            this.GrdSessioni.ReadOnly = true;
            this.GrdSessioni.ShowHeaderCellButtons = true;
            this.GrdSessioni.Size = new System.Drawing.Size(680, 525);
            this.GrdSessioni.TabIndex = 6;
            // 
            // radPageView1
            // 
            this.radPageView1.Controls.Add(this.viewPageModuli);
            this.radPageView1.Controls.Add(this.viewPageSessioni);
            this.radPageView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPageView1.Location = new System.Drawing.Point(0, 50);
            this.radPageView1.Name = "radPageView1";
            this.radPageView1.SelectedPage = this.viewPageModuli;
            this.radPageView1.Size = new System.Drawing.Size(692, 516);
            this.radPageView1.TabIndex = 7;
            this.radPageView1.SelectedPageChanged += new System.EventHandler(this.radPageView1_SelectedPageChanged);
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.radPageView1.GetChildAt(0))).StripButtons = Telerik.WinControls.UI.StripViewButtons.Auto;
            // 
            // viewPageModuli
            // 
            this.viewPageModuli.Controls.Add(this.radSplitContainer2);
            this.viewPageModuli.Controls.Add(this.radMenu1);
            this.viewPageModuli.ItemSize = new System.Drawing.SizeF(92F, 29F);
            this.viewPageModuli.Location = new System.Drawing.Point(6, 35);
            this.viewPageModuli.Name = "viewPageModuli";
            this.viewPageModuli.Size = new System.Drawing.Size(680, 475);
            this.viewPageModuli.Text = "Moduli utente";
            // 
            // viewPageSessioni
            // 
            this.viewPageSessioni.Controls.Add(this.GrdSessioni);
            this.viewPageSessioni.Controls.Add(this.rdMenu2);
            this.viewPageSessioni.ItemSize = new System.Drawing.SizeF(98F, 29F);
            this.viewPageSessioni.Location = new System.Drawing.Point(6, 35);
            this.viewPageSessioni.Name = "viewPageSessioni";
            this.viewPageSessioni.Size = new System.Drawing.Size(680, 525);
            this.viewPageSessioni.Text = "Utenti connessi";
            // 
            // rdMenu2
            // 
            this.rdMenu2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbAggiorna,
            this.tlbEliminaRiga});
            this.rdMenu2.Location = new System.Drawing.Point(0, 0);
            this.rdMenu2.Name = "rdMenu2";
            this.rdMenu2.Size = new System.Drawing.Size(680, 0);
            this.rdMenu2.TabIndex = 7;
            // 
            // tlbAggiorna
            // 
            this.tlbAggiorna.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbAggiorna.Image = ((System.Drawing.Image)(resources.GetObject("tlbAggiorna.Image")));
            this.tlbAggiorna.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbAggiorna.Name = "tlbAggiorna";
            this.tlbAggiorna.Text = "Aggiorna";
            this.tlbAggiorna.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbAggiorna.ToolTipText = "Aggiorna";
            this.tlbAggiorna.Click += new System.EventHandler(this.tlbAggiorna_Click);
            // 
            // tlbEliminaRiga
            // 
            this.tlbEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("tlbEliminaRiga.Image")));
            this.tlbEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbEliminaRiga.Name = "tlbEliminaRiga";
            this.tlbEliminaRiga.Tag = "";
            this.tlbEliminaRiga.Text = "Elimina";
            this.tlbEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbEliminaRiga.ToolTipText = "Elimina";
            this.tlbEliminaRiga.UseCompatibleTextRendering = false;
            this.tlbEliminaRiga.Click += new System.EventHandler(this.tlbEliminaRiga_Click);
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
            // radMenu2
            // 
            this.radMenu2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnInfoLicenza,
            this.btnChiudi});
            this.radMenu2.Location = new System.Drawing.Point(0, 0);
            this.radMenu2.Name = "radMenu2";
            this.radMenu2.Size = new System.Drawing.Size(692, 50);
            this.radMenu2.TabIndex = 8;
            // 
            // FrmManager
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 566);
            this.Controls.Add(this.radPageView1);
            this.Controls.Add(this.radMenu2);
            this.Name = "FrmManager";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Admin Tools";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmManager_FormClosed);
            this.Load += new System.EventHandler(this.FrmManager_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GrdUtenti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdSessioni.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdSessioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).EndInit();
            this.radPageView1.ResumeLayout(false);
            this.viewPageModuli.ResumeLayout(false);
            this.viewPageModuli.PerformLayout();
            this.viewPageSessioni.ResumeLayout(false);
            this.viewPageSessioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenu2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView GrdUtenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView GrdModuli;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaModulo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaUtente;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaElenco;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnInfoLicenza;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSpostaModulo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView GrdSessioni;
        private Telerik.WinControls.UI.RadPageView radPageView1;
        private Telerik.WinControls.UI.RadPageViewPage viewPageModuli;
        private Telerik.WinControls.UI.RadPageViewPage viewPageSessioni;
        private Telerik.WinControls.UI.RadMenu rdMenu2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbAggiorna;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu radMenu2;
    }
}
