using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
	partial class frm_FE_DataEntry
	{
		/// <summary>
		/// Variabile di progettazione necessaria.
		/// </summary>
		private System.ComponentModel.IContainer components;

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

		#region Codice generato da Progettazione Windows Form

		/// <summary>
		/// Metodo necessario per il supporto della finestra di progettazione. Non modificare
		/// il contenuto del metodo con l'editor di codice.
		/// </summary>
		private void InitializeComponent()
		{
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxTipologia = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBox1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxCategoria = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewCommandColumn gridViewBtnDettaglio = new Telerik.WinControls.UI.GridViewCommandColumn();
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TelerikWinFormGriglie.frm_FE_DataEntry));
			this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
			this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radMenu = new Telerik.WinControls.UI.RadMenu();
			((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// grd
			// 
			this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
			this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
			this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grd.Location = new System.Drawing.Point(0, 53);
			// 
			// grd.MasterTemplate
			// 
			this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grd.MasterTemplate.AllowCellContextMenu = false;
			this.grd.MasterTemplate.AllowDeleteRow = false;
			this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
			gridViewComboBoxTipologia.DisplayMember = "Descrizione";
			gridViewComboBoxTipologia.FieldName = "CodFE";
			gridViewComboBoxTipologia.HeaderText = "Tipo documento";
			gridViewComboBoxTipologia.MinWidth = 25;
			gridViewComboBoxTipologia.Name = "ddlCodFE";
			gridViewComboBoxTipologia.StretchVertically = false;
			gridViewComboBoxTipologia.ValueMember = "Codice";
			gridViewComboBoxTipologia.Width = 222;
			gridViewTextBox1.AcceptsReturn = true;
			gridViewTextBox1.AcceptsTab = true;
			gridViewTextBox1.FieldName = "Serie";
			gridViewTextBox1.HeaderText = "Serie";
			gridViewTextBox1.MinWidth = 25;
			gridViewTextBox1.Name = "Serie";
			gridViewTextBox1.Width = 104;
			gridViewComboBoxCategoria.DisplayMember = "Descrizione";
			gridViewComboBoxCategoria.FieldName = "CodCategoria";
			gridViewComboBoxCategoria.HeaderText = "Categoria ";
			gridViewComboBoxCategoria.MinWidth = 25;
			gridViewComboBoxCategoria.Name = "ddlCategoria";
			gridViewComboBoxCategoria.ValueMember = "Codice";
			gridViewComboBoxCategoria.Width = 236;
			gridViewBtnDettaglio.DefaultText = "...";
			gridViewBtnDettaglio.HeaderText = "Attributi";
			gridViewBtnDettaglio.MaxWidth = 100;
			gridViewBtnDettaglio.MinWidth = 25;
			gridViewBtnDettaglio.Name = "DettaglioCampi";
			gridViewBtnDettaglio.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			gridViewBtnDettaglio.UseDefaultText = true;
			gridViewBtnDettaglio.Width = 100;
			this.grd.MasterTemplate.Columns.Add(gridViewComboBoxTipologia);
			this.grd.MasterTemplate.Columns.Add(gridViewTextBox1);
			this.grd.MasterTemplate.Columns.Add(gridViewComboBoxCategoria);
			this.grd.MasterTemplate.Columns.Add(gridViewBtnDettaglio);
			this.grd.MasterTemplate.EnableFiltering = true;
			this.grd.MasterTemplate.EnableGrouping = false;
			this.grd.MasterTemplate.MultiSelect = true;
			this.grd.MasterTemplate.ShowFilteringRow = false;
			this.grd.MasterTemplate.ShowHeaderCellButtons = true;
			this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grd.Name = "grd";
			this.grd.ShowHeaderCellButtons = true;
			this.grd.Size = new System.Drawing.Size(692, 314);
			this.grd.TabIndex = 4;
			this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
			this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
			this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
			this.grd.CommandCellClick += new Telerik.WinControls.UI.CommandCellClickEventHandler(this.grd_CommandCellClick);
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
			this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
			// 
			// btnSalvaRiga
			// 
			this.btnSalvaRiga.Name = "btnSalvaRiga";
			this.btnSalvaRiga.Text = "";
			// 
			// btnRipristina
			// 
			this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
			this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
			this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnRipristina.Name = "btnRipristina";
			this.btnRipristina.Tag = "Ripristina";
			this.btnRipristina.Text = "Ripristina riga";
			this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnRipristina.ToolTipText = "Ripristina";
			this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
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
			this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
			// radMenuItem1
			// 
			this.radMenuItem1.BorderHighlightColor = System.Drawing.Color.White;
			this.radMenuItem1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.radMenuItem1.Name = "radMenuItem1";
			this.radMenuItem1.Text = "radMenuItem1";
			this.radMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.radMenuItem1.ToolTipText = "radMenuItem1";
			// 
			// radMenu
			// 
			this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnChiudi});
			this.radMenu.Location = new System.Drawing.Point(0, 0);
			this.radMenu.Name = "radMenu";
			this.radMenu.Size = new System.Drawing.Size(692, 53);
			this.radMenu.TabIndex = 3;
			// 
			// frm_FE_DataEntry
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.Transparent;
			this.ClientSize = new System.Drawing.Size(692, 367);
			this.Controls.Add(this.grd);
			this.Controls.Add(this.radMenu);
			this.Name = frm_FE_DataEntry.NomeClasse;
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Mappature tipi documento";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_FE_DataEntry_FormClosing);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_DataEntry_FormClosed);
			this.Load += new System.EventHandler(this.frm_FE_DataEntry_Load);
			((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.btnSalvaRiga.Click += this.btnSalvaRiga_Click;
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		#endregion

		private VELTADEX_RadGridView grd;
		private VELTADEX_RadMenuItem radMenuItem1;
		private VELTADEX_RadMenuItem btnSalva;
		private VELTADEX_RadMenuItem btnNuovaRiga;
		private VELTADEX_RadMenuItem btnSalvaRiga;
		private VELTADEX_RadMenuItem btnRipristina;
		private VELTADEX_RadMenuItem btnElimina;
		private VELTADEX_RadMenuItem btnChiudi;
		private RadMenu radMenu;
	}
}
