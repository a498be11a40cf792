namespace TelerikWinFormGriglie
{
	partial class frmCategoriaTabBase
	{
		/// <summary>
		/// Variabile di progettazione necessaria.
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
		/// Metodo necessario per il supporto della finestra di progettazione. 
		/// Non modificare il contenuto del metodo con l'editor di codice.
		/// </summary>
		private void InitializeComponent()
        {
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCategoriaTabBase));
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			this.pnSuperiore = new Telerik.WinControls.UI.RadPanel();
			this.lblCampoCorrente = new Telerik.WinControls.UI.RadLabel();
			this.tlbMoveDown = new Telerik.WinControls.UI.RadButton();
			this.tlbMoveUp = new Telerik.WinControls.UI.RadButton();
			this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
			this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
			this.ddlTabBase = new Telerik.WinControls.UI.RadDropDownList();
			this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.tlbCancella = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
			this.tlbViewCampi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.tlbChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.grGrid = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
			this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
			this.radMenu = new Telerik.WinControls.UI.RadMenu();
			((System.ComponentModel.ISupportInitialize)(this.pnSuperiore)).BeginInit();
			this.pnSuperiore.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.tlbMoveDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.tlbMoveUp)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTabBase)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// pnSuperiore
			// 
			this.pnSuperiore.Controls.Add(this.lblCampoCorrente);
			this.pnSuperiore.Controls.Add(this.tlbMoveDown);
			this.pnSuperiore.Controls.Add(this.tlbMoveUp);
			this.pnSuperiore.Controls.Add(this.radLabel1);
			this.pnSuperiore.Controls.Add(this.cmdAggiungi);
			this.pnSuperiore.Controls.Add(this.ddlTabBase);
			this.pnSuperiore.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnSuperiore.Location = new System.Drawing.Point(0, 50);
			this.pnSuperiore.Name = "pnSuperiore";
			this.pnSuperiore.Size = new System.Drawing.Size(692, 87);
			this.pnSuperiore.TabIndex = 0;
			// 
			// lblCampoCorrente
			// 
			this.lblCampoCorrente.Location = new System.Drawing.Point(12, 51);
			this.lblCampoCorrente.Name = "lblCampoCorrente";
			this.lblCampoCorrente.Size = new System.Drawing.Size(188, 19);
			this.lblCampoCorrente.TabIndex = 16;
			this.lblCampoCorrente.Text = "Sposta ordine campo selezionato";
			// 
			// tlbMoveDown
			// 
			this.tlbMoveDown.BackColor = System.Drawing.Color.Transparent;
			this.tlbMoveDown.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.tlbMoveDown.Image = ((System.Drawing.Image)(resources.GetObject("tlbMoveDown.Image")));
			this.tlbMoveDown.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.tlbMoveDown.Location = new System.Drawing.Point(230, 48);
			this.tlbMoveDown.Name = "tlbMoveDown";
			this.tlbMoveDown.Size = new System.Drawing.Size(25, 25);
			this.tlbMoveDown.TabIndex = 15;
			this.tlbMoveDown.Text = "Sposta elemento in basso";
			this.tlbMoveDown.Click += new System.EventHandler(this.tlbMoveDown_Click);
			// 
			// tlbMoveUp
			// 
			this.tlbMoveUp.BackColor = System.Drawing.Color.Transparent;
			this.tlbMoveUp.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.tlbMoveUp.Image = ((System.Drawing.Image)(resources.GetObject("tlbMoveUp.Image")));
			this.tlbMoveUp.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.tlbMoveUp.Location = new System.Drawing.Point(202, 48);
			this.tlbMoveUp.Name = "tlbMoveUp";
			this.tlbMoveUp.Size = new System.Drawing.Size(25, 25);
			this.tlbMoveUp.TabIndex = 14;
			this.tlbMoveUp.Text = "Sposta elemento in alto";
			this.tlbMoveUp.Click += new System.EventHandler(this.tlbMoveUp_Click);
			// 
			// radLabel1
			// 
			this.radLabel1.Location = new System.Drawing.Point(12, 17);
			this.radLabel1.Name = "radLabel1";
			this.radLabel1.Size = new System.Drawing.Size(88, 19);
			this.radLabel1.TabIndex = 3;
			this.radLabel1.Text = "Tabella di base";
			// 
			// cmdAggiungi
			// 
			this.cmdAggiungi.Location = new System.Drawing.Point(332, 13);
			this.cmdAggiungi.Name = "cmdAggiungi";
			this.cmdAggiungi.Size = new System.Drawing.Size(23, 23);
			this.cmdAggiungi.TabIndex = 2;
			this.cmdAggiungi.Text = "+";
			this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
			// 
			// ddlTabBase
			// 
			this.ddlTabBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlTabBase.Location = new System.Drawing.Point(106, 13);
			this.ddlTabBase.Name = "ddlTabBase";
			this.ddlTabBase.Size = new System.Drawing.Size(220, 23);
			this.ddlTabBase.TabIndex = 1;
			// 
			// btnSalva
			// 
			this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
			this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
			this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnSalva.Name = "btnSalva";
			this.btnSalva.Tag = "Salva ed esci";
			this.btnSalva.Text = "Salva";
			this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnSalva.ToolTipText = "Salva";
			this.btnSalva.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
			// 
			// btnStrumenti
			// 
			this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
			this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
			this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbCancella,
            this.radMenuSeparatorItem1,
            this.tlbViewCampi});
			this.btnStrumenti.Name = "btnStrumenti";
			this.btnStrumenti.Text = "Strumenti";
			this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnStrumenti.ToolTipText = "Strumenti";
			// 
			// tlbCancella
			// 
			this.tlbCancella.BorderHighlightColor = System.Drawing.Color.White;
			this.tlbCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.tlbCancella.Image = null;
			this.tlbCancella.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.tlbCancella.Name = "tlbCancella";
			this.tlbCancella.Tag = "Cancella associazione";
			this.tlbCancella.Text = "Cancella associazione";
			this.tlbCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.tlbCancella.ToolTipText = "Cancella associazione";
			this.tlbCancella.Click += new System.EventHandler(this.tlbCancella_Click);
			// 
			// radMenuSeparatorItem1
			// 
			this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
			this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
			this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// tlbViewCampi
			// 
			this.tlbViewCampi.BorderHighlightColor = System.Drawing.Color.White;
			this.tlbViewCampi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.tlbViewCampi.Image = null;
			this.tlbViewCampi.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.tlbViewCampi.Name = "tlbViewCampi";
			this.tlbViewCampi.Tag = "Dettaglio campi visibili";
			this.tlbViewCampi.Text = "Dettaglio campi visibili";
			this.tlbViewCampi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.tlbViewCampi.ToolTipText = "Dettaglio campi visibili";
			this.tlbViewCampi.Click += new System.EventHandler(this.tlbViewCampi_Click);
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
			this.tlbChiudi.Click += new System.EventHandler(this.tlbEsci_Click);
			// 
			// grGrid
			// 
			this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
			this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
			this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grGrid.Location = new System.Drawing.Point(0, 137);
			// 
			// 
			// 
			this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grGrid.MasterTemplate.AllowAddNewRow = false;
			this.grGrid.MasterTemplate.AllowCellContextMenu = false;
			this.grGrid.MasterTemplate.AllowDeleteRow = false;
			this.grGrid.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grGrid.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
			gridViewTextBoxColumn1.FieldName = "DescrTabBase";
			gridViewTextBoxColumn1.HeaderText = "Tabella di base";
			gridViewTextBoxColumn1.Name = "column1";
			gridViewTextBoxColumn1.ReadOnly = true;
			gridViewTextBoxColumn1.Width = 662;
			this.grGrid.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
			this.grGrid.MasterTemplate.EnableFiltering = true;
			this.grGrid.MasterTemplate.EnableGrouping = false;
			this.grGrid.MasterTemplate.MultiSelect = true;
			this.grGrid.MasterTemplate.ShowFilteringRow = false;
			this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
			this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grGrid.Name = "grGrid";
			this.grGrid.ShowHeaderCellButtons = true;
			this.grGrid.Size = new System.Drawing.Size(692, 230);
			this.grGrid.TabIndex = 0;
			// 
			// radMenu
			// 
			this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnStrumenti,
            this.tlbChiudi});
			this.radMenu.Location = new System.Drawing.Point(0, 0);
			this.radMenu.Name = "radMenu";
			this.radMenu.Size = new System.Drawing.Size(692, 50);
			this.radMenu.TabIndex = 6;
			// 
			// frmCategoriaTabBase
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.Transparent;
			this.ClientSize = new System.Drawing.Size(692, 367);
			this.Controls.Add(this.grGrid);
			this.Controls.Add(this.pnSuperiore);
			this.Controls.Add(this.radMenu);
			this.Name = "frmCategoriaTabBase";
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Associazione categoria - tabella di base per collegamento multiplo file";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmCategoriaTabBase_FormClosed);
			this.Load += new System.EventHandler(this.frmCategoriaTabBase_Load);
			((System.ComponentModel.ISupportInitialize)(this.pnSuperiore)).EndInit();
			this.pnSuperiore.ResumeLayout(false);
			this.pnSuperiore.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.tlbMoveDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.tlbMoveUp)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTabBase)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

        }

		#endregion
		private Telerik.WinControls.UI.RadMenu radMenu;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbCancella;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbChiudi;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem tlbViewCampi;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
		private Telerik.WinControls.UI.RadButton tlbMoveDown;
		private Telerik.WinControls.UI.RadButton tlbMoveUp;
		private Telerik.WinControls.UI.RadLabel lblCampoCorrente;
		private Telerik.WinControls.UI.RadLabel radLabel1;
	}
}
