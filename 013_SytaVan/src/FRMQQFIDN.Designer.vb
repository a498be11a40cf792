Imports DevExpress.XtraEditors
Partial Class FRMQQFIDN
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

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbEseguiFiltro As NTSBarButtonItem
    Public WithEvents tlbCancellaFiltro As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents pnFill As NTSPanel
    Public WithEvents pnBottom As NTSPanel
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents grdDocumenti As NTSGrid
    Public WithEvents grdvDocumenti As NTSGridView
    Public WithEvents pnTop As NTSPanel
    Public WithEvents NtsSplitter1 As NTSSplitter
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents edFiltroRecordVisualizzati As NTSTextBoxNum
    Public WithEvents ckFiltroFileNonFirmati As NTSCheckBox
    Public WithEvents ckFiltroFileFirmati As NTSCheckBox
    Public WithEvents pnFiltri As NTSPanel
    Public WithEvents ckFiltroRevisioniAutomatiche As NTSCheckBox
    Public WithEvents lbNumMassDoc As NTSLabel
    Public WithEvents cmdSeleziona As NTSButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFIDN))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbEseguiFiltro = New SytaVan.NTSBarButtonItem()
        Me.tlbCancellaFiltro = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnFill = New SytaVan.NTSPanel()
        Me.pnBottom = New SytaVan.NTSPanel()
        Me.grdDocumenti = New SytaVan.NTSGrid()
        Me.grdvDocumenti = New SytaVan.NTSGridView()
        Me.NtsSplitter1 = New SytaVan.NTSSplitter()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.pnFiltri = New SytaVan.NTSPanel()
        Me.cmdSeleziona = New SytaVan.NTSButton()
        Me.ckFiltroRevisioniAutomatiche = New SytaVan.NTSCheckBox()
        Me.lbNumMassDoc = New SytaVan.NTSLabel()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.edFiltroRecordVisualizzati = New SytaVan.NTSTextBoxNum()
        Me.ckFiltroFileNonFirmati = New SytaVan.NTSCheckBox()
        Me.ckFiltroFileFirmati = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.grdDocumenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdvDocumenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.ckFiltroRevisioniAutomatiche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFiltroRecordVisualizzati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFiltroFileNonFirmati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFiltroFileFirmati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEseguiFiltro, Me.tlbCancellaFiltro, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 24
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbEseguiFiltro, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbCancellaFiltro, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbEsci, DevExpress.XtraBars.BarItemPaintStyle.Standard)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbEseguiFiltro
        '
        Me.tlbEseguiFiltro.Caption = "Esegui filtri"
        Me.tlbEseguiFiltro.Glyph = CType(resources.GetObject("tlbEseguiFiltro.Glyph"), System.Drawing.Image)
        Me.tlbEseguiFiltro.Id = 12
        Me.tlbEseguiFiltro.Name = "tlbEseguiFiltro"
        Me.tlbEseguiFiltro.Visible = True
        '
        'tlbCancellaFiltro
        '
        Me.tlbCancellaFiltro.Caption = "Cancella filtri"
        Me.tlbCancellaFiltro.Glyph = CType(resources.GetObject("tlbCancellaFiltro.Glyph"), System.Drawing.Image)
        Me.tlbCancellaFiltro.Id = 12
        Me.tlbCancellaFiltro.Name = "tlbCancellaFiltro"
        Me.tlbCancellaFiltro.Visible = True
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
        'pnFill
        '
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.pnBottom)
        Me.pnFill.Controls.Add(Me.NtsSplitter1)
        Me.pnFill.Controls.Add(Me.pnTop)
        Me.pnFill.Controls.Add(Me.pnFiltri)
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 35)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.Size = New System.Drawing.Size(684, 476)
        '
        'pnBottom
        '
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.grdDocumenti)
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBottom.Location = New System.Drawing.Point(0, 258)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(684, 218)
        '
        'grdDocumenti
        '
        Me.grdDocumenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDocumenti.Location = New System.Drawing.Point(0, 0)
        Me.grdDocumenti.MainView = Me.grdvDocumenti
        Me.grdDocumenti.Name = "grdDocumenti"
        Me.grdDocumenti.Size = New System.Drawing.Size(684, 218)
        Me.grdDocumenti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdvDocumenti})
        '
        'grdvDocumenti
        '
        Me.grdvDocumenti.ActiveFilterEnabled = False
        Me.grdvDocumenti.Enabled = True
        Me.grdvDocumenti.GridControl = Me.grdDocumenti
        Me.grdvDocumenti.Name = "grdvDocumenti"
        Me.grdvDocumenti.OptionsCustomization.AllowRowSizing = True
        Me.grdvDocumenti.OptionsFilter.AllowFilterEditor = False
        Me.grdvDocumenti.OptionsNavigation.EnterMoveNextColumn = True
        Me.grdvDocumenti.OptionsNavigation.UseTabKey = False
        Me.grdvDocumenti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grdvDocumenti.OptionsView.ColumnAutoWidth = False
        Me.grdvDocumenti.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grdvDocumenti.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grdvDocumenti.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grdvDocumenti.OptionsView.ShowGroupPanel = False
        '
        'NtsSplitter1
        '
        Me.NtsSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.NtsSplitter1.Location = New System.Drawing.Point(0, 248)
        Me.NtsSplitter1.Name = "NtsSplitter1"
        Me.NtsSplitter1.Size = New System.Drawing.Size(684, 10)
        Me.NtsSplitter1.TabIndex = 26
        Me.NtsSplitter1.TabStop = False
        '
        'pnTop
        '
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 32)
        Me.pnTop.MinimumSize = New System.Drawing.Size(0, 100)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(684, 216)
        '
        'pnFiltri
        '
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.cmdSeleziona)
        Me.pnFiltri.Controls.Add(Me.ckFiltroRevisioniAutomatiche)
        Me.pnFiltri.Controls.Add(Me.lbNumMassDoc)
        Me.pnFiltri.Controls.Add(Me.NtsLabel1)
        Me.pnFiltri.Controls.Add(Me.edFiltroRecordVisualizzati)
        Me.pnFiltri.Controls.Add(Me.ckFiltroFileNonFirmati)
        Me.pnFiltri.Controls.Add(Me.ckFiltroFileFirmati)
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.Size = New System.Drawing.Size(684, 32)
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.Location = New System.Drawing.Point(580, 4)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(136, 26)
        Me.cmdSeleziona.Text = "Seleziona documento"
        '
        'ckFiltroRevisioniAutomatiche
        '
        Me.ckFiltroRevisioniAutomatiche.Location = New System.Drawing.Point(264, 4)
        Me.ckFiltroRevisioniAutomatiche.Name = "ckFiltroRevisioniAutomatiche"
        Me.ckFiltroRevisioniAutomatiche.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFiltroRevisioniAutomatiche.Properties.Appearance.Options.UseBackColor = True
        Me.ckFiltroRevisioniAutomatiche.Properties.AutoHeight = False
        Me.ckFiltroRevisioniAutomatiche.Properties.Caption = "Revisioni aut."
        Me.ckFiltroRevisioniAutomatiche.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckFiltroRevisioniAutomatiche.Properties.PictureChecked = CType(resources.GetObject("ckFiltroRevisioniAutomatiche.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFiltroRevisioniAutomatiche.Properties.PictureUnchecked = CType(resources.GetObject("ckFiltroRevisioniAutomatiche.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFiltroRevisioniAutomatiche.Size = New System.Drawing.Size(112, 20)
        '
        'lbNumMassDoc
        '
        Me.lbNumMassDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbNumMassDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbNumMassDoc.Location = New System.Drawing.Point(202, 9)
        Me.lbNumMassDoc.Name = "lbNumMassDoc"
        Me.lbNumMassDoc.Size = New System.Drawing.Size(58, 13)
        Me.lbNumMassDoc.Text = "/ 000000"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(12, 10)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.Size = New System.Drawing.Size(95, 13)
        Me.NtsLabel1.Text = "Record visualizzati"
        '
        'edFiltroRecordVisualizzati
        '
        Me.edFiltroRecordVisualizzati.EditValue = "0"
        Me.edFiltroRecordVisualizzati.Location = New System.Drawing.Point(113, 6)
        Me.edFiltroRecordVisualizzati.Name = "edFiltroRecordVisualizzati"
        Me.edFiltroRecordVisualizzati.Properties.Appearance.Options.UseTextOptions = True
        Me.edFiltroRecordVisualizzati.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.edFiltroRecordVisualizzati.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFiltroRecordVisualizzati.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFiltroRecordVisualizzati.Properties.AutoHeight = False
        Me.edFiltroRecordVisualizzati.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFiltroRecordVisualizzati.Properties.MaxLength = 65536
        Me.edFiltroRecordVisualizzati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFiltroRecordVisualizzati.Size = New System.Drawing.Size(83, 20)
        Me.edFiltroRecordVisualizzati.ToolTip = "Record visualizzati in griglia"
        '
        'ckFiltroFileNonFirmati
        '
        Me.ckFiltroFileNonFirmati.Location = New System.Drawing.Point(472, 4)
        Me.ckFiltroFileNonFirmati.Name = "ckFiltroFileNonFirmati"
        Me.ckFiltroFileNonFirmati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFiltroFileNonFirmati.Properties.Appearance.Options.UseBackColor = True
        Me.ckFiltroFileNonFirmati.Properties.AutoHeight = False
        Me.ckFiltroFileNonFirmati.Properties.Caption = "File non firmati"
        Me.ckFiltroFileNonFirmati.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckFiltroFileNonFirmati.Properties.PictureChecked = CType(resources.GetObject("ckFiltroFileNonFirmati.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFiltroFileNonFirmati.Properties.PictureUnchecked = CType(resources.GetObject("ckFiltroFileNonFirmati.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFiltroFileNonFirmati.Size = New System.Drawing.Size(120, 20)
        '
        'ckFiltroFileFirmati
        '
        Me.ckFiltroFileFirmati.Location = New System.Drawing.Point(380, 4)
        Me.ckFiltroFileFirmati.Name = "ckFiltroFileFirmati"
        Me.ckFiltroFileFirmati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFiltroFileFirmati.Properties.Appearance.Options.UseBackColor = True
        Me.ckFiltroFileFirmati.Properties.AutoHeight = False
        Me.ckFiltroFileFirmati.Properties.Caption = "File firmati"
        Me.ckFiltroFileFirmati.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckFiltroFileFirmati.Properties.PictureChecked = CType(resources.GetObject("ckFiltroFileFirmati.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckFiltroFileFirmati.Properties.PictureUnchecked = CType(resources.GetObject("ckFiltroFileFirmati.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckFiltroFileFirmati.Size = New System.Drawing.Size(96, 20)
        '
        'FRMQQFIDN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.pnFill)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpButton = True
        Me.Name = "FRMQQFIDN"
        Me.Text = "BUSINESS FILE - RICERCA DOCUMENTI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.grdDocumenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdvDocumenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        CType(Me.ckFiltroRevisioniAutomatiche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFiltroRecordVisualizzati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFiltroFileNonFirmati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFiltroFileFirmati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
