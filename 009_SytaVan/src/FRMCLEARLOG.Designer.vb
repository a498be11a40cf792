Partial Class FRMCLEARLOG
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

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCLEARLOG))
        Me.cmdOk = New global.SytaVan.NTSButton()
        Me.pnMain = New global.SytaVan.NTSPanel()
        Me.edCancFinoAl = New global.SytaVan.NTSTextBoxData()
        Me.fmDatiCorrenti = New global.SytaVan.NTSGroupBox()
        Me.edLogDataFin = New global.SytaVan.NTSTextBoxStr()
        Me.edLogDataIni = New global.SytaVan.NTSTextBoxStr()
        Me.lbLogDataFin = New global.SytaVan.NTSLabel()
        Me.lbLogDataIni = New global.SytaVan.NTSLabel()
        Me.edNumRecNow = New global.SytaVan.NTSTextBoxNum()
        Me.lbNumRecNow = New global.SytaVan.NTSLabel()
        Me.lbCancFinoAl = New global.SytaVan.NTSLabel()
        Me.fmSimulazione = New global.SytaVan.NTSGroupBox()
        Me.lbRecDelNum = New global.SytaVan.NTSLabel()
        Me.edRecDelPerc = New global.SytaVan.NTSTextBoxNum()
        Me.lbRecDelPerc = New global.SytaVan.NTSLabel()
        Me.edRecDelNum = New global.SytaVan.NTSTextBoxNum()
        Me.NtsBarManager1 = New global.SytaVan.NTSBarManager()
        Me.tlbMain = New global.SytaVan.NTSBar()
        Me.tlbEsci = New global.SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.edCancFinoAl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDatiCorrenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDatiCorrenti.SuspendLayout()
        CType(Me.edLogDataFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLogDataIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumRecNow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSimulazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSimulazione.SuspendLayout()
        CType(Me.edRecDelPerc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRecDelNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(4, 268)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(304, 26)
        Me.cmdOk.Text = "Conferma eliminazione Log fino alla data impostata"
        '
        'pnMain
        '
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.edCancFinoAl)
        Me.pnMain.Controls.Add(Me.fmDatiCorrenti)
        Me.pnMain.Controls.Add(Me.lbCancFinoAl)
        Me.pnMain.Controls.Add(Me.fmSimulazione)
        Me.pnMain.Controls.Add(Me.cmdOk)
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(0, 35)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.Size = New System.Drawing.Size(319, 305)
        '
        'edCancFinoAl
        '
        Me.edCancFinoAl.EditValue = ""
        Me.edCancFinoAl.Location = New System.Drawing.Point(208, 124)
        Me.edCancFinoAl.Name = "edCancFinoAl"
        Me.edCancFinoAl.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCancFinoAl.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCancFinoAl.Properties.AutoHeight = False
        Me.edCancFinoAl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCancFinoAl.Properties.MaxLength = 65536
        Me.edCancFinoAl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCancFinoAl.Size = New System.Drawing.Size(100, 20)
        '
        'fmDatiCorrenti
        '
        Me.fmDatiCorrenti.AllowDrop = True
        Me.fmDatiCorrenti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatiCorrenti.Appearance.Options.UseBackColor = True
        Me.fmDatiCorrenti.Controls.Add(Me.edLogDataFin)
        Me.fmDatiCorrenti.Controls.Add(Me.edLogDataIni)
        Me.fmDatiCorrenti.Controls.Add(Me.lbLogDataFin)
        Me.fmDatiCorrenti.Controls.Add(Me.lbLogDataIni)
        Me.fmDatiCorrenti.Controls.Add(Me.edNumRecNow)
        Me.fmDatiCorrenti.Controls.Add(Me.lbNumRecNow)
        Me.fmDatiCorrenti.Location = New System.Drawing.Point(4, 8)
        Me.fmDatiCorrenti.Name = "fmDatiCorrenti"
        Me.fmDatiCorrenti.Size = New System.Drawing.Size(304, 108)
        Me.fmDatiCorrenti.Text = "DATI CORRENTI LOG "
        '
        'edLogDataFin
        '
        Me.edLogDataFin.EditValue = ""
        Me.edLogDataFin.Location = New System.Drawing.Point(144, 72)
        Me.edLogDataFin.Name = "edLogDataFin"
        Me.edLogDataFin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLogDataFin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLogDataFin.Properties.AutoHeight = False
        Me.edLogDataFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLogDataFin.Properties.MaxLength = 65536
        Me.edLogDataFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLogDataFin.Size = New System.Drawing.Size(100, 20)
        '
        'edLogDataIni
        '
        Me.edLogDataIni.EditValue = ""
        Me.edLogDataIni.Location = New System.Drawing.Point(144, 48)
        Me.edLogDataIni.Name = "edLogDataIni"
        Me.edLogDataIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLogDataIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLogDataIni.Properties.AutoHeight = False
        Me.edLogDataIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLogDataIni.Properties.MaxLength = 65536
        Me.edLogDataIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLogDataIni.Size = New System.Drawing.Size(100, 20)
        '
        'lbLogDataFin
        '
        Me.lbLogDataFin.BackColor = System.Drawing.Color.Transparent
        Me.lbLogDataFin.Location = New System.Drawing.Point(4, 72)
        Me.lbLogDataFin.Name = "lbLogDataFin"
        Me.lbLogDataFin.Size = New System.Drawing.Size(64, 20)
        Me.lbLogDataFin.Text = "Alla data"
        '
        'lbLogDataIni
        '
        Me.lbLogDataIni.BackColor = System.Drawing.Color.Transparent
        Me.lbLogDataIni.Location = New System.Drawing.Point(4, 48)
        Me.lbLogDataIni.Name = "lbLogDataIni"
        Me.lbLogDataIni.Size = New System.Drawing.Size(64, 20)
        Me.lbLogDataIni.Text = "Dalla data"
        '
        'edNumRecNow
        '
        Me.edNumRecNow.EditValue = "0"
        Me.edNumRecNow.Location = New System.Drawing.Point(144, 24)
        Me.edNumRecNow.Name = "edNumRecNow"
        Me.edNumRecNow.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumRecNow.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumRecNow.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumRecNow.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumRecNow.Properties.AutoHeight = False
        Me.edNumRecNow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumRecNow.Properties.MaxLength = 65536
        Me.edNumRecNow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumRecNow.Size = New System.Drawing.Size(60, 20)
        '
        'lbNumRecNow
        '
        Me.lbNumRecNow.BackColor = System.Drawing.Color.Transparent
        Me.lbNumRecNow.Location = New System.Drawing.Point(4, 24)
        Me.lbNumRecNow.Name = "lbNumRecNow"
        Me.lbNumRecNow.Size = New System.Drawing.Size(136, 20)
        Me.lbNumRecNow.Text = "Numero Record nel Log"
        '
        'lbCancFinoAl
        '
        Me.lbCancFinoAl.BackColor = System.Drawing.Color.Transparent
        Me.lbCancFinoAl.Location = New System.Drawing.Point(4, 124)
        Me.lbCancFinoAl.Name = "lbCancFinoAl"
        Me.lbCancFinoAl.Size = New System.Drawing.Size(200, 20)
        Me.lbCancFinoAl.Text = "Elimina Log fino alla data (compresa)"
        '
        'fmSimulazione
        '
        Me.fmSimulazione.AllowDrop = True
        Me.fmSimulazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSimulazione.Appearance.Options.UseBackColor = True
        Me.fmSimulazione.Controls.Add(Me.lbRecDelNum)
        Me.fmSimulazione.Controls.Add(Me.edRecDelPerc)
        Me.fmSimulazione.Controls.Add(Me.lbRecDelPerc)
        Me.fmSimulazione.Controls.Add(Me.edRecDelNum)
        Me.fmSimulazione.Location = New System.Drawing.Point(4, 152)
        Me.fmSimulazione.Name = "fmSimulazione"
        Me.fmSimulazione.Size = New System.Drawing.Size(304, 88)
        Me.fmSimulazione.Text = "SIMULAZIONE "
        '
        'lbRecDelNum
        '
        Me.lbRecDelNum.BackColor = System.Drawing.Color.Transparent
        Me.lbRecDelNum.Location = New System.Drawing.Point(4, 24)
        Me.lbRecDelNum.Name = "lbRecDelNum"
        Me.lbRecDelNum.Size = New System.Drawing.Size(196, 20)
        Me.lbRecDelNum.Text = "Num.Record che verranno eliminati"
        '
        'edRecDelPerc
        '
        Me.edRecDelPerc.EditValue = "0"
        Me.edRecDelPerc.Location = New System.Drawing.Point(204, 48)
        Me.edRecDelPerc.Name = "edRecDelPerc"
        Me.edRecDelPerc.Properties.Appearance.Options.UseTextOptions = True
        Me.edRecDelPerc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRecDelPerc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRecDelPerc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRecDelPerc.Properties.AutoHeight = False
        Me.edRecDelPerc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRecDelPerc.Properties.MaxLength = 65536
        Me.edRecDelPerc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRecDelPerc.Size = New System.Drawing.Size(60, 20)
        '
        'lbRecDelPerc
        '
        Me.lbRecDelPerc.BackColor = System.Drawing.Color.Transparent
        Me.lbRecDelPerc.Location = New System.Drawing.Point(4, 48)
        Me.lbRecDelPerc.Name = "lbRecDelPerc"
        Me.lbRecDelPerc.Size = New System.Drawing.Size(176, 20)
        Me.lbRecDelPerc.Text = "% Record eliminati"
        '
        'edRecDelNum
        '
        Me.edRecDelNum.EditValue = "0"
        Me.edRecDelNum.Location = New System.Drawing.Point(204, 24)
        Me.edRecDelNum.Name = "edRecDelNum"
        Me.edRecDelNum.Properties.Appearance.Options.UseTextOptions = True
        Me.edRecDelNum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRecDelNum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRecDelNum.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRecDelNum.Properties.AutoHeight = False
        Me.edRecDelNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRecDelNum.Properties.MaxLength = 65536
        Me.edRecDelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRecDelNum.Size = New System.Drawing.Size(60, 20)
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 30
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(319, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 340)
        Me.barDockControlBottom.Size = New System.Drawing.Size(319, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 305)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(319, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 305)
        '
        'FRMCLEARLOG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(319, 340)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMCLEARLOG"
        Me.Text = "CANCELLAZIONE LOG "
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        CType(Me.edCancFinoAl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDatiCorrenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDatiCorrenti.ResumeLayout(False)
        CType(Me.edLogDataFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLogDataIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumRecNow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSimulazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSimulazione.ResumeLayout(False)
        CType(Me.edRecDelPerc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRecDelNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnMain As global.SytaVan.NTSPanel
    Public WithEvents NtsBarManager1 As global.SytaVan.NTSBarManager
    Public WithEvents tlbMain As global.SytaVan.NTSBar
    Public WithEvents tlbEsci As global.SytaVan.NTSBarButtonItem
    Public WithEvents edRecDelPerc As global.SytaVan.NTSTextBoxNum
    Public WithEvents edRecDelNum As global.SytaVan.NTSTextBoxNum
    Public WithEvents edNumRecNow As global.SytaVan.NTSTextBoxNum
    Public WithEvents lbRecDelNum As global.SytaVan.NTSLabel
    Public WithEvents edCancFinoAl As global.SytaVan.NTSTextBoxData
    Public WithEvents lbNumRecNow As global.SytaVan.NTSLabel
    Public WithEvents lbCancFinoAl As global.SytaVan.NTSLabel
    Public WithEvents cmdOk As global.SytaVan.NTSButton
    Public WithEvents lbRecDelPerc As global.SytaVan.NTSLabel
    Public WithEvents fmDatiCorrenti As global.SytaVan.NTSGroupBox
    Public WithEvents edLogDataFin As global.SytaVan.NTSTextBoxStr
    Public WithEvents edLogDataIni As global.SytaVan.NTSTextBoxStr
    Public WithEvents lbLogDataFin As global.SytaVan.NTSLabel
    Public WithEvents lbLogDataIni As global.SytaVan.NTSLabel
    Public WithEvents fmSimulazione As global.SytaVan.NTSGroupBox
    Public WithEvents barDockControlTop As global.DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As global.DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As global.DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As global.DevExpress.XtraBars.BarDockControl
End Class
