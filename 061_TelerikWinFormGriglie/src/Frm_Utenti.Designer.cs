namespace TelerikWinFormGriglie
{
    partial class Frm_Utenti
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Utenti));
            this.grdUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumentiUtentiGruppo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmnuStrumentiUtenteModuli = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmnuStrumentiImportaActiveDirectory = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumentiConfCartelleLavoro = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuUtenti = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtenti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdUtenti
            // 
            this.grdUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdUtenti.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grdUtenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdUtenti.MasterTemplate.AllowDeleteRow = false;
            this.grdUtenti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdUtenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdUtenti.MasterTemplate.EnableFiltering = true;
            this.grdUtenti.MasterTemplate.ShowFilteringRow = false;
            this.grdUtenti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdUtenti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdUtenti.Name = "grdUtenti";
            this.grdUtenti.ShowHeaderCellButtons = true;
            this.grdUtenti.Size = new System.Drawing.Size(692, 314);
            this.grdUtenti.TabIndex = 0;
            this.grdUtenti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdUtenti.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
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
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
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
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // rdmnuStrumenti
            // 
            this.rdmnuStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmnuStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuStrumenti.Image")));
            this.rdmnuStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmnuStrumentiUtentiGruppo,
            this.radMenuSeparatorItem2,
            this.rdmnuStrumentiUtenteModuli,
            this.radMenuSeparatorItem1,
            this.rdmnuStrumentiImportaActiveDirectory,
            this.rdmnuStrumentiConfCartelleLavoro});
            this.rdmnuStrumenti.Name = "rdmnuStrumenti";
            this.rdmnuStrumenti.Text = "Strumenti";
            this.rdmnuStrumenti.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuStrumenti.ToolTipText = "Strumenti";
            // 
            // rdmnuStrumentiUtentiGruppo
            // 
            this.rdmnuStrumentiUtentiGruppo.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiUtentiGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumentiUtentiGruppo.Name = "rdmnuStrumentiUtentiGruppo";
            this.rdmnuStrumentiUtentiGruppo.Text = "Associazione utente ai gruppi di sistema";
            this.rdmnuStrumentiUtentiGruppo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiUtentiGruppo.ToolTipText = "Associazione utente ai gruppi di sistema";
            this.rdmnuStrumentiUtentiGruppo.Click += new System.EventHandler(this.rdmnuStrumentiUtentiGruppi_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // rdmnuStrumentiUtenteModuli
            // 
            this.rdmnuStrumentiUtenteModuli.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiUtenteModuli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumentiUtenteModuli.Name = "rdmnuStrumentiUtenteModuli";
            this.rdmnuStrumentiUtenteModuli.Text = "Associazione moduli licenza per utente";
            this.rdmnuStrumentiUtenteModuli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiUtenteModuli.ToolTipText = "Utente moduli licenza";
            this.rdmnuStrumentiUtenteModuli.Click += new System.EventHandler(this.rdmnuStrumentiUtenteModuli_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // rdmnuStrumentiImportaActiveDirectory
            // 
            this.rdmnuStrumentiImportaActiveDirectory.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiImportaActiveDirectory.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumentiImportaActiveDirectory.Name = "rdmnuStrumentiImportaActiveDirectory";
            this.rdmnuStrumentiImportaActiveDirectory.Text = "Importa utenti Active Directory";
            this.rdmnuStrumentiImportaActiveDirectory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiImportaActiveDirectory.ToolTipText = "Importa utenti Active Directory";
            this.rdmnuStrumentiImportaActiveDirectory.Click += new System.EventHandler(this.rdmnuStrumentiImportaActiveDirectory_Click);
            // 
            // rdmnuStrumentiConfCartelleLavoro
            // 
            this.rdmnuStrumentiConfCartelleLavoro.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiConfCartelleLavoro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumentiConfCartelleLavoro.Name = "rdmnuStrumentiConfCartelleLavoro";
            this.rdmnuStrumentiConfCartelleLavoro.Text = "Cartelle lavoro utente";
            this.rdmnuStrumentiConfCartelleLavoro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiConfCartelleLavoro.ToolTipText = "Cartelle lavoro utente";
            this.rdmnuStrumentiConfCartelleLavoro.Click += new System.EventHandler(this.rdmnuStrumentiCartelleLavoroUtente_Click);
            // 
            // radMenuUtenti
            // 
            this.radMenuUtenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.rdmnuStrumenti,
            this.btnChiudi});
            this.radMenuUtenti.Location = new System.Drawing.Point(0, 0);
            this.radMenuUtenti.Name = "radMenuUtenti";
            this.radMenuUtenti.Size = new System.Drawing.Size(692, 53);
            this.radMenuUtenti.TabIndex = 0;
            // 
            // Frm_Utenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdUtenti);
            this.Controls.Add(this.radMenuUtenti);
            this.Name = "Frm_Utenti";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Gestione utenti";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Utenti_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Utenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdUtenti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdUtenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiUtentiGruppo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiConfCartelleLavoro;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiImportaActiveDirectory;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiUtenteModuli;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenu radMenuUtenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
    }
}
