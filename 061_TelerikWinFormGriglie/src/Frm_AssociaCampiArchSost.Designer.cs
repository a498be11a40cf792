using System;

using Telerik.WinControls.UI;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    partial class Frm_AssociaCampiArchSost
    {
        private IContainer components;
        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnEsci;
        private RadPanel radPanel;
        private VELTADEX_RadGridView grd;        
        private RadLabel lblGruppo_CodDitta;
        private RadLabel lblTipoDocumento;
        private RadTextBox txtTipoDocumento;
        private RadTextBox txtClasseRaggruppamento;
        private RadDropDownList cmbClasseRaggruppamento;
        private RadDropDownList cmbTipoDocumento;
        private RadMenu radMenuMetadato;
        private RadLabel lblClasseRaggruppamento;

        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AssociaCampiArchSost));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblClasseRaggruppamento = new Telerik.WinControls.UI.RadLabel();
            this.cmbClasseRaggruppamento = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.txtClasseRaggruppamento = new Telerik.WinControls.UI.RadTextBox();
            this.lblTipoDocumento = new Telerik.WinControls.UI.RadLabel();
            this.txtTipoDocumento = new Telerik.WinControls.UI.RadTextBox();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.lblClasseRaggruppamento);
            this.radPanel.Controls.Add(this.cmbClasseRaggruppamento);
            this.radPanel.Controls.Add(this.cmbTipoDocumento);
            this.radPanel.Controls.Add(this.txtClasseRaggruppamento);
            this.radPanel.Controls.Add(this.lblTipoDocumento);
            this.radPanel.Controls.Add(this.txtTipoDocumento);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel.Location = new System.Drawing.Point(0, 50);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(692, 80);
            this.radPanel.TabIndex = 1;
            // 
            // lblClasseRaggruppamento
            // 
            this.lblClasseRaggruppamento.Location = new System.Drawing.Point(13, 43);
            this.lblClasseRaggruppamento.Name = "lblClasseRaggruppamento";
            this.lblClasseRaggruppamento.Size = new System.Drawing.Size(140, 19);
            this.lblClasseRaggruppamento.TabIndex = 18;
            this.lblClasseRaggruppamento.Text = "Classe Raggruppamento";
            // 
            // cmbClasseRaggruppamento
            // 
            this.cmbClasseRaggruppamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbClasseRaggruppamento.Location = new System.Drawing.Point(192, 39);
            this.cmbClasseRaggruppamento.Name = "cmbClasseRaggruppamento";
            this.cmbClasseRaggruppamento.Size = new System.Drawing.Size(289, 23);
            this.cmbClasseRaggruppamento.TabIndex = 17;
            // 
            // cmbTipoDocumento
            // 
            this.cmbTipoDocumento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDocumento.Location = new System.Drawing.Point(192, 10);
            this.cmbTipoDocumento.Name = "cmbTipoDocumento";
            this.cmbTipoDocumento.Size = new System.Drawing.Size(289, 23);
            this.cmbTipoDocumento.TabIndex = 16;
            this.cmbTipoDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDocumento_SelectedIndexChanged);
            // 
            // txtClasseRaggruppamento
            // 
            this.txtClasseRaggruppamento.Enabled = false;
            this.txtClasseRaggruppamento.Location = new System.Drawing.Point(159, 39);
            this.txtClasseRaggruppamento.Name = "txtClasseRaggruppamento";
            this.txtClasseRaggruppamento.Size = new System.Drawing.Size(27, 23);
            this.txtClasseRaggruppamento.TabIndex = 4;
            this.txtClasseRaggruppamento.TabStop = false;
            // 
            // lblTipoDocumento
            // 
            this.lblTipoDocumento.Location = new System.Drawing.Point(13, 14);
            this.lblTipoDocumento.Name = "lblTipoDocumento";
            this.lblTipoDocumento.Size = new System.Drawing.Size(98, 19);
            this.lblTipoDocumento.TabIndex = 4;
            this.lblTipoDocumento.Text = "Tipo Documento";
            // 
            // txtTipoDocumento
            // 
            this.txtTipoDocumento.Enabled = false;
            this.txtTipoDocumento.Location = new System.Drawing.Point(159, 10);
            this.txtTipoDocumento.Name = "txtTipoDocumento";
            this.txtTipoDocumento.Size = new System.Drawing.Size(27, 23);
            this.txtTipoDocumento.TabIndex = 3;
            this.txtTipoDocumento.TabStop = false;
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 130);
            // 
            // grd.MasterTemplate
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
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
            this.grd.Size = new System.Drawing.Size(692, 237);
            this.grd.TabIndex = 0;
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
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
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 0;
          
            // 
            // Frm_AssociaCampiArchSost
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Impostazione per archiviazione sostitutiva";
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.Load += this.Frm_AssociaCampiArchSost_Load;
            this.FormClosed += this.Frm_AssociaCampiArchSost_FormClosed;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

    }
}
