using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    partial class frm_Newform
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate.</param>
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
        /// Metodo necessario per il supporto della finestra di progettazione.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_Newform));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.tlbSalva = new VELTADEX_RadMenuItem();
            this.tlbNuovaRiga = new VELTADEX_RadMenuItem();
            this.tlbRipristinaRiga = new VELTADEX_RadMenuItem();
            this.tlbEliminaRiga = new VELTADEX_RadMenuItem();
            this.tlbChiudi = new VELTADEX_RadMenuItem();
            this.grdRecord = new VELTADEX_RadGridView();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
            this.tlbStrumenti = new VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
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
            // grdRecord
            // 
            this.grdRecord.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRecord.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grdRecord.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdRecord.MasterTemplate.AllowCellContextMenu = false;
            this.grdRecord.MasterTemplate.AllowDeleteRow = false;
            this.grdRecord.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdRecord.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdRecord.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Id";
            gridViewTextBoxColumn1.HeaderText = "ID";
            gridViewTextBoxColumn1.Name = "column_id";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 662;
            this.grdRecord.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1});
            this.grdRecord.MasterTemplate.EnableFiltering = true;
            this.grdRecord.MasterTemplate.EnableGrouping = false;
            this.grdRecord.MasterTemplate.ShowFilteringRow = false;
            this.grdRecord.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdRecord.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdRecord.Name = "grdRecord";
            this.grdRecord.ShowHeaderCellButtons = true;
            this.grdRecord.Size = new System.Drawing.Size(692, 314);
            this.grdRecord.TabIndex = 1;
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
            // tlbStrumenti
            // 
            this.tlbStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("tlbStrumenti.Image")));
            this.tlbStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbStrumenti.Name = "tlbStrumenti";
            this.tlbStrumenti.Text = "Strumenti";
            this.tlbStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbStrumenti.ToolTipText = "Strumenti";
            // 
            // frm_Newform
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdRecord);
            this.Controls.Add(this.rdMenuForm);
            this.Name = "frm_Newform";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Newform title";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_Newform_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_Newform_FormClosed);
            this.Load += new System.EventHandler(this.frm_Newform_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu rdMenuForm;
        private VELTADEX_RadMenuItem tlbSalva;
        private VELTADEX_RadMenuItem tlbNuovaRiga;
        private VELTADEX_RadMenuItem tlbEliminaRiga;
        private VELTADEX_RadMenuItem tlbRipristinaRiga;
        private VELTADEX_RadMenuItem tlbChiudi;
        private VELTADEX_RadGridView grdRecord;
        private VELTADEX_RadMenuItem tlbStrumenti;
    }
}
