Partial Class FRMALLEGAT
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMALLEGAT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grRighe = New SytaVan.NTSGrid()
        Me.grvRighe = New SytaVan.NTSGridView()
        Me.id_allegati = New SytaVan.NTSGridColumn()
        Me.nomeattachment = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 22
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbSalva, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbRipristina, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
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
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = False
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = False
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 361)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 330)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 330)
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.Location = New System.Drawing.Point(0, 31)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(684, 330)
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_allegati, Me.nomeattachment})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        '
        'id_allegati
        '
        Me.id_allegati.AppearanceCell.Options.UseBackColor = True
        Me.id_allegati.AppearanceCell.Options.UseTextOptions = True
        Me.id_allegati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.id_allegati.Caption = "Id "
        Me.id_allegati.Enabled = False
        Me.id_allegati.FieldName = "id_allegati"
        Me.id_allegati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_allegati.Name = "id_allegati"
        Me.id_allegati.OptionsColumn.AllowEdit = False
        Me.id_allegati.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.id_allegati.OptionsColumn.ReadOnly = True
        Me.id_allegati.OptionsFilter.AllowFilter = False
        Me.id_allegati.Visible = True
        Me.id_allegati.VisibleIndex = 1
        '
        'nomeattachment
        '
        Me.nomeattachment.AppearanceCell.Options.UseBackColor = True
        Me.nomeattachment.AppearanceCell.Options.UseTextOptions = True
        Me.nomeattachment.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nomeattachment.Caption = "Nome"
        Me.nomeattachment.Enabled = False
        Me.nomeattachment.FieldName = "nomeattachment"
        Me.nomeattachment.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nomeattachment.Name = "nomeattachment"
        Me.nomeattachment.OptionsColumn.AllowEdit = False
        Me.nomeattachment.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nomeattachment.OptionsColumn.ReadOnly = True
        Me.nomeattachment.OptionsFilter.AllowFilter = False
        Me.nomeattachment.Visible = True
        Me.nomeattachment.VisibleIndex = 0
        '
        'FRMALLEGAT
        '
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.grRighe)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMALLEGAT"
        Me.Text = "DETTAGLIO ALLEGATI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents nomeattachment As SytaVan.NTSGridColumn
    Public WithEvents id_allegati As SytaVan.NTSGridColumn
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
End Class
