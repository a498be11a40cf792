Partial Class FRMQQCKIN
    Inherits SytaVan.FRM__CHIL

    'Required by the Windows Form Designer
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQCKIN))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbElabora = New SytaVan.NTSBarButtonItem
        Me.tlbReset = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.fmLnk = New SytaVan.NTSGroupBox
        Me.pnLnkBF = New SytaVan.NTSPanel
        Me.lbCheck_LnkBF_AccDbIni = New SytaVan.NTSLabel
        Me.edLnkBF_AccDbIni = New SytaVan.NTSTextBoxStr
        Me.lbCheck_LnkBF_BusConn = New SytaVan.NTSLabel
        Me.edLnkBF_BusConn = New SytaVan.NTSTextBoxStr
        Me.lbCheck_LnkBF_PathAgg = New SytaVan.NTSLabel
        Me.lbCheck_LnkBF_PathRpt = New SytaVan.NTSLabel
        Me.lbLnkBF_BusConn = New SytaVan.NTSLabel
        Me.lbLnkBF_AccDbIni = New SytaVan.NTSLabel
        Me.lbCheck_LnkBF_DbName = New SytaVan.NTSLabel
        Me.lbCheck_LnkBF_Sql = New SytaVan.NTSLabel
        Me.edLnkBF_PathAgg = New SytaVan.NTSTextBoxStr
        Me.edLnkBF_PathRpt = New SytaVan.NTSTextBoxStr
        Me.edLnkBF_DbName = New SytaVan.NTSTextBoxStr
        Me.edLnkBF_Sql = New SytaVan.NTSTextBoxStr
        Me.lbLnkBF_PathAgg = New SytaVan.NTSLabel
        Me.lbLnkBF_PathRpt = New SytaVan.NTSLabel
        Me.lbLnkBF_DbName = New SytaVan.NTSLabel
        Me.lbLnkBF_Sql = New SytaVan.NTSLabel
        Me.pnLnkBus = New SytaVan.NTSPanel
        Me.lbCheck_LnkBus_ObjBusf = New SytaVan.NTSLabel
        Me.edLnkBus_ObjBusf = New SytaVan.NTSTextBoxStr
        Me.lbLnkBus_ObjBusf = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_PathAgg = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_PathRpt = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_BFWKey_BFAttivo = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_BFWKey_PathInst = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_BFWKeyByTxt = New SytaVan.NTSLabel
        Me.lbCheck_LnkBus_BFWKey = New SytaVan.NTSLabel
        Me.lbLnkBus_BFWKeyByTxt = New SytaVan.NTSLabel
        Me.edLnkBus_BFWKeyByTxt = New SytaVan.NTSTextBoxStr
        Me.lbLnkBus_BFWKey_BFAttivo = New SytaVan.NTSLabel
        Me.edLnkBus_BFWKey_BFAttivo = New SytaVan.NTSTextBoxStr
        Me.edLnkBus_PathAgg = New SytaVan.NTSTextBoxStr
        Me.edLnkBus_PathRpt = New SytaVan.NTSTextBoxStr
        Me.edLnkBus_BFWKey_PathInst = New SytaVan.NTSTextBoxStr
        Me.edLnkBus_BFWKey = New SytaVan.NTSTextBoxStr
        Me.lbLnkBus_BFWKey_PathInst = New SytaVan.NTSLabel
        Me.lbLnkBus_PathAgg = New SytaVan.NTSLabel
        Me.lbLnkBus_PathRpt = New SytaVan.NTSLabel
        Me.lbLnkBus_BFWKey = New SytaVan.NTSLabel
        Me.pnDb = New SytaVan.NTSPanel
        Me.fmDLL = New SytaVan.NTSGroupBox
        Me.fpDLL = New SytaVan.NTSFlowLayoutPanel
        Me.fmAssemblyBus = New SytaVan.NTSGroupBox
        Me.lsAssemblyBus = New SytaVan.NTSListBox
        Me.fmAssemblyBf = New SytaVan.NTSGroupBox
        Me.lsAssemblyBf = New SytaVan.NTSListBox
        Me.fmAssemblyMissing = New SytaVan.NTSGroupBox
        Me.lsAssemblyMissing = New SytaVan.NTSListBox
        Me.fmModuliAbilitati = New SytaVan.NTSGroupBox
        Me.lsModuliAbilitati = New SytaVan.NTSListBox
        Me.fmMsgIntegrazione = New SytaVan.NTSGroupBox
        Me.lsMsgIntegrazione = New SytaVan.NTSListBox
        Me.fmDB = New SytaVan.NTSGroupBox
        Me.pnArc = New SytaVan.NTSPanel
        Me.pnDbBusBF = New SytaVan.NTSPanel
        Me.lbCheck_DbBusBF_Utente = New SytaVan.NTSLabel
        Me.lbCheck_DbBusBF_Ditta = New SytaVan.NTSLabel
        Me.lbCheck_DbBusBF_Azienda = New SytaVan.NTSLabel
        Me.lbCheck_DbBusBF_Arcproc = New SytaVan.NTSLabel
        Me.lbDbBusBF_Utente = New SytaVan.NTSLabel
        Me.lbDbBusBF_Ditta = New SytaVan.NTSLabel
        Me.edDbBusBF_Utente = New SytaVan.NTSTextBoxStr
        Me.edDbBusBF_Ditta = New SytaVan.NTSTextBoxStr
        Me.edDbBusBF_Azienda = New SytaVan.NTSTextBoxStr
        Me.edDbBusBF_Arcproc = New SytaVan.NTSTextBoxStr
        Me.lbDbBusBF_Azienda = New SytaVan.NTSLabel
        Me.lbDbBusBF_Arcproc = New SytaVan.NTSLabel
        Me.pnDbBus = New SytaVan.NTSPanel
        Me.lbCheck_DbBus_Utente = New SytaVan.NTSLabel
        Me.lbCheck_DbBus_Ditta = New SytaVan.NTSLabel
        Me.lbCheck_DbBus_Azienda = New SytaVan.NTSLabel
        Me.lbCheck_DbBus_Arcproc = New SytaVan.NTSLabel
        Me.lbDbBus_Utente = New SytaVan.NTSLabel
        Me.lbDbBus_Ditta = New SytaVan.NTSLabel
        Me.edDbBus_Utente = New SytaVan.NTSTextBoxStr
        Me.edDbBus_Ditta = New SytaVan.NTSTextBoxStr
        Me.edDbBus_Azienda = New SytaVan.NTSTextBoxStr
        Me.edDbBus_Arcproc = New SytaVan.NTSTextBoxStr
        Me.lbDbBus_Azienda = New SytaVan.NTSLabel
        Me.lbDbBus_Arcproc = New SytaVan.NTSLabel
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbTopBF = New SytaVan.NTSLabel
        Me.lbTopBus = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmLnk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLnk.SuspendLayout()
        CType(Me.pnLnkBF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLnkBF.SuspendLayout()
        CType(Me.edLnkBF_AccDbIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBF_BusConn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBF_PathAgg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBF_PathRpt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBF_DbName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBF_Sql.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLnkBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLnkBus.SuspendLayout()
        CType(Me.edLnkBus_ObjBusf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_BFWKeyByTxt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_BFWKey_BFAttivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_PathAgg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_PathRpt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_BFWKey_PathInst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLnkBus_BFWKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDb.SuspendLayout()
        CType(Me.fmDLL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDLL.SuspendLayout()
        Me.fpDLL.SuspendLayout()
        CType(Me.fmAssemblyBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssemblyBus.SuspendLayout()
        CType(Me.lsAssemblyBus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAssemblyBf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssemblyBf.SuspendLayout()
        CType(Me.lsAssemblyBf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAssemblyMissing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssemblyMissing.SuspendLayout()
        CType(Me.lsAssemblyMissing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmModuliAbilitati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmModuliAbilitati.SuspendLayout()
        CType(Me.lsModuliAbilitati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmMsgIntegrazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmMsgIntegrazione.SuspendLayout()
        CType(Me.lsMsgIntegrazione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDB.SuspendLayout()
        CType(Me.pnArc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArc.SuspendLayout()
        CType(Me.pnDbBusBF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDbBusBF.SuspendLayout()
        CType(Me.edDbBusBF_Utente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBusBF_Ditta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBusBF_Azienda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBusBF_Arcproc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDbBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDbBus.SuspendLayout()
        CType(Me.edDbBus_Utente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBus_Ditta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBus_Azienda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDbBus_Arcproc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbElabora, Me.tlbReset, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 4
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbReset, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 1
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbReset
        '
        Me.tlbReset.Caption = "Reset"
        Me.tlbReset.Glyph = CType(resources.GetObject("tlbReset.Glyph"), System.Drawing.Image)
        Me.tlbReset.Id = 2
        Me.tlbReset.Name = "tlbReset"
        Me.tlbReset.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 0
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Hint = "Zoom"
        Me.tlbZoom.Id = 3
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1045, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1045, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1045, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'fmLnk
        '
        Me.fmLnk.AllowDrop = True
        Me.fmLnk.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLnk.Appearance.Options.UseBackColor = True
        Me.fmLnk.CaptionImageLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.fmLnk.Controls.Add(Me.pnLnkBF)
        Me.fmLnk.Controls.Add(Me.pnLnkBus)
        Me.fmLnk.Dock = System.Windows.Forms.DockStyle.Top
        Me.fmLnk.Location = New System.Drawing.Point(0, 67)
        Me.fmLnk.Name = "fmLnk"
        Me.fmLnk.Size = New System.Drawing.Size(1045, 200)
        Me.fmLnk.Text = "BIN / PATH / SQL"
        '
        'pnLnkBF
        '
        Me.pnLnkBF.Appearance.BackColor = System.Drawing.Color.DarkOrange
        Me.pnLnkBF.Appearance.Options.UseBackColor = True
        Me.pnLnkBF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_AccDbIni)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_AccDbIni)
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_BusConn)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_BusConn)
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_PathAgg)
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_PathRpt)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_BusConn)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_AccDbIni)
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_DbName)
        Me.pnLnkBF.Controls.Add(Me.lbCheck_LnkBF_Sql)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_PathAgg)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_PathRpt)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_DbName)
        Me.pnLnkBF.Controls.Add(Me.edLnkBF_Sql)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_PathAgg)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_PathRpt)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_DbName)
        Me.pnLnkBF.Controls.Add(Me.lbLnkBF_Sql)
        Me.pnLnkBF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLnkBF.Location = New System.Drawing.Point(522, 21)
        Me.pnLnkBF.Name = "pnLnkBF"
        Me.pnLnkBF.Size = New System.Drawing.Size(521, 177)
        '
        'lbCheck_LnkBF_AccDbIni
        '
        Me.lbCheck_LnkBF_AccDbIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_AccDbIni.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_AccDbIni.Location = New System.Drawing.Point(490, 3)
        Me.lbCheck_LnkBF_AccDbIni.Name = "lbCheck_LnkBF_AccDbIni"
        Me.lbCheck_LnkBF_AccDbIni.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_AccDbIni.UseMnemonic = False
        '
        'edLnkBF_AccDbIni
        '
        Me.edLnkBF_AccDbIni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_AccDbIni.EditValue = ""
        Me.edLnkBF_AccDbIni.Location = New System.Drawing.Point(130, 3)
        Me.edLnkBF_AccDbIni.Name = "edLnkBF_AccDbIni"
        Me.edLnkBF_AccDbIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_AccDbIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_AccDbIni.Properties.AutoHeight = False
        Me.edLnkBF_AccDbIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_AccDbIni.Properties.MaxLength = 65536
        Me.edLnkBF_AccDbIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_AccDbIni.Size = New System.Drawing.Size(208, 20)
        '
        'lbCheck_LnkBF_BusConn
        '
        Me.lbCheck_LnkBF_BusConn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_BusConn.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_BusConn.Location = New System.Drawing.Point(490, 75)
        Me.lbCheck_LnkBF_BusConn.Name = "lbCheck_LnkBF_BusConn"
        Me.lbCheck_LnkBF_BusConn.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_BusConn.UseMnemonic = False
        '
        'edLnkBF_BusConn
        '
        Me.edLnkBF_BusConn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_BusConn.EditValue = ""
        Me.edLnkBF_BusConn.Location = New System.Drawing.Point(138, 75)
        Me.edLnkBF_BusConn.Name = "edLnkBF_BusConn"
        Me.edLnkBF_BusConn.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_BusConn.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_BusConn.Properties.AutoHeight = False
        Me.edLnkBF_BusConn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_BusConn.Properties.MaxLength = 65536
        Me.edLnkBF_BusConn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_BusConn.Size = New System.Drawing.Size(208, 20)
        '
        'lbCheck_LnkBF_PathAgg
        '
        Me.lbCheck_LnkBF_PathAgg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_PathAgg.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_PathAgg.Location = New System.Drawing.Point(490, 123)
        Me.lbCheck_LnkBF_PathAgg.Name = "lbCheck_LnkBF_PathAgg"
        Me.lbCheck_LnkBF_PathAgg.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_PathAgg.UseMnemonic = False
        '
        'lbCheck_LnkBF_PathRpt
        '
        Me.lbCheck_LnkBF_PathRpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_PathRpt.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_PathRpt.Location = New System.Drawing.Point(490, 99)
        Me.lbCheck_LnkBF_PathRpt.Name = "lbCheck_LnkBF_PathRpt"
        Me.lbCheck_LnkBF_PathRpt.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_PathRpt.UseMnemonic = False
        '
        'lbLnkBF_BusConn
        '
        Me.lbLnkBF_BusConn.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_BusConn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_BusConn.Location = New System.Drawing.Point(4, 75)
        Me.lbLnkBF_BusConn.Name = "lbLnkBF_BusConn"
        Me.lbLnkBF_BusConn.Size = New System.Drawing.Size(140, 20)
        Me.lbLnkBF_BusConn.Text = "Connessioni Business"
        Me.lbLnkBF_BusConn.UseMnemonic = False
        '
        'lbLnkBF_AccDbIni
        '
        Me.lbLnkBF_AccDbIni.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_AccDbIni.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_AccDbIni.Location = New System.Drawing.Point(4, 3)
        Me.lbLnkBF_AccDbIni.Name = "lbLnkBF_AccDbIni"
        Me.lbLnkBF_AccDbIni.Size = New System.Drawing.Size(92, 20)
        Me.lbLnkBF_AccDbIni.Text = "Accessodb.ini"
        Me.lbLnkBF_AccDbIni.UseMnemonic = False
        '
        'lbCheck_LnkBF_DbName
        '
        Me.lbCheck_LnkBF_DbName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_DbName.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_DbName.Location = New System.Drawing.Point(490, 51)
        Me.lbCheck_LnkBF_DbName.Name = "lbCheck_LnkBF_DbName"
        Me.lbCheck_LnkBF_DbName.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_DbName.UseMnemonic = False
        '
        'lbCheck_LnkBF_Sql
        '
        Me.lbCheck_LnkBF_Sql.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBF_Sql.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBF_Sql.Location = New System.Drawing.Point(490, 27)
        Me.lbCheck_LnkBF_Sql.Name = "lbCheck_LnkBF_Sql"
        Me.lbCheck_LnkBF_Sql.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBF_Sql.UseMnemonic = False
        '
        'edLnkBF_PathAgg
        '
        Me.edLnkBF_PathAgg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_PathAgg.EditValue = ""
        Me.edLnkBF_PathAgg.Location = New System.Drawing.Point(110, 123)
        Me.edLnkBF_PathAgg.Name = "edLnkBF_PathAgg"
        Me.edLnkBF_PathAgg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_PathAgg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_PathAgg.Properties.AutoHeight = False
        Me.edLnkBF_PathAgg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_PathAgg.Properties.MaxLength = 65536
        Me.edLnkBF_PathAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_PathAgg.Size = New System.Drawing.Size(368, 20)
        '
        'edLnkBF_PathRpt
        '
        Me.edLnkBF_PathRpt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_PathRpt.EditValue = ""
        Me.edLnkBF_PathRpt.Location = New System.Drawing.Point(110, 99)
        Me.edLnkBF_PathRpt.Name = "edLnkBF_PathRpt"
        Me.edLnkBF_PathRpt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_PathRpt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_PathRpt.Properties.AutoHeight = False
        Me.edLnkBF_PathRpt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_PathRpt.Properties.MaxLength = 65536
        Me.edLnkBF_PathRpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_PathRpt.Size = New System.Drawing.Size(368, 20)
        '
        'edLnkBF_DbName
        '
        Me.edLnkBF_DbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_DbName.EditValue = ""
        Me.edLnkBF_DbName.Location = New System.Drawing.Point(110, 51)
        Me.edLnkBF_DbName.Name = "edLnkBF_DbName"
        Me.edLnkBF_DbName.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_DbName.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_DbName.Properties.AutoHeight = False
        Me.edLnkBF_DbName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_DbName.Properties.MaxLength = 65536
        Me.edLnkBF_DbName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_DbName.Size = New System.Drawing.Size(368, 20)
        '
        'edLnkBF_Sql
        '
        Me.edLnkBF_Sql.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBF_Sql.EditValue = ""
        Me.edLnkBF_Sql.Location = New System.Drawing.Point(110, 27)
        Me.edLnkBF_Sql.Name = "edLnkBF_Sql"
        Me.edLnkBF_Sql.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBF_Sql.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBF_Sql.Properties.AutoHeight = False
        Me.edLnkBF_Sql.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBF_Sql.Properties.MaxLength = 65536
        Me.edLnkBF_Sql.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBF_Sql.Size = New System.Drawing.Size(368, 20)
        '
        'lbLnkBF_PathAgg
        '
        Me.lbLnkBF_PathAgg.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_PathAgg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_PathAgg.Location = New System.Drawing.Point(26, 123)
        Me.lbLnkBF_PathAgg.Name = "lbLnkBF_PathAgg"
        Me.lbLnkBF_PathAgg.Size = New System.Drawing.Size(92, 20)
        Me.lbLnkBF_PathAgg.Text = "Path AGG Bus"
        Me.lbLnkBF_PathAgg.UseMnemonic = False
        '
        'lbLnkBF_PathRpt
        '
        Me.lbLnkBF_PathRpt.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_PathRpt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_PathRpt.Location = New System.Drawing.Point(26, 99)
        Me.lbLnkBF_PathRpt.Name = "lbLnkBF_PathRpt"
        Me.lbLnkBF_PathRpt.Size = New System.Drawing.Size(92, 20)
        Me.lbLnkBF_PathRpt.Text = "Path RPT Bus"
        Me.lbLnkBF_PathRpt.UseMnemonic = False
        '
        'lbLnkBF_DbName
        '
        Me.lbLnkBF_DbName.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_DbName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_DbName.Location = New System.Drawing.Point(26, 51)
        Me.lbLnkBF_DbName.Name = "lbLnkBF_DbName"
        Me.lbLnkBF_DbName.Size = New System.Drawing.Size(76, 20)
        Me.lbLnkBF_DbName.Text = "Db Name"
        Me.lbLnkBF_DbName.UseMnemonic = False
        '
        'lbLnkBF_Sql
        '
        Me.lbLnkBF_Sql.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBF_Sql.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBF_Sql.Location = New System.Drawing.Point(26, 27)
        Me.lbLnkBF_Sql.Name = "lbLnkBF_Sql"
        Me.lbLnkBF_Sql.Size = New System.Drawing.Size(80, 20)
        Me.lbLnkBF_Sql.Text = "Istanza Sql "
        Me.lbLnkBF_Sql.UseMnemonic = False
        '
        'pnLnkBus
        '
        Me.pnLnkBus.Appearance.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.pnLnkBus.Appearance.Options.UseBackColor = True
        Me.pnLnkBus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_ObjBusf)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_ObjBusf)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_ObjBusf)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_PathAgg)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_PathRpt)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_BFWKey_BFAttivo)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_BFWKey_PathInst)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_BFWKeyByTxt)
        Me.pnLnkBus.Controls.Add(Me.lbCheck_LnkBus_BFWKey)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_BFWKeyByTxt)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_BFWKeyByTxt)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_BFWKey_BFAttivo)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_BFWKey_BFAttivo)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_PathAgg)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_PathRpt)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_BFWKey_PathInst)
        Me.pnLnkBus.Controls.Add(Me.edLnkBus_BFWKey)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_BFWKey_PathInst)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_PathAgg)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_PathRpt)
        Me.pnLnkBus.Controls.Add(Me.lbLnkBus_BFWKey)
        Me.pnLnkBus.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnLnkBus.Location = New System.Drawing.Point(2, 21)
        Me.pnLnkBus.Name = "pnLnkBus"
        Me.pnLnkBus.Size = New System.Drawing.Size(520, 177)
        '
        'lbCheck_LnkBus_ObjBusf
        '
        Me.lbCheck_LnkBus_ObjBusf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_ObjBusf.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_ObjBusf.Location = New System.Drawing.Point(494, 147)
        Me.lbCheck_LnkBus_ObjBusf.Name = "lbCheck_LnkBus_ObjBusf"
        Me.lbCheck_LnkBus_ObjBusf.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_ObjBusf.UseMnemonic = False
        '
        'edLnkBus_ObjBusf
        '
        Me.edLnkBus_ObjBusf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_ObjBusf.EditValue = ""
        Me.edLnkBus_ObjBusf.Location = New System.Drawing.Point(126, 147)
        Me.edLnkBus_ObjBusf.Name = "edLnkBus_ObjBusf"
        Me.edLnkBus_ObjBusf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_ObjBusf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_ObjBusf.Properties.AutoHeight = False
        Me.edLnkBus_ObjBusf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_ObjBusf.Properties.MaxLength = 65536
        Me.edLnkBus_ObjBusf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_ObjBusf.Size = New System.Drawing.Size(356, 20)
        '
        'lbLnkBus_ObjBusf
        '
        Me.lbLnkBus_ObjBusf.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_ObjBusf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_ObjBusf.Location = New System.Drawing.Point(4, 147)
        Me.lbLnkBus_ObjBusf.Name = "lbLnkBus_ObjBusf"
        Me.lbLnkBus_ObjBusf.Size = New System.Drawing.Size(112, 20)
        Me.lbLnkBus_ObjBusf.Text = "Obj integrazione"
        Me.lbLnkBus_ObjBusf.UseMnemonic = False
        '
        'lbCheck_LnkBus_PathAgg
        '
        Me.lbCheck_LnkBus_PathAgg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_PathAgg.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_PathAgg.Location = New System.Drawing.Point(494, 123)
        Me.lbCheck_LnkBus_PathAgg.Name = "lbCheck_LnkBus_PathAgg"
        Me.lbCheck_LnkBus_PathAgg.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_PathAgg.UseMnemonic = False
        '
        'lbCheck_LnkBus_PathRpt
        '
        Me.lbCheck_LnkBus_PathRpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_PathRpt.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_PathRpt.Location = New System.Drawing.Point(494, 99)
        Me.lbCheck_LnkBus_PathRpt.Name = "lbCheck_LnkBus_PathRpt"
        Me.lbCheck_LnkBus_PathRpt.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_PathRpt.UseMnemonic = False
        '
        'lbCheck_LnkBus_BFWKey_BFAttivo
        '
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.Location = New System.Drawing.Point(494, 75)
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.Name = "lbCheck_LnkBus_BFWKey_BFAttivo"
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_BFWKey_BFAttivo.UseMnemonic = False
        '
        'lbCheck_LnkBus_BFWKey_PathInst
        '
        Me.lbCheck_LnkBus_BFWKey_PathInst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_BFWKey_PathInst.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_BFWKey_PathInst.Location = New System.Drawing.Point(494, 51)
        Me.lbCheck_LnkBus_BFWKey_PathInst.Name = "lbCheck_LnkBus_BFWKey_PathInst"
        Me.lbCheck_LnkBus_BFWKey_PathInst.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_BFWKey_PathInst.UseMnemonic = False
        '
        'lbCheck_LnkBus_BFWKeyByTxt
        '
        Me.lbCheck_LnkBus_BFWKeyByTxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_BFWKeyByTxt.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_BFWKeyByTxt.Location = New System.Drawing.Point(494, 3)
        Me.lbCheck_LnkBus_BFWKeyByTxt.Name = "lbCheck_LnkBus_BFWKeyByTxt"
        Me.lbCheck_LnkBus_BFWKeyByTxt.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_BFWKeyByTxt.UseMnemonic = False
        '
        'lbCheck_LnkBus_BFWKey
        '
        Me.lbCheck_LnkBus_BFWKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_LnkBus_BFWKey.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_LnkBus_BFWKey.Location = New System.Drawing.Point(494, 27)
        Me.lbCheck_LnkBus_BFWKey.Name = "lbCheck_LnkBus_BFWKey"
        Me.lbCheck_LnkBus_BFWKey.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_LnkBus_BFWKey.UseMnemonic = False
        '
        'lbLnkBus_BFWKeyByTxt
        '
        Me.lbLnkBus_BFWKeyByTxt.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_BFWKeyByTxt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_BFWKeyByTxt.Location = New System.Drawing.Point(4, 3)
        Me.lbLnkBus_BFWKeyByTxt.Name = "lbLnkBus_BFWKeyByTxt"
        Me.lbLnkBus_BFWKeyByTxt.Size = New System.Drawing.Size(160, 20)
        Me.lbLnkBus_BFWKeyByTxt.Text = "[BF_Key_LanveRen.txt]"
        Me.lbLnkBus_BFWKeyByTxt.UseMnemonic = False
        '
        'edLnkBus_BFWKeyByTxt
        '
        Me.edLnkBus_BFWKeyByTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_BFWKeyByTxt.EditValue = ""
        Me.edLnkBus_BFWKeyByTxt.Location = New System.Drawing.Point(170, 3)
        Me.edLnkBus_BFWKeyByTxt.Name = "edLnkBus_BFWKeyByTxt"
        Me.edLnkBus_BFWKeyByTxt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_BFWKeyByTxt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_BFWKeyByTxt.Properties.AutoHeight = False
        Me.edLnkBus_BFWKeyByTxt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_BFWKeyByTxt.Properties.MaxLength = 65536
        Me.edLnkBus_BFWKeyByTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_BFWKeyByTxt.Size = New System.Drawing.Size(312, 20)
        '
        'lbLnkBus_BFWKey_BFAttivo
        '
        Me.lbLnkBus_BFWKey_BFAttivo.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_BFWKey_BFAttivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_BFWKey_BFAttivo.Location = New System.Drawing.Point(22, 75)
        Me.lbLnkBus_BFWKey_BFAttivo.Name = "lbLnkBus_BFWKey_BFAttivo"
        Me.lbLnkBus_BFWKey_BFAttivo.Size = New System.Drawing.Size(132, 20)
        Me.lbLnkBus_BFWKey_BFAttivo.Text = "[BusinessFileAttivo]"
        Me.lbLnkBus_BFWKey_BFAttivo.UseMnemonic = False
        '
        'edLnkBus_BFWKey_BFAttivo
        '
        Me.edLnkBus_BFWKey_BFAttivo.EditValue = ""
        Me.edLnkBus_BFWKey_BFAttivo.Location = New System.Drawing.Point(154, 75)
        Me.edLnkBus_BFWKey_BFAttivo.Name = "edLnkBus_BFWKey_BFAttivo"
        Me.edLnkBus_BFWKey_BFAttivo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_BFWKey_BFAttivo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_BFWKey_BFAttivo.Properties.AutoHeight = False
        Me.edLnkBus_BFWKey_BFAttivo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_BFWKey_BFAttivo.Properties.MaxLength = 65536
        Me.edLnkBus_BFWKey_BFAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_BFWKey_BFAttivo.Size = New System.Drawing.Size(48, 20)
        '
        'edLnkBus_PathAgg
        '
        Me.edLnkBus_PathAgg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_PathAgg.EditValue = ""
        Me.edLnkBus_PathAgg.Location = New System.Drawing.Point(106, 123)
        Me.edLnkBus_PathAgg.Name = "edLnkBus_PathAgg"
        Me.edLnkBus_PathAgg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_PathAgg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_PathAgg.Properties.AutoHeight = False
        Me.edLnkBus_PathAgg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_PathAgg.Properties.MaxLength = 65536
        Me.edLnkBus_PathAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_PathAgg.Size = New System.Drawing.Size(376, 20)
        '
        'edLnkBus_PathRpt
        '
        Me.edLnkBus_PathRpt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_PathRpt.EditValue = ""
        Me.edLnkBus_PathRpt.Location = New System.Drawing.Point(106, 99)
        Me.edLnkBus_PathRpt.Name = "edLnkBus_PathRpt"
        Me.edLnkBus_PathRpt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_PathRpt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_PathRpt.Properties.AutoHeight = False
        Me.edLnkBus_PathRpt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_PathRpt.Properties.MaxLength = 65536
        Me.edLnkBus_PathRpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_PathRpt.Size = New System.Drawing.Size(376, 20)
        '
        'edLnkBus_BFWKey_PathInst
        '
        Me.edLnkBus_BFWKey_PathInst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_BFWKey_PathInst.EditValue = ""
        Me.edLnkBus_BFWKey_PathInst.Location = New System.Drawing.Point(158, 51)
        Me.edLnkBus_BFWKey_PathInst.Name = "edLnkBus_BFWKey_PathInst"
        Me.edLnkBus_BFWKey_PathInst.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_BFWKey_PathInst.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_BFWKey_PathInst.Properties.AutoHeight = False
        Me.edLnkBus_BFWKey_PathInst.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_BFWKey_PathInst.Properties.MaxLength = 65536
        Me.edLnkBus_BFWKey_PathInst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_BFWKey_PathInst.Size = New System.Drawing.Size(324, 20)
        '
        'edLnkBus_BFWKey
        '
        Me.edLnkBus_BFWKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edLnkBus_BFWKey.EditValue = ""
        Me.edLnkBus_BFWKey.Location = New System.Drawing.Point(106, 27)
        Me.edLnkBus_BFWKey.Name = "edLnkBus_BFWKey"
        Me.edLnkBus_BFWKey.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLnkBus_BFWKey.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLnkBus_BFWKey.Properties.AutoHeight = False
        Me.edLnkBus_BFWKey.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edLnkBus_BFWKey.Properties.MaxLength = 65536
        Me.edLnkBus_BFWKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLnkBus_BFWKey.Size = New System.Drawing.Size(376, 20)
        '
        'lbLnkBus_BFWKey_PathInst
        '
        Me.lbLnkBus_BFWKey_PathInst.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_BFWKey_PathInst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_BFWKey_PathInst.Location = New System.Drawing.Point(22, 51)
        Me.lbLnkBus_BFWKey_PathInst.Name = "lbLnkBus_BFWKey_PathInst"
        Me.lbLnkBus_BFWKey_PathInst.Size = New System.Drawing.Size(128, 20)
        Me.lbLnkBus_BFWKey_PathInst.Text = "[PathInstallazione]"
        Me.lbLnkBus_BFWKey_PathInst.UseMnemonic = False
        '
        'lbLnkBus_PathAgg
        '
        Me.lbLnkBus_PathAgg.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_PathAgg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_PathAgg.Location = New System.Drawing.Point(4, 123)
        Me.lbLnkBus_PathAgg.Name = "lbLnkBus_PathAgg"
        Me.lbLnkBus_PathAgg.Size = New System.Drawing.Size(76, 20)
        Me.lbLnkBus_PathAgg.Text = "Path AGG"
        Me.lbLnkBus_PathAgg.UseMnemonic = False
        '
        'lbLnkBus_PathRpt
        '
        Me.lbLnkBus_PathRpt.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_PathRpt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_PathRpt.Location = New System.Drawing.Point(4, 99)
        Me.lbLnkBus_PathRpt.Name = "lbLnkBus_PathRpt"
        Me.lbLnkBus_PathRpt.Size = New System.Drawing.Size(76, 20)
        Me.lbLnkBus_PathRpt.Text = "Path RPT"
        Me.lbLnkBus_PathRpt.UseMnemonic = False
        '
        'lbLnkBus_BFWKey
        '
        Me.lbLnkBus_BFWKey.BackColor = System.Drawing.Color.Transparent
        Me.lbLnkBus_BFWKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbLnkBus_BFWKey.Location = New System.Drawing.Point(4, 27)
        Me.lbLnkBus_BFWKey.Name = "lbLnkBus_BFWKey"
        Me.lbLnkBus_BFWKey.Size = New System.Drawing.Size(92, 20)
        Me.lbLnkBus_BFWKey.Text = "[WinRegKey]"
        Me.lbLnkBus_BFWKey.UseMnemonic = False
        '
        'pnDb
        '
        Me.pnDb.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDb.Controls.Add(Me.fmDLL)
        Me.pnDb.Controls.Add(Me.fmDB)
        Me.pnDb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDb.Location = New System.Drawing.Point(0, 267)
        Me.pnDb.Name = "pnDb"
        Me.pnDb.Size = New System.Drawing.Size(1045, 244)
        '
        'fmDLL
        '
        Me.fmDLL.AllowDrop = True
        Me.fmDLL.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDLL.Appearance.Options.UseBackColor = True
        Me.fmDLL.CaptionImageLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.fmDLL.Controls.Add(Me.fpDLL)
        Me.fmDLL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmDLL.Location = New System.Drawing.Point(0, 128)
        Me.fmDLL.Name = "fmDLL"
        Me.fmDLL.Size = New System.Drawing.Size(1045, 116)
        Me.fmDLL.Text = "CHECK INTEGRAZIONE"
        '
        'fpDLL
        '
        Me.fpDLL.AllowDrop = True
        Me.fpDLL.AutoScroll = True
        Me.fpDLL.Controls.Add(Me.fmAssemblyBus)
        Me.fpDLL.Controls.Add(Me.fmAssemblyBf)
        Me.fpDLL.Controls.Add(Me.fmAssemblyMissing)
        Me.fpDLL.Controls.Add(Me.fmModuliAbilitati)
        Me.fpDLL.Controls.Add(Me.fmMsgIntegrazione)
        Me.fpDLL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpDLL.Location = New System.Drawing.Point(2, 21)
        Me.fpDLL.Name = "fpDLL"
        Me.fpDLL.Size = New System.Drawing.Size(1041, 93)
        Me.fpDLL.TabIndex = 0
        '
        'fmAssemblyBus
        '
        Me.fmAssemblyBus.AllowDrop = True
        Me.fmAssemblyBus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssemblyBus.Appearance.Options.UseBackColor = True
        Me.fmAssemblyBus.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmAssemblyBus.AppearanceCaption.Options.UseFont = True
        Me.fmAssemblyBus.Controls.Add(Me.lsAssemblyBus)
        Me.fmAssemblyBus.Location = New System.Drawing.Point(4, 4)
        Me.fmAssemblyBus.Name = "fmAssemblyBus"
        Me.fmAssemblyBus.Size = New System.Drawing.Size(150, 150)
        Me.fmAssemblyBus.Text = "DLL BIN BUSINES"
        '
        'lsAssemblyBus
        '
        Me.lsAssemblyBus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsAssemblyBus.ItemHeight = 14
        Me.lsAssemblyBus.Location = New System.Drawing.Point(2, 21)
        Me.lsAssemblyBus.Name = "lsAssemblyBus"
        Me.lsAssemblyBus.Size = New System.Drawing.Size(146, 127)
        Me.lsAssemblyBus.TabIndex = 0
        '
        'fmAssemblyBf
        '
        Me.fmAssemblyBf.AllowDrop = True
        Me.fmAssemblyBf.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssemblyBf.Appearance.Options.UseBackColor = True
        Me.fmAssemblyBf.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmAssemblyBf.AppearanceCaption.Options.UseFont = True
        Me.fmAssemblyBf.Controls.Add(Me.lsAssemblyBf)
        Me.fmAssemblyBf.Location = New System.Drawing.Point(162, 4)
        Me.fmAssemblyBf.Name = "fmAssemblyBf"
        Me.fmAssemblyBf.Size = New System.Drawing.Size(250, 150)
        Me.fmAssemblyBf.Text = "DLL BIN BUSINESSFILE"
        '
        'lsAssemblyBf
        '
        Me.lsAssemblyBf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsAssemblyBf.ItemHeight = 14
        Me.lsAssemblyBf.Location = New System.Drawing.Point(2, 21)
        Me.lsAssemblyBf.Name = "lsAssemblyBf"
        Me.lsAssemblyBf.Size = New System.Drawing.Size(246, 127)
        Me.lsAssemblyBf.TabIndex = 1
        '
        'fmAssemblyMissing
        '
        Me.fmAssemblyMissing.AllowDrop = True
        Me.fmAssemblyMissing.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAssemblyMissing.Appearance.Options.UseBackColor = True
        Me.fmAssemblyMissing.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmAssemblyMissing.AppearanceCaption.Options.UseFont = True
        Me.fmAssemblyMissing.Controls.Add(Me.lsAssemblyMissing)
        Me.fmAssemblyMissing.Location = New System.Drawing.Point(420, 4)
        Me.fmAssemblyMissing.Name = "fmAssemblyMissing"
        Me.fmAssemblyMissing.Size = New System.Drawing.Size(248, 148)
        Me.fmAssemblyMissing.Text = "ASSEMBLY BF MANCANTI"
        '
        'lsAssemblyMissing
        '
        Me.lsAssemblyMissing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsAssemblyMissing.ItemHeight = 14
        Me.lsAssemblyMissing.Location = New System.Drawing.Point(2, 21)
        Me.lsAssemblyMissing.Name = "lsAssemblyMissing"
        Me.lsAssemblyMissing.Size = New System.Drawing.Size(244, 125)
        Me.lsAssemblyMissing.TabIndex = 1
        '
        'fmModuliAbilitati
        '
        Me.fmModuliAbilitati.AllowDrop = True
        Me.fmModuliAbilitati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmModuliAbilitati.Appearance.Options.UseBackColor = True
        Me.fmModuliAbilitati.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmModuliAbilitati.AppearanceCaption.Options.UseFont = True
        Me.fmModuliAbilitati.Controls.Add(Me.lsModuliAbilitati)
        Me.fmModuliAbilitati.Location = New System.Drawing.Point(4, 162)
        Me.fmModuliAbilitati.Name = "fmModuliAbilitati"
        Me.fmModuliAbilitati.Size = New System.Drawing.Size(665, 150)
        Me.fmModuliAbilitati.Text = "MODULI BUSINESS FILE"
        '
        'lsModuliAbilitati
        '
        Me.lsModuliAbilitati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsModuliAbilitati.ItemHeight = 14
        Me.lsModuliAbilitati.Location = New System.Drawing.Point(2, 21)
        Me.lsModuliAbilitati.Name = "lsModuliAbilitati"
        Me.lsModuliAbilitati.Size = New System.Drawing.Size(661, 127)
        Me.lsModuliAbilitati.TabIndex = 0
        '
        'fmMsgIntegrazione
        '
        Me.fmMsgIntegrazione.AllowDrop = True
        Me.fmMsgIntegrazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmMsgIntegrazione.Appearance.Options.UseBackColor = True
        Me.fmMsgIntegrazione.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmMsgIntegrazione.AppearanceCaption.Options.UseFont = True
        Me.fmMsgIntegrazione.CaptionImageLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.fmMsgIntegrazione.Controls.Add(Me.lsMsgIntegrazione)
        Me.fmMsgIntegrazione.Location = New System.Drawing.Point(4, 320)
        Me.fmMsgIntegrazione.Name = "fmMsgIntegrazione"
        Me.fmMsgIntegrazione.Size = New System.Drawing.Size(665, 150)
        Me.fmMsgIntegrazione.Text = "MESSAGGI INTEGRAZIONE"
        '
        'lsMsgIntegrazione
        '
        Me.lsMsgIntegrazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsMsgIntegrazione.ItemHeight = 14
        Me.lsMsgIntegrazione.Location = New System.Drawing.Point(2, 21)
        Me.lsMsgIntegrazione.Name = "lsMsgIntegrazione"
        Me.lsMsgIntegrazione.Size = New System.Drawing.Size(661, 127)
        Me.lsMsgIntegrazione.TabIndex = 2
        '
        'fmDB
        '
        Me.fmDB.AllowDrop = True
        Me.fmDB.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDB.Appearance.Options.UseBackColor = True
        Me.fmDB.CaptionImageLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.fmDB.Controls.Add(Me.pnArc)
        Me.fmDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.fmDB.Location = New System.Drawing.Point(0, 0)
        Me.fmDB.Name = "fmDB"
        Me.fmDB.Size = New System.Drawing.Size(1045, 128)
        Me.fmDB.Text = "DATABASE"
        '
        'pnArc
        '
        Me.pnArc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArc.Controls.Add(Me.pnDbBusBF)
        Me.pnArc.Controls.Add(Me.pnDbBus)
        Me.pnArc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnArc.Location = New System.Drawing.Point(2, 21)
        Me.pnArc.Name = "pnArc"
        Me.pnArc.Size = New System.Drawing.Size(1041, 105)
        '
        'pnDbBusBF
        '
        Me.pnDbBusBF.Appearance.BackColor = System.Drawing.Color.DarkOrange
        Me.pnDbBusBF.Appearance.Options.UseBackColor = True
        Me.pnDbBusBF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDbBusBF.Controls.Add(Me.lbCheck_DbBusBF_Utente)
        Me.pnDbBusBF.Controls.Add(Me.lbCheck_DbBusBF_Ditta)
        Me.pnDbBusBF.Controls.Add(Me.lbCheck_DbBusBF_Azienda)
        Me.pnDbBusBF.Controls.Add(Me.lbCheck_DbBusBF_Arcproc)
        Me.pnDbBusBF.Controls.Add(Me.lbDbBusBF_Utente)
        Me.pnDbBusBF.Controls.Add(Me.lbDbBusBF_Ditta)
        Me.pnDbBusBF.Controls.Add(Me.edDbBusBF_Utente)
        Me.pnDbBusBF.Controls.Add(Me.edDbBusBF_Ditta)
        Me.pnDbBusBF.Controls.Add(Me.edDbBusBF_Azienda)
        Me.pnDbBusBF.Controls.Add(Me.edDbBusBF_Arcproc)
        Me.pnDbBusBF.Controls.Add(Me.lbDbBusBF_Azienda)
        Me.pnDbBusBF.Controls.Add(Me.lbDbBusBF_Arcproc)
        Me.pnDbBusBF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDbBusBF.Location = New System.Drawing.Point(520, 0)
        Me.pnDbBusBF.Name = "pnDbBusBF"
        Me.pnDbBusBF.Size = New System.Drawing.Size(521, 105)
        '
        'lbCheck_DbBusBF_Utente
        '
        Me.lbCheck_DbBusBF_Utente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBusBF_Utente.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBusBF_Utente.Location = New System.Drawing.Point(488, 75)
        Me.lbCheck_DbBusBF_Utente.Name = "lbCheck_DbBusBF_Utente"
        Me.lbCheck_DbBusBF_Utente.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBusBF_Utente.UseMnemonic = False
        '
        'lbCheck_DbBusBF_Ditta
        '
        Me.lbCheck_DbBusBF_Ditta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBusBF_Ditta.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBusBF_Ditta.Location = New System.Drawing.Point(488, 51)
        Me.lbCheck_DbBusBF_Ditta.Name = "lbCheck_DbBusBF_Ditta"
        Me.lbCheck_DbBusBF_Ditta.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBusBF_Ditta.UseMnemonic = False
        '
        'lbCheck_DbBusBF_Azienda
        '
        Me.lbCheck_DbBusBF_Azienda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBusBF_Azienda.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBusBF_Azienda.Location = New System.Drawing.Point(488, 27)
        Me.lbCheck_DbBusBF_Azienda.Name = "lbCheck_DbBusBF_Azienda"
        Me.lbCheck_DbBusBF_Azienda.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBusBF_Azienda.UseMnemonic = False
        '
        'lbCheck_DbBusBF_Arcproc
        '
        Me.lbCheck_DbBusBF_Arcproc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBusBF_Arcproc.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBusBF_Arcproc.Location = New System.Drawing.Point(488, 3)
        Me.lbCheck_DbBusBF_Arcproc.Name = "lbCheck_DbBusBF_Arcproc"
        Me.lbCheck_DbBusBF_Arcproc.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBusBF_Arcproc.UseMnemonic = False
        '
        'lbDbBusBF_Utente
        '
        Me.lbDbBusBF_Utente.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBusBF_Utente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBusBF_Utente.Location = New System.Drawing.Point(4, 75)
        Me.lbDbBusBF_Utente.Name = "lbDbBusBF_Utente"
        Me.lbDbBusBF_Utente.Size = New System.Drawing.Size(76, 20)
        Me.lbDbBusBF_Utente.Text = "Utente"
        Me.lbDbBusBF_Utente.UseMnemonic = False
        '
        'lbDbBusBF_Ditta
        '
        Me.lbDbBusBF_Ditta.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBusBF_Ditta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBusBF_Ditta.Location = New System.Drawing.Point(4, 51)
        Me.lbDbBusBF_Ditta.Name = "lbDbBusBF_Ditta"
        Me.lbDbBusBF_Ditta.Size = New System.Drawing.Size(76, 20)
        Me.lbDbBusBF_Ditta.Text = "Ditta"
        Me.lbDbBusBF_Ditta.UseMnemonic = False
        '
        'edDbBusBF_Utente
        '
        Me.edDbBusBF_Utente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBusBF_Utente.EditValue = ""
        Me.edDbBusBF_Utente.Location = New System.Drawing.Point(88, 75)
        Me.edDbBusBF_Utente.Name = "edDbBusBF_Utente"
        Me.edDbBusBF_Utente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBusBF_Utente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBusBF_Utente.Properties.AutoHeight = False
        Me.edDbBusBF_Utente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBusBF_Utente.Properties.MaxLength = 65536
        Me.edDbBusBF_Utente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBusBF_Utente.Size = New System.Drawing.Size(392, 20)
        '
        'edDbBusBF_Ditta
        '
        Me.edDbBusBF_Ditta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBusBF_Ditta.EditValue = ""
        Me.edDbBusBF_Ditta.Location = New System.Drawing.Point(88, 51)
        Me.edDbBusBF_Ditta.Name = "edDbBusBF_Ditta"
        Me.edDbBusBF_Ditta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBusBF_Ditta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBusBF_Ditta.Properties.AutoHeight = False
        Me.edDbBusBF_Ditta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBusBF_Ditta.Properties.MaxLength = 65536
        Me.edDbBusBF_Ditta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBusBF_Ditta.Size = New System.Drawing.Size(392, 20)
        '
        'edDbBusBF_Azienda
        '
        Me.edDbBusBF_Azienda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBusBF_Azienda.EditValue = ""
        Me.edDbBusBF_Azienda.Location = New System.Drawing.Point(88, 27)
        Me.edDbBusBF_Azienda.Name = "edDbBusBF_Azienda"
        Me.edDbBusBF_Azienda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBusBF_Azienda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBusBF_Azienda.Properties.AutoHeight = False
        Me.edDbBusBF_Azienda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBusBF_Azienda.Properties.MaxLength = 65536
        Me.edDbBusBF_Azienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBusBF_Azienda.Size = New System.Drawing.Size(392, 20)
        '
        'edDbBusBF_Arcproc
        '
        Me.edDbBusBF_Arcproc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBusBF_Arcproc.EditValue = ""
        Me.edDbBusBF_Arcproc.Location = New System.Drawing.Point(88, 3)
        Me.edDbBusBF_Arcproc.Name = "edDbBusBF_Arcproc"
        Me.edDbBusBF_Arcproc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBusBF_Arcproc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBusBF_Arcproc.Properties.AutoHeight = False
        Me.edDbBusBF_Arcproc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBusBF_Arcproc.Properties.MaxLength = 65536
        Me.edDbBusBF_Arcproc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBusBF_Arcproc.Size = New System.Drawing.Size(392, 20)
        '
        'lbDbBusBF_Azienda
        '
        Me.lbDbBusBF_Azienda.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBusBF_Azienda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBusBF_Azienda.Location = New System.Drawing.Point(4, 27)
        Me.lbDbBusBF_Azienda.Name = "lbDbBusBF_Azienda"
        Me.lbDbBusBF_Azienda.Size = New System.Drawing.Size(80, 20)
        Me.lbDbBusBF_Azienda.Text = "Db Azienda"
        Me.lbDbBusBF_Azienda.UseMnemonic = False
        '
        'lbDbBusBF_Arcproc
        '
        Me.lbDbBusBF_Arcproc.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBusBF_Arcproc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBusBF_Arcproc.Location = New System.Drawing.Point(4, 3)
        Me.lbDbBusBF_Arcproc.Name = "lbDbBusBF_Arcproc"
        Me.lbDbBusBF_Arcproc.Size = New System.Drawing.Size(76, 20)
        Me.lbDbBusBF_Arcproc.Text = "Arcproc"
        Me.lbDbBusBF_Arcproc.UseMnemonic = False
        '
        'pnDbBus
        '
        Me.pnDbBus.Appearance.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.pnDbBus.Appearance.Options.UseBackColor = True
        Me.pnDbBus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDbBus.Controls.Add(Me.lbCheck_DbBus_Utente)
        Me.pnDbBus.Controls.Add(Me.lbCheck_DbBus_Ditta)
        Me.pnDbBus.Controls.Add(Me.lbCheck_DbBus_Azienda)
        Me.pnDbBus.Controls.Add(Me.lbCheck_DbBus_Arcproc)
        Me.pnDbBus.Controls.Add(Me.lbDbBus_Utente)
        Me.pnDbBus.Controls.Add(Me.lbDbBus_Ditta)
        Me.pnDbBus.Controls.Add(Me.edDbBus_Utente)
        Me.pnDbBus.Controls.Add(Me.edDbBus_Ditta)
        Me.pnDbBus.Controls.Add(Me.edDbBus_Azienda)
        Me.pnDbBus.Controls.Add(Me.edDbBus_Arcproc)
        Me.pnDbBus.Controls.Add(Me.lbDbBus_Azienda)
        Me.pnDbBus.Controls.Add(Me.lbDbBus_Arcproc)
        Me.pnDbBus.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnDbBus.Location = New System.Drawing.Point(0, 0)
        Me.pnDbBus.Name = "pnDbBus"
        Me.pnDbBus.Size = New System.Drawing.Size(520, 105)
        '
        'lbCheck_DbBus_Utente
        '
        Me.lbCheck_DbBus_Utente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBus_Utente.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBus_Utente.Location = New System.Drawing.Point(492, 75)
        Me.lbCheck_DbBus_Utente.Name = "lbCheck_DbBus_Utente"
        Me.lbCheck_DbBus_Utente.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBus_Utente.UseMnemonic = False
        '
        'lbCheck_DbBus_Ditta
        '
        Me.lbCheck_DbBus_Ditta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBus_Ditta.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBus_Ditta.Location = New System.Drawing.Point(492, 51)
        Me.lbCheck_DbBus_Ditta.Name = "lbCheck_DbBus_Ditta"
        Me.lbCheck_DbBus_Ditta.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBus_Ditta.UseMnemonic = False
        '
        'lbCheck_DbBus_Azienda
        '
        Me.lbCheck_DbBus_Azienda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBus_Azienda.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBus_Azienda.Location = New System.Drawing.Point(492, 27)
        Me.lbCheck_DbBus_Azienda.Name = "lbCheck_DbBus_Azienda"
        Me.lbCheck_DbBus_Azienda.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBus_Azienda.UseMnemonic = False
        '
        'lbCheck_DbBus_Arcproc
        '
        Me.lbCheck_DbBus_Arcproc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCheck_DbBus_Arcproc.BackColor = System.Drawing.Color.Silver
        Me.lbCheck_DbBus_Arcproc.Location = New System.Drawing.Point(492, 3)
        Me.lbCheck_DbBus_Arcproc.Name = "lbCheck_DbBus_Arcproc"
        Me.lbCheck_DbBus_Arcproc.Size = New System.Drawing.Size(20, 20)
        Me.lbCheck_DbBus_Arcproc.UseMnemonic = False
        '
        'lbDbBus_Utente
        '
        Me.lbDbBus_Utente.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBus_Utente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBus_Utente.Location = New System.Drawing.Point(4, 75)
        Me.lbDbBus_Utente.Name = "lbDbBus_Utente"
        Me.lbDbBus_Utente.Size = New System.Drawing.Size(72, 20)
        Me.lbDbBus_Utente.Text = "Utente"
        Me.lbDbBus_Utente.UseMnemonic = False
        '
        'lbDbBus_Ditta
        '
        Me.lbDbBus_Ditta.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBus_Ditta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBus_Ditta.Location = New System.Drawing.Point(4, 51)
        Me.lbDbBus_Ditta.Name = "lbDbBus_Ditta"
        Me.lbDbBus_Ditta.Size = New System.Drawing.Size(72, 20)
        Me.lbDbBus_Ditta.Text = "Ditta"
        Me.lbDbBus_Ditta.UseMnemonic = False
        '
        'edDbBus_Utente
        '
        Me.edDbBus_Utente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBus_Utente.EditValue = ""
        Me.edDbBus_Utente.Location = New System.Drawing.Point(84, 75)
        Me.edDbBus_Utente.Name = "edDbBus_Utente"
        Me.edDbBus_Utente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBus_Utente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBus_Utente.Properties.AutoHeight = False
        Me.edDbBus_Utente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBus_Utente.Properties.MaxLength = 65536
        Me.edDbBus_Utente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBus_Utente.Size = New System.Drawing.Size(396, 20)
        '
        'edDbBus_Ditta
        '
        Me.edDbBus_Ditta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBus_Ditta.EditValue = ""
        Me.edDbBus_Ditta.Location = New System.Drawing.Point(84, 51)
        Me.edDbBus_Ditta.Name = "edDbBus_Ditta"
        Me.edDbBus_Ditta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBus_Ditta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBus_Ditta.Properties.AutoHeight = False
        Me.edDbBus_Ditta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBus_Ditta.Properties.MaxLength = 65536
        Me.edDbBus_Ditta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBus_Ditta.Size = New System.Drawing.Size(396, 20)
        '
        'edDbBus_Azienda
        '
        Me.edDbBus_Azienda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBus_Azienda.EditValue = ""
        Me.edDbBus_Azienda.Location = New System.Drawing.Point(84, 27)
        Me.edDbBus_Azienda.Name = "edDbBus_Azienda"
        Me.edDbBus_Azienda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBus_Azienda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBus_Azienda.Properties.AutoHeight = False
        Me.edDbBus_Azienda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBus_Azienda.Properties.MaxLength = 65536
        Me.edDbBus_Azienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBus_Azienda.Size = New System.Drawing.Size(396, 20)
        '
        'edDbBus_Arcproc
        '
        Me.edDbBus_Arcproc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDbBus_Arcproc.EditValue = ""
        Me.edDbBus_Arcproc.Location = New System.Drawing.Point(84, 3)
        Me.edDbBus_Arcproc.Name = "edDbBus_Arcproc"
        Me.edDbBus_Arcproc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDbBus_Arcproc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDbBus_Arcproc.Properties.AutoHeight = False
        Me.edDbBus_Arcproc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDbBus_Arcproc.Properties.MaxLength = 65536
        Me.edDbBus_Arcproc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDbBus_Arcproc.Size = New System.Drawing.Size(396, 20)
        '
        'lbDbBus_Azienda
        '
        Me.lbDbBus_Azienda.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBus_Azienda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBus_Azienda.Location = New System.Drawing.Point(4, 27)
        Me.lbDbBus_Azienda.Name = "lbDbBus_Azienda"
        Me.lbDbBus_Azienda.Size = New System.Drawing.Size(80, 20)
        Me.lbDbBus_Azienda.Text = "Db Azienda"
        Me.lbDbBus_Azienda.UseMnemonic = False
        '
        'lbDbBus_Arcproc
        '
        Me.lbDbBus_Arcproc.BackColor = System.Drawing.Color.Transparent
        Me.lbDbBus_Arcproc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDbBus_Arcproc.Location = New System.Drawing.Point(4, 3)
        Me.lbDbBus_Arcproc.Name = "lbDbBus_Arcproc"
        Me.lbDbBus_Arcproc.Size = New System.Drawing.Size(72, 20)
        Me.lbDbBus_Arcproc.Text = "Arcproc"
        Me.lbDbBus_Arcproc.UseMnemonic = False
        '
        'pnTop
        '
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbTopBF)
        Me.pnTop.Controls.Add(Me.lbTopBus)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 35)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(1045, 32)
        '
        'lbTopBF
        '
        Me.lbTopBF.BackColor = System.Drawing.Color.DarkOrange
        Me.lbTopBF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTopBF.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbTopBF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTopBF.Location = New System.Drawing.Point(521, 0)
        Me.lbTopBF.Name = "lbTopBF"
        Me.lbTopBF.Size = New System.Drawing.Size(524, 32)
        Me.lbTopBF.Text = "BUSINESS FILE"
        Me.lbTopBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTopBF.UseMnemonic = False
        '
        'lbTopBus
        '
        Me.lbTopBus.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.lbTopBus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTopBus.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbTopBus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTopBus.Location = New System.Drawing.Point(0, 0)
        Me.lbTopBus.Name = "lbTopBus"
        Me.lbTopBus.Size = New System.Drawing.Size(520, 32)
        Me.lbTopBus.Text = "BUSINESS"
        Me.lbTopBus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTopBus.UseMnemonic = False
        '
        'FRMQQCKIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1045, 511)
        Me.Controls.Add(Me.pnDb)
        Me.Controls.Add(Me.fmLnk)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.Name = "FRMQQCKIN"
        Me.Text = "CHECK INTEGRAZIONE BUSINESSFILE : DATA BASE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmLnk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLnk.ResumeLayout(False)
        CType(Me.pnLnkBF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLnkBF.ResumeLayout(False)
        CType(Me.edLnkBF_AccDbIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBF_BusConn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBF_PathAgg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBF_PathRpt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBF_DbName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBF_Sql.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLnkBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLnkBus.ResumeLayout(False)
        CType(Me.edLnkBus_ObjBusf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_BFWKeyByTxt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_BFWKey_BFAttivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_PathAgg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_PathRpt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_BFWKey_PathInst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLnkBus_BFWKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDb.ResumeLayout(False)
        CType(Me.fmDLL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDLL.ResumeLayout(False)
        Me.fpDLL.ResumeLayout(False)
        CType(Me.fmAssemblyBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAssemblyBus.ResumeLayout(False)
        CType(Me.lsAssemblyBus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAssemblyBf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAssemblyBf.ResumeLayout(False)
        CType(Me.lsAssemblyBf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAssemblyMissing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAssemblyMissing.ResumeLayout(False)
        CType(Me.lsAssemblyMissing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmModuliAbilitati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmModuliAbilitati.ResumeLayout(False)
        CType(Me.lsModuliAbilitati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmMsgIntegrazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmMsgIntegrazione.ResumeLayout(False)
        CType(Me.lsMsgIntegrazione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDB.ResumeLayout(False)
        CType(Me.pnArc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArc.ResumeLayout(False)
        CType(Me.pnDbBusBF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDbBusBF.ResumeLayout(False)
        CType(Me.edDbBusBF_Utente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBusBF_Ditta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBusBF_Azienda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBusBF_Arcproc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDbBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDbBus.ResumeLayout(False)
        CType(Me.edDbBus_Utente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBus_Ditta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBus_Azienda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDbBus_Arcproc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
