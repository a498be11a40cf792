namespace TelerikWinFormGriglie
{
    partial class frmAssegnaDocumentiVisione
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAssegnaDocumentiVisione));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.trvElencoGruppiUtenti = new Telerik.WinControls.UI.RadTreeView();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.btnEliminaTutti = new Telerik.WinControls.UI.RadButton();
            this.btnInserisciTutti = new Telerik.WinControls.UI.RadButton();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdUtentiAssegnati = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.btnAggiungiNota = new Telerik.WinControls.UI.RadButton();
            this.txtNota = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trvElencoGruppiUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnEliminaTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInserisciTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtentiAssegnati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtentiAssegnati.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAggiungiNota)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNota)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 50);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 317);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radSplitContainer2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 317);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel5);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.RootElement.AutoSize = true;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(692, 317);
            this.radSplitContainer2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.radSplitContainer2.SplitterWidth = 8;
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.trvElencoGruppiUtenti);
            this.splitPanel5.Controls.Add(this.radPanel1);
            this.splitPanel5.Location = new System.Drawing.Point(0, 0);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(263, 317);
            this.splitPanel5.SizeInfo.AbsoluteSize = new System.Drawing.Size(329, 200);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.1154971F, 0F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(-268, 0);
            this.splitPanel5.TabIndex = 1;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            // 
            // trvElencoGruppiUtenti
            // 
            this.trvElencoGruppiUtenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trvElencoGruppiUtenti.ItemHeight = 28;
            this.trvElencoGruppiUtenti.LineColor = System.Drawing.Color.FromArgb(((int)(((byte)(76)))), ((int)(((byte)(76)))), ((int)(((byte)(76)))));
            this.trvElencoGruppiUtenti.LineStyle = Telerik.WinControls.UI.TreeLineStyle.Solid;
            this.trvElencoGruppiUtenti.Location = new System.Drawing.Point(0, 0);
            this.trvElencoGruppiUtenti.Name = "trvElencoGruppiUtenti";
            this.trvElencoGruppiUtenti.Size = new System.Drawing.Size(223, 317);
            this.trvElencoGruppiUtenti.SpacingBetweenNodes = -1;
            this.trvElencoGruppiUtenti.TabIndex = 0;
            this.trvElencoGruppiUtenti.NodeCheckedChanged += new Telerik.WinControls.UI.TreeNodeCheckedEventHandler(this.trvElencoGruppiUtenti_NodeCheckedChanged);
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).ItemHeight = 28;
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).LineColor = System.Drawing.Color.FromArgb(((int)(((byte)(76)))), ((int)(((byte)(76)))), ((int)(((byte)(76)))));
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).LineStyle = Telerik.WinControls.UI.TreeLineStyle.Solid;
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).NodeSpacing = -1;
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).BorderWidth = 0F;
            ((Telerik.WinControls.UI.RadTreeViewElement)(this.trvElencoGruppiUtenti.GetChildAt(0))).BorderBottomWidth = 1F;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.btnEliminaTutti);
            this.radPanel1.Controls.Add(this.btnInserisciTutti);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Right;
            this.radPanel1.Location = new System.Drawing.Point(223, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(40, 317);
            this.radPanel1.TabIndex = 4;
            ((Telerik.WinControls.Primitives.BorderPrimitive)(this.radPanel1.GetChildAt(0).GetChildAt(1))).Width = 0F;
            ((Telerik.WinControls.Primitives.BorderPrimitive)(this.radPanel1.GetChildAt(0).GetChildAt(1))).SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None;
            // 
            // btnEliminaTutti
            // 
            this.btnEliminaTutti.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.btnEliminaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaTutti.Location = new System.Drawing.Point(9, 148);
            this.btnEliminaTutti.Name = "btnEliminaTutti";
            this.btnEliminaTutti.Size = new System.Drawing.Size(23, 23);
            this.btnEliminaTutti.TabIndex = 3;
            this.btnEliminaTutti.Text = "<";
            this.btnEliminaTutti.Click += new System.EventHandler(this.btnEliminaTutti_Click);
            // 
            // btnInserisciTutti
            // 
            this.btnInserisciTutti.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.btnInserisciTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnInserisciTutti.Location = new System.Drawing.Point(9, 119);
            this.btnInserisciTutti.Name = "btnInserisciTutti";
            this.btnInserisciTutti.Size = new System.Drawing.Size(23, 23);
            this.btnInserisciTutti.TabIndex = 2;
            this.btnInserisciTutti.Text = ">";
            this.btnInserisciTutti.Click += new System.EventHandler(this.btnInserisciTutti_Click);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdUtentiAssegnati);
            this.splitPanel4.Controls.Add(this.radPanel2);
            this.splitPanel4.Location = new System.Drawing.Point(271, 0);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(421, 317);
            this.splitPanel4.SizeInfo.AbsoluteSize = new System.Drawing.Size(40, 200);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.1154971F, 0F);
            this.splitPanel4.SizeInfo.MinimumSize = new System.Drawing.Size(40, 25);
            this.splitPanel4.SizeInfo.RelativeRatio = new System.Drawing.SizeF(0.05830904F, 0F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(162, 0);
            this.splitPanel4.TabIndex = 2;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grdUtentiAssegnati
            // 
            this.grdUtentiAssegnati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdUtentiAssegnati.Location = new System.Drawing.Point(0, 60);
            // 
            // 
            // 
            this.grdUtentiAssegnati.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdUtentiAssegnati.MasterTemplate.AllowAddNewRow = false;
            this.grdUtentiAssegnati.MasterTemplate.AllowCellContextMenu = false;
            this.grdUtentiAssegnati.MasterTemplate.AllowDeleteRow = false;
            this.grdUtentiAssegnati.MasterTemplate.AllowEditRow = false;
            this.grdUtentiAssegnati.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdUtentiAssegnati.MasterTemplate.AutoGenerateColumns = false;
            this.grdUtentiAssegnati.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdUtentiAssegnati.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "ID";
            gridViewDecimalColumn1.HeaderText = "ID";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "ID";
            gridViewDecimalColumn1.VisibleInColumnChooser = false;
            gridViewDecimalColumn1.Width = 10;
            gridViewTextBoxColumn1.FieldName = "LoginMittente";
            gridViewTextBoxColumn1.HeaderText = "UtenteM";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "LoginMittente";
            gridViewTextBoxColumn1.VisibleInColumnChooser = false;
            gridViewTextBoxColumn1.Width = 10;
            gridViewTextBoxColumn2.FieldName = "CodiceDitta";
            gridViewTextBoxColumn2.HeaderText = "CodiceDitta";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "CodiceDitta";
            gridViewTextBoxColumn2.VisibleInColumnChooser = false;
            gridViewTextBoxColumn2.Width = 10;
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "CodiceCategoria";
            gridViewDecimalColumn2.HeaderText = "CodiceCategoria";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.Name = "CodiceCategoria";
            gridViewDecimalColumn2.VisibleInColumnChooser = false;
            gridViewDecimalColumn2.Width = 10;
            gridViewDecimalColumn3.DataType = typeof(int);
            gridViewDecimalColumn3.FieldName = "IdCampo";
            gridViewDecimalColumn3.HeaderText = "IdCampo";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "IdCampo";
            gridViewDecimalColumn3.VisibleInColumnChooser = false;
            gridViewDecimalColumn3.Width = 10;
            gridViewTextBoxColumn3.FieldName = "LoginDestinatario";
            gridViewTextBoxColumn3.HeaderText = "Utente";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "LoginDestinatario";
            gridViewTextBoxColumn3.Width = 65;
            gridViewCheckBoxColumn1.FieldName = "FlgLetto";
            gridViewCheckBoxColumn1.HeaderText = "Letto";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "FlgLetto";
            gridViewCheckBoxColumn1.Width = 74;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "DataAssegnazione";
            gridViewDateTimeColumn1.HeaderText = "Data Assegnazione";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataAssegnazione";
            gridViewDateTimeColumn1.Width = 133;
            gridViewDateTimeColumn2.FieldName = "DataLettura";
            gridViewDateTimeColumn2.HeaderText = "Data Lettura";
            gridViewDateTimeColumn2.Name = "DataLettura";
            gridViewDateTimeColumn2.Width = 88;
            gridViewTextBoxColumn4.FieldName = "Note";
            gridViewTextBoxColumn4.HeaderText = "Note";
            gridViewTextBoxColumn4.Name = "Note";
            gridViewTextBoxColumn4.Width = 31;
            this.grdUtentiAssegnati.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn3,
            gridViewCheckBoxColumn1,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2,
            gridViewTextBoxColumn4});
            this.grdUtentiAssegnati.MasterTemplate.EnableFiltering = true;
            this.grdUtentiAssegnati.MasterTemplate.EnableGrouping = false;
            this.grdUtentiAssegnati.MasterTemplate.ShowFilteringRow = false;
            this.grdUtentiAssegnati.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdUtentiAssegnati.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdUtentiAssegnati.Name = "grdUtentiAssegnati";
            this.grdUtentiAssegnati.ReadOnly = true;
            this.grdUtentiAssegnati.ShowHeaderCellButtons = true;
            this.grdUtentiAssegnati.Size = new System.Drawing.Size(421, 257);
            this.grdUtentiAssegnati.TabIndex = 0;
            this.grdUtentiAssegnati.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdUtentiAssegnati_CellBeginEdit);
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.btnAggiungiNota);
            this.radPanel2.Controls.Add(this.txtNota);
            this.radPanel2.Controls.Add(this.radLabel1);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel2.Location = new System.Drawing.Point(0, 0);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(421, 60);
            this.radPanel2.TabIndex = 1;
            // 
            // btnAggiungiNota
            // 
            this.btnAggiungiNota.Location = new System.Drawing.Point(350, 19);
            this.btnAggiungiNota.Name = "btnAggiungiNota";
            this.btnAggiungiNota.Size = new System.Drawing.Size(23, 23);
            this.btnAggiungiNota.TabIndex = 1;
            this.btnAggiungiNota.Text = "+";
            this.btnAggiungiNota.Click += new System.EventHandler(this.btnAggiornaNote_Click);
            // 
            // txtNota
            // 
            this.txtNota.Location = new System.Drawing.Point(70, 19);
            this.txtNota.Name = "txtNota";
            this.txtNota.Size = new System.Drawing.Size(274, 23);
            this.txtNota.TabIndex = 1;
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Location = new System.Drawing.Point(14, 23);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(50, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Note";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 55;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.PopupDirection = Telerik.WinControls.UI.RadDirection.Right;
            this.btnElabora.Text = "Salva";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Salva";
            this.btnElabora.Click += new System.EventHandler(this.BtnElabora_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // frmAssegnaDocumentiVisione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenu);
            this.Name = "frmAssegnaDocumentiVisione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Assegna documento in visione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAssegnaDocumentiVisione_FormClosed);
            this.Load += new System.EventHandler(this.frmAssegnaDocumentiVisione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.trvElencoGruppiUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnEliminaTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInserisciTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdUtentiAssegnati.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdUtentiAssegnati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAggiungiNota)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNota)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdUtentiAssegnati;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.RadButton btnEliminaTutti;
        private Telerik.WinControls.UI.RadButton btnInserisciTutti;
        private Telerik.WinControls.UI.RadTreeView trvElencoGruppiUtenti;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadButton btnAggiungiNota;
        private Telerik.WinControls.UI.RadTextBox txtNota;
        private Telerik.WinControls.UI.RadLabel radLabel1;
    }
}
