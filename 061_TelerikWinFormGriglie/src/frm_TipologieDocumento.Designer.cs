namespace TelerikWinFormGriglie
{
    partial class frm_TipologieDocumento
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
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn5 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn6 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn7 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn11 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn12 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn13 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_TipologieDocumento));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdTipologia = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdCampi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCategorieAssociate = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 53);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(1992, 314);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radGroupBox1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(1992, 153);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.grdTipologia);
            this.radGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Tipologia documento";
            this.radGroupBox1.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(1992, 153);
            this.radGroupBox1.TabIndex = 0;
            this.radGroupBox1.Text = "Tipologia documento";
            // 
            // grdTipologia
            // 
            this.grdTipologia.Cursor = System.Windows.Forms.Cursors.Default;
            this.grdTipologia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTipologia.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.grdTipologia.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdTipologia.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTipologia.MasterTemplate.AllowCellContextMenu = false;
            this.grdTipologia.MasterTemplate.AllowDeleteRow = false;
            this.grdTipologia.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdTipologia.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.EnableExpressionEditor = false;
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.Width = 68;
            gridViewTextBoxColumn1.EnableExpressionEditor = false;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Descrizione";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 94;
            gridViewCheckBoxColumn1.EnableExpressionEditor = false;
            gridViewCheckBoxColumn1.FieldName = "AmmetteControlloProgressivi";
            gridViewCheckBoxColumn1.HeaderText = "Ammette Controllo Progressivi";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.MinWidth = 20;
            gridViewCheckBoxColumn1.Name = "AmmetteControlloProgressivi";
            gridViewCheckBoxColumn1.Width = 220;
            gridViewCheckBoxColumn2.EnableExpressionEditor = false;
            gridViewCheckBoxColumn2.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn2.HeaderText = "Predefinito";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.MinWidth = 20;
            gridViewCheckBoxColumn2.Name = "Obbligatorio";
            gridViewCheckBoxColumn2.Width = 110;
            gridViewComboBoxColumn1.DisplayMember = "descrizione";
            gridViewComboBoxColumn1.EnableExpressionEditor = false;
            gridViewComboBoxColumn1.FieldName = "TipoDocZalveNix";
            gridViewComboBoxColumn1.HeaderText = "Tipo documento";
            gridViewComboBoxColumn1.Name = "TipoDoc";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 122;
            gridViewCheckBoxColumn3.FieldName = "LUL";
            gridViewCheckBoxColumn3.HeaderText = "LUL";
            gridViewCheckBoxColumn3.Name = "LUL";
            gridViewCheckBoxColumn3.Width = 68;
            gridViewCheckBoxColumn4.EnableExpressionEditor = false;
            gridViewCheckBoxColumn4.FieldName = "flgDocEasy";
            gridViewCheckBoxColumn4.HeaderText = "DocEasy";
            gridViewCheckBoxColumn4.IsAutoGenerated = true;
            gridViewCheckBoxColumn4.MinWidth = 20;
            gridViewCheckBoxColumn4.Name = "flgDocEasy";
            gridViewCheckBoxColumn4.Width = 94;
            gridViewComboBoxColumn2.DisplayMember = "";
            gridViewComboBoxColumn2.FieldName = "TipologiaDocumentale";
            gridViewComboBoxColumn2.HeaderText = "Tipologia documentale";
            gridViewComboBoxColumn2.Name = "TipologiaDocumentale";
            gridViewComboBoxColumn2.ValueMember = "";
            gridViewComboBoxColumn2.Width = 159;
            gridViewComboBoxColumn3.FieldName = "TipologiaFlusso";
            gridViewComboBoxColumn3.HeaderText = "Tipologia flusso";
            gridViewComboBoxColumn3.Name = "TipologiaFlusso";
            gridViewComboBoxColumn3.Width = 118;
            gridViewComboBoxColumn4.FieldName = "RuoloDitta";
            gridViewComboBoxColumn4.HeaderText = "Ruolo ditta";
            gridViewComboBoxColumn4.Name = "RuoloDitta";
            gridViewComboBoxColumn4.Width = 92;
            this.grdTipologia.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewComboBoxColumn1,
            gridViewCheckBoxColumn3,
            gridViewCheckBoxColumn4,
            gridViewComboBoxColumn2,
            gridViewComboBoxColumn3,
            gridViewComboBoxColumn4});
            this.grdTipologia.MasterTemplate.EnableFiltering = true;
            this.grdTipologia.MasterTemplate.EnableGrouping = false;
            this.grdTipologia.MasterTemplate.ShowFilteringRow = false;
            this.grdTipologia.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTipologia.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdTipologia.Name = "grdTipologia";
            this.grdTipologia.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.grdTipologia.ShowHeaderCellButtons = true;
            this.grdTipologia.Size = new System.Drawing.Size(1988, 133);
            this.grdTipologia.TabIndex = 1;
            this.grdTipologia.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTipologia_CellBeginEdit);
            this.grdTipologia.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdTipologia_CellValidating);
            this.grdTipologia.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdTipologia_CurrentRowChanged);
            this.grdTipologia.CurrentRowChanging += new Telerik.WinControls.UI.CurrentRowChangingEventHandler(this.grdTipologia_CurrentRowChanging);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radGroupBox2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 161);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(1992, 153);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.grdCampi);
            this.radGroupBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Campi";
            this.radGroupBox2.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(1992, 153);
            this.radGroupBox2.TabIndex = 0;
            this.radGroupBox2.Text = "Campi";
            // 
            // grdCampi
            // 
            this.grdCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCampi.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdCampi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCampi.MasterTemplate.AllowCellContextMenu = false;
            this.grdCampi.MasterTemplate.AllowDeleteRow = false;
            this.grdCampi.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCampi.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "CodTipoDocumento";
            gridViewDecimalColumn2.HeaderText = "CodTipoDocumento";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.MaxWidth = 1;
            gridViewDecimalColumn2.MinWidth = 1;
            gridViewDecimalColumn2.Name = "CodTipoDocumento";
            gridViewDecimalColumn2.Width = 1;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "CodCampo";
            gridViewDecimalColumn3.HeaderText = "CodCampo";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.MaxWidth = 1;
            gridViewDecimalColumn3.MinWidth = 1;
            gridViewDecimalColumn3.Name = "CodCampo";
            gridViewDecimalColumn3.Width = 1;
            gridViewTextBoxColumn2.FieldName = "Descrizione";
            gridViewTextBoxColumn2.HeaderText = "Descrizione";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Descrizione";
            gridViewTextBoxColumn2.Width = 94;
            gridViewComboBoxColumn5.HeaderText = "Tipo ";
            gridViewComboBoxColumn5.Name = "Tipo";
            gridViewComboBoxColumn5.Width = 54;
            gridViewDecimalColumn4.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn4.FieldName = "Lunghezza";
            gridViewDecimalColumn4.HeaderText = "Lunghezza";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.Name = "Lunghezza";
            gridViewDecimalColumn4.Width = 89;
            gridViewComboBoxColumn6.HeaderText = "Campo Obbligatorieta Alternativa";
            gridViewComboBoxColumn6.Name = "ddlCodCampoObbligatorietaAlternativa";
            gridViewComboBoxColumn6.Width = 219;
            gridViewComboBoxColumn7.FieldName = "MetadatoDocumentoInformatico";
            gridViewComboBoxColumn7.HeaderText = "Metadato Documento Informatico";
            gridViewComboBoxColumn7.Name = "MetadatoDocumentoInformatico";
            gridViewComboBoxColumn7.Width = 222;
            gridViewCheckBoxColumn5.FieldName = "ProgressivoNumerico";
            gridViewCheckBoxColumn5.HeaderText = "Progr. Numerico";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.Name = "ProgressivoNumerico";
            gridViewCheckBoxColumn5.Width = 140;
            gridViewCheckBoxColumn6.FieldName = "ProgressivoDataDa";
            gridViewCheckBoxColumn6.HeaderText = "Progr. Data Iniziale";
            gridViewCheckBoxColumn6.IsAutoGenerated = true;
            gridViewCheckBoxColumn6.Name = "ProgressivoDataDa";
            gridViewCheckBoxColumn6.Width = 154;
            gridViewCheckBoxColumn7.FieldName = "ProgressivoDataA";
            gridViewCheckBoxColumn7.HeaderText = "Progr. Data Finale";
            gridViewCheckBoxColumn7.IsAutoGenerated = true;
            gridViewCheckBoxColumn7.Name = "ProgressivoDataA";
            gridViewCheckBoxColumn7.Width = 148;
            gridViewCheckBoxColumn8.FieldName = "CampoRottura";
            gridViewCheckBoxColumn8.HeaderText = "Campo Rottura";
            gridViewCheckBoxColumn8.IsAutoGenerated = true;
            gridViewCheckBoxColumn8.Name = "CampoRottura";
            gridViewCheckBoxColumn8.Width = 133;
            gridViewCheckBoxColumn9.FieldName = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn9.HeaderText = "Data Inizio Validita Doc";
            gridViewCheckBoxColumn9.IsAutoGenerated = true;
            gridViewCheckBoxColumn9.Name = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn9.Width = 179;
            gridViewCheckBoxColumn10.FieldName = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn10.HeaderText = "Data Fine Validita Doc";
            gridViewCheckBoxColumn10.IsAutoGenerated = true;
            gridViewCheckBoxColumn10.Name = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn10.Width = 172;
            gridViewCheckBoxColumn11.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn11.HeaderText = "Predefinito";
            gridViewCheckBoxColumn11.IsAutoGenerated = true;
            gridViewCheckBoxColumn11.Name = "Obbligatorio";
            gridViewCheckBoxColumn11.ReadOnly = true;
            gridViewCheckBoxColumn11.Width = 110;
            gridViewTextBoxColumn3.FieldName = "CodiceMetadatoPostel";
            gridViewTextBoxColumn3.HeaderText = "CodiceMetadatoPostel";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.Name = "CodiceMetadatoPostel";
            gridViewTextBoxColumn3.Width = 58;
            gridViewCheckBoxColumn12.FieldName = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn12.HeaderText = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn12.IsAutoGenerated = true;
            gridViewCheckBoxColumn12.IsVisible = false;
            gridViewCheckBoxColumn12.Name = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn12.Width = 53;
            gridViewCheckBoxColumn13.FieldName = "ammettispazio";
            gridViewCheckBoxColumn13.HeaderText = "Ammetti Spazio";
            gridViewCheckBoxColumn13.Name = "ammettispazio";
            gridViewCheckBoxColumn13.Width = 137;
            this.grdCampi.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn5,
            gridViewDecimalColumn4,
            gridViewComboBoxColumn6,
            gridViewComboBoxColumn7,
            gridViewCheckBoxColumn5,
            gridViewCheckBoxColumn6,
            gridViewCheckBoxColumn7,
            gridViewCheckBoxColumn8,
            gridViewCheckBoxColumn9,
            gridViewCheckBoxColumn10,
            gridViewCheckBoxColumn11,
            gridViewTextBoxColumn3,
            gridViewCheckBoxColumn12,
            gridViewCheckBoxColumn13});
            this.grdCampi.MasterTemplate.EnableFiltering = true;
            this.grdCampi.MasterTemplate.EnableGrouping = false;
            this.grdCampi.MasterTemplate.ShowFilteringRow = false;
            this.grdCampi.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCampi.MasterTemplate.ViewDefinition = tableViewDefinition2;
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.ShowHeaderCellButtons = true;
            this.grdCampi.Size = new System.Drawing.Size(1988, 133);
            this.grdCampi.TabIndex = 2;
            this.grdCampi.TabStop = false;
            this.grdCampi.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCampi_CellBeginEdit);
            this.grdCampi.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdCampi_CellValidating);
            this.grdCampi.UserAddingRow += new Telerik.WinControls.UI.GridViewRowCancelEventHandler(this.grdCampi_UserAddingRow);
            this.grdCampi.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdCampi_DefaultValuesNeeded);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(1992, 53);
            this.radMenu.TabIndex = 3;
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
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.tlbSalva_Click);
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
            this.btnRipristina.UseCompatibleTextRendering = true;
            this.btnRipristina.Click += new System.EventHandler(this.tlbRipristina_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.UseCompatibleTextRendering = true;
            this.btnEliminaRiga.Click += new System.EventHandler(this.tlbCancellaRiga_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCategorieAssociate});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            this.btnStrumenti.UseCompatibleTextRendering = true;
            // 
            // btnCategorieAssociate
            // 
            this.btnCategorieAssociate.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCategorieAssociate.Image = null;
            this.btnCategorieAssociate.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCategorieAssociate.Name = "btnCategorieAssociate";
            this.btnCategorieAssociate.Tag = "";
            this.btnCategorieAssociate.Text = "Verifica associazione con categoria esistente";
            this.btnCategorieAssociate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCategorieAssociate.ToolTipText = "Verifica associazione con categoria esistente";
            this.btnCategorieAssociate.UseCompatibleTextRendering = true;
            this.btnCategorieAssociate.Click += new System.EventHandler(this.tlbCategorieAssociate_Click);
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
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // frm_TipologieDocumento
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(1992, 367);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_TipologieDocumento";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Tipologie documento per conservazione digitale";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_TipologieDocumento_FormClosed);
            this.Load += new System.EventHandler(this.frm_TipologieDocumento_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdTipologia;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdCampi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCategorieAssociate;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    }
}
