using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    partial class Frm_DirittiGruppiDitta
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

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_DirittiGruppiDitta));
            this.grd = new VELTADEX_RadGridView();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.rdmDeselezionaLettura = new VELTADEX_RadMenuItem();
            this.rdmSelezionaLettura = new VELTADEX_RadMenuItem();
            this.rdmDeselezionaScrittura = new VELTADEX_RadMenuItem();
            this.rdmSelezionaScrittura = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            //
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 50);
            //
            //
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
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 317);
            this.grd.TabIndex = 0;
            this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleRole = System.Windows.Forms.AccessibleRole.Graphic;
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
            // rdmDeselezionaLettura
            // 
            this.rdmDeselezionaLettura.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmDeselezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmDeselezionaLettura.Image = null;
            this.rdmDeselezionaLettura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rdmDeselezionaLettura.Name = "rdmDeselezionaLettura";
            this.rdmDeselezionaLettura.Tag = "Deseleziona lettura";
            this.rdmDeselezionaLettura.Text = "Deseleziona lettura";
            this.rdmDeselezionaLettura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmDeselezionaLettura.ToolTipText = "Deseleziona lettura";
            this.rdmDeselezionaLettura.Click += new System.EventHandler(this.rdmDeselezionaLettura_Click);
            // 
            // rdmSelezionaLettura
            // 
            this.rdmSelezionaLettura.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmSelezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmSelezionaLettura.Image = null;
            this.rdmSelezionaLettura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rdmSelezionaLettura.Name = "rdmSelezionaLettura";
            this.rdmSelezionaLettura.Tag = "Seleziona lettura";
            this.rdmSelezionaLettura.Text = "Seleziona lettura";
            this.rdmSelezionaLettura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmSelezionaLettura.ToolTipText = "Seleziona lettura";
            this.rdmSelezionaLettura.Click += new System.EventHandler(this.rdmSelezionaLettura_Click);
            // 
            // rdmDeselezionaScrittura
            // 
            this.rdmDeselezionaScrittura.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmDeselezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmDeselezionaScrittura.Image = null;
            this.rdmDeselezionaScrittura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rdmDeselezionaScrittura.Name = "rdmDeselezionaScrittura";
            this.rdmDeselezionaScrittura.Tag = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.Text = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmDeselezionaScrittura.ToolTipText = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.Click += new System.EventHandler(this.rdmDeselezionaScrittura_Click);
            // 
            // rdmSelezionaScrittura
            // 
            this.rdmSelezionaScrittura.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmSelezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmSelezionaScrittura.Image = null;
            this.rdmSelezionaScrittura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rdmSelezionaScrittura.Name = "rdmSelezionaScrittura";
            this.rdmSelezionaScrittura.Tag = "Seleziona scrittura";
            this.rdmSelezionaScrittura.Text = "Seleziona scrittura";
            this.rdmSelezionaScrittura.TextImageRelation = global::System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmSelezionaScrittura.ToolTipText = "Seleziona scrittura";
            this.rdmSelezionaScrittura.Click += new global::System.EventHandler(this.rdmSelezionaScrittura_Click);
            //
            // btnChiudi
            //
            this.btnChiudi.BorderHighlightColor = global::System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = global::Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = global::System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = global::System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new global::System.EventHandler(this.rdmQuit_Click);
            //
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 0;
            //
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmSelezionaLettura,
            this.rdmDeselezionaLettura,
            this.radMenuSeparatorItem1,
            this.rdmSelezionaScrittura,
            this.rdmDeselezionaScrittura});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Frm_DirittiGruppiDitta
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_DirittiGruppiDitta";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Diritti gruppi - ditta";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_DirittiGruppi_FormClosed);
            this.Load += new System.EventHandler(this.Frm_DirittiGruppo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.rdmSelezionaScrittura.Click += this.rdmSelezionaScrittura_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private VELTADEX_RadGridView grd;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem rdmDeselezionaLettura;
        private VELTADEX_RadMenuItem rdmSelezionaLettura;
        private VELTADEX_RadMenuItem rdmDeselezionaScrittura;
        private VELTADEX_RadMenuItem rdmSelezionaScrittura;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnChiudi;
    }
}
