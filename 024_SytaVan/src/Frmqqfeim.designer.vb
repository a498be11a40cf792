Partial Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL
    
    Public WithEvents tlbXmlZoomFattElettrPass As SytaVan.SOLNONEXBarButtonItem
    
    Public WithEvents tlbXmlViewFattElettrPass As SytaVan.SOLNONEXBarButtonItem
    
    Public WithEvents tlbXmlExecJoin As SytaVan.SOLNONEXBarButtonItem
    
    Public WithEvents tlbApriVisBF As SytaVan.SOLNONEXBarMenuItem
    
    Public WithEvents tlbCentraPannelli As SytaVan.SOLNONEXBarMenuItem
    
    Public WithEvents tlbRileggiChiaviRegistro As SytaVan.SOLNONEXBarMenuItem
    
    Public WithEvents tlbMenuDDTBus As SytaVan.SOLNONEXBarSubItem
    
    Public WithEvents tlbMenuDDTBus_Apri As SytaVan.SOLNONEXBarMenuItem
    
    Public WithEvents spSplitterV As SytaVan.SOLNONEXSplitter
    
    Public WithEvents pnXML As SytaVan.SOLNONEXPanel
    
    Public WithEvents gbXmlTop As SytaVan.SOLNONEXGroupBox
    
    Public WithEvents lbXmlTop_Title As SytaVan.SOLNONEXLabel
    
    Public WithEvents pnXmlCenter As SytaVan.SOLNONEXPanel
    
    Public WithEvents tsXml As SytaVan.SOLNONEXTabControl
    
    Public WithEvents tpXmlTabelle As SytaVan.SOLNONEXTabPage
    
    Public WithEvents pnXmlTabelle As SytaVan.SOLNONEXPanel
    
    Public WithEvents tsXmlTabelle As SytaVan.SOLNONEXTabControl
    
    Public WithEvents tpXmlOrdini As SytaVan.SOLNONEXTabPage
    
    Public WithEvents pnXmlDDT As SytaVan.SOLNONEXPanel
    
    Public WithEvents pnXmlDDT_Elenco As SytaVan.SOLNONEXPanel
    
    Public WithEvents grXmlOrdini_Elenco As SytaVan.SOLNONEXGrid
    
    Public WithEvents grvXmlOrdini_Elenco As SytaVan.SOLNONEXGridView
    
    Public WithEvents XmlOrdiniElenco_NumDoc As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdine_DatDoc As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdine_TotDoc As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineId As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents spXmlDDT_Splitter As SytaVan.SOLNONEXSplitter
    
    Public WithEvents pnXmlDDT_Singolo As SytaVan.SOLNONEXPanel
    
    Public WithEvents tsXmlDDT_Singolo As SytaVan.SOLNONEXTabControl
    
    Public WithEvents tpXmlOrdini_Righe As SytaVan.SOLNONEXTabPage
    
    Public WithEvents pnXmlDDT_Righe As SytaVan.SOLNONEXPanel
    
    Public WithEvents grXmlOrdini_Righe As SytaVan.SOLNONEXGrid
    
    Public WithEvents grvXmlDDT_Righe As SytaVan.SOLNONEXGridView
    
    Public WithEvents XmlOrdineRNumLinea As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRArtCod As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRArtDes As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRUnMis As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRQta As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRPrezzo As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRValRiga As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRAliqIva As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlOrdineRNaturaEse As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents tpXmlRiepFatt As SytaVan.SOLNONEXTabPage
    
    Public WithEvents pnXmlRiepFatt As SytaVan.SOLNONEXPanel
    
    Public WithEvents flXmlRiepFatt As SytaVan.SOLNONEXFlowLayoutPanel
    
    Public WithEvents gbXmlFattCastIva As SytaVan.SOLNONEXGroupBox
    
    Public WithEvents grXmlFattCastIva As SytaVan.SOLNONEXGrid
    
    Public WithEvents grvXmlFattCastIva As SytaVan.SOLNONEXGridView
    
    Public WithEvents XmlFattCastIvaId As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattCastIvaAliq As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattCastIvaNatura As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattCastIvaImponibile As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattCastIvaImposta As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattCastIvaRifNor As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents pnXmlFattCastIva As SytaVan.SOLNONEXPanel
    
    Public WithEvents gbXmlFattSpese As SytaVan.SOLNONEXGroupBox
    
    Public WithEvents edXmlFattBollo As SytaVan.SOLNONEXTextBoxNum
    
    Public WithEvents lbXmlFattBollo As SytaVan.SOLNONEXLabel
    
    Public WithEvents gbXmlFattScaden As SytaVan.SOLNONEXGroupBox
    
    Public WithEvents grXmlFattScaden As SytaVan.SOLNONEXGrid
    
    Public WithEvents grvXmlFattScaden As SytaVan.SOLNONEXGridView
    
    Public WithEvents XmlFattScadId As SytaVan.SOLNONEXGridColumn
    
    Public WithEvents XmlFattScadCondPag As SytaVan.SOLNONEXGridColumn
End Class
