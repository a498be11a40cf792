namespace TelerikWinFormGriglie
{
	partial class Frm_TipiFileGestiti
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

		private void InitializeComponent()
		{
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_TipiFileGestiti));
			this.radPanel = new Telerik.WinControls.UI.RadPanel();
			this.lblGruppo = new Telerik.WinControls.UI.RadLabel();
			this.txtGruppo = new Telerik.WinControls.UI.RadTextBox();
			this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
			this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnAggiungiFileGestitiDaAltroGruppo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
			((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
			this.radPanel.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.lblGruppo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtGruppo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// radPanel
			// 
			this.radPanel.Controls.Add(this.lblGruppo);
			this.radPanel.Controls.Add(this.txtGruppo);
			this.radPanel.Dock = System.Windows.Forms.DockStyle.Top;
			this.radPanel.Location = new System.Drawing.Point(0, 53);
			this.radPanel.Name = "radPanel";
			this.radPanel.Size = new System.Drawing.Size(692, 50);
			this.radPanel.TabIndex = 1;
			// 
			// lblGruppo
			// 
			this.lblGruppo.Location = new System.Drawing.Point(13, 15);
			this.lblGruppo.Name = "lblGruppo";
			this.lblGruppo.Size = new System.Drawing.Size(48, 19);
			this.lblGruppo.TabIndex = 4;
			this.lblGruppo.Text = "Gruppo";
			// 
			// txtGruppo
			// 
			this.txtGruppo.Location = new System.Drawing.Point(67, 11);
			this.txtGruppo.Name = "txtGruppo";
			this.txtGruppo.Size = new System.Drawing.Size(289, 23);
			this.txtGruppo.TabIndex = 3;
			this.txtGruppo.TabStop = false;
			// 
			// grd
			// 
			this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
			this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
			this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grd.Location = new System.Drawing.Point(0, 103);
			// 
			// 
			// 
			this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grd.MasterTemplate.AllowCellContextMenu = false;
			this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
			this.grd.MasterTemplate.EnableFiltering = true;
			this.grd.MasterTemplate.EnableGrouping = false;
			this.grd.MasterTemplate.MultiSelect = true;
			this.grd.MasterTemplate.ShowFilteringRow = false;
			this.grd.MasterTemplate.ShowHeaderCellButtons = true;
			this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grd.Name = "grd";
			this.grd.ShowGroupPanel = false;
			this.grd.ShowHeaderCellButtons = true;
			this.grd.Size = new System.Drawing.Size(692, 264);
			this.grd.TabIndex = 0;
			this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
			this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
			// 
			// btnSalvaEsci
			// 
			this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
			this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
			this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnSalvaEsci.Name = "btnSalvaEsci";
			this.btnSalvaEsci.Tag = "Salva ed esci";
			this.btnSalvaEsci.Text = "Salva";
			this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnSalvaEsci.ToolTipText = "Salva";
			this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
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
			this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
			// 
			// btnRipristina
			// 
			this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
			this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
			this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnRipristina.Name = "btnRipristina";
			this.btnRipristina.Tag = "Ripristina riga";
			this.btnRipristina.Text = "Ripristina riga";
			this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnRipristina.ToolTipText = "Ripristina riga";
			this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
			// 
			// btnEliminaRiga
			// 
			this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
			this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
			this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnEliminaRiga.Name = "btnEliminaRiga";
			this.btnEliminaRiga.Tag = "Elimina riga";
			this.btnEliminaRiga.Text = "Elimina riga";
			this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnEliminaRiga.ToolTipText = "Elimina riga";
			this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
			// 
			// btnStrumenti
			// 
			this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
			this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
			this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
			this.btnAggiungiFileGestitiDaAltroGruppo});
			this.btnStrumenti.Name = "btnStrumenti";
			this.btnStrumenti.Text = "Strumenti";
			this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnStrumenti.ToolTipText = "Strumenti";
			// 
			// btnAggiungiFileGestitiDaAltroGruppo
			// 
			this.btnAggiungiFileGestitiDaAltroGruppo.BorderHighlightColor = System.Drawing.Color.White;
			this.btnAggiungiFileGestitiDaAltroGruppo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnAggiungiFileGestitiDaAltroGruppo.Image = null;
			this.btnAggiungiFileGestitiDaAltroGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnAggiungiFileGestitiDaAltroGruppo.Name = "btnAggiungiFileGestitiDaAltroGruppo";
			this.btnAggiungiFileGestitiDaAltroGruppo.Tag = "Aggiungi file gestiti da altro gruppo";
			this.btnAggiungiFileGestitiDaAltroGruppo.Text = "Aggiungi file gestiti da altro gruppo";
			this.btnAggiungiFileGestitiDaAltroGruppo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnAggiungiFileGestitiDaAltroGruppo.ToolTipText = "Aggiungi file gestiti da altro gruppo";
			this.btnAggiungiFileGestitiDaAltroGruppo.Click += new System.EventHandler(this.btnAggiungiFileGestitiDaAltroGruppo_Click);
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
			// radMenuMetadato
			// 
			this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
			this.btnSalvaEsci,
			this.btnNuovaRiga,
			this.btnRipristina,
			this.btnEliminaRiga,
			this.btnStrumenti,
			this.btnChiudi});
			this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
			this.radMenuMetadato.Name = "radMenuMetadato";
			this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
			this.radMenuMetadato.TabIndex = 0;
			// 
			// Frm_TipiFileGestiti
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(692, 367);
			this.Controls.Add(this.grd);
			this.Controls.Add(this.radPanel);
			this.Controls.Add(this.radMenuMetadato);
			this.Name = "Frm_TipiFileGestiti";
			// 
			// 
			// 
			this.RootElement.ApplyShapeToControl = true;
			this.Text = "Tipi file gestiti";
			this.Load += new System.EventHandler(this.Frm_TipiFileGestiti_Load);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_TipiFileGestiti_FormClosed);
			((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
			this.radPanel.ResumeLayout(false);
			this.radPanel.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.lblGruppo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtGruppo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
		private Telerik.WinControls.UI.RadPanel radPanel;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiungiFileGestitiDaAltroGruppo;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
		private Telerik.WinControls.UI.RadLabel lblGruppo;
		private Telerik.WinControls.UI.RadTextBox txtGruppo;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
		private Telerik.WinControls.UI.RadMenu radMenuMetadato;
	}
}
