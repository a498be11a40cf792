using Lanveren.BusinessObject.Utilities;


namespace TelerikWinFormGriglie
{
	partial class frm_AssociaUtenti
	{
		private System.ComponentModel.IContainer components;
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		#region Windows Form Designer generated code		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AssociaUtenti));
			Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
			this.grdBusUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
			this.cmbArcProc = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
			this.radMenuAssociaUtenti = new Telerik.WinControls.UI.RadMenu();
			this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnImportUtenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
			this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
			this.radMenuItem1 = new Telerik.WinControls.UI.RadDropDownMenu();
			((System.ComponentModel.ISupportInitialize)(this.grdBusUtenti)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grdBusUtenti.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbArcProc)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuAssociaUtenti)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
			this.radPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// grdBusUtenti
			// 
			this.grdBusUtenti.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
			this.grdBusUtenti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
			this.grdBusUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grdBusUtenti.Location = new System.Drawing.Point(0, 103);
			// 
			// 
			// 
			this.grdBusUtenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grdBusUtenti.MasterTemplate.AllowCellContextMenu = false;
			this.grdBusUtenti.MasterTemplate.AllowRowHeaderContextMenu = false;
			this.grdBusUtenti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grdBusUtenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
			this.grdBusUtenti.MasterTemplate.EnableFiltering = true;
			this.grdBusUtenti.MasterTemplate.EnableGrouping = false;
			this.grdBusUtenti.MasterTemplate.ShowFilteringRow = false;
			this.grdBusUtenti.MasterTemplate.ShowHeaderCellButtons = true;
			this.grdBusUtenti.MasterTemplate.ViewDefinition = tableViewDefinition1;
			this.grdBusUtenti.Name = "grdBusUtenti";
			this.grdBusUtenti.ShowGroupPanel = false;
			this.grdBusUtenti.ShowHeaderCellButtons = true;
			this.grdBusUtenti.Size = new System.Drawing.Size(692, 264);
			this.grdBusUtenti.TabIndex = 2;
			this.grdBusUtenti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdBusUtenti_CellBeginEdit);
			this.grdBusUtenti.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdBusUtenti_CellValidating);
			// 
			// cmbArcProc
			// 
			this.cmbArcProc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
			this.cmbArcProc.Location = new System.Drawing.Point(124, 12);
			this.cmbArcProc.Name = "cmbArcProc";
			this.cmbArcProc.Size = new System.Drawing.Size(150, 23);
			this.cmbArcProc.TabIndex = 20;
			this.cmbArcProc.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbArcProc_SelectedIndexChanged);
			// 
			// radLabel1
			// 
			this.radLabel1.Location = new System.Drawing.Point(12, 16);
			this.radLabel1.Name = "radLabel1";
			this.radLabel1.Size = new System.Drawing.Size(106, 19);
			this.radLabel1.TabIndex = 19;
			this.radLabel1.Text = "Database Arc Proc";
			// 
			// radMenuAssociaUtenti
			// 
			this.radMenuAssociaUtenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaRiga,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnEsci});
			this.radMenuAssociaUtenti.Location = new System.Drawing.Point(0, 0);
			this.radMenuAssociaUtenti.Name = "radMenuAssociaUtenti";
			this.radMenuAssociaUtenti.Size = new System.Drawing.Size(692, 53);
			this.radMenuAssociaUtenti.TabIndex = 23;
			// 
			// btnSalvaRiga
			// 
			this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
			this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
			this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnSalvaRiga.Name = "btnSalvaRiga";
			this.btnSalvaRiga.Tag = "Salva";
			this.btnSalvaRiga.Text = "Salva";
			this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnSalvaRiga.ToolTipText = "Salva";
			this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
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
            this.btnImportUtenti});
			this.btnStrumenti.Name = "btnStrumenti";
			this.btnStrumenti.Tag = "Strumenti";
			this.btnStrumenti.Text = "Strumenti";
			this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnStrumenti.ToolTipText = "Strumenti";
			// 
			// btnImportUtenti
			// 
			this.btnImportUtenti.AccessibleDescription = "Import Utenti";
			this.btnImportUtenti.AccessibleName = "Import Utenti";
			this.btnImportUtenti.BorderHighlightColor = System.Drawing.Color.White;
			this.btnImportUtenti.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnImportUtenti.Image = null;
			this.btnImportUtenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnImportUtenti.Name = "btnImportUtenti";
			this.btnImportUtenti.Tag = "Importa utenti";
			this.btnImportUtenti.Text = "Importa utenti";
			this.btnImportUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnImportUtenti.ToolTipText = "Importa utenti";
			this.btnImportUtenti.Click += new System.EventHandler(this.btnImportUtenti_Click);
			// 
			// btnEsci
			// 
			this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
			this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
			this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
			this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnEsci.Name = "btnEsci";
			this.btnEsci.Tag = "Chiudi";
			this.btnEsci.Text = "Chiudi";
			this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
			this.btnEsci.ToolTipText = "Chiudi";
			this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
			// 
			// radPanel2
			// 
			this.radPanel2.Controls.Add(this.cmbArcProc);
			this.radPanel2.Controls.Add(this.radLabel1);
			this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.radPanel2.Location = new System.Drawing.Point(0, 53);
			this.radPanel2.Name = "radPanel2";
			this.radPanel2.Size = new System.Drawing.Size(692, 50);
			this.radPanel2.TabIndex = 1;
			// 
			// radMenuItem1
			// 
			this.radMenuItem1.AnimationEnabled = true;
			this.radMenuItem1.AnimationFrames = 1;
			this.radMenuItem1.AnimationType = Telerik.WinControls.UI.PopupAnimationTypes.Fade;
			this.radMenuItem1.AutoSize = true;
			this.radMenuItem1.DropDownAnimationDirection = Telerik.WinControls.UI.RadDirection.Down;
			this.radMenuItem1.DropShadow = true;
			this.radMenuItem1.EasingType = Telerik.WinControls.RadEasingType.InQuad;
			this.radMenuItem1.EnableAeroEffects = false;
			this.radMenuItem1.FadeAnimationFrames = 10;
			this.radMenuItem1.FadeAnimationSpeed = 10;
			this.radMenuItem1.FadeAnimationType = Telerik.WinControls.UI.FadeAnimationType.FadeIn;
			this.radMenuItem1.FitToScreenMode = ((Telerik.WinControls.UI.FitToScreenModes)((Telerik.WinControls.UI.FitToScreenModes.FitWidth | Telerik.WinControls.UI.FitToScreenModes.FitHeight)));
			this.radMenuItem1.HorizontalAlignmentCorrectionMode = Telerik.WinControls.UI.AlignmentCorrectionMode.SnapToOuterEdges;
			this.radMenuItem1.LastShowDpiScaleFactor = new System.Drawing.SizeF(1F, 1F);
			this.radMenuItem1.Location = new System.Drawing.Point(0, 0);
			this.radMenuItem1.Maximum = new System.Drawing.Size(0, 0);
			this.radMenuItem1.Minimum = new System.Drawing.Size(0, 0);
			this.radMenuItem1.Name = "radMenuItem1";
			this.radMenuItem1.Opacity = 1F;
			this.radMenuItem1.ProcessKeyboard = false;
			this.radMenuItem1.RollOverItemSelection = true;
			this.radMenuItem1.Size = new System.Drawing.Size(0, 0);
			this.radMenuItem1.TabIndex = 0;
			this.radMenuItem1.VerticalAlignmentCorrectionMode = Telerik.WinControls.UI.AlignmentCorrectionMode.SnapToOuterEdges;
			this.radMenuItem1.Visible = false;
			// 
			// frm_AssociaUtenti
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(692, 367);
			this.Controls.Add(this.grdBusUtenti);
			this.Controls.Add(this.radPanel2);
			this.Controls.Add(this.radMenuAssociaUtenti);
			this.Name = NomeClasse;
			this.RootElement.ApplyShapeToControl = true;
			this.Text = "Associazione utenti Business - Business File";
			((System.ComponentModel.ISupportInitialize)(this.grdBusUtenti.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grdBusUtenti)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbArcProc)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radMenuAssociaUtenti)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
			this.radPanel2.ResumeLayout(false);
			this.radPanel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
		private VELTADEX_RadMenuItem btnNuovaRiga;
		private VELTADEX_RadMenuItem btnSalvaRiga;
		private VELTADEX_RadMenuItem btnRipristina;
		private VELTADEX_RadMenuItem btnEliminaRiga;
		private VELTADEX_RadMenuItem btnEsci;
		private Telerik.WinControls.UI.RadDropDownList cmbArcProc;
		private VELTADEX_RadGridView grdBusUtenti;
		private VELTADEX_RadMenuItem btnImportUtenti;
		private Telerik.WinControls.UI.RadMenu radMenuAssociaUtenti;
		private VELTADEX_RadMenuItem btnStrumenti;
		private Telerik.WinControls.UI.RadPanel radPanel2;
		private Telerik.WinControls.UI.RadDropDownMenu radMenuItem1;
		private Telerik.WinControls.UI.RadLabel radLabel1;
	}
}
