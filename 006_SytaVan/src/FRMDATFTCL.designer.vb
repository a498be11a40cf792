Partial Class FRMDATFTCL
    Inherits FRM__CHIL

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        'NOTA: La procedura che segue è richiesta da Progettazione Windows Form
        'Può essere modificata in Progettazione Windows Form.  
        'Non modificarla nell'editor del codice.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDATFTCL))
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
        Me.id_datigenerali = New SytaVan.NTSGridColumn()
        Me.id_datifatturecollegate = New SytaVan.NTSGridColumn()
        Me.iddocumento = New SytaVan.NTSGridColumn()
        Me.data = New SytaVan.NTSGridColumn()
        Me.codicecommessaconvenzione = New SytaVan.NTSGridColumn()
        Me.codicecig = New SytaVan.NTSGridColumn()
        Me.codicecup = New SytaVan.NTSGridColumn()
        Me.numitem = New SytaVan.NTSGridColumn()
        Me.id_regola = New SytaVan.NTSGridColumn()
        Me.id_rigaregola = New SytaVan.NTSGridColumn()
        Me.ElementiRettificati = New SytaVan.NTSGridColumn()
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
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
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
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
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
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_datigenerali, Me.id_datifatturecollegate, Me.iddocumento, Me.data, Me.codicecommessaconvenzione, Me.codicecig, Me.codicecup, Me.numitem, Me.id_regola, Me.id_rigaregola, Me.ElementiRettificati})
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
        'id_datigenerali
        '
        Me.id_datigenerali.AppearanceCell.Options.UseBackColor = True
        Me.id_datigenerali.AppearanceCell.Options.UseTextOptions = True
        Me.id_datigenerali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.id_datigenerali.Caption = "id_datigenerali"
        Me.id_datigenerali.Enabled = False
        Me.id_datigenerali.FieldName = "id_datigenerali"
        Me.id_datigenerali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_datigenerali.Name = "id_datigenerali"
        Me.id_datigenerali.OptionsColumn.AllowEdit = False
        Me.id_datigenerali.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.id_datigenerali.OptionsColumn.ReadOnly = True
        Me.id_datigenerali.OptionsFilter.AllowFilter = False
        '
        'id_datifatturecollegate
        '
        Me.id_datifatturecollegate.AppearanceCell.Options.UseBackColor = True
        Me.id_datifatturecollegate.AppearanceCell.Options.UseTextOptions = True
        Me.id_datifatturecollegate.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.id_datifatturecollegate.Caption = "Id"
        Me.id_datifatturecollegate.Enabled = False
        Me.id_datifatturecollegate.FieldName = "id_datifatturecollegate"
        Me.id_datifatturecollegate.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_datifatturecollegate.Name = "id_datifatturecollegate"
        Me.id_datifatturecollegate.OptionsColumn.AllowEdit = False
        Me.id_datifatturecollegate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.id_datifatturecollegate.OptionsColumn.ReadOnly = True
        Me.id_datifatturecollegate.OptionsFilter.AllowFilter = False
        '
        'iddocumento
        '
        Me.iddocumento.AppearanceCell.Options.UseBackColor = True
        Me.iddocumento.AppearanceCell.Options.UseTextOptions = True
        Me.iddocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.iddocumento.Caption = "Nr Documento"
        Me.iddocumento.Enabled = True
        Me.iddocumento.FieldName = "iddocumento"
        Me.iddocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.iddocumento.Name = "iddocumento"
        Me.iddocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.iddocumento.OptionsFilter.AllowFilter = False
        Me.iddocumento.Visible = True
        Me.iddocumento.VisibleIndex = 2
        '
        'data
        '
        Me.data.AppearanceCell.Options.UseBackColor = True
        Me.data.AppearanceCell.Options.UseTextOptions = True
        Me.data.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.data.Caption = "Data Documento"
        Me.data.Enabled = True
        Me.data.FieldName = "data"
        Me.data.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.data.Name = "data"
        Me.data.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.data.OptionsFilter.AllowFilter = False
        Me.data.Visible = True
        Me.data.VisibleIndex = 3
        '
        'codicecommessaconvenzione
        '
        Me.codicecommessaconvenzione.AppearanceCell.Options.UseBackColor = True
        Me.codicecommessaconvenzione.AppearanceCell.Options.UseTextOptions = True
        Me.codicecommessaconvenzione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codicecommessaconvenzione.Caption = "Cod. commessa/convenzione"
        Me.codicecommessaconvenzione.Enabled = True
        Me.codicecommessaconvenzione.FieldName = "codicecommessaconvenzione"
        Me.codicecommessaconvenzione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codicecommessaconvenzione.Name = "codicecommessaconvenzione"
        Me.codicecommessaconvenzione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codicecommessaconvenzione.OptionsFilter.AllowFilter = False
        Me.codicecommessaconvenzione.Visible = True
        Me.codicecommessaconvenzione.VisibleIndex = 4
        '
        'codicecig
        '
        Me.codicecig.AppearanceCell.Options.UseBackColor = True
        Me.codicecig.AppearanceCell.Options.UseTextOptions = True
        Me.codicecig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codicecig.Caption = "Cig"
        Me.codicecig.Enabled = True
        Me.codicecig.FieldName = "codicecig"
        Me.codicecig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codicecig.Name = "codicecig"
        Me.codicecig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codicecig.OptionsFilter.AllowFilter = False
        Me.codicecig.Visible = True
        Me.codicecig.VisibleIndex = 0
        '
        'codicecup
        '
        Me.codicecup.AppearanceCell.Options.UseBackColor = True
        Me.codicecup.AppearanceCell.Options.UseTextOptions = True
        Me.codicecup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codicecup.Caption = "Cup"
        Me.codicecup.Enabled = True
        Me.codicecup.FieldName = "codicecup"
        Me.codicecup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codicecup.Name = "codicecup"
        Me.codicecup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codicecup.OptionsFilter.AllowFilter = False
        Me.codicecup.Visible = True
        Me.codicecup.VisibleIndex = 1
        '
        'numitem
        '
        Me.numitem.AppearanceCell.Options.UseBackColor = True
        Me.numitem.AppearanceCell.Options.UseTextOptions = True
        Me.numitem.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.numitem.Caption = "Num. item"
        Me.numitem.Enabled = True
        Me.numitem.FieldName = "numitem"
        Me.numitem.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.numitem.Name = "numitem"
        Me.numitem.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.numitem.OptionsFilter.AllowFilter = False
        Me.numitem.Visible = True
        Me.numitem.VisibleIndex = 5
        '
        'id_regola
        '
        Me.id_regola.AppearanceCell.Options.UseBackColor = True
        Me.id_regola.AppearanceCell.Options.UseTextOptions = True
        Me.id_regola.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.id_regola.Caption = "id_regola"
        Me.id_regola.Enabled = True
        Me.id_regola.FieldName = "id_regola"
        Me.id_regola.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_regola.Name = "id_regola"
        Me.id_regola.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.id_regola.OptionsFilter.AllowFilter = False
        '
        'id_rigaregola
        '
        Me.id_rigaregola.AppearanceCell.Options.UseBackColor = True
        Me.id_rigaregola.AppearanceCell.Options.UseTextOptions = True
        Me.id_rigaregola.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.id_rigaregola.Caption = "id_rigaregola"
        Me.id_rigaregola.Enabled = True
        Me.id_rigaregola.FieldName = "id_rigaregola"
        Me.id_rigaregola.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_rigaregola.Name = "id_rigaregola"
        Me.id_rigaregola.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.id_rigaregola.OptionsFilter.AllowFilter = False
        '
        'ElementiRettificati
        '
        Me.ElementiRettificati.AppearanceCell.Options.UseBackColor = True
        Me.ElementiRettificati.AppearanceCell.Options.UseTextOptions = True
        Me.ElementiRettificati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ElementiRettificati.Caption = "ElementiRettificati"
        Me.ElementiRettificati.Enabled = True
        Me.ElementiRettificati.FieldName = "ElementiRettificati"
        Me.ElementiRettificati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ElementiRettificati.Name = "ElementiRettificati"
        '
        'FRMDATFTCL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.grRighe)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMDATFTCL"
        Me.Text = "DETTAGLIO FATTURE COLLEGATE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents id_datifatturecollegate As SytaVan.NTSGridColumn
    Public WithEvents codicecig As SytaVan.NTSGridColumn
    Public WithEvents codicecup As SytaVan.NTSGridColumn
    Public WithEvents iddocumento As SytaVan.NTSGridColumn
    Public WithEvents id_datigenerali As SytaVan.NTSGridColumn
    Public WithEvents data As SytaVan.NTSGridColumn
    Public WithEvents codicecommessaconvenzione As SytaVan.NTSGridColumn
    Public WithEvents numitem As SytaVan.NTSGridColumn
    Friend WithEvents id_regola As SytaVan.NTSGridColumn
    Friend WithEvents id_rigaregola As SytaVan.NTSGridColumn
    Friend WithEvents ElementiRettificati As SytaVan.NTSGridColumn
    Public WithEvents tlbEsci As NTSBarButtonItem

End Class
