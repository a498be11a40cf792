namespace TelerikWinFormGriglie
{
    partial class Frm_UtenteGruppiVisibilita
    {
        /// <summary> 
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione componenti

        /// <summary> 
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn6 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn5 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn7 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn7 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_UtenteGruppiVisibilita));
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsUtenteVisibilitaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDuplicaImpostazioni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsUtenteVisibilitaCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 50);
            // 
            // grd.MasterTemplate
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "CodDitta";
            gridViewTextBoxColumn1.HeaderText = "Cod. Ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodDitta";
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "CodCategoria";
            gridViewDecimalColumn1.HeaderText = "Cod. Categoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "CodCategoria";
            gridViewTextBoxColumn3.FieldName = "CodGruppo";
            gridViewTextBoxColumn3.HeaderText = "Cod. Gruppo";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.Name = "CodGruppo";
            gridViewTextBoxColumn3.Width = 150;
            gridViewTextBoxColumn5.FieldName = "CodUtente";
            gridViewTextBoxColumn5.HeaderText = "Cod. Utente";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "CodUtente";
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "CodCampo";
            gridViewDecimalColumn3.HeaderText = "Cod. Campo";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "CodCampo";
            gridViewDecimalColumn6.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn6.FieldName = "Progessivo";
            gridViewDecimalColumn6.HeaderText = "Progressivo";
            gridViewDecimalColumn6.IsAutoGenerated = true;
            gridViewDecimalColumn6.IsVisible = false;
            gridViewDecimalColumn6.Name = "Progessivo";
            gridViewTextBoxColumn8.FieldName = "Operatore";
            gridViewTextBoxColumn8.HeaderText = "Operatore";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.IsVisible = false;
            gridViewTextBoxColumn8.Name = "Operatore";
            gridViewTextBoxColumn8.Width = 100;
            gridViewComboBoxColumn1.DisplayMember = "DescrizioneEstesa";
            gridViewComboBoxColumn1.FieldName = "CodGruppo";
            gridViewComboBoxColumn1.HeaderText = "Cod. Gruppo";
            gridViewComboBoxColumn1.Name = "cmbCodGruppo";
            gridViewComboBoxColumn1.ValueMember = "CodGruppo";
            gridViewComboBoxColumn1.Width = 101;
            gridViewComboBoxColumn3.DisplayMember = "Login";
            gridViewComboBoxColumn3.FieldName = "CodUtente";
            gridViewComboBoxColumn3.HeaderText = "Cod. Utente";
            gridViewComboBoxColumn3.Name = "cmbCodUtente";
            gridViewComboBoxColumn3.ValueMember = "Login";
            gridViewComboBoxColumn3.Width = 96;
            gridViewComboBoxColumn5.DataType = typeof(System.Nullable<int>);
            gridViewComboBoxColumn5.DisplayMember = "Descrizione";
            gridViewComboBoxColumn5.FieldName = "CodCampo";
            gridViewComboBoxColumn5.HeaderText = "Campo";
            gridViewComboBoxColumn5.Name = "cmbCodCampo";
            gridViewComboBoxColumn5.ValueMember = "NumCampo";
            gridViewComboBoxColumn5.Width = 69;
            gridViewComboBoxColumn7.FieldName = "Operatore";
            gridViewComboBoxColumn7.HeaderText = "Operatore";
            gridViewComboBoxColumn7.Name = "cmbOperatore";
            gridViewComboBoxColumn7.Width = 87;
            gridViewTextBoxColumn9.FieldName = "ValoreAttributo";
            gridViewTextBoxColumn9.HeaderText = "Valore attributo";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.Name = "ValoreAttributo";
            gridViewTextBoxColumn9.Width = 119;
            gridViewTextBoxColumn11.FieldName = "ValoreAttributo2";
            gridViewTextBoxColumn11.HeaderText = "Valore attributo 2";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.Name = "ValoreAttributo2";
            gridViewTextBoxColumn11.Width = 129;
            gridViewDecimalColumn7.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn7.FieldName = "Ordinamento";
            gridViewDecimalColumn7.HeaderText = "Progressivo AND/OR";
            gridViewDecimalColumn7.IsAutoGenerated = true;
            gridViewDecimalColumn7.Name = "Ordinamento";
            gridViewDecimalColumn7.Width = 147;
            gridViewCheckBoxColumn1.FieldName = "Lettura";
            gridViewCheckBoxColumn1.HeaderText = "Lettura";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Lettura";
            gridViewCheckBoxColumn1.Width = 87;
            gridViewCheckBoxColumn3.FieldName = "Scrittura";
            gridViewCheckBoxColumn3.HeaderText = "Scrittura";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.Name = "Scrittura";
            gridViewCheckBoxColumn3.Width = 95;
            gridViewCheckBoxColumn5.FieldName = "CopiaFile";
            gridViewCheckBoxColumn5.HeaderText = "Copia file";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.Name = "CopiaFile";
            gridViewCheckBoxColumn5.Width = 100;
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grd.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grd.MasterTemplate.Columns.Add(gridViewDecimalColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewDecimalColumn6);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn8);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn5);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn7);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn9);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn11);
            this.grd.MasterTemplate.Columns.Add(gridViewDecimalColumn7);
            this.grd.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grd.MasterTemplate.Columns.Add(gridViewCheckBoxColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewCheckBoxColumn5);
            this.grd.MasterTemplate.DataSource = this.clsUtenteVisibilitaCollectionBindingSource;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 317);
            this.grd.TabIndex = 22;
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellEditorInitialized += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEditorInitialized);
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // clsUtenteVisibilitaCollectionBindingSource
            // 
            this.clsUtenteVisibilitaCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsUtenteVisibilita_Collection);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnElimina,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 25;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Tag = "Elimina riga";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click_1);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnDuplicaImpostazioni});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnDuplicaImpostazioni
            // 
            this.btnDuplicaImpostazioni.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDuplicaImpostazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDuplicaImpostazioni.Image = null;
            this.btnDuplicaImpostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDuplicaImpostazioni.Name = "btnDuplicaImpostazioni";
            this.btnDuplicaImpostazioni.Text = "Duplica impostazioni";
            this.btnDuplicaImpostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDuplicaImpostazioni.ToolTipText = "Duplica impostazioni";
            this.btnDuplicaImpostazioni.Click += new System.EventHandler(this.btnDuplicaImpostazioni_Click);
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
            // Frm_UtenteGruppiVisibilita
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_UtenteGruppiVisibilita";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Visibilità utenti gruppi su categoria ()";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_UtenteGruppiVisibilita_FormClosed);
            this.Load += new System.EventHandler(this.Frm_UtenteGruppiVisibilita_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsUtenteVisibilitaCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private System.Windows.Forms.BindingSource clsUtenteVisibilitaCollectionBindingSource;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDuplicaImpostazioni;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    }
}
