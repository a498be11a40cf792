Partial Public Class FRMQQCKIN : Inherits SytaVan.FRM__CHIL

    ' sezione controlli e gruppi
    Public WithEvents edDbBus_Ditta As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' Like every control field here, this is declared WithEvents, so a Handles clause on it
    ''' follows whichever instance is assigned, and replacing the field detaches those handlers from
    ''' the old control.
    ''' </summary>
    Public WithEvents fpDLL As SytaVan.NTSFlowLayoutPanel
    Public WithEvents fmAssemblyBus As SytaVan.NTSGroupBox
    Public WithEvents fmAssemblyBf As SytaVan.NTSGroupBox
    Public WithEvents fmAssemblyMissing As SytaVan.NTSGroupBox
    Public WithEvents lsAssemblyBus As SytaVan.NTSListBox
    Public WithEvents lsAssemblyBf As SytaVan.NTSListBox
    Public WithEvents lsAssemblyMissing As SytaVan.NTSListBox
    Public WithEvents fmMsgIntegrazione As SytaVan.NTSGroupBox
    Public WithEvents lsMsgIntegrazione As SytaVan.NTSListBox
    Public WithEvents fmModuliAbilitati As SytaVan.NTSGroupBox
    Public WithEvents lsModuliAbilitati As SytaVan.NTSListBox
    ''' <summary>
    ''' Being Public, this field can be read or replaced from outside the form.
    ''' </summary>
    Public WithEvents edDbBus_Arcproc As SytaVan.NTSTextBoxStr

End Class
