<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMAGGSTATIDOCEASY
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMAGGSTATIDOCEASY))
        Me.lbDataInizioAgg = New SytaVan.NTSLabel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdEsegui = New SytaVan.NTSButton()
        Me.edDataInizioAgg = New SytaVan.NTSTextBoxData()
        Me.lbDataFineAgg = New SytaVan.NTSLabel()
        Me.edDataFineAgg = New SytaVan.NTSTextBoxData()
        Me.NtsBarManager = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.rbSelezionaDate = New SytaVan.NTSRadioButton()
        Me.rbAggiornaTutte = New SytaVan.NTSRadioButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizioAgg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataFineAgg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbSelezionaDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAggiornaTutte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbDataInizioAgg
        '
        Me.lbDataInizioAgg.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizioAgg.Location = New System.Drawing.Point(12, 99)
        Me.lbDataInizioAgg.Name = "lbDataInizioAgg"
        Me.lbDataInizioAgg.Size = New System.Drawing.Size(131, 13)
        Me.lbDataInizioAgg.Text = "Data inizio aggiornamento"
        Me.lbDataInizioAgg.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(15, 155)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(119, 25)
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdEsegui
        '
        Me.cmdEsegui.Location = New System.Drawing.Point(141, 155)
        Me.cmdEsegui.Name = "cmdEsegui"
        Me.cmdEsegui.Size = New System.Drawing.Size(119, 25)
        Me.cmdEsegui.Text = "&Conferma"
        '
        'edDataInizioAgg
        '
        Me.edDataInizioAgg.Location = New System.Drawing.Point(149, 96)
        Me.edDataInizioAgg.Name = "edDataInizioAgg"
        Me.edDataInizioAgg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizioAgg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizioAgg.Properties.AutoHeight = False
        Me.edDataInizioAgg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizioAgg.Properties.MaxLength = 65536
        Me.edDataInizioAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizioAgg.Size = New System.Drawing.Size(110, 20)
        '
        'lbDataFineAgg
        '
        Me.lbDataFineAgg.BackColor = System.Drawing.Color.Transparent
        Me.lbDataFineAgg.Location = New System.Drawing.Point(282, 99)
        Me.lbDataFineAgg.Name = "lbDataFineAgg"
        Me.lbDataFineAgg.Size = New System.Drawing.Size(126, 13)
        Me.lbDataFineAgg.Text = "Data fine aggiornamento"
        Me.lbDataFineAgg.UseMnemonic = False
        '
        'edDataFineAgg
        '
        Me.edDataFineAgg.Location = New System.Drawing.Point(414, 96)
        Me.edDataFineAgg.Name = "edDataFineAgg"
        Me.edDataFineAgg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataFineAgg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataFineAgg.Properties.AutoHeight = False
        Me.edDataFineAgg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataFineAgg.Properties.MaxLength = 65536
        Me.edDataFineAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataFineAgg.Size = New System.Drawing.Size(110, 20)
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
        Me.BarDockControl1.Size = New System.Drawing.Size(569, 35)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 205)
        Me.BarDockControl2.Size = New System.Drawing.Size(569, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 35)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 170)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(569, 35)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 170)
        '
        'rbSelezionaDate
        '
        Me.rbSelezionaDate.Location = New System.Drawing.Point(12, 71)
        Me.rbSelezionaDate.Name = "rbSelezionaDate"
        Me.rbSelezionaDate.NTSPictureChecked = ""
        Me.rbSelezionaDate.NTSPictureUnchecked = ""
        Me.rbSelezionaDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbSelezionaDate.Properties.Appearance.Options.UseBackColor = True
        Me.rbSelezionaDate.Properties.AutoHeight = False
        Me.rbSelezionaDate.Properties.Caption = "Seleziona per data fattura"
        Me.rbSelezionaDate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rbSelezionaDate.Properties.PictureChecked = CType(resources.GetObject("rbSelezionaDate.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbSelezionaDate.Properties.PictureUnchecked = CType(resources.GetObject("rbSelezionaDate.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbSelezionaDate.Size = New System.Drawing.Size(274, 19)
        '
        'rbAggiornaTutte
        '
        Me.rbAggiornaTutte.Location = New System.Drawing.Point(12, 36)
        Me.rbAggiornaTutte.Name = "rbAggiornaTutte"
        Me.rbAggiornaTutte.NTSPictureChecked = ""
        Me.rbAggiornaTutte.NTSPictureUnchecked = ""
        Me.rbAggiornaTutte.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAggiornaTutte.Properties.Appearance.Options.UseBackColor = True
        Me.rbAggiornaTutte.Properties.AutoHeight = False
        Me.rbAggiornaTutte.Properties.Caption = "Aggiorna tutte le fatture"
        Me.rbAggiornaTutte.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rbAggiornaTutte.Properties.PictureChecked = CType(resources.GetObject("rbAggiornaTutte.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAggiornaTutte.Properties.PictureUnchecked = CType(resources.GetObject("rbAggiornaTutte.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAggiornaTutte.Size = New System.Drawing.Size(274, 19)
        '
        'FRMAGGSTATIDOCEASY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(569, 205)
        Me.Controls.Add(Me.rbAggiornaTutte)
        Me.Controls.Add(Me.rbSelezionaDate)
        Me.Controls.Add(Me.edDataFineAgg)
        Me.Controls.Add(Me.lbDataFineAgg)
        Me.Controls.Add(Me.edDataInizioAgg)
        Me.Controls.Add(Me.cmdEsegui)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.lbDataInizioAgg)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMAGGSTATIDOCEASY"
        Me.Text = "AGGIORNAMENTO STATI DOCEASY"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizioAgg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataFineAgg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbSelezionaDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAggiornaTutte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents NtsBarManager As SytaVan.NTSBarManager
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents rbSelezionaDate As SytaVan.NTSRadioButton
    Friend WithEvents rbAggiornaTutte As SytaVan.NTSRadioButton
    Public WithEvents lbDataInizioAgg As SytaVan.NTSLabel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdEsegui As SytaVan.NTSButton
    Public WithEvents edDataInizioAgg As SytaVan.NTSTextBoxData
    Public WithEvents lbDataFineAgg As SytaVan.NTSLabel
    Public WithEvents edDataFineAgg As SytaVan.NTSTextBoxData
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbImporta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbAzioniDoc As SytaVan.NTSBarButtonItem
    Public WithEvents tlbScaricoNotifiche As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbSelezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDeselezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPulisciFiltri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRileggiChiaviRegistro As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAddManualeDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAddManualeDocPath As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAddManualeNotifica As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAggiornaStatoDocEasy As SytaVan.NTSBarMenuItem
    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMenuRecord As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDocumento As SytaVan.NTSBarSubItem
    Public WithEvents tlbDatiCig As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriAnagraficaCli As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNavigazioneDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewXml As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConXslt As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConXsltDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewAllegati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDownloadAllegati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewNotifiche As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConVisualizzatore As SytaVan.NTSBarMenuItem
End Class
