' Holds the form's state as fields: references of types CLEQQFEIM, CLEVEBOLL and CLE__CLDP,
' several DataSet and DataTable fields, grid columns and a button declared WithEvents, and private
' saved colors and a font style, all alongside what it inherits from FRM__CHIL.
Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL
    ''' <summary>
    ''' These public fields start as Nothing, and any code holding the form can replace them, so a
    ''' reader sees Nothing until something assigns them.
    ''' </summary>
    Public oCleFEIM As CLEQQFEIM
    Public dsFeim As DataSet
    Public oCleVeboll As CLEVEBOLL
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these columns receive their events, and
    ''' assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents xml_sconto As SytaVan.NTSGridColumn
    Public dsFeImmRicevuta As DataSet
    Friend WithEvents GridColumn1_701_8 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_27_9 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_350_10 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_726_11 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_56_12 As SytaVan.NTSGridColumn
    Friend WithEvents td_cig As SytaVan.NTSGridColumn
    Friend WithEvents td_cup As SytaVan.NTSGridColumn
    Friend WithEvents td_scont1 As SytaVan.NTSGridColumn
    Friend WithEvents td_scont2 As SytaVan.NTSGridColumn
    Friend WithEvents td_scopag As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_932_13 As SytaVan.NTSGridColumn
    Friend WithEvents td_riferim As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_422_48 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_839_48 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_697_48 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_168_48 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_457_48 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_783_48 As SytaVan.NTSGridColumn
    Friend WithEvents mo_codcena As SytaVan.NTSGridColumn
    Friend WithEvents xx_descena As SytaVan.NTSGridColumn
    Friend WithEvents mo_codcfam As SytaVan.NTSGridColumn
    Friend WithEvents xx_descfam As SytaVan.NTSGridColumn
    Friend WithEvents mo_datini As SytaVan.NTSGridColumn
    Friend WithEvents mo_datfin As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_385_156 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_791_157 As SytaVan.NTSGridColumn
    Friend WithEvents mo_codiva As SytaVan.NTSGridColumn
    Friend WithEvents xx_desiva As SytaVan.NTSGridColumn
    Friend WithEvents cmdCalcolaTot As NTSButton
    Public oCallParams As CLE__CLDP
    Private components As System.ComponentModel.IContainer


    Public dsFdi2 As DataSet
    Public dttDoc As DataTable
    Public pnVeboll As SytaVan.NTSPanel
    Public linkChekDDTRiga As DevExpress.XtraBars.BarButtonItemLink
    ''' <summary>
    ''' A Dim at class level makes this field private, and it stays Nothing until assigned.
    ''' </summary>
    Dim strURLType As String
    ''' <summary>
    ''' Nothing here assigns these fields, so until they are set they hold Color.Empty and the zero
    ''' FontStyle value, Regular.
    ''' </summary>
    Private edBusBottom_TotDoc_DefaultBackColor As System.Drawing.Color
    Private grvDdt_DefaultRowBackColor1 As System.Drawing.Color
    Private grvDdt_DefaultRowBackColor2 As System.Drawing.Color
    Private grvDdt_DefaultRowFontStyle As System.Drawing.FontStyle
End Class
