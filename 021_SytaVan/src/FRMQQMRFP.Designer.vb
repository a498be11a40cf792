Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    Public WithEvents tlbGuida As NTSBarButtonItem

    Public WithEvents tlbTogli As NTSBarButtonItem

    Public WithEvents tlbSpunta As NTSBarButtonItem

    Public WithEvents tlbFornRiga As NTSBarButtonItem

    Public WithEvents tlbFornRdo As NTSBarButtonItem

    Public WithEvents tlbInsforn As NTSBarButtonItem

    Public WithEvents tlbScollega As NTSBarButtonItem

    Public WithEvents tlbImpostaStp As NTSBarButtonItem

    Public WithEvents tlbRecRipristina As NTSBarButtonItem

    Public WithEvents tlbRecAggiorna As NTSBarButtonItem

    Public WithEvents tlbZoom As NTSBarButtonItem

    Public WithEvents tlbCancella As NTSBarButtonItem

    Public WithEvents tlbRipristina As NTSBarButtonItem

    Public WithEvents tlbSalva As NTSBarButtonItem

    Public WithEvents tlbApri As NTSBarButtonItem

    Public WithEvents tlbNuovo As NTSBarButtonItem

    Public WithEvents tlbMain As NTSBar

    Public WithEvents tlbPrimo As NTSBarButtonItem

    Public WithEvents tlbPrecedente As NTSBarButtonItem

    Public WithEvents tlbSuccessivo As NTSBarButtonItem

    Public WithEvents tlbUltimo As NTSBarButtonItem

    Public WithEvents NtsBarManager1 As NTSBarManager

    Public WithEvents NtsBar2 As NTSBar

    Public WithEvents NtsBar1 As NTSBar

    Public WithEvents pnModelliReg As NTSPanel

    Public WithEvents tsGriglie As NTSTabControl

    Public WithEvents tabIva As NTSTabPage

    Public WithEvents NtsPanel1 As NTSPanel

    Public WithEvents tabContropartite As NTSTabPage

    Public WithEvents pnContropartite As NTSPanel

    Public WithEvents grIva As NTSGrid

    Public WithEvents grvIva As NTSGridView

    Public WithEvents tlbCancellaRiga As NTSBarButtonItem

    Public WithEvents hh_progr As NTSGridColumn

    Public WithEvents pnTestata As NTSPanel

    Public WithEvents lbTipoDoc As NTSLabel

    Public WithEvents edtb_descrmodello As NTSTextBoxStr

    Public WithEvents edtb_codmodello As NTSTextBoxNum

    Public WithEvents lbVa_conto As NTSLabel

    Public WithEvents lbtb_causale As NTSLabel

    Public WithEvents edtb_causale As NTSTextBoxNum

    Public WithEvents NtsLabel2 As NTSLabel

    Public WithEvents NtsLabel1 As NTSLabel

    Public WithEvents tlbDuplica As NTSBarButtonItem

    Public WithEvents edtb_regauto As NTSCheckBox

    Public WithEvents edtb_operat As NTSTextBoxStr

    Public WithEvents NtsLabel3 As NTSLabel

    Public WithEvents frmDatiPrinc As NTSGroupBox

    Public WithEvents tabFornitori As NTSTabPage

    Public WithEvents tabAnalitica As NTSTabPage

    Public WithEvents pnRicerca As NTSPanel

    Public WithEvents pnDati As NTSPanel

    Public WithEvents NtsSplitter1 As NTSSplitter

    Public WithEvents fmLista As NTSGroupBox

    Public WithEvents grLista As NTSGrid

    Public WithEvents grvLista As NTSGridView

    Public WithEvents tb_codmodello As NTSGridColumn

    Public WithEvents tb_descrmodello As NTSGridColumn

    Public WithEvents pnListaFind As NTSPanel

    Public WithEvents edLista As NTSTextBoxStr

    Public WithEvents lbListaFind As NTSLabel
End Class
