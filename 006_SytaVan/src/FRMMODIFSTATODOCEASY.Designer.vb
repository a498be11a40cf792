Partial Class FRMMODIFSTATODOCEASY
    Inherits FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager As SytaVan.NTSBarManager
    Public WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Public WithEvents lbStatoDoceasy As SytaVan.NTSLabel
    Public WithEvents cbStatiDoceasy As SytaVan.NTSComboBox
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdEsegui As SytaVan.NTSButton
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMODIFSTATODOCEASY))
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdEsegui = New SytaVan.NTSButton()
        Me.NtsBarManager = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.lbStatoDoceasy = New SytaVan.NTSLabel()
        Me.cbStatiDoceasy = New SytaVan.NTSComboBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbStatiDoceasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(384, 126)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(88, 26)
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdEsegui
        '
        Me.cmdEsegui.Location = New System.Drawing.Point(288, 126)
        Me.cmdEsegui.Name = "cmdEsegui"
        Me.cmdEsegui.Size = New System.Drawing.Size(88, 26)
        Me.cmdEsegui.Text = "&Conferma"
        '
        'NtsBarManager
        '
        Me.NtsBarManager.AllowCustomization = False
        Me.NtsBarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager.DockControls.Add(Me.BarDockControl1)
        Me.NtsBarManager.DockControls.Add(Me.BarDockControl2)
        Me.NtsBarManager.DockControls.Add(Me.BarDockControl3)
        Me.NtsBarManager.DockControls.Add(Me.BarDockControl4)
        Me.NtsBarManager.Form = Me
        Me.NtsBarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbInfo})
        Me.NtsBarManager.MaxItemId = 96
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbInfo
        '
        Me.tlbInfo.Caption = "Info"
        Me.tlbInfo.Glyph = CType(resources.GetObject("tlbInfo.Glyph"), System.Drawing.Image)
        Me.tlbInfo.Hint = "Info"
        Me.tlbInfo.Id = 61
        Me.tlbInfo.Name = "tlbInfo"
        Me.tlbInfo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 59
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "ESCI"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Hint = "Esci"
        Me.tlbEsci.Id = 60
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(484, 35)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 161)
        Me.BarDockControl2.Size = New System.Drawing.Size(484, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 35)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 126)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(484, 35)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 126)
        '
        'lbStatoDoceasy
        '
        Me.lbStatoDoceasy.BackColor = System.Drawing.Color.Transparent
        Me.lbStatoDoceasy.Location = New System.Drawing.Point(4, 38)
        Me.lbStatoDoceasy.Name = "lbStatoDoceasy"
        Me.lbStatoDoceasy.Size = New System.Drawing.Size(212, 20)
        Me.lbStatoDoceasy.Text = "Stato provider da applicare alle fatture"
        '
        'cbStatiDoceasy
        '
        Me.cbStatiDoceasy.EditValue = "NtsComboBox1"
        Me.cbStatiDoceasy.Location = New System.Drawing.Point(220, 38)
        Me.cbStatiDoceasy.Name = "cbStatiDoceasy"
        Me.cbStatiDoceasy.Properties.AutoHeight = False
        Me.cbStatiDoceasy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbStatiDoceasy.Properties.DropDownRows = 30
        Me.cbStatiDoceasy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbStatiDoceasy.Size = New System.Drawing.Size(236, 20)
        '
        'FRMMODIFSTATODOCEASY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.cbStatiDoceasy)
        Me.Controls.Add(Me.lbStatoDoceasy)
        Me.Controls.Add(Me.cmdEsegui)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMMODIFSTATODOCEASY"
        Me.Text = "MODIFICA MASSIVA STATI DOCEASY"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbStatiDoceasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
