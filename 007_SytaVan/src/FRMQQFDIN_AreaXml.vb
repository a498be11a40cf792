Imports System.Xml
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XDocumentoElettronicoTestataDatiDDT
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XCessionarioCommittente
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XFatturaElettronicaBodyDatiBeniServiziDettaglioLinee
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XRappresentanteFiscaleCedente
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XFatturaElettronicaBodyDatiBeniServiziDatiRiepilogo
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XFatturaElettronicaHeaderDatiTrasmissione
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XFatturaElettronicaHeaderCedentePrestatore
Imports SytaVan.COSTANTI.ListaFormattazioneColonne_XFatturaElettronicaBodyDatiGeneraliDocumento

Partial Public Class FRMQQFDIN

    Inherits FRM__CHIL

    ' [TAB. 2.1.3] DDT
    Public WithEvents tlbMenuDDTBus_SelezLink As SOLNONEXBarMenuItem
    ''' <summary>
    ''' These menu items are WithEvents, so handlers bound with Handles follow the field. Assigning
    ''' a new item moves those handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Public WithEvents tlbMenuDDTBus_DeselLink As SOLNONEXBarMenuItem
    ''' <summary>
    ''' The select-all and deselect-all items are declared like the link items. Each stays Nothing
    ''' until an instance is created, and its Handles-bound handlers run only after that.
    ''' </summary>
    Public WithEvents tlbMenuDDTBus_SelezTutti As SOLNONEXBarMenuItem
    Public WithEvents tlbMenuDDTBus_DeselTutti As SOLNONEXBarMenuItem


    '''AREA XML
    Public WithEvents spSplitterV As SOLNONEXSplitter
    ''' <summary>
    ''' Every control in this part is a public field of the partial class, so code in the form's
    ''' other parts, and code outside the form, can read or replace it. Reading one before it is
    ''' assigned throws a NullReferenceException.
    ''' </summary>
    Public WithEvents pnXML As SOLNONEXPanel
    Public WithEvents gbXmlTop As SOLNONEXGroupBox
    Public WithEvents lbXmlTop_Title As SOLNONEXLabel
    Public WithEvents pnXmlCenter As SOLNONEXPanel
    Public WithEvents tsXml As SOLNONEXTabControl
    'TABELLE
    Public WithEvents tpXmlTabelle As SOLNONEXTabPage
    Public WithEvents pnXmlTabelle As SOLNONEXPanel
    Public WithEvents tsXmlTabelle As SOLNONEXTabControl
    '-->DDT
    Public WithEvents tpXmlDDT As SOLNONEXTabPage
    Public WithEvents pnXmlDDT As SOLNONEXPanel
    'ELENCO
    Public WithEvents pnXmlDDT_Elenco As SOLNONEXPanel
    ''' <summary>
    ''' The list grid and the detail tabs below it are separate controls. Whatever fills the row and
    ''' totals grids has to keep them matched to the delivery note chosen here.
    ''' </summary>
    Public WithEvents grXmlDDT_Elenco As SOLNONEXGrid
    ''' <summary>
    ''' The view has its own field, apart from the grid. View events, such as a change of focused
    ''' row, can therefore be bound directly with Handles on this field.
    ''' </summary>
    Public WithEvents grvXmlDDT_Elenco As SOLNONEXGridView
    Public WithEvents XmlDdtElenco_NumDoc As SOLNONEXGridColumn
    Public WithEvents XmlDdtElenco_DatDoc As SOLNONEXGridColumn
    Public WithEvents XmlDdtElenco_TotDoc As SOLNONEXGridColumn
    ''' <summary>
    ''' XmlDdtId sits in the same list view as the number, date and total columns, one column per
    ''' delivery note field shown in the list.
    ''' </summary>
    Public WithEvents XmlDdtId As SOLNONEXGridColumn
    Public WithEvents spXmlDDT_Splitter As SOLNONEXSplitter
    'DATI SINGOLO DDT
    Public WithEvents pnXmlDDT_Singolo As SOLNONEXPanel
    Public WithEvents tsXmlDDT_Singolo As SOLNONEXTabControl
    '-->TAB RIGHE
    Public WithEvents tpXmlDDT_Righe As SOLNONEXTabPage
    Public WithEvents pnXmlDDT_Righe As SOLNONEXPanel
    Public WithEvents grXmlDDT_Righe As SOLNONEXGrid
    Public WithEvents grvXmlDDT_Righe As SOLNONEXGridView
    ''' <summary>
    ''' The row columns run from line number through item code and description, unit, quantity,
    ''' price, row value, VAT rate and exemption nature. A column object appears on screen only once
    ''' it is added to a view's Columns collection.
    ''' </summary>
    Public WithEvents XmlDdtRNumLinea As SOLNONEXGridColumn
    Public WithEvents XmlDdtRArtCod As SOLNONEXGridColumn
    Public WithEvents XmlDdtRArtDes As SOLNONEXGridColumn
    Public WithEvents XmlDdtRUnMis As SOLNONEXGridColumn
    Public WithEvents XmlDdtRQta As SOLNONEXGridColumn
    Public WithEvents XmlDdtRPrezzo As SOLNONEXGridColumn
    Public WithEvents XmlDdtRValRiga As SOLNONEXGridColumn
    Public WithEvents XmlDdtRAliqIva As SOLNONEXGridColumn
    Public WithEvents XmlDdtRNaturaEse As SOLNONEXGridColumn
    '-->TAB TOTALI
    Public WithEvents tpXmlDDT_Totali As SOLNONEXTabPage
    Public WithEvents flXmlDDT_Totali As SOLNONEXFlowLayoutPanel
    Public WithEvents gbXmlDDTT_Iva As SOLNONEXGroupBox
    Public WithEvents grXmlDDTT_Iva As SOLNONEXGrid
    Public WithEvents grvXmlDDTT_Iva As SOLNONEXGridView
    'cast Iva
    Public WithEvents XmlDdtCastIvaAliq As SOLNONEXGridColumn
    Public WithEvents XmlDdtCastIvaNatura As SOLNONEXGridColumn
    Public WithEvents XmlDdtCastIvaImponibile As SOLNONEXGridColumn
    'importi
    Public WithEvents gbXmlDDTT_Importi As SOLNONEXGroupBox
    Public WithEvents lbXmlDDTT_Imponibile As SOLNONEXLabel
    ''' <summary>
    ''' edXmlDDTT_Imponibile is a numeric text box paired with the label above it inside the amounts
    ''' group box.
    ''' </summary>
    Public WithEvents edXmlDDTT_Imponibile As SOLNONEXTextBoxNum

    'CENTER AREA -> TAB PAGE RIEPILOGO FATTURA--------------------------------------------------------------
    Public WithEvents tpXmlRiepFatt As SOLNONEXTabPage
    Public WithEvents pnXmlRiepFatt As SOLNONEXPanel
    Public WithEvents flXmlRiepFatt As SOLNONEXFlowLayoutPanel

    ''' <summary>
    ''' The invoice summary repeats the group box and grid pattern of the delivery note totals, with
    ''' its own grid, view and columns. A change made to one does not carry over to the other.
    ''' </summary>
    Public WithEvents gbXmlFattCastIva As SOLNONEXGroupBox
    Public WithEvents grXmlFattCastIva As SOLNONEXGrid
    Public WithEvents grvXmlFattCastIva As SOLNONEXGridView
    'colonne
    Public WithEvents XmlFattCastIvaId As SOLNONEXGridColumn
    Public WithEvents XmlFattCastIvaAliq As SOLNONEXGridColumn
    Public WithEvents XmlFattCastIvaNatura As SOLNONEXGridColumn
    Public WithEvents XmlFattCastIvaImponibile As SOLNONEXGridColumn
    Public WithEvents XmlFattCastIvaImposta As SOLNONEXGridColumn
    Public WithEvents XmlFattCastIvaRifNor As SOLNONEXGridColumn

    Public WithEvents pnXmlFattCastIva As SOLNONEXPanel

    Public WithEvents gbXmlFattSpese As SOLNONEXGroupBox
    ''' <summary>
    ''' The stamp duty box and its label are the only fields declared under the expenses group box
    ''' in this part.
    ''' </summary>
    Public WithEvents edXmlFattBollo As SOLNONEXTextBoxNum
    Public WithEvents lbXmlFattBollo As SOLNONEXLabel

    ''' <summary>
    ''' No other field in this part is grouped under gbXmlFattScaden.
    ''' </summary>
    Public WithEvents gbXmlFattScaden As SOLNONEXGroupBox

End Class
