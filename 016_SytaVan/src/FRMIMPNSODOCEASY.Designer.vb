Partial Class FRMIMPNSODOCEASY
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

    Public WithEvents flParametri As NTSFlowLayoutPanel
    Public WithEvents pnParametri As NTSPanel
    Public WithEvents edAcqSingoloID As NTSTextBoxNum
    Public WithEvents rbAcqSingoloID As NTSRadioButton
    Public WithEvents rbAcqStartID As NTSRadioButton
    Public WithEvents edAcqStartID As NTSTextBoxNum
    Public WithEvents rbAcqNewDoc As NTSRadioButton
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbCreaBub As NTSBarMenuItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tlbElabora As NTSBarButtonItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMIMPNSODOCEASY))
        Me.flParametri = New SytaVan.NTSFlowLayoutPanel()
        Me.pnParametri = New SytaVan.NTSPanel()
        Me.edAcqStartID = New SytaVan.NTSTextBoxNum()
        Me.edAcqSingoloID = New SytaVan.NTSTextBoxNum()
        Me.rbAcqNewDoc = New SytaVan.NTSRadioButton()
        Me.rbAcqSingoloID = New SytaVan.NTSRadioButton()
        Me.rbAcqStartID = New SytaVan.NTSRadioButton()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbElabora = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbCreaBub = New SytaVan.NTSBarMenuItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnParametri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnParametri.SuspendLayout()
        CType(Me.edAcqStartID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqNewDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqStartID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flParametri
        '
        Me.flParametri.AllowDrop = True
        Me.flParametri.AutoScroll = True
        Me.flParametri.Location = New System.Drawing.Point(4, 4)
        Me.flParametri.Name = "flParametri"
        Me.flParametri.Size = New System.Drawing.Size(424, 140)
        Me.flParametri.TabIndex = 18
        '
        'pnParametri
        '
        Me.pnParametri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnParametri.Controls.Add(Me.edAcqStartID)
        Me.pnParametri.Controls.Add(Me.edAcqSingoloID)
        Me.pnParametri.Controls.Add(Me.rbAcqNewDoc)
        Me.pnParametri.Controls.Add(Me.rbAcqSingoloID)
        Me.pnParametri.Controls.Add(Me.rbAcqStartID)
        Me.pnParametri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnParametri.Location = New System.Drawing.Point(0, 35)
        Me.pnParametri.Name = "pnParametri"
        Me.pnParametri.Size = New System.Drawing.Size(454, 156)
        '
        'edAcqStartID
        '
        Me.edAcqStartID.EditValue = ""
        Me.edAcqStartID.Location = New System.Drawing.Point(340, 28)
        Me.edAcqStartID.Name = "edAcqStartID"
        Me.edAcqStartID.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAcqStartID.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAcqStartID.Properties.AutoHeight = False
        Me.edAcqStartID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAcqStartID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAcqStartID.Size = New System.Drawing.Size(84, 20)
        '
        'edAcqSingoloID
        '
        Me.edAcqSingoloID.EditValue = ""
        Me.edAcqSingoloID.Location = New System.Drawing.Point(340, 52)
        Me.edAcqSingoloID.Name = "edAcqSingoloID"
        Me.edAcqSingoloID.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAcqSingoloID.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAcqSingoloID.Properties.AutoHeight = False
        Me.edAcqSingoloID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAcqSingoloID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAcqSingoloID.Size = New System.Drawing.Size(84, 20)
        '
        'rbAcqNewDoc
        '
        Me.rbAcqNewDoc.EditValue = True
        Me.rbAcqNewDoc.Location = New System.Drawing.Point(4, 4)
        Me.rbAcqNewDoc.Name = "rbAcqNewDoc"
        Me.rbAcqNewDoc.NTSPictureChecked = ""
        Me.rbAcqNewDoc.NTSPictureUnchecked = ""
        Me.rbAcqNewDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqNewDoc.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqNewDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqNewDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqNewDoc.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqNewDoc.Properties.AutoHeight = False
        Me.rbAcqNewDoc.Properties.Caption = "Importa i nuovi ordini NSO"
        Me.rbAcqNewDoc.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.rbAcqNewDoc.Properties.PictureChecked = CType(resources.GetObject("rbAcqNewDoc.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqNewDoc.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqNewDoc.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqNewDoc.Size = New System.Drawing.Size(332, 20)
        '
        'rbAcqSingoloID
        '
        Me.rbAcqSingoloID.Location = New System.Drawing.Point(4, 52)
        Me.rbAcqSingoloID.Name = "rbAcqSingoloID"
        Me.rbAcqSingoloID.NTSPictureChecked = ""
        Me.rbAcqSingoloID.NTSPictureUnchecked = ""
        Me.rbAcqSingoloID.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqSingoloID.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqSingoloID.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqSingoloID.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqSingoloID.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqSingoloID.Properties.AutoHeight = False
        Me.rbAcqSingoloID.Properties.Caption = "Recupero singolo ordine NSO con ID"
        Me.rbAcqSingoloID.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.rbAcqSingoloID.Properties.PictureChecked = CType(resources.GetObject("rbAcqSingoloID.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqSingoloID.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqSingoloID.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqSingoloID.Size = New System.Drawing.Size(332, 20)
        '
        'rbAcqStartID
        '
        Me.rbAcqStartID.Location = New System.Drawing.Point(4, 28)
        Me.rbAcqStartID.Name = "rbAcqStartID"
        Me.rbAcqStartID.NTSPictureChecked = ""
        Me.rbAcqStartID.NTSPictureUnchecked = ""
        Me.rbAcqStartID.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqStartID.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqStartID.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqStartID.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqStartID.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqStartID.Properties.AutoHeight = False
        Me.rbAcqStartID.Properties.Caption = "Controllo e allineamento ordini NSO presenti in DocEasy"
        Me.rbAcqStartID.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.rbAcqStartID.Properties.PictureChecked = CType(resources.GetObject("rbAcqStartID.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqStartID.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqStartID.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqStartID.Size = New System.Drawing.Size(332, 20)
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStrumenti, Me.tlbCreaBub, Me.tlbGuida, Me.tlbEsci, Me.tlbElabora})
        Me.NtsBarManager1.MaxItemId = 78
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 77
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Id = 69
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCreaBub)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCreaBub
        '
        Me.tlbCreaBub.Caption = "Crea file per la schedulazione"
        Me.tlbCreaBub.Id = 70
        Me.tlbCreaBub.Name = "tlbCreaBub"
        Me.tlbCreaBub.NTSIsCheckBox = False
        Me.tlbCreaBub.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(454, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 191)
        Me.barDockControlBottom.Size = New System.Drawing.Size(454, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 156)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(454, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 156)
        '
        'FRMIMPNSODOCEASY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(454, 191)
        Me.Controls.Add(Me.pnParametri)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMIMPNSODOCEASY"
        Me.Text = "IMPORTA ORDINI (NSO) DA DOCEASY"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnParametri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnParametri.ResumeLayout(False)
        CType(Me.edAcqStartID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqNewDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqStartID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
