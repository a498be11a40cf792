Imports SytaVan.CLN__STR
Imports SytaVan.CLN__COL
Imports SytaVan.CLN__DTR
Imports SytaVan.CLN__CPZ
Imports SytaVan.CLN__DOM
Imports SytaVan.CLN__GRD
Imports SytaVan.clsEventsTracker
Imports BusinessLogic.PCS.Forms
Imports SytaVan.Modulistica
Imports SytaVan.CLE__PCNLOAD

Imports SytaVan.Finanziaria
Imports SytaVan.Industriale
Imports SytaVan.Studio

Partial Public Class FRMQQMRFP
    Inherits SytaVan.FRM__CHIL

    'Variabili di codifica
    Public oCleMrfp As CLEQQMRFP
    Public oCallParams As CLE__CLDP
    'Datasets
    Public dsMrfp As DataSet
    ''' <summary>
    ''' The five BindingSource objects are created along with the form. They exist before any
    ''' DataSet is attached and can be bound to grids before data is loaded.
    ''' </summary>
    Public dcModelli As New BindingSource
    Public dcIva As New BindingSource
    Public dcControp As New BindingSource
    Public dcFornitori As New BindingSource
    Public dcAnalitica As New BindingSource

    'Variabili generiche
    Public bDelete As Boolean = False      'Se = TRUE la save() richiama la SQLDELETE altrimenti la SQLUPDATE
    Public bDuplica As Boolean = False     'Se = TRUE la save() richiama la SQLINSERT e occorre aggiornare le COD di detrazione (solo manutn.)
    Public bDaSalva As Boolean = False
    Public nLastPosition As Integer = 0
    Public bNew As Boolean = False '$9 (02/09/2011): dichiaro questa variabile per capire quando passa dalla modalità ins a quella di modifica
    Public bEdit As Boolean = False '$9 (02/09/2011): dichiaro questa variabile per capire quando passa dalla modalità ins a quella di modifica

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control detaches the handlers from the
    ''' old instance and attaches them to the new one. Setting a field to Nothing silences its
    ''' handlers.
    ''' </summary>
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

    Private Moduli_P As Integer = 4  'variabile che contiene l'esito dell'intersezione con i moduli della procedura

    ''' <summary>
    ''' 2 ^ 30 evaluates to a Double, so 2 ^ 30 - 1 = 1073741823 is converted to Integer on
    ''' assignment. The result has bits 0 through 29 set and bits 30 and 31 clear. It stays below
    ''' Integer.MaxValue (2147483647), so the conversion cannot overflow.
    ''' </summary>
    Private ModuliExt_P As Integer = 2 ^ 30 - 1  'variabile che contiene l'esito dell'intersezione con i moduli 
    'esterni del padre (per ora solo la RA che comprende il modulo COGE)
    Private ModuliSup_P As Integer = 0  'variabile che contiene l'esito dell'intersezione con i moduli superiori della procedura
    Private ModuliSupExt_P As Integer = 0 'variabile che contiene l'esito dell'intersezione con i moduli superiori esterni
    Private ModuliPtn_P As Integer = 0 'variabile che contiene l'esito della parte dinamica della modulistica di questa procedura

    Public WithEvents NtsLabel4 As SytaVan.NTSLabel
    Public WithEvents NtsLabel5 As SytaVan.NTSLabel
    Public WithEvents NtsLabel6 As SytaVan.NTSLabel
    Public WithEvents edtb_dtfinval As SytaVan.NTSTextBoxData
    Public WithEvents edtb_dtinival As SytaVan.NTSTextBoxData
    Public WithEvents grContro As SytaVan.NTSGrid
    Public WithEvents grvContro As SytaVan.NTSGridView
    Public WithEvents mi_codiva As SytaVan.NTSGridColumn
    Public WithEvents xx_desciva As SytaVan.NTSGridColumn
    Public WithEvents mi_aliqiva As SytaVan.NTSGridColumn
    Public WithEvents mi_tipacq As SytaVan.NTSGridColumn
    Public WithEvents mi_flcee As SytaVan.NTSGridColumn
    Public WithEvents mi_natura As SytaVan.NTSGridColumn
    Public WithEvents xx_natura As SytaVan.NTSGridColumn
    Public WithEvents mi_codmodello As SytaVan.NTSGridColumn
    Public WithEvents NtsLabel7 As SytaVan.NTSLabel
    Public WithEvents edtb_tipocontrop As SytaVan.NTSComboBox
    Public WithEvents mc_codmodello As SytaVan.NTSGridColumn
    Public WithEvents mc_codcontocontr As SytaVan.NTSGridColumn
    Public WithEvents mc_riga As NTSGridColumn
    Public WithEvents mc_percentuale As NTSGridColumn
    Public WithEvents mc_codcena As NTSGridColumn
    Public WithEvents xx_descena As NTSGridColumn
    Public WithEvents mc_codcfam As NTSGridColumn
    Public WithEvents xx_descfam As NTSGridColumn
    Public WithEvents mc_contoana As NTSGridColumn
    Public WithEvents xx_contoana As NTSGridColumn
    Public WithEvents mc_commessa As NTSGridColumn
    Public WithEvents xx_commessa As NTSGridColumn
    Public WithEvents xx_descontrop As NTSGridColumn
    Public WithEvents grFornitori As SytaVan.NTSGrid
    Public WithEvents grvFornitori As SytaVan.NTSGridView
    Public WithEvents mf_codmodello As SytaVan.NTSGridColumn
    Public WithEvents mf_codconto As SytaVan.NTSGridColumn
    Public WithEvents mf_riga As NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents mf_dtinival As SytaVan.NTSGridColumn
    Public WithEvents mf_dtfinval As SytaVan.NTSGridColumn
    Public WithEvents mf_default As SytaVan.NTSGridColumn
    Public WithEvents pnForn As SytaVan.NTSPanel
    Public WithEvents pnGriglie As SytaVan.NTSPanel
    Public WithEvents NtsSplitter2 As SytaVan.NTSSplitter
    Public WithEvents pnDatiPrinc As SytaVan.NTSPanel
    Public WithEvents edtb_ultagg As SytaVan.NTSTextBoxStr
    Public WithEvents NtsLabel8 As SytaVan.NTSLabel
    Public WithEvents edtb_nota As SytaVan.NTSTextBoxStr
    Public WithEvents edSoloValidi As SytaVan.NTSCheckBox
    Public WithEvents mi_riga As NTSGridColumn
    Public WithEvents edtb_tipodocbus As NTSComboBox
    Public WithEvents mi_rifnormativo As NTSGridColumn
    Public WithEvents lbperiodocompetenza As NTSLabel
    Public WithEvents edtb_periodocomp As NTSComboBox
    Public WithEvents edtb_periodocomp_default As NTSComboBox
    Public WithEvents lbperiodocompetenza_default As NTSLabel
    Public WithEvents an_accperidett As NTSGridColumn
    Public WithEvents an_flci As NTSGridColumn

    Private ModuliPtnExt_P As Integer = 0

    Public WithEvents mc_cacodcaca As SytaVan.NTSGridColumn
    Public WithEvents xx_cadesccaca As SytaVan.NTSGridColumn
    Public WithEvents mc_cacoddivi As SytaVan.NTSGridColumn
    Public WithEvents xx_cadescdivi As SytaVan.NTSGridColumn
    Public WithEvents mc_cacodstab As SytaVan.NTSGridColumn
    Public WithEvents xx_cadescstab As SytaVan.NTSGridColumn
    Public WithEvents mc_cacodart As SytaVan.NTSGridColumn
    Public WithEvents xx_cadescart As SytaVan.NTSGridColumn
    Public WithEvents mc_cacodcli As SytaVan.NTSGridColumn
    Public WithEvents xx_cadesccli As SytaVan.NTSGridColumn

    ''' <summary>
    ''' The constructor assigns nothing. Every WithEvents control stays Nothing, with its Handles
    ''' clauses unattached, until an instance is assigned to the field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing = True) and are
        ' left alone on the finalizer path. The Nothing check covers a form whose component
        ' container was never created, which is the state the empty constructor leaves.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False, so the base form always frees its
        ' own resources. Dropping it would leak them.
        MyBase.Dispose(disposing)
    End Sub

End Class
