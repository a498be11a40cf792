namespace TelerikWinFormGriglie
{
    partial class Frm_ConnessioneGestionale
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
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ConnessioneGestionale));
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDatabaseArcProc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsBusConnessioniBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaDbArcProc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRigaArcProc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCancella = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnTestConnessione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnImportUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnAggiornaArcProc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDatabaseBusiness = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu2 = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaDbBusiness = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRigaBusiness = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCancellaB = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumentiB = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnTestConnessioneB = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnAggiornaBusiness = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem4 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnCollegamentiPredefiniti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsciB = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalvaRigaBusiness = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuButtonItem3 = new Telerik.WinControls.UI.RadMenuButtonItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsBusConnessioniBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 367);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 2;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.grdDatabaseArcProc);
            this.splitPanel1.Controls.Add(this.radLabel1);
            this.splitPanel1.Controls.Add(this.radMenu1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 180);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // grdDatabaseArcProc
            // 
            this.grdDatabaseArcProc.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdDatabaseArcProc.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdDatabaseArcProc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDatabaseArcProc.Location = new System.Drawing.Point(0, 72);
            // 
            // 
            // 
            this.grdDatabaseArcProc.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDatabaseArcProc.MasterTemplate.AllowAddNewRow = false;
            this.grdDatabaseArcProc.MasterTemplate.AllowCellContextMenu = false;
            this.grdDatabaseArcProc.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdDatabaseArcProc.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewComboBoxColumn1.HeaderText = "Autenticazione";
            gridViewComboBoxColumn1.Name = "cmbTipoDatabase";
            gridViewComboBoxColumn1.Width = 113;
            this.grdDatabaseArcProc.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewComboBoxColumn1});
            this.grdDatabaseArcProc.MasterTemplate.DataSource = this.clsBusConnessioniBindingSource;
            this.grdDatabaseArcProc.MasterTemplate.EnableFiltering = true;
            this.grdDatabaseArcProc.MasterTemplate.EnableGrouping = false;
            this.grdDatabaseArcProc.MasterTemplate.MultiSelect = true;
            this.grdDatabaseArcProc.MasterTemplate.ShowFilteringRow = false;
            this.grdDatabaseArcProc.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDatabaseArcProc.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdDatabaseArcProc.Name = "grdDatabaseArcProc";
            this.grdDatabaseArcProc.ReadOnly = true;
            this.grdDatabaseArcProc.ShowHeaderCellButtons = true;
            this.grdDatabaseArcProc.Size = new System.Drawing.Size(692, 108);
            this.grdDatabaseArcProc.TabIndex = 3;
            this.grdDatabaseArcProc.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grdDatabaseArcProc.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdDatabaseArcProc.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdDatabaseArcProc_CellValueChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel1.Location = new System.Drawing.Point(0, 53);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(692, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Associazione database Archivio Procedure";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaDbArcProc,
            this.btnNuovaRigaArcProc,
            this.btnCancella,
            this.btnAnnulla,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 53);
            this.radMenu1.TabIndex = 2;
            // 
            // btnSalvaDbArcProc
            // 
            this.btnSalvaDbArcProc.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaDbArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaDbArcProc.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaDbArcProc.Image")));
            this.btnSalvaDbArcProc.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaDbArcProc.Name = "btnSalvaDbArcProc";
            this.btnSalvaDbArcProc.Tag = "Salva";
            this.btnSalvaDbArcProc.Text = "Salva";
            this.btnSalvaDbArcProc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaDbArcProc.ToolTipText = "Salva";
            this.btnSalvaDbArcProc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSalvaDbArcProc.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRigaArcProc
            // 
            this.btnNuovaRigaArcProc.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRigaArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRigaArcProc.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRigaArcProc.Image")));
            this.btnNuovaRigaArcProc.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRigaArcProc.Name = "btnNuovaRigaArcProc";
            this.btnNuovaRigaArcProc.Tag = "Nuova riga";
            this.btnNuovaRigaArcProc.Text = "Nuova riga";
            this.btnNuovaRigaArcProc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRigaArcProc.ToolTipText = "Nuova riga";
            this.btnNuovaRigaArcProc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnNuovaRigaArcProc.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnCancella
            // 
            this.btnCancella.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCancella.Image = ((System.Drawing.Image)(resources.GetObject("btnCancella.Image")));
            this.btnCancella.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.Tag = "Cancella riga";
            this.btnCancella.Text = "Elimina riga";
            this.btnCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnCancella.ToolTipText = "Elimina riga";
            this.btnCancella.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnCancella.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.ImageIndex = 3;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina riga";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Ripristina riga";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnullaRiga_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTestConnessione,
            this.radMenuSeparatorItem1,
            this.btnImportUtenti,
            this.radMenuSeparatorItem2,
            this.btnAggiornaArcProc});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnTestConnessione
            // 
            this.btnTestConnessione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnTestConnessione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnTestConnessione.Image = null;
            this.btnTestConnessione.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnTestConnessione.Name = "btnTestConnessione";
            this.btnTestConnessione.Tag = "";
            this.btnTestConnessione.Text = "Test della connessione";
            this.btnTestConnessione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnTestConnessione.ToolTipText = "Test della connessione";
            this.btnTestConnessione.Click += new System.EventHandler(this.btnTestConnessione_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnImportUtenti
            // 
            this.btnImportUtenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnImportUtenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnImportUtenti.Image = null;
            this.btnImportUtenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnImportUtenti.Name = "btnImportUtenti";
            this.btnImportUtenti.Tag = "Import utenti";
            this.btnImportUtenti.Text = "Import utenti";
            this.btnImportUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnImportUtenti.ToolTipText = "Import utenti";
            this.btnImportUtenti.Click += new System.EventHandler(this.btnImportUtenti_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnAggiornaArcProc
            // 
            this.btnAggiornaArcProc.AccessibleDescription = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.AccessibleName = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAggiornaArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiornaArcProc.Image = null;
            this.btnAggiornaArcProc.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAggiornaArcProc.Name = "btnAggiornaArcProc";
            this.btnAggiornaArcProc.Text = "Aggiorna Arc Proc Business per fatturazione elettronica";
            this.btnAggiornaArcProc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAggiornaArcProc.ToolTipText = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.Click += new System.EventHandler(this.btnAggiornaArcProc_Click);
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
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdDatabaseBusiness);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.radMenu2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 188);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 179);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdDatabaseBusiness
            // 
            this.grdDatabaseBusiness.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdDatabaseBusiness.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdDatabaseBusiness.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDatabaseBusiness.Location = new System.Drawing.Point(0, 72);
            // 
            // 
            // 
            this.grdDatabaseBusiness.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDatabaseBusiness.MasterTemplate.AllowAddNewRow = false;
            this.grdDatabaseBusiness.MasterTemplate.AllowCellContextMenu = false;
            this.grdDatabaseBusiness.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdDatabaseBusiness.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewComboBoxColumn2.HeaderText = "Autenticazione";
            gridViewComboBoxColumn2.Name = "cmbTipoDatabase";
            gridViewComboBoxColumn2.Width = 113;
            this.grdDatabaseBusiness.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewComboBoxColumn2});
            this.grdDatabaseBusiness.MasterTemplate.EnableFiltering = true;
            this.grdDatabaseBusiness.MasterTemplate.EnableGrouping = false;
            this.grdDatabaseBusiness.MasterTemplate.MultiSelect = true;
            this.grdDatabaseBusiness.MasterTemplate.ShowFilteringRow = false;
            this.grdDatabaseBusiness.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDatabaseBusiness.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdDatabaseBusiness.Name = "grdDatabaseBusiness";
            this.grdDatabaseBusiness.ReadOnly = true;
            this.grdDatabaseBusiness.ShowHeaderCellButtons = true;
            this.grdDatabaseBusiness.Size = new System.Drawing.Size(692, 107);
            this.grdDatabaseBusiness.TabIndex = 4;
            this.grdDatabaseBusiness.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grdDatabaseBusiness.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdDatabaseBusiness.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdDatabaseBusiness_CellValueChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel2.Location = new System.Drawing.Point(0, 53);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(692, 19);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Associazione database Azienda";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // radMenu2
            // 
            this.radMenu2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaDbBusiness,
            this.btnNuovaRigaBusiness,
            this.btnCancellaB,
            this.btnRipristina,
            this.btnStrumentiB,
            this.btnEsciB});
            this.radMenu2.Location = new System.Drawing.Point(0, 0);
            this.radMenu2.Name = "radMenu2";
            this.radMenu2.Size = new System.Drawing.Size(692, 53);
            this.radMenu2.TabIndex = 3;
            // 
            // btnSalvaDbBusiness
            // 
            this.btnSalvaDbBusiness.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaDbBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaDbBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaDbBusiness.Image")));
            this.btnSalvaDbBusiness.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaDbBusiness.Name = "btnSalvaDbBusiness";
            this.btnSalvaDbBusiness.Tag = "Salva";
            this.btnSalvaDbBusiness.Text = "Salva";
            this.btnSalvaDbBusiness.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaDbBusiness.ToolTipText = "Salva";
            this.btnSalvaDbBusiness.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSalvaDbBusiness.Click += new System.EventHandler(this.radMenuSalvaDbBusiness_Click);
            // 
            // btnNuovaRigaBusiness
            // 
            this.btnNuovaRigaBusiness.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRigaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRigaBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRigaBusiness.Image")));
            this.btnNuovaRigaBusiness.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRigaBusiness.Name = "btnNuovaRigaBusiness";
            this.btnNuovaRigaBusiness.Tag = "Nuova riga";
            this.btnNuovaRigaBusiness.Text = "Nuova riga";
            this.btnNuovaRigaBusiness.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRigaBusiness.ToolTipText = "Nuova riga";
            this.btnNuovaRigaBusiness.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnNuovaRigaBusiness.Click += new System.EventHandler(this.radMenuItem8_Click);
            // 
            // btnCancellaB
            // 
            this.btnCancellaB.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCancellaB.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCancellaB.Image = ((System.Drawing.Image)(resources.GetObject("btnCancellaB.Image")));
            this.btnCancellaB.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancellaB.Name = "btnCancellaB";
            this.btnCancellaB.Tag = "Cancella riga";
            this.btnCancellaB.Text = "Elimina riga";
            this.btnCancellaB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnCancellaB.ToolTipText = "Elimina riga";
            this.btnCancellaB.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnCancellaB.Click += new System.EventHandler(this.radMenuItem11_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnRipristina.Click += new System.EventHandler(this.radMenuItem10_Click);
            // 
            // btnStrumentiB
            // 
            this.btnStrumentiB.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumentiB.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumentiB.Image")));
            this.btnStrumentiB.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumentiB.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTestConnessioneB,
            this.radMenuSeparatorItem3,
            this.btnAggiornaBusiness,
            this.radMenuSeparatorItem4,
            this.btnCollegamentiPredefiniti});
            this.btnStrumentiB.Name = "btnStrumentiB";
            this.btnStrumentiB.Text = "Strumenti";
            this.btnStrumentiB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumentiB.ToolTipText = "Strumenti";
            // 
            // btnTestConnessioneB
            // 
            this.btnTestConnessioneB.AccessibleDescription = "Test Connessione";
            this.btnTestConnessioneB.AccessibleName = "Test Connessione";
            this.btnTestConnessioneB.BorderHighlightColor = System.Drawing.Color.White;
            this.btnTestConnessioneB.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnTestConnessioneB.Image = null;
            this.btnTestConnessioneB.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnTestConnessioneB.Name = "btnTestConnessioneB";
            this.btnTestConnessioneB.Tag = "Test Connessione";
            this.btnTestConnessioneB.Text = "Test della connessione";
            this.btnTestConnessioneB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnTestConnessioneB.ToolTipText = "Test Connessione";
            this.btnTestConnessioneB.Click += new System.EventHandler(this.btnTestConnessioneB_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnAggiornaBusiness
            // 
            this.btnAggiornaBusiness.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAggiornaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiornaBusiness.Image = null;
            this.btnAggiornaBusiness.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAggiornaBusiness.Name = "btnAggiornaBusiness";
            this.btnAggiornaBusiness.Text = "Aggiorna Business";
            this.btnAggiornaBusiness.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAggiornaBusiness.ToolTipText = "Aggiorna Business";
            this.btnAggiornaBusiness.Click += new System.EventHandler(this.btnAggiornaBusiness_Click);
            // 
            // radMenuSeparatorItem4
            // 
            this.radMenuSeparatorItem4.Name = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.Text = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnCollegamentiPredefiniti
            // 
            this.btnCollegamentiPredefiniti.AccessibleDescription = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.AccessibleName = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCollegamentiPredefiniti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCollegamentiPredefiniti.Image = null;
            this.btnCollegamentiPredefiniti.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCollegamentiPredefiniti.Name = "btnCollegamentiPredefiniti";
            this.btnCollegamentiPredefiniti.Tag = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.Text = "Collegamenti predefiniti";
            this.btnCollegamentiPredefiniti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCollegamentiPredefiniti.ToolTipText = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.Click += new System.EventHandler(this.btnCollegamentiPredefiniti_Click);
            // 
            // btnEsciB
            // 
            this.btnEsciB.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsciB.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsciB.Image = ((System.Drawing.Image)(resources.GetObject("btnEsciB.Image")));
            this.btnEsciB.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsciB.Name = "btnEsciB";
            this.btnEsciB.Tag = "Esci";
            this.btnEsciB.Text = "Chiudi";
            this.btnEsciB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsciB.ToolTipText = "Chiudi";
            this.btnEsciB.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuSalvaRiga
            // 
            this.radMenuSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.radMenuSalvaRiga.AccessibleName = "SALVA RIGA";
            this.radMenuSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("radMenuSalvaRiga.Image")));
            this.radMenuSalvaRiga.Name = "radMenuSalvaRiga";
            this.radMenuSalvaRiga.Tag = "Salva riga";
            this.radMenuSalvaRiga.Text = "Salva riga";
            this.radMenuSalvaRiga.ToolTipText = "Salva riga";
            // 
            // btnSalvaRigaBusiness
            // 
            this.btnSalvaRigaBusiness.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRigaBusiness.AccessibleName = "SALVA RIGA";
            this.btnSalvaRigaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRigaBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRigaBusiness.Image")));
            this.btnSalvaRigaBusiness.Name = "btnSalvaRigaBusiness";
            this.btnSalvaRigaBusiness.Tag = "Salva riga";
            this.btnSalvaRigaBusiness.Text = "Salva riga";
            this.btnSalvaRigaBusiness.ToolTipText = "Salva riga";
            this.btnSalvaRigaBusiness.Click += new System.EventHandler(this.radMenuSlvaRigaBusiness_Click);
            // 
            // radMenuButtonItem3
            // 
            this.radMenuButtonItem3.AccessibleDescription = "radMenuButtonItem2";
            this.radMenuButtonItem3.AccessibleName = "radMenuButtonItem2";
            // 
            // 
            // 
            this.radMenuButtonItem3.ButtonElement.AccessibleDescription = "radMenuButtonItem2";
            this.radMenuButtonItem3.ButtonElement.AccessibleName = "radMenuButtonItem2";
            this.radMenuButtonItem3.Name = "radMenuButtonItem3";
            this.radMenuButtonItem3.Text = "Test Connessione";
            this.radMenuButtonItem3.TextAlignment = System.Drawing.ContentAlignment.BottomLeft;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem2.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Tag = "Ripristina";
            this.radMenuItem2.Text = "Ripristina";
            this.radMenuItem2.ToolTipText = "Ripristina";
            // 
            // Frm_ConnessioneGestionale
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.radSplitContainer1);
            this.Name = "Frm_ConnessioneGestionale";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Mappatura aziende del gestionale";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ConnessioneGestionale_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ConnessioneGestionale_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsBusConnessioniBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.radMenuSalvaRiga.Click += this.radMenuSalvaRiga_Click;
            this.grdDatabaseArcProc.RowValidating += this.grdDatabaseArcProc_RowValidating;
            this.grdDatabaseBusiness.RowValidating += this.grdDatabaseBusiness_RowValidating;
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenuButtonItem radMenuButtonItem3;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdDatabaseArcProc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaDbArcProc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRigaArcProc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuSalvaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCancella;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaDbBusiness;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRigaBusiness;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaRigaBusiness;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCancellaB;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsciB;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdDatabaseBusiness;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnTestConnessione;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnImportUtenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCollegamentiPredefiniti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnTestConnessioneB;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaBusiness;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaArcProc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private System.Windows.Forms.BindingSource clsBusConnessioniBindingSource;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumentiB;
        private Telerik.WinControls.UI.RadMenu radMenu2;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem4;
    }
}
