Partial Class FRMQQMAPX
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents dr_campo As SytaVan.NTSGridColumn
    Public WithEvents NtsSplitter1 As SytaVan.NTSSplitter
    Public WithEvents tlbDuplica As SytaVan.NTSBarButtonItem
    Public WithEvents NtsBarButtonItem1 As SytaVan.NTSBarButtonItem
    Public WithEvents NtsBarButtonItem2 As SytaVan.NTSBarButtonItem
    Public WithEvents NtsBarButtonItem3 As SytaVan.NTSBarButtonItem
    Public WithEvents xx_tipoopz As SytaVan.NTSGridColumn

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public WithEvents grRegola As SytaVan.NTSGrid
    Public WithEvents grvRegola As SytaVan.NTSGridView
    Public WithEvents grParametri As SytaVan.NTSGrid
    Public WithEvents NtsBarMenuItem1 As SytaVan.NTSBarMenuItem
    Public WithEvents grvParametri As SytaVan.NTSGridView
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents pnTestata As SytaVan.NTSPanel
    Public WithEvents fmTestata As SytaVan.NTSGroupBox
    Public WithEvents fmCorpo As SytaVan.NTSGroupBox
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents rg_idregola As SytaVan.NTSGridColumn
    Public WithEvents rg_idsezxml As SytaVan.NTSGridColumn
    Public WithEvents rg_idtipoopz As SytaVan.NTSGridColumn
    Public WithEvents rg_ordineapp As SytaVan.NTSGridColumn
    Public WithEvents rg_dtiniziovalidita As SytaVan.NTSGridColumn
    Public WithEvents rg_dtfinevalidita As SytaVan.NTSGridColumn
    Public WithEvents rg_note As SytaVan.NTSGridColumn
    Public WithEvents rg_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto_desc As SytaVan.NTSGridColumn
    Public WithEvents rg_tipork As SytaVan.NTSGridColumn
    Public WithEvents rg_codtpbf As SytaVan.NTSGridColumn
    Public WithEvents rg_serie As SytaVan.NTSGridColumn
    Public WithEvents dr_idregola As SytaVan.NTSGridColumn
    Public WithEvents dr_riga As SytaVan.NTSGridColumn
    Public WithEvents dr_idtabellabus As SytaVan.NTSGridColumn
    Public WithEvents dr_idsezdett As SytaVan.NTSGridColumn
    Public WithEvents dr_tipovalore As SytaVan.NTSGridColumn
    Public WithEvents dr_valore As SytaVan.NTSGridColumn
    Public WithEvents dr_ordineapp As SytaVan.NTSGridColumn
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQMAPX))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbDuplica = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grRegola = New SytaVan.NTSGrid()
        Me.grvRegola = New SytaVan.NTSGridView()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.rg_idregola = New SytaVan.NTSGridColumn()
        Me.rg_conto = New SytaVan.NTSGridColumn()
        Me.xx_conto_desc = New SytaVan.NTSGridColumn()
        Me.rg_tipork = New SytaVan.NTSGridColumn()
        Me.rg_codtpbf = New SytaVan.NTSGridColumn()
        Me.rg_serie = New SytaVan.NTSGridColumn()
        Me.rg_ordineapp = New SytaVan.NTSGridColumn()
        Me.rg_idsezxml = New SytaVan.NTSGridColumn()
        Me.rg_idtipoopz = New SytaVan.NTSGridColumn()
        Me.xx_tipoopz = New SytaVan.NTSGridColumn()
        Me.rg_dtiniziovalidita = New SytaVan.NTSGridColumn()
        Me.rg_dtfinevalidita = New SytaVan.NTSGridColumn()
        Me.rg_note = New SytaVan.NTSGridColumn()
        Me.fmTestata = New SytaVan.NTSGroupBox()
        Me.fmCorpo = New SytaVan.NTSGroupBox()
        Me.grParametri = New SytaVan.NTSGrid()
        Me.grvParametri = New SytaVan.NTSGridView()
        Me.dr_idregola = New SytaVan.NTSGridColumn()
        Me.dr_riga = New SytaVan.NTSGridColumn()
        Me.dr_idsezdett = New SytaVan.NTSGridColumn()
        Me.dr_tipovalore = New SytaVan.NTSGridColumn()
        Me.dr_idtabellabus = New SytaVan.NTSGridColumn()
        Me.dr_campo = New SytaVan.NTSGridColumn()
        Me.dr_valore = New SytaVan.NTSGridColumn()
        Me.dr_ordineapp = New SytaVan.NTSGridColumn()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.pnTestata = New SytaVan.NTSPanel()
        Me.NtsSplitter1 = New SytaVan.NTSSplitter()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRegola, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRegola, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTestata.SuspendLayout()
        CType(Me.fmCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCorpo.SuspendLayout()
        CType(Me.grParametri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvParametri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestata.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbDuplica})
        Me.NtsBarManager1.MaxItemId = 28
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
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
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica regola"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.GlyphPath = ""
        Me.tlbDuplica.Id = 40
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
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
        'grRegola
        '
        Me.grRegola.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grRegola.EmbeddedNavigator
        '
        Me.grRegola.EmbeddedNavigator.Name = ""
        Me.grRegola.Location = New System.Drawing.Point(2, 20)
        Me.grRegola.MainView = Me.grvRegola
        Me.grRegola.Name = "grRegola"
        Me.grRegola.Size = New System.Drawing.Size(680, 178)
        Me.grRegola.TabIndex = 3
        Me.grRegola.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRegola})
        '
        'grvRegola
        '
        Me.grvRegola.ActiveFilterEnabled = False
        Me.grvRegola.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.rg_idregola, Me.rg_conto, Me.xx_conto_desc, Me.rg_tipork, Me.rg_codtpbf, Me.rg_serie, Me.rg_ordineapp, Me.rg_idsezxml, Me.rg_idtipoopz, Me.xx_tipoopz, Me.rg_dtiniziovalidita, Me.rg_dtfinevalidita, Me.rg_note})
        Me.grvRegola.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRegola.Enabled = True
        Me.grvRegola.GridControl = Me.grRegola
        Me.grvRegola.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRegola.MinRowHeight = 14
        Me.grvRegola.Name = "grvRegola"
        Me.grvRegola.NTSAllowDelete = True
        Me.grvRegola.NTSAllowInsert = True
        Me.grvRegola.NTSAllowUpdate = True
        Me.grvRegola.NTSForceShowGroupPanel = CType(-9, Short)
        Me.grvRegola.NTSMenuContext = Nothing
        Me.grvRegola.OptionsCustomization.AllowRowSizing = True
        Me.grvRegola.OptionsFilter.AllowFilterEditor = False
        Me.grvRegola.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRegola.OptionsNavigation.UseTabKey = False
        Me.grvRegola.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRegola.OptionsView.ColumnAutoWidth = False
        Me.grvRegola.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRegola.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRegola.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRegola.OptionsView.ShowGroupPanel = False
        Me.grvRegola.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "Cod. Ditta"
        Me.codditt.Enabled = False
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowEdit = False
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'rg_idregola
        '
        Me.rg_idregola.AppearanceCell.Options.UseBackColor = True
        Me.rg_idregola.AppearanceCell.Options.UseTextOptions = True
        Me.rg_idregola.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_idregola.Caption = "ID"
        Me.rg_idregola.Enabled = True
        Me.rg_idregola.FieldName = "rg_idregola"
        Me.rg_idregola.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_idregola.Name = "rg_idregola"
        Me.rg_idregola.NTSRepositoryComboBox = Nothing
        Me.rg_idregola.NTSRepositoryItemCheck = Nothing
        Me.rg_idregola.NTSRepositoryItemMemo = Nothing
        Me.rg_idregola.NTSRepositoryItemText = Nothing
        Me.rg_idregola.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_idregola.OptionsFilter.AllowFilter = False
        Me.rg_idregola.Visible = True
        Me.rg_idregola.VisibleIndex = 0
        '
        'rg_conto
        '
        Me.rg_conto.AppearanceCell.Options.UseBackColor = True
        Me.rg_conto.AppearanceCell.Options.UseTextOptions = True
        Me.rg_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_conto.Caption = "Cod. Conto"
        Me.rg_conto.Enabled = True
        Me.rg_conto.FieldName = "rg_conto"
        Me.rg_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_conto.Name = "rg_conto"
        Me.rg_conto.NTSRepositoryComboBox = Nothing
        Me.rg_conto.NTSRepositoryItemCheck = Nothing
        Me.rg_conto.NTSRepositoryItemMemo = Nothing
        Me.rg_conto.NTSRepositoryItemText = Nothing
        Me.rg_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_conto.OptionsFilter.AllowFilter = False
        Me.rg_conto.Visible = True
        Me.rg_conto.VisibleIndex = 1
        '
        'xx_conto_desc
        '
        Me.xx_conto_desc.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto_desc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto_desc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_conto_desc.Caption = "Desc. Conto"
        Me.xx_conto_desc.Enabled = True
        Me.xx_conto_desc.FieldName = "xx_conto_desc"
        Me.xx_conto_desc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto_desc.Name = "xx_conto_desc"
        Me.xx_conto_desc.NTSRepositoryComboBox = Nothing
        Me.xx_conto_desc.NTSRepositoryItemCheck = Nothing
        Me.xx_conto_desc.NTSRepositoryItemMemo = Nothing
        Me.xx_conto_desc.NTSRepositoryItemText = Nothing
        Me.xx_conto_desc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_conto_desc.OptionsFilter.AllowFilter = False
        Me.xx_conto_desc.Visible = True
        Me.xx_conto_desc.VisibleIndex = 2
        '
        'rg_tipork
        '
        Me.rg_tipork.AppearanceCell.Options.UseBackColor = True
        Me.rg_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.rg_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_tipork.Caption = "Tipo doc."
        Me.rg_tipork.Enabled = True
        Me.rg_tipork.FieldName = "rg_tipork"
        Me.rg_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_tipork.Name = "rg_tipork"
        Me.rg_tipork.NTSRepositoryComboBox = Nothing
        Me.rg_tipork.NTSRepositoryItemCheck = Nothing
        Me.rg_tipork.NTSRepositoryItemMemo = Nothing
        Me.rg_tipork.NTSRepositoryItemText = Nothing
        Me.rg_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_tipork.OptionsFilter.AllowFilter = False
        Me.rg_tipork.Visible = True
        Me.rg_tipork.VisibleIndex = 3
        '
        'rg_codtpbf
        '
        Me.rg_codtpbf.AppearanceCell.Options.UseBackColor = True
        Me.rg_codtpbf.AppearanceCell.Options.UseTextOptions = True
        Me.rg_codtpbf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_codtpbf.Caption = "Tipo bolla/fatt."
        Me.rg_codtpbf.Enabled = True
        Me.rg_codtpbf.FieldName = "rg_codtpbf"
        Me.rg_codtpbf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_codtpbf.Name = "rg_codtpbf"
        Me.rg_codtpbf.NTSRepositoryComboBox = Nothing
        Me.rg_codtpbf.NTSRepositoryItemCheck = Nothing
        Me.rg_codtpbf.NTSRepositoryItemMemo = Nothing
        Me.rg_codtpbf.NTSRepositoryItemText = Nothing
        Me.rg_codtpbf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_codtpbf.OptionsFilter.AllowFilter = False
        Me.rg_codtpbf.Visible = True
        Me.rg_codtpbf.VisibleIndex = 4
        '
        'rg_serie
        '
        Me.rg_serie.AppearanceCell.Options.UseBackColor = True
        Me.rg_serie.AppearanceCell.Options.UseTextOptions = True
        Me.rg_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_serie.Caption = "Serie"
        Me.rg_serie.Enabled = True
        Me.rg_serie.FieldName = "rg_serie"
        Me.rg_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_serie.Name = "rg_serie"
        Me.rg_serie.NTSRepositoryComboBox = Nothing
        Me.rg_serie.NTSRepositoryItemCheck = Nothing
        Me.rg_serie.NTSRepositoryItemMemo = Nothing
        Me.rg_serie.NTSRepositoryItemText = Nothing
        Me.rg_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_serie.OptionsFilter.AllowFilter = False
        Me.rg_serie.Visible = True
        Me.rg_serie.VisibleIndex = 5
        '
        'rg_ordineapp
        '
        Me.rg_ordineapp.AppearanceCell.Options.UseBackColor = True
        Me.rg_ordineapp.AppearanceCell.Options.UseTextOptions = True
        Me.rg_ordineapp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_ordineapp.Caption = "Ordine"
        Me.rg_ordineapp.Enabled = True
        Me.rg_ordineapp.FieldName = "rg_ordineapp"
        Me.rg_ordineapp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_ordineapp.Name = "rg_ordineapp"
        Me.rg_ordineapp.NTSRepositoryComboBox = Nothing
        Me.rg_ordineapp.NTSRepositoryItemCheck = Nothing
        Me.rg_ordineapp.NTSRepositoryItemMemo = Nothing
        Me.rg_ordineapp.NTSRepositoryItemText = Nothing
        Me.rg_ordineapp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_ordineapp.OptionsFilter.AllowFilter = False
        Me.rg_ordineapp.Visible = True
        Me.rg_ordineapp.VisibleIndex = 6
        '
        'rg_idsezxml
        '
        Me.rg_idsezxml.AppearanceCell.Options.UseBackColor = True
        Me.rg_idsezxml.AppearanceCell.Options.UseTextOptions = True
        Me.rg_idsezxml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_idsezxml.Caption = "Sezione xml"
        Me.rg_idsezxml.Enabled = True
        Me.rg_idsezxml.FieldName = "rg_idsezxml"
        Me.rg_idsezxml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_idsezxml.Name = "rg_idsezxml"
        Me.rg_idsezxml.NTSRepositoryComboBox = Nothing
        Me.rg_idsezxml.NTSRepositoryItemCheck = Nothing
        Me.rg_idsezxml.NTSRepositoryItemMemo = Nothing
        Me.rg_idsezxml.NTSRepositoryItemText = Nothing
        Me.rg_idsezxml.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_idsezxml.OptionsFilter.AllowFilter = False
        Me.rg_idsezxml.Visible = True
        Me.rg_idsezxml.VisibleIndex = 7
        '
        'rg_idtipoopz
        '
        Me.rg_idtipoopz.AppearanceCell.Options.UseBackColor = True
        Me.rg_idtipoopz.AppearanceCell.Options.UseTextOptions = True
        Me.rg_idtipoopz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_idtipoopz.Caption = "rg_idtipoopz"
        Me.rg_idtipoopz.Enabled = True
        Me.rg_idtipoopz.FieldName = "rg_idtipoopz"
        Me.rg_idtipoopz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_idtipoopz.Name = "rg_idtipoopz"
        Me.rg_idtipoopz.NTSRepositoryComboBox = Nothing
        Me.rg_idtipoopz.NTSRepositoryItemCheck = Nothing
        Me.rg_idtipoopz.NTSRepositoryItemMemo = Nothing
        Me.rg_idtipoopz.NTSRepositoryItemText = Nothing
        Me.rg_idtipoopz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_idtipoopz.OptionsFilter.AllowFilter = False
        '
        'xx_tipoopz
        '
        Me.xx_tipoopz.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipoopz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipoopz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipoopz.Caption = "Operazione"
        Me.xx_tipoopz.Enabled = True
        Me.xx_tipoopz.FieldName = "xx_tipoopz"
        Me.xx_tipoopz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipoopz.Name = "xx_tipoopz"
        Me.xx_tipoopz.NTSRepositoryComboBox = Nothing
        Me.xx_tipoopz.NTSRepositoryItemCheck = Nothing
        Me.xx_tipoopz.NTSRepositoryItemMemo = Nothing
        Me.xx_tipoopz.NTSRepositoryItemText = Nothing
        Me.xx_tipoopz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_tipoopz.OptionsFilter.AllowFilter = False
        Me.xx_tipoopz.Visible = True
        Me.xx_tipoopz.VisibleIndex = 8
        '
        'rg_dtiniziovalidita
        '
        Me.rg_dtiniziovalidita.AppearanceCell.Options.UseBackColor = True
        Me.rg_dtiniziovalidita.AppearanceCell.Options.UseTextOptions = True
        Me.rg_dtiniziovalidita.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_dtiniziovalidita.Caption = "Inizio validità"
        Me.rg_dtiniziovalidita.Enabled = True
        Me.rg_dtiniziovalidita.FieldName = "rg_dtiniziovalidita"
        Me.rg_dtiniziovalidita.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_dtiniziovalidita.Name = "rg_dtiniziovalidita"
        Me.rg_dtiniziovalidita.NTSRepositoryComboBox = Nothing
        Me.rg_dtiniziovalidita.NTSRepositoryItemCheck = Nothing
        Me.rg_dtiniziovalidita.NTSRepositoryItemMemo = Nothing
        Me.rg_dtiniziovalidita.NTSRepositoryItemText = Nothing
        Me.rg_dtiniziovalidita.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_dtiniziovalidita.OptionsFilter.AllowFilter = False
        Me.rg_dtiniziovalidita.Visible = True
        Me.rg_dtiniziovalidita.VisibleIndex = 9
        '
        'rg_dtfinevalidita
        '
        Me.rg_dtfinevalidita.AppearanceCell.Options.UseBackColor = True
        Me.rg_dtfinevalidita.AppearanceCell.Options.UseTextOptions = True
        Me.rg_dtfinevalidita.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_dtfinevalidita.Caption = "Fine validità"
        Me.rg_dtfinevalidita.Enabled = True
        Me.rg_dtfinevalidita.FieldName = "rg_dtfinevalidita"
        Me.rg_dtfinevalidita.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_dtfinevalidita.Name = "rg_dtfinevalidita"
        Me.rg_dtfinevalidita.NTSRepositoryComboBox = Nothing
        Me.rg_dtfinevalidita.NTSRepositoryItemCheck = Nothing
        Me.rg_dtfinevalidita.NTSRepositoryItemMemo = Nothing
        Me.rg_dtfinevalidita.NTSRepositoryItemText = Nothing
        Me.rg_dtfinevalidita.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_dtfinevalidita.OptionsFilter.AllowFilter = False
        Me.rg_dtfinevalidita.Visible = True
        Me.rg_dtfinevalidita.VisibleIndex = 10
        '
        'rg_note
        '
        Me.rg_note.AppearanceCell.Options.UseBackColor = True
        Me.rg_note.AppearanceCell.Options.UseTextOptions = True
        Me.rg_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rg_note.Caption = "Note"
        Me.rg_note.Enabled = True
        Me.rg_note.FieldName = "rg_note"
        Me.rg_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rg_note.Name = "rg_note"
        Me.rg_note.NTSRepositoryComboBox = Nothing
        Me.rg_note.NTSRepositoryItemCheck = Nothing
        Me.rg_note.NTSRepositoryItemMemo = Nothing
        Me.rg_note.NTSRepositoryItemText = Nothing
        Me.rg_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rg_note.OptionsFilter.AllowFilter = False
        Me.rg_note.Visible = True
        Me.rg_note.VisibleIndex = 11
        '
        'fmTestata
        '
        Me.fmTestata.AllowDrop = True
        Me.fmTestata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTestata.Appearance.Options.UseBackColor = True
        Me.fmTestata.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmTestata.AppearanceCaption.Options.UseFont = True
        Me.fmTestata.Controls.Add(Me.grRegola)
        Me.fmTestata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmTestata.Location = New System.Drawing.Point(0, 0)
        Me.fmTestata.Name = "fmTestata"
        Me.fmTestata.Size = New System.Drawing.Size(684, 200)
        Me.fmTestata.TabIndex = 2
        Me.fmTestata.Text = "Regola"
        '
        'fmCorpo
        '
        Me.fmCorpo.AllowDrop = True
        Me.fmCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCorpo.Appearance.Options.UseBackColor = True
        Me.fmCorpo.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmCorpo.AppearanceCaption.Options.UseFont = True
        Me.fmCorpo.Controls.Add(Me.grParametri)
        Me.fmCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmCorpo.Location = New System.Drawing.Point(0, 0)
        Me.fmCorpo.Name = "fmCorpo"
        Me.fmCorpo.Size = New System.Drawing.Size(684, 231)
        Me.fmCorpo.TabIndex = 5
        Me.fmCorpo.Text = "Parametri"
        '
        'grParametri
        '
        Me.grParametri.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grParametri.EmbeddedNavigator
        '
        Me.grParametri.EmbeddedNavigator.Name = ""
        Me.grParametri.Location = New System.Drawing.Point(2, 20)
        Me.grParametri.MainView = Me.grvParametri
        Me.grParametri.Name = "grParametri"
        Me.grParametri.Size = New System.Drawing.Size(680, 209)
        Me.grParametri.TabIndex = 6
        Me.grParametri.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvParametri})
        '
        'grvParametri
        '
        Me.grvParametri.ActiveFilterEnabled = False
        Me.grvParametri.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dr_idregola, Me.dr_riga, Me.dr_idsezdett, Me.dr_tipovalore, Me.dr_idtabellabus, Me.dr_campo, Me.dr_valore, Me.dr_ordineapp})
        Me.grvParametri.Enabled = True
        Me.grvParametri.GridControl = Me.grParametri
        Me.grvParametri.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvParametri.MinRowHeight = 14
        Me.grvParametri.Name = "grvParametri"
        Me.grvParametri.NTSAllowDelete = True
        Me.grvParametri.NTSAllowInsert = True
        Me.grvParametri.NTSAllowUpdate = True
        Me.grvParametri.NTSForceShowGroupPanel = CType(-9, Short)
        Me.grvParametri.NTSMenuContext = Nothing
        Me.grvParametri.OptionsCustomization.AllowRowSizing = True
        Me.grvParametri.OptionsFilter.AllowFilterEditor = False
        Me.grvParametri.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvParametri.OptionsNavigation.UseTabKey = False
        Me.grvParametri.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvParametri.OptionsView.ColumnAutoWidth = False
        Me.grvParametri.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvParametri.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvParametri.OptionsView.ShowGroupPanel = False
        Me.grvParametri.RowHeight = 14
        '
        'dr_idregola
        '
        Me.dr_idregola.AppearanceCell.Options.UseBackColor = True
        Me.dr_idregola.AppearanceCell.Options.UseTextOptions = True
        Me.dr_idregola.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_idregola.Caption = "dr_idregola"
        Me.dr_idregola.Enabled = True
        Me.dr_idregola.FieldName = "dr_idregola"
        Me.dr_idregola.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_idregola.Name = "dr_idregola"
        Me.dr_idregola.NTSRepositoryComboBox = Nothing
        Me.dr_idregola.NTSRepositoryItemCheck = Nothing
        Me.dr_idregola.NTSRepositoryItemMemo = Nothing
        Me.dr_idregola.NTSRepositoryItemText = Nothing
        Me.dr_idregola.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_idregola.OptionsFilter.AllowFilter = False
        '
        'dr_riga
        '
        Me.dr_riga.AppearanceCell.Options.UseBackColor = True
        Me.dr_riga.AppearanceCell.Options.UseTextOptions = True
        Me.dr_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_riga.Caption = "ID"
        Me.dr_riga.Enabled = False
        Me.dr_riga.FieldName = "dr_riga"
        Me.dr_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_riga.Name = "dr_riga"
        Me.dr_riga.NTSRepositoryComboBox = Nothing
        Me.dr_riga.NTSRepositoryItemCheck = Nothing
        Me.dr_riga.NTSRepositoryItemMemo = Nothing
        Me.dr_riga.NTSRepositoryItemText = Nothing
        Me.dr_riga.OptionsColumn.AllowEdit = False
        Me.dr_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_riga.OptionsColumn.ReadOnly = True
        Me.dr_riga.OptionsFilter.AllowFilter = False
        Me.dr_riga.Visible = True
        Me.dr_riga.VisibleIndex = 0
        '
        'dr_idsezdett
        '
        Me.dr_idsezdett.AppearanceCell.Options.UseBackColor = True
        Me.dr_idsezdett.AppearanceCell.Options.UseTextOptions = True
        Me.dr_idsezdett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_idsezdett.Caption = "Sezione xml dettaglio"
        Me.dr_idsezdett.Enabled = True
        Me.dr_idsezdett.FieldName = "dr_idsezdett"
        Me.dr_idsezdett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_idsezdett.Name = "dr_idsezdett"
        Me.dr_idsezdett.NTSRepositoryComboBox = Nothing
        Me.dr_idsezdett.NTSRepositoryItemCheck = Nothing
        Me.dr_idsezdett.NTSRepositoryItemMemo = Nothing
        Me.dr_idsezdett.NTSRepositoryItemText = Nothing
        Me.dr_idsezdett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_idsezdett.OptionsFilter.AllowFilter = False
        Me.dr_idsezdett.Visible = True
        Me.dr_idsezdett.VisibleIndex = 1
        '
        'dr_tipovalore
        '
        Me.dr_tipovalore.AppearanceCell.Options.UseBackColor = True
        Me.dr_tipovalore.AppearanceCell.Options.UseTextOptions = True
        Me.dr_tipovalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_tipovalore.Caption = "Tipo valore"
        Me.dr_tipovalore.Enabled = True
        Me.dr_tipovalore.FieldName = "dr_tipovalore"
        Me.dr_tipovalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_tipovalore.Name = "dr_tipovalore"
        Me.dr_tipovalore.NTSRepositoryComboBox = Nothing
        Me.dr_tipovalore.NTSRepositoryItemCheck = Nothing
        Me.dr_tipovalore.NTSRepositoryItemMemo = Nothing
        Me.dr_tipovalore.NTSRepositoryItemText = Nothing
        Me.dr_tipovalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_tipovalore.OptionsFilter.AllowFilter = False
        Me.dr_tipovalore.Visible = True
        Me.dr_tipovalore.VisibleIndex = 2
        '
        'dr_idtabellabus
        '
        Me.dr_idtabellabus.AppearanceCell.Options.UseBackColor = True
        Me.dr_idtabellabus.AppearanceCell.Options.UseTextOptions = True
        Me.dr_idtabellabus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_idtabellabus.Caption = "Tabella Business"
        Me.dr_idtabellabus.Enabled = True
        Me.dr_idtabellabus.FieldName = "dr_idtabellabus"
        Me.dr_idtabellabus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_idtabellabus.Name = "dr_idtabellabus"
        Me.dr_idtabellabus.NTSRepositoryComboBox = Nothing
        Me.dr_idtabellabus.NTSRepositoryItemCheck = Nothing
        Me.dr_idtabellabus.NTSRepositoryItemMemo = Nothing
        Me.dr_idtabellabus.NTSRepositoryItemText = Nothing
        Me.dr_idtabellabus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_idtabellabus.OptionsFilter.AllowFilter = False
        Me.dr_idtabellabus.Visible = True
        Me.dr_idtabellabus.VisibleIndex = 3
        '
        'dr_campo
        '
        Me.dr_campo.AppearanceCell.Options.UseBackColor = True
        Me.dr_campo.AppearanceCell.Options.UseTextOptions = True
        Me.dr_campo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_campo.Caption = "Campo tabella Business"
        Me.dr_campo.Enabled = True
        Me.dr_campo.FieldName = "dr_campo"
        Me.dr_campo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_campo.Name = "dr_campo"
        Me.dr_campo.NTSRepositoryComboBox = Nothing
        Me.dr_campo.NTSRepositoryItemCheck = Nothing
        Me.dr_campo.NTSRepositoryItemMemo = Nothing
        Me.dr_campo.NTSRepositoryItemText = Nothing
        Me.dr_campo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_campo.OptionsFilter.AllowFilter = False
        Me.dr_campo.Visible = True
        Me.dr_campo.VisibleIndex = 4
        '
        'dr_valore
        '
        Me.dr_valore.AppearanceCell.Options.UseBackColor = True
        Me.dr_valore.AppearanceCell.Options.UseTextOptions = True
        Me.dr_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_valore.Caption = "Valore fisso"
        Me.dr_valore.Enabled = True
        Me.dr_valore.FieldName = "dr_valore"
        Me.dr_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_valore.Name = "dr_valore"
        Me.dr_valore.NTSRepositoryComboBox = Nothing
        Me.dr_valore.NTSRepositoryItemCheck = Nothing
        Me.dr_valore.NTSRepositoryItemMemo = Nothing
        Me.dr_valore.NTSRepositoryItemText = Nothing
        Me.dr_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_valore.OptionsFilter.AllowFilter = False
        Me.dr_valore.Visible = True
        Me.dr_valore.VisibleIndex = 5
        '
        'dr_ordineapp
        '
        Me.dr_ordineapp.AppearanceCell.Options.UseBackColor = True
        Me.dr_ordineapp.AppearanceCell.Options.UseTextOptions = True
        Me.dr_ordineapp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dr_ordineapp.Caption = "Ordine"
        Me.dr_ordineapp.Enabled = True
        Me.dr_ordineapp.FieldName = "dr_ordineapp"
        Me.dr_ordineapp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dr_ordineapp.Name = "dr_ordineapp"
        Me.dr_ordineapp.NTSRepositoryComboBox = Nothing
        Me.dr_ordineapp.NTSRepositoryItemCheck = Nothing
        Me.dr_ordineapp.NTSRepositoryItemMemo = Nothing
        Me.dr_ordineapp.NTSRepositoryItemText = Nothing
        Me.dr_ordineapp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.dr_ordineapp.OptionsFilter.AllowFilter = False
        Me.dr_ordineapp.Visible = True
        Me.dr_ordineapp.VisibleIndex = 6
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.fmCorpo)
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(0, 230)
        Me.pnCorpo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCorpo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(684, 231)
        Me.pnCorpo.TabIndex = 4
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'pnTestata
        '
        Me.pnTestata.AllowDrop = True
        Me.pnTestata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestata.Appearance.Options.UseBackColor = True
        Me.pnTestata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestata.Controls.Add(Me.fmTestata)
        Me.pnTestata.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTestata.Location = New System.Drawing.Point(0, 30)
        Me.pnTestata.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestata.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestata.Name = "pnTestata"
        Me.pnTestata.NTSActiveTrasparency = True
        Me.pnTestata.Size = New System.Drawing.Size(684, 200)
        Me.pnTestata.TabIndex = 1
        Me.pnTestata.Text = "NtsPanel1"
        '
        'NtsSplitter1
        '
        Me.NtsSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.NtsSplitter1.Location = New System.Drawing.Point(0, 230)
        Me.NtsSplitter1.Name = "NtsSplitter1"
        Me.NtsSplitter1.Size = New System.Drawing.Size(684, 3)
        Me.NtsSplitter1.TabIndex = 7
        Me.NtsSplitter1.TabStop = False
        '
        'FRMQQMAPX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 461)
        Me.Controls.Add(Me.NtsSplitter1)
        Me.Controls.Add(Me.pnCorpo)
        Me.Controls.Add(Me.pnTestata)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMQQMAPX"
        Me.NTSLastControlFocussed = Me.grRegola
        Me.Text = "MAPPATURA XML FATTURAZIONE  ELETTRONICA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRegola, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRegola, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTestata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTestata.ResumeLayout(False)
        CType(Me.fmCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmCorpo.ResumeLayout(False)
        CType(Me.grParametri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvParametri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestata.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
