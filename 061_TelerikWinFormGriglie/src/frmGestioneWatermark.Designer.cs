namespace TelerikWinFormGriglie
{
    partial class frmGestioneWatermark
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmGestioneWatermark));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.mnuNsoConfigurazioneCartelle = new Telerik.WinControls.UI.RadMenu();
            this.pvSetting = new Telerik.WinControls.UI.RadPageView();
            this.pvpImpostazioni = new Telerik.WinControls.UI.RadPageViewPage();
            this.cbFontNome = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList();
            this.txtFontColore = new Telerik.WinControls.UI.RadColorBox();
            this.chkAbilitaWatermark = new Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox();
            this.lblFontNome = new Telerik.WinControls.UI.RadLabel();
            this.txtTestoWatermark = new Telerik.WinControls.UI.RadTextBox();
            this.lblFontColore = new Telerik.WinControls.UI.RadLabel();
            this.lblTestoWatermark = new Telerik.WinControls.UI.RadLabel();
            this.pvpAvanzate = new Telerik.WinControls.UI.RadPageViewPage();
            this.grdRecord = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.pnlOpzioni = new Telerik.WinControls.UI.RadPanel();
            this.chkPrimaPagPdf = new Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
            this.tlbNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.mnuNsoConfigurazioneCartelle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pvSetting)).BeginInit();
            this.pvSetting.SuspendLayout();
            this.pvpImpostazioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbFontNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFontColore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaWatermark)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFontNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestoWatermark)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFontColore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTestoWatermark)).BeginInit();
            this.pvpAvanzate.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlOpzioni)).BeginInit();
            this.pnlOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkPrimaPagPdf)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.DropDownHeaderImage = ((System.Drawing.Image)(resources.GetObject("btnSalva.DropDownHeaderImage")));
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // mnuNsoConfigurazioneCartelle
            // 
            this.mnuNsoConfigurazioneCartelle.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.mnuNsoConfigurazioneCartelle.Location = new System.Drawing.Point(0, 0);
            this.mnuNsoConfigurazioneCartelle.Name = "mnuNsoConfigurazioneCartelle";
            this.mnuNsoConfigurazioneCartelle.Size = new System.Drawing.Size(692, 50);
            this.mnuNsoConfigurazioneCartelle.TabIndex = 2;
            // 
            // pvSetting
            // 
            this.pvSetting.Controls.Add(this.pvpImpostazioni);
            this.pvSetting.Controls.Add(this.pvpAvanzate);
            this.pvSetting.DefaultPage = this.pvpImpostazioni;
            this.pvSetting.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pvSetting.Location = new System.Drawing.Point(0, 50);
            this.pvSetting.Name = "pvSetting";
            this.pvSetting.SelectedPage = this.pvpImpostazioni;
            this.pvSetting.Size = new System.Drawing.Size(692, 417);
            this.pvSetting.TabIndex = 18;
            this.pvSetting.SelectedPageChanged += new System.EventHandler(this.pvSetting_SelectedPageChanged);
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.pvSetting.GetChildAt(0))).StripButtons = unchecked((Telerik.WinControls.UI.StripViewButtons)(-1));
            // 
            // pvpImpostazioni
            // 
            this.pvpImpostazioni.Controls.Add(this.cbFontNome);
            this.pvpImpostazioni.Controls.Add(this.txtFontColore);
            this.pvpImpostazioni.Controls.Add(this.chkAbilitaWatermark);
            this.pvpImpostazioni.Controls.Add(this.lblFontNome);
            this.pvpImpostazioni.Controls.Add(this.txtTestoWatermark);
            this.pvpImpostazioni.Controls.Add(this.lblFontColore);
            this.pvpImpostazioni.Controls.Add(this.lblTestoWatermark);
            this.pvpImpostazioni.ItemSize = new System.Drawing.SizeF(40F, 29F);
            this.pvpImpostazioni.Location = new System.Drawing.Point(6, 35);
            this.pvpImpostazioni.Name = "pvpImpostazioni";
            this.pvpImpostazioni.Size = new System.Drawing.Size(680, 376);
            this.pvpImpostazioni.Text = "Base";
            // 
            // cbFontNome
            // 
            this.cbFontNome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbFontNome.Location = new System.Drawing.Point(130, 76);
            this.cbFontNome.Name = "cbFontNome";
            this.cbFontNome.Size = new System.Drawing.Size(401, 23);
            this.cbFontNome.TabIndex = 2;
            // 
            // txtFontColore
            // 
            this.txtFontColore.Location = new System.Drawing.Point(130, 105);
            this.txtFontColore.Name = "txtFontColore";
            this.txtFontColore.Size = new System.Drawing.Size(200, 22);
            this.txtFontColore.TabIndex = 3;
            // 
            // chkAbilitaWatermark
            // 
            this.chkAbilitaWatermark.Location = new System.Drawing.Point(6, 12);
            this.chkAbilitaWatermark.Name = "chkAbilitaWatermark";
            this.chkAbilitaWatermark.Size = new System.Drawing.Size(190, 18);
            this.chkAbilitaWatermark.TabIndex = 0;
            this.chkAbilitaWatermark.Text = "Abilita inserimento Watermark";
            // 
            // lblFontNome
            // 
            this.lblFontNome.Location = new System.Drawing.Point(6, 80);
            this.lblFontNome.Name = "lblFontNome";
            this.lblFontNome.Size = new System.Drawing.Size(31, 19);
            this.lblFontNome.TabIndex = 4;
            this.lblFontNome.Text = "Font";
            // 
            // txtTestoWatermark
            // 
            this.txtTestoWatermark.Location = new System.Drawing.Point(130, 47);
            this.txtTestoWatermark.Name = "txtTestoWatermark";
            this.txtTestoWatermark.Size = new System.Drawing.Size(401, 23);
            this.txtTestoWatermark.TabIndex = 1;
            // 
            // lblFontColore
            // 
            this.lblFontColore.Location = new System.Drawing.Point(6, 108);
            this.lblFontColore.Name = "lblFontColore";
            this.lblFontColore.Size = new System.Drawing.Size(42, 19);
            this.lblFontColore.TabIndex = 6;
            this.lblFontColore.Text = "Colore";
            // 
            // lblTestoWatermark
            // 
            this.lblTestoWatermark.Location = new System.Drawing.Point(6, 51);
            this.lblTestoWatermark.Name = "lblTestoWatermark";
            this.lblTestoWatermark.Size = new System.Drawing.Size(118, 19);
            this.lblTestoWatermark.TabIndex = 2;
            this.lblTestoWatermark.Text = "Testo da visualizzare";
            // 
            // pvpAvanzate
            // 
            this.pvpAvanzate.Controls.Add(this.grdRecord);
            this.pvpAvanzate.Controls.Add(this.pnlOpzioni);
            this.pvpAvanzate.Controls.Add(this.rdMenuForm);
            this.pvpAvanzate.ItemSize = new System.Drawing.SizeF(65F, 29F);
            this.pvpAvanzate.Location = new System.Drawing.Point(6, 35);
            this.pvpAvanzate.Name = "pvpAvanzate";
            this.pvpAvanzate.Size = new System.Drawing.Size(680, 376);
            this.pvpAvanzate.Text = "Avanzato";
            // 
            // grdRecord
            // 
            this.grdRecord.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRecord.Location = new System.Drawing.Point(0, 114);
            // 
            // 
            // 
            this.grdRecord.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdRecord.MasterTemplate.AllowDeleteRow = false;
            this.grdRecord.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdRecord.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grdRecord.MasterTemplate.EnableFiltering = true;
            this.grdRecord.MasterTemplate.EnableGrouping = false;
            this.grdRecord.MasterTemplate.ShowFilteringRow = false;
            this.grdRecord.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdRecord.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdRecord.Name = "grdRecord";
            this.grdRecord.ShowHeaderCellButtons = true;
            this.grdRecord.Size = new System.Drawing.Size(680, 262);
            this.grdRecord.TabIndex = 0;
            // 
            // pnlOpzioni
            // 
            this.pnlOpzioni.Controls.Add(this.chkPrimaPagPdf);
            this.pnlOpzioni.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlOpzioni.Location = new System.Drawing.Point(0, 53);
            this.pnlOpzioni.Name = "pnlOpzioni";
            this.pnlOpzioni.RootElement.FocusBorderColor = System.Drawing.Color.Gray;
            this.pnlOpzioni.RootElement.FocusBorderWidth = 3;
            this.pnlOpzioni.RootElement.Opacity = 1D;
            this.pnlOpzioni.Size = new System.Drawing.Size(680, 61);
            this.pnlOpzioni.TabIndex = 3;
            // 
            // chkPrimaPagPdf
            // 
            this.chkPrimaPagPdf.Location = new System.Drawing.Point(15, 17);
            this.chkPrimaPagPdf.Name = "chkPrimaPagPdf";
            this.chkPrimaPagPdf.Size = new System.Drawing.Size(244, 18);
            this.chkPrimaPagPdf.TabIndex = 8;
            this.chkPrimaPagPdf.Text = "Inserimento di una copertina nel file .pdf";
            // 
            // rdMenuForm
            // 
            this.rdMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbNuovaRiga,
            this.tlbRipristinaRiga,
            this.tlbEliminaRiga});
            this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
            this.rdMenuForm.Name = "rdMenuForm";
            this.rdMenuForm.Size = new System.Drawing.Size(680, 53);
            this.rdMenuForm.TabIndex = 1;
            // 
            // tlbNuovaRiga
            // 
            this.tlbNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("tlbNuovaRiga.Image")));
            this.tlbNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbNuovaRiga.Name = "tlbNuovaRiga";
            this.tlbNuovaRiga.Tag = "";
            this.tlbNuovaRiga.Text = "Nuova riga";
            this.tlbNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbNuovaRiga.ToolTipText = "Nuova riga";
            this.tlbNuovaRiga.UseCompatibleTextRendering = true;
            this.tlbNuovaRiga.Click += new System.EventHandler(this.tlbNuovaRiga_Click);
            // 
            // tlbRipristinaRiga
            // 
            this.tlbRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("tlbRipristinaRiga.Image")));
            this.tlbRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbRipristinaRiga.Name = "tlbRipristinaRiga";
            this.tlbRipristinaRiga.Tag = "";
            this.tlbRipristinaRiga.Text = "Ripristina riga";
            this.tlbRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbRipristinaRiga.ToolTipText = "Ripristina riga";
            this.tlbRipristinaRiga.UseCompatibleTextRendering = true;
            this.tlbRipristinaRiga.Click += new System.EventHandler(this.tlbRipristinaRiga_Click);
            // 
            // tlbEliminaRiga
            // 
            this.tlbEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("tlbEliminaRiga.Image")));
            this.tlbEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbEliminaRiga.Name = "tlbEliminaRiga";
            this.tlbEliminaRiga.Tag = "";
            this.tlbEliminaRiga.Text = "Elimina riga";
            this.tlbEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbEliminaRiga.ToolTipText = "Elimina riga";
            this.tlbEliminaRiga.UseCompatibleTextRendering = true;
            this.tlbEliminaRiga.Click += new System.EventHandler(this.tlbEliminaRiga_Click);
            // 
            // frmGestioneWatermark
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 467);
            this.Controls.Add(this.pvSetting);
            this.Controls.Add(this.mnuNsoConfigurazioneCartelle);
            this.Name = "frmGestioneWatermark";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Gestione Watermark";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmGestioneWatermark_FormClosed);
            this.Load += new System.EventHandler(this.frmGestioneWatermark_Load);
            ((System.ComponentModel.ISupportInitialize)(this.mnuNsoConfigurazioneCartelle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pvSetting)).EndInit();
            this.pvSetting.ResumeLayout(false);
            this.pvpImpostazioni.ResumeLayout(false);
            this.pvpImpostazioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbFontNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFontColore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaWatermark)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFontNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestoWatermark)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFontColore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTestoWatermark)).EndInit();
            this.pvpAvanzate.ResumeLayout(false);
            this.pvpAvanzate.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlOpzioni)).EndInit();
            this.pnlOpzioni.ResumeLayout(false);
            this.pnlOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkPrimaPagPdf)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        private Telerik.WinControls.UI.RadMenu mnuNsoConfigurazioneCartelle;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadPageView pvSetting;
        private Telerik.WinControls.UI.RadPageViewPage pvpImpostazioni;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDropDownList cbFontNome;
        private Telerik.WinControls.UI.RadColorBox txtFontColore;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox chkAbilitaWatermark;
        private Telerik.WinControls.UI.RadLabel lblFontNome;
        private Telerik.WinControls.UI.RadTextBox txtTestoWatermark;
        private Telerik.WinControls.UI.RadLabel lblFontColore;
        private Telerik.WinControls.UI.RadLabel lblTestoWatermark;
        private Telerik.WinControls.UI.RadPageViewPage pvpAvanzate;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdRecord;
        private Telerik.WinControls.UI.RadMenu rdMenuForm;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbRipristinaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEliminaRiga;
        private Telerik.WinControls.UI.RadPanel pnlOpzioni;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadCheckBox chkPrimaPagPdf;
    }
}
