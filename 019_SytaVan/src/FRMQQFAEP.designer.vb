Imports SytaVan.CLN__STD
Imports SytaVan.CLN_OLD
Imports SytaVan.CLS_Enumeratori
Imports SytaVan.CLS_FATTELPASSIVE

Partial Class FRMQQFAEP
    Inherits FRM__CHIL

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents lblStato As NTSLabel
    Public WithEvents tlbImporta As NTSBarButtonItem
    Public WithEvents tlbImportaDocEasy As NTSBarButtonItem
    Public WithEvents tlbImportaProvider As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbSalvaRiga As NTSBarButtonItem
    Public WithEvents tlbRipristinaRiga As NTSBarButtonItem
    Public WithEvents pnGriglia As NTSPanel
    Public WithEvents pnFiltri As NTSPanel
    Public WithEvents cmbStato As NTSComboBox
    Public WithEvents lbStato As NTSLabel
    Public WithEvents edAConto As NTSTextBoxNum
    Public WithEvents edDaConto As NTSTextBoxNum
    Public WithEvents lbConto As NTSLabel
    Public WithEvents cmdRicerca As NTSButton
    Public WithEvents cmbRegPN As NTSComboBox
    Public WithEvents lbRegPn As NTSLabel
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents ckEscludiLegateAMano As NTSCheckBox
    Public WithEvents tlbArchivia As NTSBarButtonItem
    Public WithEvents tlbVisualizza As NTSBarButtonItem
    Public WithEvents tlbViewVeloce As NTSBarMenuItem
    Public WithEvents tlbViewVeloce2 As NTSBarMenuItem
    Public WithEvents tlbViewXML As NTSBarMenuItem
    Public WithEvents tlbViewPec As NTSBarMenuItem
    Public WithEvents tlbViewAllegati As NTSBarMenuItem
    Public WithEvents tlbViewNotifiche As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbAnnullaFiltri As NTSBarMenuItem
    Public WithEvents tlbImportaFatturePassiveFs As NTSBarMenuItem
    Public WithEvents tlbImportaFatturePassiveFsPath As NTSBarMenuItem
    Public WithEvents gbFiltro As NTSGroupBox
    Public WithEvents fsOpenFile As NTSOpenFileDialog
    Public WithEvents tlbElimina As NTSBarButtonItem
    Public WithEvents tlbEliminaFatturePassiveFs As NTSBarMenuItem
    Public WithEvents tlbDocumento As NTSBarSubItem
    Public WithEvents tlbDownloadAllegati As NTSBarMenuItem
    Public WithEvents pnNumRecord As NTSPanel

    Public WithEvents xx_sel As NTSGridColumn
End Class
