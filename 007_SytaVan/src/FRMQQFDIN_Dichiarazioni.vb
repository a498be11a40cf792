' Declares the shared state of the FRMQQFDIN form. Fixed module counts are exposed through
' read-only properties. BindingSource fields hold the document, the open supplier headers, the VAT
' summary rows and the due dates, and further fields hold state for loading XML invoices.
' WithEvents control fields cover the toolbar, the tabs, the grid and the header inputs. The
' oCleFdin property stores its value cast to CLEVEFDIN, and Dispose releases the components
' container before handing off to the base form.
#Region "Imports"
Imports System.IO
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports System.ComponentModel
#End Region

Partial Public Class FRMQQFDIN
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni"
    ''' <summary>
    ''' These counts are set only by their initializers and read through the matching properties
    ''' below, so from outside the class they are constants.
    ''' </summary>
    Private Moduli_P As Integer = 36    ' Moduli previsti per la Gestione
    ''' <summary>
    ''' ModuliExt returns this value unchanged.
    ''' </summary>
    Private ModuliExt_P As Integer = 4096    ' Moduli esterni alla Gestione  vedi nmMdlEstr
    ''' <summary>
    ''' The supervisor and partner counts all start at zero.
    ''' </summary>
    Private ModuliSup_P As Integer = 0   ' Moduli previsti per il Supervisore
    Private ModuliSupExt_P As Integer = 0   ' Moduli esterni per il Supervisore
    Private ModuliPtn_P As Integer = 0   ' Moduli previsti per la Gestione Partner
    Private ModuliPtnExt_P As Integer = 0   ' Moduli esterni per il Partner

    ''' <summary>
    ''' Each of these properties only returns its backing field and has no setter, so callers cannot
    ''' change the counts.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

#Region "Dichiarazioni Variabili"
    ''' <summary>
    ''' A class-level Dim is Private. This adapter is declared without an instance.
    ''' </summary>
    Dim oSLinkAdo As SqlClient.SqlDataAdapter
    Dim bInApriDoc As Boolean = False
    ''' <summary>
    ''' Each BindingSource is created along with the form, so it exists before any data source is
    ''' assigned to it.
    ''' </summary>
    Dim dcDoc As New BindingSource  'dataSource delle sole variabili documento (nmodd)
    Dim dcTesta As New BindingSource  'dataSource delle testate fornitori aperte (nscad)
    Dim dcTestac As New BindingSource  'dataSource della testata Castelletto selezionata
    Dim dcIva As New BindingSource 'dataSource delle righe di castelletto iva legate alle testate in dcTesta
    Dim dcControp As New BindingSource 'dataSource delle scadenze legate alle testate in dcTesta
    Dim bModelliDocAbilitati As Boolean = False
    Dim ref_MethodName As String = ""
    Dim ref_PropertyName As String = ""
    Dim ref_FieldName As String = ""
    ''' <summary>
    ''' ceModd is Public and typed as Object, so it can reference any value. It starts as Nothing.
    ''' </summary>
    Public WithEvents ceModd As Object = Nothing

    'Variabili per F.E. passive
    Dim XML_nomeFattura As String = ""
    ''' <summary>
    ''' XML_idSdi and XML_IdDg start empty or zero and keep their values between calls because they
    ''' are fields.
    ''' </summary>
    Dim XML_idSdi As String = ""
    Dim XML_IdDg As Integer = 0
    ''' <summary>
    ''' These BindingSources hold the data read from an XML file, kept apart from the dcDoc and
    ''' dcTesta sources.
    ''' </summary>
    Dim dcXmlDDT_T As New BindingSource 'dataSource file xml
    Dim dcXmlDDT_R As New BindingSource 'dataSource file xml
    Dim dcXmlDDT_Totali As New BindingSource  'dataSource file xml
    Dim dcXmlCastIvaFatt As New BindingSource 'dataSource file xml
    Dim dcXmlScaden As New BindingSource  'dataSource file xml
    ''' <summary>
    ''' All of these flags start as False.
    ''' </summary>
    Dim bDocLoad_Xml As Boolean = False
    Dim bDocLoad_Bus As Boolean = False
    Dim bBusFileOk As Boolean = False
    ''' <summary>
    ''' Starts at 0 and is declared Decimal, which avoids floating-point rounding on currency
    ''' totals.
    ''' </summary>
    Dim dXmlTotFat_TotDoc As Decimal = 0
    Dim bSospendiAggTotBus As Boolean = False
    Dim bCalledFromConsFE As Boolean = False

    ''' <summary>
    ''' Starts as Regular.
    ''' </summary>
    Dim grvDdt_DefaultRowFontStyle As System.Drawing.FontStyle = FontStyle.Regular
    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Dim bSospendi_grvDDT_NTSFocusedRowChanged As Boolean = False

    ''' <summary>
    ''' Both the getter and the setter work with Object. The setter casts with CType, so a value
    ''' that cannot be converted to CLEVEFDIN raises InvalidCastException, while Nothing is stored
    ''' as Nothing.
    ''' </summary>
    Public Property oCleFdin() As Object
        Get
            Return _oCleFdin
        End Get
        Set(ByVal value As Object)
            _oCleFdin = CType(value, CLEVEFDIN)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The constructor body is empty, so construction runs only the base constructor and the field
    ''' initializers above. DebuggerNonUserCode makes the debugger step over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from finalization, so the components container is
        ' released only on an explicit Dispose. The Nothing check skips forms that never created
        ' it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs last and in both cases, so the base form can release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form

    Public WithEvents fmDocumento As SytaVan.NTSGroupBox
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOggettiAssociati As SytaVan.NTSBarButtonItem
    Public WithEvents edSerieDoc As SytaVan.NTSTextBoxStr
    Public WithEvents edNumero As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumeroDoc As SytaVan.NTSLabel
    Public WithEvents lbDataDocumento As SytaVan.NTSLabel
    Public WithEvents edDatDoc As SytaVan.NTSTextBoxData
    Public WithEvents ckContabilizza As SytaVan.NTSCheckBox
    Public WithEvents lbDatReg As SytaVan.NTSLabel
    Public WithEvents edDatreg As SytaVan.NTSTextBoxData
    Public WithEvents lbDatCompIva As SytaVan.NTSLabel
    Public WithEvents edDatCompIva As SytaVan.NTSTextBoxData
    Public WithEvents edForn As SytaVan.NTSTextBoxNum
    Public WithEvents lbForn As SytaVan.NTSLabel
    Public WithEvents lbDesForn As SytaVan.NTSLabel
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents tsFdin As SytaVan.NTSTabControl
    Public WithEvents tpDDT As SytaVan.NTSTabPage
    Public WithEvents pnDDT As SytaVan.NTSPanel
    Public WithEvents tpCastelletti As SytaVan.NTSTabPage
    Public WithEvents pnVarie As SytaVan.NTSPanel
    Public WithEvents pnCastelletti As SytaVan.NTSPanel
    Public WithEvents spSplitterBus As SytaVan.NTSSplitter
    Public WithEvents grDDT As SytaVan.NTSGrid
    Public WithEvents grvDDT As SytaVan.NTSGridView
    ''' <summary>
    ''' These column fields are declared WithEvents like the other controls.
    ''' </summary>
    Public WithEvents tm_anno As SytaVan.NTSGridColumn
    Public WithEvents tm_serie As SytaVan.NTSGridColumn
    Public WithEvents tm_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_totdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_riferim As SytaVan.NTSGridColumn
    Public WithEvents tm_annpar As SytaVan.NTSGridColumn
    Public WithEvents tm_numpar As SytaVan.NTSGridColumn
    Public WithEvents tm_alfpar As SytaVan.NTSGridColumn
    Public WithEvents tm_tipork As SytaVan.NTSGridColumn
    Public WithEvents xx_sel As SytaVan.NTSGridColumn
    ''' <summary>
    ''' edEscomp is a numeric text box, and lbEscomp is its label.
    ''' </summary>
    Public WithEvents edEscomp As SytaVan.NTSTextBoxNum
    Public WithEvents lbEscomp As SytaVan.NTSLabel

End Class
