namespace TelerikWinFormGriglie
{
    partial class frm_FE_Notifiche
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
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_Notifiche));
            this.grdConsolle_Notifiche = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizza = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnSelectAll = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaTutti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnCheckVisualizzaObsolete = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnDelete = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdConsolle_Notifiche
            // 
            this.grdConsolle_Notifiche.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdConsolle_Notifiche.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdConsolle_Notifiche.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle_Notifiche.Location = new System.Drawing.Point(0, 50);
            // 
            // grdConsolle_Notifiche.MasterTemplate
            // 
            this.grdConsolle_Notifiche.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle_Notifiche.MasterTemplate.AllowAddNewRow = false;
            this.grdConsolle_Notifiche.MasterTemplate.AllowCellContextMenu = false;
            this.grdConsolle_Notifiche.MasterTemplate.AllowDeleteRow = false;
            this.grdConsolle_Notifiche.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdConsolle_Notifiche.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewCheckBoxColumn1.FieldName = "Selezionata";
            gridViewCheckBoxColumn1.HeaderText = "Selezionata";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Selezionata";
            gridViewCheckBoxColumn1.Width = 112;
            gridViewTextBoxColumn1.FieldName = "Tipo";
            gridViewTextBoxColumn1.HeaderText = "Tipo";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Tipo";
            gridViewTextBoxColumn1.Width = 54;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "DataArrivoMail";
            gridViewDateTimeColumn1.HeaderText = "DataArrivoMail";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataArrivoMail";
            gridViewDateTimeColumn1.Width = 114;
            gridViewTextBoxColumn2.FieldName = "FileXml";
            gridViewTextBoxColumn2.HeaderText = "FileXml";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "FileXml";
            gridViewTextBoxColumn2.Width = 71;
            gridViewComboBoxColumn1.DisplayMember = "Value";
            gridViewComboBoxColumn1.FieldName = "TipoPec";
            gridViewComboBoxColumn1.HeaderText = "Tipo Pec ";
            gridViewComboBoxColumn1.Name = "ddlTipoPec";
            gridViewComboBoxColumn1.ValueMember = "Key";
            gridViewComboBoxColumn1.Width = 77;
            gridViewTextBoxColumn3.FieldName = "Oggetto";
            gridViewTextBoxColumn3.HeaderText = "Oggetto";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Oggetto";
            gridViewTextBoxColumn3.Width = 77;
            gridViewComboBoxColumn2.DisplayMember = "Value";
            gridViewComboBoxColumn2.FieldName = "TipoSDI";
            gridViewComboBoxColumn2.HeaderText = "Tipo SDI";
            gridViewComboBoxColumn2.Name = "ddlTipoSDI";
            gridViewComboBoxColumn2.ValueMember = "Key";
            gridViewComboBoxColumn2.Width = 77;
            gridViewTextBoxColumn4.FieldName = "Errori";
            gridViewTextBoxColumn4.HeaderText = "Errori";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "Errori";
            gridViewTextBoxColumn4.Width = 60;
            gridViewTextBoxColumn5.FieldName = "Descrizione";
            gridViewTextBoxColumn5.HeaderText = "Descrizione";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "Descrizione";
            gridViewTextBoxColumn5.Width = 94;
            gridViewTextBoxColumn6.FieldName = "U_IdNotifica";
            gridViewTextBoxColumn6.HeaderText = "U_IdNotifica";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "U_IdNotifica";
            gridViewTextBoxColumn6.Width = 99;
            gridViewCheckBoxColumn2.FieldName = "Obsoleta";
            gridViewCheckBoxColumn2.HeaderText = "Obsoleta";
            gridViewCheckBoxColumn2.Name = "Obsoleta";
            gridViewCheckBoxColumn2.Width = 98;
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewDateTimeColumn1);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewComboBoxColumn2);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
            this.grdConsolle_Notifiche.MasterTemplate.Columns.Add(gridViewCheckBoxColumn2);
            this.grdConsolle_Notifiche.MasterTemplate.EnableFiltering = true;
            this.grdConsolle_Notifiche.MasterTemplate.EnableGrouping = false;
            this.grdConsolle_Notifiche.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle_Notifiche.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle_Notifiche.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle_Notifiche.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdConsolle_Notifiche.Name = "grdConsolle_Notifiche";
            this.grdConsolle_Notifiche.ShowHeaderCellButtons = true;
            this.grdConsolle_Notifiche.Size = new System.Drawing.Size(692, 317);
            this.grdConsolle_Notifiche.TabIndex = 6;
            this.grdConsolle_Notifiche.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdConsolle_Notifiche_CellBeginEdit);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 50);
            this.radMenu1.TabIndex = 1;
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
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnVisualizza,
            this.radMenuSeparatorItem1,
            this.btnSelectAll,
            this.btnDeselezionaTutti,
            this.radMenuSeparatorItem2,
            this.btnCheckVisualizzaObsolete,
            this.radMenuSeparatorItem3,
            this.btnDelete});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnVisualizza
            // 
            this.btnVisualizza.AccessibleDescription = "apri nel visualizzatore";
            this.btnVisualizza.AccessibleName = "apri nel visualizzatore";
            this.btnVisualizza.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizza.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizza.Image")));
            this.btnVisualizza.Name = "btnVisualizza";
            this.btnVisualizza.Text = "Apri nel visualizzatore";
            this.btnVisualizza.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizza.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizza.ToolTipText = "apri nel visualizzatore";
            this.btnVisualizza.Click += new System.EventHandler(this.btnVisualizza_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelectAll.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelectAll.Image = null;
            this.btnSelectAll.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Text = "Seleziona tutti";
            this.btnSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelectAll.ToolTipText = "Seleziona tutti";
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeselezionaTutti.Image = null;
            this.btnDeselezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Text = "Deseleziona tutti";
            this.btnDeselezionaTutti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaTutti.ToolTipText = "Deseleziona tutti";
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnCheckVisualizzaObsolete
            // 
            this.btnCheckVisualizzaObsolete.Name = "btnCheckVisualizzaObsolete";
            this.btnCheckVisualizzaObsolete.Tag = "Includi obsolete";
            this.btnCheckVisualizzaObsolete.Text = "Includi obsolete";
            this.btnCheckVisualizzaObsolete.Click += new System.EventHandler(this.btnCheckVisualizzaObsolete_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnDelete
            // 
            this.btnDelete.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDelete.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDelete.Image = ((System.Drawing.Image)(resources.GetObject("btnDelete.Image")));
            this.btnDelete.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Text = "Elimina";
            this.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDelete.ToolTipText = "Elimina";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // frm_FE_Notifiche
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdConsolle_Notifiche);
            this.Controls.Add(this.radMenu1);
            this.Name = "frm_FE_Notifiche";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Fatture elettroniche notifiche";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_Notifiche_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_Notifiche_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        public Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdConsolle_Notifiche;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDelete;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizza;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSelectAll;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnDeselezionaTutti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenuItem btnCheckVisualizzaObsolete;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
    }
}
