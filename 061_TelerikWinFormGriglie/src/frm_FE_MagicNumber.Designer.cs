namespace TelerikWinFormGriglie
{
    
    public partial class frm_FE_MagicNumber:Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_MagicNumber));
            Telerik.WinControls.UI.GridViewTextBoxColumn column_id = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn column_tipo = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn column_magicnumberhex = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn column_magicnumberiso = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn column_lunghezza = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn column_sistema = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition3 = new Telerik.WinControls.UI.TableViewDefinition();
            this.tlbSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdRecord = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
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
            this.grdRecord.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            column_id.FieldName = "Id";
            column_id.HeaderText = "ID";
            column_id.Name = "column_id";
            column_id.ReadOnly = true;
            column_id.Width = 47;
            column_tipo.FieldName = "Tipo";
            column_tipo.HeaderText = "Tipo";
            column_tipo.Name = "column_tipo";
            column_tipo.Width = 61;
            column_magicnumberhex.FieldName = "MagicNumberHex";
            column_magicnumberhex.HeaderText = "Magic number hex";
            column_magicnumberhex.Name = "column_magicnumberhex";
            column_magicnumberhex.Width = 152;
            column_magicnumberiso.FieldName = "MagicNumberIso";
            column_magicnumberiso.HeaderText = "Magic number iso";
            column_magicnumberiso.Name = "column_magicnumberiso";
            column_magicnumberiso.Width = 147;
            column_lunghezza.DataType = typeof(int);
            column_lunghezza.DecimalPlaces = 0;
            column_lunghezza.FieldName = "lunghezza";
            column_lunghezza.HeaderText = "Lunghezza";
            column_lunghezza.Name = "column_lunghezza";
            column_lunghezza.Width = 54;
            column_sistema.FieldName = "Sistema";
            column_sistema.HeaderText = "Sistema";
            column_sistema.Name = "column_sistema";
            column_sistema.ReadOnly = true;
            column_sistema.Width = 201;
            this.grdRecord.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            column_id,
            column_tipo,
            column_magicnumberhex,
            column_magicnumberiso,
            column_lunghezza,
            column_sistema});
            this.grdRecord.MasterTemplate.EnableFiltering = true;
            this.grdRecord.MasterTemplate.EnableGrouping = false;
            this.grdRecord.MasterTemplate.ShowFilteringRow = false;
            this.grdRecord.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdRecord.MasterTemplate.ViewDefinition = tableViewDefinition3;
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
            this.tlbChiudi});
            this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
            this.rdMenuForm.Name = "rdMenuForm";
            this.rdMenuForm.Size = new System.Drawing.Size(692, 53);
            this.rdMenuForm.TabIndex = 0;
            // 
            // frm_FE_MagicNumber
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdRecord);
            this.Controls.Add(this.rdMenuForm);
            this.Name = "frm_FE_MagicNumber";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Magic number";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_FE_MagicNumber_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_MagicNumber_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_MagicNumber_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRecord)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbRipristinaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbChiudi;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdRecord;
        private Telerik.WinControls.UI.RadMenu rdMenuForm;
    }
}
