Partial Class FRMSHOWMSG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMSHOWMSG))
        Me.edMsg = New SytaVan.NTSMemoBox()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.edTipo = New SytaVan.NTSTextBoxStr()
        Me.lbTipo = New SytaVan.NTSLabel()
        Me.lbOperazione = New SytaVan.NTSLabel()
        Me.lbUtente = New SytaVan.NTSLabel()
        Me.lbRiferimento = New SytaVan.NTSLabel()
        Me.lbDataOra = New SytaVan.NTSLabel()
        Me.edOperazione = New SytaVan.NTSTextBoxStr()
        Me.edUtente = New SytaVan.NTSTextBoxStr()
        Me.edRiferimento = New SytaVan.NTSTextBoxStr()
        Me.edDataOra = New SytaVan.NTSTextBoxStr()
        Me.pnMsg = New SytaVan.NTSPanel()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.tlbAbilitaDebug = New DevExpress.XtraBars.BarCheckItem()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMsg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOperazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUtente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRiferimento.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataOra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMsg.SuspendLayout()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edMsg
        '
        Me.edMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edMsg.EditValue = ""
        Me.edMsg.Location = New System.Drawing.Point(0, 0)
        Me.edMsg.Name = "edMsg"
        Me.edMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMsg.Size = New System.Drawing.Size(725, 239)
        Me.edMsg.TabIndex = 3
        '
        'pnTop
        '
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.DarkTurquoise
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.edTipo)
        Me.pnTop.Controls.Add(Me.lbTipo)
        Me.pnTop.Controls.Add(Me.lbOperazione)
        Me.pnTop.Controls.Add(Me.lbUtente)
        Me.pnTop.Controls.Add(Me.lbRiferimento)
        Me.pnTop.Controls.Add(Me.lbDataOra)
        Me.pnTop.Controls.Add(Me.edOperazione)
        Me.pnTop.Controls.Add(Me.edUtente)
        Me.pnTop.Controls.Add(Me.edRiferimento)
        Me.pnTop.Controls.Add(Me.edDataOra)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 35)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(725, 68)
        '
        'edTipo
        '
        Me.edTipo.EditValue = ""
        Me.edTipo.Location = New System.Drawing.Point(564, 4)
        Me.edTipo.Name = "edTipo"
        Me.edTipo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTipo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTipo.Properties.AutoHeight = False
        Me.edTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTipo.Properties.MaxLength = 65536
        Me.edTipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTipo.Size = New System.Drawing.Size(48, 20)
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(500, 4)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(60, 20)
        Me.lbTipo.Text = "Tipo"
        '
        'lbOperazione
        '
        Me.lbOperazione.BackColor = System.Drawing.Color.Transparent
        Me.lbOperazione.Location = New System.Drawing.Point(224, 28)
        Me.lbOperazione.Name = "lbOperazione"
        Me.lbOperazione.Size = New System.Drawing.Size(68, 20)
        Me.lbOperazione.Text = "Operazione"
        '
        'lbUtente
        '
        Me.lbUtente.BackColor = System.Drawing.Color.Transparent
        Me.lbUtente.Location = New System.Drawing.Point(224, 4)
        Me.lbUtente.Name = "lbUtente"
        Me.lbUtente.Size = New System.Drawing.Size(60, 20)
        Me.lbUtente.Text = "Utente"
        '
        'lbRiferimento
        '
        Me.lbRiferimento.BackColor = System.Drawing.Color.Transparent
        Me.lbRiferimento.Location = New System.Drawing.Point(4, 28)
        Me.lbRiferimento.Name = "lbRiferimento"
        Me.lbRiferimento.Size = New System.Drawing.Size(68, 20)
        Me.lbRiferimento.Text = "Riferimento"
        '
        'lbDataOra
        '
        Me.lbDataOra.BackColor = System.Drawing.Color.Transparent
        Me.lbDataOra.Location = New System.Drawing.Point(4, 4)
        Me.lbDataOra.Name = "lbDataOra"
        Me.lbDataOra.Size = New System.Drawing.Size(60, 20)
        Me.lbDataOra.Text = "Data:Ora"
        '
        'edOperazione
        '
        Me.edOperazione.EditValue = ""
        Me.edOperazione.Location = New System.Drawing.Point(296, 28)
        Me.edOperazione.Name = "edOperazione"
        Me.edOperazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOperazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOperazione.Properties.AutoHeight = False
        Me.edOperazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOperazione.Properties.MaxLength = 65536
        Me.edOperazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOperazione.Size = New System.Drawing.Size(176, 20)
        '
        'edUtente
        '
        Me.edUtente.EditValue = ""
        Me.edUtente.Location = New System.Drawing.Point(296, 4)
        Me.edUtente.Name = "edUtente"
        Me.edUtente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUtente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUtente.Properties.AutoHeight = False
        Me.edUtente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUtente.Properties.MaxLength = 65536
        Me.edUtente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUtente.Size = New System.Drawing.Size(176, 20)
        '
        'edRiferimento
        '
        Me.edRiferimento.EditValue = ""
        Me.edRiferimento.Location = New System.Drawing.Point(76, 28)
        Me.edRiferimento.Name = "edRiferimento"
        Me.edRiferimento.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRiferimento.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRiferimento.Properties.AutoHeight = False
        Me.edRiferimento.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRiferimento.Properties.MaxLength = 65536
        Me.edRiferimento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRiferimento.Size = New System.Drawing.Size(128, 20)
        '
        'edDataOra
        '
        Me.edDataOra.EditValue = ""
        Me.edDataOra.Location = New System.Drawing.Point(76, 4)
        Me.edDataOra.Name = "edDataOra"
        Me.edDataOra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataOra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataOra.Properties.AutoHeight = False
        Me.edDataOra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataOra.Properties.MaxLength = 65536
        Me.edDataOra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataOra.Size = New System.Drawing.Size(128, 20)
        '
        'pnMsg
        '
        Me.pnMsg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMsg.Controls.Add(Me.edMsg)
        Me.pnMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMsg.Location = New System.Drawing.Point(0, 103)
        Me.pnMsg.Name = "pnMsg"
        Me.pnMsg.Size = New System.Drawing.Size(725, 239)
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(725, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 307)
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.BarDockControl1)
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
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(725, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 342)
        Me.barDockControlBottom.Size = New System.Drawing.Size(725, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 307)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl1.Location = New System.Drawing.Point(725, 35)
        Me.BarDockControl1.Size = New System.Drawing.Size(0, 307)
        '
        'tlbAbilitaDebug
        '
        Me.tlbAbilitaDebug.Caption = "Abilita ambiente di test"
        Me.tlbAbilitaDebug.Id = 29
        Me.tlbAbilitaDebug.Name = "tlbAbilitaDebug"
        '
        'FRMSHOWMSG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(725, 342)
        Me.Controls.Add(Me.pnMsg)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "FRMSHOWMSG"
        Me.Text = "MESSAGGIO DI BUSINESS"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMsg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.edTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOperazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUtente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRiferimento.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataOra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMsg.ResumeLayout(False)
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents edMsg As SytaVan.NTSMemoBox
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents pnMsg As SytaVan.NTSPanel
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents NtsBarButtonItem1 As SytaVan.NTSBarButtonItem
    Public WithEvents lbOperazione As SytaVan.NTSLabel
    Public WithEvents lbUtente As SytaVan.NTSLabel
    Public WithEvents lbRiferimento As SytaVan.NTSLabel
    Public WithEvents lbDataOra As SytaVan.NTSLabel
    Public WithEvents edOperazione As SytaVan.NTSTextBoxStr
    Public WithEvents edUtente As SytaVan.NTSTextBoxStr
    Public WithEvents edRiferimento As SytaVan.NTSTextBoxStr
    Public WithEvents edDataOra As SytaVan.NTSTextBoxStr
    Public WithEvents edTipo As SytaVan.NTSTextBoxStr
    Public WithEvents lbTipo As NTSLabel
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbAbilitaDebug As DevExpress.XtraBars.BarCheckItem
End Class
