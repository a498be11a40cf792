namespace Lanveren.BusinessObject.ScannerTwain
{
    using Lanveren.BusinessObject.Utilities;
    using System.ComponentModel;

    partial class frmSelezionaUtenti
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;
        private VELTADEX_RadGridView grdSelezionaUtenti;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private VELTADEX_RadMenuItem btnSalvaEsci;
        private VELTADEX_RadMenuItem btnEsci;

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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSelezionaUtenti));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumnSeleziona = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumnLogin = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition5 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.grdSelezionaUtenti = new VELTADEX_RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaUtenti.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 3;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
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
            // grdSelezionaUtenti
            // 
            this.grdSelezionaUtenti.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdSelezionaUtenti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdSelezionaUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdSelezionaUtenti.Location = new System.Drawing.Point(0, 50);
            this.grdSelezionaUtenti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdSelezionaUtenti.MasterTemplate.AllowAddNewRow = false;
            this.grdSelezionaUtenti.MasterTemplate.AllowDeleteRow = false;
            this.grdSelezionaUtenti.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdSelezionaUtenti.MasterTemplate.AutoGenerateColumns = false;
            this.grdSelezionaUtenti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdSelezionaUtenti.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewCheckBoxColumnSeleziona.HeaderText = "Seleziona";
            gridViewCheckBoxColumnSeleziona.IsAutoGenerated = true;
            gridViewCheckBoxColumnSeleziona.Name = "Seleziona";
            gridViewCheckBoxColumnSeleziona.Width = 109;
            gridViewTextBoxColumnLogin.FieldName = "Login";
            gridViewTextBoxColumnLogin.HeaderText = "Login";
            gridViewTextBoxColumnLogin.IsAutoGenerated = true;
            gridViewTextBoxColumnLogin.Name = "Login";
            gridViewTextBoxColumnLogin.Width = 553;
            this.grdSelezionaUtenti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumnSeleziona,
            gridViewTextBoxColumnLogin});
            this.grdSelezionaUtenti.MasterTemplate.EnableFiltering = true;
            this.grdSelezionaUtenti.MasterTemplate.EnableGrouping = false;
            this.grdSelezionaUtenti.MasterTemplate.MultiSelect = true;
            this.grdSelezionaUtenti.MasterTemplate.ShowFilteringRow = false;
            this.grdSelezionaUtenti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdSelezionaUtenti.MasterTemplate.ViewDefinition = tableViewDefinition5;
            this.grdSelezionaUtenti.Name = "grdSelezionaUtenti";
            this.grdSelezionaUtenti.ShowHeaderCellButtons = true;
            this.grdSelezionaUtenti.Size = new System.Drawing.Size(692, 217);
            this.grdSelezionaUtenti.TabIndex = 2;
            this.grdSelezionaUtenti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdSelezionaUtenti_CellBeginEdit);
            // 
            // frmSelezionaUtenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 267);
            this.Controls.Add(this.grdSelezionaUtenti);
            this.Controls.Add(this.radMenu);
            this.Name = "frmSelezionaUtenti";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Seleziona utenti";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmSelezionaUtenti_FormClosed);
            this.Load += new System.EventHandler(this.frmSelezionaUtenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaUtenti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdSelezionaUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
