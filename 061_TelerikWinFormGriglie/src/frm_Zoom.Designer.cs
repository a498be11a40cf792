namespace TelerikWinFormGriglie
{
    partial class frm_Zoom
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_Zoom));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.panel = new Telerik.WinControls.UI.RadPanel();
            this.lblOrdinamento3 = new Telerik.WinControls.UI.RadLabel();
            this.lblRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.cmbOrdinamento3 = new Telerik.WinControls.UI.RadDropDownList();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.cmbOrdinamento2 = new Telerik.WinControls.UI.RadDropDownList();
            this.txt = new Telerik.WinControls.UI.RadTextBox();
            this.cmbOrdinamento1 = new Telerik.WinControls.UI.RadDropDownList();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.lblOrdinamento2 = new Telerik.WinControls.UI.RadLabel();
            this.lblOrdinamento1 = new Telerik.WinControls.UI.RadLabel();
            this.btnConferma = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAzzeraFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAlimenta = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAggiornaRicerca = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadDropDownMenu();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
            this.panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // panel
            // 
            this.panel.Controls.Add(this.lblOrdinamento3);
            this.panel.Controls.Add(this.lblRecordVisibili);
            this.panel.Controls.Add(this.cmbOrdinamento3);
            this.panel.Controls.Add(this.txtTop);
            this.panel.Controls.Add(this.cmbOrdinamento2);
            this.panel.Controls.Add(this.txt);
            this.panel.Controls.Add(this.cmbOrdinamento1);
            this.panel.Controls.Add(this.lbl);
            this.panel.Controls.Add(this.lblOrdinamento2);
            this.panel.Controls.Add(this.lblOrdinamento1);
            this.panel.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.panel.Location = new System.Drawing.Point(0, 52);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(792, 92);
            this.panel.TabIndex = 3;
            // 
            // lblOrdinamento3
            // 
            this.lblOrdinamento3.Location = new System.Drawing.Point(509, 51);
            this.lblOrdinamento3.Name = "lblOrdinamento3";
            this.lblOrdinamento3.Size = new System.Drawing.Size(89, 19);
            this.lblOrdinamento3.TabIndex = 13;
            this.lblOrdinamento3.Text = "Ordinamento 3";
            // 
            // lblRecordVisibili
            // 
            this.lblRecordVisibili.Location = new System.Drawing.Point(257, 22);
            this.lblRecordVisibili.Name = "lblRecordVisibili";
            this.lblRecordVisibili.Size = new System.Drawing.Size(82, 19);
            this.lblRecordVisibili.TabIndex = 8;
            this.lblRecordVisibili.Text = "Record visibili";
            // 
            // cmbOrdinamento3
            // 
            this.cmbOrdinamento3.Location = new System.Drawing.Point(604, 47);
            this.cmbOrdinamento3.Name = "cmbOrdinamento3";
            this.cmbOrdinamento3.Size = new System.Drawing.Size(138, 23);
            this.cmbOrdinamento3.TabIndex = 12;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(345, 18);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 23);
            this.txtTop.TabIndex = 9;
            this.txtTop.TabStop = false;
            // 
            // cmbOrdinamento2
            // 
            this.cmbOrdinamento2.Location = new System.Drawing.Point(365, 47);
            this.cmbOrdinamento2.Name = "cmbOrdinamento2";
            this.cmbOrdinamento2.Size = new System.Drawing.Size(138, 23);
            this.cmbOrdinamento2.TabIndex = 11;
            // 
            // txt
            // 
            this.txt.Location = new System.Drawing.Point(113, 18);
            this.txt.Name = "txt";
            this.txt.Size = new System.Drawing.Size(138, 23);
            this.txt.TabIndex = 8;
            this.txt.TabStop = false;
            this.txt.Text = "xx";
            // 
            // cmbOrdinamento1
            // 
            this.cmbOrdinamento1.Location = new System.Drawing.Point(113, 47);
            this.cmbOrdinamento1.Name = "cmbOrdinamento1";
            this.cmbOrdinamento1.Size = new System.Drawing.Size(138, 23);
            this.cmbOrdinamento1.TabIndex = 10;
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(15, 22);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(35, 19);
            this.lbl.TabIndex = 7;
            this.lbl.Text = "xxxxx";
            // 
            // lblOrdinamento2
            // 
            this.lblOrdinamento2.Location = new System.Drawing.Point(270, 51);
            this.lblOrdinamento2.Name = "lblOrdinamento2";
            this.lblOrdinamento2.Size = new System.Drawing.Size(89, 19);
            this.lblOrdinamento2.TabIndex = 9;
            this.lblOrdinamento2.Text = "Ordinamento 2";
            // 
            // lblOrdinamento1
            // 
            this.lblOrdinamento1.Location = new System.Drawing.Point(15, 51);
            this.lblOrdinamento1.Name = "lblOrdinamento1";
            this.lblOrdinamento1.Size = new System.Drawing.Size(89, 19);
            this.lblOrdinamento1.TabIndex = 8;
            this.lblOrdinamento1.Text = "Ordinamento 1";
            // 
            // btnConferma
            // 
            this.btnConferma.BorderHighlightColor = System.Drawing.Color.White;
            this.btnConferma.Image = ((System.Drawing.Image)(resources.GetObject("btnConferma.Image")));
            this.btnConferma.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Text = "Salva";
            this.btnConferma.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnConferma.ToolTipText = "Salva";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // btnAzzeraFiltri
            // 
            this.btnAzzeraFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAzzeraFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnAzzeraFiltri.Image")));
            this.btnAzzeraFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAzzeraFiltri.Name = "btnAzzeraFiltri";
            this.btnAzzeraFiltri.Text = "Rimuovi filtri";
            this.btnAzzeraFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAzzeraFiltri.ToolTipText = "Rimuovi filtri";
            this.btnAzzeraFiltri.Click += new System.EventHandler(this.btnAzzeraFiltri_Click);
            // 
            // btnAlimenta
            // 
            this.btnAlimenta.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAlimenta.Image = null;
            this.btnAlimenta.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAlimenta.Name = "btnAlimenta";
            this.btnAlimenta.Tag = "Alimenta";
            this.btnAlimenta.Text = "Alimenta";
            this.btnAlimenta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnAlimenta.ToolTipText = "Alimenta";
            this.btnAlimenta.Click += new System.EventHandler(this.btnAlimenta_Click);
            // 
            // btnAggiornaRicerca
            // 
            this.btnAggiornaRicerca.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAggiornaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaRicerca.Image")));
            this.btnAggiornaRicerca.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiornaRicerca.Name = "btnAggiornaRicerca";
            this.btnAggiornaRicerca.Text = "Aggiorna";
            this.btnAggiornaRicerca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAggiornaRicerca.ToolTipText = "Aggiorna";
            this.btnAggiornaRicerca.Click += new System.EventHandler(this.btnAggiornaRicerca_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "Chiudi";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Chiudi";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // grd
            // 
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.EnableCustomFiltering = true;
            this.grd.Location = new System.Drawing.Point(0, 144);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowEditRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grd.MasterTemplate.EnableCustomFiltering = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(792, 223);
            this.grd.TabIndex = 0;
            this.grd.DoubleClick += new System.EventHandler(this.grd_DoubleClick);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnConferma,
            this.btnAzzeraFiltri,
            this.btnAggiornaRicerca,
            this.btnStrumenti,
            this.btnAnnulla});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(792, 52);
            this.radMenu1.TabIndex = 11;
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAlimenta});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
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
            // frm_Zoom
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.panel);
            this.Controls.Add(this.radMenu1);
            this.Name = "frm_Zoom";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Zoom";
            this.Load += new System.EventHandler(this.frm_Zoom_Load);
            ((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
            this.panel.ResumeLayout(false);
            this.panel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadPanel panel;
        private Telerik.WinControls.UI.RadTextBox txt;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento1;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento2;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento3;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento3;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento2;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento1;
        private Telerik.WinControls.UI.RadLabel lblRecordVisibili;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnConferma;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAzzeraFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAlimenta;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaRicerca;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadDropDownMenu radMenuItem1;
    }
}
