namespace TelerikWinFormGriglie
{
    partial class frm_RicercaLog
    {
        private const string NomeClasse = "frm_RicercaLog";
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_RicercaLog));
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenuPrincipale = new Telerik.WinControls.UI.RadMenu();
            this.btnApplicaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnResetFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsporta = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblDataA = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.dtDocDataA = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.ddlOperatore1DocData = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel13 = new Telerik.WinControls.UI.RadLabel();
            this.dtDocDataDA = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.cmbIdMacchina = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.cmbNomeProgramma = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.cmbNomePc = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategorie = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbEvento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbUtente = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.grdLog = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuPrincipale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDataA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatore1DocData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataDA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomeProgramma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomePc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEvento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuPrincipale
            // 
            this.radMenuPrincipale.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnApplicaFiltri,
            this.btnResetFiltri,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuPrincipale.Location = new System.Drawing.Point(0, 0);
            this.radMenuPrincipale.Name = "radMenuPrincipale";
            this.radMenuPrincipale.Size = new System.Drawing.Size(692, 50);
            this.radMenuPrincipale.TabIndex = 25;
            // 
            // btnApplicaFiltri
            // 
            this.btnApplicaFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnApplicaFiltri.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnApplicaFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnApplicaFiltri.Image")));
            this.btnApplicaFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnApplicaFiltri.Name = "btnApplicaFiltri";
            this.btnApplicaFiltri.Tag = "Filtro";
            this.btnApplicaFiltri.Text = "Filtri";
            this.btnApplicaFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnApplicaFiltri.ToolTipText = "Filtri";
            this.btnApplicaFiltri.Click += new System.EventHandler(this.btnApplicaFiltri_Click);
            // 
            // btnResetFiltri
            // 
            this.btnResetFiltri.BorderHighlightColor = System.Drawing.Color.White;
            this.btnResetFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnResetFiltri.Image")));
            this.btnResetFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnResetFiltri.Name = "btnResetFiltri";
            this.btnResetFiltri.Tag = "Rimuovi filtri";
            this.btnResetFiltri.Text = "Rimuovi filtri";
            this.btnResetFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnResetFiltri.ToolTipText = "Rimuovi filtri";
            this.btnResetFiltri.Click += new System.EventHandler(this.btnResetFiltri_Click);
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
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnEsporta});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnEsporta
            // 
            this.btnEsporta.AccessibleRole = System.Windows.Forms.AccessibleRole.Text;
            this.btnEsporta.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsporta.Image = null;
            this.btnEsporta.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnEsporta.Name = "btnEsporta";
            this.btnEsporta.Tag = "Esporta";
            this.btnEsporta.Text = "Esporta";
            this.btnEsporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEsporta.ToolTipText = "Esporta";
            this.btnEsporta.Click += new System.EventHandler(this.btnEsporta_Click);
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.lblDataA);
            this.radGroupBox1.Controls.Add(this.txtNote);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.Controls.Add(this.dtDocDataA);
            this.radGroupBox1.Controls.Add(this.ddlOperatore1DocData);
            this.radGroupBox1.Controls.Add(this.radLabel13);
            this.radGroupBox1.Controls.Add(this.dtDocDataDA);
            this.radGroupBox1.Controls.Add(this.cmbIdMacchina);
            this.radGroupBox1.Controls.Add(this.radLabel7);
            this.radGroupBox1.Controls.Add(this.cmbNomeProgramma);
            this.radGroupBox1.Controls.Add(this.radLabel6);
            this.radGroupBox1.Controls.Add(this.cmbNomePc);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.cmbCategorie);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.cmbDitta);
            this.radGroupBox1.Controls.Add(this.radLabel3);
            this.radGroupBox1.Controls.Add(this.cmbEvento);
            this.radGroupBox1.Controls.Add(this.radLabel2);
            this.radGroupBox1.Controls.Add(this.cmbUtente);
            this.radGroupBox1.Controls.Add(this.radLabel1);
            this.radGroupBox1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "";
            this.radGroupBox1.Location = new System.Drawing.Point(0, 50);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(692, 180);
            this.radGroupBox1.TabIndex = 0;
            // 
            // lblDataA
            // 
            this.lblDataA.Location = new System.Drawing.Point(318, 130);
            this.lblDataA.Name = "lblDataA";
            this.lblDataA.Size = new System.Drawing.Size(14, 19);
            this.lblDataA.TabIndex = 214;
            this.lblDataA.Text = "A";
            // 
            // txtNote
            // 
            this.txtNote.Location = new System.Drawing.Point(449, 97);
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(173, 23);
            this.txtNote.TabIndex = 213;
            this.txtNote.TabStop = false;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(318, 101);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(34, 19);
            this.radLabel8.TabIndex = 212;
            this.radLabel8.Text = "Note";
            // 
            // dtDocDataA
            // 
            this.dtDocDataA.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDocDataA.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtDocDataA.Location = new System.Drawing.Point(449, 126);
            this.dtDocDataA.Name = "dtDocDataA";
            this.dtDocDataA.Size = new System.Drawing.Size(174, 23);
            this.dtDocDataA.TabIndex = 209;
            this.dtDocDataA.TabStop = false;
            this.dtDocDataA.Value = new System.DateTime(((long)(0)));
            this.dtDocDataA.Visible = false;
            // 
            // ddlOperatore1DocData
            // 
            this.ddlOperatore1DocData.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DocData.Location = new System.Drawing.Point(52, 126);
            this.ddlOperatore1DocData.Name = "ddlOperatore1DocData";
            this.ddlOperatore1DocData.Size = new System.Drawing.Size(67, 23);
            this.ddlOperatore1DocData.TabIndex = 210;
            this.ddlOperatore1DocData.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DocData_SelectedIndexChanged);
            // 
            // radLabel13
            // 
            this.radLabel13.Location = new System.Drawing.Point(12, 130);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.Size = new System.Drawing.Size(35, 19);
            this.radLabel13.TabIndex = 207;
            this.radLabel13.Text = "Data ";
            // 
            // dtDocDataDA
            // 
            this.dtDocDataDA.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDocDataDA.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtDocDataDA.Location = new System.Drawing.Point(129, 126);
            this.dtDocDataDA.Name = "dtDocDataDA";
            this.dtDocDataDA.Size = new System.Drawing.Size(174, 23);
            this.dtDocDataDA.TabIndex = 208;
            this.dtDocDataDA.TabStop = false;
            this.dtDocDataDA.Value = new System.DateTime(((long)(0)));
            // 
            // cmbIdMacchina
            // 
            this.cmbIdMacchina.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbIdMacchina.Location = new System.Drawing.Point(449, 68);
            this.cmbIdMacchina.Name = "cmbIdMacchina";
            this.cmbIdMacchina.Size = new System.Drawing.Size(174, 23);
            this.cmbIdMacchina.TabIndex = 12;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(318, 72);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(72, 19);
            this.radLabel7.TabIndex = 11;
            this.radLabel7.Text = "Id macchina";
            // 
            // cmbNomeProgramma
            // 
            this.cmbNomeProgramma.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbNomeProgramma.Location = new System.Drawing.Point(129, 97);
            this.cmbNomeProgramma.Name = "cmbNomeProgramma";
            this.cmbNomeProgramma.Size = new System.Drawing.Size(174, 23);
            this.cmbNomeProgramma.TabIndex = 10;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 101);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(108, 19);
            this.radLabel6.TabIndex = 9;
            this.radLabel6.Text = "Nome programma";
            // 
            // cmbNomePc
            // 
            this.cmbNomePc.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbNomePc.Location = new System.Drawing.Point(129, 68);
            this.cmbNomePc.Name = "cmbNomePc";
            this.cmbNomePc.Size = new System.Drawing.Size(174, 23);
            this.cmbNomePc.TabIndex = 8;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(12, 72);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(58, 19);
            this.radLabel5.TabIndex = 7;
            this.radLabel5.Text = "Nome PC";
            // 
            // cmbCategorie
            // 
            this.cmbCategorie.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCategorie.Location = new System.Drawing.Point(449, 40);
            this.cmbCategorie.Name = "cmbCategorie";
            this.cmbCategorie.Size = new System.Drawing.Size(174, 23);
            this.cmbCategorie.TabIndex = 6;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(318, 44);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(123, 19);
            this.radLabel4.TabIndex = 5;
            this.radLabel4.Text = "Descrizione categoria";
            // 
            // cmbDitta
            // 
            this.cmbDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDitta.Location = new System.Drawing.Point(129, 11);
            this.cmbDitta.Name = "cmbDitta";
            this.cmbDitta.Size = new System.Drawing.Size(174, 23);
            this.cmbDitta.TabIndex = 4;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 15);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(33, 19);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Ditta";
            // 
            // cmbEvento
            // 
            this.cmbEvento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbEvento.Location = new System.Drawing.Point(129, 40);
            this.cmbEvento.Name = "cmbEvento";
            this.cmbEvento.Size = new System.Drawing.Size(174, 23);
            this.cmbEvento.TabIndex = 3;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 44);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(44, 19);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Evento";
            // 
            // cmbUtente
            // 
            this.cmbUtente.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbUtente.Location = new System.Drawing.Point(449, 11);
            this.cmbUtente.Name = "cmbUtente";
            this.cmbUtente.Size = new System.Drawing.Size(174, 23);
            this.cmbUtente.TabIndex = 1;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(318, 15);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(43, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Utente";
            // 
            // grdLog
            // 
            this.grdLog.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdLog.Location = new System.Drawing.Point(0, 230);
            // 
            // grdLog
            // 
            this.grdLog.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdLog.MasterTemplate.AllowAddNewRow = false;
            this.grdLog.MasterTemplate.AllowCellContextMenu = false;
            this.grdLog.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdLog.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewDateTimeColumn1.FieldName = "Data";
            gridViewDateTimeColumn1.HeaderText = "Data";
            gridViewDateTimeColumn1.Name = "Data";
            gridViewDateTimeColumn1.Width = 56;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.HeaderText = "Codice ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewTextBoxColumn1.Width = 97;
            gridViewTextBoxColumn2.FieldName = "Login";
            gridViewTextBoxColumn2.HeaderText = "Utente";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Login";
            gridViewTextBoxColumn2.Width = 67;
            gridViewTextBoxColumn3.FieldName = "DescrizioneCategoria";
            gridViewTextBoxColumn3.HeaderText = "Descrizione categoria";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DescrizioneCategoria";
            gridViewTextBoxColumn3.Width = 150;
            gridViewTextBoxColumn4.FieldName = "Evento";
            gridViewTextBoxColumn4.HeaderText = "Evento";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "Evento";
            gridViewTextBoxColumn4.Width = 68;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "categoria";
            gridViewDecimalColumn1.HeaderText = "Codice categoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "categoria";
            gridViewDecimalColumn1.Width = 123;
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "idCampo";
            gridViewDecimalColumn2.HeaderText = "Id documento";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "idCampo";
            gridViewDecimalColumn2.Width = 108;
            gridViewTextBoxColumn5.FieldName = "NomeProgramma";
            gridViewTextBoxColumn5.HeaderText = "Nome Programma";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "NomeProgramma";
            gridViewTextBoxColumn5.Width = 133;
            gridViewTextBoxColumn6.FieldName = "NomePC";
            gridViewTextBoxColumn6.HeaderText = "Nome PC";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "NomePC";
            gridViewTextBoxColumn6.Width = 82;
            gridViewTextBoxColumn7.FieldName = "IdMacchina";
            gridViewTextBoxColumn7.HeaderText = "Id macchina";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.Name = "IdMacchina";
            gridViewTextBoxColumn7.Width = 97;
            gridViewTextBoxColumn8.FieldName = "Note";
            gridViewTextBoxColumn8.HeaderText = "Note";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.Name = "Note";
            gridViewTextBoxColumn8.Width = 57;
            gridViewDecimalColumn3.DataType = typeof(int);
            gridViewDecimalColumn3.FieldName = "id";
            gridViewDecimalColumn3.HeaderText = "id";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "id";
            gridViewTextBoxColumn9.FieldName = "NomeFileCancellato";
            gridViewTextBoxColumn9.HeaderText = "NomeFileCancellato";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.IsVisible = false;
            gridViewTextBoxColumn9.Name = "NomeFileCancellato";
            gridViewTextBoxColumn10.FieldName = "Origine";
            gridViewTextBoxColumn10.HeaderText = "Origine";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.IsVisible = false;
            gridViewTextBoxColumn10.Name = "Origine";
            this.grdLog.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10});
            this.grdLog.MasterTemplate.EnableFiltering = true;
            this.grdLog.MasterTemplate.EnableGrouping = false;
            this.grdLog.MasterTemplate.ShowFilteringRow = false;
            this.grdLog.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdLog.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdLog.Name = "grdLog";
            this.grdLog.ReadOnly = true;
            this.grdLog.ShowHeaderCellButtons = true;
            this.grdLog.Size = new System.Drawing.Size(692, 137);
            this.grdLog.TabIndex = 0;
            // 
            // frm_RicercaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdLog);
            this.Controls.Add(this.radGroupBox1);
            this.Controls.Add(this.radMenuPrincipale);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Log Privacy e General Data Protection Regulation (GDPR) ";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_RicercaLog_FormClosed);
            this.Load += new System.EventHandler(this.frm_RicercaLog_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuPrincipale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDataA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatore1DocData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataDA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomeProgramma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomePc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEvento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenuPrincipale;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnApplicaFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadDropDownList cmbNomeProgramma;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadDropDownList cmbNomePc;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadDropDownList cmbCategorie;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadDropDownList cmbDitta;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList cmbEvento;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbUtente;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsporta;
        private Telerik.WinControls.UI.RadDropDownList cmbIdMacchina;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnResetFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDocDataA;
        private Telerik.WinControls.UI.RadDropDownList ddlOperatore1DocData;
        private Telerik.WinControls.UI.RadLabel radLabel13;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDocDataDA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdLog;
        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel lblDataA;
        private System.Windows.Forms.SaveFileDialog saveFileDialog;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    }
}
