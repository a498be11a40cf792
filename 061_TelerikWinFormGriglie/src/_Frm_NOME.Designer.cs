namespace TelerikWinFormGriglie
{
    partial class _Frm_NOME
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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(_Frm_NOME));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.tlbSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEliminaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.pnlNomeForm = new Telerik.WinControls.UI.RadPanel();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
            this.grdRecord = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.pnlNomeForm)).BeginInit();
            this.pnlNomeForm.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // tlbSalva
            // 
            this.tlbSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbSalva.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Image")));
            this.tlbSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbSalva.Name = "tlbSalva";
            this.tlbSalva.Tag = "";
            this.tlbSalva.Text = "Salva";
            this.tlbSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbSalva.ToolTipText = "Salva";
            this.tlbSalva.Click += new System.EventHandler(this.tlbSalva_Click);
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
            this.tlbEliminaRiga.Click += new System.EventHandler(this.tlbEliminaRiga_Click);
            // 
            // tlbChiudi
            // 
            this.tlbChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbChiudi.Image = ((System.Drawing.Image)(resources.GetObject("tlbChiudi.Image")));
            this.tlbChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbChiudi.Name = "tlbChiudi";
            this.tlbChiudi.Tag = "Esci";
            this.tlbChiudi.Text = "Chiudi";
            this.tlbChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbChiudi.ToolTipText = "Chiudi";
            this.tlbChiudi.Click += new System.EventHandler(this.tlbChiudi_Click);
            // 
            // tlbStrumenti
            // 
            this.tlbStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbStrumenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("tlbStrumenti.Image")));
            this.tlbStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbElimina,
            this.tlbEliminaTutti,
            this.radMenuSeparatorItem1});
            this.tlbStrumenti.Name = "tlbStrumenti";
            this.tlbStrumenti.Text = "Strumenti";
            this.tlbStrumenti.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbStrumenti.ToolTipText = "Strumenti";
            // 
            // tlbElimina
            // 
            this.tlbElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbElimina.Image = ((System.Drawing.Image)(resources.GetObject("tlbElimina.Image")));
            this.tlbElimina.Name = "tlbElimina";
            this.tlbElimina.Text = "Elimina";
            this.tlbElimina.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.tlbElimina.ToolTipText = "Elimina";
            // 
            // tlbEliminaTutti
            // 
            this.tlbEliminaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbEliminaTutti.Image = ((System.Drawing.Image)(resources.GetObject("tlbEliminaTutti.Image")));
            this.tlbEliminaTutti.Name = "tlbEliminaTutti";
            this.tlbEliminaTutti.Text = "Elimina Tutti";
            this.tlbEliminaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.tlbEliminaTutti.ToolTipText = "Elimina Tutti";
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlNomeForm
            // 
            this.pnlNomeForm.Controls.Add(this.grdRecord);
            this.pnlNomeForm.Controls.Add(this.rdMenuForm);
            this.pnlNomeForm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlNomeForm.Location = new System.Drawing.Point(0, 0);
            this.pnlNomeForm.Name = "pnlNomeForm";
            this.pnlNomeForm.Size = new System.Drawing.Size(692, 367);
            this.pnlNomeForm.TabIndex = 1;
            // 
            // rdMenuForm
            // 
            this.rdMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalva,
            this.tlbNuovaRiga,
            this.tlbRipristinaRiga,
            this.tlbEliminaRiga,
            this.tlbStrumenti,
            this.tlbChiudi});
            this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
            this.rdMenuForm.Name = "rdMenuForm";
            this.rdMenuForm.Size = new System.Drawing.Size(692, 53);
            this.rdMenuForm.TabIndex = 0;
            // 
            // grdRecord
            // 
            this.grdRecord.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRecord.Location = new System.Drawing.Point(0, 53);
            // 
            // grdRecord
            // 
            this.grdRecord.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdRecord.MasterTemplate.AllowCellContextMenu = false;
            this.grdRecord.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdRecord.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdRecord.MasterTemplate.EnableFiltering = true;
            this.grdRecord.MasterTemplate.EnableGrouping = false;
            this.grdRecord.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdRecord.Name = "grdRecord";
            this.grdRecord.Size = new System.Drawing.Size(692, 314);
            this.grdRecord.TabIndex = 1;
            // 
            // _Frm_NOME
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.pnlNomeForm);
            this.Name = "_Frm_NOME";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Descrizione della form";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this._Frm_NOME_FormClosed);
            this.Load += new System.EventHandler(this._Frm_NOME_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlNomeForm)).EndInit();
            this.pnlNomeForm.ResumeLayout(false);
            this.pnlNomeForm.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbRipristinaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEliminaTutti;
        private Telerik.WinControls.UI.RadMenu rdMenuForm;
        private Telerik.WinControls.UI.RadPanel pnlNomeForm;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdRecord;
    }
}
