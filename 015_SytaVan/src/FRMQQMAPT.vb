' Declares the state of a child form derived from FRM__CHIL: a CLEQQMAPT object, call parameters,
' a DataSet, grid columns, a toolbar with four buttons, three panels and eleven binding sources.
' Only tlbFE and the binding sources are created here; the other object fields start as Nothing.
Imports System.ComponentModel
Imports SytaVan.CLN__STD
Partial Public Class FRMQQMAPT
    Inherits SytaVan.FRM__CHIL

    Public oCleMapt As CLEQQMAPT
    Public oCallParams As CLE__CLDP
    Public dsMapt As DataSet
    Private components As System.ComponentModel.IContainer

    Public WithEvents id_codicesottotipopagamento As SytaVan.NTSGridColumn
    Friend WithEvents xx_descrsottotipo As SytaVan.NTSGridColumn
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbImporta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' Created when the form is constructed, so tlbFE is never Nothing, unlike the other toolbar
    ''' buttons.
    ''' </summary>
    Public WithEvents tlbFE As SytaVan.NTSBarButtonItem = New SytaVan.NTSBarButtonItem()
    Friend WithEvents NtsPanel9 As SytaVan.NTSPanel
    Friend WithEvents NtsPanel10 As SytaVan.NTSPanel
    Friend WithEvents NtsPanel11 As SytaVan.NTSPanel

    ''' <summary>
    ''' These sources have no DataSource yet.
    ''' </summary>
    Public dcMapt_ModPag As BindingSource = New BindingSource()
    Public dcMapt_TipPag As BindingSource = New BindingSource()
    Public dcMapt_CodIva As BindingSource = New BindingSource()
    Public dcMapt_CausPag As BindingSource = New BindingSource()
    Public dcMapt_CondPag As BindingSource = New BindingSource()
    Public dcMapt_TipCass As BindingSource = New BindingSource()
    Public dcMapt_TipRit As BindingSource = New BindingSource()
    Public dcMapt_TipDoc As BindingSource = New BindingSource()
    Public dcMapt_CarSpec As BindingSource = New BindingSource()
    Public dcMapt_TipiDocPrimaNota As BindingSource = New BindingSource()
    Public dcMapt_ContatoriPrimaNota As BindingSource = New BindingSource()

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check on components avoids a NullReferenceException, since nothing here assigns it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base cleanup runs whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

End Class
