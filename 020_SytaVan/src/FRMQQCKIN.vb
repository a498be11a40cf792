' Declares the controls of a child form derived from FRM__CHIL as public fields marked WithEvents:
' panels, caption labels, string text boxes, a bar manager with one bar and four button items, and
' the DevExpress dock areas. Field names group by prefixes such as LnkBus, LnkBF, DbBus and
' DbBusBF. Within those groups, most ed text boxes share their suffix with an lb caption label and
' an lbCheck label. Nothing here creates, places or wires the controls. Each field stays Nothing
' until it is assigned, and only an assigned instance can raise events to handlers bound with
' Handles clauses.
Imports SytaVan.CLE__CLIENT
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPL
Imports SytaVan.CLU__CLI_USR
Imports SytaVan.CLU_BL__COL
Imports SytaVan.CPCCLIDBF_BL
Imports SytaVan.CPCDMMBUSF_BL
Imports SytaVan.CPCFSTLBUSF_BL
Imports SytaVan.CPCPRGCFG_BL
Imports SytaVan.CPCSTUBUSF_BL
Imports SytaVan.CPCTLBRBUSF_BL
Imports SytaVan.CPCTLSBBUSF_BL
Imports SytaVan.LBM_BL__STD
Imports SytaVan.NTSCL__CPL
Imports System.Data.SqlClient
Imports SytaVan.VP_ClientInt
Imports SytaVan.VP_ClientInt.CLS_ENC__MNG
Imports SytaVan.CLS__LOG._LOG_
Imports SytaVan.CPCDBVALUTF8_BL
Imports SytaVan.CLU__CLI_USR.CLN__STD
Imports SytaVan.CPCGUEMODBUF_BL
Imports SytaVan.CLS__LOG.LOG
Imports SytaVan.CPCDBVALUTF8_BL.CLS_ENCDEC

Partial Public Class FRMQQCKIN
    Inherits FRM__CHIL

#Region "Private Property"
#End Region

#Region "Control Declaration"
	''' <summary>
	''' Because these fields are Public, code outside the form can read or replace them. Because
	''' they are WithEvents, assigning a new instance moves any Handles-bound handlers to it and
	''' unhooks them from the previous one.
	''' </summary>
	Public WithEvents pnLnkBus As NTSCore.NTSPanel
	Public WithEvents lbLnkBus_BFWKey As NTSCore.NTSLabel
	Public WithEvents pnDbBusBF As NTSCore.NTSPanel
	Public WithEvents pnDbBus As NTSCore.NTSPanel
	Public WithEvents lbDbBus_Azienda As NTSCore.NTSLabel
	Public WithEvents lbDbBus_Arcproc As NTSCore.NTSLabel
	Public WithEvents lbLnkBF_DbName As NTSCore.NTSLabel
	Public WithEvents lbLnkBF_PathAgg As NTSCore.NTSLabel
	Public WithEvents lbLnkBF_PathRpt As NTSCore.NTSLabel
	Public WithEvents lbLnkBus_PathAgg As NTSCore.NTSLabel
	Public WithEvents lbLnkBus_PathRpt As NTSCore.NTSLabel
	Public WithEvents lbLnkBus_BFWKey_PathInst As NTSCore.NTSLabel
	''' <summary>
	''' All the editable fields use NTSTextBoxStr, a string-typed text box, including the ones whose
	''' names refer to paths, SQL or connections.
	''' </summary>
	Public WithEvents edLnkBus_BFWKey As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBus_BFWKey_PathInst As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBus_PathRpt As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBus_PathAgg As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBF_Sql As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBF_DbName As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBF_PathRpt As NTSCore.NTSTextBoxStr
	Public WithEvents edLnkBF_PathAgg As NTSCore.NTSTextBoxStr
	Public WithEvents pnTop As NTSCore.NTSPanel
	Public WithEvents lbTopBF As NTSCore.NTSLabel
	Public WithEvents lbTopBus As NTSCore.NTSLabel
	Public WithEvents edDbBus_Azienda As NTSCore.NTSTextBoxStr
	Public WithEvents lbLnkBus_BFWKey_BFAttivo As NTSCore.NTSLabel
	Public WithEvents edLnkBus_BFWKey_BFAttivo As NTSCore.NTSTextBoxStr
	Public WithEvents lbLnkBus_BFWKeyByTxt As NTSCore.NTSLabel
	Public WithEvents edLnkBus_BFWKeyByTxt As NTSCore.NTSTextBoxStr
	''' <summary>
	''' The lbCheck labels are declared separately from the caption labels with the same suffix, so
	''' each such field has two distinct labels that can be set independently.
	''' </summary>
	Public WithEvents lbCheck_LnkBus_BFWKey As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBus_BFWKeyByTxt As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBus_BFWKey_BFAttivo As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBus_BFWKey_PathInst As NTSCore.NTSLabel
	''' <summary>
	''' The four NTSBarButtonItem fields are tlbReset, tlbZoom, tlbElabora and tlbEsci. Their
	''' declaration order here has no effect on where they appear, which depends on the code that
	''' adds them to a bar.
	''' </summary>
	Public WithEvents tlbReset As NTSCore.NTSBarButtonItem
	Public WithEvents lbCheck_LnkBus_PathAgg As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBus_PathRpt As NTSCore.NTSLabel
	Public WithEvents tlbZoom As NTSCore.NTSBarButtonItem
	''' <summary>
	''' NtsBarManager1 is the manager for the tlbMain bar and the button items declared around it.
	''' </summary>
	Public WithEvents NtsBarManager1 As NTSCore.NTSBarManager
	Public WithEvents tlbMain As NTSCore.NTSBar
	Public WithEvents tlbElabora As NTSCore.NTSBarButtonItem
	Public WithEvents tlbEsci As NTSCore.NTSBarButtonItem
	''' <summary>
	''' These four BarDockControl fields are the DevExpress docking areas along the top, bottom,
	''' left and right edges of the form, where the manager's bars can be docked.
	''' </summary>
	Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Public WithEvents pnDb As NTSCore.NTSPanel
	Public WithEvents lbLnkBF_Sql As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBus_ObjBusf As NTSCore.NTSLabel
	Public WithEvents edLnkBus_ObjBusf As NTSCore.NTSTextBoxStr
	Public WithEvents lbLnkBus_ObjBusf As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBF_DbName As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBF_Sql As NTSCore.NTSLabel
	Public WithEvents lbLnkBF_BusConn As NTSCore.NTSLabel
	Public WithEvents lbLnkBF_AccDbIni As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBF_PathAgg As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBF_PathRpt As NTSCore.NTSLabel
	Public WithEvents lbCheck_LnkBF_BusConn As NTSCore.NTSLabel
	Public WithEvents edLnkBF_BusConn As NTSCore.NTSTextBoxStr
	Public WithEvents lbCheck_LnkBF_AccDbIni As NTSCore.NTSLabel
	Public WithEvents edLnkBF_AccDbIni As NTSCore.NTSTextBoxStr
	''' <summary>
	''' The DbBusBF group covers the suffixes Utente, Ditta, Azienda and Arcproc, and each suffix
	''' has a text box, a caption label and an lbCheck label.
	''' </summary>
	Public WithEvents lbCheck_DbBusBF_Utente As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBusBF_Ditta As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBusBF_Azienda As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBusBF_Arcproc As NTSCore.NTSLabel
	Public WithEvents lbDbBusBF_Utente As NTSCore.NTSLabel
	Public WithEvents lbDbBusBF_Ditta As NTSCore.NTSLabel
	Public WithEvents edDbBusBF_Utente As NTSCore.NTSTextBoxStr
	Public WithEvents edDbBusBF_Ditta As NTSCore.NTSTextBoxStr
	Public WithEvents edDbBusBF_Azienda As NTSCore.NTSTextBoxStr
	Public WithEvents edDbBusBF_Arcproc As NTSCore.NTSTextBoxStr
	Public WithEvents lbDbBusBF_Azienda As NTSCore.NTSLabel
	Public WithEvents lbDbBusBF_Arcproc As NTSCore.NTSLabel
	''' <summary>
	''' The DbBus group uses the same four suffixes. It has lbCheck labels and caption labels for
	''' all four, but text boxes only for Azienda and Utente.
	''' </summary>
	Public WithEvents lbCheck_DbBus_Utente As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBus_Ditta As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBus_Azienda As NTSCore.NTSLabel
	Public WithEvents lbCheck_DbBus_Arcproc As NTSCore.NTSLabel
	Public WithEvents lbDbBus_Utente As NTSCore.NTSLabel
	Public WithEvents lbDbBus_Ditta As NTSCore.NTSLabel
	Public WithEvents edDbBus_Utente As NTSCore.NTSTextBoxStr
#End Region

End Class
