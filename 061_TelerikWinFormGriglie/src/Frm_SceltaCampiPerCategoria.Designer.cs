namespace TelerikWinFormGriglie
{
    partial class Frm_SceltaCampiPerCategoria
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
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_SceltaCampiPerCategoria));
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.lblTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.rdmDeseleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.cmbGruppo = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbTabellaBase = new Telerik.WinControls.UI.RadDropDownList();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmSeleziona = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 103);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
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
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 264);
            this.grd.TabIndex = 0;
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // lblTabellaBase
            // 
            this.lblTabellaBase.Location = new System.Drawing.Point(12, 19);
            this.lblTabellaBase.Name = "lblTabellaBase";
            this.lblTabellaBase.Size = new System.Drawing.Size(84, 19);
            this.lblTabellaBase.TabIndex = 2;
            this.lblTabellaBase.Text = "lblTabellaBase";
            // 
            // rdmDeseleziona
            // 
            this.rdmDeseleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmDeseleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmDeseleziona.Image = null;
            this.rdmDeseleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmDeseleziona.Name = "rdmDeseleziona";
            this.rdmDeseleziona.Tag = "Deseleziona tutto ";
            this.rdmDeseleziona.Text = "Deseleziona tutto ";
            this.rdmDeseleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmDeseleziona.ToolTipText = "Deseleziona tutto ";
            this.rdmDeseleziona.Click += new System.EventHandler(this.rdmDeseleziona_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.cmbGruppo);
            this.radPanel1.Controls.Add(this.cmbTabellaBase);
            this.radPanel1.Controls.Add(this.lblTabellaBase);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 53);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 50);
            this.radPanel1.TabIndex = 2;
            // 
            // cmbGruppo
            // 
            this.cmbGruppo.Location = new System.Drawing.Point(461, 15);
            this.cmbGruppo.Name = "cmbGruppo";
            this.cmbGruppo.Size = new System.Drawing.Size(171, 23);
            this.cmbGruppo.TabIndex = 18;
            this.cmbGruppo.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbGruppo_SelectedIndexChanged);
            this.cmbGruppo.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(this.cmbGruppo_SelectedIndexChanging);
            // 
            // cmbTabellaBase
            // 
            this.cmbTabellaBase.Location = new System.Drawing.Point(102, 15);
            this.cmbTabellaBase.Name = "cmbTabellaBase";
            this.cmbTabellaBase.Size = new System.Drawing.Size(353, 23);
            this.cmbTabellaBase.TabIndex = 17;
            this.cmbTabellaBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabellaBase_SelectedIndexChanged);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 0;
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
            this.btnSalvaEsci.Click += new System.EventHandler(this.rdmSaveQuit_Click);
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
            this.btnRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmSeleziona,
            this.rdmDeseleziona});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // rdmSeleziona
            // 
            this.rdmSeleziona.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmSeleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmSeleziona.Image = null;
            this.rdmSeleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmSeleziona.Name = "rdmSeleziona";
            this.rdmSeleziona.Tag = "Seleziona tutto ";
            this.rdmSeleziona.Text = "Seleziona tutto ";
            this.rdmSeleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmSeleziona.ToolTipText = "Seleziona tutto ";
            this.rdmSeleziona.Click += new System.EventHandler(this.rdmSeleziona_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.rdmQuit_Click);
            // 
            // Frm_SceltaCampiPerCategoria
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_SceltaCampiPerCategoria";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Scelta campi per categoria";
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.Load += this.Frm_SceltaCampiPerCategoria_Load;
            this.FormClosed += this.Frm_SceltaCampiPerCategoria_FormClosed;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Telerik.WinControls.UI.RadLabel lblTabellaBase;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmSeleziona;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmDeseleziona;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadDropDownList cmbTabellaBase;
        private Telerik.WinControls.UI.RadDropDownList cmbGruppo;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    }
}
