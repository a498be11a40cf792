namespace TelerikWinFormGriglie
{
	partial class Frm_Metadato
	{
		/// <summary>
		/// Variabile di progettazione necessaria.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Pulire le risorse in uso.
		/// </summary>
		/// <param name="disposing">true se le risorse gestite devono essere eliminate.</param>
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
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Metadato));
			this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
			this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radMenuButtonItem1 = new Telerik.WinControls.UI.RadMenuButtonItem();
			this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
			((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// grd
			// 
			this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grd.Location = new System.Drawing.Point(0, 53);
			this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grd.MasterTemplate.AllowCellContextMenu = false;
			this.grd.MasterTemplate.AllowDeleteRow = false;
			this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
			this.grd.MasterTemplate.EnableFiltering = true;
			this.grd.MasterTemplate.EnableGrouping = false;
			this.grd.MasterTemplate.MultiSelect = true;
			this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grd.Name = "grd";
			this.grd.ShowHeaderCellButtons = true;
			this.grd.Size = new System.Drawing.Size(692, 314);
			this.grd.TabIndex = 0;
			this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdMetadato_RowValidating);
			this.grd.CurrentCellChanged += new Telerik.WinControls.UI.CurrentCellChangedEventHandler(this.grdMetadato_CurrentCellChanged);
			this.grd.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdMetadato_CurrentRowChanged);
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
			// btnSalva
			// 
			this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
			this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
			this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnSalva.Name = "btnSalva";
			this.btnSalva.Tag = "Salva";
			this.btnSalva.Text = "Salva";
			this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnSalva.ToolTipText = "Salva";
			this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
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
			this.btnRipristina.Click += new System.EventHandler(this.btnAnnullaRiga_Click);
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
			this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click);
			// 
			// btnChiudi
			// 
			this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
			this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
			this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnChiudi.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuButtonItem1});
			this.btnChiudi.Name = "btnChiudi";
			this.btnChiudi.Tag = "Chiudi";
			this.btnChiudi.Text = "Chiudi";
			this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnChiudi.ToolTipText = "Chiudi";
			this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
			// 
			// radMenuButtonItem1
			// 
			this.radMenuButtonItem1.ButtonElement.ShowBorder = false;
			this.radMenuButtonItem1.Name = "radMenuButtonItem1";
			this.radMenuButtonItem1.Text = "radMenuButtonItem1";
			// 
			// radMenuMetadato
			// 
			this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnChiudi});
			this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
			this.radMenuMetadato.Name = "radMenuMetadato";
			this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
			this.radMenuMetadato.TabIndex = 0;
			// 
			// Frm_Metadato
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(692, 367);
			this.Controls.Add(this.grd);
			this.Controls.Add(this.radMenuMetadato);
			this.Name = "Frm_Metadato";
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Gestione metadati";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Metadato_FormClosed);
			this.Load += new System.EventHandler(this.Frm_Metadato_Load);
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		#endregion

		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
		private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
		private Telerik.WinControls.UI.RadMenuButtonItem radMenuButtonItem1;
		private Telerik.WinControls.UI.RadMenu radMenuMetadato;
	}
}
