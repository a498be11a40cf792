Imports BenMenu
Imports BenUste
Imports DevExpress.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLS_INTEGRAZIONE_GAMMA_MAGO
Imports DevExpress.XtraBars

Partial Public Class FRMQQCOFE

    Inherits FRM__CHIL

#Region "Campi da qqdocte"
    ''' <summary>
    ''' WithEvents lets any part of the partial class FRMQQCOFE bind handlers to these menu items
    ''' through Handles clauses; each field is Nothing until assigned, so no handler runs before an
    ''' instance is stored.
    ''' </summary>
    Public WithEvents tlbViewXml As NTSBarMenuItem
    Public WithEvents tlbViewConXslt As NTSBarMenuItem
    Public WithEvents tlbViewConXsltDoc As NTSBarMenuItem
    Public WithEvents tlbViewNotifiche As NTSBarMenuItem
    Public WithEvents tlbViewConVisualizzatore As NTSBarMenuItem
    Public WithEvents tlbSelezTutto As NTSBarMenuItem
    Public WithEvents tlbDeselezTutto As NTSBarMenuItem
    Public WithEvents tlbPulisciFiltri As NTSBarMenuItem
    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles bindings from the old one and
    ''' attaches them to the new one.
    ''' </summary>
    Public WithEvents lbTipoCliente As NTSLabel
    Public WithEvents tlbRileggiChiaviRegistro As NTSBarMenuItem
    Public WithEvents tlbAddManualeDoc As NTSBarMenuItem
    Public WithEvents tlbAddManualeDocPath As NTSBarMenuItem
    Public WithEvents tlbAddManualeNotifica As NTSBarMenuItem
    ''' <summary>
    ''' This grid column field also starts as Nothing and needs assigning elsewhere in the class
    ''' before use.
    ''' </summary>
    Public WithEvents ie_Id_DatiGenerali As NTSGridColumn
    Public WithEvents lblTabellaBolli As NTSLabel
    Public WithEvents tlbViewAllegati As NTSBarMenuItem
    Public WithEvents tlbDownloadAllegati As NTSBarMenuItem
    Public WithEvents lbStatoInvioDoceasy As NTSLabel
    Public WithEvents cmbStatoInvioPEC As NTSComboBox
    Public WithEvents lbStatoInvioPEC As NTSLabel
    Public WithEvents tlbAggiornaStatoDocEasy As NTSBarMenuItem
    Public WithEvents tlbArchiviaFatturaDocEasy As NTSBarMenuItem
    Public WithEvents tlbModificaMassStatiDocEasy As NTSBarMenuItem
    Public WithEvents tlbFattCollegate As NTSBarMenuItem
#End Region

    ''' <summary>
    ''' These grid columns follow the same WithEvents pattern outside the region.
    ''' </summary>
    Public WithEvents xx_numreg As NTSGridColumn
    Public WithEvents xx_datareg As NTSGridColumn
    Public WithEvents xx_chek_primanota As NTSGridColumn


End Class
