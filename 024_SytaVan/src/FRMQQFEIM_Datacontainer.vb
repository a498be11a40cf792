' Holds the data-binding state and the WithEvents control fields for one part of the FRMQQFEIM
' form, a child of SytaVan.FRM__CHIL. BindingSource and DataSet fields are created together with
' the instance, so none of them is Nothing when the form's code first reads them. A set of private
' flags and counters, all starting at False or zero, sits beside them, and the XML identification
' fields start empty. The constructor adds no logic of its own. Dispose releases the components
' container before the base class cleans up.
Imports NTSCalc
Imports DevExpress.XtraEditors

Partial Public Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

#Region "Datacontainer"
    ''' <summary>
    ''' dcTestaMag is the only binding source declared Private, so code outside this class cannot
    ''' reach it, unlike the public dcFeim, dcHlmo, dcTesta and the rest.
    ''' </summary>
    Private dcTestaMag As New BindingSource
    Public dcFeim As New BindingSource
    Public dsHlmo As New DataSet
    Public dcHlmo As New BindingSource
    Public dsTesta As New DataSet
    Public dcTesta As New BindingSource
    ''' <summary>
    ''' This flag is public and starts False, so it stays False unless some code sets it on the
    ''' instance.
    ''' </summary>
    Public bCalledFromConsFE As Boolean = False
    ''' <summary>
    ''' A Dim at class level is private to the class, so bInApriDoc is visible only inside FRMQQFEIM
    ''' and its partial files.
    ''' </summary>
    Dim bInApriDoc As Boolean = False
    Public dcDoc As New BindingSource
    Public dcTestac As New BindingSource
    Public dcIva As New BindingSource
    Public dcControp As New BindingSource
#End Region
    ''' <summary>
    ''' These three fields start empty or zero, so any code reading them before they are set gets an
    ''' empty name, an empty id and 0.
    ''' </summary>
    Public XML_nomeFattura As String = ""
    Public XML_idSdi As String = ""
    Public XML_IdDg As Int32 = 0
    Public dcXmlOrdini_T As New BindingSource
    Public dcXmlOrdini_R As New BindingSource

    Public dcXmlDDT_Totali As New BindingSource
    Public dcXmlCastIvaFatt As New BindingSource
    Public dcXmlScaden As New BindingSource
    'bDocLoad_Xml e bDocLoad_Bus inizializzate a False il "collettore" di tutti gli eventi da gestire ad ogni cambio di riga
    Dim bDocLoad_Xml As Boolean = False
    Dim bDocLoad_Bus As Boolean = False
    ''' <summary>
    ''' Like the two flags above, these fields are private and start at False, and dXmlTotFat_TotDoc
    ''' starts at 0.
    ''' </summary>
    Dim bBusFileOk As Boolean = False
    Dim dXmlTotFat_TotDoc As Decimal = 0
    Dim bSospendiAggTotBus As Boolean = False
    Dim bSospendi_grvDDT_NTSFocusedRowChanged As Boolean = False

    ''' <summary>
    ''' The constructor body is empty, so construction does only what FRM__CHIL's parameterless
    ''' constructor does. DebuggerNonUserCode makes the debugger step over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is tested for Nothing before Dispose is called on it, so disposing a form
        ' whose container was never created raises no NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether disposing is True or False, so the base form's own cleanup
        ' always happens.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Declaring these controls WithEvents lets Handles clauses attach event handlers to them. Each
    ''' field is Nothing until an instance is assigned to it.
    ''' </summary>
    Public WithEvents XmlOrdine_NumDoc As NTSGridColumn
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents lblDescSchema As NTSLabel
    Public WithEvents NtsTabControl1 As NTSTabControl
    Public WithEvents NtsTabPage1 As NTSTabPage
    Public WithEvents NtsPanel1 As NTSPanel
    Public WithEvents NtsPanel2 As NTSPanel
    Public WithEvents NtsSplitter1 As NTSSplitter
    Public WithEvents pnGridCorpoOrd As NTSPanel
    Public WithEvents NtsTabControl2 As NTSTabControl
    Public WithEvents NtsTabPage2 As NTSTabPage
    Public WithEvents pnCorpoOrdine As NTSPanel
    Public WithEvents grTesta As NTSGrid
    Public WithEvents grvTesta As NTSGridView
    Public WithEvents xx_selez As NTSGridColumn
    Public WithEvents td_conto As NTSGridColumn
    Public WithEvents td_desconto As NTSGridColumn
    Public WithEvents td_tipork As NTSGridColumn
    Public WithEvents td_anno As NTSGridColumn
    Public WithEvents td_serie As NTSGridColumn
    Public WithEvents td_numord As NTSGridColumn
    Public WithEvents xx_seltutto As NTSGridColumn
    Public WithEvents grHlmo As NTSGrid
    Public WithEvents grvHlmo As NTSGridView
    Public WithEvents xx_seleziona As NTSGridColumn
    Public WithEvents xx_quadaeva As NTSGridColumn
    Public WithEvents xx_flevasdaeva As NTSGridColumn
    Public WithEvents xx_conto As NTSGridColumn
    Public WithEvents xx_desconto As NTSGridColumn
    Public WithEvents mo_codart As NTSGridColumn
    Public WithEvents mo_descr As NTSGridColumn
    Public WithEvents mo_magaz As NTSGridColumn
    Public WithEvents xx_magaz As NTSGridColumn
    Public WithEvents mo_magaz2 As NTSGridColumn
    Public WithEvents xx_magaz2 As NTSGridColumn
    Public WithEvents mo_fase As NTSGridColumn
    Public WithEvents mo_tipork As NTSGridColumn
    Public WithEvents mo_anno As NTSGridColumn
    Public WithEvents mo_serie As NTSGridColumn
    Public WithEvents mo_numord As NTSGridColumn
    Public WithEvents mo_riga As NTSGridColumn
    Public WithEvents xx_datord As NTSGridColumn
    Public WithEvents mo_datcons As NTSGridColumn
    Public WithEvents mo_quant As NTSGridColumn
    Public WithEvents mo_quapre As NTSGridColumn
    Public WithEvents mo_quaeva As NTSGridColumn
    Public WithEvents xx_qtares As NTSGridColumn
    Public WithEvents mo_valore As NTSGridColumn
    Public WithEvents xx_annpar As NTSGridColumn
    Public WithEvents xx_alfpar As NTSGridColumn
    Public WithEvents xx_numpar As NTSGridColumn
    Public WithEvents xx_riferim As NTSGridColumn
    Public WithEvents mo_note As NTSGridColumn
    Public WithEvents mo_prezzo As NTSGridColumn
    Public WithEvents mo_scont1 As NTSGridColumn
    Public WithEvents mo_scont2 As NTSGridColumn
    Public WithEvents mo_scont3 As NTSGridColumn
    Public WithEvents mo_scont4 As NTSGridColumn
    Public WithEvents mo_scont5 As NTSGridColumn
    Public WithEvents mo_scont6 As NTSGridColumn
    Public WithEvents xx_prezzonetto As NTSGridColumn
    Public WithEvents mo_commeca As NTSGridColumn
    Public WithEvents mo_subcommeca As NTSGridColumn
    Public WithEvents xx_commeca As NTSGridColumn
    Public WithEvents xx_articopadre As NTSGridColumn
    Public WithEvents xx_desarticopadre As NTSGridColumn
    Public WithEvents xx_agente As NTSGridColumn
End Class
