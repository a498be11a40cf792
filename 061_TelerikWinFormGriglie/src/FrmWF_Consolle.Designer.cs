namespace TelerikWinFormGriglie
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Windows.Forms;
    using Lanveren.BusinessObject.GestoreFiles;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Telerik.WinControls.Localization;
    using Telerik.WinControls.UI;
    using Telerik.WinControls.UI.Docking;

    partial class FrmWF_Consolle
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public VELTADEX_RadGridView grdConsolle;
        private System.Windows.Forms.BindingSource clsWFAttivitaCollectionBindingSource;
        private System.Windows.Forms.BindingSource clsWFMTestaCollectionBindingSource;
        private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
        private BindingSource statoWorkFlowBindingSource;
        private RadPanel radPanel1;
        private RadLabel lblRecordVisibili;
        private RadTextBox txtTopGriglia;
        private RadButton btnFiltra;
        private RadCheckBox cmdAttivitaAperte;
        private RadCheckBox cmdTuttiUtenti;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnNote;
        private VELTADEX_RadMenuItem btnIndicizzazione;
        private VELTADEX_RadMenuItem btnVisualizzaFascicolo;
        private VELTADEX_RadMenuItem btnVisualizzaAttivitaPerFascicolo;
        private VELTADEX_RadMenuItem btnChiudiAttivita;
        private VELTADEX_RadMenuItem btnChiudiApriLibera;
        private VELTADEX_RadMenuItem btnCambiaGruppo;
        private VELTADEX_RadMenuItem btnRinvia;
        private VELTADEX_RadMenuItem btnSelezionaNuovoFlusso;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        private RadMenuSeparatorItem radMenuSeparatorItem2;
        private RadMenuSeparatorItem radMenuSeparatorItem3;
        private RadMenuSeparatorItem radMenuSeparatorItem4;
        private RadMenuSeparatorItem radMenuSeparatorItem5;
        private RadMenuSeparatorItem radMenuSeparatorItem6;
        private RadMenu radMenu1;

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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_Consolle));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDataColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn GridViewColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn GridViewColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn GridViewColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.clsWFMTestaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.clsWFMCorpoCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.statoWorkFlowBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.cmdAttivitaAperte = new Telerik.WinControls.UI.RadCheckBox();
            this.cmdTuttiUtenti = new Telerik.WinControls.UI.RadCheckBox();
            this.btnFiltra = new Telerik.WinControls.UI.RadButton();
            this.lblRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.txtTopGriglia = new Telerik.WinControls.UI.RadTextBox();
            this.grdConsolle = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsWFAttivitaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNote = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnIndicizzazione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnVisualizzaFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVisualizzaAttivitaPerFascicolo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnChiudiAttivita = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudiApriLibera = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem4 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnCambiaGruppo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem5 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnRinvia = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem6 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnSelezionaNuovoFlusso = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAttivitaAperte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdTuttiUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltra)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTopGriglia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // clsWFMTestaCollectionBindingSource
            // 
            this.clsWFMTestaCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta_Collection);
            // 
            // clsWFMCorpoCollectionBindingSource
            // 
            this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo_Collection);
            // 
            // statoWorkFlowBindingSource
            // 
            this.statoWorkFlowBindingSource.DataSource = typeof(Lanveren.BusinessObject.Utilities.Utility.StatoWorkFlow);
            // 
            // cmdAttivitaAperte
            // 
            this.cmdAttivitaAperte.Location = new System.Drawing.Point(253, 18);
            this.cmdAttivitaAperte.Name = "cmdAttivitaAperte";
            this.cmdAttivitaAperte.Size = new System.Drawing.Size(101, 18);
            this.cmdAttivitaAperte.TabIndex = 3;
            this.cmdAttivitaAperte.Text = "Attività aperte";
            // 
            // cmdTuttiUtenti
            // 
            this.cmdTuttiUtenti.Location = new System.Drawing.Point(360, 18);
            this.cmdTuttiUtenti.Name = "cmdTuttiUtenti";
            this.cmdTuttiUtenti.Size = new System.Drawing.Size(154, 18);
            this.cmdTuttiUtenti.TabIndex = 4;
            this.cmdTuttiUtenti.Text = "Attività di tutti gli utenti";
            // 
            // btnFiltra
            // 
            this.btnFiltra.AccessibleDescription = "Filtra";
            this.btnFiltra.AccessibleName = "Filtra";
            this.btnFiltra.BackColor = System.Drawing.Color.Transparent;
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltra.Location = new System.Drawing.Point(214, 12);
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Size = new System.Drawing.Size(24, 24);
            this.btnFiltra.TabIndex = 2;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // lblRecordVisibili
            // 
            this.lblRecordVisibili.Location = new System.Drawing.Point(14, 17);
            this.lblRecordVisibili.Name = "lblRecordVisibili";
            this.lblRecordVisibili.Size = new System.Drawing.Size(128, 19);
            this.lblRecordVisibili.TabIndex = 0;
            this.lblRecordVisibili.Text = "Documenti visualizzati";
            // 
            // txtTopGriglia
            // 
            this.txtTopGriglia.Location = new System.Drawing.Point(148, 13);
            this.txtTopGriglia.Name = "txtTopGriglia";
            this.txtTopGriglia.Size = new System.Drawing.Size(60, 23);
            this.txtTopGriglia.TabIndex = 1;
            this.txtTopGriglia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // grdConsolle
            // 
            this.grdConsolle.AutoScroll = true;
            this.grdConsolle.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdConsolle.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grdConsolle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdConsolle.Location = new System.Drawing.Point(0, 100);
            // 
            // 
            // 
            this.grdConsolle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle.MasterTemplate.AllowAddNewRow = false;
            this.grdConsolle.MasterTemplate.AllowDeleteRow = false;
            this.grdConsolle.MasterTemplate.AllowEditRow = false;
            this.grdConsolle.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdConsolle.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewDataColumn1.DataType = typeof(int);
            gridViewDataColumn1.FieldName = "IdAttivitaWorkFlow";
            gridViewDataColumn1.HeaderText = "IdAttivitaWorkFlow";
            gridViewDataColumn1.IsAutoGenerated = true;
            gridViewDataColumn1.IsVisible = false;
            gridViewDataColumn1.Name = "IdAttivitaWorkFlow";
            gridViewDecimalColumn1.DataType = typeof(Nullable<int>);
            gridViewDecimalColumn1.FieldName = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn1.HeaderText = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn2.DataType = typeof(Nullable<int>);
            gridViewDecimalColumn2.FieldName = "wmt_Codice";
            gridViewDecimalColumn2.HeaderText = "wmt_Codice";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.Name = "wmt_Codice";
            gridViewComboBoxColumn1.DataSource = this.clsWFMTestaCollectionBindingSource;
            gridViewComboBoxColumn1.DataType = typeof(Nullable<int>);
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "wmt_Codice";
            gridViewComboBoxColumn1.HeaderText = "Work flow";
            gridViewComboBoxColumn1.Name = "Work flow";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 87;
            gridViewTextBoxColumn1.FieldName = "DescrizioneFascicolo";
            gridViewTextBoxColumn1.HeaderText = "Descrizione Fascicolo";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "DescrizioneFascicolo";
            gridViewTextBoxColumn1.Width = 148;
            gridViewDecimalColumn3.DataType = typeof(Nullable<int>);
            gridViewDecimalColumn3.FieldName = "codiceFascicolo";
            gridViewDecimalColumn3.HeaderText = "codiceFascicolo";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "codiceFascicolo";
            gridViewDecimalColumn3.Width = 97;
            gridViewDecimalColumn4.DataType = typeof(Nullable<int>);
            gridViewDecimalColumn4.FieldName = "wmc_codice";
            gridViewDecimalColumn4.HeaderText = "wmc_codice";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.IsVisible = false;
            gridViewDecimalColumn4.Name = "wmc_codice";
            gridViewDecimalColumn4.Width = 101;
            gridViewComboBoxColumn2.DataSource = this.clsWFMCorpoCollectionBindingSource;
            gridViewComboBoxColumn2.DataType = typeof(Nullable<int>);
            gridViewComboBoxColumn2.DisplayMember = "descrAtt";
            gridViewComboBoxColumn2.FieldName = "wmc_codice";
            gridViewComboBoxColumn2.HeaderText = "Attivita";
            gridViewComboBoxColumn2.Name = "Attivita";
            gridViewComboBoxColumn2.ValueMember = "codice";
            gridViewComboBoxColumn2.Width = 70;
            gridViewDateTimeColumn1.DataType = typeof(Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "dataCreazione";
            gridViewDateTimeColumn1.HeaderText = "Data Creazione";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "dataCreazione";
            gridViewDateTimeColumn1.Width = 115;
            gridViewDateTimeColumn2.DataType = typeof(Nullable<System.DateTime>);
            gridViewDateTimeColumn2.FieldName = "dataPrevistaChiusura";
            gridViewDateTimeColumn2.HeaderText = "Data Prevista Chiusura";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.Name = "dataPrevistaChiusura";
            gridViewDateTimeColumn2.Width = 156;
            gridViewDateTimeColumn3.DataType = typeof(Nullable<System.DateTime>);
            gridViewDateTimeColumn3.FieldName = "dataChiusura";
            gridViewDateTimeColumn3.HeaderText = "Data Chiusura";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.Name = "dataChiusura";
            gridViewDateTimeColumn3.Width = 108;
            gridViewTextBoxColumn2.FieldName = "CodGruppoInCarico";
            gridViewTextBoxColumn2.HeaderText = "Gruppo  In Carico";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "CodGruppoInCarico";
            gridViewTextBoxColumn2.Width = 128;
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
            gridViewComboBoxColumn3.DataSource = this.statoWorkFlowBindingSource;
            gridViewComboBoxColumn3.DisplayMember = "StatoDecodifica";
            gridViewComboBoxColumn3.FieldName = "stato";
            gridViewComboBoxColumn3.HeaderText = "Stato Attività";
            gridViewComboBoxColumn3.Name = "StatoAttivita";
            gridViewComboBoxColumn3.ValueMember = "StatoValue";
            gridViewComboBoxColumn3.Width = 103;
            gridViewTextBoxColumn5.FieldName = "Stato";
            gridViewTextBoxColumn5.HeaderText = "Stato";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "Stato";
            gridViewTextBoxColumn5.Width = 110;
            gridViewTextBoxColumn6.FieldName = "NotePerRespinta";
            gridViewTextBoxColumn6.HeaderText = "Note Mittente";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "NotePerRespinta";
            gridViewTextBoxColumn6.Width = 109;
            gridViewTextBoxColumn7.Expression = "";
            gridViewTextBoxColumn7.FieldName = "NoteUtente";
            gridViewTextBoxColumn7.HeaderText = "Note Utente";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.MaxLength = 10;
            gridViewTextBoxColumn7.Name = "NoteUtente";
            gridViewTextBoxColumn7.Width = 99;
            GridViewColumn1.FieldName = "DataUtente1";
            GridViewColumn1.HeaderText = "Data Utente 1";
            GridViewColumn1.Name = "DataUtente1";
            GridViewColumn1.Width = 105;
            GridViewColumn2.FieldName = "DataUtente2";
            GridViewColumn2.HeaderText = "Data Utente 2";
            GridViewColumn2.Name = "DataUtente2";
            GridViewColumn2.Width = 107;
            GridViewColumn3.FieldName = "NoteUtente2";
            GridViewColumn3.HeaderText = "Note 2";
            GridViewColumn3.Name = "NoteUtente2";
            GridViewColumn3.Width = 68;
            this.grdConsolle.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDataColumn1,
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn1,
            gridViewDecimalColumn3,
            gridViewDecimalColumn4,
            gridViewComboBoxColumn2,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2,
            gridViewDateTimeColumn3,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewComboBoxColumn3,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            GridViewColumn1,
            GridViewColumn2,
            GridViewColumn3});
            this.grdConsolle.MasterTemplate.DataSource = this.clsWFAttivitaCollectionBindingSource;
            this.grdConsolle.MasterTemplate.EnableFiltering = true;
            this.grdConsolle.MasterTemplate.EnableGrouping = false;
            this.grdConsolle.MasterTemplate.MultiSelect = true;
            this.grdConsolle.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdConsolle.Name = "grdConsolle";
            this.grdConsolle.ShowHeaderCellButtons = true;
            this.grdConsolle.Size = new System.Drawing.Size(692, 267);
            this.grdConsolle.TabIndex = 8;
            this.grdConsolle.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdConsolle_CellFormatting);
            // 
            // clsWFAttivitaCollectionBindingSource
            // 
            this.clsWFAttivitaCollectionBindingSource.AllowNew = true;
            this.clsWFAttivitaCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita_Collection);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblRecordVisibili);
            this.radPanel1.Controls.Add(this.txtTopGriglia);
            this.radPanel1.Controls.Add(this.btnFiltra);
            this.radPanel1.Controls.Add(this.cmdAttivitaAperte);
            this.radPanel1.Controls.Add(this.cmdTuttiUtenti);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 50);
            this.radPanel1.TabIndex = 9;
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BackColor = System.Drawing.Color.Empty;
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNote,
            this.radMenuSeparatorItem1,
            this.btnIndicizzazione,
            this.radMenuSeparatorItem2,
            this.btnVisualizzaFascicolo,
            this.btnVisualizzaAttivitaPerFascicolo,
            this.radMenuSeparatorItem3,
            this.btnChiudiAttivita,
            this.btnChiudiApriLibera,
            this.radMenuSeparatorItem4,
            this.btnCambiaGruppo,
            this.radMenuSeparatorItem5,
            this.btnRinvia,
            this.radMenuSeparatorItem6,
            this.btnSelezionaNuovoFlusso});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnNote
            // 
            this.btnNote.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNote.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNote.Name = "btnNote";
            this.btnNote.Text = "Note";
            this.btnNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnNote.ToolTipText = "Note";
            this.btnNote.Click += new System.EventHandler(this.btnNote_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnIndicizzazione
            // 
            this.btnIndicizzazione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnIndicizzazione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnIndicizzazione.Image = ((System.Drawing.Image)(resources.GetObject("btnIndicizzazione.Image")));
            this.btnIndicizzazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnIndicizzazione.Name = "btnIndicizzazione";
            this.btnIndicizzazione.ShadowColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.btnIndicizzazione.Text = "Apri nel visualizzatore";
            this.btnIndicizzazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnIndicizzazione.ToolTipText = "Apri nel visualizzatore";
            this.btnIndicizzazione.Click += new System.EventHandler(this.btnIndicizzazione_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnVisualizzaFascicolo
            // 
            this.btnVisualizzaFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaFascicolo.Name = "btnVisualizzaFascicolo";
            this.btnVisualizzaFascicolo.ShadowColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.btnVisualizzaFascicolo.Text = "Visualizza fascicolo";
            this.btnVisualizzaFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaFascicolo.ToolTipText = "Visualizza fascicolo";
            this.btnVisualizzaFascicolo.Click += new System.EventHandler(this.btnVisualizzaFascicolo_Click);
            // 
            // btnVisualizzaAttivitaPerFascicolo
            // 
            this.btnVisualizzaAttivitaPerFascicolo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVisualizzaAttivitaPerFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaAttivitaPerFascicolo.Name = "btnVisualizzaAttivitaPerFascicolo";
            this.btnVisualizzaAttivitaPerFascicolo.Text = "Visualizza attività per fascicolo";
            this.btnVisualizzaAttivitaPerFascicolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVisualizzaAttivitaPerFascicolo.ToolTipText = "Visualizza attività per fascicolo";
            this.btnVisualizzaAttivitaPerFascicolo.Click += new System.EventHandler(this.btnVisualizzaAttivitaPerFascicolo_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnChiudiAttivita
            // 
            this.btnChiudiAttivita.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudiAttivita.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudiAttivita.Name = "btnChiudiAttivita";
            this.btnChiudiAttivita.Text = "Chiudi attività";
            this.btnChiudiAttivita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnChiudiAttivita.ToolTipText = "Chiudi attività";
            this.btnChiudiAttivita.Click += new System.EventHandler(this.cmdChiudiAttivita_Click);
            // 
            // btnChiudiApriLibera
            // 
            this.btnChiudiApriLibera.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudiApriLibera.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudiApriLibera.Name = "btnChiudiApriLibera";
            this.btnChiudiApriLibera.Text = "Chiudi attività e inserisci libera";
            this.btnChiudiApriLibera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnChiudiApriLibera.ToolTipText = "Chiudi attività e inserisci libera";
            this.btnChiudiApriLibera.Click += new System.EventHandler(this.btnChiudiApriLibera_Click);
            // 
            // radMenuSeparatorItem4
            // 
            this.radMenuSeparatorItem4.Name = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.Text = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnCambiaGruppo
            // 
            this.btnCambiaGruppo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCambiaGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCambiaGruppo.Name = "btnCambiaGruppo";
            this.btnCambiaGruppo.Text = "Cambia gruppo";
            this.btnCambiaGruppo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCambiaGruppo.ToolTipText = "Cambia gruppo";
            this.btnCambiaGruppo.Click += new System.EventHandler(this.btnCambiaGruppo_Click);
            // 
            // radMenuSeparatorItem5
            // 
            this.radMenuSeparatorItem5.Name = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.Text = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnRinvia
            // 
            this.btnRinvia.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRinvia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRinvia.Name = "btnRinvia";
            this.btnRinvia.Text = "Rinvia";
            this.btnRinvia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnRinvia.ToolTipText = "Rinvia";
            this.btnRinvia.Click += new System.EventHandler(this.btnRinvia_Click);
            // 
            // radMenuSeparatorItem6
            // 
            this.radMenuSeparatorItem6.Name = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.Text = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnSelezionaNuovoFlusso
            // 
            this.btnSelezionaNuovoFlusso.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaNuovoFlusso.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaNuovoFlusso.Name = "btnSelezionaNuovoFlusso";
            this.btnSelezionaNuovoFlusso.Text = "Seleziona nuovo flusso";
            this.btnSelezionaNuovoFlusso.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaNuovoFlusso.ToolTipText = "Seleziona nuovo flusso";
            this.btnSelezionaNuovoFlusso.Click += new System.EventHandler(this.btnSelezionaNuovoFlusso_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(692, 50);
            this.radMenu1.TabIndex = 1;
            // 
            // FrmWF_Consolle
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdConsolle);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu1);
            this.Name = "FrmWF_Consolle";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Consolle attività workflow (utente: )";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Consolle_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_Consolle_Load);
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAttivitaAperte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdTuttiUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltra)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTopGriglia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
