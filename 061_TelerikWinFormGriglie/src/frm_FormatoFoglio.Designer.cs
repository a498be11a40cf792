using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    partial class frm_FormatoFoglio
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private const string NomeClasse = "frm_FormatoFoglio";
        private System.ComponentModel.IContainer components = null;
        private Lanveren.BusinessObject.GestoreFramework.ClsFormatoFogli formatoFogliCorrente;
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

        // variabile per ripristinare modifiche sul popolamento griglia  
        private bool bAnnullaModifiche = false;

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FormatoFoglio));
            this.radMenuItem1 = new VELTADEX_RadMenuItem();
            this.radMenuItem2 = new VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new VELTADEX_RadMenuItem();
            this.grdFormatoFogli = new VELTADEX_RadGridView();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grdFormatoFogli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFormatoFogli.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.AccessibleDescription = "AbilitaFiltri";
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            // 
            // grdFormatoFogli
            // 
            this.grdFormatoFogli.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdFormatoFogli.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdFormatoFogli.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdFormatoFogli.Location = new System.Drawing.Point(0, 53);
            // 
            // 
            // 
            this.grdFormatoFogli.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdFormatoFogli.MasterTemplate.AllowCellContextMenu = false;
            this.grdFormatoFogli.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdFormatoFogli.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdFormatoFogli.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Enabled;
            this.grdFormatoFogli.MasterTemplate.EnableFiltering = true;
            this.grdFormatoFogli.MasterTemplate.EnableGrouping = false;
            this.grdFormatoFogli.MasterTemplate.MultiSelect = true;
            this.grdFormatoFogli.MasterTemplate.ShowFilteringRow = false;
            this.grdFormatoFogli.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdFormatoFogli.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdFormatoFogli.Name = "grdFormatoFogli";
            this.grdFormatoFogli.ShowGroupPanel = false;
            this.grdFormatoFogli.ShowHeaderCellButtons = true;
            this.grdFormatoFogli.Size = new System.Drawing.Size(692, 314);
            this.grdFormatoFogli.TabIndex = 0;
            this.grdFormatoFogli.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdFormatoFogli_RowValidating);
            this.grdFormatoFogli.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdFormatoFogli_CurrentRowChanged);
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
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva";
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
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
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaRiga,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // frm_FormatoFoglio
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdFormatoFogli);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Gestione formato foglio";
            ((System.ComponentModel.ISupportInitialize)(this.grdFormatoFogli.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFormatoFogli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.Load += this.frm_FormatoFoglio_Load;
            this.FormClosed += this.frm_FormatoFoglio_FormClosed;
            this.radMenuItem1.Click += this.btnSalvaEsci_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_RadGridView grdFormatoFogli;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private VELTADEX_RadMenuItem radMenuItem1;
        private VELTADEX_RadMenuItem radMenuItem2;
        private VELTADEX_RadMenuItem AbilitaFiltri;
        private VELTADEX_RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    }
}
