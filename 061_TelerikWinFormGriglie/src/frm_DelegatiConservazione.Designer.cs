namespace TelerikWinFormGriglie
{
    partial class frm_DelegatiConservazione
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
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn12 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn13 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DelegatiConservazione));
            this.grdDelegati = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdDelegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDelegati.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdDelegati
            // 
            this.grdDelegati.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdDelegati.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grdDelegati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDelegati.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grdDelegati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDelegati.MasterTemplate.AllowCellContextMenu = false;
            this.grdDelegati.MasterTemplate.AllowDeleteRow = false;
            this.grdDelegati.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdDelegati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "Id";
            gridViewDecimalColumn1.HeaderText = "Id";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "Id";
            gridViewDecimalColumn1.Width = 34;
            gridViewTextBoxColumn1.FieldName = "DescrSintetica";
            gridViewTextBoxColumn1.HeaderText = "Descrizione sintetica";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "DescrSintetica";
            gridViewTextBoxColumn1.Width = 144;
            gridViewTextBoxColumn2.FieldName = "CodFiscale";
            gridViewTextBoxColumn2.HeaderText = "Codice fiscale";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "CodFiscale";
            gridViewTextBoxColumn2.Width = 106;
            gridViewComboBoxColumn1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;
            gridViewComboBoxColumn1.HeaderText = "Tipo soggetto";
            gridViewComboBoxColumn1.Name = "TipoSoggetto";
            gridViewComboBoxColumn1.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            gridViewComboBoxColumn1.Width = 126;
            gridViewTextBoxColumn3.FieldName = "Cognome";
            gridViewTextBoxColumn3.HeaderText = "Cognome (persona fisica)";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Cognome";
            gridViewTextBoxColumn3.Width = 172;
            gridViewTextBoxColumn4.FieldName = "Nome";
            gridViewTextBoxColumn4.HeaderText = "Nome (persona fisica)";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "Nome";
            gridViewTextBoxColumn4.Width = 152;
            gridViewComboBoxColumn2.FieldName = "Sesso";
            gridViewComboBoxColumn2.HeaderText = "Sesso";
            gridViewComboBoxColumn2.Name = "Sesso";
            gridViewComboBoxColumn2.ValueMember = "Sesso";
            gridViewComboBoxColumn2.Width = 61;
            gridViewTextBoxColumn5.FieldName = "ComuneStatoNascita";
            gridViewTextBoxColumn5.HeaderText = "Comune/Stato Nascita (persona fisica)";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "ComuneStatoNascita";
            gridViewTextBoxColumn5.Width = 244;
            gridViewTextBoxColumn6.FieldName = "Provincia";
            gridViewTextBoxColumn6.HeaderText = "Provincia (persona fisica)";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.MaxLength = 2;
            gridViewTextBoxColumn6.Name = "Provincia";
            gridViewTextBoxColumn6.Width = 169;
            gridViewDateTimeColumn1.CustomFormat = "dd/MM/yyyy";
            gridViewDateTimeColumn1.FieldName = "DataNascita";
            gridViewDateTimeColumn1.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            gridViewDateTimeColumn1.FormatInfo = new System.Globalization.CultureInfo("it-IT");
            gridViewDateTimeColumn1.FormatString = "{0:dd/MM/yyyy}";
            gridViewDateTimeColumn1.HeaderText = "Data nascita (persona fisica)";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataNascita";
            gridViewDateTimeColumn1.Width = 186;
            gridViewTextBoxColumn7.FieldName = "DataNascita_Str";
            gridViewTextBoxColumn7.HeaderText = "DataNascita_Str";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.IsVisible = false;
            gridViewTextBoxColumn7.Name = "DataNascita_Str";
            gridViewTextBoxColumn7.Width = 34;
            gridViewTextBoxColumn8.FieldName = "Denominazione";
            gridViewTextBoxColumn8.HeaderText = "Denominazione (persona giuridica)";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.Name = "Denominazione";
            gridViewTextBoxColumn8.Width = 226;
            gridViewTextBoxColumn9.FieldName = "DomFisc_ComuneStato";
            gridViewTextBoxColumn9.HeaderText = "Comune/Stato (domicilio fiscale)";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.Name = "DomFisc_ComuneStato";
            gridViewTextBoxColumn9.Width = 213;
            gridViewTextBoxColumn10.FieldName = "DomFisc_Provincia";
            gridViewTextBoxColumn10.HeaderText = "Provincia (domicilio fiscale)";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.MaxLength = 2;
            gridViewTextBoxColumn10.Name = "DomFisc_Provincia";
            gridViewTextBoxColumn10.Width = 183;
            gridViewTextBoxColumn11.FieldName = "DomFisc_FrazVia";
            gridViewTextBoxColumn11.HeaderText = "Frazione /Via (domicilio fiscale)";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.Name = "DomFisc_FrazVia";
            gridViewTextBoxColumn11.Width = 205;
            gridViewTextBoxColumn12.FieldName = "DomFisc_NumCivico";
            gridViewTextBoxColumn12.HeaderText = "Num. Civico (domicilio fiscale)";
            gridViewTextBoxColumn12.IsAutoGenerated = true;
            gridViewTextBoxColumn12.Name = "DomFisc_NumCivico";
            gridViewTextBoxColumn12.Width = 199;
            gridViewTextBoxColumn13.FieldName = "DomFisc_Cap";
            gridViewTextBoxColumn13.HeaderText = "Cap (domicilio fiscale)";
            gridViewTextBoxColumn13.IsAutoGenerated = true;
            gridViewTextBoxColumn13.MaxLength = 5;
            gridViewTextBoxColumn13.Name = "DomFisc_Cap";
            gridViewTextBoxColumn13.Width = 153;
            gridViewCheckBoxColumn1.FieldName = "IsNew";
            gridViewCheckBoxColumn1.HeaderText = "IsNew";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.IsVisible = false;
            gridViewCheckBoxColumn1.Name = "IsNew";
            gridViewCheckBoxColumn1.Width = 42;
            gridViewDateTimeColumn2.CustomFormat = "dd/MM/yyyy";
            gridViewDateTimeColumn2.FieldName = "DtInizioValDelegato";
            gridViewDateTimeColumn2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            gridViewDateTimeColumn2.FormatString = "{0:dd/MM/yyyy}";
            gridViewDateTimeColumn2.HeaderText = "Data inizio validità";
            gridViewDateTimeColumn2.Name = "DtInizioValDelegato";
            gridViewDateTimeColumn2.Width = 133;
            gridViewDateTimeColumn3.CustomFormat = "dd/MM/yyyy";
            gridViewDateTimeColumn3.FieldName = "DtFineValDelegato";
            gridViewDateTimeColumn3.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            gridViewDateTimeColumn3.FormatString = "{0:dd/MM/yyyy}";
            gridViewDateTimeColumn3.HeaderText = "Data fine validità";
            gridViewDateTimeColumn3.Name = "DtFineValDelegato";
            gridViewDateTimeColumn3.Width = 125;
            this.grdDelegati.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewComboBoxColumn2,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10,
            gridViewTextBoxColumn11,
            gridViewTextBoxColumn12,
            gridViewTextBoxColumn13,
            gridViewCheckBoxColumn1,
            gridViewDateTimeColumn2,
            gridViewDateTimeColumn3});
            this.grdDelegati.MasterTemplate.EnableFiltering = true;
            this.grdDelegati.MasterTemplate.EnableGrouping = false;
            this.grdDelegati.MasterTemplate.MultiSelect = true;
            this.grdDelegati.MasterTemplate.ShowFilteringRow = false;
            this.grdDelegati.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "TipoSoggetto";
            this.grdDelegati.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
            sortDescriptor1});
            this.grdDelegati.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdDelegati.Name = "grdDelegati";
            this.grdDelegati.ShowHeaderCellButtons = true;
            this.grdDelegati.Size = new System.Drawing.Size(692, 314);
            this.grdDelegati.TabIndex = 4;
            this.grdDelegati.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdDelegati_CellValidating);
            this.grdDelegati.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdDelegati_DefaultValuesNeeded);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnRipristinaRiga,
            this.btnElimina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 53);
            this.radMenu.TabIndex = 3;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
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
            this.btnNuovaRiga.UseCompatibleTextRendering = true;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Tag = "Ripristina riga";
            this.btnRipristinaRiga.Text = "Ripristina riga";
            this.btnRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristinaRiga.ToolTipText = "Ripristina riga";
            this.btnRipristinaRiga.UseCompatibleTextRendering = true;
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.UseCompatibleTextRendering = true;
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click);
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
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // frm_DelegatiConservazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdDelegati);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_DelegatiConservazione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Delegati";
            this.Load += new System.EventHandler(this.frm_DelegatiConservazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdDelegati.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDelegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.FormClosed += this.frm_DelegatiConservazione_FormClosed;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdDelegati;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristinaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
    }
}
