' Declares the form's controls as public WithEvents fields: numeric, date and string text boxes, a
' combo box, labels, panels, group boxes, a memo box, a check box, and toolbar bar items. Because
' they are WithEvents, methods elsewhere in the class can bind to their events through Handles
' clauses. Each field holds Nothing until an instance is assigned to it.
Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

#Region "Controls"
    ''' <summary>
    ''' Of the numbered fields, this file declares edTm_impscav_ for suffixes 1 through 8, but
    ''' edTm_impsca_ only for 1, 7 and 8, and edTm_datsca_ only for 1 and 2.
    ''' </summary>
    Public WithEvents edTm_impsca_7 As NTSTextBoxNum
    Public WithEvents edTm_datsca_2 As NTSTextBoxData
    Public WithEvents lb7 As NTSLabel
    Public WithEvents edTm_impsca_8 As NTSTextBoxNum
    Public WithEvents edTm_impscav_8 As NTSTextBoxNum
    Public WithEvents lbTipo As NTSLabel
    Public WithEvents edTm_impscav_7 As NTSTextBoxNum
    Public WithEvents lbScadenza As NTSLabel
    Public WithEvents edTm_impscav_6 As NTSTextBoxNum
    Public WithEvents lbImporto As NTSLabel
    Public WithEvents edTm_impscav_5 As NTSTextBoxNum
    Public WithEvents lbImportoValuta As NTSLabel
    Public WithEvents edTm_impscav_4 As NTSTextBoxNum
    Public WithEvents edTm_impscav_1 As NTSTextBoxNum
    Public WithEvents edTm_impscav_3 As NTSTextBoxNum
    Public WithEvents edTm_impscav_2 As NTSTextBoxNum
    Public WithEvents cbTm_tippaga_1 As NTSComboBox
    Public WithEvents edTm_datsca_1 As NTSTextBoxData
    Public WithEvents edTm_impsca_1 As NTSTextBoxNum
    ''' <summary>
    ''' These declarations do not decide which panel or group box holds which control; parentage is
    ''' set wherever the instances are created and added.
    ''' </summary>
    Public WithEvents pnScadenze As NTSPanel
    Public WithEvents ckSbloccaScadenze As NTSCheckBox
    Public WithEvents lbTm_Prot As NTSLabel
    Public WithEvents edTm_nregiva As NTSTextBoxNum
    Public WithEvents edTm_alfpro As NTSTextBoxStr
    Public WithEvents lbTm_nregiva As NTSLabel
    Public WithEvents edTm_numprot As NTSTextBoxNum
    Public WithEvents fmEsito As NTSGroupBox
    Public WithEvents edEsito As NTSMemoBox
    Public WithEvents lbInfoCast As NTSLabel
    Public WithEvents fmAltreSpese As NTSGroupBox
    Public WithEvents lbInValuta As NTSLabel
    Public WithEvents edTm_totomagv As NTSTextBoxNum
    Public WithEvents lbTm_totomagv As NTSLabel
    Public WithEvents edTm_bolliv As NTSTextBoxNum
    Public WithEvents lbTm_bolliv As NTSLabel
    Public WithEvents edTm_speincv As NTSTextBoxNum
    Public WithEvents lbTm_speincv As NTSLabel
    Public WithEvents edTm_totomag As NTSTextBoxNum
    Public WithEvents lbTm_totomag As NTSLabel
    Public WithEvents edTm_bolli As NTSTextBoxNum
    Public WithEvents lbTm_bolli As NTSLabel
    Public WithEvents edTm_speinc As NTSTextBoxNum
    Public WithEvents lbTm_speinc As NTSLabel
    Public WithEvents edTm_codpaga As NTSTextBoxNum
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents pnMain As NTSPanel
    Public WithEvents pnBUS As NTSPanel
    Public WithEvents pnCorpoDDT As NTSPanel
    Public WithEvents lbDF_TipoPag As NTSLabel
    Public WithEvents lbXx_codpaga As NTSLabel
    Public WithEvents pnDocumento As NTSPanel
    Public WithEvents lbTm_alfpro As NTSLabel
    ''' <summary>
    ''' Assigning a new instance to any of these WithEvents bar item fields detaches the
    ''' Handles-bound event handlers from the old object and attaches them to the new one.
    ''' </summary>
    Public WithEvents tlbInfo As NTSBarButtonItem
    Public WithEvents tlbXmlDelFattElettrPass As NTSBarButtonItem
    Public WithEvents tlbXmlZoomFattElettrPass As NTSBarButtonItem
    Public WithEvents tlbXmlViewFattElettrPass As NTSBarButtonItem
    Public WithEvents tlbXmlExecJoin As NTSBarButtonItem
    Public WithEvents tlbApriVisBF As NTSBarMenuItem
    Public WithEvents tlbCentraPannelli As NTSBarMenuItem
    Public WithEvents tlbRileggiChiaviRegistro As NTSBarMenuItem
    Public WithEvents tlbMenuDDTBus As NTSBarSubItem
    Public WithEvents tlbMenuDDTBus_Apri As NTSBarMenuItem
#End Region

End Class
