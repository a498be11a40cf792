Partial Class FRMAPRIPRIIMPEGNO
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

    Public WithEvents lbCodiceClientelabel As SytaVan.NTSLabel
    Public WithEvents edCodiceCliente As SytaVan.NTSTextBoxNum
    Public WithEvents lbCliente As SytaVan.NTSLabel
    Public WithEvents lbCodiceClienteFatturazione As SytaVan.NTSLabel
    Public WithEvents edCodiceClienteFatturazione As SytaVan.NTSTextBoxNum
    Public WithEvents lbCodiceClienteFatturazioneLabel As SytaVan.NTSLabel
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents lblserie As SytaVan.NTSLabel
    Public WithEvents NtsBar2 As SytaVan.NTSBar
    Public WithEvents edet_datdoc As SytaVan.NTSTextBoxData
    Public WithEvents lbet_datdoc As SytaVan.NTSLabel
    Public WithEvents NtsBarManager2 As SytaVan.NTSBarManager
    Public WithEvents NtsBar1 As SytaVan.NTSBar
    Public WithEvents tlbSalvaRiga As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbAnnullaFiltri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImportaNSOFs As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImportaNSOdaFsPath As SytaVan.NTSBarMenuItem
    Public WithEvents tlbEliminaNso As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImportaNsoDocEasy As NTSBarMenuItem
    Public WithEvents tlbImportaNsoPec As NTSBarMenuItem
    Public WithEvents tlbImportaNsoDaCartelle As NTSBarMenuItem
    Public WithEvents tlbApriImpegniCollegati As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDocumento As SytaVan.NTSBarSubItem
    Public WithEvents tlbViewVeloce As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDownloadAllegati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewSetStatoSaldo As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbViewApriCreaImpegno As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewCreaImpegno As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriImpegnoCliente As SytaVan.NTSBarMenuItem
    Public WithEvents tlbapricliente As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbApriOrdineCollegato As SytaVan.NTSBarMenuItem
    Friend WithEvents btnCreaCliente As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbElimina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImport As SytaVan.NTSBarMenuItem
    Public WithEvents tlbToExcel As NTSBarMenuItem
    Public WithEvents lbXx_coddest As SytaVan.NTSLabel
    Public WithEvents edEt_coddest As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_coddest As SytaVan.NTSLabel
    Public WithEvents lbXx_tipobf As SytaVan.NTSLabel
    Public WithEvents edEt_tipobf As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_tipobf As SytaVan.NTSLabel
    Public WithEvents lbXx_codcena As SytaVan.NTSLabel
    Public WithEvents edEt_codcena As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codcena As SytaVan.NTSLabel
    Public WithEvents lbXx_commeca As SytaVan.NTSLabel
    Public WithEvents edEt_commeca As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_commeca As SytaVan.NTSLabel

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMAPRIPRIIMPEGNO))
        Me.lbCodiceClientelabel = New SytaVan.NTSLabel()
        Me.edCodiceCliente = New SytaVan.NTSTextBoxNum()
        Me.lbCliente = New SytaVan.NTSLabel()
        Me.lbCodiceClienteFatturazione = New SytaVan.NTSLabel()
        Me.edCodiceClienteFatturazione = New SytaVan.NTSTextBoxNum()
        Me.lbCodiceClienteFatturazioneLabel = New SytaVan.NTSLabel()
        Me.edSerieDoc = New SytaVan.NTSTextBoxStr()
        Me.lblserie = New SytaVan.NTSLabel()
        Me.NtsBar2 = New SytaVan.NTSBar()
        Me.edet_datdoc = New SytaVan.NTSTextBoxData()
        Me.lbet_datdoc = New SytaVan.NTSLabel()
        Me.NtsBarManager2 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbSalvaRiga = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbAnnullaFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaNSOFs = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaNSOdaFsPath = New SytaVan.NTSBarMenuItem()
        Me.tlbEliminaNso = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaNsoDocEasy = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaNsoPec = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaNsoDaCartelle = New SytaVan.NTSBarMenuItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbViewVeloce = New SytaVan.NTSBarMenuItem()
        Me.tlbDownloadAllegati = New SytaVan.NTSBarMenuItem()
        Me.tlbViewSetStatoSaldo = New SytaVan.NTSBarMenuItem()
        Me.tlbViewApriCreaImpegno = New SytaVan.NTSBarMenuItem()
        Me.tlbViewCreaImpegno = New SytaVan.NTSBarMenuItem()
        Me.tlbApriImpegnoCliente = New SytaVan.NTSBarMenuItem()
        Me.tlbapricliente = New SytaVan.NTSBarMenuItem()
        Me.tlbApriOrdineCollegato = New SytaVan.NTSBarMenuItem()
        Me.btnCreaCliente = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbElimina = New SytaVan.NTSBarButtonItem()
        Me.tlbImport = New SytaVan.NTSBarMenuItem()
        Me.tlbToExcel = New SytaVan.NTSBarMenuItem()
        Me.tlbApriImpegniCollegati = New SytaVan.NTSBarButtonItem()
        Me.lbEt_coddest = New SytaVan.NTSLabel()
        Me.edEt_coddest = New SytaVan.NTSTextBoxNum()
        Me.lbXx_coddest = New SytaVan.NTSLabel()
        Me.lbEt_tipobf = New SytaVan.NTSLabel()
        Me.edEt_tipobf = New SytaVan.NTSTextBoxNum()
        Me.lbXx_tipobf = New SytaVan.NTSLabel()
        Me.lbEt_commeca = New SytaVan.NTSLabel()
        Me.edEt_commeca = New SytaVan.NTSTextBoxNum()
        Me.lbXx_commeca = New SytaVan.NTSLabel()
        Me.lbEt_codcena = New SytaVan.NTSLabel()
        Me.edEt_codcena = New SytaVan.NTSTextBoxNum()
        Me.lbXx_codcena = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceClienteFatturazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbCodiceClientelabel
        '
        Me.lbCodiceClientelabel.BackColor = System.Drawing.Color.Transparent
        Me.lbCodiceClientelabel.Location = New System.Drawing.Point(4, 62)
        Me.lbCodiceClientelabel.Name = "lbCodiceClientelabel"
        Me.lbCodiceClientelabel.Size = New System.Drawing.Size(124, 20)
        Me.lbCodiceClientelabel.Text = "Codice Cliente"
        Me.lbCodiceClientelabel.UseMnemonic = False
        '
        'edCodiceCliente
        '
        Me.edCodiceCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodiceCliente.EditValue = "0"
        Me.edCodiceCliente.Location = New System.Drawing.Point(156, 62)
        Me.edCodiceCliente.Name = "edCodiceCliente"
        Me.edCodiceCliente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceCliente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceCliente.Properties.AutoHeight = False
        Me.edCodiceCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceCliente.Properties.MaxLength = 65536
        Me.edCodiceCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceCliente.Size = New System.Drawing.Size(100, 20)
        '
        'lbCliente
        '
        Me.lbCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCliente.Location = New System.Drawing.Point(260, 62)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbCliente.Size = New System.Drawing.Size(236, 20)
        Me.lbCliente.UseMnemonic = False
        '
        'lbCodiceClienteFatturazione
        '
        Me.lbCodiceClienteFatturazione.BackColor = System.Drawing.Color.Transparent
        Me.lbCodiceClienteFatturazione.Location = New System.Drawing.Point(260, 86)
        Me.lbCodiceClienteFatturazione.Name = "lbCodiceClienteFatturazione"
        Me.lbCodiceClienteFatturazione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbCodiceClienteFatturazione.Size = New System.Drawing.Size(236, 20)
        Me.lbCodiceClienteFatturazione.UseMnemonic = False
        '
        'edCodiceClienteFatturazione
        '
        Me.edCodiceClienteFatturazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodiceClienteFatturazione.EditValue = "0"
        Me.edCodiceClienteFatturazione.Location = New System.Drawing.Point(156, 86)
        Me.edCodiceClienteFatturazione.Name = "edCodiceClienteFatturazione"
        Me.edCodiceClienteFatturazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceClienteFatturazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceClienteFatturazione.Properties.AutoHeight = False
        Me.edCodiceClienteFatturazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceClienteFatturazione.Properties.MaxLength = 65536
        Me.edCodiceClienteFatturazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceClienteFatturazione.Size = New System.Drawing.Size(100, 20)
        '
        'lbCodiceClienteFatturazioneLabel
        '
        Me.lbCodiceClienteFatturazioneLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbCodiceClienteFatturazioneLabel.Location = New System.Drawing.Point(4, 86)
        Me.lbCodiceClienteFatturazioneLabel.Name = "lbCodiceClienteFatturazioneLabel"
        Me.lbCodiceClienteFatturazioneLabel.Size = New System.Drawing.Size(156, 20)
        Me.lbCodiceClienteFatturazioneLabel.Text = "Codice Cliente Fatturazione"
        Me.lbCodiceClienteFatturazioneLabel.UseMnemonic = False
        '
        'edSerieDoc
        '
        Me.edSerieDoc.EditValue = ""
        Me.edSerieDoc.Location = New System.Drawing.Point(388, 110)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieDoc.Properties.AutoHeight = False
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(48, 20)
        '
        'lblserie
        '
        Me.lblserie.BackColor = System.Drawing.Color.Transparent
        Me.lblserie.Location = New System.Drawing.Point(260, 110)
        Me.lblserie.Name = "lblserie"
        Me.lblserie.Size = New System.Drawing.Size(124, 20)
        Me.lblserie.Text = "Serie"
        Me.lblserie.UseMnemonic = False
        '
        'NtsBar2
        '
        Me.NtsBar2.BarName = "tlbMain"
        Me.NtsBar2.DockCol = 0
        Me.NtsBar2.DockRow = 0
        Me.NtsBar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar2.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar2.OptionsBar.DisableClose = True
        Me.NtsBar2.OptionsBar.DrawDragBorder = False
        Me.NtsBar2.OptionsBar.UseWholeRow = True
        Me.NtsBar2.Text = "tlbMain"
        '
        'edet_datdoc
        '
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(156, 110)
        Me.edet_datdoc.Name = "edet_datdoc"
        Me.edet_datdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edet_datdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edet_datdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edet_datdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edet_datdoc.Properties.AutoHeight = False
        Me.edet_datdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edet_datdoc.Properties.MaxLength = 65536
        Me.edet_datdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edet_datdoc.Size = New System.Drawing.Size(100, 20)
        '
        'lbet_datdoc
        '
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(4, 110)
        Me.lbet_datdoc.Name = "lbet_datdoc"
        Me.lbet_datdoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NESSUNO
        Me.lbet_datdoc.Size = New System.Drawing.Size(116, 20)
        Me.lbet_datdoc.Text = "Data"
        Me.lbet_datdoc.UseMnemonic = False
        '
        'NtsBarManager2
        '
        Me.NtsBarManager2.AllowCustomization = False
        Me.NtsBarManager2.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager2.Form = Me
        Me.NtsBarManager2.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbZoom, Me.tlbSalvaRiga, Me.tlbDocumento, Me.tlbViewVeloce, Me.tlbapricliente, Me.tlbApriImpegnoCliente, Me.tlbViewCreaImpegno, Me.tlbViewSetStatoSaldo, Me.tlbDownloadAllegati, Me.tlbStrumenti, Me.tlbAnnullaFiltri, Me.tlbImportaNSOFs, Me.tlbImportaNSOdaFsPath, Me.tlbElimina, Me.tlbEliminaNso, Me.tlbImport, Me.tlbImportaNsoDaCartelle, Me.tlbToExcel, Me.tlbImportaNsoDocEasy, Me.tlbImportaNsoPec, Me.tlbApriImpegniCollegati, Me.tlbApriOrdineCollegato, Me.tlbViewApriCreaImpegno, Me.btnCreaCliente})
        Me.NtsBarManager2.MaxItemId = 84
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbDocumento, False)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbSalvaRiga
        '
        Me.tlbSalvaRiga.Caption = "Salva riga"
        Me.tlbSalvaRiga.Glyph = CType(resources.GetObject("tlbSalvaRiga.Glyph"), System.Drawing.Image)
        Me.tlbSalvaRiga.Id = 61
        Me.tlbSalvaRiga.Name = "tlbSalvaRiga"
        Me.tlbSalvaRiga.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 58
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 69
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAnnullaFiltri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNSOFs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNSOdaFsPath), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEliminaNso, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoDocEasy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoPec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoDaCartelle)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbAnnullaFiltri
        '
        Me.tlbAnnullaFiltri.Caption = "Pulisci filtri"
        Me.tlbAnnullaFiltri.Id = 70
        Me.tlbAnnullaFiltri.Name = "tlbAnnullaFiltri"
        Me.tlbAnnullaFiltri.NTSIsCheckBox = False
        Me.tlbAnnullaFiltri.Visible = True
        '
        'tlbImportaNSOFs
        '
        Me.tlbImportaNSOFs.Caption = "Aggiungi ordine manualmente"
        Me.tlbImportaNSOFs.Id = 70
        Me.tlbImportaNSOFs.Name = "tlbImportaNSOFs"
        Me.tlbImportaNSOFs.NTSIsCheckBox = False
        Me.tlbImportaNSOFs.Visible = True
        '
        'tlbImportaNSOdaFsPath
        '
        Me.tlbImportaNSOdaFsPath.Caption = "Aggiungi man. da cartella"
        Me.tlbImportaNSOdaFsPath.Id = 71
        Me.tlbImportaNSOdaFsPath.Name = "tlbImportaNSOdaFsPath"
        Me.tlbImportaNSOdaFsPath.NTSIsCheckBox = False
        Me.tlbImportaNSOdaFsPath.Visible = True
        '
        'tlbEliminaNso
        '
        Me.tlbEliminaNso.Caption = "Elimina ordine"
        Me.tlbEliminaNso.Id = 75
        Me.tlbEliminaNso.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbEliminaNso.Name = "tlbEliminaNso"
        Me.tlbEliminaNso.NTSIsCheckBox = False
        Me.tlbEliminaNso.Visible = True
        '
        'tlbImportaNsoDocEasy
        '
        Me.tlbImportaNsoDocEasy.Caption = "Importa ordini da DocEasy"
        Me.tlbImportaNsoDocEasy.Id = 76
        Me.tlbImportaNsoDocEasy.Name = "tlbImportaNsoDocEasy"
        Me.tlbImportaNsoDocEasy.NTSIsCheckBox = False
        Me.tlbImportaNsoDocEasy.Visible = True
        '
        'tlbImportaNsoPec
        '
        Me.tlbImportaNsoPec.Caption = "Importa ordini da PEC"
        Me.tlbImportaNsoPec.Id = 79
        Me.tlbImportaNsoPec.Name = "tlbImportaNsoPec"
        Me.tlbImportaNsoPec.NTSIsCheckBox = False
        Me.tlbImportaNsoPec.Visible = True
        '
        'tlbImportaNsoDaCartelle
        '
        Me.tlbImportaNsoDaCartelle.Caption = "Importa ordini da Cartelle"
        Me.tlbImportaNsoDaCartelle.Id = 81
        Me.tlbImportaNsoDaCartelle.Name = "tlbImportaNsoDaCartelle"
        Me.tlbImportaNsoDaCartelle.NTSIsCheckBox = False
        Me.tlbImportaNsoDaCartelle.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewVeloce), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDownloadAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewSetStatoSaldo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewApriCreaImpegno, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewCreaImpegno), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriImpegnoCliente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbapricliente, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrdineCollegato, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCreaCliente)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = False
        '
        'tlbViewVeloce
        '
        Me.tlbViewVeloce.Caption = "Visualizzazione ordine  NSO"
        Me.tlbViewVeloce.Id = 67
        Me.tlbViewVeloce.Name = "tlbViewVeloce"
        Me.tlbViewVeloce.NTSIsCheckBox = False
        Me.tlbViewVeloce.Visible = True
        '
        'tlbDownloadAllegati
        '
        Me.tlbDownloadAllegati.Caption = "Scarica allegati "
        Me.tlbDownloadAllegati.Id = 79
        Me.tlbDownloadAllegati.Name = "tlbDownloadAllegati"
        Me.tlbDownloadAllegati.NTSIsCheckBox = False
        Me.tlbDownloadAllegati.Visible = True
        '
        'tlbViewSetStatoSaldo
        '
        Me.tlbViewSetStatoSaldo.Caption = "Chiudi ordine NSO a saldo"
        Me.tlbViewSetStatoSaldo.Id = 81
        Me.tlbViewSetStatoSaldo.Name = "tlbViewSetStatoSaldo"
        Me.tlbViewSetStatoSaldo.NTSIsCheckBox = False
        Me.tlbViewSetStatoSaldo.Visible = True
        '
        'tlbViewApriCreaImpegno
        '
        Me.tlbViewApriCreaImpegno.Caption = "Apri Nso e Crea impegno"
        Me.tlbViewApriCreaImpegno.Id = 82
        Me.tlbViewApriCreaImpegno.Name = "tlbViewApriCreaImpegno"
        Me.tlbViewApriCreaImpegno.NTSIsCheckBox = False
        Me.tlbViewApriCreaImpegno.Visible = True
        '
        'tlbViewCreaImpegno
        '
        Me.tlbViewCreaImpegno.Caption = "Crea impegno cliente"
        Me.tlbViewCreaImpegno.Id = 76
        Me.tlbViewCreaImpegno.Name = "tlbViewCreaImpegno"
        Me.tlbViewCreaImpegno.NTSIsCheckBox = False
        Me.tlbViewCreaImpegno.Visible = True
        '
        'tlbApriImpegnoCliente
        '
        Me.tlbApriImpegnoCliente.Caption = "Apri impegno cliente"
        Me.tlbApriImpegnoCliente.Id = 78
        Me.tlbApriImpegnoCliente.Name = "tlbApriImpegnoCliente"
        Me.tlbApriImpegnoCliente.NTSIsCheckBox = False
        Me.tlbApriImpegnoCliente.Visible = True
        '
        'tlbapricliente
        '
        Me.tlbapricliente.Caption = "Apri cliente fatturazione"
        Me.tlbapricliente.Id = 77
        Me.tlbapricliente.Name = "tlbapricliente"
        Me.tlbapricliente.NTSIsCheckBox = False
        Me.tlbapricliente.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        Me.tlbApriOrdineCollegato.Caption = "Imposta filtri ordine collegato"
        Me.tlbApriOrdineCollegato.Id = 81
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        '
        'btnCreaCliente
        '
        Me.btnCreaCliente.Caption = "Crea Cliente"
        Me.btnCreaCliente.Id = 83
        Me.btnCreaCliente.Name = "btnCreaCliente"
        Me.btnCreaCliente.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(504, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 328)
        Me.barDockControlBottom.Size = New System.Drawing.Size(504, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 293)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(504, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 293)
        '
        'tlbElimina
        '
        Me.tlbElimina.Caption = "Elimina documento corrente"
        Me.tlbElimina.Glyph = CType(resources.GetObject("tlbElimina.Glyph"), System.Drawing.Image)
        Me.tlbElimina.Id = 72
        Me.tlbElimina.Name = "tlbElimina"
        Me.tlbElimina.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa "
        Me.tlbImport.CausesValidation = True
        Me.tlbImport.Id = 80
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.NTSIsCheckBox = False
        Me.tlbImport.Visible = True
        '
        'tlbToExcel
        '
        Me.tlbToExcel.Caption = "Excel"
        Me.tlbToExcel.Id = 82
        Me.tlbToExcel.Name = "tlbToExcel"
        Me.tlbToExcel.NTSIsCheckBox = False
        Me.tlbToExcel.Visible = True
        '
        'tlbApriImpegniCollegati
        '
        Me.tlbApriImpegniCollegati.Caption = "Apri Impegni Collegati"
        Me.tlbApriImpegniCollegati.Id = 81
        Me.tlbApriImpegniCollegati.Name = "tlbApriImpegniCollegati"
        Me.tlbApriImpegniCollegati.Visible = True
        '
        'lbEt_coddest
        '
        Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest.Location = New System.Drawing.Point(4, 134)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NESSUNO
        Me.lbEt_coddest.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_coddest.Text = "Destinazione diversa"
        Me.lbEt_coddest.UseMnemonic = False
        '
        'edEt_coddest
        '
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(156, 134)
        Me.edEt_coddest.Name = "edEt_coddest"
        Me.edEt_coddest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest.Properties.AutoHeight = False
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(100, 20)
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.Location = New System.Drawing.Point(260, 134)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbXx_coddest.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_coddest.UseMnemonic = False
        '
        'lbEt_tipobf
        '
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_tipobf.Location = New System.Drawing.Point(4, 158)
        Me.lbEt_tipobf.Margin = New System.Windows.Forms.Padding(2)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NESSUNO
        Me.lbEt_tipobf.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_tipobf.Text = "Tipo bolla/fatt."
        Me.lbEt_tipobf.UseMnemonic = False
        '
        'edEt_tipobf
        '
        Me.edEt_tipobf.EditValue = "0"
        Me.edEt_tipobf.Location = New System.Drawing.Point(156, 158)
        Me.edEt_tipobf.Margin = New System.Windows.Forms.Padding(2)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_tipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_tipobf.Properties.AutoHeight = False
        Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_tipobf.Properties.MaxLength = 65536
        Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_tipobf.Size = New System.Drawing.Size(100, 20)
        '
        'lbXx_tipobf
        '
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.Location = New System.Drawing.Point(260, 158)
        Me.lbXx_tipobf.Margin = New System.Windows.Forms.Padding(2)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbXx_tipobf.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_tipobf.UseMnemonic = False
        '
        'lbEt_commeca
        '
        Me.lbEt_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_commeca.Location = New System.Drawing.Point(4, 182)
        Me.lbEt_commeca.Margin = New System.Windows.Forms.Padding(2)
        Me.lbEt_commeca.Name = "lbEt_commeca"
        Me.lbEt_commeca.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NESSUNO
        Me.lbEt_commeca.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_commeca.Text = "Commessa/subc."
        Me.lbEt_commeca.UseMnemonic = False
        '
        'edEt_commeca
        '
        Me.edEt_commeca.EditValue = "0"
        Me.edEt_commeca.Location = New System.Drawing.Point(156, 182)
        Me.edEt_commeca.Margin = New System.Windows.Forms.Padding(2)
        Me.edEt_commeca.Name = "edEt_commeca"
        Me.edEt_commeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_commeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_commeca.Properties.AutoHeight = False
        Me.edEt_commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_commeca.Properties.MaxLength = 65536
        Me.edEt_commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_commeca.Size = New System.Drawing.Size(100, 20)
        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.Location = New System.Drawing.Point(260, 182)
        Me.lbXx_commeca.Margin = New System.Windows.Forms.Padding(2)
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbXx_commeca.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbEt_codcena
        '
        Me.lbEt_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcena.Location = New System.Drawing.Point(4, 206)
        Me.lbEt_codcena.Margin = New System.Windows.Forms.Padding(2)
        Me.lbEt_codcena.Name = "lbEt_codcena"
        Me.lbEt_codcena.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NESSUNO
        Me.lbEt_codcena.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codcena.Text = "Centro"
        Me.lbEt_codcena.UseMnemonic = False
        '
        'edEt_codcena
        '
        Me.edEt_codcena.EditValue = "0"
        Me.edEt_codcena.Location = New System.Drawing.Point(156, 206)
        Me.edEt_codcena.Margin = New System.Windows.Forms.Padding(2)
        Me.edEt_codcena.Name = "edEt_codcena"
        Me.edEt_codcena.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcena.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcena.Properties.AutoHeight = False
        Me.edEt_codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcena.Properties.MaxLength = 65536
        Me.edEt_codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcena.Size = New System.Drawing.Size(100, 20)
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.Location = New System.Drawing.Point(260, 206)
        Me.lbXx_codcena.Margin = New System.Windows.Forms.Padding(2)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.RIDOTTO
        Me.lbXx_codcena.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codcena.UseMnemonic = False
        '
        'FRMAPRIPRIIMPEGNO
        '
        Me.ClientSize = New System.Drawing.Size(504, 328)
        Me.Controls.Add(Me.lbXx_codcena)
        Me.Controls.Add(Me.edEt_codcena)
        Me.Controls.Add(Me.lbEt_codcena)
        Me.Controls.Add(Me.lbXx_commeca)
        Me.Controls.Add(Me.edEt_commeca)
        Me.Controls.Add(Me.lbEt_commeca)
        Me.Controls.Add(Me.lbXx_tipobf)
        Me.Controls.Add(Me.edEt_tipobf)
        Me.Controls.Add(Me.lbEt_tipobf)
        Me.Controls.Add(Me.lbXx_coddest)
        Me.Controls.Add(Me.edEt_coddest)
        Me.Controls.Add(Me.lbEt_coddest)
        Me.Controls.Add(Me.edet_datdoc)
        Me.Controls.Add(Me.lbet_datdoc)
        Me.Controls.Add(Me.lblserie)
        Me.Controls.Add(Me.edSerieDoc)
        Me.Controls.Add(Me.lbCodiceClienteFatturazioneLabel)
        Me.Controls.Add(Me.edCodiceClienteFatturazione)
        Me.Controls.Add(Me.lbCodiceClienteFatturazione)
        Me.Controls.Add(Me.lbCliente)
        Me.Controls.Add(Me.edCodiceCliente)
        Me.Controls.Add(Me.lbCodiceClientelabel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMAPRIPRIIMPEGNO"
        Me.Text = "DATI CREAZIONE IMPEGNO CLIENTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceClienteFatturazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
