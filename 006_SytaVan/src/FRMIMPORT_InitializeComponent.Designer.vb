Partial Class FRMIMPORT
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMIMPORT))
        Me.pbFiltri = New SytaVan.NTSPanel()
        Me.edRegDaData = New SytaVan.NTSTextBoxData()
        Me.lblDataRegistrazione = New SytaVan.NTSLabel()
        Me.edRegAData = New SytaVan.NTSTextBoxData()
        Me.lblNumeroRegistrazione = New SytaVan.NTSLabel()
        Me.edRegANumero = New SytaVan.NTSTextBoxNum()
        Me.edRegDaNumero = New SytaVan.NTSTextBoxNum()
        Me.edDataInizFE_Estero = New SytaVan.NTSTextBoxData()
        Me.lbDataInizFE_Estero = New SytaVan.NTSLabel()
        Me.lbScarti = New SytaVan.NTSLabel()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.lbData = New SytaVan.NTSLabel()
        Me.edDaNumero = New SytaVan.NTSTextBoxNum()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.lbNumero = New SytaVan.NTSLabel()
        Me.edANumero = New SytaVan.NTSTextBoxNum()
        Me.lbTipoDoc = New SytaVan.NTSLabel()
        Me.edASerie = New SytaVan.NTSTextBoxStr()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.lbSerie = New SytaVan.NTSLabel()
        Me.cmbTipodoc = New SytaVan.NTSComboBox()
        Me.edDaSerie = New SytaVan.NTSTextBoxStr()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.pbPulsanti = New SytaVan.NTSPanel()
        Me.cmdPulisciFiltri = New SytaVan.NTSButton()
        Me.cmdDeselezionaTutto = New SytaVan.NTSButton()
        Me.cmdSelezionaTutto = New SytaVan.NTSButton()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.pnRisultato = New SytaVan.NTSPanel()
        Me.grRisultato = New SytaVan.NTSGrid()
        Me.grvRisultato = New SytaVan.NTSGridView()
        Me.tm_selezionato = New SytaVan.NTSGridColumn()
        Me.xx_tipork = New SytaVan.NTSGridColumn()
        Me.tm_anno = New SytaVan.NTSGridColumn()
        Me.tm_serie_xml = New SytaVan.NTSGridColumn()
        Me.tm_serie = New SytaVan.NTSGridColumn()
        Me.tm_numdoc_xml = New SytaVan.NTSGridColumn()
        Me.tm_numdoc = New SytaVan.NTSGridColumn()
        Me.tm_datadoc_xml = New SytaVan.NTSGridColumn()
        Me.Tm_ContoVisualizzato = New SytaVan.NTSGridColumn()
        Me.xx_ragsocVisualizzato = New SytaVan.NTSGridColumn()
        Me.xx_pariva = New SytaVan.NTSGridColumn()
        Me.xx_codfisc = New SytaVan.NTSGridColumn()
        Me.tm_datdoc = New SytaVan.NTSGridColumn()
        Me.xx_totale = New SytaVan.NTSGridColumn()
        Me.tm_tipobf = New SytaVan.NTSGridColumn()
        Me.xx_tipobf = New SytaVan.NTSGridColumn()
        Me.tm_tipo = New SytaVan.NTSGridColumn()
        Me.hh_td = New SytaVan.NTSGridColumn()
        Me.hh_datreg = New SytaVan.NTSGridColumn()
        Me.hh_numreg = New SytaVan.NTSGridColumn()
        Me.tbImport = New SytaVan.NTSTabControl()
        Me.tbpRisultato = New SytaVan.NTSTabPage()
        Me.tbpScarto = New SytaVan.NTSTabPage()
        Me.pnScarto = New SytaVan.NTSPanel()
        Me.grScarto = New SytaVan.NTSGrid()
        Me.grvScarto = New SytaVan.NTSGridView()
        Me.ic_ScartoDesc = New SytaVan.NTSGridColumn()
        Me.ic_anno = New SytaVan.NTSGridColumn()
        Me.ic_tipodoc = New SytaVan.NTSGridColumn()
        Me.ic_numdoc = New SytaVan.NTSGridColumn()
        Me.ic_serie = New SytaVan.NTSGridColumn()
        Me.ic_datdoc = New SytaVan.NTSGridColumn()
        Me.ic_conto = New SytaVan.NTSGridColumn()
        Me.ic_RagSoc = New SytaVan.NTSGridColumn()
        Me.tbpEsclusi = New SytaVan.NTSTabPage()
        Me.pnEsclusi = New SytaVan.NTSPanel()
        Me.lbEsclusi6 = New SytaVan.NTSLabel()
        Me.lbEsclusi7 = New SytaVan.NTSLabel()
        Me.lbEsclusi5 = New SytaVan.NTSLabel()
        Me.lbEsclusi3 = New SytaVan.NTSLabel()
        Me.lbEsclusi4 = New SytaVan.NTSLabel()
        Me.lbEsclusi2 = New SytaVan.NTSLabel()
        Me.lbEsclusi1 = New SytaVan.NTSLabel()
        Me.tlbManager = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbSelezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbDeselezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbPulisciFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbApriAnagraficaCli = New SytaVan.NTSBarMenuItem()
        Me.tlbApriDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbNavigazioneDoc = New SytaVan.NTSBarMenuItem()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbFiltri.SuspendLayout()
        CType(Me.edRegDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRegAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRegANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRegDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbPulsanti.SuspendLayout()
        CType(Me.pnRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRisultato.SuspendLayout()
        CType(Me.grRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbImport.SuspendLayout()
        Me.tbpRisultato.SuspendLayout()
        Me.tbpScarto.SuspendLayout()
        CType(Me.pnScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnScarto.SuspendLayout()
        CType(Me.grScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpEsclusi.SuspendLayout()
        CType(Me.pnEsclusi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEsclusi.SuspendLayout()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbFiltri
        '
        Me.pbFiltri.AllowDrop = True
        Me.pbFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbFiltri.Appearance.Options.UseBackColor = True
        Me.pbFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbFiltri.Controls.Add(Me.edRegDaData)
        Me.pbFiltri.Controls.Add(Me.lblDataRegistrazione)
        Me.pbFiltri.Controls.Add(Me.edRegAData)
        Me.pbFiltri.Controls.Add(Me.lblNumeroRegistrazione)
        Me.pbFiltri.Controls.Add(Me.edRegANumero)
        Me.pbFiltri.Controls.Add(Me.edRegDaNumero)
        Me.pbFiltri.Controls.Add(Me.edDataInizFE_Estero)
        Me.pbFiltri.Controls.Add(Me.lbDataInizFE_Estero)
        Me.pbFiltri.Controls.Add(Me.lbScarti)
        Me.pbFiltri.Controls.Add(Me.lbConto)
        Me.pbFiltri.Controls.Add(Me.edDaConto)
        Me.pbFiltri.Controls.Add(Me.lbData)
        Me.pbFiltri.Controls.Add(Me.edDaNumero)
        Me.pbFiltri.Controls.Add(Me.edAData)
        Me.pbFiltri.Controls.Add(Me.lbAnno)
        Me.pbFiltri.Controls.Add(Me.edAConto)
        Me.pbFiltri.Controls.Add(Me.lbNumero)
        Me.pbFiltri.Controls.Add(Me.edANumero)
        Me.pbFiltri.Controls.Add(Me.lbTipoDoc)
        Me.pbFiltri.Controls.Add(Me.edASerie)
        Me.pbFiltri.Controls.Add(Me.edAnno)
        Me.pbFiltri.Controls.Add(Me.lbSerie)
        Me.pbFiltri.Controls.Add(Me.cmbTipodoc)
        Me.pbFiltri.Controls.Add(Me.edDaSerie)
        Me.pbFiltri.Controls.Add(Me.edDaData)
        Me.pbFiltri.Controls.Add(Me.pbPulsanti)
        Me.pbFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbFiltri.FreeLayout = False
        Me.pbFiltri.Location = New System.Drawing.Point(0, 35)
        Me.pbFiltri.Manager = Nothing
        Me.pbFiltri.Name = "pbFiltri"
        Me.pbFiltri.NTSAutoScroll = False
        Me.pbFiltri.Size = New System.Drawing.Size(684, 240)
        Me.pbFiltri.TabIndex = 3
        '
        'edRegDaData
        '
        Me.edRegDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRegDaData.EditValue = "01/01/1900"
        Me.edRegDaData.Location = New System.Drawing.Point(156, 196)
        Me.edRegDaData.Name = "edRegDaData"
        Me.edRegDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRegDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRegDaData.Properties.AutoHeight = False
        Me.edRegDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRegDaData.Properties.MaxLength = 65536
        Me.edRegDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRegDaData.Size = New System.Drawing.Size(80, 20)
        Me.edRegDaData.TabIndex = 0
        '
        'lblDataRegistrazione
        '
        Me.lblDataRegistrazione.BackColor = System.Drawing.Color.Transparent
        Me.lblDataRegistrazione.Location = New System.Drawing.Point(4, 196)
        Me.lblDataRegistrazione.Name = "lblDataRegistrazione"
        Me.lblDataRegistrazione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lblDataRegistrazione.Size = New System.Drawing.Size(148, 20)
        Me.lblDataRegistrazione.TabIndex = 1
        Me.lblDataRegistrazione.Text = "Data registrazione (da-a)"
        Me.lblDataRegistrazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDataRegistrazione.Tooltip = ""
        Me.lblDataRegistrazione.UseMnemonic = False
        '
        'edRegAData
        '
        Me.edRegAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRegAData.EditValue = "31/12/2099"
        Me.edRegAData.Location = New System.Drawing.Point(244, 196)
        Me.edRegAData.Name = "edRegAData"
        Me.edRegAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRegAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRegAData.Properties.AutoHeight = False
        Me.edRegAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRegAData.Properties.MaxLength = 65536
        Me.edRegAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRegAData.Size = New System.Drawing.Size(80, 20)
        Me.edRegAData.TabIndex = 2
        '
        'lblNumeroRegistrazione
        '
        Me.lblNumeroRegistrazione.BackColor = System.Drawing.Color.Transparent
        Me.lblNumeroRegistrazione.Location = New System.Drawing.Point(4, 172)
        Me.lblNumeroRegistrazione.Name = "lblNumeroRegistrazione"
        Me.lblNumeroRegistrazione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lblNumeroRegistrazione.Size = New System.Drawing.Size(148, 20)
        Me.lblNumeroRegistrazione.TabIndex = 3
        Me.lblNumeroRegistrazione.Text = "Num. registrazione (da-a)"
        Me.lblNumeroRegistrazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNumeroRegistrazione.Tooltip = ""
        Me.lblNumeroRegistrazione.UseMnemonic = False
        '
        'edRegANumero
        '
        Me.edRegANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRegANumero.EditValue = "999999999"
        Me.edRegANumero.Location = New System.Drawing.Point(244, 172)
        Me.edRegANumero.Name = "edRegANumero"
        Me.edRegANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edRegANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRegANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRegANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRegANumero.Properties.AutoHeight = False
        Me.edRegANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRegANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRegANumero.Size = New System.Drawing.Size(80, 20)
        Me.edRegANumero.TabIndex = 4
        '
        'edRegDaNumero
        '
        Me.edRegDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRegDaNumero.EditValue = "0"
        Me.edRegDaNumero.Location = New System.Drawing.Point(156, 172)
        Me.edRegDaNumero.Name = "edRegDaNumero"
        Me.edRegDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edRegDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRegDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRegDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRegDaNumero.Properties.AutoHeight = False
        Me.edRegDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRegDaNumero.Properties.MaxLength = 65536
        Me.edRegDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRegDaNumero.Size = New System.Drawing.Size(80, 20)
        Me.edRegDaNumero.TabIndex = 5
        '
        'edDataInizFE_Estero
        '
        Me.edDataInizFE_Estero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizFE_Estero.EditValue = "01/01/1900"
        Me.edDataInizFE_Estero.Location = New System.Drawing.Point(156, 148)
        Me.edDataInizFE_Estero.Name = "edDataInizFE_Estero"
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizFE_Estero.Properties.AutoHeight = False
        Me.edDataInizFE_Estero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizFE_Estero.Properties.MaxLength = 65536
        Me.edDataInizFE_Estero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizFE_Estero.Size = New System.Drawing.Size(80, 20)
        Me.edDataInizFE_Estero.TabIndex = 6
        '
        'lbDataInizFE_Estero
        '
        Me.lbDataInizFE_Estero.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizFE_Estero.Location = New System.Drawing.Point(4, 148)
        Me.lbDataInizFE_Estero.Name = "lbDataInizFE_Estero"
        Me.lbDataInizFE_Estero.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbDataInizFE_Estero.Size = New System.Drawing.Size(148, 20)
        Me.lbDataInizFE_Estero.TabIndex = 7
        Me.lbDataInizFE_Estero.Text = "Inizio Fatt.Elettr. Cli.esteri"
        Me.lbDataInizFE_Estero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDataInizFE_Estero.Tooltip = ""
        Me.lbDataInizFE_Estero.UseMnemonic = False
        '
        'lbScarti
        '
        Me.lbScarti.BackColor = System.Drawing.Color.Transparent
        Me.lbScarti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbScarti.ForeColor = System.Drawing.Color.Red
        Me.lbScarti.Location = New System.Drawing.Point(340, 4)
        Me.lbScarti.Name = "lbScarti"
        Me.lbScarti.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbScarti.Size = New System.Drawing.Size(180, 140)
        Me.lbScarti.TabIndex = 8
        Me.lbScarti.Text = "ATTENZIONE: Alcuni documenti sono stati esclusi dall'importazione"
        Me.lbScarti.Tooltip = ""
        Me.lbScarti.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 100)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbConto.Size = New System.Drawing.Size(148, 20)
        Me.lbConto.TabIndex = 9
        Me.lbConto.Text = "Conto cliente (da-a)"
        Me.lbConto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'edDaConto
        '
        Me.edDaConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(156, 100)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(80, 20)
        Me.edDaConto.TabIndex = 10
        '
        'lbData
        '
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(4, 124)
        Me.lbData.Name = "lbData"
        Me.lbData.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbData.Size = New System.Drawing.Size(148, 20)
        Me.lbData.TabIndex = 11
        Me.lbData.Text = "Data documento (da-a)"
        Me.lbData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbData.Tooltip = ""
        Me.lbData.UseMnemonic = False
        '
        'edDaNumero
        '
        Me.edDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaNumero.EditValue = "0"
        Me.edDaNumero.Location = New System.Drawing.Point(156, 76)
        Me.edDaNumero.Name = "edDaNumero"
        Me.edDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaNumero.Properties.MaxLength = 65536
        Me.edDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaNumero.Size = New System.Drawing.Size(80, 20)
        Me.edDaNumero.TabIndex = 12
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(243, 125)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(82, 20)
        Me.edAData.TabIndex = 13
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbAnno.Size = New System.Drawing.Size(148, 20)
        Me.lbAnno.TabIndex = 14
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'edAConto
        '
        Me.edAConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAConto.EditValue = "999999999"
        Me.edAConto.Location = New System.Drawing.Point(243, 101)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(82, 20)
        Me.edAConto.TabIndex = 15
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(4, 76)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbNumero.Size = New System.Drawing.Size(148, 20)
        Me.lbNumero.TabIndex = 16
        Me.lbNumero.Text = "Num. doc. magaz. (da-a)"
        Me.lbNumero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbNumero.Tooltip = ""
        Me.lbNumero.UseMnemonic = False
        '
        'edANumero
        '
        Me.edANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edANumero.EditValue = "999999999"
        Me.edANumero.Location = New System.Drawing.Point(243, 77)
        Me.edANumero.Name = "edANumero"
        Me.edANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edANumero.Size = New System.Drawing.Size(82, 20)
        Me.edANumero.TabIndex = 17
        '
        'lbTipoDoc
        '
        Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoDoc.Location = New System.Drawing.Point(4, 4)
        Me.lbTipoDoc.Name = "lbTipoDoc"
        Me.lbTipoDoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbTipoDoc.Size = New System.Drawing.Size(148, 20)
        Me.lbTipoDoc.TabIndex = 18
        Me.lbTipoDoc.Text = "Tipo documento"
        Me.lbTipoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbTipoDoc.Tooltip = ""
        Me.lbTipoDoc.UseMnemonic = False
        '
        'edASerie
        '
        Me.edASerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edASerie.EditValue = "Z"
        Me.edASerie.Location = New System.Drawing.Point(243, 53)
        Me.edASerie.Name = "edASerie"
        Me.edASerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edASerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edASerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edASerie.Properties.MaxLength = 65536
        Me.edASerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edASerie.Size = New System.Drawing.Size(82, 20)
        Me.edASerie.TabIndex = 19
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "0"
        Me.edAnno.Location = New System.Drawing.Point(156, 28)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(80, 20)
        Me.edAnno.TabIndex = 20
        '
        'lbSerie
        '
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(4, 52)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileRect
        Me.lbSerie.Size = New System.Drawing.Size(148, 20)
        Me.lbSerie.TabIndex = 21
        Me.lbSerie.Text = "Serie (da-a)"
        Me.lbSerie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        '
        'cmbTipodoc
        '
        Me.cmbTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipodoc.DataSource = Nothing
        Me.cmbTipodoc.DisplayMember = ""
        Me.cmbTipodoc.Location = New System.Drawing.Point(156, 4)
        Me.cmbTipodoc.Name = "cmbTipodoc"
        Me.cmbTipodoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipodoc.Properties.DropDownRows = 30
        Me.cmbTipodoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipodoc.SelectedValue = ""
        Me.cmbTipodoc.Size = New System.Drawing.Size(168, 20)
        Me.cmbTipodoc.TabIndex = 22
        Me.cmbTipodoc.ValueMember = ""
        '
        'edDaSerie
        '
        Me.edDaSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaSerie.EditValue = " "
        Me.edDaSerie.Location = New System.Drawing.Point(156, 52)
        Me.edDaSerie.Name = "edDaSerie"
        Me.edDaSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaSerie.Properties.MaxLength = 65536
        Me.edDaSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaSerie.Size = New System.Drawing.Size(80, 20)
        Me.edDaSerie.TabIndex = 23
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(156, 124)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(80, 20)
        Me.edDaData.TabIndex = 24
        '
        'pbPulsanti
        '
        Me.pbPulsanti.AllowDrop = True
        Me.pbPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbPulsanti.Appearance.Options.UseBackColor = True
        Me.pbPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbPulsanti.Controls.Add(Me.cmdPulisciFiltri)
        Me.pbPulsanti.Controls.Add(Me.cmdDeselezionaTutto)
        Me.pbPulsanti.Controls.Add(Me.cmdSelezionaTutto)
        Me.pbPulsanti.Controls.Add(Me.cmdEsci)
        Me.pbPulsanti.Controls.Add(Me.cmdConferma)
        Me.pbPulsanti.Controls.Add(Me.cmdRicerca)
        Me.pbPulsanti.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbPulsanti.FreeLayout = False
        Me.pbPulsanti.Location = New System.Drawing.Point(520, 0)
        Me.pbPulsanti.Manager = Nothing
        Me.pbPulsanti.Name = "pbPulsanti"
        Me.pbPulsanti.NTSAutoScroll = False
        Me.pbPulsanti.Size = New System.Drawing.Size(164, 240)
        Me.pbPulsanti.TabIndex = 25
        '
        'cmdPulisciFiltri
        '
        Me.cmdPulisciFiltri.ImageText = ""
        Me.cmdPulisciFiltri.Location = New System.Drawing.Point(4, 172)
        Me.cmdPulisciFiltri.Name = "cmdPulisciFiltri"
        Me.cmdPulisciFiltri.Size = New System.Drawing.Size(152, 26)
        Me.cmdPulisciFiltri.TabIndex = 0
        Me.cmdPulisciFiltri.Text = "Pulisci filtri"
        '
        'cmdDeselezionaTutto
        '
        Me.cmdDeselezionaTutto.ImageText = ""
        Me.cmdDeselezionaTutto.Location = New System.Drawing.Point(4, 140)
        Me.cmdDeselezionaTutto.Name = "cmdDeselezionaTutto"
        Me.cmdDeselezionaTutto.Size = New System.Drawing.Size(152, 26)
        Me.cmdDeselezionaTutto.TabIndex = 1
        Me.cmdDeselezionaTutto.Text = "Deseleziona tutto"
        '
        'cmdSelezionaTutto
        '
        Me.cmdSelezionaTutto.ImageText = ""
        Me.cmdSelezionaTutto.Location = New System.Drawing.Point(4, 108)
        Me.cmdSelezionaTutto.Name = "cmdSelezionaTutto"
        Me.cmdSelezionaTutto.Size = New System.Drawing.Size(152, 26)
        Me.cmdSelezionaTutto.TabIndex = 2
        Me.cmdSelezionaTutto.Text = "Seleziona tutto"
        '
        'cmdEsci
        '
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(4, 76)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(152, 26)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.Text = "Esci"
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(4, 44)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(152, 26)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "Conferma scelta"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(4, 12)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(152, 26)
        Me.cmdRicerca.TabIndex = 5
        Me.cmdRicerca.Text = "Ricerca"
        '
        'pnRisultato
        '
        Me.pnRisultato.AllowDrop = True
        Me.pnRisultato.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRisultato.Controls.Add(Me.grRisultato)
        Me.pnRisultato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnRisultato.FreeLayout = False
        Me.pnRisultato.Location = New System.Drawing.Point(0, 0)
        Me.pnRisultato.Manager = Nothing
        Me.pnRisultato.Name = "pnRisultato"
        Me.pnRisultato.NTSAutoScroll = False
        Me.pnRisultato.Size = New System.Drawing.Size(678, 205)
        Me.pnRisultato.TabIndex = 0
        '
        'grRisultato
        '
        Me.grRisultato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRisultato.Location = New System.Drawing.Point(0, 0)
        Me.grRisultato.MainView = Me.grvRisultato
        Me.grRisultato.Name = "grRisultato"
        Me.grRisultato.Size = New System.Drawing.Size(678, 205)
        Me.grRisultato.TabIndex = 0
        Me.grRisultato.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRisultato})
        '
        'grvRisultato
        '
        Me.grvRisultato.ActiveFilterEnabled = False
        Me.grvRisultato.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_selezionato, Me.xx_tipork, Me.tm_anno, Me.tm_serie_xml, Me.tm_serie, Me.tm_numdoc_xml, Me.tm_numdoc, Me.tm_datadoc_xml, Me.Tm_ContoVisualizzato, Me.xx_ragsocVisualizzato, Me.xx_pariva, Me.xx_codfisc, Me.tm_datdoc, Me.xx_totale, Me.tm_tipobf, Me.xx_tipobf, Me.tm_tipo, Me.hh_td, Me.hh_datreg, Me.hh_numreg})
        Me.grvRisultato.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRisultato.Enabled = True
        Me.grvRisultato.GridControl = Me.grRisultato
        Me.grvRisultato.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali p" & _
            "arziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvRisultato.MinRowHeight = 24
        Me.grvRisultato.Name = "grvRisultato"
        Me.grvRisultato.NTSPictureChecked = ""
        Me.grvRisultato.NTSPictureUnchecked = ""
        Me.grvRisultato.OptionsCustomization.AllowRowSizing = True
        Me.grvRisultato.OptionsFilter.AllowFilterEditor = False
        Me.grvRisultato.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRisultato.OptionsNavigation.UseTabKey = False
        Me.grvRisultato.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRisultato.OptionsView.ColumnAutoWidth = False
        Me.grvRisultato.OptionsView.ShowGroupPanel = False
        Me.grvRisultato.RowHeight = 24
        '
        'tm_selezionato
        '
        Me.tm_selezionato.AppearanceCell.Options.UseBackColor = True
        Me.tm_selezionato.AppearanceCell.Options.UseTextOptions = True
        Me.tm_selezionato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_selezionato.Caption = "Selezionato"
        Me.tm_selezionato.Enabled = True
        Me.tm_selezionato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_selezionato.Name = "tm_selezionato"
        Me.tm_selezionato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_selezionato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_selezionato.Visible = True
        Me.tm_selezionato.VisibleIndex = 0
        Me.tm_selezionato.Width = 70
        '
        'xx_tipork
        '
        Me.xx_tipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipork.Caption = "Tipo doc."
        Me.xx_tipork.Enabled = False
        Me.xx_tipork.FieldName = "xx_tipork"
        Me.xx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipork.Name = "xx_tipork"
        Me.xx_tipork.OptionsColumn.AllowEdit = False
        Me.xx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipork.OptionsColumn.ReadOnly = True
        Me.xx_tipork.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipork.Visible = True
        Me.xx_tipork.VisibleIndex = 1
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = False
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.OptionsColumn.AllowEdit = False
        Me.tm_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_anno.OptionsColumn.ReadOnly = True
        Me.tm_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 2
        '
        'tm_serie_xml
        '
        Me.tm_serie_xml.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie_xml.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie_xml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_serie_xml.Caption = "Serie"
        Me.tm_serie_xml.Enabled = False
        Me.tm_serie_xml.FieldName = "tm_serie_xml"
        Me.tm_serie_xml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie_xml.Name = "tm_serie_xml"
        Me.tm_serie_xml.OptionsColumn.AllowEdit = False
        Me.tm_serie_xml.OptionsColumn.ReadOnly = True
        Me.tm_serie_xml.Visible = True
        Me.tm_serie_xml.VisibleIndex = 3
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_serie.Caption = "Serie (Mag)"
        Me.tm_serie.Enabled = False
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.OptionsColumn.AllowEdit = False
        Me.tm_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_serie.OptionsColumn.ReadOnly = True
        Me.tm_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        '
        'tm_numdoc_xml
        '
        Me.tm_numdoc_xml.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc_xml.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc_xml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numdoc_xml.Caption = "Numero doc."
        Me.tm_numdoc_xml.Enabled = False
        Me.tm_numdoc_xml.FieldName = "tm_numdoc_xml"
        Me.tm_numdoc_xml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc_xml.Name = "tm_numdoc_xml"
        Me.tm_numdoc_xml.OptionsColumn.AllowEdit = False
        Me.tm_numdoc_xml.OptionsColumn.ReadOnly = True
        Me.tm_numdoc_xml.Visible = True
        Me.tm_numdoc_xml.VisibleIndex = 4
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numdoc.Caption = "Numero doc. (Mag)"
        Me.tm_numdoc.Enabled = False
        Me.tm_numdoc.FieldName = "tm_numdoc"
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.OptionsColumn.AllowEdit = False
        Me.tm_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_numdoc.OptionsColumn.ReadOnly = True
        Me.tm_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        '
        'tm_datadoc_xml
        '
        Me.tm_datadoc_xml.AppearanceCell.Options.UseBackColor = True
        Me.tm_datadoc_xml.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datadoc_xml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_datadoc_xml.Caption = "Data doc"
        Me.tm_datadoc_xml.Enabled = False
        Me.tm_datadoc_xml.FieldName = "tm_datadoc_xml"
        Me.tm_datadoc_xml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datadoc_xml.Name = "tm_datadoc_xml"
        Me.tm_datadoc_xml.OptionsColumn.AllowEdit = False
        Me.tm_datadoc_xml.OptionsColumn.ReadOnly = True
        Me.tm_datadoc_xml.Visible = True
        Me.tm_datadoc_xml.VisibleIndex = 16
        '
        'Tm_ContoVisualizzato
        '
        Me.Tm_ContoVisualizzato.AppearanceCell.Options.UseBackColor = True
        Me.Tm_ContoVisualizzato.AppearanceCell.Options.UseTextOptions = True
        Me.Tm_ContoVisualizzato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Tm_ContoVisualizzato.Caption = "Conto cliente"
        Me.Tm_ContoVisualizzato.Enabled = False
        Me.Tm_ContoVisualizzato.FieldName = "Tm_ContoVisualizzato"
        Me.Tm_ContoVisualizzato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Tm_ContoVisualizzato.Name = "Tm_ContoVisualizzato"
        Me.Tm_ContoVisualizzato.OptionsColumn.AllowEdit = False
        Me.Tm_ContoVisualizzato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.Tm_ContoVisualizzato.OptionsColumn.ReadOnly = True
        Me.Tm_ContoVisualizzato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.Tm_ContoVisualizzato.Visible = True
        Me.Tm_ContoVisualizzato.VisibleIndex = 5
        '
        'xx_ragsocVisualizzato
        '
        Me.xx_ragsocVisualizzato.AppearanceCell.Options.UseBackColor = True
        Me.xx_ragsocVisualizzato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ragsocVisualizzato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ragsocVisualizzato.Caption = "Rag. sociale"
        Me.xx_ragsocVisualizzato.Enabled = False
        Me.xx_ragsocVisualizzato.FieldName = "xx_ragsocVisualizzato"
        Me.xx_ragsocVisualizzato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ragsocVisualizzato.Name = "xx_ragsocVisualizzato"
        Me.xx_ragsocVisualizzato.OptionsColumn.AllowEdit = False
        Me.xx_ragsocVisualizzato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_ragsocVisualizzato.OptionsColumn.ReadOnly = True
        Me.xx_ragsocVisualizzato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_ragsocVisualizzato.Visible = True
        Me.xx_ragsocVisualizzato.VisibleIndex = 6
        '
        'xx_pariva
        '
        Me.xx_pariva.AppearanceCell.Options.UseBackColor = True
        Me.xx_pariva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_pariva.Caption = "Partita Iva"
        Me.xx_pariva.Enabled = False
        Me.xx_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_pariva.Name = "xx_pariva"
        Me.xx_pariva.OptionsColumn.AllowEdit = False
        Me.xx_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_pariva.OptionsColumn.ReadOnly = True
        Me.xx_pariva.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_pariva.Visible = True
        Me.xx_pariva.VisibleIndex = 7
        '
        'xx_codfisc
        '
        Me.xx_codfisc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codfisc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codfisc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codfisc.Caption = "Cod. fiscale"
        Me.xx_codfisc.Enabled = False
        Me.xx_codfisc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codfisc.Name = "xx_codfisc"
        Me.xx_codfisc.OptionsColumn.AllowEdit = False
        Me.xx_codfisc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_codfisc.OptionsColumn.ReadOnly = True
        Me.xx_codfisc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_codfisc.Visible = True
        Me.xx_codfisc.VisibleIndex = 8
        '
        'tm_datdoc
        '
        Me.tm_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_datdoc.Caption = "Data doc.  (Mag)"
        Me.tm_datdoc.Enabled = False
        Me.tm_datdoc.FieldName = "tm_datdoc"
        Me.tm_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datdoc.Name = "tm_datdoc"
        Me.tm_datdoc.OptionsColumn.AllowEdit = False
        Me.tm_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_datdoc.OptionsColumn.ReadOnly = True
        Me.tm_datdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        '
        'xx_totale
        '
        Me.xx_totale.AppearanceCell.Options.UseBackColor = True
        Me.xx_totale.AppearanceCell.Options.UseTextOptions = True
        Me.xx_totale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_totale.Caption = "Totale documento"
        Me.xx_totale.Enabled = False
        Me.xx_totale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_totale.Name = "xx_totale"
        Me.xx_totale.OptionsColumn.AllowEdit = False
        Me.xx_totale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_totale.OptionsColumn.ReadOnly = True
        Me.xx_totale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_totale.Visible = True
        Me.xx_totale.VisibleIndex = 9
        '
        'tm_tipobf
        '
        Me.tm_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_tipobf.Caption = "Tipo B/F"
        Me.tm_tipobf.Enabled = False
        Me.tm_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipobf.Name = "tm_tipobf"
        Me.tm_tipobf.OptionsColumn.AllowEdit = False
        Me.tm_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_tipobf.OptionsColumn.ReadOnly = True
        Me.tm_tipobf.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_tipobf.Visible = True
        Me.tm_tipobf.VisibleIndex = 10
        '
        'xx_tipobf
        '
        Me.xx_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipobf.Caption = "Descr. Tipo B/F"
        Me.xx_tipobf.Enabled = False
        Me.xx_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipobf.Name = "xx_tipobf"
        Me.xx_tipobf.OptionsColumn.AllowEdit = False
        Me.xx_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipobf.OptionsColumn.ReadOnly = True
        Me.xx_tipobf.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipobf.Visible = True
        Me.xx_tipobf.VisibleIndex = 11
        '
        'tm_tipo
        '
        Me.tm_tipo.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_tipo.Caption = "Tipo cliente"
        Me.tm_tipo.Enabled = False
        Me.tm_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipo.Name = "tm_tipo"
        Me.tm_tipo.OptionsColumn.AllowEdit = False
        Me.tm_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_tipo.OptionsColumn.ReadOnly = True
        Me.tm_tipo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_tipo.Visible = True
        Me.tm_tipo.VisibleIndex = 12
        '
        'hh_td
        '
        Me.hh_td.AppearanceCell.Options.UseBackColor = True
        Me.hh_td.AppearanceCell.Options.UseTextOptions = True
        Me.hh_td.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_td.Caption = "Tipo TD"
        Me.hh_td.Enabled = False
        Me.hh_td.FieldName = "hh_td"
        Me.hh_td.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_td.Name = "hh_td"
        Me.hh_td.OptionsColumn.AllowEdit = False
        Me.hh_td.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_td.OptionsColumn.ReadOnly = True
        Me.hh_td.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_td.Visible = True
        Me.hh_td.VisibleIndex = 13
        '
        'hh_datreg
        '
        Me.hh_datreg.AppearanceCell.Options.UseBackColor = True
        Me.hh_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.hh_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_datreg.Caption = "Data Reg PN"
        Me.hh_datreg.Enabled = False
        Me.hh_datreg.FieldName = "hh_datreg"
        Me.hh_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_datreg.Name = "hh_datreg"
        Me.hh_datreg.OptionsColumn.AllowEdit = False
        Me.hh_datreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_datreg.OptionsColumn.ReadOnly = True
        Me.hh_datreg.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_datreg.Visible = True
        Me.hh_datreg.VisibleIndex = 14
        '
        'hh_numreg
        '
        Me.hh_numreg.AppearanceCell.Options.UseBackColor = True
        Me.hh_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.hh_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_numreg.Caption = "Num Reg PN"
        Me.hh_numreg.Enabled = False
        Me.hh_numreg.FieldName = "hh_numreg"
        Me.hh_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_numreg.Name = "hh_numreg"
        Me.hh_numreg.OptionsColumn.AllowEdit = False
        Me.hh_numreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_numreg.OptionsColumn.ReadOnly = True
        Me.hh_numreg.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_numreg.Visible = True
        Me.hh_numreg.VisibleIndex = 15
        '
        'tbImport
        '
        Me.tbImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbImport.Location = New System.Drawing.Point(0, 275)
        Me.tbImport.Name = "tbImport"
        Me.tbImport.SelectedTabPage = Me.tbpRisultato
        Me.tbImport.Size = New System.Drawing.Size(684, 236)
        Me.tbImport.TabIndex = 2
        Me.tbImport.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpRisultato, Me.tbpScarto, Me.tbpEsclusi})
        '
        'tbpRisultato
        '
        Me.tbpRisultato.AllowDrop = True
        Me.tbpRisultato.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpRisultato.Appearance.Header.Options.UseFont = True
        Me.tbpRisultato.Controls.Add(Me.pnRisultato)
        Me.tbpRisultato.Enable = True
        Me.tbpRisultato.Name = "tbpRisultato"
        Me.tbpRisultato.Size = New System.Drawing.Size(678, 205)
        Me.tbpRisultato.Text = "Documenti validi"
        '
        'tbpScarto
        '
        Me.tbpScarto.AllowDrop = True
        Me.tbpScarto.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpScarto.Appearance.Header.Options.UseFont = True
        Me.tbpScarto.Controls.Add(Me.pnScarto)
        Me.tbpScarto.Enable = True
        Me.tbpScarto.Name = "tbpScarto"
        Me.tbpScarto.Size = New System.Drawing.Size(678, 205)
        Me.tbpScarto.Text = "Documenti esclusi"
        '
        'pnScarto
        '
        Me.pnScarto.AllowDrop = True
        Me.pnScarto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnScarto.Controls.Add(Me.grScarto)
        Me.pnScarto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnScarto.FreeLayout = False
        Me.pnScarto.Location = New System.Drawing.Point(0, 0)
        Me.pnScarto.Manager = Nothing
        Me.pnScarto.Name = "pnScarto"
        Me.pnScarto.NTSAutoScroll = False
        Me.pnScarto.Size = New System.Drawing.Size(678, 205)
        Me.pnScarto.TabIndex = 0
        '
        'grScarto
        '
        Me.grScarto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grScarto.Location = New System.Drawing.Point(0, 0)
        Me.grScarto.MainView = Me.grvScarto
        Me.grScarto.Name = "grScarto"
        Me.grScarto.Size = New System.Drawing.Size(678, 205)
        Me.grScarto.TabIndex = 0
        Me.grScarto.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvScarto})
        '
        'grvScarto
        '
        Me.grvScarto.ActiveFilterEnabled = False
        Me.grvScarto.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ic_ScartoDesc, Me.ic_anno, Me.ic_tipodoc, Me.ic_numdoc, Me.ic_serie, Me.ic_datdoc, Me.ic_conto, Me.ic_RagSoc})
        Me.grvScarto.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvScarto.Enabled = True
        Me.grvScarto.GridControl = Me.grScarto
        Me.grvScarto.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali p" & _
            "arziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvScarto.MinRowHeight = 24
        Me.grvScarto.Name = "grvScarto"
        Me.grvScarto.NTSPictureChecked = ""
        Me.grvScarto.NTSPictureUnchecked = ""
        Me.grvScarto.OptionsCustomization.AllowRowSizing = True
        Me.grvScarto.OptionsFilter.AllowFilterEditor = False
        Me.grvScarto.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvScarto.OptionsNavigation.UseTabKey = False
        Me.grvScarto.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvScarto.OptionsView.ColumnAutoWidth = False
        Me.grvScarto.OptionsView.ShowGroupPanel = False
        Me.grvScarto.RowHeight = 24
        '
        'ic_ScartoDesc
        '
        Me.ic_ScartoDesc.AppearanceCell.Options.UseBackColor = True
        Me.ic_ScartoDesc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_ScartoDesc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_ScartoDesc.Caption = "Motivo esclusione"
        Me.ic_ScartoDesc.Enabled = False
        Me.ic_ScartoDesc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_ScartoDesc.Name = "ic_ScartoDesc"
        Me.ic_ScartoDesc.OptionsColumn.AllowEdit = False
        Me.ic_ScartoDesc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_ScartoDesc.OptionsColumn.ReadOnly = True
        Me.ic_ScartoDesc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_ScartoDesc.Visible = True
        Me.ic_ScartoDesc.VisibleIndex = 0
        '
        'ic_anno
        '
        Me.ic_anno.AppearanceCell.Options.UseBackColor = True
        Me.ic_anno.AppearanceCell.Options.UseTextOptions = True
        Me.ic_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_anno.Caption = "Anno"
        Me.ic_anno.Enabled = False
        Me.ic_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_anno.Name = "ic_anno"
        Me.ic_anno.OptionsColumn.AllowEdit = False
        Me.ic_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_anno.OptionsColumn.ReadOnly = True
        Me.ic_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_anno.Visible = True
        Me.ic_anno.VisibleIndex = 1
        '
        'ic_tipodoc
        '
        Me.ic_tipodoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_tipodoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_tipodoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_tipodoc.Caption = "Tipo"
        Me.ic_tipodoc.Enabled = False
        Me.ic_tipodoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_tipodoc.Name = "ic_tipodoc"
        Me.ic_tipodoc.OptionsColumn.AllowEdit = False
        Me.ic_tipodoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_tipodoc.OptionsColumn.ReadOnly = True
        Me.ic_tipodoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_tipodoc.Visible = True
        Me.ic_tipodoc.VisibleIndex = 2
        '
        'ic_numdoc
        '
        Me.ic_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_numdoc.Caption = "Numero doc."
        Me.ic_numdoc.Enabled = False
        Me.ic_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_numdoc.Name = "ic_numdoc"
        Me.ic_numdoc.OptionsColumn.AllowEdit = False
        Me.ic_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_numdoc.OptionsColumn.ReadOnly = True
        Me.ic_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_numdoc.Visible = True
        Me.ic_numdoc.VisibleIndex = 3
        '
        'ic_serie
        '
        Me.ic_serie.AppearanceCell.Options.UseBackColor = True
        Me.ic_serie.AppearanceCell.Options.UseTextOptions = True
        Me.ic_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_serie.Caption = "Serie"
        Me.ic_serie.Enabled = False
        Me.ic_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_serie.Name = "ic_serie"
        Me.ic_serie.OptionsColumn.AllowEdit = False
        Me.ic_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_serie.OptionsColumn.ReadOnly = True
        Me.ic_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_serie.Visible = True
        Me.ic_serie.VisibleIndex = 4
        '
        'ic_datdoc
        '
        Me.ic_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_datdoc.Caption = "Data doc."
        Me.ic_datdoc.Enabled = False
        Me.ic_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_datdoc.Name = "ic_datdoc"
        Me.ic_datdoc.OptionsColumn.AllowEdit = False
        Me.ic_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_datdoc.OptionsColumn.ReadOnly = True
        Me.ic_datdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_datdoc.Visible = True
        Me.ic_datdoc.VisibleIndex = 5
        '
        'ic_conto
        '
        Me.ic_conto.AppearanceCell.Options.UseBackColor = True
        Me.ic_conto.AppearanceCell.Options.UseTextOptions = True
        Me.ic_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_conto.Caption = "Conto cliente"
        Me.ic_conto.Enabled = False
        Me.ic_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_conto.Name = "ic_conto"
        Me.ic_conto.OptionsColumn.AllowEdit = False
        Me.ic_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_conto.OptionsColumn.ReadOnly = True
        Me.ic_conto.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_conto.Visible = True
        Me.ic_conto.VisibleIndex = 6
        '
        'ic_RagSoc
        '
        Me.ic_RagSoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_RagSoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_RagSoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ic_RagSoc.Caption = "Rag. sociale"
        Me.ic_RagSoc.Enabled = False
        Me.ic_RagSoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_RagSoc.Name = "ic_RagSoc"
        Me.ic_RagSoc.OptionsColumn.AllowEdit = False
        Me.ic_RagSoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_RagSoc.OptionsColumn.ReadOnly = True
        Me.ic_RagSoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_RagSoc.Visible = True
        Me.ic_RagSoc.VisibleIndex = 7
        '
        'tbpEsclusi
        '
        Me.tbpEsclusi.AllowDrop = True
        Me.tbpEsclusi.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpEsclusi.Appearance.Header.Options.UseFont = True
        Me.tbpEsclusi.Controls.Add(Me.pnEsclusi)
        Me.tbpEsclusi.Enable = True
        Me.tbpEsclusi.Name = "tbpEsclusi"
        Me.tbpEsclusi.Size = New System.Drawing.Size(678, 205)
        Me.tbpEsclusi.Text = "ocumenti non processati (implementare nella 8.4.1)"
        '
        'pnEsclusi
        '
        Me.pnEsclusi.AllowDrop = True
        Me.pnEsclusi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi6)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi7)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi5)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi3)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi4)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi2)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi1)
        Me.pnEsclusi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnEsclusi.FreeLayout = False
        Me.pnEsclusi.Location = New System.Drawing.Point(0, 0)
        Me.pnEsclusi.Manager = Nothing
        Me.pnEsclusi.Name = "pnEsclusi"
        Me.pnEsclusi.NTSAutoScroll = False
        Me.pnEsclusi.Size = New System.Drawing.Size(678, 205)
        Me.pnEsclusi.TabIndex = 0
        '
        'lbEsclusi6
        '
        Me.lbEsclusi6.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi6.Location = New System.Drawing.Point(52, 148)
        Me.lbEsclusi6.Name = "lbEsclusi6"
        Me.lbEsclusi6.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi6.Size = New System.Drawing.Size(424, 20)
        Me.lbEsclusi6.TabIndex = 0
        Me.lbEsclusi6.Text = "- NON INCLUSI IN : LANBERIA_FE_Ricerca (documenti pronti per l'importazione)"
        Me.lbEsclusi6.Tooltip = ""
        Me.lbEsclusi6.UseMnemonic = False
        '
        'lbEsclusi7
        '
        Me.lbEsclusi7.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi7.Location = New System.Drawing.Point(52, 172)
        Me.lbEsclusi7.Name = "lbEsclusi7"
        Me.lbEsclusi7.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi7.Size = New System.Drawing.Size(456, 20)
        Me.lbEsclusi7.TabIndex = 1
        Me.lbEsclusi7.Text = "- NON INCLUSI IN : LANBERIA_FE_ImportCheck (documenti scartati dall'importazione)"
        Me.lbEsclusi7.Tooltip = ""
        Me.lbEsclusi7.UseMnemonic = False
        '
        'lbEsclusi5
        '
        Me.lbEsclusi5.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi5.Location = New System.Drawing.Point(52, 124)
        Me.lbEsclusi5.Name = "lbEsclusi5"
        Me.lbEsclusi5.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi5.Size = New System.Drawing.Size(264, 20)
        Me.lbEsclusi5.TabIndex = 2
        Me.lbEsclusi5.Text = "- NON INCLUSI IN : LANBERIA_FE_TestMag"
        Me.lbEsclusi5.Tooltip = ""
        Me.lbEsclusi5.UseMnemonic = False
        '
        'lbEsclusi3
        '
        Me.lbEsclusi3.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi3.Location = New System.Drawing.Point(112, 76)
        Me.lbEsclusi3.Name = "lbEsclusi3"
        Me.lbEsclusi3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi3.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi3.TabIndex = 3
        Me.lbEsclusi3.Text = "- parmetro : inizioFEPA"
        Me.lbEsclusi3.Tooltip = ""
        Me.lbEsclusi3.UseMnemonic = False
        '
        'lbEsclusi4
        '
        Me.lbEsclusi4.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi4.Location = New System.Drawing.Point(112, 100)
        Me.lbEsclusi4.Name = "lbEsclusi4"
        Me.lbEsclusi4.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi4.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi4.TabIndex = 4
        Me.lbEsclusi4.Text = "- parmetro : inizioFEPR"
        Me.lbEsclusi4.Tooltip = ""
        Me.lbEsclusi4.UseMnemonic = False
        '
        'lbEsclusi2
        '
        Me.lbEsclusi2.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi2.Location = New System.Drawing.Point(112, 52)
        Me.lbEsclusi2.Name = "lbEsclusi2"
        Me.lbEsclusi2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi2.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi2.TabIndex = 5
        Me.lbEsclusi2.Text = "- parmetro : inizioFEEstero"
        Me.lbEsclusi2.Tooltip = ""
        Me.lbEsclusi2.UseMnemonic = False
        '
        'lbEsclusi1
        '
        Me.lbEsclusi1.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi1.Location = New System.Drawing.Point(52, 28)
        Me.lbEsclusi1.Name = "lbEsclusi1"
        Me.lbEsclusi1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.StileNone
        Me.lbEsclusi1.Size = New System.Drawing.Size(264, 20)
        Me.lbEsclusi1.TabIndex = 6
        Me.lbEsclusi1.Text = "Elenco documenti di magazzino filtrati solo per :"
        Me.lbEsclusi1.Tooltip = ""
        Me.lbEsclusi1.UseMnemonic = False
        '
        'tlbManager
        '
        Me.tlbManager.AllowCustomization = False
        Me.tlbManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.tlbManager.DockControls.Add(Me.barDockControlTop)
        Me.tlbManager.DockControls.Add(Me.barDockControlBottom)
        Me.tlbManager.DockControls.Add(Me.barDockControlLeft)
        Me.tlbManager.DockControls.Add(Me.barDockControlRight)
        Me.tlbManager.Form = Me
        Me.tlbManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbInfo, Me.tlbDocumento, Me.tlbNavigazioneDoc, Me.tlbApriDoc, Me.tlbApriAnagraficaCli, Me.tlbStrumenti, Me.tlbSelezTutto, Me.tlbDeselezTutto, Me.tlbPulisciFiltri})
        Me.tlbManager.MaxItemId = 96
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 77
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPulisciFiltri)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbSelezTutto
        '
        Me.tlbSelezTutto.Caption = "Seleziona tutto"
        Me.tlbSelezTutto.GlyphPath = ""
        Me.tlbSelezTutto.Id = 83
        Me.tlbSelezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbSelezTutto.Name = "tlbSelezTutto"
        Me.tlbSelezTutto.NTSIsCheckBox = False
        Me.tlbSelezTutto.Visible = True
        '
        'tlbDeselezTutto
        '
        Me.tlbDeselezTutto.Caption = "Deseleziona tutto"
        Me.tlbDeselezTutto.GlyphPath = ""
        Me.tlbDeselezTutto.Id = 84
        Me.tlbDeselezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbDeselezTutto.Name = "tlbDeselezTutto"
        Me.tlbDeselezTutto.NTSIsCheckBox = False
        Me.tlbDeselezTutto.Visible = True
        '
        'tlbPulisciFiltri
        '
        Me.tlbPulisciFiltri.Caption = "Pulisci filtri"
        Me.tlbPulisciFiltri.GlyphPath = ""
        Me.tlbPulisciFiltri.Id = 85
        Me.tlbPulisciFiltri.Name = "tlbPulisciFiltri"
        Me.tlbPulisciFiltri.NTSIsCheckBox = False
        Me.tlbPulisciFiltri.Visible = True
        '
        'tlbInfo
        '
        Me.tlbInfo.Caption = "Info"
        Me.tlbInfo.Glyph = CType(resources.GetObject("tlbInfo.Glyph"), System.Drawing.Image)
        Me.tlbInfo.GlyphPath = ""
        Me.tlbInfo.Hint = "Info"
        Me.tlbInfo.Id = 61
        Me.tlbInfo.Name = "tlbInfo"
        Me.tlbInfo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 59
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "ESCI"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 60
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
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Glyph = CType(resources.GetObject("tlbDocumento.Glyph"), System.Drawing.Image)
        Me.tlbDocumento.GlyphPath = ""
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAnagraficaCli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazioneDoc)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbApriAnagraficaCli
        '
        Me.tlbApriAnagraficaCli.Caption = "Apri anagrafica cliente"
        Me.tlbApriAnagraficaCli.GlyphPath = ""
        Me.tlbApriAnagraficaCli.Id = 73
        Me.tlbApriAnagraficaCli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbApriAnagraficaCli.Name = "tlbApriAnagraficaCli"
        Me.tlbApriAnagraficaCli.NTSIsCheckBox = False
        Me.tlbApriAnagraficaCli.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri documento"
        Me.tlbApriDoc.GlyphPath = ""
        Me.tlbApriDoc.Id = 100
        Me.tlbApriDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys))
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.NTSIsCheckBox = False
        Me.tlbApriDoc.Visible = True
        '
        'tlbNavigazioneDoc
        '
        Me.tlbNavigazioneDoc.Caption = "Navigazione documentale"
        Me.tlbNavigazioneDoc.GlyphPath = ""
        Me.tlbNavigazioneDoc.Id = 72
        Me.tlbNavigazioneDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbNavigazioneDoc.Name = "tlbNavigazioneDoc"
        Me.tlbNavigazioneDoc.NTSIsCheckBox = False
        Me.tlbNavigazioneDoc.Visible = True
        '
        'FRMIMPORT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.tbImport)
        Me.Controls.Add(Me.pbFiltri)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMIMPORT"
        Me.Text = "IMPORTAZIONE FATTURE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbFiltri.ResumeLayout(False)
        CType(Me.edRegDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRegAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRegANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRegDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbPulsanti.ResumeLayout(False)
        CType(Me.pnRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRisultato.ResumeLayout(False)
        CType(Me.grRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbImport.ResumeLayout(False)
        Me.tbpRisultato.ResumeLayout(False)
        Me.tbpScarto.ResumeLayout(False)
        CType(Me.pnScarto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnScarto.ResumeLayout(False)
        CType(Me.grScarto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvScarto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpEsclusi.ResumeLayout(False)
        CType(Me.pnEsclusi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEsclusi.ResumeLayout(False)
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
