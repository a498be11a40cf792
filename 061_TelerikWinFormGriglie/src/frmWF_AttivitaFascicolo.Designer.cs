namespace TelerikWinFormGriglie
{
  public partial class frmWF_AttivitaFascicolo : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
  {
    private System.ComponentModel.IContainer components;
    public Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdConsolle;
    private System.Windows.Forms.BindingSource clsWFAttivitaCollectionBindingSource;
    private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
    private Telerik.WinControls.UI.RadMenu radMenu;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
    private Telerik.WinControls.UI.RadLabel lblFascicolo;
    private Telerik.WinControls.UI.RadLabel radLabel2;
    private Telerik.WinControls.UI.RadLabel lblFlusso;
    private Telerik.WinControls.UI.RadLabel radLabel1;
    private System.Windows.Forms.BindingSource statoWorkFlowBindingSource;



    private Telerik.WinControls.UI.RadPanel radPanel1;
    

    protected override void Dispose(bool disposing)
    {
      if (disposing && (this.components != null))
      {
        this.components.Dispose();
      }
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
      components = new System.ComponentModel.Container();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
      Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
      Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
      Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
      Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
      Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmWF_AttivitaFascicolo));
      this.clsWFMCorpoCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.statoWorkFlowBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.clsWFAttivitaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.grdConsolle = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
      this.radMenu = new Telerik.WinControls.UI.RadMenu();
      this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.lblFascicolo = new Telerik.WinControls.UI.RadLabel();
      this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
      this.lblFlusso = new Telerik.WinControls.UI.RadLabel();
      this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
      this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
      ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblFascicolo)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblFlusso)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
      this.radPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // clsWFMCorpoCollectionBindingSource
      // 
      this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo_Collection);
      // 
      // statoWorkFlowBindingSource
      // 
      this.statoWorkFlowBindingSource.DataSource = typeof(Lanveren.BusinessObject.Utilities.Utility.StatoWorkFlow);
      // 
      // clsWFAttivitaCollectionBindingSource
      // 
      this.clsWFAttivitaCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita_Collection);
      // 
      // grdConsolle
      // 
      this.grdConsolle.AutoScroll = true;
      this.grdConsolle.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
      this.grdConsolle.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
      this.grdConsolle.Dock = System.Windows.Forms.DockStyle.Fill;
      this.grdConsolle.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Default;
      this.grdConsolle.Location = new System.Drawing.Point(0, 130);
      // 
      // grdConsolle.MasterTemplate
      // 
      this.grdConsolle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
      this.grdConsolle.MasterTemplate.AllowAddNewRow = false;
      this.grdConsolle.MasterTemplate.AllowCellContextMenu = false;
      this.grdConsolle.MasterTemplate.AllowDeleteRow = false;
      this.grdConsolle.MasterTemplate.AllowEditRow = false;
      this.grdConsolle.MasterTemplate.AllowRowHeaderContextMenu = false;
      this.grdConsolle.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
      gridViewDecimalColumn1.DataType = typeof(int);
      gridViewDecimalColumn1.FieldName = "IdAttivitaWorkFlow";
      gridViewDecimalColumn1.HeaderText = "IdAttivitaWorkFlow";
      gridViewDecimalColumn1.IsAutoGenerated = true;
      gridViewDecimalColumn1.IsVisible = false;
      gridViewDecimalColumn1.Name = "IdAttivitaWorkFlow";
      gridViewDecimalColumn2.DataType = typeof(int?);
      gridViewDecimalColumn2.FieldName = "IdAttivitaWorkFlowPadre";
      gridViewDecimalColumn2.HeaderText = "IdAttivitaWorkFlowPadre";
      gridViewDecimalColumn2.IsAutoGenerated = true;
      gridViewDecimalColumn2.IsVisible = false;
      gridViewDecimalColumn2.Name = "IdAttivitaWorkFlowPadre";
      gridViewTextBoxColumn1.FieldName = "CodiceDitta";
      gridViewTextBoxColumn1.HeaderText = "CodiceDitta";
      gridViewTextBoxColumn1.IsAutoGenerated = true;
      gridViewTextBoxColumn1.IsVisible = false;
      gridViewTextBoxColumn1.Name = "CodiceDitta";
      gridViewDecimalColumn3.DataType = typeof(int?);
      gridViewDecimalColumn3.FieldName = "wmt_Codice";
      gridViewDecimalColumn3.HeaderText = "wmt_Codice";
      gridViewDecimalColumn3.IsAutoGenerated = true;
      gridViewDecimalColumn3.IsVisible = false;
      gridViewDecimalColumn3.Name = "wmt_Codice";
      gridViewComboBoxColumn1.DataType = typeof(int?);
      gridViewComboBoxColumn1.DisplayMember = "Descrizione";
      gridViewComboBoxColumn1.FieldName = "wmt_Codice";
      gridViewComboBoxColumn1.HeaderText = "Work flow";
      gridViewComboBoxColumn1.IsVisible = false;
      gridViewComboBoxColumn1.Name = "Work flow";
      gridViewComboBoxColumn1.ValueMember = "Codice";
      gridViewComboBoxColumn1.Width = 110;
      gridViewDecimalColumn4.DataType = typeof(int?);
      gridViewDecimalColumn4.FieldName = "codiceFascicolo";
      gridViewDecimalColumn4.HeaderText = "codiceFascicolo";
      gridViewDecimalColumn4.IsAutoGenerated = true;
      gridViewDecimalColumn4.IsVisible = false;
      gridViewDecimalColumn4.Name = "codiceFascicolo";
      gridViewDecimalColumn4.Width = 97;
      gridViewComboBoxColumn2.DataType = typeof(int?);
      gridViewComboBoxColumn2.DisplayMember = "Descrizione";
      gridViewComboBoxColumn2.FieldName = "codiceFascicolo";
      gridViewComboBoxColumn2.HeaderText = "Fascicolo";
      gridViewComboBoxColumn2.IsVisible = false;
      gridViewComboBoxColumn2.Name = "Fascicolo";
      gridViewComboBoxColumn2.ValueMember = "Codice";
      gridViewComboBoxColumn2.Width = 150;
      gridViewDecimalColumn5.DataType = typeof(int?);
      gridViewDecimalColumn5.FieldName = "wmc_codice";
      gridViewDecimalColumn5.HeaderText = "wmc_codice";
      gridViewDecimalColumn5.IsAutoGenerated = true;
      gridViewDecimalColumn5.IsVisible = false;
      gridViewDecimalColumn5.Name = "wmc_codice";
      gridViewDecimalColumn5.Width = 101;
      gridViewComboBoxColumn3.DataSource = this.clsWFMCorpoCollectionBindingSource;
      gridViewComboBoxColumn3.DataType = typeof(int?);
      gridViewComboBoxColumn3.DisplayMember = "descrAtt";
      gridViewComboBoxColumn3.FieldName = "wmc_codice";
      gridViewComboBoxColumn3.HeaderText = "Attivita";
      gridViewComboBoxColumn3.Name = "Attivita";
      gridViewComboBoxColumn3.ValueMember = "codice";
      gridViewComboBoxColumn3.Width = 70;
      gridViewDateTimeColumn1.DataType = typeof(System.DateTime?);
      gridViewDateTimeColumn1.FieldName = "dataCreazione";
      gridViewDateTimeColumn1.HeaderText = "Data Creazione";
      gridViewDateTimeColumn1.IsAutoGenerated = true;
      gridViewDateTimeColumn1.Name = "dataCreazione";
      gridViewDateTimeColumn1.Width = 115;
      gridViewDateTimeColumn2.DataType = typeof(System.DateTime?);
      gridViewDateTimeColumn2.FieldName = "dataPrevistaChiusura";
      gridViewDateTimeColumn2.HeaderText = "Data Prevista Chiusura";
      gridViewDateTimeColumn2.IsAutoGenerated = true;
      gridViewDateTimeColumn2.Name = "dataPrevistaChiusura";
      gridViewDateTimeColumn2.Width = 156;
      gridViewDateTimeColumn3.DataType = typeof(System.DateTime?);
      gridViewDateTimeColumn3.FieldName = "dataChiusura";
      gridViewDateTimeColumn3.HeaderText = "Data Chiusura";
      gridViewDateTimeColumn3.IsAutoGenerated = true;
      gridViewDateTimeColumn3.Name = "dataChiusura";
      gridViewDateTimeColumn3.Width = 108;
      gridViewTextBoxColumn2.FieldName = "CodGruppoInCarico";
      gridViewTextBoxColumn2.HeaderText = "Gruppo In Carico";
      gridViewTextBoxColumn2.IsAutoGenerated = true;
      gridViewTextBoxColumn2.Name = "CodGruppoInCarico";
      gridViewTextBoxColumn2.Width = 125;
      gridViewTextBoxColumn3.FieldName = "UtenteChiusura";
      gridViewTextBoxColumn3.HeaderText = "Utente Chiusura";
      gridViewTextBoxColumn3.IsAutoGenerated = true;
      gridViewTextBoxColumn3.Name = "UtenteChiusura";
      gridViewTextBoxColumn3.Width = 120;
      gridViewTextBoxColumn4.FieldName = "UtenteApertura";
      gridViewTextBoxColumn4.HeaderText = "Utente Apertura";
      gridViewTextBoxColumn4.IsAutoGenerated = true;
      gridViewTextBoxColumn4.Name = "UtenteApertura";
      gridViewTextBoxColumn4.Width = 120;
      gridViewComboBoxColumn4.DataSource = this.statoWorkFlowBindingSource;
      gridViewComboBoxColumn4.DisplayMember = "StatoDecodifica";
      gridViewComboBoxColumn4.FieldName = "Stato";
      gridViewComboBoxColumn4.HeaderText = "Stato";
      gridViewComboBoxColumn4.Name = "StatoAttivita";
      gridViewComboBoxColumn4.ValueMember = "StatoValue";
      gridViewComboBoxColumn4.Width = 59;
      gridViewTextBoxColumn5.FieldName = "Stato";
      gridViewTextBoxColumn5.HeaderText = "Stato";
      gridViewTextBoxColumn5.IsAutoGenerated = true;
      gridViewTextBoxColumn5.IsVisible = false;
      gridViewTextBoxColumn5.Name = "Stato";
      gridViewTextBoxColumn5.Width = 110;
      gridViewTextBoxColumn6.FieldName = "NotePerRespinta";
      gridViewTextBoxColumn6.HeaderText = "Note Per Respinta";
      gridViewTextBoxColumn6.IsAutoGenerated = true;
      gridViewTextBoxColumn6.Name = "NotePerRespinta";
      gridViewTextBoxColumn6.Width = 131;
      gridViewTextBoxColumn7.FieldName = "NoteUtente";
      gridViewTextBoxColumn7.HeaderText = "Note Utente";
      gridViewTextBoxColumn7.IsAutoGenerated = true;
      gridViewTextBoxColumn7.Name = "NoteUtente";
      gridViewTextBoxColumn7.Width = 99;
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDecimalColumn2);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDecimalColumn3);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDecimalColumn4);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewComboBoxColumn2);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDecimalColumn5);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewComboBoxColumn3);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDateTimeColumn1);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDateTimeColumn2);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewDateTimeColumn3);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewComboBoxColumn4);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
      this.grdConsolle.MasterTemplate.Columns.Add(gridViewTextBoxColumn7);
      this.grdConsolle.MasterTemplate.DataSource = this.clsWFAttivitaCollectionBindingSource;
      this.grdConsolle.MasterTemplate.EnableFiltering = true;
      this.grdConsolle.MasterTemplate.EnableGrouping = false;
      this.grdConsolle.MasterTemplate.ShowFilteringRow = false;
      this.grdConsolle.MasterTemplate.ShowGroupedColumns = true;
      this.grdConsolle.MasterTemplate.ShowHeaderCellButtons = true;
      this.grdConsolle.MasterTemplate.ViewDefinition = tableViewDefinition1;
      this.grdConsolle.Name = "grdConsolle";
      this.grdConsolle.ReadOnly = true;
      this.grdConsolle.ShowHeaderCellButtons = true;
      this.grdConsolle.Size = new System.Drawing.Size(692, 237);
      this.grdConsolle.TabIndex = 9;
      // 
      // radMenu
      // 
      this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnChiudi});
      this.radMenu.Location = new System.Drawing.Point(0, 0);
      this.radMenu.Name = "radMenu";
      this.radMenu.Size = new System.Drawing.Size(692, 50);
      this.radMenu.TabIndex = 10;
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
      this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
      // 
      // lblFascicolo
      // 
      this.lblFascicolo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.lblFascicolo.AutoSize = false;
      this.lblFascicolo.Location = new System.Drawing.Point(90, 44);
      this.lblFascicolo.Name = "lblFascicolo";
      this.lblFascicolo.Size = new System.Drawing.Size(540, 23);
      this.lblFascicolo.TabIndex = 3;
      this.lblFascicolo.Text = "xxxxx";
      // 
      // radLabel2
      // 
      this.radLabel2.Location = new System.Drawing.Point(13, 48);
      this.radLabel2.Name = "radLabel2";
      this.radLabel2.Size = new System.Drawing.Size(56, 19);
      this.radLabel2.TabIndex = 2;
      this.radLabel2.Text = "Fascicolo";
      // 
      // lblFlusso
      // 
      this.lblFlusso.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.lblFlusso.AutoSize = false;
      this.lblFlusso.Location = new System.Drawing.Point(90, 15);
      this.lblFlusso.Name = "lblFlusso";
      this.lblFlusso.Size = new System.Drawing.Size(540, 23);
      this.lblFlusso.TabIndex = 1;
      this.lblFlusso.Text = "xxxxx";
      // 
      // radLabel1
      // 
      this.radLabel1.Location = new System.Drawing.Point(13, 17);
      this.radLabel1.Name = "radLabel1";
      this.radLabel1.Size = new System.Drawing.Size(40, 19);
      this.radLabel1.TabIndex = 0;
      this.radLabel1.Text = "Flusso";
      // 
      // radPanel1
      // 
      this.radPanel1.Controls.Add(this.lblFascicolo);
      this.radPanel1.Controls.Add(this.radLabel2);
      this.radPanel1.Controls.Add(this.lblFlusso);
      this.radPanel1.Controls.Add(this.radLabel1);
      this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
      this.radPanel1.Location = new System.Drawing.Point(0, 50);
      this.radPanel1.MinimumSize = new System.Drawing.Size(25, 25);
      this.radPanel1.Name = "radPanel1";
      this.radPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
      this.radPanel1.Size = new System.Drawing.Size(692, 80);
      this.radPanel1.TabIndex = 12;
      // 
      // frmWF_AttivitaFascicolo
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(692, 367);
      this.Controls.Add(this.grdConsolle);
      this.Controls.Add(this.radPanel1);
      this.Controls.Add(this.radMenu);
      this.Name = "frmWF_AttivitaFascicolo";
      this.RootElement.ApplyShapeToControl = true;
      this.Text = "Workflow attività fascicolo";
      this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmWF_AttivitaFascicolo_FormClosed);
      this.Load += new System.EventHandler(this.frmWF_AttivitaFascicolo_Load);
      ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblFascicolo)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblFlusso)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
      this.radPanel1.ResumeLayout(false);
      this.radPanel1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();

    }
  }
}
