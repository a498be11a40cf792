using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
using System.ComponentModel;

namespace TelerikWinFormGriglie
{
    partial class Frm_GestioneLingua
    {
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        //Required by the Telerik Designer
        private IContainer components;

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_GestioneLingua));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.rdmenuSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.rdmnuChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grdLingua = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.dropLingua = new Telerik.WinControls.UI.RadDropDownList();
            this.rdMenuForm = new Telerik.WinControls.UI.RadMenu();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.grdLingua)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLingua.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dropLingua)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // rdmenuSalvaEsci
            // 
            this.rdmenuSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmenuSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmenuSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("rdmenuSalvaEsci.Image")));
            this.rdmenuSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmenuSalvaEsci.Name = "rdmenuSalvaEsci";
            this.rdmenuSalvaEsci.Tag = "";
            this.rdmenuSalvaEsci.Text = "Salva";
            this.rdmenuSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmenuSalvaEsci.ToolTipText = "Salva";
            this.rdmenuSalvaEsci.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // rdmnuRipristinaRiga
            // 
            this.rdmnuRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmnuRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuRipristinaRiga.Image")));
            this.rdmnuRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuRipristinaRiga.Name = "rdmnuRipristinaRiga";
            this.rdmnuRipristinaRiga.Tag = "";
            this.rdmnuRipristinaRiga.Text = "Ripristina riga";
            this.rdmnuRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuRipristinaRiga.ToolTipText = "Ripristina riga";
            this.rdmnuRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaRiga_Click);
            // 
            // rdmnuChiudi
            // 
            this.rdmnuChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.rdmnuChiudi.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuChiudi.Image")));
            this.rdmnuChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuChiudi.Name = "rdmnuChiudi";
            this.rdmnuChiudi.Tag = "Esci";
            this.rdmnuChiudi.Text = "Chiudi";
            this.rdmnuChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuChiudi.ToolTipText = "Chiudi";
            this.rdmnuChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // grdLingua
            // 
            this.grdLingua.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdLingua.Location = new System.Drawing.Point(0, 103);
            this.grdLingua.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdLingua.MasterTemplate.AllowAddNewRow = false;
            this.grdLingua.MasterTemplate.AllowCellContextMenu = false;
            this.grdLingua.MasterTemplate.AllowDeleteRow = false;
            this.grdLingua.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdLingua.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdLingua.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "IdMessaggio";
            gridViewTextBoxColumn1.HeaderText = "IdMessaggio";
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "IdMessaggio";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn2.FieldName = "Livello1";
            gridViewTextBoxColumn2.HeaderText = "Livello 1";
            gridViewTextBoxColumn2.Name = "Livello1";
            gridViewTextBoxColumn2.ReadOnly = true;
            gridViewTextBoxColumn2.Width = 68;
            gridViewTextBoxColumn3.FieldName = "Livello2";
            gridViewTextBoxColumn3.HeaderText = "Livello2";
            gridViewTextBoxColumn3.Name = "Livello2";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 66;
            gridViewTextBoxColumn4.FieldName = "Livello3";
            gridViewTextBoxColumn4.HeaderText = "Livello3";
            gridViewTextBoxColumn4.Name = "Livello3";
            gridViewTextBoxColumn4.ReadOnly = true;
            gridViewTextBoxColumn4.Width = 66;
            gridViewTextBoxColumn5.FieldName = "Tipo";
            gridViewTextBoxColumn5.HeaderText = "Tipo";
            gridViewTextBoxColumn5.Name = "Tipo";
            gridViewTextBoxColumn5.ReadOnly = true;
            gridViewTextBoxColumn6.FieldName = "NomeProp";
            gridViewTextBoxColumn6.HeaderText = "Nome Proprietà";
            gridViewTextBoxColumn6.Name = "NomeProp";
            gridViewTextBoxColumn6.ReadOnly = true;
            gridViewTextBoxColumn6.Width = 110;
            gridViewTextBoxColumn7.FieldName = "TestoIta";
            gridViewTextBoxColumn7.HeaderText = "Descrizione it-IT";
            gridViewTextBoxColumn7.Name = "Testo";
            gridViewTextBoxColumn7.ReadOnly = true;
            gridViewTextBoxColumn7.Width = 110;
            gridViewTextBoxColumn8.FieldName = "Testo";
            gridViewTextBoxColumn8.HeaderText = "Traduzione lingua";
            gridViewTextBoxColumn8.Name = "Traduzione";
            gridViewTextBoxColumn8.Width = 120;
            gridViewTextBoxColumn9.FieldName = "TestoPers";
            gridViewTextBoxColumn9.HeaderText = "Personalizzato";
            gridViewTextBoxColumn9.Name = "TestoPers";
            gridViewTextBoxColumn9.Width = 72;
            this.grdLingua.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9});
            this.grdLingua.MasterTemplate.EnableFiltering = true;
            this.grdLingua.MasterTemplate.EnableGrouping = false;
            this.grdLingua.MasterTemplate.ShowFilteringRow = false;
            this.grdLingua.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdLingua.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdLingua.Name = "grdLingua";
            this.grdLingua.ShowHeaderCellButtons = true;
            this.grdLingua.Size = new System.Drawing.Size(692, 264);
            this.grdLingua.TabIndex = 2;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(10, 16);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(95, 19);
            this.radLabel1.TabIndex = 4;
            this.radLabel1.Text = "Seleziona lingua";
            // 
            // dropLingua
            // 
            this.dropLingua.Location = new System.Drawing.Point(111, 12);
            this.dropLingua.Name = "dropLingua";
            this.dropLingua.Size = new System.Drawing.Size(294, 23);
            this.dropLingua.TabIndex = 5;
            this.dropLingua.SelectedValueChanged += new System.EventHandler(this.dropLingua_SelectedValueChanged);
            // 
            // rdMenuForm
            // 
            this.rdMenuForm.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmenuSalvaEsci,
            this.rdmnuRipristinaRiga,
            this.rdmnuChiudi});
            this.rdMenuForm.Location = new System.Drawing.Point(0, 0);
            this.rdMenuForm.Name = "rdMenuForm";
            this.rdMenuForm.Size = new System.Drawing.Size(692, 53);
            this.rdMenuForm.TabIndex = 0;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.dropLingua);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 53);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 50);
            this.radPanel1.TabIndex = 3;
            // 
            // Frm_GestioneLingua
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdLingua);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.rdMenuForm);
            this.Name = "Frm_GestioneLingua";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Gestione messaggi in lingua";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_GestioneLingua_FormClosed);
            this.Load += new System.EventHandler(this.Frm_GestioneLingua_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdLingua.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLingua)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dropLingua)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdMenuForm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        private VELTADEX_RadMenuItem rdmenuSalvaEsci;
        private VELTADEX_RadMenuItem rdmnuRipristinaRiga;
        private VELTADEX_RadMenuItem rdmnuChiudi;
        private RadMenu rdMenuForm;
        private VELTADEX_RadGridView grdLingua;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private RadDropDownList dropLingua;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
