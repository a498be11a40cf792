namespace TelerikWinFormGriglie
{
    partial class FrmWF_SelezionaAttivitaLibera
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        public Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdConsolle;
        private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadCheckBox chForzaChiusura;
        private Telerik.WinControls.UI.RadPanel radPanel1;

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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_SelezionaAttivitaLibera));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.chForzaChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.grdConsolle = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsWFMCorpoCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 11;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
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
            // chForzaChiusura
            // 
            this.chForzaChiusura.Location = new System.Drawing.Point(76, 102);
            this.chForzaChiusura.Name = "chForzaChiusura";
            this.chForzaChiusura.Size = new System.Drawing.Size(102, 18);
            this.chForzaChiusura.TabIndex = 16;
            this.chForzaChiusura.Text = "Forza chiusura";
            this.chForzaChiusura.Visible = false;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 42);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(34, 19);
            this.radLabel2.TabIndex = 5;
            this.radLabel2.Text = "Note";
            // 
            // txtNote
            // 
            this.txtNote.Location = new System.Drawing.Point(76, 41);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(604, 55);
            this.txtNote.TabIndex = 8;
            this.txtNote.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 16);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(58, 19);
            this.radLabel1.TabIndex = 4;
            this.radLabel1.Text = "Password";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(76, 12);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(150, 23);
            this.txtPassword.TabIndex = 3;
            this.txtPassword.TabStop = false;
            // 
            // grdConsolle
            // 
            this.grdConsolle.AutoScroll = true;
            this.grdConsolle.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdConsolle.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdConsolle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdConsolle.Location = new System.Drawing.Point(0, 186);
            // 
            // 
            // 
            this.grdConsolle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle.MasterTemplate.AllowAddNewRow = false;
            this.grdConsolle.MasterTemplate.AllowCellContextMenu = false;
            this.grdConsolle.MasterTemplate.AllowDeleteRow = false;
            this.grdConsolle.MasterTemplate.AllowEditRow = false;
            this.grdConsolle.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdConsolle.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "codice";
            gridViewDecimalColumn1.HeaderText = "codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "codice";
            gridViewDecimalColumn1.Width = 66;
            gridViewTextBoxColumn1.FieldName = "nome";
            gridViewTextBoxColumn1.HeaderText = "nome";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "nome";
            gridViewTextBoxColumn1.Width = 62;
            gridViewTextBoxColumn2.FieldName = "descrAtt";
            gridViewTextBoxColumn2.HeaderText = "descrAtt";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "descrAtt";
            gridViewTextBoxColumn2.Width = 76;
            gridViewTextBoxColumn3.FieldName = "email";
            gridViewTextBoxColumn3.HeaderText = "email";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "email";
            gridViewTextBoxColumn3.Width = 60;
            gridViewTextBoxColumn4.FieldName = "codGruppo";
            gridViewTextBoxColumn4.HeaderText = "codGruppo";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "codGruppo";
            gridViewTextBoxColumn4.Width = 93;
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "ggStima";
            gridViewDecimalColumn2.HeaderText = "ggStima";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "ggStima";
            gridViewDecimalColumn2.Width = 76;
            this.grdConsolle.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewDecimalColumn2});
            this.grdConsolle.MasterTemplate.DataSource = this.clsWFMCorpoCollectionBindingSource;
            this.grdConsolle.MasterTemplate.EnableFiltering = true;
            this.grdConsolle.MasterTemplate.EnableGrouping = false;
            this.grdConsolle.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdConsolle.Name = "grdConsolle";
            this.grdConsolle.ReadOnly = true;
            this.grdConsolle.ShowHeaderCellButtons = true;
            this.grdConsolle.Size = new System.Drawing.Size(692, 331);
            this.grdConsolle.TabIndex = 10;
            // 
            // clsWFMCorpoCollectionBindingSource
            // 
            this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo_Collection);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.chForzaChiusura);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.txtNote);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.txtPassword);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.MinimumSize = new System.Drawing.Size(25, 25);
            this.radPanel1.Name = "radPanel1";
            // 
            // 
            // 
            this.radPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radPanel1.Size = new System.Drawing.Size(692, 136);
            this.radPanel1.TabIndex = 1;
            // 
            // FrmWF_SelezionaAttivitaLibera
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 517);
            this.Controls.Add(this.grdConsolle);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.Name = "FrmWF_SelezionaAttivitaLibera";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Seleziona attività libera";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_SelezionaAttivitaLibera_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_SelezionaAttivitaLibera_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
