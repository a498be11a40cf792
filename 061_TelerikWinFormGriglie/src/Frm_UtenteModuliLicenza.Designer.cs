namespace TelerikWinFormGriglie
{
    partial class Frm_UtenteModuliLicenza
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_UtenteModuliLicenza));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.rdmnuSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanelForm = new Telerik.WinControls.UI.RadPanel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitModuliLicenza = new Telerik.WinControls.UI.SplitPanel();
            this.lstViewModuli = new Telerik.WinControls.UI.RadListView();
            this.splitUtenti = new Telerik.WinControls.UI.SplitPanel();
            this.grdViewUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuForm = new Telerik.WinControls.UI.RadMenu();
            this.rdmnuStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumentiSelezionaTuttiModuli = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuStrumentiDeselezionaTuttiModuli = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanelForm)).BeginInit();
            this.radPanelForm.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitModuliLicenza)).BeginInit();
            this.splitModuliLicenza.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lstViewModuli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitUtenti)).BeginInit();
            this.splitUtenti.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuForm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // rdmnuSalva
            // 
            this.rdmnuSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmnuSalva.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuSalva.Image")));
            this.rdmnuSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuSalva.Name = "rdmnuSalva";
            this.rdmnuSalva.Tag = "";
            this.rdmnuSalva.Text = "Salva";
            this.rdmnuSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuSalva.ToolTipText = "Salva";
            this.rdmnuSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // rdmnuChiudi
            // 
            this.rdmnuChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmnuChiudi.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuChiudi.Image")));
            this.rdmnuChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuChiudi.Name = "rdmnuChiudi";
            this.rdmnuChiudi.Tag = "Esci";
            this.rdmnuChiudi.Text = "Chiudi";
            this.rdmnuChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuChiudi.ToolTipText = "Chiudi";
            this.rdmnuChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radPanelForm
            // 
            this.radPanelForm.Controls.Add(this.radSplitContainer1);
            this.radPanelForm.Controls.Add(this.radMenuForm);
            this.radPanelForm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanelForm.Location = new System.Drawing.Point(0, 0);
            this.radPanelForm.Name = "radPanelForm";
            this.radPanelForm.Size = new System.Drawing.Size(692, 367);
            this.radPanelForm.TabIndex = 1;
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitModuliLicenza);
            this.radSplitContainer1.Controls.Add(this.splitUtenti);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 50);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 317);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 1;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitModuliLicenza
            // 
            this.splitModuliLicenza.Controls.Add(this.lstViewModuli);
            this.splitModuliLicenza.Location = new System.Drawing.Point(0, 0);
            this.splitModuliLicenza.Name = "splitModuliLicenza";
            this.splitModuliLicenza.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitModuliLicenza.Size = new System.Drawing.Size(203, 317);
            this.splitModuliLicenza.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.2032164F, 0F);
            this.splitModuliLicenza.SizeInfo.SplitterCorrection = new System.Drawing.Size(-139, 0);
            this.splitModuliLicenza.TabIndex = 0;
            this.splitModuliLicenza.TabStop = false;
            this.splitModuliLicenza.Text = "splitPanel1";
            // 
            // lstViewModuli
            // 
            this.lstViewModuli.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lstViewModuli.GroupItemSize = new System.Drawing.Size(200, 28);
            this.lstViewModuli.ItemSize = new System.Drawing.Size(200, 28);
            this.lstViewModuli.Location = new System.Drawing.Point(0, 0);
            this.lstViewModuli.MultiSelect = true;
            this.lstViewModuli.Name = "lstViewModuli";
            this.lstViewModuli.ShowCheckBoxes = true;
            this.lstViewModuli.Size = new System.Drawing.Size(203, 317);
            this.lstViewModuli.TabIndex = 1;
            this.lstViewModuli.ItemCheckedChanged += new Telerik.WinControls.UI.ListViewItemEventHandler(this.lstViewUtenti_ItemCheckedChanged);
            // 
            // splitUtenti
            // 
            this.splitUtenti.Controls.Add(this.grdViewUtenti);
            this.splitUtenti.Location = new System.Drawing.Point(211, 0);
            this.splitUtenti.Name = "splitUtenti";
            this.splitUtenti.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitUtenti.Size = new System.Drawing.Size(481, 317);
            this.splitUtenti.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.2032164F, 0F);
            this.splitUtenti.SizeInfo.SplitterCorrection = new System.Drawing.Size(139, 0);
            this.splitUtenti.TabIndex = 1;
            this.splitUtenti.TabStop = false;
            this.splitUtenti.Text = "splitPanel2";
            // 
            // grdViewUtenti
            // 
            this.grdViewUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdViewUtenti.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdViewUtenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdViewUtenti.MasterTemplate.AllowCellContextMenu = false;
            this.grdViewUtenti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdViewUtenti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdViewUtenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Login";
            gridViewTextBoxColumn1.HeaderText = "Utente";
            gridViewTextBoxColumn1.Name = "Login";
            gridViewTextBoxColumn1.Width = 63;
            gridViewCheckBoxColumn1.FieldName = "isAssegnato";
            gridViewCheckBoxColumn1.HeaderText = "Assegna";
            gridViewCheckBoxColumn1.Name = "isAssegnato";
            gridViewCheckBoxColumn1.Width = 88;
            gridViewCheckBoxColumn2.FieldName = "isRimuovi";
            gridViewCheckBoxColumn2.HeaderText = "Rimuovi";
            gridViewCheckBoxColumn2.Name = "isRimuovi";
            gridViewCheckBoxColumn2.Width = 87;
            gridViewTextBoxColumn2.FieldName = "ModuliAssegnati";
            gridViewTextBoxColumn2.HeaderText = "Moduli Assegnati";
            gridViewTextBoxColumn2.Name = "ModuliAssegnati";
            gridViewTextBoxColumn2.Width = 119;
            gridViewTextBoxColumn3.FieldName = "Opz_tutti";
            gridViewTextBoxColumn3.HeaderText = "Opz_tutti";
            gridViewTextBoxColumn3.Name = "Opz_tutti";
            gridViewTextBoxColumn3.Width = 94;
            this.grdViewUtenti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3});
            this.grdViewUtenti.MasterTemplate.EnableFiltering = true;
            this.grdViewUtenti.MasterTemplate.EnableGrouping = false;
            this.grdViewUtenti.MasterTemplate.ShowFilteringRow = false;
            this.grdViewUtenti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdViewUtenti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdViewUtenti.Name = "grdViewUtenti";
            this.grdViewUtenti.ShowHeaderCellButtons = true;
            this.grdViewUtenti.Size = new System.Drawing.Size(481, 317);
            this.grdViewUtenti.TabIndex = 1;
            this.grdViewUtenti.RowFormatting += new Telerik.WinControls.UI.RowFormattingEventHandler(this.grdViewUtenti_RowFormatting);
            this.grdViewUtenti.ValueChanged += new System.EventHandler(this.grdViewUtenti_ValueChanged);
            this.grdViewUtenti.ToolTipTextNeeded += new Telerik.WinControls.ToolTipTextNeededEventHandler(this.grdViewUtenti_ToolTipTextNeeded);
            // 
            // radMenuForm
            // 
            this.radMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmnuSalva,
            this.rdmnuStrumenti,
            this.rdmnuChiudi});
            this.radMenuForm.Location = new System.Drawing.Point(0, 0);
            this.radMenuForm.Name = "radMenuForm";
            this.radMenuForm.Size = new System.Drawing.Size(692, 50);
            this.radMenuForm.TabIndex = 0;
            // 
            // rdmnuStrumenti
            // 
            this.rdmnuStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuStrumenti.Image")));
            this.rdmnuStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmnuStrumentiSelezionaTuttiModuli,
            this.rdmnuStrumentiDeselezionaTuttiModuli});
            this.rdmnuStrumenti.Name = "rdmnuStrumenti";
            this.rdmnuStrumenti.Text = "Strumenti";
            this.rdmnuStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuStrumenti.ToolTipText = "Strumenti";
            // 
            // rdmnuStrumentiSelezionaTuttiModuli
            // 
            this.rdmnuStrumentiSelezionaTuttiModuli.AccessibleDescription = "Seleziona tutti moduli";
            this.rdmnuStrumentiSelezionaTuttiModuli.AccessibleName = "Seleziona tutti moduli";
            this.rdmnuStrumentiSelezionaTuttiModuli.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiSelezionaTuttiModuli.Name = "rdmnuStrumentiSelezionaTuttiModuli";
            this.rdmnuStrumentiSelezionaTuttiModuli.Text = "Seleziona tutti i moduli";
            this.rdmnuStrumentiSelezionaTuttiModuli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiSelezionaTuttiModuli.ToolTipText = "Seleziona tutti i moduli";
            this.rdmnuStrumentiSelezionaTuttiModuli.Click += new System.EventHandler(this.rdmnuStrumentiSelezionaTuttiModuli_Click);
            // 
            // rdmnuStrumentiDeselezionaTuttiModuli
            // 
            this.rdmnuStrumentiDeselezionaTuttiModuli.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumentiDeselezionaTuttiModuli.Name = "rdmnuStrumentiDeselezionaTuttiModuli";
            this.rdmnuStrumentiDeselezionaTuttiModuli.Text = "Deseleziona tutti moduli";
            this.rdmnuStrumentiDeselezionaTuttiModuli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuStrumentiDeselezionaTuttiModuli.ToolTipText = "Deseleziona tutti i moduli";
            this.rdmnuStrumentiDeselezionaTuttiModuli.Click += new System.EventHandler(this.rdmnuStrumentiDeselezionaTuttiModuli_Click);
            // 
            // Frm_UtenteModuliLicenza
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.radPanelForm);
            this.Name = "Frm_UtenteModuliLicenza";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Associazione moduli licenza per utente";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_UtenteModuliLicenza_FormClosed);
            this.Load += new System.EventHandler(this.Frm_UtenteModuliLicenza_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanelForm)).EndInit();
            this.radPanelForm.ResumeLayout(false);
            this.radPanelForm.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitModuliLicenza)).EndInit();
            this.splitModuliLicenza.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lstViewModuli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitUtenti)).EndInit();
            this.splitUtenti.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuChiudi;
        private Telerik.WinControls.UI.RadMenu radMenuForm;
        private Telerik.WinControls.UI.RadPanel radPanelForm;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitModuliLicenza;
        private Telerik.WinControls.UI.SplitPanel splitUtenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdViewUtenti;
        private Telerik.WinControls.UI.RadListView lstViewModuli;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiSelezionaTuttiModuli;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmnuStrumentiDeselezionaTuttiModuli;
    }
}
