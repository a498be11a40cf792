namespace TelerikWinFormGriglie
{
    partial class Frm_Gruppo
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Gruppo));
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnTipiFileGestibili = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnAssociaUtentiGruppo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCopiaImpostazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnDirittiCategoria = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDirittiTabellaBase = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDirittiFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDirittiDitta = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDirittiLotti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 53);
            // 
            // grd.MasterTemplate
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 314);
            this.grd.TabIndex = 0;
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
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
            this.btnSalva.Click += new System.EventHandler(this.btnSalvaRiga_Click);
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
            this.btnRipristina.Tag = "Ripristina riga";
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
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTipiFileGestibili,
            this.radMenuSeparatorItem3,
            this.btnAssociaUtentiGruppo,
            this.radMenuSeparatorItem2,
            this.btnCopiaImpostazioni,
            this.radMenuSeparatorItem1,
            this.btnDirittiCategoria,
            this.btnDirittiTabellaBase,
            this.btnDirittiFascicolo,
            this.btnDirittiDitta,
            this.btnDirittiLotti});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnTipiFileGestibili
            // 
            this.btnTipiFileGestibili.BorderHighlightColor = System.Drawing.Color.White;
            this.btnTipiFileGestibili.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnTipiFileGestibili.Image = null;
            this.btnTipiFileGestibili.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnTipiFileGestibili.Name = "btnTipiFileGestibili";
            this.btnTipiFileGestibili.Tag = "Tipi di file gestibili";
            this.btnTipiFileGestibili.Text = "Tipi di file gestibili";
            this.btnTipiFileGestibili.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnTipiFileGestibili.ToolTipText = "Tipi di file gestibili";
            this.btnTipiFileGestibili.Click += new System.EventHandler(this.btnTipiFileGestibili_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnAssociaUtentiGruppo
            // 
            this.btnAssociaUtentiGruppo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAssociaUtentiGruppo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAssociaUtentiGruppo.Image = null;
            this.btnAssociaUtentiGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAssociaUtentiGruppo.Name = "btnAssociaUtentiGruppo";
            this.btnAssociaUtentiGruppo.StretchVertically = true;
            this.btnAssociaUtentiGruppo.Tag = "Associazione gruppo agli utenti di sistema";
            this.btnAssociaUtentiGruppo.Text = "Associazione gruppo agli utenti di sistema";
            this.btnAssociaUtentiGruppo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAssociaUtentiGruppo.ToolTipText = "Associazione gruppo agli utenti di sistema";
            this.btnAssociaUtentiGruppo.Click += new System.EventHandler(this.btnAssociaUtentiGruppo_Click);
            // 
            // btnCopiaImpostazioni
            // 
            this.btnCopiaImpostazioni.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCopiaImpostazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCopiaImpostazioni.Image = null;
            this.btnCopiaImpostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCopiaImpostazioni.Name = "btnCopiaImpostazioni";
            this.btnCopiaImpostazioni.Text = "Copia impostazioni";
            this.btnCopiaImpostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCopiaImpostazioni.ToolTipText = "Copia impostazioni";
            this.btnCopiaImpostazioni.Click += new System.EventHandler(this.btnCopiaImpostazioni_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnDirittiCategoria
            // 
            this.btnDirittiCategoria.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiCategoria.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDirittiCategoria.Image = null;
            this.btnDirittiCategoria.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDirittiCategoria.Name = "btnDirittiCategoria";
            this.btnDirittiCategoria.Tag = "Diritti categoria";
            this.btnDirittiCategoria.Text = "Diritti categoria";
            this.btnDirittiCategoria.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiCategoria.ToolTipText = "Diritti categoria";
            this.btnDirittiCategoria.Click += new System.EventHandler(this.btnDirittiCategoria_Click);
            // 
            // btnDirittiTabellaBase
            // 
            this.btnDirittiTabellaBase.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiTabellaBase.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDirittiTabellaBase.Image = null;
            this.btnDirittiTabellaBase.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDirittiTabellaBase.Name = "btnDirittiTabellaBase";
            this.btnDirittiTabellaBase.Tag = "Diritti tabella di base";
            this.btnDirittiTabellaBase.Text = "Diritti tabella di base";
            this.btnDirittiTabellaBase.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiTabellaBase.ToolTipText = "Diritti tabella di base";
            this.btnDirittiTabellaBase.Click += new System.EventHandler(this.btnDirittiTabellaBase_Click);
            // 
            // btnDirittiFascicolo
            // 
            this.btnDirittiFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiFascicolo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDirittiFascicolo.Image = null;
            this.btnDirittiFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDirittiFascicolo.Name = "btnDirittiFascicolo";
            this.btnDirittiFascicolo.Text = "Diritti fascicolo";
            this.btnDirittiFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiFascicolo.ToolTipText = "Diritti fascicolo";
            this.btnDirittiFascicolo.Click += new System.EventHandler(this.btnDirittiFascicolo_Click);
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiDitta.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDirittiDitta.Image = null;
            this.btnDirittiDitta.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Tag = "Diritti ditta ";
            this.btnDirittiDitta.Text = "Diritti ditta ";
            this.btnDirittiDitta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiDitta.ToolTipText = "Diritti ditta ";
            this.btnDirittiDitta.Click += new System.EventHandler(this.btnDirittiDitte_Click);
            // 
            // btnDirittiLotti
            // 
            this.btnDirittiLotti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiLotti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDirittiLotti.Image = null;
            this.btnDirittiLotti.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDirittiLotti.Name = "btnDirittiLotti";
            this.btnDirittiLotti.Tag = "Diritti lotti";
            this.btnDirittiLotti.Text = "Diritti lotti";
            this.btnDirittiLotti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiLotti.ToolTipText = "Diritti lotti";
            this.btnDirittiLotti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnDirittiLotti.Click += new System.EventHandler(this.btnDirittiLotti_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // Frm_Gruppo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_Gruppo";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Gestione gruppi";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Gruppo_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Gruppo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAssociaUtentiGruppo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnTipiFileGestibili;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDirittiCategoria;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDirittiTabellaBase;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDirittiFascicolo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDirittiLotti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDirittiDitta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCopiaImpostazioni;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    }
}
