Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

#Region "Controllo Moduli Disponibili"

#End Region


#Region "Variabili legate ai bottoni dei documenti collegati per apertura e visualizzazione"
#End Region


    Public oCallParams As CLE__CLDP         'Variabile per la gestione dei parametri della maschera arrivati da un altra chiamata. 
    Private components As System.ComponentModel.IContainer

#Region "Variabili BindingSource per DataSet di Sistema"
    Public dsFdi2 As DataSet
    Public dttDoc As DataTable
#End Region

#Region "Variabili Ref_______ per Metodi Property e Proprietà salvate in tOpzioniBase_Menu"
    Public ref_MethodInfo As Reflection.MethodInfo

    Public ref_PropertyInfo As Reflection.PropertyInfo
    ''' <summary>
    ''' This is declared As Object, so a value-type property or field value is stored boxed and has
    ''' to be converted back before use.
    ''' </summary>
    Public ref_PropertyValue As Object

    Public ref_FieldInfo As Reflection.FieldInfo
    Public ref_FieldValue As Object
#End Region


    Public _oCleFdin As CLEVEFDIN

#Region "Controlli del FORM"


#Region "pnVarie"
#Region "pnBUS"
#End Region
#End Region
#Region "pnCastelletti"

#Region "CASTELLETTO IVA e CASTELLETTO CONTROPARTITE e INFO DIFFERENZE DA DDT RICEVUTO"
#End Region


#End Region

#End Region

#Region "AggiuntaCampiPerElettronica"


    'FAE01 19/03/2019

    'FAE01 aggiunta sezione datagrid di xml


    'BENDEV-1161 07/01/2021 voci di menù


    'Controlli Pannello XML


    'Controlli Pannello Da XML (Documenti/Righe e Bus DDT da associare)

    'FAE01-2021400 28/09/2021 GESTIONE DOC RIC
    'FAE01 aggiunta sezione per documenti ricevuti su righe del BUS

#End Region

    ''' <summary>
    ''' This is declared without WithEvents, so Handles clauses cannot bind to its events. Any
    ''' handler for it has to be attached with AddHandler.
    ''' </summary>
    Public pnVeboll As NTSPanel

    ''' <summary>
    ''' A bar item link is one placement of an item on a bar. The item tlbChekDDTRiga can have
    ''' several links, and settings made on this link affect only this placement.
    ''' </summary>
    Public linkChekDDTRiga As DevExpress.XtraBars.BarButtonItemLink

    Private strURLType As String


#Region "Variabili locali al Form"
    ''' <summary>
    ''' Dim at class level declares a Private field. Color is a structure, so this field holds its
    ''' own copy of the color. Until it is assigned it is Color.Empty, which on a Windows Forms
    ''' control means the ambient back color.
    ''' </summary>
    Dim edBusBottom_TotDoc_DefaultBackColor As Drawing.Color
    ''' <summary>
    ''' Both row colors stay Color.Empty until they are assigned. Restoring them before they are
    ''' captured gives the grid Color.Empty rather than a real color.
    ''' </summary>
    Private grvDdt_DefaultRowBackColor1 As Drawing.Color
    Private grvDdt_DefaultRowBackColor2 As Drawing.Color
#End Region

#Region "Menu Strumenti e Bottom del Form"
    'Le variabili che iniziano con ref_______, vengono usate da Bottom_menu per la gestione dei metodi e property(campi) che possono essere
    'richiamati dal menu "Bottom" del Form.

#End Region

End Class
