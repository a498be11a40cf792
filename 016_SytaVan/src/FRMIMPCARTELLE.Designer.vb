Partial Class FRMIMPCARTELLE
    Inherits SytaVan.FRM__CHIL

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

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents NtsBar1 As SytaVan.NTSBar
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbCreaBub As SytaVan.NTSBarMenuItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbElabora As SytaVan.NTSBarButtonItem
    Public WithEvents descrizionepathcartella As SytaVan.NTSGridColumn
    Public WithEvents gvCartelle As SytaVan.NTSGrid
    Public WithEvents grvCartelle As SytaVan.NTSGridView
    Public WithEvents dittazalvenix As SytaVan.NTSGridColumn
    Public WithEvents pathcartella_in As SytaVan.NTSGridColumn
    Public WithEvents pathcartella_out As SytaVan.NTSGridColumn
    Public WithEvents pathcartella_out_err As SytaVan.NTSGridColumn
    Public WithEvents pathcartella_out_log As SytaVan.NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMIMPCARTELLE))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.NtsBar1 = New SytaVan.NTSBar
        Me.tlbElabora = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbCreaBub = New SytaVan.NTSBarMenuItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.gvCartelle = New SytaVan.NTSGrid
        Me.grvCartelle = New SytaVan.NTSGridView
        Me.dittazalvenix = New SytaVan.NTSGridColumn
        Me.descrizionepathcartella = New SytaVan.NTSGridColumn
        Me.pathcartella_in = New SytaVan.NTSGridColumn
        Me.pathcartella_out = New SytaVan.NTSGridColumn
        Me.pathcartella_out_err = New SytaVan.NTSGridColumn
        Me.pathcartella_out_log = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCartelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCartelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStrumenti, Me.tlbCreaBub, Me.tlbGuida, Me.tlbEsci, Me.tlbElabora})
        Me.NtsBarManager1.MaxItemId = 79
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbStrumenti, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 78
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Id = 69
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCreaBub)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        Me.tlbCreaBub.Caption = "Crea file per la schedulazione"
        Me.tlbCreaBub.Id = 70
        Me.tlbCreaBub.Name = "tlbCreaBub"
        Me.tlbCreaBub.NTSIsCheckBox = False
        Me.tlbCreaBub.Visible = True
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 35)
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 361)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 326)
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 326)
        Me.gvCartelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gvCartelle.Location = New System.Drawing.Point(0, 35)
        Me.gvCartelle.MainView = Me.grvCartelle
        Me.gvCartelle.Name = "gvCartelle"
        Me.gvCartelle.Size = New System.Drawing.Size(684, 326)
        Me.gvCartelle.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCartelle})
        Me.grvCartelle.ActiveFilterEnabled = False
        Me.grvCartelle.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dittazalvenix, Me.descrizionepathcartella, Me.pathcartella_in, Me.pathcartella_out, Me.pathcartella_out_err, Me.pathcartella_out_log})
        Me.grvCartelle.Enabled = True
        Me.grvCartelle.GridControl = Me.gvCartelle
        Me.grvCartelle.Name = "grvCartelle"
        Me.grvCartelle.OptionsCustomization.AllowRowSizing = True
        Me.grvCartelle.OptionsFilter.AllowFilterEditor = False
        Me.grvCartelle.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCartelle.OptionsNavigation.UseTabKey = False
        Me.grvCartelle.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCartelle.OptionsView.ColumnAutoWidth = False
        Me.grvCartelle.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCartelle.OptionsView.ShowGroupPanel = False
        Me.dittazalvenix.AppearanceCell.Options.UseBackColor = True
        Me.dittazalvenix.AppearanceCell.Options.UseTextOptions = True
        Me.dittazalvenix.Caption = "Ditta Impronta Informatica"
        Me.dittazalvenix.Enabled = False
        Me.dittazalvenix.FieldName = "dittazalvenix"
        Me.dittazalvenix.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dittazalvenix.Name = "dittazalvenix"
        Me.dittazalvenix.OptionsColumn.AllowEdit = False
        Me.dittazalvenix.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dittazalvenix.OptionsColumn.ReadOnly = True
        Me.dittazalvenix.OptionsFilter.AllowFilter = False
        Me.dittazalvenix.Visible = True
        Me.dittazalvenix.VisibleIndex = 0
        Me.descrizionepathcartella.AppearanceCell.Options.UseBackColor = True
        Me.descrizionepathcartella.AppearanceCell.Options.UseTextOptions = True
        Me.descrizionepathcartella.Caption = "Descrizione"
        Me.descrizionepathcartella.Enabled = False
        Me.descrizionepathcartella.FieldName = "descrizionepathcartella"
        Me.descrizionepathcartella.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.descrizionepathcartella.Name = "descrizionepathcartella"
        Me.descrizionepathcartella.OptionsColumn.AllowEdit = False
        Me.descrizionepathcartella.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.descrizionepathcartella.OptionsColumn.ReadOnly = True
        Me.descrizionepathcartella.OptionsFilter.AllowFilter = False
        Me.descrizionepathcartella.Visible = True
        Me.descrizionepathcartella.VisibleIndex = 1
        Me.pathcartella_in.AppearanceCell.Options.UseBackColor = True
        Me.pathcartella_in.AppearanceCell.Options.UseTextOptions = True
        Me.pathcartella_in.Caption = "Cartella sorgente"
        Me.pathcartella_in.Enabled = False
        Me.pathcartella_in.FieldName = "pathcartella_in"
        Me.pathcartella_in.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pathcartella_in.Name = "pathcartella_in"
        Me.pathcartella_in.OptionsColumn.AllowEdit = False
        Me.pathcartella_in.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pathcartella_in.OptionsColumn.ReadOnly = True
        Me.pathcartella_in.OptionsFilter.AllowFilter = False
        Me.pathcartella_in.Visible = True
        Me.pathcartella_in.VisibleIndex = 2
        Me.pathcartella_out.AppearanceCell.Options.UseBackColor = True
        Me.pathcartella_out.AppearanceCell.Options.UseTextOptions = True
        Me.pathcartella_out.Caption = "Cartella destinazione"
        Me.pathcartella_out.Enabled = False
        Me.pathcartella_out.FieldName = "pathcartella_out"
        Me.pathcartella_out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pathcartella_out.Name = "pathcartella_out"
        Me.pathcartella_out.OptionsColumn.AllowEdit = False
        Me.pathcartella_out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pathcartella_out.OptionsColumn.ReadOnly = True
        Me.pathcartella_out.OptionsFilter.AllowFilter = False
        Me.pathcartella_out.Visible = True
        Me.pathcartella_out.VisibleIndex = 3
        Me.pathcartella_out_err.AppearanceCell.Options.UseBackColor = True
        Me.pathcartella_out_err.AppearanceCell.Options.UseTextOptions = True
        Me.pathcartella_out_err.Caption = "Cartella scartati"
        Me.pathcartella_out_err.Enabled = False
        Me.pathcartella_out_err.FieldName = "pathcartella_out_err"
        Me.pathcartella_out_err.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pathcartella_out_err.Name = "pathcartella_out_err"
        Me.pathcartella_out_err.OptionsColumn.AllowEdit = False
        Me.pathcartella_out_err.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pathcartella_out_err.OptionsColumn.ReadOnly = True
        Me.pathcartella_out_err.OptionsFilter.AllowFilter = False
        Me.pathcartella_out_err.Visible = True
        Me.pathcartella_out_err.VisibleIndex = 4
        Me.pathcartella_out_log.AppearanceCell.Options.UseBackColor = True
        Me.pathcartella_out_log.AppearanceCell.Options.UseTextOptions = True
        Me.pathcartella_out_log.Caption = "Cartella log"
        Me.pathcartella_out_log.Enabled = False
        Me.pathcartella_out_log.FieldName = "pathcartella_out_log"
        Me.pathcartella_out_log.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pathcartella_out_log.Name = "pathcartella_out_log"
        Me.pathcartella_out_log.OptionsColumn.AllowEdit = False
        Me.pathcartella_out_log.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pathcartella_out_log.OptionsColumn.ReadOnly = True
        Me.pathcartella_out_log.OptionsFilter.AllowFilter = False
        Me.pathcartella_out_log.Visible = True
        Me.pathcartella_out_log.VisibleIndex = 5
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.gvCartelle)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMIMPCARTELLE"
        Me.Text = "IMPORTA ORDINI (NSO) DA CARTELLE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCartelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCartelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
