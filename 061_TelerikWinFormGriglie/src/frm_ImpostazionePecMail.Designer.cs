namespace TelerikWinFormGriglie
{
    partial class frm_ImpostazionePecMail
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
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
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ImpostazionePecMail));
            this.grdMittenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEdit = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSelectAll = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnCambioDitta = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdMittenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMittenti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdMittenti
            // 
            this.grdMittenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdMittenti.Location = new System.Drawing.Point(0, 50);
            // 
            // 
            // 
            this.grdMittenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdMittenti.MasterTemplate.AllowAddNewRow = false;
            this.grdMittenti.MasterTemplate.AllowCellContextMenu = false;
            this.grdMittenti.MasterTemplate.AllowDeleteRow = false;
            this.grdMittenti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdMittenti.MasterTemplate.AutoGenerateColumns = false;
            this.grdMittenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewCheckBoxColumn1.HeaderText = "Selezione";
            gridViewCheckBoxColumn1.Name = "Selezionata";
            gridViewCheckBoxColumn1.Width = 101;
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CodiceDitta";
            gridViewComboBoxColumn1.HeaderText = "CodiceDitta";
            gridViewComboBoxColumn1.Name = "CodiceDitta";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 95;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "IdMailParametri";
            gridViewDecimalColumn1.HeaderText = "IdMailParametri";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdMailParametri";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.FieldName = "indirizzoMittente";
            gridViewTextBoxColumn1.HeaderText = "Indirizzo Mittente";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "indirizzoMittente";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 129;
            gridViewTextBoxColumn2.FieldName = "userName";
            gridViewTextBoxColumn2.HeaderText = "User Name";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "userName";
            gridViewTextBoxColumn2.ReadOnly = true;
            gridViewTextBoxColumn2.Width = 92;
            gridViewTextBoxColumn3.FieldName = "password";
            gridViewTextBoxColumn3.HeaderText = "Password";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.Name = "password";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 100;
            gridViewTextBoxColumn4.FieldName = "imapPort";
            gridViewTextBoxColumn4.HeaderText = "Imap Port";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "imapPort";
            gridViewTextBoxColumn4.ReadOnly = true;
            gridViewTextBoxColumn4.Width = 85;
            gridViewTextBoxColumn5.FieldName = "imapAddress";
            gridViewTextBoxColumn5.HeaderText = "imapAddress";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "imapAddress";
            gridViewTextBoxColumn5.ReadOnly = true;
            gridViewTextBoxColumn6.FieldName = "mailbox";
            gridViewTextBoxColumn6.HeaderText = "Mailbox";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "mailbox";
            gridViewTextBoxColumn6.Width = 75;
            gridViewComboBoxColumn2.DisplayMember = "Descrizione";
            gridViewComboBoxColumn2.FieldName = "CodCategoria";
            gridViewComboBoxColumn2.HeaderText = "Categoria";
            gridViewComboBoxColumn2.Name = "Categoria";
            gridViewComboBoxColumn2.ReadOnly = true;
            gridViewComboBoxColumn2.ValueMember = "Codice";
            gridViewComboBoxColumn2.Width = 84;
            gridViewComboBoxColumn3.DisplayMember = "Descrizione";
            gridViewComboBoxColumn3.FieldName = "CodCategoriaNotifiche";
            gridViewComboBoxColumn3.HeaderText = "Notifiche";
            gridViewComboBoxColumn3.Name = "Notifiche";
            gridViewComboBoxColumn3.ValueMember = "Codice";
            gridViewComboBoxColumn3.Width = 81;
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "NumeroGiorniRecuperoEmail";
            gridViewDecimalColumn2.HeaderText = "Numero Giorni Recupero Email";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "NumeroGiorniRecuperoEmail";
            gridViewDecimalColumn2.Width = 204;
            gridViewDateTimeColumn1.FieldName = "DataUltimoAggiornamento";
            gridViewDateTimeColumn1.HeaderText = "Data Aggiornamento";
            gridViewDateTimeColumn1.Name = "DataUltimoAggiornamento";
            gridViewDateTimeColumn1.ReadOnly = true;
            gridViewDateTimeColumn1.Width = 148;
            gridViewDateTimeColumn2.Expression = "";
            gridViewDateTimeColumn2.FieldName = "DataFineAggiornamento";
            gridViewDateTimeColumn2.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            gridViewDateTimeColumn2.HeaderText = "Data Fine recupero";
            gridViewDateTimeColumn2.Name = "DataFineRecupero";
            gridViewDateTimeColumn2.Width = 136;
            this.grdMittenti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewComboBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewComboBoxColumn2,
            gridViewComboBoxColumn3,
            gridViewDecimalColumn2,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2});
            this.grdMittenti.MasterTemplate.EnableFiltering = true;
            this.grdMittenti.MasterTemplate.EnableGrouping = false;
            this.grdMittenti.MasterTemplate.ShowFilteringRow = false;
            this.grdMittenti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdMittenti.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdMittenti.Name = "grdMittenti";
            this.grdMittenti.ShowHeaderCellButtons = true;
            this.grdMittenti.Size = new System.Drawing.Size(692, 317);
            this.grdMittenti.TabIndex = 0;
            this.grdMittenti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdMittenti_CellBeginEdit);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnNuovo,
            this.btnEdit,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 50);
            this.radMenu1.TabIndex = 1;
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuovo";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnEdit
            // 
            this.btnEdit.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEdit.Image = ((System.Drawing.Image)(resources.GetObject("btnEdit.Image")));
            this.btnEdit.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Text = "Modifica";
            this.btnEdit.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEdit.ToolTipText = "Modifica";
            this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSelectAll,
            this.btnDeselezionaTutti,
            this.radMenuSeparatorItem1,
            this.btnCambioDitta,
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelectAll.Image = null;
            this.btnSelectAll.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Text = "Seleziona tutti";
            this.btnSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelectAll.ToolTipText = "Seleziona tutti";
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaTutti.Image = null;
            this.btnDeselezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Text = "Deseleziona tutti";
            this.btnDeselezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaTutti.ToolTipText = "Deseleziona tutti";
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnCambioDitta
            // 
            this.btnCambioDitta.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCambioDitta.Image = null;
            this.btnCambioDitta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCambioDitta.Name = "btnCambioDitta";
            this.btnCambioDitta.Text = "Cambio ditta";
            this.btnCambioDitta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCambioDitta.ToolTipText = "Cambio ditta";
            this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // frm_ImpostazionePecMail
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdMittenti);
            this.Controls.Add(this.radMenu1);
            this.Name = "frm_ImpostazionePecMail";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "E-mail PEC";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ImpostazionePecMail_FormClosed);
            this.Load += new System.EventHandler(this.frm_ImpostazionePecMail_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdMittenti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMittenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdMittenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEdit;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSelectAll;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeselezionaTutti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCambioDitta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
    }
}
