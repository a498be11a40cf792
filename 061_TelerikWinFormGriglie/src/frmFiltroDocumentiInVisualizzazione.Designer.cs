namespace TelerikWinFormGriglie
{
    partial class frmFiltroDocumentiInVisualizzazione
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFiltroDocumentiInVisualizzazione));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.btnDocumentoLetto = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRefresh = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzaDocumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnImpostaVisibilita = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnSelezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnVisualizzaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzatuttiUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdElencodocVis = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnViewDoc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencodocVis)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencodocVis.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnDocumentoLetto
            // 
            this.btnDocumentoLetto.AccessibleDescription = "Imposta come letto";
            this.btnDocumentoLetto.AccessibleName = "Imposta come letto";
            this.btnDocumentoLetto.AutoSize = true;
            this.btnDocumentoLetto.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDocumentoLetto.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDocumentoLetto.Image = ((System.Drawing.Image)(resources.GetObject("btnDocumentoLetto.Image")));
            this.btnDocumentoLetto.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDocumentoLetto.Name = "btnDocumentoLetto";
            this.btnDocumentoLetto.Text = "Ho letto";
            this.btnDocumentoLetto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnDocumentoLetto.ToolTipText = "Ho letto";
            this.btnDocumentoLetto.Click += new System.EventHandler(this.btnDocumentoLetto_Click);
            // 
            // btnRefresh
            // 
            this.btnRefresh.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRefresh.DescriptionFont = null;
            this.btnRefresh.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRefresh.Image = ((System.Drawing.Image)(resources.GetObject("btnRefresh.Image")));
            this.btnRefresh.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.Text = "Aggiorna";
            this.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRefresh.ToolTipText = "Aggiorna";
            this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
            // 
            // rdmnuStrumenti
            // 
            this.rdmnuStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuStrumenti.Image")));
            this.rdmnuStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnVisualizzaDocumenti,
            this.btnImpostaVisibilita,
            this.radMenuSeparatorItem1,
            this.btnSelezionaTutti,
            this.btnDeselezionaTutti,
            this.radMenuSeparatorItem2,
            this.btnVisualizzaTutti,
            this.btnVisualizzatuttiUtenti});
            this.rdmnuStrumenti.Name = "rdmnuStrumenti";
            this.rdmnuStrumenti.Text = "Strumenti";
            this.rdmnuStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuStrumenti.ToolTipText = "Strumenti";
            // 
            // btnVisualizzaDocumenti
            // 
            this.btnVisualizzaDocumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaDocumenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVisualizzaDocumenti.Image = null;
            this.btnVisualizzaDocumenti.Name = "btnVisualizzaDocumenti";
            this.btnVisualizzaDocumenti.PopupDirection = Telerik.WinControls.UI.RadDirection.Right;
            this.btnVisualizzaDocumenti.Text = "Visualizza documenti";
            this.btnVisualizzaDocumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaDocumenti.ToolTipText = "Visualizza documenti";
            this.btnVisualizzaDocumenti.Click += new System.EventHandler(this.BtnVisualizzaDocumenti_Click);
            // 
            // btnImpostaVisibilita
            // 
            this.btnImpostaVisibilita.BorderHighlightColor = System.Drawing.Color.White;
            this.btnImpostaVisibilita.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnImpostaVisibilita.Image = null;
            this.btnImpostaVisibilita.Name = "btnImpostaVisibilita";
            this.btnImpostaVisibilita.Text = "Imposta visibilità";
            this.btnImpostaVisibilita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnImpostaVisibilita.ToolTipText = "Imposta visibilità";
            this.btnImpostaVisibilita.Click += new System.EventHandler(this.btnImpostaVisibilita_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnSelezionaTutti
            // 
            this.btnSelezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelezionaTutti.Image = null;
            this.btnSelezionaTutti.Name = "btnSelezionaTutti";
            this.btnSelezionaTutti.Text = "Selezione tutti";
            this.btnSelezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaTutti.ToolTipText = "Selezione tutti";
            this.btnSelezionaTutti.Click += new System.EventHandler(this.btnSelezionaTutti_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeselezionaTutti.Image = null;
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Text = "Deseleziona tutti";
            this.btnDeselezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaTutti.ToolTipText = "Deseleziona tutti";
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnVisualizzaTutti
            // 
            this.btnVisualizzaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVisualizzaTutti.Image = null;
            this.btnVisualizzaTutti.Name = "btnVisualizzaTutti";
            this.btnVisualizzaTutti.Text = "Visualizza tutti i miei documenti";
            this.btnVisualizzaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaTutti.ToolTipText = "Visualizza tutti i miei documenti";
            this.btnVisualizzaTutti.Click += new System.EventHandler(this.btnVisualizzaTutti_Click);
            // 
            // btnVisualizzatuttiUtenti
            // 
            this.btnVisualizzatuttiUtenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzatuttiUtenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVisualizzatuttiUtenti.Image = null;
            this.btnVisualizzatuttiUtenti.Name = "btnVisualizzatuttiUtenti";
            this.btnVisualizzatuttiUtenti.Text = "Visualizza i documenti di tutti gli utenti";
            this.btnVisualizzatuttiUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzatuttiUtenti.ToolTipText = "Visualizza i documenti di tutti gli utenti";
            this.btnVisualizzatuttiUtenti.Click += new System.EventHandler(this.btnVisualizzatuttiUtenti_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // grdElencodocVis
            // 
            this.grdElencodocVis.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElencodocVis.Location = new System.Drawing.Point(0, 52);
            this.grdElencodocVis.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdElencodocVis.MasterTemplate.AllowAddNewRow = false;
            this.grdElencodocVis.MasterTemplate.AllowDeleteRow = false;
            this.grdElencodocVis.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdElencodocVis.MasterTemplate.EnableFiltering = true;
            this.grdElencodocVis.MasterTemplate.EnableGrouping = false;
            this.grdElencodocVis.MasterTemplate.ShowFilteringRow = false;
            this.grdElencodocVis.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdElencodocVis.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdElencodocVis.Name = "grdElencodocVis";
            this.grdElencodocVis.ShowHeaderCellButtons = true;
            this.grdElencodocVis.Size = new System.Drawing.Size(692, 315);
            this.grdElencodocVis.TabIndex = 0;
            this.grdElencodocVis.RowFormatting += new Telerik.WinControls.UI.RowFormattingEventHandler(this.grdElencodocVis_RowFormatting);
            this.grdElencodocVis.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdElencodocVis_CellBeginEdit);
            this.grdElencodocVis.DoubleClick += new System.EventHandler(this.grdElencodocVis_DoubleClick);
            // 
            // btnViewDoc
            // 
            this.btnViewDoc.AccessibleName = "Visualizza Documenti";
            this.btnViewDoc.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnViewDoc.Image = ((System.Drawing.Image)(resources.GetObject("btnViewDoc.Image")));
            this.btnViewDoc.Name = "btnViewDoc";
            this.btnViewDoc.Text = "Visualizza Documenti ";
            this.btnViewDoc.ToolTipText = "Visualizza Documenti";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnDocumentoLetto,
            this.btnRefresh,
            this.rdmnuStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(692, 52);
            this.radMenu.TabIndex = 56;
            // 
            // frmFiltroDocumentiInVisualizzazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdElencodocVis);
            this.Controls.Add(this.radMenu);
            this.Name = "frmFiltroDocumentiInVisualizzazione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Documenti in visione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFiltroDocumentiInVisualizzazione_FormClosed);
            this.Load += new System.EventHandler(this.frmFiltroDocumentiInVisualizzazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdElencodocVis.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencodocVis)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzaDocumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnViewDoc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdElencodocVis;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDocumentoLetto;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzatuttiUtenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnImpostaVisibilita;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeselezionaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSelezionaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRefresh;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenu radMenu;
    }
}
