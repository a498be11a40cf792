Partial Class FRMHHSTBG
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlbGuida As NTSBarButtonItem
    Friend WithEvents tlbEsci As NTSBarButtonItem
    Friend WithEvents cmdConferma As NTSButton
    Friend WithEvents edNumBarcodeDaStampare As NTSTextBoxNum
    Friend WithEvents NtsLabel1 As NTSLabel
    Friend WithEvents cmdEsci As NTSButton
    Friend WithEvents NtsLabel2 As NTSLabel
    Public WithEvents edCodiceBarcodeRistampa As NTSTextBoxStr

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHSTBG))
        Me.NtsBarManager1 = New NTSBarManager
        Me.NtsBar1 = New NTSBar
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.cmdConferma = New NTSButton
        Me.NtsLabel1 = New NTSLabel
        Me.edNumBarcodeDaStampare = New NTSTextBoxNum
        Me.cmdEsci = New NTSButton
        Me.edCodiceBarcodeRistampa = New NTSTextBoxStr
        Me.NtsLabel2 = New NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumBarcodeDaStampare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceBarcodeRistampa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 56
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(514, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 161)
        Me.barDockControlBottom.Size = New System.Drawing.Size(514, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 126)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(514, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 126)
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(308, 126)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(92, 26)
        Me.cmdConferma.Text = "&Conferma"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 38)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.Size = New System.Drawing.Size(168, 20)
        Me.NtsLabel1.Text = "Numero Barcode da stampare"
        '
        'edNumBarcodeDaStampare
        '
        Me.edNumBarcodeDaStampare.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumBarcodeDaStampare.EditValue = "1"
        Me.edNumBarcodeDaStampare.Location = New System.Drawing.Point(176, 38)
        Me.edNumBarcodeDaStampare.Name = "edNumBarcodeDaStampare"
        Me.edNumBarcodeDaStampare.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumBarcodeDaStampare.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumBarcodeDaStampare.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumBarcodeDaStampare.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumBarcodeDaStampare.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumBarcodeDaStampare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumBarcodeDaStampare.Size = New System.Drawing.Size(100, 20)
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(408, 126)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(92, 26)
        Me.cmdEsci.Text = "&Annulla"
        '
        'edCodiceBarcodeRistampa
        '
        Me.edCodiceBarcodeRistampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodiceBarcodeRistampa.Location = New System.Drawing.Point(176, 62)
        Me.edCodiceBarcodeRistampa.Name = "edCodiceBarcodeRistampa"
        Me.edCodiceBarcodeRistampa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceBarcodeRistampa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceBarcodeRistampa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodiceBarcodeRistampa.Properties.MaxLength = 65536
        Me.edCodiceBarcodeRistampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceBarcodeRistampa.Size = New System.Drawing.Size(248, 20)
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 62)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.Size = New System.Drawing.Size(168, 20)
        Me.NtsLabel2.Text = "Codice Barcode da ristampare"
        '
        'FRMHHSTBG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(514, 161)
        Me.Controls.Add(Me.NtsLabel2)
        Me.Controls.Add(Me.edCodiceBarcodeRistampa)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.edNumBarcodeDaStampare)
        Me.Controls.Add(Me.NtsLabel1)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpContext = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMHHSTBG"
        Me.Text = "STAMPA BARCODE GENERICI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumBarcodeDaStampare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceBarcodeRistampa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
