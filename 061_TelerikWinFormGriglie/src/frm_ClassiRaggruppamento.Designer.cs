using Lanveren.BusinessObject.Utilities;
namespace TelerikWinFormGriglie
{
    partial class frm_ClassiRaggruppamento
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition2 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ClassiRaggruppamento));
            grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            radMenu = new Telerik.WinControls.UI.RadMenu();
            btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)grd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radMenu).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            SuspendLayout();
            // 
            // grd
            // 
            grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2;
            grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            grd.Dock = System.Windows.Forms.DockStyle.Fill;
            grd.Location = new System.Drawing.Point(0, 50);
            // 
            // 
            // 
            grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            grd.MasterTemplate.AllowCellContextMenu = false;
            grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            grd.MasterTemplate.EnableFiltering = true;
            grd.MasterTemplate.EnableGrouping = false;
            grd.MasterTemplate.MultiSelect = true;
            grd.MasterTemplate.ShowFilteringRow = false;
            grd.MasterTemplate.ShowHeaderCellButtons = true;
            grd.MasterTemplate.ViewDefinition = tableViewDefinition2;
            grd.Name = "grd";
            grd.ShowHeaderCellButtons = true;
            grd.Size = new System.Drawing.Size(692, 317);
            grd.TabIndex = 2;
            grd.CellBeginEdit += grd_CellBeginEdit;
            grd.CellValidating += grd_CellValidating;
            // 
            // radMenu
            // 
            radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { btnSalva, btnNuovaRiga, btnRipristina, btnElimina, btnChiudi });
            radMenu.Location = new System.Drawing.Point(0, 0);
            radMenu.Name = "radMenu";
            radMenu.Size = new System.Drawing.Size(692, 50);
            radMenu.TabIndex = 1;
            // 
            // btnSalva
            // 
            btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnSalva.Image = (System.Drawing.Image)resources.GetObject("btnSalva.Image");
            btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnSalva.Name = "btnSalva";
            btnSalva.Text = "Salva";
            btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnSalva.ToolTipText = "Salva";
            btnSalva.Click += btnSalva_Click;
            // 
            // btnNuovaRiga
            // 
            btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnNuovaRiga.Image = (System.Drawing.Image)resources.GetObject("btnNuovaRiga.Image");
            btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnNuovaRiga.Name = "btnNuovaRiga";
            btnNuovaRiga.Tag = "Nuova riga";
            btnNuovaRiga.Text = "Nuova riga";
            btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnNuovaRiga.ToolTipText = "Nuova riga";
            btnNuovaRiga.Click += btnNuovaRiga_Click;
            // 
            // btnRipristina
            // 
            btnRipristina.AccessibleDescription = "Ripristina";
            btnRipristina.AccessibleName = "Ripristina";
            btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnRipristina.Image = (System.Drawing.Image)resources.GetObject("btnRipristina.Image");
            btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnRipristina.Name = "btnRipristina";
            btnRipristina.Tag = "Ripristina";
            btnRipristina.Text = "Ripristina riga";
            btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnRipristina.ToolTipText = "Ripristina riga";
            btnRipristina.Click += btnAnnullaRiga_Click;
            // 
            // btnElimina
            // 
            btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnElimina.Image = (System.Drawing.Image)resources.GetObject("btnElimina.Image");
            btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnElimina.Name = "btnElimina";
            btnElimina.Text = "Elimina riga";
            btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnElimina.ToolTipText = "Elimina riga";
            btnElimina.Click += btnEliminaRiga_Click;
            // 
            // btnChiudi
            // 
            btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnChiudi.Image = (System.Drawing.Image)resources.GetObject("btnChiudi.Image");
            btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnChiudi.Name = "btnChiudi";
            btnChiudi.Tag = "Chiudi";
            btnChiudi.Text = "Chiudi";
            btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnChiudi.ToolTipText = "Chiudi";
            btnChiudi.Click += btnEsci_Click;
            // 
            // frm_ClassiRaggruppamento
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(692, 367);
            Controls.Add(grd);
            Controls.Add(radMenu);
            Name = "frm_ClassiRaggruppamento";
            RootElement.ApplyShapeToControl = true;
            Text = "Classe raggruppamento";
            FormClosed += frm_ClassiRaggruppamento_FormClosed;
            Load += frm_ClassiRaggruppamento_Load;
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).EndInit();
            ((System.ComponentModel.ISupportInitialize)grd).EndInit();
            ((System.ComponentModel.ISupportInitialize)radMenu).EndInit();
            ((System.ComponentModel.ISupportInitialize)this).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
        #endregion
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
    }
}
