Partial Class FRMQQMRFP
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form. 
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQMRFP))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbDuplica = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbRecAggiorna = New SytaVan.NTSBarButtonItem
        Me.tlbCancellaRiga = New SytaVan.NTSBarButtonItem
        Me.tlbRecRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbImpostaStp = New SytaVan.NTSBarButtonItem
        Me.tlbScollega = New SytaVan.NTSBarButtonItem
        Me.tlbFornRdo = New SytaVan.NTSBarButtonItem
        Me.tlbFornRiga = New SytaVan.NTSBarButtonItem
        Me.tlbSpunta = New SytaVan.NTSBarButtonItem
        Me.tlbTogli = New SytaVan.NTSBarButtonItem
        Me.tlbInsforn = New SytaVan.NTSBarButtonItem
        Me.NtsBar2 = New SytaVan.NTSBar
        Me.NtsBar1 = New SytaVan.NTSBar
        Me.pnTestata = New SytaVan.NTSPanel
        Me.edtb_periodocomp_default = New SytaVan.NTSComboBox
        Me.lbperiodocompetenza_default = New SytaVan.NTSLabel
        Me.lbperiodocompetenza = New SytaVan.NTSLabel
        Me.edtb_periodocomp = New SytaVan.NTSComboBox
        Me.edtb_tipodocbus = New SytaVan.NTSComboBox
        Me.NtsLabel8 = New SytaVan.NTSLabel
        Me.edtb_nota = New SytaVan.NTSTextBoxStr
        Me.edtb_ultagg = New SytaVan.NTSTextBoxStr
        Me.edtb_tipocontrop = New SytaVan.NTSComboBox
        Me.NtsLabel7 = New SytaVan.NTSLabel
        Me.edtb_dtfinval = New SytaVan.NTSTextBoxData
        Me.edtb_dtinival = New SytaVan.NTSTextBoxData
        Me.NtsLabel6 = New SytaVan.NTSLabel
        Me.NtsLabel5 = New SytaVan.NTSLabel
        Me.NtsLabel4 = New SytaVan.NTSLabel
        Me.edtb_regauto = New SytaVan.NTSCheckBox
        Me.edtb_operat = New SytaVan.NTSTextBoxStr
        Me.NtsLabel3 = New SytaVan.NTSLabel
        Me.lbtb_causale = New SytaVan.NTSLabel
        Me.edtb_causale = New SytaVan.NTSTextBoxNum
        Me.NtsLabel2 = New SytaVan.NTSLabel
        Me.NtsLabel1 = New SytaVan.NTSLabel
        Me.edtb_descrmodello = New SytaVan.NTSTextBoxStr
        Me.edtb_codmodello = New SytaVan.NTSTextBoxNum
        Me.lbVa_conto = New SytaVan.NTSLabel
        Me.lbTipoDoc = New SytaVan.NTSLabel
        Me.pnModelliReg = New SytaVan.NTSPanel
        Me.pnDati = New SytaVan.NTSPanel
        Me.pnGriglie = New SytaVan.NTSPanel
        Me.tsGriglie = New SytaVan.NTSTabControl
        Me.tabContropartite = New SytaVan.NTSTabPage
        Me.pnContropartite = New SytaVan.NTSPanel
        Me.grContro = New SytaVan.NTSGrid
        Me.grvContro = New SytaVan.NTSGridView
        Me.mc_codmodello = New SytaVan.NTSGridColumn
        Me.mc_riga = New SytaVan.NTSGridColumn
        Me.mc_codcontocontr = New SytaVan.NTSGridColumn
        Me.mc_percentuale = New SytaVan.NTSGridColumn
        Me.xx_descontrop = New SytaVan.NTSGridColumn
        Me.mc_codcena = New SytaVan.NTSGridColumn
        Me.xx_descena = New SytaVan.NTSGridColumn
        Me.mc_codcfam = New SytaVan.NTSGridColumn
        Me.xx_descfam = New SytaVan.NTSGridColumn
        Me.mc_contoana = New SytaVan.NTSGridColumn
        Me.xx_contoana = New SytaVan.NTSGridColumn
        Me.mc_commessa = New SytaVan.NTSGridColumn
        Me.xx_commessa = New SytaVan.NTSGridColumn
        Me.tabIva = New SytaVan.NTSTabPage
        Me.NtsPanel1 = New SytaVan.NTSPanel
        Me.grIva = New SytaVan.NTSGrid
        Me.grvIva = New SytaVan.NTSGridView
        Me.mi_codmodello = New SytaVan.NTSGridColumn
        Me.mi_codiva = New SytaVan.NTSGridColumn
        Me.mi_riga = New SytaVan.NTSGridColumn
        Me.xx_desciva = New SytaVan.NTSGridColumn
        Me.mi_aliqiva = New SytaVan.NTSGridColumn
        Me.mi_tipacq = New SytaVan.NTSGridColumn
        Me.mi_flcee = New SytaVan.NTSGridColumn
        Me.mi_natura = New SytaVan.NTSGridColumn
        Me.xx_natura = New SytaVan.NTSGridColumn
        Me.mi_rifnormativo = New SytaVan.NTSGridColumn
        Me.tabFornitori = New SytaVan.NTSTabPage
        Me.pnForn = New SytaVan.NTSPanel
        Me.grFornitori = New SytaVan.NTSGrid
        Me.grvFornitori = New SytaVan.NTSGridView
        Me.mf_codmodello = New SytaVan.NTSGridColumn
        Me.mf_codconto = New SytaVan.NTSGridColumn
        Me.mf_riga = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.mf_dtinival = New SytaVan.NTSGridColumn
        Me.mf_dtfinval = New SytaVan.NTSGridColumn
        Me.mf_default = New SytaVan.NTSGridColumn
        Me.tabAnalitica = New SytaVan.NTSTabPage
        Me.NtsSplitter2 = New SytaVan.NTSSplitter
        Me.pnDatiPrinc = New SytaVan.NTSPanel
        Me.frmDatiPrinc = New SytaVan.NTSGroupBox
        Me.NtsSplitter1 = New SytaVan.NTSSplitter
        Me.pnRicerca = New SytaVan.NTSPanel
        Me.fmLista = New SytaVan.NTSGroupBox
        Me.grLista = New SytaVan.NTSGrid
        Me.grvLista = New SytaVan.NTSGridView
        Me.tb_codmodello = New SytaVan.NTSGridColumn
        Me.tb_descrmodello = New SytaVan.NTSGridColumn
        Me.pnListaFind = New SytaVan.NTSPanel
        Me.edSoloValidi = New SytaVan.NTSCheckBox
        Me.edLista = New SytaVan.NTSTextBoxStr
        Me.lbListaFind = New SytaVan.NTSLabel
        Me.an_accperidett = New SytaVan.NTSGridColumn
        Me.an_flci = New SytaVan.NTSGridColumn
        Me.mc_cacodcaca = New SytaVan.NTSGridColumn
        Me.xx_cadesccaca = New SytaVan.NTSGridColumn
        Me.mc_cacoddivi = New SytaVan.NTSGridColumn
        Me.xx_cadescdivi = New SytaVan.NTSGridColumn
        Me.mc_cacodstab = New SytaVan.NTSGridColumn
        Me.xx_cadescstab = New SytaVan.NTSGridColumn
        Me.mc_cacodart = New SytaVan.NTSGridColumn
        Me.xx_cadescart = New SytaVan.NTSGridColumn
        Me.mc_cacodcli = New SytaVan.NTSGridColumn
        Me.xx_cadesccli = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestata.SuspendLayout()
        CType(Me.edtb_periodocomp_default.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_periodocomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_tipodocbus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_nota.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_ultagg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_tipocontrop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_dtfinval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_dtinival.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_regauto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_operat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_causale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_descrmodello.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtb_codmodello.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnModelliReg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnModelliReg.SuspendLayout()
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDati.SuspendLayout()
        CType(Me.pnGriglie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglie.SuspendLayout()
        CType(Me.tsGriglie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGriglie.SuspendLayout()
        Me.tabContropartite.SuspendLayout()
        CType(Me.pnContropartite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContropartite.SuspendLayout()
        CType(Me.grContro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvContro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabIva.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.grIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFornitori.SuspendLayout()
        CType(Me.pnForn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnForn.SuspendLayout()
        CType(Me.grFornitori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFornitori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiPrinc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiPrinc.SuspendLayout()
        CType(Me.frmDatiPrinc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDatiPrinc.SuspendLayout()
        CType(Me.pnRicerca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRicerca.SuspendLayout()
        CType(Me.fmLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLista.SuspendLayout()
        CType(Me.grLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnListaFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnListaFind.SuspendLayout()
        CType(Me.edSoloValidi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbGuida, Me.tlbEsci, Me.tlbApri, Me.tlbZoom, Me.tlbRecAggiorna, Me.tlbRecRipristina, Me.tlbImpostaStp, Me.tlbScollega, Me.tlbFornRdo, Me.tlbFornRiga, Me.tlbSpunta, Me.tlbTogli, Me.tlbInsforn, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbCancellaRiga, Me.tlbDuplica})
        Me.NtsBarManager1.MaxItemId = 57
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbApri, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbRecAggiorna, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancellaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecRipristina), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbPrimo, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbPrecedente, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbSuccessivo, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbUltimo, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.Id = 56
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 13
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = False
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 14
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbRecAggiorna
        '
        Me.tlbRecAggiorna.Caption = "Salva riga"
        Me.tlbRecAggiorna.Glyph = CType(resources.GetObject("tlbRecAggiorna.Glyph"), System.Drawing.Image)
        Me.tlbRecAggiorna.Id = 17
        Me.tlbRecAggiorna.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9)
        Me.tlbRecAggiorna.Name = "tlbRecAggiorna"
        Me.tlbRecAggiorna.Visible = False
        '
        'tlbCancellaRiga
        '
        Me.tlbCancellaRiga.Caption = "Cancella Riga"
        Me.tlbCancellaRiga.Id = 30
        Me.tlbCancellaRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4)
        Me.tlbCancellaRiga.Name = "tlbCancellaRiga"
        Me.tlbCancellaRiga.Visible = True
        '
        'tlbRecRipristina
        '
        Me.tlbRecRipristina.Caption = "Ripristina riga"
        Me.tlbRecRipristina.Glyph = CType(resources.GetObject("tlbRecRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecRipristina.Id = 19
        Me.tlbRecRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbRecRipristina.Name = "tlbRecRipristina"
        Me.tlbRecRipristina.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.Id = 51
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P)
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = False
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.Id = 52
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R)
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = False
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.Id = 53
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = False
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.Id = 54
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1365, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1365, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(1365, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'tlbImpostaStp
        '
        Me.tlbImpostaStp.Caption = "Imposta stampante"
        Me.tlbImpostaStp.Id = 31
        Me.tlbImpostaStp.Name = "tlbImpostaStp"
        Me.tlbImpostaStp.Visible = True
        '
        'tlbScollega
        '
        Me.tlbScollega.Caption = "Scollega"
        Me.tlbScollega.Id = 43
        Me.tlbScollega.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbScollega.Name = "tlbScollega"
        Me.tlbScollega.Visible = True
        '
        'tlbFornRdo
        '
        Me.tlbFornRdo.Caption = "Inserisci fornitori da storico RDO"
        Me.tlbFornRdo.Id = 46
        Me.tlbFornRdo.Name = "tlbFornRdo"
        Me.tlbFornRdo.Visible = True
        '
        'tlbFornRiga
        '
        Me.tlbFornRiga.Caption = "Inserisci forn. da storico RDO/Riga"
        Me.tlbFornRiga.Id = 47
        Me.tlbFornRiga.Name = "tlbFornRiga"
        Me.tlbFornRiga.Visible = True
        '
        'tlbSpunta
        '
        Me.tlbSpunta.Caption = "Spunta ""Rich.Off."" su tutte le righe"
        Me.tlbSpunta.Id = 48
        Me.tlbSpunta.Name = "tlbSpunta"
        Me.tlbSpunta.Visible = True
        '
        'tlbTogli
        '
        Me.tlbTogli.Caption = "Togli spunta ""Rich.Off."" da tutte le righe"
        Me.tlbTogli.Id = 49
        Me.tlbTogli.Name = "tlbTogli"
        Me.tlbTogli.Visible = True
        '
        'tlbInsforn
        '
        Me.tlbInsforn.Caption = "Inserisci fornitore"
        Me.tlbInsforn.Id = 50
        Me.tlbInsforn.Name = "tlbInsforn"
        Me.tlbInsforn.Visible = True
        '
        'NtsBar2
        '
        Me.NtsBar2.BarName = "tlbMain"
        Me.NtsBar2.DockCol = 0
        Me.NtsBar2.DockRow = 0
        Me.NtsBar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecAggiorna, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar2.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar2.OptionsBar.DisableClose = True
        Me.NtsBar2.OptionsBar.DrawDragBorder = False
        Me.NtsBar2.OptionsBar.UseWholeRow = True
        Me.NtsBar2.Text = "tlbMain"
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.FloatSize = New System.Drawing.Size(451, 30)
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'pnTestata
        '
        Me.pnTestata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestata.Appearance.Options.UseBackColor = True
        Me.pnTestata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestata.Controls.Add(Me.edtb_periodocomp_default)
        Me.pnTestata.Controls.Add(Me.lbperiodocompetenza_default)
        Me.pnTestata.Controls.Add(Me.lbperiodocompetenza)
        Me.pnTestata.Controls.Add(Me.edtb_periodocomp)
        Me.pnTestata.Controls.Add(Me.edtb_tipodocbus)
        Me.pnTestata.Controls.Add(Me.NtsLabel8)
        Me.pnTestata.Controls.Add(Me.edtb_nota)
        Me.pnTestata.Controls.Add(Me.edtb_ultagg)
        Me.pnTestata.Controls.Add(Me.edtb_tipocontrop)
        Me.pnTestata.Controls.Add(Me.NtsLabel7)
        Me.pnTestata.Controls.Add(Me.edtb_dtfinval)
        Me.pnTestata.Controls.Add(Me.edtb_dtinival)
        Me.pnTestata.Controls.Add(Me.NtsLabel6)
        Me.pnTestata.Controls.Add(Me.NtsLabel5)
        Me.pnTestata.Controls.Add(Me.NtsLabel4)
        Me.pnTestata.Controls.Add(Me.edtb_regauto)
        Me.pnTestata.Controls.Add(Me.edtb_operat)
        Me.pnTestata.Controls.Add(Me.NtsLabel3)
        Me.pnTestata.Controls.Add(Me.lbtb_causale)
        Me.pnTestata.Controls.Add(Me.edtb_causale)
        Me.pnTestata.Controls.Add(Me.NtsLabel2)
        Me.pnTestata.Controls.Add(Me.NtsLabel1)
        Me.pnTestata.Controls.Add(Me.edtb_descrmodello)
        Me.pnTestata.Controls.Add(Me.edtb_codmodello)
        Me.pnTestata.Controls.Add(Me.lbVa_conto)
        Me.pnTestata.Controls.Add(Me.lbTipoDoc)
        Me.pnTestata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestata.Location = New System.Drawing.Point(2, 21)
        Me.pnTestata.Name = "pnTestata"
        Me.pnTestata.Size = New System.Drawing.Size(1099, 133)
        '
        'edtb_periodocomp_default
        '
        Me.edtb_periodocomp_default.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_periodocomp_default.Location = New System.Drawing.Point(634, 99)
        Me.edtb_periodocomp_default.Name = "edtb_periodocomp_default"
        Me.edtb_periodocomp_default.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtb_periodocomp_default.Properties.DropDownRows = 30
        Me.edtb_periodocomp_default.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.edtb_periodocomp_default.Size = New System.Drawing.Size(456, 20)
        '
        'lbperiodocompetenza_default
        '
        Me.lbperiodocompetenza_default.BackColor = System.Drawing.Color.Transparent
        Me.lbperiodocompetenza_default.Location = New System.Drawing.Point(514, 99)
        Me.lbperiodocompetenza_default.Name = "lbperiodocompetenza_default"
        Me.lbperiodocompetenza_default.Size = New System.Drawing.Size(144, 20)
        Me.lbperiodocompetenza_default.Text = "Default  Comp. XML"
        Me.lbperiodocompetenza_default.UseMnemonic = False
        '
        'lbperiodocompetenza
        '
        Me.lbperiodocompetenza.BackColor = System.Drawing.Color.Transparent
        Me.lbperiodocompetenza.Location = New System.Drawing.Point(514, 75)
        Me.lbperiodocompetenza.Name = "lbperiodocompetenza"
        Me.lbperiodocompetenza.Size = New System.Drawing.Size(120, 20)
        Me.lbperiodocompetenza.Text = "Periodo Competenza"
        Me.lbperiodocompetenza.UseMnemonic = False
        '
        'edtb_periodocomp
        '
        Me.edtb_periodocomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_periodocomp.Location = New System.Drawing.Point(630, 75)
        Me.edtb_periodocomp.Name = "edtb_periodocomp"
        Me.edtb_periodocomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtb_periodocomp.Properties.DropDownRows = 30
        Me.edtb_periodocomp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.edtb_periodocomp.Size = New System.Drawing.Size(456, 20)
        '
        'edtb_tipodocbus
        '
        Me.edtb_tipodocbus.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_tipodocbus.Location = New System.Drawing.Point(110, 57)
        Me.edtb_tipodocbus.Name = "edtb_tipodocbus"
        Me.edtb_tipodocbus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtb_tipodocbus.Properties.DropDownRows = 30
        Me.edtb_tipodocbus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.edtb_tipodocbus.Size = New System.Drawing.Size(137, 20)
        '
        'NtsLabel8
        '
        Me.NtsLabel8.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel8.Location = New System.Drawing.Point(9, 111)
        Me.NtsLabel8.Name = "NtsLabel8"
        Me.NtsLabel8.Size = New System.Drawing.Size(69, 13)
        Me.NtsLabel8.Text = "Nota Modello"
        Me.NtsLabel8.UseMnemonic = False
        '
        'edtb_nota
        '
        Me.edtb_nota.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_nota.Location = New System.Drawing.Point(110, 109)
        Me.edtb_nota.Name = "edtb_nota"
        Me.edtb_nota.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_nota.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_nota.Properties.AutoHeight = False
        Me.edtb_nota.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_nota.Properties.MaxLength = 65536
        Me.edtb_nota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_nota.Size = New System.Drawing.Size(400, 20)
        '
        'edtb_ultagg
        '
        Me.edtb_ultagg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_ultagg.Enabled = False
        Me.edtb_ultagg.Location = New System.Drawing.Point(875, 8)
        Me.edtb_ultagg.Name = "edtb_ultagg"
        Me.edtb_ultagg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_ultagg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_ultagg.Properties.AutoHeight = False
        Me.edtb_ultagg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_ultagg.Properties.MaxLength = 65536
        Me.edtb_ultagg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_ultagg.Size = New System.Drawing.Size(212, 20)
        '
        'edtb_tipocontrop
        '
        Me.edtb_tipocontrop.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_tipocontrop.Location = New System.Drawing.Point(634, 51)
        Me.edtb_tipocontrop.Name = "edtb_tipocontrop"
        Me.edtb_tipocontrop.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtb_tipocontrop.Properties.DropDownRows = 30
        Me.edtb_tipocontrop.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.edtb_tipocontrop.Size = New System.Drawing.Size(128, 20)
        '
        'NtsLabel7
        '
        Me.NtsLabel7.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel7.Location = New System.Drawing.Point(514, 51)
        Me.NtsLabel7.Name = "NtsLabel7"
        Me.NtsLabel7.Size = New System.Drawing.Size(108, 20)
        Me.NtsLabel7.Text = "Tipo Contropartita"
        Me.NtsLabel7.UseMnemonic = False
        '
        'edtb_dtfinval
        '
        Me.edtb_dtfinval.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_dtfinval.Location = New System.Drawing.Point(373, 83)
        Me.edtb_dtfinval.Name = "edtb_dtfinval"
        Me.edtb_dtfinval.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_dtfinval.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_dtfinval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_dtfinval.Properties.MaxLength = 65536
        Me.edtb_dtfinval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_dtfinval.Size = New System.Drawing.Size(137, 20)
        '
        'edtb_dtinival
        '
        Me.edtb_dtinival.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_dtinival.Location = New System.Drawing.Point(110, 83)
        Me.edtb_dtinival.Name = "edtb_dtinival"
        Me.edtb_dtinival.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_dtinival.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_dtinival.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_dtinival.Properties.MaxLength = 65536
        Me.edtb_dtinival.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_dtinival.Size = New System.Drawing.Size(137, 20)
        '
        'NtsLabel6
        '
        Me.NtsLabel6.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel6.Location = New System.Drawing.Point(768, 31)
        Me.NtsLabel6.Name = "NtsLabel6"
        Me.NtsLabel6.Size = New System.Drawing.Size(57, 13)
        Me.NtsLabel6.Text = "Operatore"
        Me.NtsLabel6.UseMnemonic = False
        '
        'NtsLabel5
        '
        Me.NtsLabel5.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel5.Location = New System.Drawing.Point(262, 83)
        Me.NtsLabel5.Name = "NtsLabel5"
        Me.NtsLabel5.Size = New System.Drawing.Size(90, 13)
        Me.NtsLabel5.Text = "Data Fine Validità"
        Me.NtsLabel5.UseMnemonic = False
        '
        'NtsLabel4
        '
        Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel4.Location = New System.Drawing.Point(9, 86)
        Me.NtsLabel4.Name = "NtsLabel4"
        Me.NtsLabel4.Size = New System.Drawing.Size(95, 13)
        Me.NtsLabel4.Text = "Data Inizio Validità"
        Me.NtsLabel4.UseMnemonic = False
        '
        'edtb_regauto
        '
        Me.edtb_regauto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_regauto.Location = New System.Drawing.Point(830, 51)
        Me.edtb_regauto.Name = "edtb_regauto"
        Me.edtb_regauto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edtb_regauto.Properties.Appearance.Options.UseBackColor = True
        Me.edtb_regauto.Properties.AutoHeight = False
        Me.edtb_regauto.Properties.Caption = "Registrazione Automatica"
        Me.edtb_regauto.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edtb_regauto.Properties.PictureChecked = CType(resources.GetObject("edtb_regauto.Properties.PictureChecked"), System.Drawing.Image)
        Me.edtb_regauto.Properties.PictureUnchecked = CType(resources.GetObject("edtb_regauto.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edtb_regauto.Size = New System.Drawing.Size(176, 20)
        '
        'edtb_operat
        '
        Me.edtb_operat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_operat.Enabled = False
        Me.edtb_operat.Location = New System.Drawing.Point(875, 32)
        Me.edtb_operat.Name = "edtb_operat"
        Me.edtb_operat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_operat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_operat.Properties.AutoHeight = False
        Me.edtb_operat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_operat.Properties.MaxLength = 65536
        Me.edtb_operat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_operat.Size = New System.Drawing.Size(212, 20)
        '
        'NtsLabel3
        '
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(768, 8)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.Size = New System.Drawing.Size(78, 13)
        Me.NtsLabel3.Text = "Ultima Modifica"
        Me.NtsLabel3.UseMnemonic = False
        '
        'lbtb_causale
        '
        Me.lbtb_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbtb_causale.Location = New System.Drawing.Point(200, 30)
        Me.lbtb_causale.Name = "lbtb_causale"
        Me.lbtb_causale.Size = New System.Drawing.Size(463, 20)
        Me.lbtb_causale.UseMnemonic = False
        '
        'edtb_causale
        '
        Me.edtb_causale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_causale.EditValue = "0"
        Me.edtb_causale.Location = New System.Drawing.Point(110, 31)
        Me.edtb_causale.Name = "edtb_causale"
        Me.edtb_causale.Properties.Appearance.Options.UseTextOptions = True
        Me.edtb_causale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edtb_causale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_causale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_causale.Properties.AutoHeight = False
        Me.edtb_causale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_causale.Properties.MaxLength = 65536
        Me.edtb_causale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_causale.Size = New System.Drawing.Size(84, 20)
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(9, 31)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.Size = New System.Drawing.Size(45, 13)
        Me.NtsLabel2.Text = "Causale"
        Me.NtsLabel2.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(200, 8)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.Size = New System.Drawing.Size(100, 13)
        Me.NtsLabel1.Text = "Descrizione Modello"
        Me.NtsLabel1.UseMnemonic = False
        '
        'edtb_descrmodello
        '
        Me.edtb_descrmodello.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_descrmodello.Location = New System.Drawing.Point(316, 5)
        Me.edtb_descrmodello.Name = "edtb_descrmodello"
        Me.edtb_descrmodello.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_descrmodello.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_descrmodello.Properties.AutoHeight = False
        Me.edtb_descrmodello.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_descrmodello.Properties.MaxLength = 65536
        Me.edtb_descrmodello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_descrmodello.Size = New System.Drawing.Size(347, 20)
        '
        'edtb_codmodello
        '
        Me.edtb_codmodello.Cursor = System.Windows.Forms.Cursors.Default
        Me.edtb_codmodello.EditValue = "0"
        Me.edtb_codmodello.Location = New System.Drawing.Point(110, 5)
        Me.edtb_codmodello.Name = "edtb_codmodello"
        Me.edtb_codmodello.Properties.Appearance.Options.UseTextOptions = True
        Me.edtb_codmodello.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edtb_codmodello.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edtb_codmodello.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edtb_codmodello.Properties.AutoHeight = False
        Me.edtb_codmodello.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtb_codmodello.Properties.MaxLength = 65536
        Me.edtb_codmodello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtb_codmodello.Size = New System.Drawing.Size(84, 20)
        '
        'lbVa_conto
        '
        Me.lbVa_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbVa_conto.Location = New System.Drawing.Point(9, 8)
        Me.lbVa_conto.Name = "lbVa_conto"
        Me.lbVa_conto.Size = New System.Drawing.Size(78, 13)
        Me.lbVa_conto.Text = "Codice Modello"
        Me.lbVa_conto.UseMnemonic = False
        '
        'lbTipoDoc
        '
        Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoDoc.Location = New System.Drawing.Point(9, 57)
        Me.lbTipoDoc.Name = "lbTipoDoc"
        Me.lbTipoDoc.Size = New System.Drawing.Size(83, 13)
        Me.lbTipoDoc.Text = "Tipo documento"
        Me.lbTipoDoc.UseMnemonic = False
        '
        'pnModelliReg
        '
        Me.pnModelliReg.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnModelliReg.Appearance.Options.UseBackColor = True
        Me.pnModelliReg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnModelliReg.Controls.Add(Me.pnDati)
        Me.pnModelliReg.Controls.Add(Me.NtsSplitter1)
        Me.pnModelliReg.Controls.Add(Me.pnRicerca)
        Me.pnModelliReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnModelliReg.Location = New System.Drawing.Point(0, 35)
        Me.pnModelliReg.Name = "pnModelliReg"
        Me.pnModelliReg.Size = New System.Drawing.Size(1365, 476)
        '
        'pnDati
        '
        Me.pnDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDati.Appearance.Options.UseBackColor = True
        Me.pnDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDati.Controls.Add(Me.pnGriglie)
        Me.pnDati.Controls.Add(Me.NtsSplitter2)
        Me.pnDati.Controls.Add(Me.pnDatiPrinc)
        Me.pnDati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDati.Location = New System.Drawing.Point(262, 0)
        Me.pnDati.Name = "pnDati"
        Me.pnDati.Size = New System.Drawing.Size(1103, 476)
        '
        'pnGriglie
        '
        Me.pnGriglie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglie.Appearance.Options.UseBackColor = True
        Me.pnGriglie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglie.Controls.Add(Me.tsGriglie)
        Me.pnGriglie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglie.Location = New System.Drawing.Point(0, 166)
        Me.pnGriglie.Name = "pnGriglie"
        Me.pnGriglie.Size = New System.Drawing.Size(1103, 310)
        '
        'tsGriglie
        '
        Me.tsGriglie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGriglie.Location = New System.Drawing.Point(0, 0)
        Me.tsGriglie.Name = "tsGriglie"
        Me.tsGriglie.SelectedTabPage = Me.tabContropartite
        Me.tsGriglie.Size = New System.Drawing.Size(1103, 310)
        Me.tsGriglie.TabIndex = 51
        Me.tsGriglie.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabIva, Me.tabContropartite, Me.tabFornitori, Me.tabAnalitica})
        '
        'tabContropartite
        '
        Me.tabContropartite.AllowDrop = True
        Me.tabContropartite.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tabContropartite.Appearance.Header.Options.UseFont = True
        Me.tabContropartite.Controls.Add(Me.pnContropartite)
        Me.tabContropartite.Enable = True
        Me.tabContropartite.Name = "tabContropartite"
        Me.tabContropartite.Size = New System.Drawing.Size(1097, 279)
        Me.tabContropartite.Text = "Contropartite"
        '
        'pnContropartite
        '
        Me.pnContropartite.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContropartite.Appearance.Options.UseBackColor = True
        Me.pnContropartite.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContropartite.Controls.Add(Me.grContro)
        Me.pnContropartite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContropartite.Location = New System.Drawing.Point(0, 0)
        Me.pnContropartite.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnContropartite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnContropartite.Name = "pnContropartite"
        Me.pnContropartite.Size = New System.Drawing.Size(1097, 279)
        '
        'grContro
        '
        Me.grContro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grContro.Location = New System.Drawing.Point(0, 0)
        Me.grContro.MainView = Me.grvContro
        Me.grContro.Name = "grContro"
        Me.grContro.Size = New System.Drawing.Size(1097, 279)
        Me.grContro.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvContro})
        '
        'grvContro
        '
        Me.grvContro.ActiveFilterEnabled = False
        Me.grvContro.Appearance.FixedLine.Options.UseTextOptions = True
        Me.grvContro.Appearance.FixedLine.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.grvContro.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.Appearance.Row.Options.UseTextOptions = True
        Me.grvContro.Appearance.Row.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.AppearancePrint.HeaderPanel.Options.UseTextOptions = True
        Me.grvContro.AppearancePrint.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.AppearancePrint.Preview.Options.UseTextOptions = True
        Me.grvContro.AppearancePrint.Preview.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.grvContro.AppearancePrint.Preview.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.AppearancePrint.Row.Options.UseTextOptions = True
        Me.grvContro.AppearancePrint.Row.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvContro.ColumnPanelRowHeight = 80
        Me.grvContro.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mc_codmodello, Me.mc_riga, Me.mc_codcontocontr, Me.mc_percentuale, Me.xx_descontrop, Me.an_flci, Me.an_accperidett, Me.mc_codcena, Me.xx_descena, Me.mc_codcfam, Me.xx_descfam, Me.mc_contoana, Me.xx_contoana, Me.mc_commessa, Me.xx_commessa, Me.mc_cacodcaca, Me.xx_cadesccaca, Me.mc_cacoddivi, Me.xx_cadescdivi, Me.mc_cacodstab, Me.xx_cadescstab, Me.mc_cacodart, Me.xx_cadescart, Me.mc_cacodcli, Me.xx_cadesccli})
        Me.grvContro.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvContro.DetailHeight = 50
        Me.grvContro.Enabled = False
        Me.grvContro.GridControl = Me.grContro
        Me.grvContro.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali par" & _
            "ziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvContro.Name = "grvContro"
        Me.grvContro.OptionsBehavior.Editable = False
        Me.grvContro.OptionsCustomization.AllowRowSizing = True
        Me.grvContro.OptionsFilter.AllowFilterEditor = False
        Me.grvContro.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvContro.OptionsNavigation.UseTabKey = False
        Me.grvContro.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.grvContro.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvContro.OptionsView.ColumnAutoWidth = False
        Me.grvContro.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvContro.OptionsView.RowAutoHeight = True
        Me.grvContro.OptionsView.ShowFooter = True
        Me.grvContro.OptionsView.ShowGroupedColumns = True
        Me.grvContro.OptionsView.ShowGroupPanel = False
        '
        'mc_codmodello
        '
        Me.mc_codmodello.AppearanceCell.Options.UseBackColor = True
        Me.mc_codmodello.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codmodello.Caption = "CodModello"
        Me.mc_codmodello.Enabled = False
        Me.mc_codmodello.FieldName = "mc_codmodello"
        Me.mc_codmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codmodello.Name = "mc_codmodello"
        Me.mc_codmodello.OptionsColumn.AllowEdit = False
        Me.mc_codmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_codmodello.OptionsColumn.ReadOnly = True
        Me.mc_codmodello.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_codmodello.Visible = True
        Me.mc_codmodello.VisibleIndex = 0
        '
        'mc_riga
        '
        Me.mc_riga.AppearanceCell.Options.UseBackColor = True
        Me.mc_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mc_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_riga.Caption = "Riga"
        Me.mc_riga.Enabled = False
        Me.mc_riga.FieldName = "mc_riga"
        Me.mc_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_riga.Name = "mc_riga"
        Me.mc_riga.OptionsColumn.AllowEdit = False
        Me.mc_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_riga.OptionsColumn.ReadOnly = True
        Me.mc_riga.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_riga.Visible = True
        Me.mc_riga.VisibleIndex = 2
        '
        'mc_codcontocontr
        '
        Me.mc_codcontocontr.AppearanceCell.Options.UseBackColor = True
        Me.mc_codcontocontr.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codcontocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codcontocontr.Caption = "CodControparita"
        Me.mc_codcontocontr.Enabled = True
        Me.mc_codcontocontr.FieldName = "mc_codcontocontr"
        Me.mc_codcontocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codcontocontr.Name = "mc_codcontocontr"
        Me.mc_codcontocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_codcontocontr.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_codcontocontr.Visible = True
        Me.mc_codcontocontr.VisibleIndex = 1
        '
        'mc_percentuale
        '
        Me.mc_percentuale.AppearanceCell.Options.UseBackColor = True
        Me.mc_percentuale.AppearanceCell.Options.UseTextOptions = True
        Me.mc_percentuale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_percentuale.Caption = "Percentuale"
        Me.mc_percentuale.Enabled = True
        Me.mc_percentuale.FieldName = "mc_percentuale"
        Me.mc_percentuale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_percentuale.Name = "mc_percentuale"
        Me.mc_percentuale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_percentuale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_percentuale.Visible = True
        Me.mc_percentuale.VisibleIndex = 4
        '
        'xx_descontrop
        '
        Me.xx_descontrop.AppearanceCell.Options.UseBackColor = True
        Me.xx_descontrop.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descontrop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descontrop.Caption = "DescrConto"
        Me.xx_descontrop.Enabled = False
        Me.xx_descontrop.FieldName = "xx_descontrop"
        Me.xx_descontrop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descontrop.Name = "xx_descontrop"
        Me.xx_descontrop.OptionsColumn.AllowEdit = False
        Me.xx_descontrop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_descontrop.OptionsColumn.ReadOnly = True
        Me.xx_descontrop.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_descontrop.Visible = True
        Me.xx_descontrop.VisibleIndex = 3
        '
        'mc_codcena
        '
        Me.mc_codcena.AppearanceCell.Options.UseBackColor = True
        Me.mc_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codcena.Caption = "CodCentro"
        Me.mc_codcena.Enabled = True
        Me.mc_codcena.FieldName = "mc_codcena"
        Me.mc_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codcena.Name = "mc_codcena"
        Me.mc_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_codcena.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_codcena.Visible = True
        Me.mc_codcena.VisibleIndex = 5
        '
        'xx_descena
        '
        Me.xx_descena.AppearanceCell.Options.UseBackColor = True
        Me.xx_descena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descena.Caption = "Descr.Centro"
        Me.xx_descena.Enabled = False
        Me.xx_descena.FieldName = "xx_descena"
        Me.xx_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descena.Name = "xx_descena"
        Me.xx_descena.OptionsColumn.AllowEdit = False
        Me.xx_descena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_descena.OptionsColumn.ReadOnly = True
        Me.xx_descena.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_descena.Visible = True
        Me.xx_descena.VisibleIndex = 6
        '
        'mc_codcfam
        '
        Me.mc_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.mc_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codcfam.Caption = "CodFamiglia"
        Me.mc_codcfam.Enabled = True
        Me.mc_codcfam.FieldName = "mc_codcfam"
        Me.mc_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codcfam.Name = "mc_codcfam"
        Me.mc_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_codcfam.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_codcfam.Visible = True
        Me.mc_codcfam.VisibleIndex = 7
        '
        'xx_descfam
        '
        Me.xx_descfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_descfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descfam.Caption = "Descr.Famiglia"
        Me.xx_descfam.Enabled = False
        Me.xx_descfam.FieldName = "xx_descfam"
        Me.xx_descfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descfam.Name = "xx_descfam"
        Me.xx_descfam.OptionsColumn.AllowEdit = False
        Me.xx_descfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_descfam.OptionsColumn.ReadOnly = True
        Me.xx_descfam.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_descfam.Visible = True
        Me.xx_descfam.VisibleIndex = 8
        Me.xx_descfam.Width = 86
        '
        'mc_contoana
        '
        Me.mc_contoana.AppearanceCell.Options.UseBackColor = True
        Me.mc_contoana.AppearanceCell.Options.UseTextOptions = True
        Me.mc_contoana.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_contoana.Caption = "ContoAna"
        Me.mc_contoana.Enabled = True
        Me.mc_contoana.FieldName = "mc_contoana"
        Me.mc_contoana.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_contoana.Name = "mc_contoana"
        Me.mc_contoana.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_contoana.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_contoana.Visible = True
        Me.mc_contoana.VisibleIndex = 9
        '
        'xx_contoana
        '
        Me.xx_contoana.AppearanceCell.Options.UseBackColor = True
        Me.xx_contoana.AppearanceCell.Options.UseTextOptions = True
        Me.xx_contoana.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_contoana.Caption = "Descr.Conto"
        Me.xx_contoana.Enabled = False
        Me.xx_contoana.FieldName = "xx_contoana"
        Me.xx_contoana.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_contoana.Name = "xx_contoana"
        Me.xx_contoana.OptionsColumn.AllowEdit = False
        Me.xx_contoana.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_contoana.OptionsColumn.ReadOnly = True
        Me.xx_contoana.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_contoana.Visible = True
        Me.xx_contoana.VisibleIndex = 10
        '
        'mc_commessa
        '
        Me.mc_commessa.AppearanceCell.Options.UseBackColor = True
        Me.mc_commessa.AppearanceCell.Options.UseTextOptions = True
        Me.mc_commessa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_commessa.Caption = "CodCommessa"
        Me.mc_commessa.Enabled = True
        Me.mc_commessa.FieldName = "mc_commessa"
        Me.mc_commessa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_commessa.Name = "mc_commessa"
        Me.mc_commessa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_commessa.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_commessa.Visible = True
        Me.mc_commessa.VisibleIndex = 11
        '
        'xx_commessa
        '
        Me.xx_commessa.AppearanceCell.Options.UseBackColor = True
        Me.xx_commessa.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commessa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_commessa.Caption = "Descr.Commessa"
        Me.xx_commessa.Enabled = False
        Me.xx_commessa.FieldName = "xx_commessa"
        Me.xx_commessa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commessa.Name = "xx_commessa"
        Me.xx_commessa.OptionsColumn.AllowEdit = False
        Me.xx_commessa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_commessa.OptionsColumn.ReadOnly = True
        Me.xx_commessa.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_commessa.Visible = True
        Me.xx_commessa.VisibleIndex = 12
        '
        'mc_cacodcaca
        '
        Me.mc_cacodcaca.AppearanceCell.Options.UseBackColor = True
        Me.mc_cacodcaca.AppearanceCell.Options.UseTextOptions = True
        Me.mc_cacodcaca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_cacodcaca.Caption = "CA-Causale"
        Me.mc_cacodcaca.Enabled = True
        Me.mc_cacodcaca.FieldName = "mc_cacodcaca"
        Me.mc_cacodcaca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_cacodcaca.Name = "mc_cacodcaca"
        Me.mc_cacodcaca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_cacodcaca.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_cacodcaca.Visible = True
        Me.mc_cacodcaca.VisibleIndex = 23
        '
        'xx_cadesccaca
        '
        Me.xx_cadesccaca.AppearanceCell.Options.UseBackColor = True
        Me.xx_cadesccaca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cadesccaca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cadesccaca.Caption = "CA-Descr.Causale"
        Me.xx_cadesccaca.Enabled = False
        Me.xx_cadesccaca.FieldName = "xx_cadesccaca"
        Me.xx_cadesccaca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cadesccaca.Name = "xx_cadesccaca"
        Me.xx_cadesccaca.OptionsColumn.AllowEdit = False
        Me.xx_cadesccaca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_cadesccaca.OptionsColumn.ReadOnly = True
        Me.xx_cadesccaca.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_cadesccaca.Visible = True
        Me.xx_cadesccaca.VisibleIndex = 24
        '
        'mc_cacoddivi
        '
        Me.mc_cacoddivi.AppearanceCell.Options.UseBackColor = True
        Me.mc_cacoddivi.AppearanceCell.Options.UseTextOptions = True
        Me.mc_cacoddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_cacoddivi.Caption = "CA-Cod.Divisione"
        Me.mc_cacoddivi.Enabled = True
        Me.mc_cacoddivi.FieldName = "mc_cacoddivi"
        Me.mc_cacoddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_cacoddivi.Name = "mc_cacoddivi"
        Me.mc_cacoddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_cacoddivi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_cacoddivi.Visible = True
        Me.mc_cacoddivi.VisibleIndex = 15
        '
        'xx_cadescdivi
        '
        Me.xx_cadescdivi.AppearanceCell.Options.UseBackColor = True
        Me.xx_cadescdivi.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cadescdivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cadescdivi.Caption = "CA-Descr.Divisione"
        Me.xx_cadescdivi.Enabled = False
        Me.xx_cadescdivi.FieldName = "xx_cadescdivi"
        Me.xx_cadescdivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cadescdivi.Name = "xx_cadescdivi"
        Me.xx_cadescdivi.OptionsColumn.AllowEdit = False
        Me.xx_cadescdivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_cadescdivi.OptionsColumn.ReadOnly = True
        Me.xx_cadescdivi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_cadescdivi.Visible = True
        Me.xx_cadescdivi.VisibleIndex = 16
        '
        'mc_cacodstab
        '
        Me.mc_cacodstab.AppearanceCell.Options.UseBackColor = True
        Me.mc_cacodstab.AppearanceCell.Options.UseTextOptions = True
        Me.mc_cacodstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_cacodstab.Caption = "CA-Cod.Stabilimento"
        Me.mc_cacodstab.Enabled = True
        Me.mc_cacodstab.FieldName = "mc_cacodstab"
        Me.mc_cacodstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_cacodstab.Name = "mc_cacodstab"
        Me.mc_cacodstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_cacodstab.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_cacodstab.Visible = True
        Me.mc_cacodstab.VisibleIndex = 17
        '
        'xx_cadescstab
        '
        Me.xx_cadescstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_cadescstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cadescstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cadescstab.Caption = "CA-Descr.Stabilimento"
        Me.xx_cadescstab.Enabled = False
        Me.xx_cadescstab.FieldName = "xx_cadescstab"
        Me.xx_cadescstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cadescstab.Name = "xx_cadescstab"
        Me.xx_cadescstab.OptionsColumn.AllowEdit = False
        Me.xx_cadescstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_cadescstab.OptionsColumn.ReadOnly = True
        Me.xx_cadescstab.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_cadescstab.Visible = True
        Me.xx_cadescstab.VisibleIndex = 18
        '
        'mc_cacodart
        '
        Me.mc_cacodart.AppearanceCell.Options.UseBackColor = True
        Me.mc_cacodart.AppearanceCell.Options.UseTextOptions = True
        Me.mc_cacodart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_cacodart.Caption = "CA-Cod.Articolo"
        Me.mc_cacodart.Enabled = True
        Me.mc_cacodart.FieldName = "mc_cacodart"
        Me.mc_cacodart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_cacodart.Name = "mc_cacodart"
        Me.mc_cacodart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_cacodart.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_cacodart.Visible = True
        Me.mc_cacodart.VisibleIndex = 19
        '
        'xx_cadescart
        '
        Me.xx_cadescart.AppearanceCell.Options.UseBackColor = True
        Me.xx_cadescart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cadescart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cadescart.Caption = "CA-Descr.Articolo"
        Me.xx_cadescart.Enabled = False
        Me.xx_cadescart.FieldName = "xx_cadescart"
        Me.xx_cadescart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cadescart.Name = "xx_cadescart"
        Me.xx_cadescart.OptionsColumn.AllowEdit = False
        Me.xx_cadescart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_cadescart.OptionsColumn.ReadOnly = True
        Me.xx_cadescart.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_cadescart.Visible = True
        Me.xx_cadescart.VisibleIndex = 20
        '
        'mc_cacodcli
        '
        Me.mc_cacodcli.AppearanceCell.Options.UseBackColor = True
        Me.mc_cacodcli.AppearanceCell.Options.UseTextOptions = True
        Me.mc_cacodcli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_cacodcli.Caption = "CA-Cod.Cliente"
        Me.mc_cacodcli.Enabled = True
        Me.mc_cacodcli.FieldName = "mc_cacodcli"
        Me.mc_cacodcli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_cacodcli.Name = "mc_cacodcli"
        Me.mc_cacodcli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.mc_cacodcli.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.mc_cacodcli.Visible = True
        Me.mc_cacodcli.VisibleIndex = 21
        '
        'xx_cadesccli
        '
        Me.xx_cadesccli.AppearanceCell.Options.UseBackColor = True
        Me.xx_cadesccli.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cadesccli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cadesccli.Caption = "CA-Descr.Cliente"
        Me.xx_cadesccli.Enabled = False
        Me.xx_cadesccli.FieldName = "xx_cadesccli"
        Me.xx_cadesccli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cadesccli.Name = "xx_cadesccli"
        Me.xx_cadesccli.OptionsColumn.AllowEdit = False
        Me.xx_cadesccli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_cadesccli.OptionsColumn.ReadOnly = True
        Me.xx_cadesccli.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_cadesccli.Visible = True
        Me.xx_cadesccli.VisibleIndex = 22
        '
        'tabIva
        '
        Me.tabIva.AllowDrop = True
        Me.tabIva.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tabIva.Appearance.Header.Options.UseFont = True
        Me.tabIva.Controls.Add(Me.NtsPanel1)
        Me.tabIva.Enable = True
        Me.tabIva.Name = "tabIva"
        Me.tabIva.Size = New System.Drawing.Size(1098, 396)
        Me.tabIva.Text = "Iva"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.grIva)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.NtsPanel1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.Size = New System.Drawing.Size(1098, 396)
        '
        'grIva
        '
        Me.grIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grIva.Location = New System.Drawing.Point(0, 0)
        Me.grIva.MainView = Me.grvIva
        Me.grIva.Name = "grIva"
        Me.grIva.Size = New System.Drawing.Size(1098, 396)
        Me.grIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvIva})
        '
        'grvIva
        '
        Me.grvIva.ActiveFilterEnabled = False
        Me.grvIva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mi_codmodello, Me.mi_codiva, Me.mi_riga, Me.xx_desciva, Me.mi_aliqiva, Me.mi_tipacq, Me.mi_flcee, Me.mi_natura, Me.xx_natura, Me.mi_rifnormativo})
        Me.grvIva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvIva.Enabled = True
        Me.grvIva.GridControl = Me.grIva
        Me.grvIva.Name = "grvIva"
        Me.grvIva.OptionsCustomization.AllowRowSizing = True
        Me.grvIva.OptionsFilter.AllowFilterEditor = False
        Me.grvIva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvIva.OptionsNavigation.UseTabKey = False
        Me.grvIva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvIva.OptionsView.ColumnAutoWidth = False
        Me.grvIva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvIva.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvIva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvIva.OptionsView.ShowGroupPanel = False
        '
        'mi_codmodello
        '
        Me.mi_codmodello.AppearanceCell.Options.UseBackColor = True
        Me.mi_codmodello.AppearanceCell.Options.UseTextOptions = True
        Me.mi_codmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_codmodello.Caption = "CodModello"
        Me.mi_codmodello.Enabled = False
        Me.mi_codmodello.FieldName = "mi_codmodello"
        Me.mi_codmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_codmodello.Name = "mi_codmodello"
        Me.mi_codmodello.OptionsColumn.AllowEdit = False
        Me.mi_codmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_codmodello.OptionsColumn.ReadOnly = True
        Me.mi_codmodello.OptionsFilter.AllowFilter = False
        Me.mi_codmodello.Visible = True
        Me.mi_codmodello.VisibleIndex = 0
        '
        'mi_codiva
        '
        Me.mi_codiva.AppearanceCell.Options.UseBackColor = True
        Me.mi_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_codiva.Caption = "CodIva"
        Me.mi_codiva.Enabled = True
        Me.mi_codiva.FieldName = "mi_codiva"
        Me.mi_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_codiva.Name = "mi_codiva"
        Me.mi_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_codiva.OptionsFilter.AllowFilter = False
        Me.mi_codiva.Visible = True
        Me.mi_codiva.VisibleIndex = 1
        '
        'mi_riga
        '
        Me.mi_riga.AppearanceCell.Options.UseBackColor = True
        Me.mi_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mi_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_riga.Caption = "Riga"
        Me.mi_riga.Enabled = False
        Me.mi_riga.FieldName = "mi_riga"
        Me.mi_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_riga.Name = "mi_riga"
        Me.mi_riga.OptionsColumn.AllowEdit = False
        Me.mi_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_riga.OptionsColumn.ReadOnly = True
        Me.mi_riga.OptionsFilter.AllowFilter = False
        Me.mi_riga.Visible = True
        Me.mi_riga.VisibleIndex = 2
        '
        'xx_desciva
        '
        Me.xx_desciva.AppearanceCell.Options.UseBackColor = True
        Me.xx_desciva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desciva.Caption = "Descr.Iva"
        Me.xx_desciva.Enabled = False
        Me.xx_desciva.FieldName = "xx_desciva"
        Me.xx_desciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desciva.Name = "xx_desciva"
        Me.xx_desciva.OptionsColumn.AllowEdit = False
        Me.xx_desciva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desciva.OptionsColumn.ReadOnly = True
        Me.xx_desciva.OptionsFilter.AllowFilter = False
        Me.xx_desciva.Visible = True
        Me.xx_desciva.VisibleIndex = 3
        '
        'mi_aliqiva
        '
        Me.mi_aliqiva.AppearanceCell.Options.UseBackColor = True
        Me.mi_aliqiva.AppearanceCell.Options.UseTextOptions = True
        Me.mi_aliqiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_aliqiva.Caption = "Iva"
        Me.mi_aliqiva.Enabled = False
        Me.mi_aliqiva.FieldName = "mi_aliqiva"
        Me.mi_aliqiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_aliqiva.Name = "mi_aliqiva"
        Me.mi_aliqiva.OptionsColumn.AllowEdit = False
        Me.mi_aliqiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_aliqiva.OptionsColumn.ReadOnly = True
        Me.mi_aliqiva.OptionsFilter.AllowFilter = False
        Me.mi_aliqiva.Visible = True
        Me.mi_aliqiva.VisibleIndex = 8
        '
        'mi_tipacq
        '
        Me.mi_tipacq.AppearanceCell.Options.UseBackColor = True
        Me.mi_tipacq.AppearanceCell.Options.UseTextOptions = True
        Me.mi_tipacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_tipacq.Caption = "Tipo Acq."
        Me.mi_tipacq.Enabled = True
        Me.mi_tipacq.FieldName = "mi_tipacq"
        Me.mi_tipacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_tipacq.Name = "mi_tipacq"
        Me.mi_tipacq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_tipacq.OptionsFilter.AllowFilter = False
        Me.mi_tipacq.Visible = True
        Me.mi_tipacq.VisibleIndex = 4
        '
        'mi_flcee
        '
        Me.mi_flcee.AppearanceCell.Options.UseBackColor = True
        Me.mi_flcee.AppearanceCell.Options.UseTextOptions = True
        Me.mi_flcee.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_flcee.Caption = "Natura Operazione"
        Me.mi_flcee.Enabled = True
        Me.mi_flcee.FieldName = "mi_flcee"
        Me.mi_flcee.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_flcee.Name = "mi_flcee"
        Me.mi_flcee.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_flcee.OptionsFilter.AllowFilter = False
        Me.mi_flcee.Visible = True
        Me.mi_flcee.VisibleIndex = 5
        '
        'mi_natura
        '
        Me.mi_natura.AppearanceCell.Options.UseBackColor = True
        Me.mi_natura.AppearanceCell.Options.UseTextOptions = True
        Me.mi_natura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_natura.Caption = "Natura"
        Me.mi_natura.Enabled = True
        Me.mi_natura.FieldName = "mi_natura"
        Me.mi_natura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_natura.Name = "mi_natura"
        Me.mi_natura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_natura.OptionsFilter.AllowFilter = False
        Me.mi_natura.Visible = True
        Me.mi_natura.VisibleIndex = 6
        '
        'xx_natura
        '
        Me.xx_natura.AppearanceCell.Options.UseBackColor = True
        Me.xx_natura.AppearanceCell.Options.UseTextOptions = True
        Me.xx_natura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_natura.Caption = "Descr.Natura"
        Me.xx_natura.Enabled = False
        Me.xx_natura.FieldName = "xx_natura"
        Me.xx_natura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_natura.Name = "xx_natura"
        Me.xx_natura.OptionsColumn.AllowEdit = False
        Me.xx_natura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_natura.OptionsColumn.ReadOnly = True
        Me.xx_natura.OptionsFilter.AllowFilter = False
        Me.xx_natura.Visible = True
        Me.xx_natura.VisibleIndex = 7
        '
        'mi_rifnormativo
        '
        Me.mi_rifnormativo.AppearanceCell.Options.UseBackColor = True
        Me.mi_rifnormativo.AppearanceCell.Options.UseTextOptions = True
        Me.mi_rifnormativo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mi_rifnormativo.Caption = "Riferimento Normativo"
        Me.mi_rifnormativo.Enabled = True
        Me.mi_rifnormativo.FieldName = "mi_rifnormativo"
        Me.mi_rifnormativo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mi_rifnormativo.Name = "mi_rifnormativo"
        Me.mi_rifnormativo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mi_rifnormativo.OptionsFilter.AllowFilter = False
        Me.mi_rifnormativo.Visible = True
        Me.mi_rifnormativo.VisibleIndex = 9
        '
        'tabFornitori
        '
        Me.tabFornitori.AllowDrop = True
        Me.tabFornitori.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tabFornitori.Appearance.Header.Options.UseFont = True
        Me.tabFornitori.Controls.Add(Me.pnForn)
        Me.tabFornitori.Enable = True
        Me.tabFornitori.Name = "tabFornitori"
        Me.tabFornitori.Size = New System.Drawing.Size(1098, 396)
        Me.tabFornitori.Text = "Fornitori Associati"
        '
        'pnForn
        '
        Me.pnForn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnForn.Appearance.Options.UseBackColor = True
        Me.pnForn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnForn.Controls.Add(Me.grFornitori)
        Me.pnForn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnForn.Location = New System.Drawing.Point(0, 0)
        Me.pnForn.Name = "pnForn"
        Me.pnForn.Size = New System.Drawing.Size(1098, 396)
        '
        'grFornitori
        '
        Me.grFornitori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFornitori.Location = New System.Drawing.Point(0, 0)
        Me.grFornitori.MainView = Me.grvFornitori
        Me.grFornitori.Name = "grFornitori"
        Me.grFornitori.Size = New System.Drawing.Size(1098, 396)
        Me.grFornitori.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFornitori})
        '
        'grvFornitori
        '
        Me.grvFornitori.ActiveFilterEnabled = False
        Me.grvFornitori.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mf_codmodello, Me.mf_codconto, Me.mf_riga, Me.xx_conto, Me.mf_dtinival, Me.mf_dtfinval, Me.mf_default})
        Me.grvFornitori.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvFornitori.Enabled = True
        Me.grvFornitori.GridControl = Me.grFornitori
        Me.grvFornitori.Name = "grvFornitori"
        Me.grvFornitori.OptionsCustomization.AllowRowSizing = True
        Me.grvFornitori.OptionsFilter.AllowFilterEditor = False
        Me.grvFornitori.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFornitori.OptionsNavigation.UseTabKey = False
        Me.grvFornitori.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvFornitori.OptionsView.ColumnAutoWidth = False
        Me.grvFornitori.OptionsView.EnableAppearanceEvenRow = True
        Me.grvFornitori.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvFornitori.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvFornitori.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvFornitori.OptionsView.ShowGroupPanel = False
        '
        'mf_codmodello
        '
        Me.mf_codmodello.AppearanceCell.Options.UseBackColor = True
        Me.mf_codmodello.AppearanceCell.Options.UseTextOptions = True
        Me.mf_codmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_codmodello.Caption = "CodModello"
        Me.mf_codmodello.Enabled = False
        Me.mf_codmodello.FieldName = "mf_codmodello"
        Me.mf_codmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_codmodello.Name = "mf_codmodello"
        Me.mf_codmodello.OptionsColumn.AllowEdit = False
        Me.mf_codmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_codmodello.OptionsColumn.ReadOnly = True
        Me.mf_codmodello.OptionsFilter.AllowFilter = False
        Me.mf_codmodello.Visible = True
        Me.mf_codmodello.VisibleIndex = 0
        Me.mf_codmodello.Width = 70
        '
        'mf_codconto
        '
        Me.mf_codconto.AppearanceCell.Options.UseBackColor = True
        Me.mf_codconto.AppearanceCell.Options.UseTextOptions = True
        Me.mf_codconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_codconto.Caption = "CodConto"
        Me.mf_codconto.Enabled = True
        Me.mf_codconto.FieldName = "mf_codconto"
        Me.mf_codconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_codconto.Name = "mf_codconto"
        Me.mf_codconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_codconto.OptionsFilter.AllowFilter = False
        Me.mf_codconto.Visible = True
        Me.mf_codconto.VisibleIndex = 1
        Me.mf_codconto.Width = 70
        '
        'mf_riga
        '
        Me.mf_riga.AppearanceCell.Options.UseBackColor = True
        Me.mf_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mf_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_riga.Caption = "Riga"
        Me.mf_riga.Enabled = False
        Me.mf_riga.FieldName = "mf_riga"
        Me.mf_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_riga.Name = "mf_riga"
        Me.mf_riga.OptionsColumn.AllowEdit = False
        Me.mf_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_riga.OptionsColumn.ReadOnly = True
        Me.mf_riga.OptionsFilter.AllowFilter = False
        Me.mf_riga.Visible = True
        Me.mf_riga.VisibleIndex = 2
        Me.mf_riga.Width = 70
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "DescrConto"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 3
        Me.xx_conto.Width = 70
        '
        'mf_dtinival
        '
        Me.mf_dtinival.AppearanceCell.Options.UseBackColor = True
        Me.mf_dtinival.AppearanceCell.Options.UseTextOptions = True
        Me.mf_dtinival.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_dtinival.Caption = "Inizio Validità"
        Me.mf_dtinival.Enabled = True
        Me.mf_dtinival.FieldName = "mf_dtinival"
        Me.mf_dtinival.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_dtinival.Name = "mf_dtinival"
        Me.mf_dtinival.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_dtinival.OptionsFilter.AllowFilter = False
        Me.mf_dtinival.Visible = True
        Me.mf_dtinival.VisibleIndex = 4
        Me.mf_dtinival.Width = 70
        '
        'mf_dtfinval
        '
        Me.mf_dtfinval.AppearanceCell.Options.UseBackColor = True
        Me.mf_dtfinval.AppearanceCell.Options.UseTextOptions = True
        Me.mf_dtfinval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_dtfinval.Caption = "Fine Validità"
        Me.mf_dtfinval.Enabled = True
        Me.mf_dtfinval.FieldName = "mf_dtfinval"
        Me.mf_dtfinval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_dtfinval.Name = "mf_dtfinval"
        Me.mf_dtfinval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_dtfinval.OptionsFilter.AllowFilter = False
        Me.mf_dtfinval.Visible = True
        Me.mf_dtfinval.VisibleIndex = 5
        '
        'mf_default
        '
        Me.mf_default.AppearanceCell.Options.UseBackColor = True
        Me.mf_default.AppearanceCell.Options.UseTextOptions = True
        Me.mf_default.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mf_default.Caption = "Default"
        Me.mf_default.Enabled = True
        Me.mf_default.FieldName = "mf_default"
        Me.mf_default.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mf_default.Name = "mf_default"
        Me.mf_default.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mf_default.OptionsFilter.AllowFilter = False
        Me.mf_default.Visible = True
        Me.mf_default.VisibleIndex = 6
        '
        'tabAnalitica
        '
        Me.tabAnalitica.AllowDrop = True
        Me.tabAnalitica.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tabAnalitica.Appearance.Header.Options.UseFont = True
        Me.tabAnalitica.Enable = True
        Me.tabAnalitica.Name = "tabAnalitica"
        Me.tabAnalitica.PageVisible = False
        Me.tabAnalitica.Size = New System.Drawing.Size(1098, 396)
        Me.tabAnalitica.Text = "Analitica"
        '
        'NtsSplitter2
        '
        Me.NtsSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.NtsSplitter2.Location = New System.Drawing.Point(0, 156)
        Me.NtsSplitter2.Name = "NtsSplitter2"
        Me.NtsSplitter2.Size = New System.Drawing.Size(1103, 10)
        Me.NtsSplitter2.TabIndex = 63
        Me.NtsSplitter2.TabStop = False
        '
        'pnDatiPrinc
        '
        Me.pnDatiPrinc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiPrinc.Appearance.Options.UseBackColor = True
        Me.pnDatiPrinc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiPrinc.Controls.Add(Me.frmDatiPrinc)
        Me.pnDatiPrinc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatiPrinc.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiPrinc.Name = "pnDatiPrinc"
        Me.pnDatiPrinc.Size = New System.Drawing.Size(1103, 156)
        '
        'frmDatiPrinc
        '
        Me.frmDatiPrinc.AllowDrop = True
        Me.frmDatiPrinc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.frmDatiPrinc.Appearance.Options.UseBackColor = True
        Me.frmDatiPrinc.Controls.Add(Me.pnTestata)
        Me.frmDatiPrinc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmDatiPrinc.Location = New System.Drawing.Point(0, 0)
        Me.frmDatiPrinc.Name = "frmDatiPrinc"
        Me.frmDatiPrinc.Size = New System.Drawing.Size(1103, 156)
        Me.frmDatiPrinc.Text = "DATI PRINCIPALI"
        '
        'NtsSplitter1
        '
        Me.NtsSplitter1.Location = New System.Drawing.Point(252, 0)
        Me.NtsSplitter1.Name = "NtsSplitter1"
        Me.NtsSplitter1.Size = New System.Drawing.Size(10, 476)
        Me.NtsSplitter1.TabIndex = 63
        Me.NtsSplitter1.TabStop = False
        '
        'pnRicerca
        '
        Me.pnRicerca.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRicerca.Appearance.Options.UseBackColor = True
        Me.pnRicerca.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRicerca.Controls.Add(Me.fmLista)
        Me.pnRicerca.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnRicerca.Location = New System.Drawing.Point(0, 0)
        Me.pnRicerca.Name = "pnRicerca"
        Me.pnRicerca.Size = New System.Drawing.Size(252, 476)
        '
        'fmLista
        '
        Me.fmLista.AllowDrop = True
        Me.fmLista.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLista.Appearance.Options.UseBackColor = True
        Me.fmLista.Controls.Add(Me.grLista)
        Me.fmLista.Controls.Add(Me.pnListaFind)
        Me.fmLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmLista.Location = New System.Drawing.Point(0, 0)
        Me.fmLista.Name = "fmLista"
        Me.fmLista.Size = New System.Drawing.Size(252, 476)
        Me.fmLista.Text = "LISTA MODELLI"
        '
        'grLista
        '
        Me.grLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLista.Location = New System.Drawing.Point(2, 73)
        Me.grLista.MainView = Me.grvLista
        Me.grLista.Name = "grLista"
        Me.grLista.Size = New System.Drawing.Size(248, 401)
        Me.grLista.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLista})
        '
        'grvLista
        '
        Me.grvLista.ActiveFilterEnabled = False
        Me.grvLista.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codmodello, Me.tb_descrmodello})
        Me.grvLista.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvLista.Enabled = False
        Me.grvLista.GridControl = Me.grLista
        Me.grvLista.Name = "grvLista"
        Me.grvLista.OptionsBehavior.Editable = False
        Me.grvLista.OptionsCustomization.AllowRowSizing = True
        Me.grvLista.OptionsFilter.AllowFilterEditor = False
        Me.grvLista.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLista.OptionsNavigation.UseTabKey = False
        Me.grvLista.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLista.OptionsView.ColumnAutoWidth = False
        Me.grvLista.OptionsView.EnableAppearanceEvenRow = True
        Me.grvLista.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLista.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLista.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLista.OptionsView.ShowGroupPanel = False
        '
        'tb_codmodello
        '
        Me.tb_codmodello.AppearanceCell.Options.UseBackColor = True
        Me.tb_codmodello.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codmodello.Caption = "Codice"
        Me.tb_codmodello.Enabled = True
        Me.tb_codmodello.FieldName = "tb_codmodello"
        Me.tb_codmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codmodello.Name = "tb_codmodello"
        Me.tb_codmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codmodello.OptionsFilter.AllowFilter = False
        Me.tb_codmodello.Visible = True
        Me.tb_codmodello.VisibleIndex = 0
        '
        'tb_descrmodello
        '
        Me.tb_descrmodello.AppearanceCell.Options.UseBackColor = True
        Me.tb_descrmodello.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descrmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_descrmodello.Caption = "Descrizione"
        Me.tb_descrmodello.Enabled = True
        Me.tb_descrmodello.FieldName = "tb_descrmodello"
        Me.tb_descrmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descrmodello.Name = "tb_descrmodello"
        Me.tb_descrmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_descrmodello.OptionsFilter.AllowFilter = False
        Me.tb_descrmodello.Visible = True
        Me.tb_descrmodello.VisibleIndex = 1
        '
        'pnListaFind
        '
        Me.pnListaFind.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnListaFind.Appearance.Options.UseBackColor = True
        Me.pnListaFind.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnListaFind.Controls.Add(Me.edSoloValidi)
        Me.pnListaFind.Controls.Add(Me.edLista)
        Me.pnListaFind.Controls.Add(Me.lbListaFind)
        Me.pnListaFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnListaFind.Location = New System.Drawing.Point(2, 21)
        Me.pnListaFind.Name = "pnListaFind"
        Me.pnListaFind.Size = New System.Drawing.Size(248, 52)
        '
        'edSoloValidi
        '
        Me.edSoloValidi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSoloValidi.Location = New System.Drawing.Point(38, 25)
        Me.edSoloValidi.Name = "edSoloValidi"
        Me.edSoloValidi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.edSoloValidi.Properties.Appearance.Options.UseBackColor = True
        Me.edSoloValidi.Properties.Caption = "Solo Modelli Validi"
        Me.edSoloValidi.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.edSoloValidi.Properties.PictureChecked = CType(resources.GetObject("edSoloValidi.Properties.PictureChecked"), System.Drawing.Image)
        Me.edSoloValidi.Properties.PictureUnchecked = CType(resources.GetObject("edSoloValidi.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.edSoloValidi.Size = New System.Drawing.Size(108, 24)
        '
        'edLista
        '
        Me.edLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLista.Dock = System.Windows.Forms.DockStyle.Top
        Me.edLista.EditValue = ""
        Me.edLista.Location = New System.Drawing.Point(38, 0)
        Me.edLista.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.edLista.Name = "edLista"
        Me.edLista.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.edLista.Properties.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edLista.Properties.Appearance.Options.UseBackColor = True
        Me.edLista.Properties.Appearance.Options.UseForeColor = True
        Me.edLista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLista.Properties.AutoHeight = False
        Me.edLista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLista.Properties.MaxLength = 65536
        Me.edLista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLista.Size = New System.Drawing.Size(210, 20)
        '
        'lbListaFind
        '
        Me.lbListaFind.BackColor = System.Drawing.Color.Transparent
        Me.lbListaFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbListaFind.Location = New System.Drawing.Point(0, 0)
        Me.lbListaFind.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.lbListaFind.Name = "lbListaFind"
        Me.lbListaFind.Size = New System.Drawing.Size(38, 52)
        Me.lbListaFind.Text = "Cerca"
        Me.lbListaFind.UseMnemonic = False
        '
        'an_accperidett
        '
        Me.an_accperidett.AppearanceCell.Options.UseBackColor = True
        Me.an_accperidett.AppearanceCell.Options.UseTextOptions = True
        Me.an_accperidett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_accperidett.Caption = "Gestione competenza"
        Me.an_accperidett.Enabled = False
        Me.an_accperidett.FieldName = "an_accperidett"
        Me.an_accperidett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_accperidett.Name = "an_accperidett"
        Me.an_accperidett.OptionsColumn.AllowEdit = False
        Me.an_accperidett.OptionsColumn.ReadOnly = True
        Me.an_accperidett.Visible = True
        Me.an_accperidett.VisibleIndex = 13
        '
        'an_flci
        '
        Me.an_flci.AppearanceCell.Options.UseBackColor = True
        Me.an_flci.AppearanceCell.Options.UseTextOptions = True
        Me.an_flci.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_flci.Caption = "C.A."
        Me.an_flci.Enabled = False
        Me.an_flci.FieldName = "an_flci"
        Me.an_flci.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_flci.Name = "an_flci"
        Me.an_flci.OptionsColumn.AllowEdit = False
        Me.an_flci.OptionsColumn.ReadOnly = True
        Me.an_flci.Visible = True
        Me.an_flci.VisibleIndex = 14
        '
        'FRMQQMRFP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1365, 511)
        Me.Controls.Add(Me.pnModelliReg)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMQQMRFP"
        Me.Text = "MODELLI REGISTRAZIONE PASSIVA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestata.ResumeLayout(False)
        CType(Me.edtb_periodocomp_default.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_periodocomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_tipodocbus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_nota.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_ultagg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_tipocontrop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_dtfinval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_dtinival.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_regauto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_operat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_causale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_descrmodello.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtb_codmodello.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnModelliReg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnModelliReg.ResumeLayout(False)
        CType(Me.pnDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDati.ResumeLayout(False)
        CType(Me.pnGriglie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglie.ResumeLayout(False)
        CType(Me.tsGriglie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGriglie.ResumeLayout(False)
        Me.tabContropartite.ResumeLayout(False)
        CType(Me.pnContropartite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContropartite.ResumeLayout(False)
        CType(Me.grContro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvContro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabIva.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.grIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFornitori.ResumeLayout(False)
        CType(Me.pnForn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnForn.ResumeLayout(False)
        CType(Me.grFornitori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFornitori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDatiPrinc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiPrinc.ResumeLayout(False)
        CType(Me.frmDatiPrinc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDatiPrinc.ResumeLayout(False)
        CType(Me.pnRicerca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRicerca.ResumeLayout(False)
        CType(Me.fmLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLista.ResumeLayout(False)
        CType(Me.grLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnListaFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnListaFind.ResumeLayout(False)
        CType(Me.edSoloValidi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
