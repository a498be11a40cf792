' Partial Windows Forms child form, derived from FRM__CHIL, that declares a filter panel (range
' fields for account, number, date, year, series and document type), buttons to search, select or
' deselect all, clear filters, confirm and exit, and grid columns, plus binding sources and a
' dataset for its data.
Partial Public Class FRMIMPORT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Separate from dcRicerca, so two sets of rows can be bound to controls independently.
    ''' </summary>
    Public dcScarto As New BindingSource
    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE = Nothing
    Public dsRicerca As DataSet
    Public dcRicerca As New BindingSource
    ''' <summary>
    ''' Starts False on every new instance.
    ''' </summary>
    Public bInserimenti As Boolean = False

    Public Const TESTA As String = "LANBERIA_FE_TestMag"
    Public Const IMP_RICERCA As String = "IMPORT_RICERCA"
    Public Const IMP_SCARTI As String = "IMPORT_SCARTI"

    ''' <summary>
    ''' Starts at zero with bAutoSizeRowHeight False; both are public so other code can set them.
    ''' </summary>
    Public intMaxRowHeight As Integer = 0
    Public bAutoSizeRowHeight As Boolean = False

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' May stay Nothing, which Dispose checks before using it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public WithEvents pbFiltri As SytaVan.NTSPanel
    Public WithEvents pbPulsanti As SytaVan.NTSPanel
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents cmdDeselezionaTutto As SytaVan.NTSButton
    Public WithEvents cmdSelezionaTutto As SytaVan.NTSButton
    Public WithEvents cmdPulisciFiltri As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents edDaConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edDaNumero As SytaVan.NTSTextBoxNum
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edAConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents edANumero As SytaVan.NTSTextBoxNum
    Public WithEvents lbTipoDoc As SytaVan.NTSLabel
    Public WithEvents edASerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents cmbTipodoc As SytaVan.NTSComboBox
    Friend WithEvents hh_td As NTSGridColumn
    Friend WithEvents hh_datreg As NTSGridColumn
    Friend WithEvents hh_numreg As NTSGridColumn
    Friend WithEvents tm_serie_xml As NTSGridColumn
    Friend WithEvents tm_numdoc_xml As NTSGridColumn
    Friend WithEvents tm_datadoc_xml As NTSGridColumn

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True) when the
        ' container exists; the base Dispose runs either way.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
