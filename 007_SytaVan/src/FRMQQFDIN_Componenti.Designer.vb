Imports System.ComponentModel
Imports DevExpress.Utils

Partial Public Class FRMQQFDIN
  Inherits FRM__CHIL
  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla con l'editor del codice
  Public Overridable Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.fmDocumento = New SytaVan.NTSGroupBox
    Me.Dummy_ceModd = New SytaVan.SOLNONEXLabel
    Me.lbModello_tbf = New SytaVan.SOLNONEXLabel
    Me.lbModello = New SytaVan.SOLNONEXLabel
    Me.edDatCompIva = New SytaVan.NTSTextBoxData
    Me.lbDatCompIva = New SytaVan.NTSLabel
    Me.lbTm_alfpro = New SytaVan.NTSLabel
    Me.edTm_numprot = New SytaVan.NTSTextBoxNum
    Me.edTm_alfpro = New SytaVan.NTSTextBoxStr
    Me.lbTm_Prot = New SytaVan.NTSLabel
    Me.lbXx_codpaga = New SytaVan.NTSLabel
    Me.edTm_nregiva = New SytaVan.NTSTextBoxNum
    Me.edSerieDoc = New SytaVan.NTSTextBoxStr
    Me.lbDF_TipoPag = New SytaVan.NTSLabel
    Me.lbTm_nregiva = New SytaVan.NTSLabel
    Me.edNumero = New SytaVan.NTSTextBoxNum
    Me.lbNumeroDoc = New SytaVan.NTSLabel
    Me.lbDataDocumento = New SytaVan.NTSLabel
    Me.edTm_codpaga = New SytaVan.NTSTextBoxNum
    Me.edDatDoc = New SytaVan.NTSTextBoxData
    Me.ckContabilizza = New SytaVan.NTSCheckBox
    Me.edEscomp = New SytaVan.NTSTextBoxNum
    Me.lbEscomp = New SytaVan.NTSLabel
    Me.lbDatReg = New SytaVan.NTSLabel
    Me.edForn = New SytaVan.NTSTextBoxNum
    Me.edDatreg = New SytaVan.NTSTextBoxData
    Me.lbDesForn = New SytaVan.NTSLabel
    Me.lbForn = New SytaVan.NTSLabel
    Me.edXmlDocRic_DesForn = New SytaVan.SOLNONEXTextBoxStr
    Me.edXmlDocRic_TipoDoc = New SytaVan.SOLNONEXTextBoxStr
    Me.edXmlDocRic_NomeXml = New SytaVan.SOLNONEXTextBoxStr
    Me.lbXmlDocRic_TipoDoc = New SytaVan.SOLNONEXLabel
    Me.lbXmlDocRic = New SytaVan.SOLNONEXLabel
    Me.lbXmlDocRic_DesForn = New SytaVan.SOLNONEXLabel
    Me.NtsBarManager1 = New SytaVan.NTSBarManager
    Me.tlbMain = New SytaVan.NTSBar
    Me.tlbNuovo = New SytaVan.NTSBarButtonItem
    Me.tlbSalva = New SytaVan.NTSBarButtonItem
    Me.tlbRipristina = New SytaVan.NTSBarButtonItem
    Me.tlbZoom = New SytaVan.NTSBarButtonItem
    Me.tlbBottom = New SytaVan.NTSBarButtonItem
    Me.tlbOggettiAssociati = New SytaVan.NTSBarButtonItem
    Me.tlbInfo = New SytaVan.NTSBarButtonItem
    Me.tlbGuida = New SytaVan.NTSBarButtonItem
    Me.tlbStrumenti = New SytaVan.NTSBarSubItem
    Me.tlbCentraPannelli = New SytaVan.NTSBarMenuItem
    Me.tlbRileggiChiaviRegistro = New SytaVan.NTSBarMenuItem
    Me.tlbXmlZoomFattElettrPass = New SytaVan.NTSBarButtonItem
    Me.tlbXmlDelFattElettrPass = New SytaVan.NTSBarButtonItem
    Me.tlbXmlViewFattElettrPass = New SytaVan.NTSBarButtonItem
    Me.tlbXmlExecJoin = New SytaVan.NTSBarButtonItem
    Me.tlbApriVisBF = New SytaVan.NTSBarMenuItem
    Me.tlbEsci = New SytaVan.NTSBarButtonItem
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.tlbMenuDDTBus = New SytaVan.NTSBarSubItem
    Me.tlbMenuDDTBus_Apri = New SytaVan.NTSBarMenuItem
    Me.tlbMenuDDTBus_SelezLink = New SytaVan.SOLNONEXBarMenuItem
    Me.tlbMenuDDTBus_DeselLink = New SytaVan.SOLNONEXBarMenuItem
    Me.tlbMenuDDTBus_SelezTutti = New SytaVan.SOLNONEXBarMenuItem
    Me.tlbMenuDDTBus_DeselTutti = New SytaVan.SOLNONEXBarMenuItem
    Me.pnFill = New SytaVan.NTSPanel
    Me.grDDT = New SytaVan.NTSGrid
    Me.grvDDT = New SytaVan.NTSGridView
    Me.xx_DdtId = New SytaVan.SOLNONEXGridColumn
    Me.xx_sel = New SytaVan.NTSGridColumn
    Me.tm_tipork = New SytaVan.NTSGridColumn
    Me.tm_anno = New SytaVan.NTSGridColumn
    Me.tm_serie = New SytaVan.NTSGridColumn
    Me.tm_numdoc = New SytaVan.NTSGridColumn
    Me.tm_datdoc = New SytaVan.NTSGridColumn
    Me.xx_TotImponibileDdt = New SytaVan.SOLNONEXGridColumn
    Me.tm_totdoc = New SytaVan.NTSGridColumn
    Me.tm_annpar = New SytaVan.NTSGridColumn
    Me.tm_alfpar = New SytaVan.NTSGridColumn
    Me.tm_numpar = New SytaVan.NTSGridColumn
    Me.tm_datPar = New SytaVan.SOLNONEXGridColumn
    Me.tm_numdocex = New SytaVan.SOLNONEXGridColumn
    Me.tm_riferim = New SytaVan.NTSGridColumn
    Me.tm_scorpo = New SytaVan.NTSGridColumn
    Me.tm_valuta = New SytaVan.NTSGridColumn
    Me.xx_codvalu = New SytaVan.NTSGridColumn
    Me.xx_XmlJoinLevel = New SytaVan.SOLNONEXGridColumn
    Me.xx_XmlDdtId = New SytaVan.SOLNONEXGridColumn
    Me.pnBottom = New SytaVan.NTSPanel
    Me.pnCorpoDDT = New SytaVan.NTSPanel
    Me.tsFdin = New SytaVan.NTSTabControl
    Me.tpDDT = New SytaVan.NTSTabPage
    Me.pnDDT = New SytaVan.NTSPanel
    Me.spSplitterBus = New SytaVan.NTSSplitter
    Me.tpCastelletti = New SytaVan.NTSTabPage
    Me.pnVarie = New SytaVan.NTSPanel
    Me.pnCastelletti = New SytaVan.NTSPanel
    Me.flCastelletti = New SytaVan.NTSFlowLayoutPanel
    Me.fmIva = New SytaVan.NTSGroupBox
    Me.grIva = New SytaVan.NTSGrid
    Me.grvIva = New SytaVan.NTSGridView
    Me.xx_idiva = New SytaVan.NTSGridColumn
    Me.xx_codiva = New SytaVan.NTSGridColumn
    Me.xx_imponib = New SytaVan.NTSGridColumn
    Me.xx_imposta = New SytaVan.NTSGridColumn
    Me.xx_imponibv = New SytaVan.NTSGridColumn
    Me.xx_impostav = New SytaVan.NTSGridColumn
    Me.xx_descodiva = New SytaVan.NTSGridColumn
    Me.pnIvaTop = New SytaVan.NTSPanel
    Me.edTm_dtcomiva = New SytaVan.NTSTextBoxData
    Me.lbDiffIva = New SytaVan.NTSLabel
    Me.lbDtcomiva = New SytaVan.NTSLabel
    Me.edTm_diffiva = New SytaVan.NTSTextBoxNum
    Me.fmControp = New SytaVan.NTSGroupBox
    Me.grControp = New SytaVan.NTSGrid
    Me.grvControp = New SytaVan.NTSGridView
    Me.xx_id = New SytaVan.NTSGridColumn
    Me.xx_ccontr = New SytaVan.NTSGridColumn
    Me.xx_impcont = New SytaVan.NTSGridColumn
    Me.xx_impcontv = New SytaVan.NTSGridColumn
    Me.xx_codcovp = New SytaVan.NTSGridColumn
    Me.xx_descovp = New SytaVan.NTSGridColumn
    Me.xx_concove = New SytaVan.NTSGridColumn
    Me.xx_descove = New SytaVan.NTSGridColumn
    Me.pnContrTop = New SytaVan.NTSPanel
    Me.edTm_diffda = New SytaVan.NTSTextBoxNum
    Me.edDiffrighecorpo = New SytaVan.NTSTextBoxNum
    Me.lbDiffrighecorpo = New SytaVan.NTSLabel
    Me.lbDiffDA = New SytaVan.NTSLabel
    Me.fmEsito = New SytaVan.NTSGroupBox
    Me.edEsito = New SytaVan.NTSMemoBox
    Me.fmAltreSpese = New SytaVan.NTSGroupBox
    Me.lbInValuta = New SytaVan.NTSLabel
    Me.edTm_totomagv = New SytaVan.NTSTextBoxNum
    Me.lbTm_totomagv = New SytaVan.NTSLabel
    Me.edTm_bolliv = New SytaVan.NTSTextBoxNum
    Me.lbTm_bolliv = New SytaVan.NTSLabel
    Me.edTm_speincv = New SytaVan.NTSTextBoxNum
    Me.lbTm_speincv = New SytaVan.NTSLabel
    Me.edTm_totomag = New SytaVan.NTSTextBoxNum
    Me.lbTm_totomag = New SytaVan.NTSLabel
    Me.edTm_bolli = New SytaVan.NTSTextBoxNum
    Me.lbTm_bolli = New SytaVan.NTSLabel
    Me.edTm_speinc = New SytaVan.NTSTextBoxNum
    Me.lbTm_speinc = New SytaVan.NTSLabel
    Me.fmScadenze = New SytaVan.NTSGroupBox
    Me.pnScadenze = New SytaVan.NTSPanel
    Me.lb8 = New SytaVan.NTSLabel
    Me.lbTipo = New SytaVan.NTSLabel
    Me.cbTm_tippaga_8 = New SytaVan.NTSComboBox
    Me.edTm_impsca_1 = New SytaVan.NTSTextBoxNum
    Me.cbTm_tippaga_7 = New SytaVan.NTSComboBox
    Me.edTm_datsca_1 = New SytaVan.NTSTextBoxData
    Me.cbTm_tippaga_6 = New SytaVan.NTSComboBox
    Me.cbTm_tippaga_1 = New SytaVan.NTSComboBox
    Me.lb1 = New SytaVan.NTSLabel
    Me.edTm_impscav_2 = New SytaVan.NTSTextBoxNum
    Me.cbTm_tippaga_5 = New SytaVan.NTSComboBox
    Me.edTm_impscav_3 = New SytaVan.NTSTextBoxNum
    Me.edTm_impsca_2 = New SytaVan.NTSTextBoxNum
    Me.edTm_impscav_1 = New SytaVan.NTSTextBoxNum
    Me.cbTm_tippaga_4 = New SytaVan.NTSComboBox
    Me.edTm_impscav_4 = New SytaVan.NTSTextBoxNum
    Me.edTm_impsca_3 = New SytaVan.NTSTextBoxNum
    Me.lbImportoValuta = New SytaVan.NTSLabel
    Me.cbTm_tippaga_3 = New SytaVan.NTSComboBox
    Me.edTm_impscav_5 = New SytaVan.NTSTextBoxNum
    Me.edTm_impsca_4 = New SytaVan.NTSTextBoxNum
    Me.lbImporto = New SytaVan.NTSLabel
    Me.cbTm_tippaga_2 = New SytaVan.NTSComboBox
    Me.edTm_impscav_6 = New SytaVan.NTSTextBoxNum
    Me.edTm_impsca_5 = New SytaVan.NTSTextBoxNum
    Me.lbScadenza = New SytaVan.NTSLabel
    Me.lb2 = New SytaVan.NTSLabel
    Me.edTm_impscav_7 = New SytaVan.NTSTextBoxNum
    Me.edTm_datsca_8 = New SytaVan.NTSTextBoxData
    Me.edTm_impscav_8 = New SytaVan.NTSTextBoxNum
    Me.lb3 = New SytaVan.NTSLabel
    Me.edTm_impsca_8 = New SytaVan.NTSTextBoxNum
    Me.edTm_datsca_7 = New SytaVan.NTSTextBoxData
    Me.lb7 = New SytaVan.NTSLabel
    Me.lb4 = New SytaVan.NTSLabel
    Me.edTm_datsca_2 = New SytaVan.NTSTextBoxData
    Me.edTm_datsca_6 = New SytaVan.NTSTextBoxData
    Me.edTm_impsca_7 = New SytaVan.NTSTextBoxNum
    Me.lb5 = New SytaVan.NTSLabel
    Me.edTm_datsca_3 = New SytaVan.NTSTextBoxData
    Me.edTm_datsca_5 = New SytaVan.NTSTextBoxData
    Me.lb6 = New SytaVan.NTSLabel
    Me.edTm_impsca_6 = New SytaVan.NTSTextBoxNum
    Me.edTm_datsca_4 = New SytaVan.NTSTextBoxData
    Me.fmTopCastelletti = New SytaVan.NTSGroupBox
    Me.lbInfoCast = New SytaVan.NTSLabel
    Me.ckSbloccaScadenze = New SytaVan.NTSCheckBox
    Me.ckTm_flscdb = New SytaVan.NTSCheckBox
    Me.pnMain = New SytaVan.NTSPanel
    Me.spSplitterV = New SytaVan.SOLNONEXSplitter
    Me.pnXML = New SytaVan.SOLNONEXPanel
    Me.pnXmlCenter = New SytaVan.SOLNONEXPanel
    Me.tsXml = New SytaVan.SOLNONEXTabControl
    Me.tpXmlTabelle = New SytaVan.SOLNONEXTabPage
    Me.pnXmlTabelle = New SytaVan.SOLNONEXPanel
    Me.tsXmlTabelle = New SytaVan.SOLNONEXTabControl
    Me.tpXmlDDT = New SytaVan.SOLNONEXTabPage
    Me.pnXmlDDT = New SytaVan.SOLNONEXPanel
    Me.pnXmlDDT_Elenco = New SytaVan.SOLNONEXPanel
    Me.grXmlDDT_Elenco = New SytaVan.SOLNONEXGrid
    Me.grvXmlDDT_Elenco = New SytaVan.SOLNONEXGridView
    Me.XmlDdtId = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtElenco_NumDoc = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtElenco_DatDoc = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtElenco_TotDoc = New SytaVan.SOLNONEXGridColumn
    Me.xx_xml_joinlivel_bf = New SytaVan.SOLNONEXGridColumn
    Me.spXmlDDT_Splitter = New SytaVan.SOLNONEXSplitter
    Me.pnXmlDDT_Singolo = New SytaVan.SOLNONEXPanel
    Me.tsXmlDDT_Singolo = New SytaVan.SOLNONEXTabControl
    Me.tpXmlDDT_Righe = New SytaVan.SOLNONEXTabPage
    Me.pnXmlDDT_Righe = New SytaVan.SOLNONEXPanel
    Me.grXmlDDT_Righe = New SytaVan.SOLNONEXGrid
    Me.grvXmlDDT_Righe = New SytaVan.SOLNONEXGridView
    Me.XmlDdtRNumLinea = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRArtCod = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRArtDes = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRUnMis = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRQta = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRPrezzo = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRValRiga = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRAliqIva = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtRNaturaEse = New SytaVan.SOLNONEXGridColumn
    Me.tpXmlDDT_Totali = New SytaVan.SOLNONEXTabPage
    Me.flXmlDDT_Totali = New SytaVan.SOLNONEXFlowLayoutPanel
    Me.gbXmlDDTT_Iva = New SytaVan.SOLNONEXGroupBox
    Me.grXmlDDTT_Iva = New SytaVan.SOLNONEXGrid
    Me.grvXmlDDTT_Iva = New SytaVan.SOLNONEXGridView
    Me.XmlDdtCastIvaAliq = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtCastIvaNatura = New SytaVan.SOLNONEXGridColumn
    Me.XmlDdtCastIvaImponibile = New SytaVan.SOLNONEXGridColumn
    Me.gbXmlDDTT_Importi = New SytaVan.SOLNONEXGroupBox
    Me.edXmlDDTT_Imponibile = New SytaVan.SOLNONEXTextBoxNum
    Me.lbXmlDDTT_Imponibile = New SytaVan.SOLNONEXLabel
    Me.tpXmlRiepFatt = New SytaVan.SOLNONEXTabPage
    Me.pnXmlRiepFatt = New SytaVan.SOLNONEXPanel
    Me.flXmlRiepFatt = New SytaVan.SOLNONEXFlowLayoutPanel
    Me.gbXmlFattCastIva = New SytaVan.SOLNONEXGroupBox
    Me.grXmlFattCastIva = New SytaVan.SOLNONEXGrid
    Me.grvXmlFattCastIva = New SytaVan.SOLNONEXGridView
    Me.XmlFattCastIvaId = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattCastIvaAliq = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattCastIvaNatura = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattCastIvaImponibile = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattCastIvaImposta = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattCastIvaRifNor = New SytaVan.SOLNONEXGridColumn
    Me.pnXmlFattCastIva = New SytaVan.SOLNONEXPanel
    Me.gbXmlFattSpese = New SytaVan.SOLNONEXGroupBox
    Me.edXmlFattBollo = New SytaVan.SOLNONEXTextBoxNum
    Me.lbXmlFattBollo = New SytaVan.SOLNONEXLabel
    Me.gbXmlFattScaden = New SytaVan.SOLNONEXGroupBox
    Me.grXmlFattScaden = New SytaVan.SOLNONEXGrid
    Me.grvXmlFattScaden = New SytaVan.SOLNONEXGridView
    Me.XmlFattScadId = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadModPag = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadDataScad = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadImporto = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadCondPag = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadCodPag = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadIstFin = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadIBAN = New SytaVan.SOLNONEXGridColumn
    Me.XmlFattScadBeneficiario = New SytaVan.SOLNONEXGridColumn
    Me.gbXmlRiepFatt = New SytaVan.SOLNONEXGroupBox
    Me.tpXmlAnteprima = New SytaVan.SOLNONEXTabPage
    Me.pnXmlAnteShow = New SytaVan.SOLNONEXPanel
    Me.wbXmlAnte = New SytaVan.SOLNONEXWebBrowser
    Me.pnXmlAnteSelect = New SytaVan.SOLNONEXPanel
    Me.chkXmlAnteAutoSize = New SytaVan.SOLNONEXCheckBox
    Me.lbXmlAnteSel = New SytaVan.SOLNONEXLabel
    Me.cmbXmlAnteSel = New SytaVan.SOLNONEXComboBox
    Me.gbXmlBottom = New SytaVan.SOLNONEXGroupBox
    Me.edXmlBottom_TotDoc = New SytaVan.SOLNONEXTextBoxNum
    Me.lbXmlBottom_TotDoc = New SytaVan.SOLNONEXLabel
    Me.edXmlBottom_TotIva = New SytaVan.SOLNONEXTextBoxNum
    Me.lbXmlBottom_TotIva = New SytaVan.SOLNONEXLabel
    Me.edXmlBottom_TotImpo = New SytaVan.SOLNONEXTextBoxNum
    Me.lbXmlBottom_TotImpo = New SytaVan.SOLNONEXLabel
    Me.gbXmlTop = New SytaVan.SOLNONEXGroupBox
    Me.lbXmlTop_Title = New SytaVan.SOLNONEXLabel
    Me.pnBUS = New SytaVan.NTSPanel
    Me.pnBusCenter = New SytaVan.SOLNONEXPanel
    Me.gbBusBottom = New SytaVan.SOLNONEXGroupBox
    Me.edBusBottom_TotDoc_DeltaXml = New SytaVan.SOLNONEXTextBoxNum
    Me.lbBusBottom_TotDoc_DeltaXml = New SytaVan.SOLNONEXLabel
    Me.edBusBottom_TotDoc = New SytaVan.SOLNONEXTextBoxNum
    Me.lbBusBottom_TotDoc = New SytaVan.SOLNONEXLabel
    Me.edBusBottom_TotIva = New SytaVan.SOLNONEXTextBoxNum
    Me.lbBusBottom_TotIva = New SytaVan.SOLNONEXLabel
    Me.edBusBottom_TotImpo = New SytaVan.SOLNONEXTextBoxNum
    Me.lbBusBottom_TotImpo = New SytaVan.SOLNONEXLabel
    Me.gbBusTop = New SytaVan.SOLNONEXGroupBox
    Me.lbBusTop_Title = New SytaVan.SOLNONEXLabel
    Me.pnDocumento = New SytaVan.NTSPanel
    Me.gbBusDocRic = New SytaVan.SOLNONEXGroupBox
    Me.lbDocRic_NumPar = New SytaVan.SOLNONEXLabel
    Me.lbBusDocRic = New SytaVan.SOLNONEXLabel
    Me.lbDocRic_NumDocExt = New SytaVan.SOLNONEXLabel
    Me.lbDocRic_SeriePar = New SytaVan.SOLNONEXLabel
    Me.edTm_numdocex = New SytaVan.SOLNONEXTextBoxStr
    Me.lbDocRic_DataPar = New SytaVan.SOLNONEXLabel
    Me.edTm_alfpar = New SytaVan.SOLNONEXTextBoxStr
    Me.edTm_numpar = New SytaVan.SOLNONEXTextBoxNum
    Me.edTm_datpar = New SytaVan.SOLNONEXTextBoxData
    Me.gbXmlDocRic = New SytaVan.SOLNONEXGroupBox
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmDocumento.SuspendLayout()
    CType(Me.edDatCompIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_numprot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_alfpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_nregiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckContabilizza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edForn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edXmlDocRic_DesForn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edXmlDocRic_TipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edXmlDocRic_NomeXml.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnFill.SuspendLayout()
    CType(Me.grDDT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvDDT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnBottom.SuspendLayout()
    CType(Me.pnCorpoDDT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tsFdin, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tsFdin.SuspendLayout()
    Me.tpDDT.SuspendLayout()
    CType(Me.pnDDT, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnDDT.SuspendLayout()
    Me.tpCastelletti.SuspendLayout()
    CType(Me.pnVarie, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnVarie.SuspendLayout()
    CType(Me.pnCastelletti, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnCastelletti.SuspendLayout()
    Me.flCastelletti.SuspendLayout()
    CType(Me.fmIva, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmIva.SuspendLayout()
    CType(Me.grIva, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvIva, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnIvaTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnIvaTop.SuspendLayout()
    CType(Me.edTm_dtcomiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_diffiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmControp, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmControp.SuspendLayout()
    CType(Me.grControp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvControp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnContrTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnContrTop.SuspendLayout()
    CType(Me.edTm_diffda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edDiffrighecorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmEsito, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmEsito.SuspendLayout()
    CType(Me.edEsito.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmAltreSpese, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmAltreSpese.SuspendLayout()
    CType(Me.edTm_totomagv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_bolliv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_speincv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_totomag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_bolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_speinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmScadenze, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmScadenze.SuspendLayout()
    CType(Me.pnScadenze, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnScadenze.SuspendLayout()
    CType(Me.cbTm_tippaga_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cbTm_tippaga_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impscav_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_impsca_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.edTm_datsca_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fmTopCastelletti, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fmTopCastelletti.SuspendLayout()
    CType(Me.ckSbloccaScadenze.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ckTm_flscdb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.tpXmlDDT.SuspendLayout()
    CType(Me.pnXmlDDT, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnXmlDDT.SuspendLayout()
    CType(Me.pnXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnXmlDDT_Elenco.SuspendLayout()
    CType(Me.grXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnXmlDDT_Singolo.SuspendLayout()
    CType(Me.tsXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tsXmlDDT_Singolo.SuspendLayout()
    Me.tpXmlDDT_Righe.SuspendLayout()
    CType(Me.pnXmlDDT_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnXmlDDT_Righe.SuspendLayout()
    CType(Me.grXmlDDT_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvXmlDDT_Righe, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tpXmlDDT_Totali.SuspendLayout()
    Me.flXmlDDT_Totali.SuspendLayout()
    CType(Me.gbXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gbXmlDDTT_Iva.SuspendLayout()
    CType(Me.grXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gbXmlDDTT_Importi, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gbXmlDDTT_Importi.SuspendLayout()
    CType(Me.edXmlDDTT_Imponibile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.fmDocumento.Controls.Add(Me.Dummy_ceModd)
    Me.fmDocumento.Controls.Add(Me.lbModello_tbf)
    Me.fmDocumento.Controls.Add(Me.lbModello)
    Me.fmDocumento.Controls.Add(Me.edDatCompIva)
    Me.fmDocumento.Controls.Add(Me.lbDatCompIva)
    Me.fmDocumento.Controls.Add(Me.lbTm_alfpro)
    Me.fmDocumento.Controls.Add(Me.edTm_numprot)
    Me.fmDocumento.Controls.Add(Me.edTm_alfpro)
    Me.fmDocumento.Controls.Add(Me.lbTm_Prot)
    Me.fmDocumento.Controls.Add(Me.lbXx_codpaga)
    Me.fmDocumento.Controls.Add(Me.edTm_nregiva)
    Me.fmDocumento.Controls.Add(Me.edSerieDoc)
    Me.fmDocumento.Controls.Add(Me.lbDF_TipoPag)
    Me.fmDocumento.Controls.Add(Me.lbTm_nregiva)
    Me.fmDocumento.Controls.Add(Me.edNumero)
    Me.fmDocumento.Controls.Add(Me.lbNumeroDoc)
    Me.fmDocumento.Controls.Add(Me.lbDataDocumento)
    Me.fmDocumento.Controls.Add(Me.edTm_codpaga)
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
    Me.fmDocumento.Size = New System.Drawing.Size(1004, 104)
    Me.fmDocumento.Text = "DOCUMENTO / ANNO / SERIE / NUMERO"
    '
    'Dummy_ceModd
    '
    Me.Dummy_ceModd.BackColor = System.Drawing.Color.Transparent
    Me.Dummy_ceModd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Dummy_ceModd.Location = New System.Drawing.Point(104, 52)
    Me.Dummy_ceModd.Name = "Dummy_ceModd"
    Me.Dummy_ceModd.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.Dummy_ceModd.Size = New System.Drawing.Size(316, 20)
    Me.Dummy_ceModd.Text = "<riferimento per  posizionare NTSXXMODD.ceModd>"
    Me.Dummy_ceModd.UseMnemonic = False
    '
    'lbModello_tbf
    '
    Me.lbModello_tbf.BackColor = System.Drawing.Color.Transparent
    Me.lbModello_tbf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbModello_tbf.Location = New System.Drawing.Point(424, 52)
    Me.lbModello_tbf.Name = "lbModello_tbf"
    Me.lbModello_tbf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbModello_tbf.Size = New System.Drawing.Size(232, 20)
    Me.lbModello_tbf.Text = "Tipo B/F:"
    Me.lbModello_tbf.UseMnemonic = False
    '
    'lbModello
    '
    Me.lbModello.BackColor = System.Drawing.Color.Transparent
    Me.lbModello.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbModello.Location = New System.Drawing.Point(4, 52)
    Me.lbModello.Name = "lbModello"
    Me.lbModello.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbModello.Size = New System.Drawing.Size(96, 20)
    Me.lbModello.Text = "Modello"
    Me.lbModello.UseMnemonic = False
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
    Me.lbDatCompIva.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbDatCompIva.Size = New System.Drawing.Size(108, 20)
    Me.lbDatCompIva.Text = "Data comp. Iva"
    Me.lbDatCompIva.UseMnemonic = False
    '
    'lbTm_alfpro
    '
    Me.lbTm_alfpro.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_alfpro.Location = New System.Drawing.Point(660, 4)
    Me.lbTm_alfpro.Name = "lbTm_alfpro"
    Me.lbTm_alfpro.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro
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
    Me.lbTm_Prot.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro
    Me.lbTm_Prot.Size = New System.Drawing.Size(80, 20)
    Me.lbTm_Prot.Text = "Numero prot."
    Me.lbTm_Prot.UseMnemonic = False
    '
    'lbXx_codpaga
    '
    Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codpaga.Location = New System.Drawing.Point(352, 76)
    Me.lbXx_codpaga.Name = "lbXx_codpaga"
    Me.lbXx_codpaga.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro
    Me.lbXx_codpaga.Size = New System.Drawing.Size(304, 20)
    Me.lbXx_codpaga.UseMnemonic = False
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
    'lbDF_TipoPag
    '
    Me.lbDF_TipoPag.BackColor = System.Drawing.Color.Transparent
    Me.lbDF_TipoPag.Location = New System.Drawing.Point(220, 76)
    Me.lbDF_TipoPag.Name = "lbDF_TipoPag"
    Me.lbDF_TipoPag.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbDF_TipoPag.Size = New System.Drawing.Size(80, 20)
    Me.lbDF_TipoPag.Text = "Cod. pagam."
    Me.lbDF_TipoPag.UseMnemonic = False
    '
    'lbTm_nregiva
    '
    Me.lbTm_nregiva.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_nregiva.Location = New System.Drawing.Point(424, 4)
    Me.lbTm_nregiva.Name = "lbTm_nregiva"
    Me.lbTm_nregiva.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro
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
    Me.lbNumeroDoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbNumeroDoc.Size = New System.Drawing.Size(80, 20)
    Me.lbNumeroDoc.Text = "Serie/Numero"
    Me.lbNumeroDoc.UseMnemonic = False
    '
    'lbDataDocumento
    '
    Me.lbDataDocumento.BackColor = System.Drawing.Color.Transparent
    Me.lbDataDocumento.Location = New System.Drawing.Point(4, 4)
    Me.lbDataDocumento.Name = "lbDataDocumento"
    Me.lbDataDocumento.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrigioScuro3D
    Me.lbDataDocumento.Size = New System.Drawing.Size(96, 20)
    Me.lbDataDocumento.Text = "Data Documento"
    Me.lbDataDocumento.UseMnemonic = False
    '
    'edTm_codpaga
    '
    Me.edTm_codpaga.EditValue = "0"
    Me.edTm_codpaga.Enabled = False
    Me.edTm_codpaga.Location = New System.Drawing.Point(300, 76)
    Me.edTm_codpaga.Name = "edTm_codpaga"
    InitializeComponentPart2()
    InitializeComponentPart3()
    InitializeComponentPart4()
    InitializeComponentPart5()
    InitializeComponentPart6()
    InitializeComponentPart7()
  End Sub
End Class
