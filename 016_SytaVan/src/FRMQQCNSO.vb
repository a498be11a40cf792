' Declares part of a child form inheriting FRM__CHIL, with Option Strict Off so late binding is
' allowed. It declares the WithEvents grid columns, toolbar items and input controls, public
' fields for a CLEQQCNSO instance, a DataSet and a CLE__CLDP, and a disposal override.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports BNQQZOOM


Partial Public Class FRMQQCNSO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Container for designer-created components; Dispose releases it only when it exists.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents edAnno1 As NTSTextBoxNum
    Friend WithEvents GridColumn18 As NTSGridColumn
    Friend WithEvents GridColumn115 As NTSGridColumn
    Friend WithEvents GridColumn116 As NTSGridColumn
    Friend WithEvents NtsGroupBox1 As NTSGroupBox

    Friend WithEvents or_data_assegnazione As NTSGridColumn
    Friend WithEvents xx_numeroallegati As NTSGridColumn
    Friend WithEvents or_note_utente As NTSGridColumn
    Friend WithEvents tlbViewApriCreaImpegno As NTSBarMenuItem
    Friend WithEvents btnCreaCliente As NTSBarButtonItem
    Friend WithEvents or_datascarico As NTSGridColumn
    Friend WithEvents tlbViewRipristinaStato As NTSBarButtonItem
    Friend WithEvents tlbImpegnoclienteDettaglio As NTSBarButtonItem
    Friend WithEvents tlbApriordineChiuso As NTSBarMenuItem
    Friend WithEvents CIG As NTSGridColumn
    Friend WithEvents or_order_type_code As NTSGridColumn
    Friend WithEvents xx_or_order_type_code_desc As NTSGridColumn
    Friend WithEvents or_deliveryterms_specialterms As NTSGridColumn
    Friend WithEvents xx_or_deliveryterms_specialterms_desc As NTSGridColumn

#Region "Dichiarazioni"

    Public oCleCnso As CLEQQCNSO
    Public dsNso As DataSet
    Public oCallParams As CLE__CLDP
#End Region

#Region "Colonne"


    ''' <summary>
    ''' Being a Const, the value 5000 is fixed at compile time into any code that reads it.
    ''' </summary>
    Public Const MAX_LINEE_FILE_SCHED As Integer = 5000


#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if releasing components throws.
        Try
            ' With disposing False, the managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
