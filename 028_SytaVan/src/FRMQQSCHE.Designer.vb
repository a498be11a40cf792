Partial Class FRMQQSCHE
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents fmLista As NTSGroupBox
    Public WithEvents grLista As NTSGrid
    Public WithEvents grvLista As NTSGridView
    Public WithEvents tb_codschema As NTSGridColumn
    Public WithEvents tb_desschema As NTSGridColumn
    Public WithEvents spSplitter As NTSSplitter
    Public WithEvents tlbPanelLeft As NTSBarButtonItem
    Public WithEvents tlbImpostaStampante As NTSBarMenuItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents pnListaFind As NTSPanel
    Public WithEvents edLista As NTSTextBoxStr
    Public WithEvents lbListaFind As NTSLabel
    Public WithEvents tlbDesLingua As NTSBarButtonItem
    Public WithEvents flSchema As NTSFlowLayoutPanel
    Public WithEvents NtsGroupBox1 As NTSGroupBox
    Public WithEvents edtb_aliquota_iva As NTSCheckBox
    Public WithEvents edtb_periodo_di_competenza As NTSCheckBox
    Public WithEvents NtsLabel2 As NTSLabel
    Public WithEvents cbTb_numeroXml As NTSComboBox
    Public WithEvents NtsLabel5 As NTSLabel
    Public WithEvents edTb_note As NTSTextBoxStr
    Public WithEvents edtb_ultagg As NTSTextBoxStr
    Public WithEvents NtsLabel7 As NTSLabel
    Public WithEvents edtb_operat As NTSTextBoxStr
    Public WithEvents NtsLabel9 As NTSLabel
    Public WithEvents NtsLabel10 As NTSLabel
    Public WithEvents edTb_codschema As NTSTextBoxNum
    Public WithEvents edtb_codicecommessa As NTSCheckBox
    Public WithEvents NtsLabel11 As NTSLabel
    Public WithEvents edTb_desschema As NTSTextBoxStr
    Public WithEvents ckTb_ultcos As NTSCheckBox
    Public WithEvents ckTb_dtulcar As NTSCheckBox
    Public WithEvents NtsCheckBox1 As NTSCheckBox
    Public WithEvents NtsCheckBox2 As NTSCheckBox
    Public WithEvents NtsCheckBox3 As NTSCheckBox
    Public WithEvents edtb_contabilizzazione_automatica As NTSCheckBox
    Friend WithEvents opt_codicearticolo As NTSRadioButton
    Friend WithEvents NtsRadioButton1 As NTSRadioButton
    Friend WithEvents opt_codice_articolo_barcode As NTSRadioButton
    Friend WithEvents opt As NTSRadioButton
    Friend WithEvents optCodiceArticoloBarcode As NTSRadioButton
    Friend WithEvents optartbarcode As NTSRadioButton
    Friend WithEvents optcodartfornitore As NTSRadioButton
    Friend WithEvents NtsPanel1 As NTSPanel
    Friend WithEvents optdaticodartnostro As NTSRadioButton
    Friend WithEvents optdaticodartfornitore As NTSRadioButton
    Friend WithEvents optdaticodartbarcode As NTSRadioButton
    Friend WithEvents optcodarrnostro As NTSRadioButton
    Friend WithEvents optFiltroprezzocalcolato As NTSRadioButton
    Friend WithEvents optprezzounitario As NTSRadioButton
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents edtb_articolo_codice_tipo As NTSTextBoxStr
    Friend WithEvents NtsGroupBox2 As NTSGroupBox
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQSCHE))
        Me.NtsBarManager1 = New NTSBarManager()
        Me.tlbMain = New NTSBar()
        Me.tlbPanelLeft = New NTSBarButtonItem()
        Me.tlbNuovo = New NTSBarButtonItem()
        Me.tlbRipristina = New NTSBarButtonItem()
        Me.tlbCancella = New NTSBarButtonItem()
        Me.tlbGuida = New NTSBarButtonItem()
        Me.tlbEsci = New NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbStrumenti = New NTSBarSubItem()
        Me.tlbDesLingua = New NTSBarButtonItem()
        Me.tlbImpostaStampante = New NTSBarMenuItem()
        Me.fmLista = New NTSGroupBox()
        Me.grLista = New NTSGrid()
        Me.grvLista = New NTSGridView()
        Me.tb_codschema = New NTSGridColumn()
        Me.tb_desschema = New NTSGridColumn()
        Me.pnListaFind = New NTSPanel()
        Me.edLista = New NTSTextBoxStr()
        Me.lbListaFind = New NTSLabel()
        Me.spSplitter = New NTSSplitter()
        Me.flSchema = New NTSFlowLayoutPanel()
        Me.NtsGroupBox1 = New NTSGroupBox()
        Me.NtsGroupBox2 = New NTSGroupBox()
        Me.NtsLabel1 = New NTSLabel()
        Me.edtb_articolo_codice_tipo = New NTSTextBoxStr()
        Me.optartbarcode = New NTSRadioButton()
        Me.optcodartfornitore = New NTSRadioButton()
        Me.optcodarrnostro = New NTSRadioButton()
        Me.optdaticodartnostro = New NTSRadioButton()
        Me.optdaticodartbarcode = New NTSRadioButton()
        Me.optdaticodartfornitore = New NTSRadioButton()
        Me.NtsPanel1 = New NTSPanel()
        Me.optFiltroprezzocalcolato = New NTSRadioButton()
        Me.optprezzounitario = New NTSRadioButton()
        Me.edtb_contabilizzazione_automatica = New NTSCheckBox()
        Me.edtb_aliquota_iva = New NTSCheckBox()
        Me.edtb_periodo_di_competenza = New NTSCheckBox()
        Me.NtsLabel2 = New NTSLabel()
        Me.cbTb_numeroXml = New NTSComboBox()
        Me.NtsLabel5 = New NTSLabel()
        Me.edTb_note = New NTSTextBoxStr()
        Me.edtb_ultagg = New NTSTextBoxStr()
        Me.NtsLabel7 = New NTSLabel()
        Me.edtb_operat = New NTSTextBoxStr()
        Me.NtsLabel9 = New NTSLabel()
        Me.NtsLabel10 = New NTSLabel()
        Me.edTb_codschema = New NTSTextBoxNum()
        Me.edtb_codicecommessa = New NTSCheckBox()
        Me.NtsLabel11 = New NTSLabel()
        Me.edTb_desschema = New NTSTextBoxStr()
        Me.ckTb_ultcos = New NTSCheckBox()
        Me.ckTb_dtulcar = New NTSCheckBox()
        Me.NtsCheckBox1 = New NTSCheckBox()
        Me.NtsCheckBox2 = New NTSCheckBox()
        Me.NtsCheckBox3 = New NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLista.SuspendLayout()
        CType(Me.grLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnListaFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnListaFind.SuspendLayout()
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flSchema.SuspendLayout()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox1.SuspendLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox2.SuspendLayout()
        CType(Me.edtb_articolo_codice_tipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optartbarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optcodartfornitore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optcodarrnostro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optdaticodartnostro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optdaticodartbarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optdaticodartfornitore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.optFiltroprezzocalcolato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optprezzounitario.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_contabilizzazione_automatica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_aliquota_iva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_periodo_di_competenza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_numeroXml.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_ultagg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_operat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codschema.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_codicecommessa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desschema.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTb_ultcos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTb_dtulcar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsCheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsCheckBox2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsCheckBox3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbCancella, Me.tlbRipristina, Me.tlbEsci, Me.tlbGuida, Me.tlbPanelLeft, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbDesLingua})
        Me.NtsBarManager1.MaxItemId = 19
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPanelLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbPanelLeft
        '
        Me.tlbPanelLeft.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbPanelLeft.Down = True
        Me.tlbPanelLeft.Glyph = CType(resources.GetObject("tlbPanelLeft.Glyph"), System.Drawing.Image)
        Me.tlbPanelLeft.GlyphPath = ""
        Me.tlbPanelLeft.Id = 15
        Me.tlbPanelLeft.Name = "tlbPanelLeft"
        Me.tlbPanelLeft.Visible = True
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 476)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 16
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDesLingua), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbDesLingua
        '
        Me.tlbDesLingua.Caption = "Descr. in lingua"
        Me.tlbDesLingua.GlyphPath = ""
        Me.tlbDesLingua.Id = 18
        Me.tlbDesLingua.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7))
        Me.tlbDesLingua.Name = "tlbDesLingua"
        Me.tlbDesLingua.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 17
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'fmLista
        '
        Me.fmLista.AllowDrop = True
        Me.fmLista.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLista.Appearance.Options.UseBackColor = True
        Me.fmLista.Controls.Add(Me.grLista)
        Me.fmLista.Controls.Add(Me.pnListaFind)
        Me.fmLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLista.Dock = System.Windows.Forms.DockStyle.Left
        Me.fmLista.Location = New System.Drawing.Point(0, 35)
        Me.fmLista.Name = "fmLista"
        Me.fmLista.Size = New System.Drawing.Size(248, 476)
        Me.fmLista.TabIndex = 621
        Me.fmLista.Text = "LISTA SCHEMI"
        Me.fmLista.Tile = False
        Me.fmLista.TileIndex = -1
        '
        'grLista
        '
        Me.grLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLista.Location = New System.Drawing.Point(2, 41)
        Me.grLista.MainView = Me.grvLista
        Me.grLista.Name = "grLista"
        Me.grLista.Size = New System.Drawing.Size(244, 433)
        Me.grLista.TabIndex = 0
        Me.grLista.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLista})
        '
        'grvLista
        '
        Me.grvLista.ActiveFilterEnabled = False
        Me.grvLista.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codschema, Me.tb_desschema})
        Me.grvLista.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvLista.Enabled = False
        Me.grvLista.GridControl = Me.grLista
        Me.grvLista.MinRowHeight = 24
        Me.grvLista.Name = "grvLista"
        Me.grvLista.NTSPictureChecked = ""
        Me.grvLista.NTSPictureUnchecked = ""
        Me.grvLista.OptionsBehavior.Editable = False
        Me.grvLista.OptionsCustomization.AllowRowSizing = True
        Me.grvLista.OptionsFilter.AllowFilterEditor = False
        Me.grvLista.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLista.OptionsNavigation.UseTabKey = False
        Me.grvLista.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLista.OptionsView.ColumnAutoWidth = False
        Me.grvLista.OptionsView.EnableAppearanceEvenRow = True
        Me.grvLista.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLista.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        Me.grvLista.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLista.OptionsView.ShowGroupPanel = False
        Me.grvLista.RowHeight = 24
        '
        'tb_codschema
        '
        Me.tb_codschema.AppearanceCell.Options.UseBackColor = True
        Me.tb_codschema.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codschema.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codschema.Caption = "Codice"
        Me.tb_codschema.Enabled = True
        Me.tb_codschema.FieldName = "tb_codschema"
        Me.tb_codschema.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codschema.Name = "tb_codschema"
        Me.tb_codschema.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codschema.OptionsFilter.AllowFilter = False
        Me.tb_codschema.Visible = True
        Me.tb_codschema.VisibleIndex = 0
        '
        'tb_desschema
        '
        Me.tb_desschema.AppearanceCell.Options.UseBackColor = True
        Me.tb_desschema.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desschema.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_desschema.Caption = "Descrizione"
        Me.tb_desschema.Enabled = True
        Me.tb_desschema.FieldName = "tb_desschema"
        Me.tb_desschema.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desschema.Name = "tb_desschema"
        Me.tb_desschema.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desschema.OptionsFilter.AllowFilter = False
        Me.tb_desschema.Visible = True
        Me.tb_desschema.VisibleIndex = 1
        '
        'pnListaFind
        '
        Me.pnListaFind.AllowDrop = True
        Me.pnListaFind.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnListaFind.Controls.Add(Me.edLista)
        Me.pnListaFind.Controls.Add(Me.lbListaFind)
        Me.pnListaFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnListaFind.FreeLayout = False
        Me.pnListaFind.Location = New System.Drawing.Point(2, 21)
        Me.pnListaFind.Manager = Nothing
        Me.pnListaFind.Name = "pnListaFind"
        Me.pnListaFind.NTSAutoScroll = False
        Me.pnListaFind.Size = New System.Drawing.Size(244, 20)
        Me.pnListaFind.TabIndex = 1
        '
        'edLista
        '
        Me.edLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edLista.EditValue = ""
        Me.edLista.Location = New System.Drawing.Point(44, 0)
        Me.edLista.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edLista.Name = "edLista"
        Me.edLista.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edLista.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edLista.Properties.Appearance.Options.UseBackColor = True
        Me.edLista.Properties.Appearance.Options.UseForeColor = True
        Me.edLista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLista.Properties.AutoHeight = False
        Me.edLista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLista.Properties.MaxLength = 65536
        Me.edLista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLista.Size = New System.Drawing.Size(200, 20)
        Me.edLista.TabIndex = 0
        '
        'lbListaFind
        '
        Me.lbListaFind.BackColor = System.Drawing.Color.Transparent
        Me.lbListaFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbListaFind.Location = New System.Drawing.Point(0, 0)
        Me.lbListaFind.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbListaFind.Name = "lbListaFind"
        Me.lbListaFind.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbListaFind.Size = New System.Drawing.Size(44, 20)
        Me.lbListaFind.TabIndex = 1
        Me.lbListaFind.Text = "Cerca"
        Me.lbListaFind.Tooltip = ""
        Me.lbListaFind.UseMnemonic = False
        '
        'spSplitter
        '
        Me.spSplitter.Location = New System.Drawing.Point(248, 35)
        Me.spSplitter.Name = "spSplitter"
        Me.spSplitter.Size = New System.Drawing.Size(5, 476)
        Me.spSplitter.TabIndex = 619
        Me.spSplitter.TabStop = False
        '
        'flSchema
        '
        Me.flSchema.AllowDrop = True
        Me.flSchema.AutoScroll = True
        Me.flSchema.Controls.Add(Me.NtsGroupBox1)
        Me.flSchema.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flSchema.Location = New System.Drawing.Point(253, 35)
        Me.flSchema.Name = "flSchema"
        Me.flSchema.Size = New System.Drawing.Size(431, 476)
        Me.flSchema.TabIndex = 620
        '
        'NtsGroupBox1
        '
        Me.NtsGroupBox1.AllowDrop = True
        Me.NtsGroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox1.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox1.Controls.Add(Me.NtsGroupBox2)
        Me.NtsGroupBox1.Controls.Add(Me.NtsPanel1)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_contabilizzazione_automatica)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_aliquota_iva)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_periodo_di_competenza)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel2)
        Me.NtsGroupBox1.Controls.Add(Me.cbTb_numeroXml)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel5)
        Me.NtsGroupBox1.Controls.Add(Me.edTb_note)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_ultagg)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel7)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_operat)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel9)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel10)
        Me.NtsGroupBox1.Controls.Add(Me.edTb_codschema)
        Me.NtsGroupBox1.Controls.Add(Me.edtb_codicecommessa)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel11)
        Me.NtsGroupBox1.Controls.Add(Me.edTb_desschema)
        Me.NtsGroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.NtsGroupBox1.Name = "NtsGroupBox1"
        Me.NtsGroupBox1.Size = New System.Drawing.Size(429, 452)
        Me.NtsGroupBox1.TabIndex = 0
        Me.NtsGroupBox1.Text = "DATI PRINCIPALI"
        Me.NtsGroupBox1.Tile = False
        Me.NtsGroupBox1.TileIndex = -1
        '
        'NtsGroupBox2
        '
        Me.NtsGroupBox2.AllowDrop = True
        Me.NtsGroupBox2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox2.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel1)
        Me.NtsGroupBox2.Controls.Add(Me.edtb_articolo_codice_tipo)
        Me.NtsGroupBox2.Controls.Add(Me.optartbarcode)
        Me.NtsGroupBox2.Controls.Add(Me.optcodartfornitore)
        Me.NtsGroupBox2.Controls.Add(Me.optcodarrnostro)
        Me.NtsGroupBox2.Controls.Add(Me.optdaticodartnostro)
        Me.NtsGroupBox2.Controls.Add(Me.optdaticodartbarcode)
        Me.NtsGroupBox2.Controls.Add(Me.optdaticodartfornitore)
        Me.NtsGroupBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox2.Location = New System.Drawing.Point(4, 260)
        Me.NtsGroupBox2.Name = "NtsGroupBox2"
        Me.NtsGroupBox2.ShowCaption = False
        Me.NtsGroupBox2.Size = New System.Drawing.Size(400, 172)
        Me.NtsGroupBox2.TabIndex = 8
        Me.NtsGroupBox2.Text = "NTSGROUPBOX2"
        Me.NtsGroupBox2.Tile = False
        Me.NtsGroupBox2.TileIndex = -1
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 3)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = NTSLabel.NTSBorderStyle.Bold
        Me.NtsLabel1.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel1.TabIndex = 0
        Me.NtsLabel1.Text = "Articolo Tipo"
        Me.NtsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'edtb_articolo_codice_tipo
        '
        Me.edtb_articolo_codice_tipo.Location = New System.Drawing.Point(168, 3)
        Me.edtb_articolo_codice_tipo.Name = "edtb_articolo_codice_tipo"
        Me.edtb_articolo_codice_tipo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edtb_articolo_codice_tipo.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_articolo_codice_tipo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_articolo_codice_tipo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_articolo_codice_tipo.Properties.AutoHeight = False
        Me.edtb_articolo_codice_tipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_articolo_codice_tipo.Properties.MaxLength = 65536
        Me.edtb_articolo_codice_tipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_articolo_codice_tipo.Size = New System.Drawing.Size(224, 20)
        Me.edtb_articolo_codice_tipo.TabIndex = 1
        '
        'optartbarcode
        '
        Me.optartbarcode.Location = New System.Drawing.Point(4, 51)
        Me.optartbarcode.Name = "optartbarcode"
        Me.optartbarcode.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optartbarcode.NTSPictureChecked = ""
        Me.optartbarcode.NTSPictureUnchecked = ""
        Me.optartbarcode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optartbarcode.Properties.Appearance.Options.UseBackColor = True
        Me.optartbarcode.Properties.Appearance.Options.UseTextOptions = True
        Me.optartbarcode.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optartbarcode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optartbarcode.Properties.AutoHeight = False
        Me.optartbarcode.Properties.Caption = "Controlla articolo barcode"
        Me.optartbarcode.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optartbarcode.Properties.PictureChecked = CType(resources.GetObject("optartbarcode.Properties.PictureChecked"), System.Drawing.Image)
        Me.optartbarcode.Properties.PictureUnchecked = CType(resources.GetObject("optartbarcode.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optartbarcode.Size = New System.Drawing.Size(176, 20)
        Me.optartbarcode.TabIndex = 7
        '
        'optcodartfornitore
        '
        Me.optcodartfornitore.Location = New System.Drawing.Point(4, 75)
        Me.optcodartfornitore.Name = "optcodartfornitore"
        Me.optcodartfornitore.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optcodartfornitore.NTSPictureChecked = ""
        Me.optcodartfornitore.NTSPictureUnchecked = ""
        Me.optcodartfornitore.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optcodartfornitore.Properties.Appearance.Options.UseBackColor = True
        Me.optcodartfornitore.Properties.Appearance.Options.UseTextOptions = True
        Me.optcodartfornitore.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optcodartfornitore.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optcodartfornitore.Properties.AutoHeight = False
        Me.optcodartfornitore.Properties.Caption = "Controlla articolo fornitore"
        Me.optcodartfornitore.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optcodartfornitore.Properties.PictureChecked = CType(resources.GetObject("optcodartfornitore.Properties.PictureChecked"), System.Drawing.Image)
        Me.optcodartfornitore.Properties.PictureUnchecked = CType(resources.GetObject("optcodartfornitore.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optcodartfornitore.Size = New System.Drawing.Size(180, 20)
        Me.optcodartfornitore.TabIndex = 6
        '
        'optcodarrnostro
        '
        Me.optcodarrnostro.Location = New System.Drawing.Point(4, 99)
        Me.optcodarrnostro.Name = "optcodarrnostro"
        Me.optcodarrnostro.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optcodarrnostro.NTSPictureChecked = ""
        Me.optcodarrnostro.NTSPictureUnchecked = ""
        Me.optcodarrnostro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optcodarrnostro.Properties.Appearance.Options.UseBackColor = True
        Me.optcodarrnostro.Properties.Appearance.Options.UseTextOptions = True
        Me.optcodarrnostro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optcodarrnostro.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optcodarrnostro.Properties.AutoHeight = False
        Me.optcodarrnostro.Properties.Caption = "Controlla articolo nostro"
        Me.optcodarrnostro.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optcodarrnostro.Properties.PictureChecked = CType(resources.GetObject("optcodarrnostro.Properties.PictureChecked"), System.Drawing.Image)
        Me.optcodarrnostro.Properties.PictureUnchecked = CType(resources.GetObject("optcodarrnostro.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optcodarrnostro.Size = New System.Drawing.Size(168, 20)
        Me.optcodarrnostro.TabIndex = 5
        '
        'optdaticodartnostro
        '
        Me.optdaticodartnostro.Location = New System.Drawing.Point(188, 99)
        Me.optdaticodartnostro.Name = "optdaticodartnostro"
        Me.optdaticodartnostro.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optdaticodartnostro.NTSPictureChecked = ""
        Me.optdaticodartnostro.NTSPictureUnchecked = ""
        Me.optdaticodartnostro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optdaticodartnostro.Properties.Appearance.Options.UseBackColor = True
        Me.optdaticodartnostro.Properties.Appearance.Options.UseTextOptions = True
        Me.optdaticodartnostro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optdaticodartnostro.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optdaticodartnostro.Properties.AutoHeight = False
        Me.optdaticodartnostro.Properties.Caption = "Controlla altri dati articolo nostro"
        Me.optdaticodartnostro.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optdaticodartnostro.Properties.PictureChecked = CType(resources.GetObject("optdaticodartnostro.Properties.PictureChecked"), System.Drawing.Image)
        Me.optdaticodartnostro.Properties.PictureUnchecked = CType(resources.GetObject("optdaticodartnostro.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optdaticodartnostro.Size = New System.Drawing.Size(212, 20)
        Me.optdaticodartnostro.TabIndex = 2
        '
        'optdaticodartbarcode
        '
        Me.optdaticodartbarcode.Location = New System.Drawing.Point(188, 51)
        Me.optdaticodartbarcode.Name = "optdaticodartbarcode"
        Me.optdaticodartbarcode.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optdaticodartbarcode.NTSPictureChecked = ""
        Me.optdaticodartbarcode.NTSPictureUnchecked = ""
        Me.optdaticodartbarcode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optdaticodartbarcode.Properties.Appearance.Options.UseBackColor = True
        Me.optdaticodartbarcode.Properties.Appearance.Options.UseTextOptions = True
        Me.optdaticodartbarcode.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optdaticodartbarcode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optdaticodartbarcode.Properties.AutoHeight = False
        Me.optdaticodartbarcode.Properties.Caption = "Controlla altri dati articolo barcode"
        Me.optdaticodartbarcode.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optdaticodartbarcode.Properties.PictureChecked = CType(resources.GetObject("optdaticodartbarcode.Properties.PictureChecked"), System.Drawing.Image)
        Me.optdaticodartbarcode.Properties.PictureUnchecked = CType(resources.GetObject("optdaticodartbarcode.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optdaticodartbarcode.Size = New System.Drawing.Size(224, 20)
        Me.optdaticodartbarcode.TabIndex = 4
        '
        'optdaticodartfornitore
        '
        Me.optdaticodartfornitore.Location = New System.Drawing.Point(188, 75)
        Me.optdaticodartfornitore.Name = "optdaticodartfornitore"
        Me.optdaticodartfornitore.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optdaticodartfornitore.NTSPictureChecked = ""
        Me.optdaticodartfornitore.NTSPictureUnchecked = ""
        Me.optdaticodartfornitore.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optdaticodartfornitore.Properties.Appearance.Options.UseBackColor = True
        Me.optdaticodartfornitore.Properties.Appearance.Options.UseTextOptions = True
        Me.optdaticodartfornitore.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optdaticodartfornitore.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optdaticodartfornitore.Properties.AutoHeight = False
        Me.optdaticodartfornitore.Properties.Caption = "Controlla altri dati  articolo fornitore"
        Me.optdaticodartfornitore.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optdaticodartfornitore.Properties.PictureChecked = CType(resources.GetObject("optdaticodartfornitore.Properties.PictureChecked"), System.Drawing.Image)
        Me.optdaticodartfornitore.Properties.PictureUnchecked = CType(resources.GetObject("optdaticodartfornitore.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optdaticodartfornitore.Size = New System.Drawing.Size(228, 20)
        Me.optdaticodartfornitore.TabIndex = 3
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.optFiltroprezzocalcolato)
        Me.NtsPanel1.Controls.Add(Me.optprezzounitario)
        Me.NtsPanel1.FreeLayout = False
        Me.NtsPanel1.Location = New System.Drawing.Point(4, 220)
        Me.NtsPanel1.Manager = Nothing
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSAutoScroll = False
        Me.NtsPanel1.Size = New System.Drawing.Size(396, 32)
        Me.NtsPanel1.TabIndex = 1
        '
        'optFiltroprezzocalcolato
        '
        Me.optFiltroprezzocalcolato.Location = New System.Drawing.Point(188, 3)
        Me.optFiltroprezzocalcolato.Name = "optFiltroprezzocalcolato"
        Me.optFiltroprezzocalcolato.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optFiltroprezzocalcolato.NTSPictureChecked = ""
        Me.optFiltroprezzocalcolato.NTSPictureUnchecked = ""
        Me.optFiltroprezzocalcolato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optFiltroprezzocalcolato.Properties.Appearance.Options.UseBackColor = True
        Me.optFiltroprezzocalcolato.Properties.Appearance.Options.UseTextOptions = True
        Me.optFiltroprezzocalcolato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optFiltroprezzocalcolato.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optFiltroprezzocalcolato.Properties.AutoHeight = False
        Me.optFiltroprezzocalcolato.Properties.Caption = "Controlla prezzo calcolato"
        Me.optFiltroprezzocalcolato.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optFiltroprezzocalcolato.Properties.PictureChecked = CType(resources.GetObject("optFiltroprezzocalcolato.Properties.PictureChecked"), System.Drawing.Image)
        Me.optFiltroprezzocalcolato.Properties.PictureUnchecked = CType(resources.GetObject("optFiltroprezzocalcolato.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optFiltroprezzocalcolato.Size = New System.Drawing.Size(176, 20)
        Me.optFiltroprezzocalcolato.TabIndex = 0
        '
        'optprezzounitario
        '
        Me.optprezzounitario.Location = New System.Drawing.Point(4, 3)
        Me.optprezzounitario.Name = "optprezzounitario"
        Me.optprezzounitario.NTSBordeStyle = NTSRadioButton.NTSBorderStyle.Default
        Me.optprezzounitario.NTSPictureChecked = ""
        Me.optprezzounitario.NTSPictureUnchecked = ""
        Me.optprezzounitario.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optprezzounitario.Properties.Appearance.Options.UseBackColor = True
        Me.optprezzounitario.Properties.Appearance.Options.UseTextOptions = True
        Me.optprezzounitario.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.optprezzounitario.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.optprezzounitario.Properties.AutoHeight = False
        Me.optprezzounitario.Properties.Caption = "Controlla  prezzo unitario"
        Me.optprezzounitario.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.optprezzounitario.Properties.PictureChecked = CType(resources.GetObject("optprezzounitario.Properties.PictureChecked"), System.Drawing.Image)
        Me.optprezzounitario.Properties.PictureUnchecked = CType(resources.GetObject("optprezzounitario.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.optprezzounitario.Size = New System.Drawing.Size(172, 20)
        Me.optprezzounitario.TabIndex = 1
        '
        'edtb_contabilizzazione_automatica
        '
        Me.edtb_contabilizzazione_automatica.Location = New System.Drawing.Point(192, 120)
        Me.edtb_contabilizzazione_automatica.Name = "edtb_contabilizzazione_automatica"
        Me.edtb_contabilizzazione_automatica.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.edtb_contabilizzazione_automatica.NTSPictureChecked = ""
        Me.edtb_contabilizzazione_automatica.NTSPictureUnchecked = ""
        Me.edtb_contabilizzazione_automatica.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edtb_contabilizzazione_automatica.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_contabilizzazione_automatica.Properties.AutoHeight = False
        Me.edtb_contabilizzazione_automatica.Properties.Caption = "Contabilizzazione automatica"
        Me.edtb_contabilizzazione_automatica.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edtb_contabilizzazione_automatica.Properties.PictureChecked = CType(resources.GetObject("edtb_contabilizzazione_automatica.Properties.PictureChecked"), System.Drawing.Image)
        Me.edtb_contabilizzazione_automatica.Properties.PictureUnchecked = CType(resources.GetObject("edtb_contabilizzazione_automatica.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edtb_contabilizzazione_automatica.Size = New System.Drawing.Size(212, 20)
        Me.edtb_contabilizzazione_automatica.TabIndex = 2
        Me.edtb_contabilizzazione_automatica.Visible = False
        '
        'edtb_aliquota_iva
        '
        Me.edtb_aliquota_iva.Location = New System.Drawing.Point(192, 192)
        Me.edtb_aliquota_iva.Name = "edtb_aliquota_iva"
        Me.edtb_aliquota_iva.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.edtb_aliquota_iva.NTSPictureChecked = ""
        Me.edtb_aliquota_iva.NTSPictureUnchecked = ""
        Me.edtb_aliquota_iva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edtb_aliquota_iva.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_aliquota_iva.Properties.AutoHeight = False
        Me.edtb_aliquota_iva.Properties.Caption = "Controlla aliquota iva"
        Me.edtb_aliquota_iva.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edtb_aliquota_iva.Properties.PictureChecked = CType(resources.GetObject("edtb_aliquota_iva.Properties.PictureChecked"), System.Drawing.Image)
        Me.edtb_aliquota_iva.Properties.PictureUnchecked = CType(resources.GetObject("edtb_aliquota_iva.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edtb_aliquota_iva.Size = New System.Drawing.Size(212, 20)
        Me.edtb_aliquota_iva.TabIndex = 3
        '
        'edtb_periodo_di_competenza
        '
        Me.edtb_periodo_di_competenza.Location = New System.Drawing.Point(4, 192)
        Me.edtb_periodo_di_competenza.Name = "edtb_periodo_di_competenza"
        Me.edtb_periodo_di_competenza.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.edtb_periodo_di_competenza.NTSPictureChecked = ""
        Me.edtb_periodo_di_competenza.NTSPictureUnchecked = ""
        Me.edtb_periodo_di_competenza.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edtb_periodo_di_competenza.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_periodo_di_competenza.Properties.AutoHeight = False
        Me.edtb_periodo_di_competenza.Properties.Caption = "Controlla periodo di competenza"
        Me.edtb_periodo_di_competenza.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edtb_periodo_di_competenza.Properties.PictureChecked = CType(resources.GetObject("edtb_periodo_di_competenza.Properties.PictureChecked"), System.Drawing.Image)
        Me.edtb_periodo_di_competenza.Properties.PictureUnchecked = CType(resources.GetObject("edtb_periodo_di_competenza.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edtb_periodo_di_competenza.Size = New System.Drawing.Size(212, 20)
        Me.edtb_periodo_di_competenza.TabIndex = 4
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 144)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Bold
        Me.NtsLabel2.Size = New System.Drawing.Size(96, 20)
        Me.NtsLabel2.TabIndex = 5
        Me.NtsLabel2.Text = "Num ordine"
        Me.NtsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'cbTb_numeroXml
        '
        Me.cbTb_numeroXml.DataSource = Nothing
        Me.cbTb_numeroXml.DisplayMember = ""
        Me.cbTb_numeroXml.Location = New System.Drawing.Point(116, 144)
        Me.cbTb_numeroXml.Name = "cbTb_numeroXml"
        Me.cbTb_numeroXml.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_numeroXml.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_numeroXml.Properties.AutoHeight = False
        Me.cbTb_numeroXml.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_numeroXml.Properties.DropDownRows = 30
        Me.cbTb_numeroXml.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTb_numeroXml.SelectedValue = ""
        Me.cbTb_numeroXml.Size = New System.Drawing.Size(288, 20)
        Me.cbTb_numeroXml.TabIndex = 6
        Me.cbTb_numeroXml.ValueMember = ""
        '
        'NtsLabel5
        '
        Me.NtsLabel5.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel5.Location = New System.Drawing.Point(4, 72)
        Me.NtsLabel5.Name = "NtsLabel5"
        Me.NtsLabel5.NTSBordeStyle = NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel5.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel5.TabIndex = 9
        Me.NtsLabel5.Text = "Nota Modello"
        Me.NtsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel5.Tooltip = ""
        Me.NtsLabel5.UseMnemonic = False
        '
        'edTb_note
        '
        Me.edTb_note.Location = New System.Drawing.Point(116, 72)
        Me.edTb_note.Name = "edTb_note"
        Me.edTb_note.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_note.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_note.Properties.AutoHeight = False
        Me.edTb_note.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_note.Properties.MaxLength = 65536
        Me.edTb_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_note.Size = New System.Drawing.Size(288, 20)
        Me.edTb_note.TabIndex = 10
        '
        'edtb_ultagg
        '
        Me.edtb_ultagg.Enabled = False
        Me.edtb_ultagg.Location = New System.Drawing.Point(116, 96)
        Me.edtb_ultagg.Name = "edtb_ultagg"
        Me.edtb_ultagg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_ultagg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_ultagg.Properties.AutoHeight = False
        Me.edtb_ultagg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_ultagg.Properties.MaxLength = 65536
        Me.edtb_ultagg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_ultagg.Size = New System.Drawing.Size(96, 20)
        Me.edtb_ultagg.TabIndex = 11
        '
        'NtsLabel7
        '
        Me.NtsLabel7.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel7.Location = New System.Drawing.Point(216, 96)
        Me.NtsLabel7.Name = "NtsLabel7"
        Me.NtsLabel7.NTSBordeStyle = NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel7.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel7.TabIndex = 12
        Me.NtsLabel7.Text = "Operatore"
        Me.NtsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel7.Tooltip = ""
        Me.NtsLabel7.UseMnemonic = False
        '
        'edtb_operat
        '
        Me.edtb_operat.Enabled = False
        Me.edtb_operat.Location = New System.Drawing.Point(308, 96)
        Me.edtb_operat.Name = "edtb_operat"
        Me.edtb_operat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_operat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_operat.Properties.AutoHeight = False
        Me.edtb_operat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_operat.Properties.MaxLength = 65536
        Me.edtb_operat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_operat.Size = New System.Drawing.Size(96, 20)
        Me.edtb_operat.TabIndex = 13
        '
        'NtsLabel9
        '
        Me.NtsLabel9.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel9.Location = New System.Drawing.Point(4, 96)
        Me.NtsLabel9.Name = "NtsLabel9"
        Me.NtsLabel9.NTSBordeStyle = NTSLabel.NTSBorderStyle.Default
        Me.NtsLabel9.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel9.TabIndex = 14
        Me.NtsLabel9.Text = "Ultima Modifica"
        Me.NtsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel9.Tooltip = ""
        Me.NtsLabel9.UseMnemonic = False
        '
        'NtsLabel10
        '
        Me.NtsLabel10.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel10.Location = New System.Drawing.Point(4, 24)
        Me.NtsLabel10.Name = "NtsLabel10"
        Me.NtsLabel10.NTSBordeStyle = NTSLabel.NTSBorderStyle.Bold
        Me.NtsLabel10.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel10.TabIndex = 15
        Me.NtsLabel10.Text = "Codice schema"
        Me.NtsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel10.Tooltip = ""
        Me.NtsLabel10.UseMnemonic = False
        '
        'edTb_codschema
        '
        Me.edTb_codschema.AllowDrop = True
        Me.edTb_codschema.Location = New System.Drawing.Point(116, 24)
        Me.edTb_codschema.Name = "edTb_codschema"
        Me.edTb_codschema.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codschema.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codschema.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codschema.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codschema.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codschema.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codschema.Properties.AutoHeight = False
        Me.edTb_codschema.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codschema.Properties.MaxLength = 65536
        Me.edTb_codschema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codschema.Size = New System.Drawing.Size(96, 20)
        Me.edTb_codschema.TabIndex = 16
        '
        'edtb_codicecommessa
        '
        Me.edtb_codicecommessa.Location = New System.Drawing.Point(4, 120)
        Me.edtb_codicecommessa.Name = "edtb_codicecommessa"
        Me.edtb_codicecommessa.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.edtb_codicecommessa.NTSPictureChecked = ""
        Me.edtb_codicecommessa.NTSPictureUnchecked = ""
        Me.edtb_codicecommessa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edtb_codicecommessa.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_codicecommessa.Properties.AutoHeight = False
        Me.edtb_codicecommessa.Properties.Caption = "Controlla commessa "
        Me.edtb_codicecommessa.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edtb_codicecommessa.Properties.PictureChecked = CType(resources.GetObject("edtb_codicecommessa.Properties.PictureChecked"), System.Drawing.Image)
        Me.edtb_codicecommessa.Properties.PictureUnchecked = CType(resources.GetObject("edtb_codicecommessa.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edtb_codicecommessa.Size = New System.Drawing.Size(200, 20)
        Me.edtb_codicecommessa.TabIndex = 17
        '
        'NtsLabel11
        '
        Me.NtsLabel11.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel11.Location = New System.Drawing.Point(4, 48)
        Me.NtsLabel11.Name = "NtsLabel11"
        Me.NtsLabel11.NTSBordeStyle = NTSLabel.NTSBorderStyle.Bold
        Me.NtsLabel11.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel11.TabIndex = 18
        Me.NtsLabel11.Text = "Descrizione"
        Me.NtsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel11.Tooltip = ""
        Me.NtsLabel11.UseMnemonic = False
        '
        'edTb_desschema
        '
        Me.edTb_desschema.Location = New System.Drawing.Point(116, 48)
        Me.edTb_desschema.Name = "edTb_desschema"
        Me.edTb_desschema.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_desschema.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desschema.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desschema.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desschema.Properties.AutoHeight = False
        Me.edTb_desschema.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desschema.Properties.MaxLength = 65536
        Me.edTb_desschema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desschema.Size = New System.Drawing.Size(288, 20)
        Me.edTb_desschema.TabIndex = 19
        '
        'ckTb_ultcos
        '
        Me.ckTb_ultcos.Location = New System.Drawing.Point(4, 192)
        Me.ckTb_ultcos.Name = "ckTb_ultcos"
        Me.ckTb_ultcos.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.ckTb_ultcos.NTSPictureChecked = ""
        Me.ckTb_ultcos.NTSPictureUnchecked = ""
        Me.ckTb_ultcos.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTb_ultcos.Properties.Appearance.Options.UseBackColor = True
        Me.ckTb_ultcos.Properties.AutoHeight = False
        Me.ckTb_ultcos.Properties.Caption = "Filtro prezzo unitario"
        Me.ckTb_ultcos.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckTb_ultcos.Properties.PictureChecked = CType(resources.GetObject("ckTb_ultcos.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckTb_ultcos.Properties.PictureUnchecked = CType(resources.GetObject("ckTb_ultcos.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckTb_ultcos.Size = New System.Drawing.Size(212, 20)
        Me.ckTb_ultcos.TabIndex = 0
        '
        'ckTb_dtulcar
        '
        Me.ckTb_dtulcar.Location = New System.Drawing.Point(4, 120)
        Me.ckTb_dtulcar.Name = "ckTb_dtulcar"
        Me.ckTb_dtulcar.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.ckTb_dtulcar.NTSPictureChecked = ""
        Me.ckTb_dtulcar.NTSPictureUnchecked = ""
        Me.ckTb_dtulcar.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTb_dtulcar.Properties.Appearance.Options.UseBackColor = True
        Me.ckTb_dtulcar.Properties.AutoHeight = False
        Me.ckTb_dtulcar.Properties.Caption = "Filtro cod commessa "
        Me.ckTb_dtulcar.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckTb_dtulcar.Properties.PictureChecked = CType(resources.GetObject("ckTb_dtulcar.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckTb_dtulcar.Properties.PictureUnchecked = CType(resources.GetObject("ckTb_dtulcar.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckTb_dtulcar.Size = New System.Drawing.Size(212, 20)
        Me.ckTb_dtulcar.TabIndex = 0
        '
        'NtsCheckBox1
        '
        Me.NtsCheckBox1.Location = New System.Drawing.Point(192, 192)
        Me.NtsCheckBox1.Name = "NtsCheckBox1"
        Me.NtsCheckBox1.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.NtsCheckBox1.NTSPictureChecked = ""
        Me.NtsCheckBox1.NTSPictureUnchecked = ""
        Me.NtsCheckBox1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsCheckBox1.Properties.Appearance.Options.UseBackColor = True
        Me.NtsCheckBox1.Properties.AutoHeight = False
        Me.NtsCheckBox1.Properties.Caption = "Filtro prezzo calcolato"
        Me.NtsCheckBox1.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.NtsCheckBox1.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureChecked"), System.Drawing.Image)
        Me.NtsCheckBox1.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox1.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.NtsCheckBox1.Size = New System.Drawing.Size(212, 20)
        Me.NtsCheckBox1.TabIndex = 0
        '
        'NtsCheckBox2
        '
        Me.NtsCheckBox2.Location = New System.Drawing.Point(4, 216)
        Me.NtsCheckBox2.Name = "NtsCheckBox2"
        Me.NtsCheckBox2.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.NtsCheckBox2.NTSPictureChecked = ""
        Me.NtsCheckBox2.NTSPictureUnchecked = ""
        Me.NtsCheckBox2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsCheckBox2.Properties.Appearance.Options.UseBackColor = True
        Me.NtsCheckBox2.Properties.AutoHeight = False
        Me.NtsCheckBox2.Properties.Caption = "Filtro periodo di competenza"
        Me.NtsCheckBox2.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.NtsCheckBox2.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox2.Properties.PictureChecked"), System.Drawing.Image)
        Me.NtsCheckBox2.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox2.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.NtsCheckBox2.Size = New System.Drawing.Size(212, 20)
        Me.NtsCheckBox2.TabIndex = 0
        '
        'NtsCheckBox3
        '
        Me.NtsCheckBox3.Location = New System.Drawing.Point(192, 216)
        Me.NtsCheckBox3.Name = "NtsCheckBox3"
        Me.NtsCheckBox3.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.Default
        Me.NtsCheckBox3.NTSPictureChecked = ""
        Me.NtsCheckBox3.NTSPictureUnchecked = ""
        Me.NtsCheckBox3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsCheckBox3.Properties.Appearance.Options.UseBackColor = True
        Me.NtsCheckBox3.Properties.AutoHeight = False
        Me.NtsCheckBox3.Properties.Caption = "Filtro aliquota iva"
        Me.NtsCheckBox3.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.NtsCheckBox3.Properties.PictureChecked = CType(resources.GetObject("NtsCheckBox3.Properties.PictureChecked"), System.Drawing.Image)
        Me.NtsCheckBox3.Properties.PictureUnchecked = CType(resources.GetObject("NtsCheckBox3.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.NtsCheckBox3.Size = New System.Drawing.Size(212, 20)
        Me.NtsCheckBox3.TabIndex = 0
        '
        'FRMQQSCHE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.flSchema)
        Me.Controls.Add(Me.spSplitter)
        Me.Controls.Add(Me.fmLista)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMQQSCHE"
        Me.Text = "SCHEMI GENERAZIONE FATT IMMEDIATE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLista.ResumeLayout(False)
        CType(Me.grLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnListaFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnListaFind.ResumeLayout(False)
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flSchema.ResumeLayout(False)
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox1.ResumeLayout(False)
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox2.ResumeLayout(False)
        CType(Me.edtb_articolo_codice_tipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optartbarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optcodartfornitore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optcodarrnostro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optdaticodartnostro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optdaticodartbarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optdaticodartfornitore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.optFiltroprezzocalcolato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optprezzounitario.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_contabilizzazione_automatica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_aliquota_iva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_periodo_di_competenza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_numeroXml.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_note.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_ultagg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_operat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codschema.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_codicecommessa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desschema.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTb_ultcos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTb_dtulcar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsCheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsCheckBox2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsCheckBox3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
