namespace TorroTia
{
    partial class Frm_VisualizzaLog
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_VisualizzaLog));
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.pnRighePerTipo = new Telerik.WinControls.UI.RadPanel();
            this.cmbAvvertimenti = new Telerik.WinControls.UI.RadDropDownList();
            this.grpFiltri = new Telerik.WinControls.UI.RadGroupBox();
            this.opErrori = new Telerik.WinControls.UI.RadRadioButton();
            this.opAvvertimenti = new Telerik.WinControls.UI.RadRadioButton();
            this.opInformazioni = new Telerik.WinControls.UI.RadRadioButton();
            this.opTutti = new Telerik.WinControls.UI.RadRadioButton();
            this.cmdDataLog = new Telerik.WinControls.UI.RadDropDownList();
            this.lbLog = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitteBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grdLog = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnAggiorna = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.pnRighePerTipo)).BeginInit();
            this.pnRighePerTipo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAvvertimenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpFiltri)).BeginInit();
            this.grpFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opErrori)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opAvvertimenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInformazioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdDataLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitteBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem1.ToolTipText = "radMenuItem1";
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            this.radMenuItem2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem2.ToolTipText = "radMenuItem2";
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.AbilitaFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            this.AbilitaFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.AbilitaFiltri.ToolTipText = "Abilita Filtri";
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.DisabilitaFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            this.DisabilitaFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.DisabilitaFiltri.ToolTipText = "DisabilitaFiltri";
            // 
            // pnRighePerTipo
            // 
            this.pnRighePerTipo.Controls.Add(this.cmbAvvertimenti);
            this.pnRighePerTipo.Controls.Add(this.grpFiltri);
            this.pnRighePerTipo.Controls.Add(this.cmdDataLog);
            this.pnRighePerTipo.Controls.Add(this.lbLog);
            this.pnRighePerTipo.Controls.Add(this.cmbDitteBusiness);
            this.pnRighePerTipo.Controls.Add(this.lblDitte);
            this.pnRighePerTipo.Controls.Add(this.lblGruppo_CodDitta);
            this.pnRighePerTipo.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnRighePerTipo.Location = new System.Drawing.Point(0, 52);
            this.pnRighePerTipo.Name = "pnRighePerTipo";
            this.pnRighePerTipo.Size = new System.Drawing.Size(692, 204);
            this.pnRighePerTipo.TabIndex = 1;
            // 
            // cmbAvvertimenti
            // 
            this.cmbAvvertimenti.Location = new System.Drawing.Point(13, 157);
            this.cmbAvvertimenti.Name = "cmbAvvertimenti";
            this.cmbAvvertimenti.Size = new System.Drawing.Size(382, 23);
            this.cmbAvvertimenti.TabIndex = 40;
            this.cmbAvvertimenti.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAvvertimenti_SelectedIndexChanged);
            // 
            // grpFiltri
            // 
            this.grpFiltri.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpFiltri.Controls.Add(this.opErrori);
            this.grpFiltri.Controls.Add(this.opAvvertimenti);
            this.grpFiltri.Controls.Add(this.opInformazioni);
            this.grpFiltri.Controls.Add(this.opTutti);
            this.grpFiltri.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpFiltri.HeaderText = "Filtra per tipo record";
            this.grpFiltri.Location = new System.Drawing.Point(13, 83);
            this.grpFiltri.Name = "grpFiltri";
            this.grpFiltri.Size = new System.Drawing.Size(382, 68);
            this.grpFiltri.TabIndex = 39;
            this.grpFiltri.Text = "Filtra per tipo record";
            // 
            // opErrori
            // 
            this.opErrori.Location = new System.Drawing.Point(304, 30);
            this.opErrori.Name = "opErrori";
            this.opErrori.Size = new System.Drawing.Size(51, 19);
            this.opErrori.TabIndex = 3;
            this.opErrori.Text = "Errori";
            this.opErrori.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opErrori_MouseClick);
            // 
            // opAvvertimenti
            // 
            this.opAvvertimenti.Location = new System.Drawing.Point(219, 30);
            this.opAvvertimenti.Name = "opAvvertimenti";
            this.opAvvertimenti.Size = new System.Drawing.Size(53, 19);
            this.opAvvertimenti.TabIndex = 2;
            this.opAvvertimenti.Text = "Avvisi";
            this.opAvvertimenti.CausesValidationChanged += new System.EventHandler(this.opAvvertimenti_CausesValidationChanged);
            this.opAvvertimenti.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opAvvertimenti_MouseClick);
            // 
            // opInformazioni
            // 
            this.opInformazioni.Location = new System.Drawing.Point(97, 30);
            this.opInformazioni.Name = "opInformazioni";
            this.opInformazioni.Size = new System.Drawing.Size(90, 19);
            this.opInformazioni.TabIndex = 1;
            this.opInformazioni.Text = "Informazioni";
            this.opInformazioni.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opInformazioni_MouseClick);
            // 
            // opTutti
            // 
            this.opTutti.Location = new System.Drawing.Point(19, 30);
            this.opTutti.Name = "opTutti";
            this.opTutti.Size = new System.Drawing.Size(46, 19);
            this.opTutti.TabIndex = 0;
            this.opTutti.Text = "Tutti";
            this.opTutti.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opTutti_MouseClick);
            // 
            // cmdDataLog
            // 
            this.cmdDataLog.Location = new System.Drawing.Point(123, 44);
            this.cmdDataLog.Name = "cmdDataLog";
            this.cmdDataLog.Size = new System.Drawing.Size(557, 23);
            this.cmdDataLog.TabIndex = 38;
            this.cmdDataLog.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmdDataLog_SelectedIndexChanged);
            // 
            // lbLog
            // 
            this.lbLog.Location = new System.Drawing.Point(13, 48);
            this.lbLog.Name = "lbLog";
            this.lbLog.Size = new System.Drawing.Size(27, 19);
            this.lbLog.TabIndex = 37;
            this.lbLog.Text = "Log";
            // 
            // cmbDitteBusiness
            // 
            this.cmbDitteBusiness.Location = new System.Drawing.Point(123, 15);
            this.cmbDitteBusiness.Name = "cmbDitteBusiness";
            this.cmbDitteBusiness.Size = new System.Drawing.Size(557, 23);
            this.cmbDitteBusiness.TabIndex = 26;
            this.cmbDitteBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDitteBusiness_SelectedIndexChanged);
            // 
            // lblDitte
            // 
            this.lblDitte.Location = new System.Drawing.Point(12, 19);
            this.lblDitte.Name = "lblDitte";
            this.lblDitte.Size = new System.Drawing.Size(105, 19);
            this.lblDitte.TabIndex = 24;
            this.lblDitte.Text = "Ditte Business File";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // grdLog
            // 
            this.grdLog.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdLog.Location = new System.Drawing.Point(0, 256);
            this.grdLog.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdLog.MasterTemplate.AllowAddNewRow = false;
            this.grdLog.MasterTemplate.AllowDeleteRow = false;
            this.grdLog.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdLog.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdLog.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Id_Elab";
            gridViewTextBoxColumn1.HeaderText = "Id";
            gridViewTextBoxColumn1.Name = "Id_Elab";
            gridViewTextBoxColumn1.Width = 44;
            gridViewTextBoxColumn2.FieldName = "NRiga";
            gridViewTextBoxColumn2.HeaderText = "NRiga";
            gridViewTextBoxColumn2.Name = "NRiga";
            gridViewTextBoxColumn2.Width = 69;
            gridViewTextBoxColumn3.FieldName = "DataElab";
            gridViewTextBoxColumn3.HeaderText = "Data Elab.";
            gridViewTextBoxColumn3.Name = "DataElab";
            gridViewTextBoxColumn3.Width = 92;
            gridViewTextBoxColumn4.FieldName = "TipoElab";
            gridViewTextBoxColumn4.HeaderText = "Tipo";
            gridViewTextBoxColumn4.Name = "TipoElab";
            gridViewTextBoxColumn4.Width = 58;
            gridViewTextBoxColumn5.FieldName = "Utente";
            gridViewTextBoxColumn5.HeaderText = "Utente";
            gridViewTextBoxColumn5.Name = "Utente";
            gridViewTextBoxColumn5.Width = 72;
            gridViewTextBoxColumn6.FieldName = "Esito";
            gridViewTextBoxColumn6.HeaderText = "Esito";
            gridViewTextBoxColumn6.Name = "Esito";
            gridViewTextBoxColumn6.Width = 60;
            gridViewTextBoxColumn7.FieldName = "Note";
            gridViewTextBoxColumn7.HeaderText = "Note";
            gridViewTextBoxColumn7.Name = "Note";
            gridViewTextBoxColumn7.Width = 267;
            this.grdLog.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7});
            this.grdLog.MasterTemplate.EnableFiltering = true;
            this.grdLog.MasterTemplate.EnableGrouping = false;
            this.grdLog.MasterTemplate.ShowFilteringRow = false;
            this.grdLog.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdLog.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdLog.Name = "grdLog";
            this.grdLog.ReadOnly = true;
            this.grdLog.ShowHeaderCellButtons = true;
            this.grdLog.Size = new System.Drawing.Size(692, 211);
            this.grdLog.TabIndex = 36;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAggiorna,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 52);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // btnAggiorna
            // 
            this.btnAggiorna.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAggiorna.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAggiorna.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiorna.Image")));
            this.btnAggiorna.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiorna.Name = "btnAggiorna";
            this.btnAggiorna.Text = "Aggiorna";
            this.btnAggiorna.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAggiorna.ToolTipText = "Aggiorna";
            this.btnAggiorna.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // Frm_VisualizzaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 467);
            this.Controls.Add(this.grdLog);
            this.Controls.Add(this.pnRighePerTipo);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Visualizza log";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnRighePerTipo)).EndInit();
            this.pnRighePerTipo.ResumeLayout(false);
            this.pnRighePerTipo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAvvertimenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpFiltri)).EndInit();
            this.grpFiltri.ResumeLayout(false);
            this.grpFiltri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opErrori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opAvvertimenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInformazioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdDataLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitteBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiorna;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel pnRighePerTipo;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem AbilitaFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadDropDownList cmbDitteBusiness;
        private Telerik.WinControls.UI.RadLabel lblDitte;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdLog;
        private Telerik.WinControls.UI.RadDropDownList cmdDataLog;
        private Telerik.WinControls.UI.RadLabel lbLog;
        private Telerik.WinControls.UI.RadGroupBox grpFiltri;
        private Telerik.WinControls.UI.RadRadioButton opErrori;
        private Telerik.WinControls.UI.RadRadioButton opAvvertimenti;
        private Telerik.WinControls.UI.RadRadioButton opInformazioni;
        private Telerik.WinControls.UI.RadRadioButton opTutti;
        private Telerik.WinControls.UI.RadDropDownList cmbAvvertimenti;
    }
}
