namespace TelerikWinFormGriglie
{
    #pragma warning disable 0108
    #pragma warning disable 0219
    partial class frm_AlimentaTabellaBase
    {
            /// <summary>
            /// Required designer variable.
            /// </summary>
            private System.ComponentModel.IContainer components = null;

            /// <summary>
            /// Clean up any resources being used.
            /// </summary>
            /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
            protected override void Dispose(bool disposing)
            {
                if (disposing && (components != null))
                {
                    components.Dispose();
                }
                base.Dispose(disposing);
            }

            #region Component Designer generated code

            /// <summary>
            /// Required method for Designer support - do not modify
            /// the contents of this method with the code editor.
            /// </summary>
            private void InitializeComponent()
            {
                Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AlimentaTabellaBase));
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement5 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton8 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton9 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton10 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.chkEvidenzia = new Telerik.WinControls.UI.RadCheckBox();
            this.cmbTabBase = new Telerik.WinControls.UI.RadDropDownList();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.grdTabellaBase = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmCancRow = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmDeleteRow = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAllineaDatiGestionale = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmQuit = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            this.pnlTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEvidenzia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement4";
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaCreaNuova,
            this.btnSalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement4";
            this.cmdBarNuova.Text = "";
            this.cmdBarNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCreaNuova
            // 
            this.btnSalvaCreaNuova.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Image = null;
            this.btnSalvaCreaNuova.Name = "btnSalvaCreaNuova";
            this.btnSalvaCreaNuova.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // btnSalvaNuovaEsci
            // 
            this.btnSalvaNuovaEsci.DisplayName = "commandBarButton3";
            this.btnSalvaNuovaEsci.Image = null;
            this.btnSalvaNuovaEsci.Name = "btnSalvaNuovaEsci";
            this.btnSalvaNuovaEsci.Text = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2});
            this.commandBarStripElement1.Name = "commandBarStripElement4";
            this.commandBarStripElement1.Text = "";
            this.commandBarStripElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Image = null;
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.DisplayName = "commandBarButton3";
            this.commandBarButton2.Image = null;
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton3,
            this.commandBarButton4});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            this.commandBarStripElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Image = null;
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.DisplayName = "commandBarButton3";
            this.commandBarButton4.Image = null;
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement5
            // 
            this.commandBarStripElement5.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement5.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement5.Name = "commandBarStripElement4";
            this.commandBarStripElement5.Text = "";
            this.commandBarStripElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Image = null;
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.DisplayName = "commandBarButton3";
            this.commandBarButton6.Image = null;
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton8,
            this.commandBarButton9,
            this.commandBarButton10});
            this.commandBarStripElement3.Name = "commandBarStripElement1";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarButton8
            // 
            this.commandBarButton8.DisplayName = "commandBarButton1";
            this.commandBarButton8.Image = null;
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = null;
            this.commandBarButton9.Name = "commandBarButton9";
            this.commandBarButton9.Text = "";
            this.commandBarButton9.ToolTipText = "MODIFICA TABELLA BASE";
            // 
            // commandBarButton10
            // 
            this.commandBarButton10.DisplayName = "commandBarButton1";
            this.commandBarButton10.Image = null;
            this.commandBarButton10.Name = "commandBarButton10";
            this.commandBarButton10.Text = "Chiudi senza salvare";
            this.commandBarButton10.ToolTipText = "Chiudi senza salvare";
            // 
            // commandBarButton7
            // 
            this.commandBarButton7.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Image = null;
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // pnlTesta
            // 
            this.pnlTesta.Controls.Add(this.chkEvidenzia);
            this.pnlTesta.Controls.Add(this.cmbTabBase);
            this.pnlTesta.Controls.Add(this.lblNuovaTabellaBase);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTesta.Location = new System.Drawing.Point(0, 53);
            this.pnlTesta.Name = "pnlTesta";
            // 
            // 
            // 
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 0);
            this.pnlTesta.Size = new System.Drawing.Size(692, 60);
            this.pnlTesta.TabIndex = 13;
            // 
            // chkEvidenzia
            // 
            this.chkEvidenzia.Location = new System.Drawing.Point(478, 19);
            this.chkEvidenzia.Name = "chkEvidenzia";
            this.chkEvidenzia.Size = new System.Drawing.Size(202, 18);
            this.chkEvidenzia.TabIndex = 17;
            this.chkEvidenzia.Text = "Evidenzia collegamento Business";
            this.chkEvidenzia.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.ckEvidenzia_ToggleStateChanged);
            // 
            // cmbTabBase
            // 
            this.cmbTabBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTabBase.Location = new System.Drawing.Point(127, 14);
            this.cmbTabBase.Name = "cmbTabBase";
            this.cmbTabBase.Size = new System.Drawing.Size(345, 23);
            this.cmbTabBase.TabIndex = 16;
            this.cmbTabBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabBase_SelectedIndexChanged);
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 18);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(109, 19);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Text = "Nome tabella base";
            // 
            // grdTabellaBase
            // 
            this.grdTabellaBase.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grdTabellaBase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabellaBase.Location = new System.Drawing.Point(0, 113);
            // 
            // grdTabellaBase
            // 
            this.grdTabellaBase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabellaBase.MasterTemplate.AllowCellContextMenu = false;
            this.grdTabellaBase.MasterTemplate.AllowDeleteRow = false;
            this.grdTabellaBase.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdTabellaBase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTabellaBase.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grdTabellaBase.MasterTemplate.EnableFiltering = true;
            this.grdTabellaBase.MasterTemplate.EnableGrouping = false;
            this.grdTabellaBase.MasterTemplate.MultiSelect = true;
            this.grdTabellaBase.MasterTemplate.ShowFilteringRow = false;
            this.grdTabellaBase.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTabellaBase.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdTabellaBase.Name = "grdTabellaBase";
            this.grdTabellaBase.NewRowEnterKeyMode = Telerik.WinControls.UI.RadGridViewNewRowEnterKeyMode.RaiseCurrentChangedEvent;
            this.grdTabellaBase.ShowHeaderCellButtons = true;
            this.grdTabellaBase.Size = new System.Drawing.Size(692, 254);
            this.grdTabellaBase.TabIndex = 1;
            this.grdTabellaBase.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTabellaBase_CellBeginEdit);
            this.grdTabellaBase.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdTabellaBase_RowValidating);
            this.grdTabellaBase.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdTabellaBase_DefaultValuesNeeded);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.rdmCancRow,
            this.rdmDeleteRow,
            this.btnStrumenti,
            this.rdmQuit});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 53);
            this.radMenu.TabIndex = 0;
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
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // rdmCancRow
            // 
            this.rdmCancRow.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmCancRow.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmCancRow.Image = ((System.Drawing.Image)(resources.GetObject("rdmCancRow.Image")));
            this.rdmCancRow.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmCancRow.Name = "rdmCancRow";
            this.rdmCancRow.Tag = "Ripristina riga";
            this.rdmCancRow.Text = "Ripristina riga";
            this.rdmCancRow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmCancRow.ToolTipText = "Ripristina riga";
            this.rdmCancRow.Click += new System.EventHandler(this.btnRipristinaRiga_Click);
            // 
            // rdmDeleteRow
            // 
            this.rdmDeleteRow.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmDeleteRow.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmDeleteRow.Image = ((System.Drawing.Image)(resources.GetObject("rdmDeleteRow.Image")));
            this.rdmDeleteRow.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmDeleteRow.Name = "rdmDeleteRow";
            this.rdmDeleteRow.Tag = "Elimina riga";
            this.rdmDeleteRow.Text = "Elimina riga";
            this.rdmDeleteRow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmDeleteRow.ToolTipText = "Elimina riga";
            this.rdmDeleteRow.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAllineaDatiGestionale});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnAllineaDatiGestionale
            // 
            this.btnAllineaDatiGestionale.Name = "btnAllineaDatiGestionale";
            this.btnAllineaDatiGestionale.Text = "Allinea dati da gestionale";
            this.btnAllineaDatiGestionale.Click += new System.EventHandler(this.btnAllineaDatiDaGestionale_Click);
            // 
            // rdmQuit
            // 
            this.rdmQuit.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmQuit.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmQuit.Image = ((System.Drawing.Image)(resources.GetObject("rdmQuit.Image")));
            this.rdmQuit.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmQuit.Name = "rdmQuit";
            this.rdmQuit.Tag = "Chiudi";
            this.rdmQuit.Text = "Chiudi";
            this.rdmQuit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmQuit.ToolTipText = "Chiudi";
            this.rdmQuit.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Name = "commandBarRowElement1";
            // 
            // frm_AlimentaTabellaBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdTabellaBase);
            this.Controls.Add(this.pnlTesta);
            this.Controls.Add(this.radMenu);
            this.MinimumSize = new System.Drawing.Size(700, 0);
            this.Name = "frm_AlimentaTabellaBase";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Alimentazione tabelle di base";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_AlimentaTabellaBase_FormClosed);
            this.Load += new System.EventHandler(this.frm_AlimentaTabellaBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            this.pnlTesta.ResumeLayout(false);
            this.pnlTesta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEvidenzia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

            #endregion Component Designer generated code

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmCancRow;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmDeleteRow;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmQuit;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaNuovaEsci;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement4;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton4;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton6;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton7;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton8;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton9;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton10;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdTabellaBase;
        private Telerik.WinControls.UI.RadPanel pnlTesta;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.UI.RadDropDownList cmbTabBase;
        private Telerik.WinControls.UI.RadCheckBox chkEvidenzia;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuItem btnAllineaDatiGestionale;
    }
}
