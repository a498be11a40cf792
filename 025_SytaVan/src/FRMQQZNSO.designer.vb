Partial Class FRMQQZNSO
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQZNSO))
        Me.grZoom = New SytaVan.NTSGrid()
        Me.grvZoom = New SytaVan.NTSGridView()
        Me.or_id_nso = New SytaVan.NTSGridColumn()
        Me.or_id_sbd = New SytaVan.NTSGridColumn()
        Me.or_id_stato = New SytaVan.NTSGridColumn()
        Me.or_id = New SytaVan.NTSGridColumn()
        Me.or_issue_date = New SytaVan.NTSGridColumn()
        Me.or_originator_document_reference_id = New SytaVan.NTSGridColumn()
        Me.dr_id_cup = New SytaVan.NTSGridColumn()
        Me.dr_id_conv = New SytaVan.NTSGridColumn()
        Me.or_buyer_customer_party_endpoint_id = New SytaVan.NTSGridColumn()
        Me.or_conto_bus_cliente = New SytaVan.NTSGridColumn()
        Me.or_descr_cliente = New SytaVan.NTSGridColumn()
        Me.or_conto_bus_intestatario_fattura = New SytaVan.NTSGridColumn()
        Me.or_descr_conto_fatt = New SytaVan.NTSGridColumn()
        Me.or_tax_amount = New SytaVan.NTSGridColumn()
        Me.or_tax_exclusive_amountt = New SytaVan.NTSGridColumn()
        Me.or_tax_inclusive_amount = New SytaVan.NTSGridColumn()
        Me.mo_totale_evaso = New SytaVan.NTSGridColumn()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.NtsLabel22 = New SytaVan.NTSLabel()
        Me.frmFiltri = New SytaVan.NTSGroupBox()
        Me.ckCollegaTutte = New SytaVan.NTSCheckBox()
        Me.ckSoloCigImpegno = New SytaVan.NTSCheckBox()
        Me.edCodiceCup = New SytaVan.NTSTextBoxStr()
        Me.edCodiceCig = New SytaVan.NTSTextBoxStr()
        Me.edRiferimNSO = New SytaVan.NTSTextBoxStr()
        Me.NtsLabel4 = New SytaVan.NTSLabel()
        Me.NtsLabel3 = New SytaVan.NTSLabel()
        Me.NtsLabel2 = New SytaVan.NTSLabel()
        Me.lsStato = New SytaVan.NTSListBox()
        Me.lbDesconto = New SytaVan.NTSLabel()
        Me.edConto = New SytaVan.NTSTextBoxNum()
        Me.pnAction = New SytaVan.NTSPanel()
        Me.ckOttimistico = New SytaVan.NTSCheckBox()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdSeleziona = New SytaVan.NTSButton()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.pnDescr = New SytaVan.NTSPanel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmFiltri.SuspendLayout()
        CType(Me.ckCollegaTutte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSoloCigImpegno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceCup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceCig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRiferimNSO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAction.SuspendLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDescr.SuspendLayout()
        Me.SuspendLayout()
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.Location = New System.Drawing.Point(0, 148)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(684, 295)
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.or_id_nso, Me.or_id_sbd, Me.or_id_stato, Me.or_id, Me.or_issue_date, Me.or_originator_document_reference_id, Me.dr_id_cup, Me.dr_id_conv, Me.or_buyer_customer_party_endpoint_id, Me.or_conto_bus_cliente, Me.or_descr_cliente, Me.or_conto_bus_intestatario_fattura, Me.or_descr_conto_fatt, Me.or_tax_amount, Me.or_tax_exclusive_amountt, Me.or_tax_inclusive_amount, Me.mo_totale_evaso})
        Me.grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvZoom.Enabled = True
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.EnableAppearanceEvenRow = True
        Me.grvZoom.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        '
        'or_id_nso
        '
        Me.or_id_nso.AppearanceCell.Options.UseBackColor = True
        Me.or_id_nso.AppearanceCell.Options.UseTextOptions = True
        Me.or_id_nso.Caption = "ID NSO"
        Me.or_id_nso.Enabled = True
        Me.or_id_nso.FieldName = "or_id_nso"
        Me.or_id_nso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id_nso.Name = "or_id_nso"
        Me.or_id_nso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_id_nso.OptionsFilter.AllowFilter = False
        Me.or_id_nso.Visible = True
        Me.or_id_nso.VisibleIndex = 0
        '
        'or_id_sbd
        '
        Me.or_id_sbd.AppearanceCell.Options.UseBackColor = True
        Me.or_id_sbd.AppearanceCell.Options.UseTextOptions = True
        Me.or_id_sbd.Caption = "ID SBD"
        Me.or_id_sbd.Enabled = True
        Me.or_id_sbd.FieldName = "or_id_sbd"
        Me.or_id_sbd.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id_sbd.Name = "or_id_sbd"
        Me.or_id_sbd.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_id_sbd.OptionsFilter.AllowFilter = False
        Me.or_id_sbd.Visible = True
        Me.or_id_sbd.VisibleIndex = 1
        '
        'or_id_stato
        '
        Me.or_id_stato.AppearanceCell.Options.UseBackColor = True
        Me.or_id_stato.AppearanceCell.Options.UseTextOptions = True
        Me.or_id_stato.Caption = "Stato ordine"
        Me.or_id_stato.Enabled = True
        Me.or_id_stato.FieldName = "or_id_stato"
        Me.or_id_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id_stato.Name = "or_id_stato"
        Me.or_id_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_id_stato.OptionsFilter.AllowFilter = False
        Me.or_id_stato.Visible = True
        Me.or_id_stato.VisibleIndex = 2
        '
        'or_id
        '
        Me.or_id.AppearanceCell.Options.UseBackColor = True
        Me.or_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_id.Caption = "Riferimento NSO"
        Me.or_id.Enabled = True
        Me.or_id.FieldName = "or_id"
        Me.or_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id.Name = "or_id"
        Me.or_id.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_id.OptionsFilter.AllowFilter = False
        Me.or_id.Visible = True
        Me.or_id.VisibleIndex = 3
        '
        'or_issue_date
        '
        Me.or_issue_date.AppearanceCell.Options.UseBackColor = True
        Me.or_issue_date.AppearanceCell.Options.UseTextOptions = True
        Me.or_issue_date.Caption = "Data emissione"
        Me.or_issue_date.Enabled = True
        Me.or_issue_date.FieldName = "or_issue_date"
        Me.or_issue_date.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_issue_date.Name = "or_issue_date"
        Me.or_issue_date.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_issue_date.OptionsFilter.AllowFilter = False
        Me.or_issue_date.Visible = True
        Me.or_issue_date.VisibleIndex = 4
        '
        'or_originator_document_reference_id
        '
        Me.or_originator_document_reference_id.AppearanceCell.Options.UseBackColor = True
        Me.or_originator_document_reference_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_originator_document_reference_id.Caption = "Codice CIG"
        Me.or_originator_document_reference_id.Enabled = True
        Me.or_originator_document_reference_id.FieldName = "or_originator_document_reference_id"
        Me.or_originator_document_reference_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_originator_document_reference_id.Name = "or_originator_document_reference_id"
        Me.or_originator_document_reference_id.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_originator_document_reference_id.OptionsFilter.AllowFilter = False
        Me.or_originator_document_reference_id.Visible = True
        Me.or_originator_document_reference_id.VisibleIndex = 6
        '
        'dr_id_cup
        '
        Me.dr_id_cup.AppearanceCell.Options.UseBackColor = True
        Me.dr_id_cup.AppearanceCell.Options.UseTextOptions = True
        Me.dr_id_cup.Caption = "Codice CUP"
        Me.dr_id_cup.Enabled = True
        Me.dr_id_cup.FieldName = "dr_id_cup"
        Me.dr_id_cup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_id_cup.Name = "dr_id_cup"
        Me.dr_id_cup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dr_id_cup.OptionsFilter.AllowFilter = False
        Me.dr_id_cup.Visible = True
        Me.dr_id_cup.VisibleIndex = 7
        '
        'dr_id_conv
        '
        Me.dr_id_conv.AppearanceCell.Options.UseBackColor = True
        Me.dr_id_conv.AppearanceCell.Options.UseTextOptions = True
        Me.dr_id_conv.Caption = "Codice convenzione"
        Me.dr_id_conv.Enabled = True
        Me.dr_id_conv.FieldName = "dr_id_conv"
        Me.dr_id_conv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_id_conv.Name = "dr_id_conv"
        Me.dr_id_conv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dr_id_conv.OptionsFilter.AllowFilter = False
        Me.dr_id_conv.Visible = True
        Me.dr_id_conv.VisibleIndex = 8
        '
        'or_buyer_customer_party_endpoint_id
        '
        Me.or_buyer_customer_party_endpoint_id.AppearanceCell.Options.UseBackColor = True
        Me.or_buyer_customer_party_endpoint_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_buyer_customer_party_endpoint_id.Caption = "Codice destinatario"
        Me.or_buyer_customer_party_endpoint_id.Enabled = True
        Me.or_buyer_customer_party_endpoint_id.FieldName = "or_buyer_customer_party_endpoint_id"
        Me.or_buyer_customer_party_endpoint_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_buyer_customer_party_endpoint_id.Name = "or_buyer_customer_party_endpoint_id"
        Me.or_buyer_customer_party_endpoint_id.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_buyer_customer_party_endpoint_id.OptionsFilter.AllowFilter = False
        Me.or_buyer_customer_party_endpoint_id.Visible = True
        Me.or_buyer_customer_party_endpoint_id.VisibleIndex = 5
        '
        'or_conto_bus_cliente
        '
        Me.or_conto_bus_cliente.AppearanceCell.Options.UseBackColor = True
        Me.or_conto_bus_cliente.AppearanceCell.Options.UseTextOptions = True
        Me.or_conto_bus_cliente.Caption = "Cod. Cliente"
        Me.or_conto_bus_cliente.Enabled = True
        Me.or_conto_bus_cliente.FieldName = "or_conto_bus_cliente"
        Me.or_conto_bus_cliente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_conto_bus_cliente.Name = "or_conto_bus_cliente"
        Me.or_conto_bus_cliente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_conto_bus_cliente.OptionsFilter.AllowFilter = False
        Me.or_conto_bus_cliente.Visible = True
        Me.or_conto_bus_cliente.VisibleIndex = 9
        '
        'or_descr_cliente
        '
        Me.or_descr_cliente.AppearanceCell.Options.UseBackColor = True
        Me.or_descr_cliente.AppearanceCell.Options.UseTextOptions = True
        Me.or_descr_cliente.Caption = "Rag. Sociale Cliente"
        Me.or_descr_cliente.Enabled = True
        Me.or_descr_cliente.FieldName = "or_descr_cliente"
        Me.or_descr_cliente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_descr_cliente.Name = "or_descr_cliente"
        Me.or_descr_cliente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_descr_cliente.OptionsFilter.AllowFilter = False
        Me.or_descr_cliente.Visible = True
        Me.or_descr_cliente.VisibleIndex = 10
        '
        'or_conto_bus_intestatario_fattura
        '
        Me.or_conto_bus_intestatario_fattura.AppearanceCell.Options.UseBackColor = True
        Me.or_conto_bus_intestatario_fattura.AppearanceCell.Options.UseTextOptions = True
        Me.or_conto_bus_intestatario_fattura.Caption = "Cod. Conto Fatt."
        Me.or_conto_bus_intestatario_fattura.Enabled = True
        Me.or_conto_bus_intestatario_fattura.FieldName = "or_conto_bus_intestatario_fattura"
        Me.or_conto_bus_intestatario_fattura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_conto_bus_intestatario_fattura.Name = "or_conto_bus_intestatario_fattura"
        Me.or_conto_bus_intestatario_fattura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_conto_bus_intestatario_fattura.OptionsFilter.AllowFilter = False
        Me.or_conto_bus_intestatario_fattura.Visible = True
        Me.or_conto_bus_intestatario_fattura.VisibleIndex = 11
        '
        'or_descr_conto_fatt
        '
        Me.or_descr_conto_fatt.AppearanceCell.Options.UseBackColor = True
        Me.or_descr_conto_fatt.AppearanceCell.Options.UseTextOptions = True
        Me.or_descr_conto_fatt.Caption = "Rag. Sociale Conto Fatt."
        Me.or_descr_conto_fatt.Enabled = True
        Me.or_descr_conto_fatt.FieldName = "or_descr_conto_fatt"
        Me.or_descr_conto_fatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_descr_conto_fatt.Name = "or_descr_conto_fatt"
        Me.or_descr_conto_fatt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_descr_conto_fatt.OptionsFilter.AllowFilter = False
        Me.or_descr_conto_fatt.Visible = True
        Me.or_descr_conto_fatt.VisibleIndex = 12
        '
        'or_tax_amount
        '
        Me.or_tax_amount.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_amount.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_amount.Caption = "Totale Iva"
        Me.or_tax_amount.Enabled = True
        Me.or_tax_amount.FieldName = "or_tax_amount"
        Me.or_tax_amount.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_amount.Name = "or_tax_amount"
        Me.or_tax_amount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_tax_amount.OptionsFilter.AllowFilter = False
        Me.or_tax_amount.Visible = True
        Me.or_tax_amount.VisibleIndex = 13
        '
        'or_tax_exclusive_amountt
        '
        Me.or_tax_exclusive_amountt.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_exclusive_amountt.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_exclusive_amountt.Caption = "Totale Imponibile"
        Me.or_tax_exclusive_amountt.Enabled = True
        Me.or_tax_exclusive_amountt.FieldName = "or_tax_exclusive_amountt"
        Me.or_tax_exclusive_amountt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_exclusive_amountt.Name = "or_tax_exclusive_amountt"
        Me.or_tax_exclusive_amountt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_tax_exclusive_amountt.OptionsFilter.AllowFilter = False
        Me.or_tax_exclusive_amountt.Visible = True
        Me.or_tax_exclusive_amountt.VisibleIndex = 14
        '
        'or_tax_inclusive_amount
        '
        Me.or_tax_inclusive_amount.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_inclusive_amount.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_inclusive_amount.Caption = "Totale Ordine"
        Me.or_tax_inclusive_amount.Enabled = True
        Me.or_tax_inclusive_amount.FieldName = "or_tax_inclusive_amount"
        Me.or_tax_inclusive_amount.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_inclusive_amount.Name = "or_tax_inclusive_amount"
        Me.or_tax_inclusive_amount.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.or_tax_inclusive_amount.OptionsFilter.AllowFilter = False
        Me.or_tax_inclusive_amount.Visible = True
        Me.or_tax_inclusive_amount.VisibleIndex = 15
        '
        'mo_totale_evaso
        '
        Me.mo_totale_evaso.AppearanceCell.Options.UseBackColor = True
        Me.mo_totale_evaso.AppearanceCell.Options.UseTextOptions = True
        Me.mo_totale_evaso.Caption = "Totale evaso"
        Me.mo_totale_evaso.Enabled = True
        Me.mo_totale_evaso.FieldName = "mo_totale_evaso"
        Me.mo_totale_evaso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_totale_evaso.Name = "mo_totale_evaso"
        Me.mo_totale_evaso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_totale_evaso.OptionsFilter.AllowFilter = False
        Me.mo_totale_evaso.Visible = True
        Me.mo_totale_evaso.VisibleIndex = 16
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 4)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lbConto.Size = New System.Drawing.Size(72, 20)
        Me.lbConto.Text = "Cliente"
        Me.lbConto.UseMnemonic = False
        '
        'NtsLabel22
        '
        Me.NtsLabel22.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel22.Location = New System.Drawing.Point(452, 4)
        Me.NtsLabel22.Name = "NtsLabel22"
        Me.NtsLabel22.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel22.Size = New System.Drawing.Size(120, 20)
        Me.NtsLabel22.Text = "Stato ordine"
        Me.NtsLabel22.UseMnemonic = False
        '
        'frmFiltri
        '
        Me.frmFiltri.AllowDrop = True
        Me.frmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frmFiltri.Appearance.Options.UseBackColor = True
        Me.frmFiltri.Controls.Add(Me.ckCollegaTutte)
        Me.frmFiltri.Controls.Add(Me.ckSoloCigImpegno)
        Me.frmFiltri.Controls.Add(Me.edCodiceCup)
        Me.frmFiltri.Controls.Add(Me.edCodiceCig)
        Me.frmFiltri.Controls.Add(Me.edRiferimNSO)
        Me.frmFiltri.Controls.Add(Me.NtsLabel4)
        Me.frmFiltri.Controls.Add(Me.NtsLabel3)
        Me.frmFiltri.Controls.Add(Me.NtsLabel2)
        Me.frmFiltri.Controls.Add(Me.lsStato)
        Me.frmFiltri.Controls.Add(Me.lbDesconto)
        Me.frmFiltri.Controls.Add(Me.edConto)
        Me.frmFiltri.Controls.Add(Me.lbConto)
        Me.frmFiltri.Controls.Add(Me.NtsLabel22)
        Me.frmFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.frmFiltri.Location = New System.Drawing.Point(0, 0)
        Me.frmFiltri.Name = "frmFiltri"
        Me.frmFiltri.ShowCaption = False
        Me.frmFiltri.Size = New System.Drawing.Size(580, 148)
        Me.frmFiltri.Text = "FILTRI"
        '
        'ckCollegaTutte
        '
        Me.ckCollegaTutte.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCollegaTutte.Location = New System.Drawing.Point(84, 124)
        Me.ckCollegaTutte.Name = "ckCollegaTutte"
        Me.ckCollegaTutte.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCollegaTutte.Properties.Appearance.Options.UseBackColor = True
        Me.ckCollegaTutte.Properties.AutoHeight = False
        Me.ckCollegaTutte.Properties.Caption = "Assegna a tutte le righe dell'impegno non ancora collegate"
        Me.ckCollegaTutte.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckCollegaTutte.Properties.PictureChecked = CType(resources.GetObject("ckCollegaTutte.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckCollegaTutte.Properties.PictureUnchecked = CType(resources.GetObject("ckCollegaTutte.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckCollegaTutte.Size = New System.Drawing.Size(360, 20)
        '
        'ckSoloCigImpegno
        '
        Me.ckSoloCigImpegno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSoloCigImpegno.EditValue = True
        Me.ckSoloCigImpegno.Enabled = False
        Me.ckSoloCigImpegno.Location = New System.Drawing.Point(84, 100)
        Me.ckSoloCigImpegno.Name = "ckSoloCigImpegno"
        Me.ckSoloCigImpegno.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSoloCigImpegno.Properties.Appearance.Options.UseBackColor = True
        Me.ckSoloCigImpegno.Properties.AutoHeight = False
        Me.ckSoloCigImpegno.Properties.Caption = "Considera solo i CIG dell'Impegno Cliente corrente"
        Me.ckSoloCigImpegno.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckSoloCigImpegno.Properties.PictureChecked = CType(resources.GetObject("ckSoloCigImpegno.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckSoloCigImpegno.Properties.PictureUnchecked = CType(resources.GetObject("ckSoloCigImpegno.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckSoloCigImpegno.Size = New System.Drawing.Size(360, 20)
        '
        'edCodiceCup
        '
        Me.edCodiceCup.EditValue = ""
        Me.edCodiceCup.Location = New System.Drawing.Point(84, 76)
        Me.edCodiceCup.Name = "edCodiceCup"
        Me.edCodiceCup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceCup.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceCup.Properties.AutoHeight = False
        Me.edCodiceCup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceCup.Properties.MaxLength = 65536
        Me.edCodiceCup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceCup.Size = New System.Drawing.Size(360, 20)
        '
        'edCodiceCig
        '
        Me.edCodiceCig.EditValue = ""
        Me.edCodiceCig.Location = New System.Drawing.Point(84, 52)
        Me.edCodiceCig.Name = "edCodiceCig"
        Me.edCodiceCig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceCig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceCig.Properties.AutoHeight = False
        Me.edCodiceCig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceCig.Properties.MaxLength = 65536
        Me.edCodiceCig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceCig.Size = New System.Drawing.Size(360, 20)
        '
        'edRiferimNSO
        '
        Me.edRiferimNSO.EditValue = ""
        Me.edRiferimNSO.Location = New System.Drawing.Point(84, 28)
        Me.edRiferimNSO.Name = "edRiferimNSO"
        Me.edRiferimNSO.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRiferimNSO.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRiferimNSO.Properties.AutoHeight = False
        Me.edRiferimNSO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRiferimNSO.Properties.MaxLength = 65536
        Me.edRiferimNSO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRiferimNSO.Size = New System.Drawing.Size(360, 20)
        '
        'NtsLabel4
        '
        Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel4.Location = New System.Drawing.Point(4, 76)
        Me.NtsLabel4.Name = "NtsLabel4"
        Me.NtsLabel4.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel4.Size = New System.Drawing.Size(72, 20)
        Me.NtsLabel4.Text = "Cod. CUP"
        Me.NtsLabel4.UseMnemonic = False
        '
        'NtsLabel3
        '
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(4, 52)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel3.Size = New System.Drawing.Size(72, 20)
        Me.NtsLabel3.Text = "Cod. CIG"
        Me.NtsLabel3.UseMnemonic = False
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 28)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel2.Size = New System.Drawing.Size(72, 20)
        Me.NtsLabel2.Text = "Rif. NSO"
        Me.NtsLabel2.UseMnemonic = False
        '
        'lsStato
        '
        Me.lsStato.ItemHeight = 14
        Me.lsStato.Location = New System.Drawing.Point(452, 28)
        Me.lsStato.Name = "lsStato"
        Me.lsStato.Size = New System.Drawing.Size(120, 92)
        Me.lsStato.TabIndex = 32
        '
        'lbDesconto
        '
        Me.lbDesconto.BackColor = System.Drawing.Color.Transparent
        Me.lbDesconto.Location = New System.Drawing.Point(204, 4)
        Me.lbDesconto.Name = "lbDesconto"
        Me.lbDesconto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Bordered
        Me.lbDesconto.Size = New System.Drawing.Size(240, 20)
        Me.lbDesconto.UseMnemonic = False
        '
        'edConto
        '
        Me.edConto.EditValue = "0"
        Me.edConto.Location = New System.Drawing.Point(84, 4)
        Me.edConto.Name = "edConto"
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.AutoHeight = False
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edConto.Properties.MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(116, 20)
        '
        'pnAction
        '
        Me.pnAction.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAction.Appearance.Options.UseBackColor = True
        Me.pnAction.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAction.Controls.Add(Me.ckOttimistico)
        Me.pnAction.Controls.Add(Me.cmdAnnulla)
        Me.pnAction.Controls.Add(Me.cmdSeleziona)
        Me.pnAction.Controls.Add(Me.cmdRicerca)
        Me.pnAction.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnAction.Location = New System.Drawing.Point(580, 0)
        Me.pnAction.Name = "pnAction"
        Me.pnAction.Size = New System.Drawing.Size(104, 148)
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(4, 76)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.AutoHeight = False
        Me.ckOttimistico.Properties.Caption = "&Ottimistico"
        Me.ckOttimistico.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckOttimistico.Properties.PictureChecked = CType(resources.GetObject("ckOttimistico.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckOttimistico.Properties.PictureUnchecked = CType(resources.GetObject("ckOttimistico.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckOttimistico.Size = New System.Drawing.Size(96, 20)
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 118)
        Me.cmdAnnulla.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(96, 26)
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSeleziona.Location = New System.Drawing.Point(4, 36)
        Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(96, 26)
        Me.cmdSeleziona.Text = "&Seleziona"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRicerca.Location = New System.Drawing.Point(4, 4)
        Me.cmdRicerca.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(96, 26)
        Me.cmdRicerca.Text = "&Ricerca"
        '
        'pnDescr
        '
        Me.pnDescr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDescr.Appearance.Options.UseBackColor = True
        Me.pnDescr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDescr.Controls.Add(Me.frmFiltri)
        Me.pnDescr.Controls.Add(Me.pnAction)
        Me.pnDescr.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDescr.Location = New System.Drawing.Point(0, 0)
        Me.pnDescr.Name = "pnDescr"
        Me.pnDescr.Size = New System.Drawing.Size(684, 148)
        '
        'FRMQQZNSO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 443)
        Me.Controls.Add(Me.grZoom)
        Me.Controls.Add(Me.pnDescr)
        Me.Name = "FRMQQZNSO"
        Me.Text = "ZOOM ORDINI NSO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmFiltri.ResumeLayout(False)
        CType(Me.ckCollegaTutte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSoloCigImpegno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceCup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceCig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRiferimNSO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAction.ResumeLayout(False)
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDescr.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents NtsLabel22 As SytaVan.NTSLabel
    Public WithEvents frmFiltri As SytaVan.NTSGroupBox
    Public WithEvents pnAction As SytaVan.NTSPanel
    Public WithEvents ckOttimistico As SytaVan.NTSCheckBox
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents pnDescr As SytaVan.NTSPanel
    Friend WithEvents lsStato As SytaVan.NTSListBox
    Friend WithEvents lbDesconto As SytaVan.NTSLabel
    Friend WithEvents edConto As SytaVan.NTSTextBoxNum
    Public WithEvents NtsLabel4 As SytaVan.NTSLabel
    Public WithEvents NtsLabel3 As SytaVan.NTSLabel
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel
    Friend WithEvents edCodiceCup As SytaVan.NTSTextBoxStr
    Friend WithEvents edCodiceCig As SytaVan.NTSTextBoxStr
    Friend WithEvents edRiferimNSO As SytaVan.NTSTextBoxStr
    Friend WithEvents or_id_nso As SytaVan.NTSGridColumn
    Friend WithEvents or_id_sbd As SytaVan.NTSGridColumn
    Friend WithEvents or_id_stato As SytaVan.NTSGridColumn
    Friend WithEvents or_id As SytaVan.NTSGridColumn
    Friend WithEvents or_issue_date As SytaVan.NTSGridColumn
    Friend WithEvents or_originator_document_reference_id As SytaVan.NTSGridColumn
    Friend WithEvents dr_id_cup As SytaVan.NTSGridColumn
    Friend WithEvents dr_id_conv As SytaVan.NTSGridColumn
    Friend WithEvents or_buyer_customer_party_endpoint_id As SytaVan.NTSGridColumn
    Friend WithEvents or_conto_bus_cliente As SytaVan.NTSGridColumn
    Friend WithEvents or_descr_cliente As SytaVan.NTSGridColumn
    Friend WithEvents or_conto_bus_intestatario_fattura As SytaVan.NTSGridColumn
    Friend WithEvents or_descr_conto_fatt As SytaVan.NTSGridColumn
    Public WithEvents ckSoloCigImpegno As SytaVan.NTSCheckBox
    Friend WithEvents or_tax_amount As SytaVan.NTSGridColumn
    Friend WithEvents or_tax_exclusive_amountt As SytaVan.NTSGridColumn
    Friend WithEvents or_tax_inclusive_amount As SytaVan.NTSGridColumn
    Friend WithEvents mo_totale_evaso As SytaVan.NTSGridColumn
    Public WithEvents ckCollegaTutte As SytaVan.NTSCheckBox
    Public WithEvents grZoom As SytaVan.NTSGrid
    Public WithEvents grvZoom As SytaVan.NTSGridView
End Class
