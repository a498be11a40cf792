namespace TelerikWinFormGriglie
{
    partial class frm_TabelleBaseOggetti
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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_TabelleBaseOggetti));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbAnnullaModifiche = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.tlbChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.ddlOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTabellaBase = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem3 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem4 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem5 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // tlbSalva
            // 
            this.tlbSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbSalva.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Image")));
            this.tlbSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbSalva.Name = "tlbSalva";
            this.tlbSalva.Text = "Salva";
            this.tlbSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbSalva.ToolTipText = "Salva";
            this.tlbSalva.Click += new System.EventHandler(this.tlbSalva_Click);
            // 
            // tlbAnnullaModifiche
            // 
            this.tlbAnnullaModifiche.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbAnnullaModifiche.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbAnnullaModifiche.Image = ((System.Drawing.Image)(resources.GetObject("tlbAnnullaModifiche.Image")));
            this.tlbAnnullaModifiche.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbAnnullaModifiche.Name = "tlbAnnullaModifiche";
            this.tlbAnnullaModifiche.Tag = "Ripristina";
            this.tlbAnnullaModifiche.Text = "Ripristina";
            this.tlbAnnullaModifiche.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbAnnullaModifiche.ToolTipText = "Ripristina";
            this.tlbAnnullaModifiche.Click += new System.EventHandler(this.tlbAnnullaModifiche_Click);
            // 
            // tlbChiudi
            // 
            this.tlbChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbChiudi.Image = ((System.Drawing.Image)(resources.GetObject("tlbChiudi.Image")));
            this.tlbChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.tlbChiudi.Name = "tlbChiudi";
            this.tlbChiudi.Tag = "Chiudi";
            this.tlbChiudi.Text = "Chiudi";
            this.tlbChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.tlbChiudi.ToolTipText = "Chiudi";
            this.tlbChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // ddlOggetto
            // 
            this.ddlOggetto.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOggetto.Location = new System.Drawing.Point(111, 42);
            this.ddlOggetto.Name = "ddlOggetto";
            this.ddlOggetto.Size = new System.Drawing.Size(220, 23);
            this.ddlOggetto.TabIndex = 28;
            this.ddlOggetto.SelectedValueChanged += new System.EventHandler(this.ddlOggetto_SelectedValueChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 46);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(52, 19);
            this.radLabel1.TabIndex = 27;
            this.radLabel1.Text = "Oggetto";
            // 
            // ddlTabellaBase
            // 
            this.ddlTabellaBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTabellaBase.Location = new System.Drawing.Point(111, 13);
            this.ddlTabellaBase.Name = "ddlTabellaBase";
            this.ddlTabellaBase.Size = new System.Drawing.Size(220, 23);
            this.ddlTabellaBase.TabIndex = 27;
            this.ddlTabellaBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTabellaBase_SelectedIndexChanged);
            this.ddlTabellaBase.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(this.ddlTabellaBase_SelectedIndexChanging);
            // 
            // lblCodice
            // 
            this.lblCodice.Location = new System.Drawing.Point(12, 17);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(88, 19);
            this.lblCodice.TabIndex = 12;
            this.lblCodice.Text = "Tabella di base";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 130);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Top;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "Nome";
            gridViewTextBoxColumn1.HeaderText = "Nome";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Nome";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 66;
            gridViewComboBoxColumn1.FieldName = "CampoOggettoBus";
            gridViewComboBoxColumn1.HeaderText = "Campo Oggetto Bus";
            gridViewComboBoxColumn1.Name = "CampoOggettoBus";
            gridViewComboBoxColumn1.Width = 596;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1});
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 237);
            this.grd.TabIndex = 30;
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "Salva";
            this.radMenuItem1.ToolTipText = "Salva";
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "SALVA e ESCI";
            this.radMenuItem2.AccessibleName = "SALVA e ESCI";
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Tag = "Salva ed esci";
            this.radMenuItem2.Text = "Salva ed esci";
            this.radMenuItem2.ToolTipText = "Salva ed esci";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            // 
            // radMenuItem3
            // 
            this.radMenuItem3.AccessibleDescription = "SALVA RIGA";
            this.radMenuItem3.AccessibleName = "SALVA RIGA";
            this.radMenuItem3.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem3.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem3.Image")));
            this.radMenuItem3.Name = "radMenuItem3";
            this.radMenuItem3.Tag = "Salva riga";
            this.radMenuItem3.Text = "Salva riga";
            this.radMenuItem3.ToolTipText = "Salva riga";
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.AccessibleDescription = "CANCELLA RIGHE";
            this.radMenuItem4.AccessibleName = "CANCELLA RIGHE";
            this.radMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem4.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem4.Image")));
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Text = "Elimina riga";
            this.radMenuItem4.ToolTipText = "Elimina riga";
            // 
            // radMenuItem5
            // 
            this.radMenuItem5.AccessibleDescription = "ESCI";
            this.radMenuItem5.AccessibleName = "ESCI";
            this.radMenuItem5.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem5.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem5.Image")));
            this.radMenuItem5.Name = "radMenuItem5";
            this.radMenuItem5.Tag = "Esci";
            this.radMenuItem5.Text = "Esci";
            this.radMenuItem5.ToolTipText = "Esci";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.ddlOggetto);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.ddlTabellaBase);
            this.radPanel1.Controls.Add(this.lblCodice);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 80);
            this.radPanel1.TabIndex = 1;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalva,
            this.tlbAnnullaModifiche,
            this.tlbChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 5;
            // 
            // frm_TabelleBaseOggetti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_TabelleBaseOggetti";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Associazione tabella di base con campi oggetto di Business";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_TabelleBaseOggetti_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_TabelleBaseOggetti_FormClosed);
            this.Load += new System.EventHandler(this.frm_TabelleBaseOggetti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ddlOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadDropDownList ddlOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlTabellaBase;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem3;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem4;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem5;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbAnnullaModifiche;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbChiudi;
        private System.Windows.Forms.BindingSource dcGrid;

        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenu radMenu;
    }
}
