Partial Class FRMQQFEIM
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFEIM))
        Me.fmDocumento = New SytaVan.NTSGroupBox()
        Me.ckApriPrimaNota = New SytaVan.NTSCheckBox()
        Me.ckAutPag = New SytaVan.NTSCheckBox()
        Me.ckSalvAutomatico = New SytaVan.NTSCheckBox()
        Me.lblDescSchema = New SytaVan.NTSLabel()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.edDatCompIva = New SytaVan.NTSTextBoxData()
        Me.lbDatCompIva = New SytaVan.NTSLabel()
        Me.lbTm_alfpro = New SytaVan.NTSLabel()
        Me.edTm_numprot = New SytaVan.NTSTextBoxNum()
        Me.edTm_alfpro = New SytaVan.NTSTextBoxStr()
        Me.lbTm_Prot = New SytaVan.NTSLabel()
        Me.edTm_nregiva = New SytaVan.NTSTextBoxNum()
        Me.edSerieDoc = New SytaVan.NTSTextBoxStr()
        Me.lbTm_nregiva = New SytaVan.NTSLabel()
        Me.edNumero = New SytaVan.NTSTextBoxNum()
        Me.lbNumeroDoc = New SytaVan.NTSLabel()
        Me.lbDataDocumento = New SytaVan.NTSLabel()
        Me.edDatDoc = New SytaVan.NTSTextBoxData()
        Me.ckContabilizza = New SytaVan.NTSCheckBox()
        Me.edEscomp = New SytaVan.NTSTextBoxNum()
        Me.lbEscomp = New SytaVan.NTSLabel()
        Me.lbDatReg = New SytaVan.NTSLabel()
        Me.edForn = New SytaVan.NTSTextBoxNum()
        Me.edDatreg = New SytaVan.NTSTextBoxData()
        Me.lbDesForn = New SytaVan.NTSLabel()
        Me.lbForn = New SytaVan.NTSLabel()
        Me.edXmlDocRic_DesForn = New SytaVan.NTSTextBoxStr()
        Me.edXmlDocRic_TipoDoc = New SytaVan.NTSTextBoxStr()
        Me.edXmlDocRic_NomeXml = New SytaVan.NTSTextBoxStr()
        Me.lbXmlDocRic_TipoDoc = New SytaVan.NTSLabel()
        Me.lbXmlDocRic = New SytaVan.NTSLabel()
        Me.lbXmlDocRic_DesForn = New SytaVan.NTSLabel()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbBottom = New SytaVan.NTSBarButtonItem()
        Me.tlbOggettiAssociati = New SytaVan.NTSBarButtonItem()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbCentraPannelli = New SytaVan.SOLNONEXBarMenuItem()
        Me.tlbRileggiChiaviRegistro = New SytaVan.SOLNONEXBarMenuItem()
        Me.tlbXmlZoomFattElettrPass = New SytaVan.SOLNONEXBarButtonItem()
        Me.tlbXmlDelFattElettrPass = New SytaVan.NTSBarButtonItem()
        Me.tlbXmlViewFattElettrPass = New SytaVan.SOLNONEXBarButtonItem()
        Me.tlbXmlExecJoin = New SytaVan.SOLNONEXBarButtonItem()
        Me.tlbApriVisBF = New SytaVan.SOLNONEXBarMenuItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbMenuDDTBus = New SytaVan.SOLNONEXBarSubItem()
        Me.tlbMenuDDTBus_Apri = New SytaVan.SOLNONEXBarMenuItem()
        Me.pnMain = New SytaVan.NTSPanel()
        Me.spSplitterV = New SytaVan.SOLNONEXSplitter()
        Me.pnXML = New SytaVan.SOLNONEXPanel()
        Me.pnXmlCenter = New SytaVan.SOLNONEXPanel()
        Me.tsXml = New SytaVan.SOLNONEXTabControl()
        Me.tpXmlTabelle = New SytaVan.SOLNONEXTabPage()
        Me.pnXmlTabelle = New SytaVan.SOLNONEXPanel()
        Me.tsXmlTabelle = New SytaVan.SOLNONEXTabControl()
        Me.tpXmlOrdini = New SytaVan.SOLNONEXTabPage()
        Me.pnXmlDDT = New SytaVan.SOLNONEXPanel()
        Me.pnXmlDDT_Elenco = New SytaVan.SOLNONEXPanel()
        Me.grXmlOrdini_Elenco = New SytaVan.SOLNONEXGrid()
        Me.grvXmlOrdini_Elenco = New SytaVan.SOLNONEXGridView()
        Me.XmlOrdineId = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdine_NumDoc = New SytaVan.NTSGridColumn()
        Me.XmlOrdine_DatDoc = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdine_TotDoc = New SytaVan.SOLNONEXGridColumn()
        Me.xx_xml_joinlivel_bf = New SytaVan.NTSGridColumn()
        Me.spXmlDDT_Splitter = New SytaVan.SOLNONEXSplitter()
        Me.pnXmlDDT_Singolo = New SytaVan.SOLNONEXPanel()
        Me.tsXmlDDT_Singolo = New SytaVan.SOLNONEXTabControl()
        Me.tpXmlOrdini_Righe = New SytaVan.SOLNONEXTabPage()
        Me.pnXmlDDT_Righe = New SytaVan.SOLNONEXPanel()
        Me.grXmlOrdini_Righe = New SytaVan.SOLNONEXGrid()
        Me.grvXmlDDT_Righe = New SytaVan.SOLNONEXGridView()
        Me.XmlOrdineRNumLinea = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRArtCod = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRArtDes = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRUnMis = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRQta = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRPrezzo = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRValRiga = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRAliqIva = New SytaVan.SOLNONEXGridColumn()
        Me.XmlOrdineRNaturaEse = New SytaVan.SOLNONEXGridColumn()
        Me.xml_sconto = New SytaVan.NTSGridColumn()
        Me.tpXmlRiepFatt = New SytaVan.SOLNONEXTabPage()
        Me.pnXmlRiepFatt = New SytaVan.SOLNONEXPanel()
        Me.flXmlRiepFatt = New SytaVan.SOLNONEXFlowLayoutPanel()
        Me.gbXmlFattCastIva = New SytaVan.SOLNONEXGroupBox()
        Me.grXmlFattCastIva = New SytaVan.SOLNONEXGrid()
        Me.grvXmlFattCastIva = New SytaVan.SOLNONEXGridView()
        Me.XmlFattCastIvaId = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattCastIvaAliq = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattCastIvaNatura = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattCastIvaImponibile = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattCastIvaImposta = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattCastIvaRifNor = New SytaVan.SOLNONEXGridColumn()
        Me.pnXmlFattCastIva = New SytaVan.SOLNONEXPanel()
        Me.gbXmlFattSpese = New SytaVan.SOLNONEXGroupBox()
        Me.edXmlFattBollo = New SytaVan.SOLNONEXTextBoxNum()
        Me.lbXmlFattBollo = New SytaVan.SOLNONEXLabel()
        Me.gbXmlFattScaden = New SytaVan.SOLNONEXGroupBox()
        Me.grXmlFattScaden = New SytaVan.SOLNONEXGrid()
        Me.grvXmlFattScaden = New SytaVan.SOLNONEXGridView()
        Me.XmlFattScadId = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattScadModPag = New SytaVan.NTSGridColumn()
        Me.XmlFattScadDataScad = New SytaVan.NTSGridColumn()
        Me.XmlFattScadImporto = New SytaVan.NTSGridColumn()
        Me.XmlFattScadCondPag = New SytaVan.SOLNONEXGridColumn()
        Me.XmlFattScadCodPag = New SytaVan.NTSGridColumn()
        Me.XmlFattScadIstFin = New SytaVan.NTSGridColumn()
        Me.XmlFattScadIBAN = New SytaVan.NTSGridColumn()
        Me.XmlFattScadBeneficiario = New SytaVan.NTSGridColumn()
        Me.gbXmlRiepFatt = New SytaVan.NTSGroupBox()
        Me.tpXmlAnteprima = New SytaVan.NTSTabPage()
        Me.pnXmlAnteShow = New SytaVan.NTSPanel()
        Me.wbXmlAnte = New SytaVan.NTSWebBrowser()
        Me.pnXmlAnteSelect = New SytaVan.NTSPanel()
        Me.chkXmlAnteAutoSize = New SytaVan.NTSCheckBox()
        Me.lbXmlAnteSel = New SytaVan.NTSLabel()
        Me.cmbXmlAnteSel = New SytaVan.NTSComboBox()
        Me.gbXmlBottom = New SytaVan.NTSGroupBox()
        Me.edXmlBottom_TotDoc = New SytaVan.NTSTextBoxNum()
        Me.lbXmlBottom_TotDoc = New SytaVan.NTSLabel()
        Me.edXmlBottom_TotIva = New SytaVan.NTSTextBoxNum()
        Me.lbXmlBottom_TotIva = New SytaVan.NTSLabel()
        Me.edXmlBottom_TotImpo = New SytaVan.NTSTextBoxNum()
        Me.lbXmlBottom_TotImpo = New SytaVan.NTSLabel()
        Me.gbXmlTop = New SytaVan.SOLNONEXGroupBox()
        Me.lbXmlTop_Title = New SytaVan.SOLNONEXLabel()
        Me.pnBUS = New SytaVan.NTSPanel()
        Me.pnBusCenter = New SytaVan.NTSPanel()
        Me.NtsTabControl1 = New SytaVan.NTSTabControl()
        Me.NtsTabPage1 = New SytaVan.NTSTabPage()
        Me.NtsPanel1 = New SytaVan.NTSPanel()
        Me.NtsPanel2 = New SytaVan.NTSPanel()
        Me.grTesta = New SytaVan.NTSGrid()
        Me.grvTesta = New SytaVan.NTSGridView()
        Me.xx_selez = New SytaVan.NTSGridColumn()
        Me.td_conto = New SytaVan.NTSGridColumn()
        Me.td_desconto = New SytaVan.NTSGridColumn()
        Me.td_tipork = New SytaVan.NTSGridColumn()
        Me.td_anno = New SytaVan.NTSGridColumn()
        Me.td_serie = New SytaVan.NTSGridColumn()
        Me.td_numord = New SytaVan.NTSGridColumn()
        Me.td_cig = New SytaVan.NTSGridColumn()
        Me.td_cup = New SytaVan.NTSGridColumn()
        Me.td_riferim = New SytaVan.NTSGridColumn()
        Me.xx_seltutto = New SytaVan.NTSGridColumn()
        Me.td_scont1 = New SytaVan.NTSGridColumn()
        Me.td_scont2 = New SytaVan.NTSGridColumn()
        Me.td_scopag = New SytaVan.NTSGridColumn()
        Me.NtsSplitter1 = New SytaVan.NTSSplitter()
        Me.pnGridCorpoOrd = New SytaVan.NTSPanel()
        Me.NtsTabControl2 = New SytaVan.NTSTabControl()
        Me.NtsTabPage2 = New SytaVan.NTSTabPage()
        Me.pnCorpoOrdine = New SytaVan.NTSPanel()
        Me.grHlmo = New SytaVan.NTSGrid()
        Me.grvHlmo = New SytaVan.NTSGridView()
        Me.xx_seleziona = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva = New SytaVan.NTSGridColumn()
        Me.xx_flevasdaeva = New SytaVan.NTSGridColumn()
        Me.xx_conto = New SytaVan.NTSGridColumn()
        Me.xx_desconto = New SytaVan.NTSGridColumn()
        Me.mo_codart = New SytaVan.NTSGridColumn()
        Me.mo_descr = New SytaVan.NTSGridColumn()
        Me.mo_magaz = New SytaVan.NTSGridColumn()
        Me.xx_magaz = New SytaVan.NTSGridColumn()
        Me.mo_magaz2 = New SytaVan.NTSGridColumn()
        Me.xx_magaz2 = New SytaVan.NTSGridColumn()
        Me.mo_fase = New SytaVan.NTSGridColumn()
        Me.mo_tipork = New SytaVan.NTSGridColumn()
        Me.mo_anno = New SytaVan.NTSGridColumn()
        Me.mo_serie = New SytaVan.NTSGridColumn()
        Me.mo_numord = New SytaVan.NTSGridColumn()
        Me.mo_riga = New SytaVan.NTSGridColumn()
        Me.xx_datord = New SytaVan.NTSGridColumn()
        Me.mo_datcons = New SytaVan.NTSGridColumn()
        Me.mo_quant = New SytaVan.NTSGridColumn()
        Me.mo_quapre = New SytaVan.NTSGridColumn()
        Me.mo_quaeva = New SytaVan.NTSGridColumn()
        Me.xx_qtares = New SytaVan.NTSGridColumn()
        Me.mo_valore = New SytaVan.NTSGridColumn()
        Me.xx_annpar = New SytaVan.NTSGridColumn()
        Me.xx_alfpar = New SytaVan.NTSGridColumn()
        Me.xx_numpar = New SytaVan.NTSGridColumn()
        Me.xx_riferim = New SytaVan.NTSGridColumn()
        Me.mo_note = New SytaVan.NTSGridColumn()
        Me.mo_prezzo = New SytaVan.NTSGridColumn()
        Me.mo_scont1 = New SytaVan.NTSGridColumn()
        Me.mo_scont2 = New SytaVan.NTSGridColumn()
        Me.mo_scont3 = New SytaVan.NTSGridColumn()
        Me.mo_scont4 = New SytaVan.NTSGridColumn()
        Me.mo_scont5 = New SytaVan.NTSGridColumn()
        Me.mo_scont6 = New SytaVan.NTSGridColumn()
        Me.xx_prezzonetto = New SytaVan.NTSGridColumn()
        Me.mo_commeca = New SytaVan.NTSGridColumn()
        Me.mo_subcommeca = New SytaVan.NTSGridColumn()
        Me.xx_commeca = New SytaVan.NTSGridColumn()
        Me.xx_articopadre = New SytaVan.NTSGridColumn()
        Me.xx_desarticopadre = New SytaVan.NTSGridColumn()
        Me.xx_agente = New SytaVan.NTSGridColumn()
        Me.xx_desagente = New SytaVan.NTSGridColumn()
        Me.xx_codappr = New SytaVan.NTSGridColumn()
        Me.xx_desappr = New SytaVan.NTSGridColumn()
        Me.mo_desint = New SytaVan.NTSGridColumn()
        Me.xx_codalt = New SytaVan.NTSGridColumn()
        Me.mo_quant01 = New SytaVan.NTSGridColumn()
        Me.mo_quant02 = New SytaVan.NTSGridColumn()
        Me.mo_quant03 = New SytaVan.NTSGridColumn()
        Me.mo_quant04 = New SytaVan.NTSGridColumn()
        Me.mo_quant05 = New SytaVan.NTSGridColumn()
        Me.mo_quant06 = New SytaVan.NTSGridColumn()
        Me.mo_quant07 = New SytaVan.NTSGridColumn()
        Me.mo_quant08 = New SytaVan.NTSGridColumn()
        Me.mo_quant09 = New SytaVan.NTSGridColumn()
        Me.mo_quant10 = New SytaVan.NTSGridColumn()
        Me.mo_quant11 = New SytaVan.NTSGridColumn()
        Me.mo_quant12 = New SytaVan.NTSGridColumn()
        Me.mo_quant13 = New SytaVan.NTSGridColumn()
        Me.mo_quant14 = New SytaVan.NTSGridColumn()
        Me.mo_quant15 = New SytaVan.NTSGridColumn()
        Me.mo_quant16 = New SytaVan.NTSGridColumn()
        Me.mo_quant17 = New SytaVan.NTSGridColumn()
        Me.mo_quant18 = New SytaVan.NTSGridColumn()
        Me.mo_quant19 = New SytaVan.NTSGridColumn()
        Me.mo_quant20 = New SytaVan.NTSGridColumn()
        Me.mo_quant21 = New SytaVan.NTSGridColumn()
        Me.mo_quant22 = New SytaVan.NTSGridColumn()
        Me.mo_quant23 = New SytaVan.NTSGridColumn()
        Me.mo_quant24 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva01 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva02 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva03 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva04 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva05 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva06 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva07 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva08 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva09 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva10 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva11 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva12 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva13 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva14 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva15 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva16 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva17 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva18 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva19 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva20 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva21 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva22 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva23 = New SytaVan.NTSGridColumn()
        Me.mo_quaeva24 = New SytaVan.NTSGridColumn()
        Me.mo_quapre01 = New SytaVan.NTSGridColumn()
        Me.mo_quapre02 = New SytaVan.NTSGridColumn()
        Me.mo_quapre03 = New SytaVan.NTSGridColumn()
        Me.mo_quapre04 = New SytaVan.NTSGridColumn()
        Me.mo_quapre05 = New SytaVan.NTSGridColumn()
        Me.mo_quapre06 = New SytaVan.NTSGridColumn()
        Me.mo_quapre07 = New SytaVan.NTSGridColumn()
        Me.mo_quapre08 = New SytaVan.NTSGridColumn()
        Me.mo_quapre09 = New SytaVan.NTSGridColumn()
        Me.mo_quapre10 = New SytaVan.NTSGridColumn()
        Me.mo_quapre11 = New SytaVan.NTSGridColumn()
        Me.mo_quapre12 = New SytaVan.NTSGridColumn()
        Me.mo_quapre13 = New SytaVan.NTSGridColumn()
        Me.mo_quapre14 = New SytaVan.NTSGridColumn()
        Me.mo_quapre15 = New SytaVan.NTSGridColumn()
        Me.mo_quapre16 = New SytaVan.NTSGridColumn()
        Me.mo_quapre17 = New SytaVan.NTSGridColumn()
        Me.mo_quapre18 = New SytaVan.NTSGridColumn()
        Me.mo_quapre19 = New SytaVan.NTSGridColumn()
        Me.mo_quapre20 = New SytaVan.NTSGridColumn()
        Me.mo_quapre21 = New SytaVan.NTSGridColumn()
        Me.mo_quapre22 = New SytaVan.NTSGridColumn()
        Me.mo_quapre23 = New SytaVan.NTSGridColumn()
        Me.mo_quapre24 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva01 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva02 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva03 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva04 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva05 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva06 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva07 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva08 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva09 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva10 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva11 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva12 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva13 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva14 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva15 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva16 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva17 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva18 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva19 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva20 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva21 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva22 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva23 = New SytaVan.NTSGridColumn()
        Me.xx_quadaeva24 = New SytaVan.NTSGridColumn()
        Me.mo_commeca2 = New SytaVan.NTSGridColumn()
        Me.mo_subcommeca2 = New SytaVan.NTSGridColumn()
        Me.xx_commeca2 = New SytaVan.NTSGridColumn()
        Me.xx_numordweb = New SytaVan.NTSGridColumn()
        Me.xx_versweb = New SytaVan.NTSGridColumn()
        Me.xx_datpar = New SytaVan.NTSGridColumn()
        Me.mo_codcena = New SytaVan.NTSGridColumn()
        Me.xx_descena = New SytaVan.NTSGridColumn()
        Me.mo_codcfam = New SytaVan.NTSGridColumn()
        Me.xx_descfam = New SytaVan.NTSGridColumn()
        Me.mo_datini = New SytaVan.NTSGridColumn()
        Me.mo_datfin = New SytaVan.NTSGridColumn()
        Me.mo_codiva = New SytaVan.NTSGridColumn()
        Me.xx_desiva = New SytaVan.NTSGridColumn()
        Me.NtsGridView1 = New SytaVan.NTSGridView()
        Me.gbBusBottom = New SytaVan.NTSGroupBox()
        Me.cmdCalcolaTot = New SytaVan.NTSButton()
        Me.edBusBottom_TotDoc_DeltaXml = New SytaVan.NTSTextBoxNum()
        Me.lbBusBottom_TotDoc_DeltaXml = New SytaVan.NTSLabel()
        Me.edBusBottom_TotDoc = New SytaVan.NTSTextBoxNum()
        Me.lbBusBottom_TotDoc = New SytaVan.NTSLabel()
        Me.edBusBottom_TotIva = New SytaVan.NTSTextBoxNum()
        Me.lbBusBottom_TotIva = New SytaVan.NTSLabel()
        Me.edBusBottom_TotImpo = New SytaVan.NTSTextBoxNum()
        Me.lbBusBottom_TotImpo = New SytaVan.NTSLabel()
        Me.gbBusTop = New SytaVan.NTSGroupBox()
        Me.lbBusTop_Title = New SytaVan.NTSLabel()
        Me.pnDocumento = New SytaVan.NTSPanel()
        Me.gbBusDocRic = New SytaVan.NTSGroupBox()
        Me.lbDocRic_NumPar = New SytaVan.NTSLabel()
        Me.lbBusDocRic = New SytaVan.NTSLabel()
        Me.lbDocRic_NumDocExt = New SytaVan.NTSLabel()
        Me.lbDocRic_SeriePar = New SytaVan.NTSLabel()
        Me.edTm_numdocex = New SytaVan.NTSTextBoxStr()
        Me.lbDocRic_DataPar = New SytaVan.NTSLabel()
        Me.edTm_alfpar = New SytaVan.NTSTextBoxStr()
        Me.edTm_numpar = New SytaVan.NTSTextBoxNum()
        Me.edTm_datpar = New SytaVan.NTSTextBoxData()
        Me.gbXmlDocRic = New SytaVan.NTSGroupBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDocumento.SuspendLayout()
        CType(Me.ckApriPrimaNota.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAutPag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSalvAutomatico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatCompIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_numprot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_alfpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_nregiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckContabilizza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edForn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXmlDocRic_DesForn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXmlDocRic_TipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXmlDocRic_NomeXml.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.pnXML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXML.SuspendLayout()
        CType(Me.pnXmlCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlCenter.SuspendLayout()
        CType(Me.tsXml, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsXml.SuspendLayout()
        Me.tpXmlTabelle.SuspendLayout()
        CType(Me.pnXmlTabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlTabelle.SuspendLayout()
        CType(Me.tsXmlTabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsXmlTabelle.SuspendLayout()
        Me.tpXmlOrdini.SuspendLayout()
        CType(Me.pnXmlDDT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlDDT.SuspendLayout()
        CType(Me.pnXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlDDT_Elenco.SuspendLayout()
        CType(Me.grXmlOrdini_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvXmlOrdini_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlDDT_Singolo.SuspendLayout()
        CType(Me.tsXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsXmlDDT_Singolo.SuspendLayout()
        Me.tpXmlOrdini_Righe.SuspendLayout()
        CType(Me.pnXmlDDT_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlDDT_Righe.SuspendLayout()
        CType(Me.grXmlOrdini_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvXmlDDT_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpXmlRiepFatt.SuspendLayout()
        CType(Me.pnXmlRiepFatt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlRiepFatt.SuspendLayout()
        Me.flXmlRiepFatt.SuspendLayout()
        CType(Me.gbXmlFattCastIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlFattCastIva.SuspendLayout()
        CType(Me.grXmlFattCastIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvXmlFattCastIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnXmlFattCastIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlFattSpese, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlFattSpese.SuspendLayout()
        CType(Me.edXmlFattBollo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlFattScaden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlFattScaden.SuspendLayout()
        CType(Me.grXmlFattScaden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvXmlFattScaden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlRiepFatt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpXmlAnteprima.SuspendLayout()
        CType(Me.pnXmlAnteShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlAnteShow.SuspendLayout()
        CType(Me.pnXmlAnteSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnXmlAnteSelect.SuspendLayout()
        CType(Me.chkXmlAnteAutoSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbXmlAnteSel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlBottom.SuspendLayout()
        CType(Me.edXmlBottom_TotDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXmlBottom_TotIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXmlBottom_TotImpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlTop.SuspendLayout()
        CType(Me.pnBUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBUS.SuspendLayout()
        CType(Me.pnBusCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBusCenter.SuspendLayout()
        CType(Me.NtsTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabControl1.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel2.SuspendLayout()
        CType(Me.grTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGridCorpoOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGridCorpoOrd.SuspendLayout()
        CType(Me.NtsTabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabControl2.SuspendLayout()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnCorpoOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpoOrdine.SuspendLayout()
        CType(Me.grHlmo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvHlmo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbBusBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBusBottom.SuspendLayout()
        CType(Me.edBusBottom_TotDoc_DeltaXml.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBusBottom_TotDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBusBottom_TotIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBusBottom_TotImpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbBusTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBusTop.SuspendLayout()
        CType(Me.pnDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDocumento.SuspendLayout()
        CType(Me.gbBusDocRic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBusDocRic.SuspendLayout()
        CType(Me.edTm_numdocex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_alfpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_numpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTm_datpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbXmlDocRic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbXmlDocRic.SuspendLayout()
        Me.SuspendLayout()
        '
        'fmDocumento
        '
        Me.fmDocumento.AllowDrop = True
        Me.fmDocumento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocumento.Appearance.Options.UseBackColor = True
        Me.fmDocumento.Controls.Add(Me.ckApriPrimaNota)
        Me.fmDocumento.Controls.Add(Me.ckAutPag)
        Me.fmDocumento.Controls.Add(Me.ckSalvAutomatico)
        Me.fmDocumento.Controls.Add(Me.lblDescSchema)
        Me.fmDocumento.Controls.Add(Me.NtsLabel1)
        Me.fmDocumento.Controls.Add(Me.edDatCompIva)
        Me.fmDocumento.Controls.Add(Me.lbDatCompIva)
        Me.fmDocumento.Controls.Add(Me.lbTm_alfpro)
        Me.fmDocumento.Controls.Add(Me.edTm_numprot)
        Me.fmDocumento.Controls.Add(Me.edTm_alfpro)
        Me.fmDocumento.Controls.Add(Me.lbTm_Prot)
        Me.fmDocumento.Controls.Add(Me.edTm_nregiva)
        Me.fmDocumento.Controls.Add(Me.edSerieDoc)
        Me.fmDocumento.Controls.Add(Me.lbTm_nregiva)
        Me.fmDocumento.Controls.Add(Me.edNumero)
        Me.fmDocumento.Controls.Add(Me.lbNumeroDoc)
        Me.fmDocumento.Controls.Add(Me.lbDataDocumento)
        Me.fmDocumento.Controls.Add(Me.edDatDoc)
        Me.fmDocumento.Controls.Add(Me.ckContabilizza)
        Me.fmDocumento.Controls.Add(Me.edEscomp)
        Me.fmDocumento.Controls.Add(Me.lbEscomp)
        Me.fmDocumento.Controls.Add(Me.lbDatReg)
        Me.fmDocumento.Controls.Add(Me.edForn)
        Me.fmDocumento.Controls.Add(Me.edDatreg)
        Me.fmDocumento.Controls.Add(Me.lbDesForn)
        Me.fmDocumento.Controls.Add(Me.lbForn)
        Me.fmDocumento.Location = New System.Drawing.Point(4, 8)
        Me.fmDocumento.Name = "fmDocumento"
        Me.fmDocumento.ShowCaption = False
        Me.fmDocumento.Size = New System.Drawing.Size(1004, 112)
        Me.fmDocumento.Text = "DOCUMENTO / ANNO / SERIE / NUMERO"
        '
        'ckApriPrimaNota
        '
        Me.ckApriPrimaNota.Location = New System.Drawing.Point(648, 76)
        Me.ckApriPrimaNota.Name = "ckApriPrimaNota"
        Me.ckApriPrimaNota.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.inset
        Me.ckApriPrimaNota.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckApriPrimaNota.Properties.Appearance.Options.UseBackColor = True
        Me.ckApriPrimaNota.Properties.Appearance.Options.UseTextOptions = True
        Me.ckApriPrimaNota.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckApriPrimaNota.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckApriPrimaNota.Properties.AutoHeight = False
        Me.ckApriPrimaNota.Properties.Caption = "Apri prima nota"
        Me.ckApriPrimaNota.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckApriPrimaNota.Properties.PictureChecked = CType(resources.GetObject("ckApriPrimaNota.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckApriPrimaNota.Properties.PictureUnchecked = CType(resources.GetObject("ckApriPrimaNota.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckApriPrimaNota.Size = New System.Drawing.Size(188, 20)
        Me.ckApriPrimaNota.TabStop = False
        '
        'ckAutPag
        '
        Me.ckAutPag.Location = New System.Drawing.Point(4, 76)
        Me.ckAutPag.Name = "ckAutPag"
        Me.ckAutPag.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.inset
        Me.ckAutPag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAutPag.Properties.Appearance.Options.UseBackColor = True
        Me.ckAutPag.Properties.Appearance.Options.UseTextOptions = True
        Me.ckAutPag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckAutPag.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckAutPag.Properties.AutoHeight = False
        Me.ckAutPag.Properties.Caption = "Imposta autorizzazione pagamento"
        Me.ckAutPag.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckAutPag.Properties.PictureChecked = CType(resources.GetObject("ckAutPag.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckAutPag.Properties.PictureUnchecked = CType(resources.GetObject("ckAutPag.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckAutPag.Size = New System.Drawing.Size(228, 20)
        Me.ckAutPag.TabStop = False
        '
        'ckSalvAutomatico
        '
        Me.ckSalvAutomatico.Location = New System.Drawing.Point(244, 76)
        Me.ckSalvAutomatico.Name = "ckSalvAutomatico"
        Me.ckSalvAutomatico.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.inset
        Me.ckSalvAutomatico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSalvAutomatico.Properties.Appearance.Options.UseBackColor = True
        Me.ckSalvAutomatico.Properties.Appearance.Options.UseTextOptions = True
        Me.ckSalvAutomatico.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckSalvAutomatico.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckSalvAutomatico.Properties.AutoHeight = False
        Me.ckSalvAutomatico.Properties.Caption = "Salva automaticamente"
        Me.ckSalvAutomatico.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckSalvAutomatico.Properties.PictureChecked = CType(resources.GetObject("ckSalvAutomatico.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckSalvAutomatico.Properties.PictureUnchecked = CType(resources.GetObject("ckSalvAutomatico.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckSalvAutomatico.Size = New System.Drawing.Size(188, 20)
        Me.ckSalvAutomatico.TabStop = False
        '
        'lblDescSchema
        '
        Me.lblDescSchema.BackColor = System.Drawing.Color.Transparent
        Me.lblDescSchema.Location = New System.Drawing.Point(76, 52)
        Me.lblDescSchema.Name = "lblDescSchema"
        Me.lblDescSchema.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.light_out
        Me.lblDescSchema.Size = New System.Drawing.Size(356, 20)
        Me.lblDescSchema.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 52)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.inset
        Me.NtsLabel1.Size = New System.Drawing.Size(72, 20)
        Me.NtsLabel1.Text = "Schema"
        Me.NtsLabel1.UseMnemonic = False
        '
        'edDatCompIva
        '
        Me.edDatCompIva.Enabled = False
        Me.edDatCompIva.Location = New System.Drawing.Point(772, 52)
        Me.edDatCompIva.Name = "edDatCompIva"
        Me.edDatCompIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDatCompIva.Properties.Appearance.Options.UseBackColor = True
        Me.edDatCompIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatCompIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatCompIva.Properties.AutoHeight = False
        Me.edDatCompIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatCompIva.Properties.MaxLength = 65536
        Me.edDatCompIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatCompIva.Size = New System.Drawing.Size(88, 20)
        '
        'lbDatCompIva
        '
        Me.lbDatCompIva.BackColor = System.Drawing.Color.Transparent
        Me.lbDatCompIva.Location = New System.Drawing.Point(660, 52)
        Me.lbDatCompIva.Name = "lbDatCompIva"
        Me.lbDatCompIva.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.inset
        Me.lbDatCompIva.Size = New System.Drawing.Size(124, 20)
        Me.lbDatCompIva.Text = "Data competenza Iva"
        Me.lbDatCompIva.UseMnemonic = False
        '
        'lbTm_alfpro
        '
        Me.lbTm_alfpro.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_alfpro.Location = New System.Drawing.Point(660, 4)
        Me.lbTm_alfpro.Name = "lbTm_alfpro"
        Me.lbTm_alfpro.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.light_out
        Me.lbTm_alfpro.Size = New System.Drawing.Size(92, 20)
        Me.lbTm_alfpro.Text = "Serie protocollo"
        Me.lbTm_alfpro.UseMnemonic = False
        '
        'edTm_numprot
        '
        Me.edTm_numprot.EditValue = "0"
        Me.edTm_numprot.Enabled = False
        Me.edTm_numprot.Location = New System.Drawing.Point(924, 4)
        Me.edTm_numprot.Name = "edTm_numprot"
        Me.edTm_numprot.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_numprot.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_numprot.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_numprot.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_numprot.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_numprot.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_numprot.Properties.AutoHeight = False
        Me.edTm_numprot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_numprot.Properties.MaxLength = 65536
        Me.edTm_numprot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_numprot.Size = New System.Drawing.Size(68, 20)
        Me.edTm_numprot.TabStop = False
        '
        'edTm_alfpro
        '
        Me.edTm_alfpro.EditValue = " "
        Me.edTm_alfpro.Enabled = False
        Me.edTm_alfpro.Location = New System.Drawing.Point(772, 4)
        Me.edTm_alfpro.Name = "edTm_alfpro"
        Me.edTm_alfpro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_alfpro.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_alfpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_alfpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_alfpro.Properties.AutoHeight = False
        Me.edTm_alfpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_alfpro.Properties.MaxLength = 65536
        Me.edTm_alfpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_alfpro.Size = New System.Drawing.Size(44, 20)
        Me.edTm_alfpro.TabStop = False
        '
        'lbTm_Prot
        '
        Me.lbTm_Prot.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_Prot.Location = New System.Drawing.Point(840, 4)
        Me.lbTm_Prot.Name = "lbTm_Prot"
        Me.lbTm_Prot.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.light_out
        Me.lbTm_Prot.Size = New System.Drawing.Size(80, 20)
        Me.lbTm_Prot.Text = "Numero prot."
        Me.lbTm_Prot.UseMnemonic = False
        '
        'edTm_nregiva
        '
        Me.edTm_nregiva.EditValue = "0"
        Me.edTm_nregiva.Enabled = False
        Me.edTm_nregiva.Location = New System.Drawing.Point(504, 4)
        Me.edTm_nregiva.Name = "edTm_nregiva"
        Me.edTm_nregiva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_nregiva.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_nregiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_nregiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_nregiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_nregiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_nregiva.Properties.AutoHeight = False
        Me.edTm_nregiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_nregiva.Properties.MaxLength = 65536
        Me.edTm_nregiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_nregiva.Size = New System.Drawing.Size(52, 20)
        Me.edTm_nregiva.TabStop = False
        '
        'edSerieDoc
        '
        Me.edSerieDoc.EditValue = ""
        Me.edSerieDoc.Location = New System.Drawing.Point(300, 4)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieDoc.Properties.AutoHeight = False
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(48, 20)
        '
        'lbTm_nregiva
        '
        Me.lbTm_nregiva.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_nregiva.Location = New System.Drawing.Point(424, 4)
        Me.lbTm_nregiva.Name = "lbTm_nregiva"
        Me.lbTm_nregiva.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.light_out
        Me.lbTm_nregiva.Size = New System.Drawing.Size(76, 20)
        Me.lbTm_nregiva.Text = "Registro IVA"
        Me.lbTm_nregiva.UseMnemonic = False
        '
        'edNumero
        '
        Me.edNumero.EditValue = "0"
        Me.edNumero.Location = New System.Drawing.Point(352, 4)
        Me.edNumero.Name = "edNumero"
        Me.edNumero.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumero.Properties.Appearance.Options.UseBackColor = True
        Me.edNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumero.Properties.AutoHeight = False
        Me.edNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumero.Properties.MaxLength = 65536
        Me.edNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumero.Size = New System.Drawing.Size(68, 20)
        '
        'lbNumeroDoc
        '
        Me.lbNumeroDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeroDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroDoc.Location = New System.Drawing.Point(220, 4)
        Me.lbNumeroDoc.Name = "lbNumeroDoc"
        Me.lbNumeroDoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.inset
        Me.lbNumeroDoc.Size = New System.Drawing.Size(80, 20)
        Me.lbNumeroDoc.Text = "Serie/Numero"
        Me.lbNumeroDoc.UseMnemonic = False
        '
        'lbDataDocumento
        '
        Me.lbDataDocumento.BackColor = System.Drawing.Color.Transparent
        Me.lbDataDocumento.Location = New System.Drawing.Point(4, 4)
        Me.lbDataDocumento.Name = "lbDataDocumento"
        Me.lbDataDocumento.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.inset
        Me.lbDataDocumento.Size = New System.Drawing.Size(96, 20)
        Me.lbDataDocumento.Text = "Data Documento"
        Me.lbDataDocumento.UseMnemonic = False
        '
        'edDatDoc
        '
        Me.edDatDoc.Location = New System.Drawing.Point(104, 4)
        Me.edDatDoc.Name = "edDatDoc"
        Me.edDatDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDatDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edDatDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatDoc.Properties.AutoHeight = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()

    End Sub

End Class
