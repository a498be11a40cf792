' Declares the controls and data fields of the FRMQQCNSO form, which inherits from FRM__CHIL: a
' grid with its view, a search button, a toolbar of button, sub-menu and menu items, two numeric
' text boxes and two labels. Each control is declared WithEvents, so Handles clauses elsewhere in
' the partial class can bind to its events. Only dcNso and recordToDelete are created when the
' form is constructed.
Imports System.Data.SqlClient
Imports BNHHNTSP
Imports BNHHBUSF


Partial Public Class FRMQQCNSO
    Inherits FRM__CHIL
#Region "Dichiarazioni"
    Public WithEvents cmdRicerca As NTSButton
    Public WithEvents NtsBarButtonItem1 As NTSBarButtonItem
    Public WithEvents grNso As NTSGrid
    Public WithEvents grvNso As NTSGridView
    ''' <summary>
    ''' The four BarDockControl fields are the docking areas that DevExpress XtraBars places around
    ''' a form to host bars such as NtsBar2.
    ''' </summary>
    Public WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Public WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager2 As NTSBarManager
    Public WithEvents NtsBar2 As NTSBar
    Public WithEvents tlbSalvaRiga As NTSBarButtonItem
    Public WithEvents tlbElimina As NTSBarButtonItem
    Public WithEvents tlbRipristinaRiga As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbAnnullaFiltri As NTSBarMenuItem
    Public WithEvents tlbImportaNSOFs As NTSBarMenuItem
    Public WithEvents tlbImportaNSOdaFsPath As NTSBarMenuItem
    Public WithEvents tlbEliminaNso As NTSBarMenuItem
    Public WithEvents tlbImport As NTSBarMenuItem
    Public WithEvents tlbImportaNsoDaCartelle As NTSBarMenuItem
    Public WithEvents tlbToExcel As NTSBarMenuItem
    Public WithEvents tlbArchivia As NTSBarButtonItem
    Public WithEvents tlbVisualizza As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbDocumento As NTSBarSubItem
    Public WithEvents tlbViewVeloce As NTSBarMenuItem
    Public WithEvents tlbapricliente As NTSBarMenuItem
    Public WithEvents tlbApriImpegnoCliente As NTSBarMenuItem
    Public WithEvents tlbViewCreaImpegno As NTSBarMenuItem
    Public WithEvents tlbDownloadAllegati As NTSBarMenuItem
    Public WithEvents tlbViewSetStatoSaldo As NTSBarMenuItem
    Public WithEvents ed_clienteDa As NTSTextBoxNum
    Public WithEvents ed_ClienteFinoA As NTSTextBoxNum
    Public WithEvents NtsLabel6 As NTSLabel
    Public WithEvents lblStato As NTSLabel
    Public WithEvents tlbImportaNsoDocEasy As NTSBarMenuItem
    Public dcNso As New BindingSource
    ''' <summary>
    ''' An upper bound of 0 gives a one-element Integer array whose single slot, index 0, starts at
    ''' 0.
    ''' </summary>
    Public recordToDelete(0) As Integer
#End Region

    ''' <summary>
    ''' The body is empty, so the constructor implicitly runs only the parameterless base
    ''' constructor and assigns none of the declared controls itself.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
