' Declares the column fields of the FRMQQFEIM form as public WithEvents members of type
' NTSGridColumn: five single columns, then three blocks of twenty-four columns each, numbered 01
' to 24. Nothing runs here; the fields only hold column references, and each one is Nothing until
' it is assigned. Because they are WithEvents, a Handles clause on one of them attaches to
' whatever object the field holds at that moment, and assigning a new object moves that wiring to
' it. Being Public, any column can be read or replaced from outside the form.
Imports SytaVan.CLN__STD
Imports System.Math
Imports DevExpress.XtraEditors

Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL

    ''' <summary>
    ''' Five standalone columns whose xx_ and mo_ prefixes are kept as they stand. Setting one of
    ''' these fields to Nothing detaches its Handles-bound handlers without raising an error.
    ''' </summary>
    Public WithEvents xx_desagente As NTSGridColumn
    Public WithEvents xx_codappr As NTSGridColumn
    Public WithEvents xx_desappr As NTSGridColumn
    Public WithEvents mo_desint As NTSGridColumn
    Public WithEvents xx_codalt As NTSGridColumn

    ''' <summary>
    ''' First block, mo_quant01 to mo_quant24. The suffix is always two digits, so any lookup by
    ''' name must pad the index: for i = 7 the name is mo_quant07, not mo_quant7.
    ''' </summary>
    Public WithEvents mo_quant01 As NTSGridColumn
    Public WithEvents mo_quant02 As NTSGridColumn
    Public WithEvents mo_quant03 As NTSGridColumn
    Public WithEvents mo_quant04 As NTSGridColumn
    Public WithEvents mo_quant05 As NTSGridColumn
    Public WithEvents mo_quant06 As NTSGridColumn
    Public WithEvents mo_quant07 As NTSGridColumn
    Public WithEvents mo_quant08 As NTSGridColumn
    Public WithEvents mo_quant09 As NTSGridColumn
    Public WithEvents mo_quant10 As NTSGridColumn
    Public WithEvents mo_quant11 As NTSGridColumn
    Public WithEvents mo_quant12 As NTSGridColumn
    Public WithEvents mo_quant13 As NTSGridColumn
    Public WithEvents mo_quant14 As NTSGridColumn
    Public WithEvents mo_quant15 As NTSGridColumn
    Public WithEvents mo_quant16 As NTSGridColumn
    Public WithEvents mo_quant17 As NTSGridColumn
    Public WithEvents mo_quant18 As NTSGridColumn
    Public WithEvents mo_quant19 As NTSGridColumn
    Public WithEvents mo_quant20 As NTSGridColumn
    Public WithEvents mo_quant21 As NTSGridColumn
    Public WithEvents mo_quant22 As NTSGridColumn
    Public WithEvents mo_quant23 As NTSGridColumn
    Public WithEvents mo_quant24 As NTSGridColumn

    ''' <summary>
    ''' Second block, numbered 01 to 24 like mo_quant. Each suffix here has exactly one partner with
    ''' the same suffix in each of the other two blocks, so a loop from 1 to 24 covers all three
    ''' blocks together.
    ''' </summary>
    Public WithEvents mo_quaeva01 As NTSGridColumn
    Public WithEvents mo_quaeva02 As NTSGridColumn
    Public WithEvents mo_quaeva03 As NTSGridColumn
    Public WithEvents mo_quaeva04 As NTSGridColumn
    Public WithEvents mo_quaeva05 As NTSGridColumn
    Public WithEvents mo_quaeva06 As NTSGridColumn
    Public WithEvents mo_quaeva07 As NTSGridColumn
    Public WithEvents mo_quaeva08 As NTSGridColumn
    Public WithEvents mo_quaeva09 As NTSGridColumn
    Public WithEvents mo_quaeva10 As NTSGridColumn
    Public WithEvents mo_quaeva11 As NTSGridColumn
    Public WithEvents mo_quaeva12 As NTSGridColumn
    Public WithEvents mo_quaeva13 As NTSGridColumn
    Public WithEvents mo_quaeva14 As NTSGridColumn
    Public WithEvents mo_quaeva15 As NTSGridColumn
    Public WithEvents mo_quaeva16 As NTSGridColumn
    Public WithEvents mo_quaeva17 As NTSGridColumn
    Public WithEvents mo_quaeva18 As NTSGridColumn
    Public WithEvents mo_quaeva19 As NTSGridColumn
    Public WithEvents mo_quaeva20 As NTSGridColumn
    Public WithEvents mo_quaeva21 As NTSGridColumn
    Public WithEvents mo_quaeva22 As NTSGridColumn
    Public WithEvents mo_quaeva23 As NTSGridColumn
    Public WithEvents mo_quaeva24 As NTSGridColumn

    ''' <summary>
    ''' Third and last block of twenty-four. With it the class holds 77 column fields: the 5 single
    ''' ones plus 3 times 24.
    ''' </summary>
    Public WithEvents mo_quapre01 As NTSGridColumn
    Public WithEvents mo_quapre02 As NTSGridColumn
    Public WithEvents mo_quapre03 As NTSGridColumn
    Public WithEvents mo_quapre04 As NTSGridColumn
    Public WithEvents mo_quapre05 As NTSGridColumn
    Public WithEvents mo_quapre06 As NTSGridColumn
    Public WithEvents mo_quapre07 As NTSGridColumn
    Public WithEvents mo_quapre08 As NTSGridColumn
    Public WithEvents mo_quapre09 As NTSGridColumn
    Public WithEvents mo_quapre10 As NTSGridColumn
    Public WithEvents mo_quapre11 As NTSGridColumn
    Public WithEvents mo_quapre12 As NTSGridColumn
    Public WithEvents mo_quapre13 As NTSGridColumn
    Public WithEvents mo_quapre14 As NTSGridColumn
    Public WithEvents mo_quapre15 As NTSGridColumn
    Public WithEvents mo_quapre16 As NTSGridColumn
    Public WithEvents mo_quapre17 As NTSGridColumn
    Public WithEvents mo_quapre18 As NTSGridColumn
    Public WithEvents mo_quapre19 As NTSGridColumn
    Public WithEvents mo_quapre20 As NTSGridColumn
    Public WithEvents mo_quapre21 As NTSGridColumn
    Public WithEvents mo_quapre22 As NTSGridColumn
    Public WithEvents mo_quapre23 As NTSGridColumn
    Public WithEvents mo_quapre24 As NTSGridColumn

End Class
