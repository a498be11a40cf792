' Resets, lays out and runs an installation check screen that compares link paths, database
' settings and integration lists across two columns of editors, each paired with a check label and
' grouped in frames. ClearControl puts every editor, label and frame back to the "Check: Non
' valutato" state with silver colouring, and fills the header through GetBusVer. LoadToolTips then
' builds tooltips from the editors' text and the labels' and frames' Tag strings. Elaborazione
' runs the check steps in a fixed order, stops at the first one that returns False, and always
' restores the cursor and calls oCleCkin.CKIN_RimuoviBusf afterwards.
Imports SytaVan.CLN__STD
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO

Imports DevExpress.XtraEditors

Partial Public Class FRMQQCKIN
    Inherits FRM__CHIL

    ''' <summary>
    ''' Must be assigned before Elaborazione runs, because its Finally block calls CKIN_RimuoviBusf
    ''' on this field unconditionally, even when the first check exits early.
    ''' </summary>
    Public oCleCkin As CLEQQCKIN
    ''' <summary>The parameters the caller passed to Init (kept twice, as the Init sets both).</summary>
    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Shared tooltip provider that LoadToolTips empties and refills, so it only reflects the
    ''' values present at the moment of that call.
    ''' </summary>
    Public tt As New ToolTip

    ''' <summary>
    ''' Its width is the reference for sizing pnDbBus in CentraPannelli.
    ''' </summary>
    Public WithEvents pnArc As SytaVan.NTSPanel


    ''' <summary>
    ''' Each field is reset as a group of five steps: editor text, editor NTSOldValue, the CkEsito
    ''' of the CKIN_TAG held in the editor's Tag, the check label's Tag text and the label's silver
    ''' background. Every editor's Tag must already hold a CKIN_TAG. Otherwise the cast or the
    ''' property set throws, GestErr receives the error, and every field after that one keeps its
    ''' old values.
    ''' </summary>
    Public Overridable Sub ClearControl()
        Dim strBusVer As String

        strBusVer = ""
        Try
            oApp.bSuonoMsgBox = False

            ' strBusVer starts empty and is filled ByRef. GetBusVer falls back to the application
            ' version numbers, so the header never shows an empty version unless GetBusVer itself
            ' fails.
            Call GetBusVer(strBusVer)
            lbTopBus.Text() = "BUSINESS (Ver.:" & strBusVer & ") - (Profilo:" & NTSCStr(oApp.Profilo) & ")"

            fmLnk.Text = "BIN / PATH / SQL"
            fmLnk.Tag = "Check: Non valutato"
            fmLnk.LookAndFeel.SkinMaskColor = Color.Silver

            edLnkBus_BFWKeyByTxt.Text() = ""
            ' Old value and text are both cleared, so each editor starts from a state where the
            ' two agree.
            edLnkBus_BFWKeyByTxt.NTSOldValue() = ""
            CType(edLnkBus_BFWKeyByTxt.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_BFWKeyByTxt.Tag = "Check: Non valutato"
            lbCheck_LnkBus_BFWKeyByTxt.BackColor = Color.Silver

            edLnkBus_BFWKey.Text() = ""
            edLnkBus_BFWKey.NTSOldValue() = ""
            CType(edLnkBus_BFWKey.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey.Tag = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey.BackColor = Color.Silver

            edLnkBus_BFWKey_PathInst.Text() = ""
            edLnkBus_BFWKey_PathInst.NTSOldValue() = ""
            CType(edLnkBus_BFWKey_PathInst.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey_PathInst.Tag = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey_PathInst.BackColor = Color.Silver

            edLnkBus_BFWKey_BFAttivo.Text() = ""
            edLnkBus_BFWKey_BFAttivo.NTSOldValue() = ""
            CType(edLnkBus_BFWKey_BFAttivo.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey_BFAttivo.Tag = "Check: Non valutato"
            lbCheck_LnkBus_BFWKey_BFAttivo.BackColor = Color.Silver

            edLnkBus_PathRpt.Text() = ""
            edLnkBus_PathRpt.NTSOldValue() = ""
            CType(edLnkBus_PathRpt.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_PathRpt.Tag = "Check: Non valutato"
            lbCheck_LnkBus_PathRpt.BackColor = Color.Silver

            edLnkBus_PathAgg.Text() = ""
            edLnkBus_PathAgg.NTSOldValue() = ""
            CType(edLnkBus_PathAgg.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_PathAgg.Tag = "Check: Non valutato"
            lbCheck_LnkBus_PathAgg.BackColor = Color.Silver

            edLnkBus_ObjBusf.Text() = ""
            edLnkBus_ObjBusf.NTSOldValue() = ""
            CType(edLnkBus_ObjBusf.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBus_ObjBusf.Tag = "Check: Non valutato"
            lbCheck_LnkBus_ObjBusf.BackColor = Color.Silver

            edLnkBF_AccDbIni.Text() = ""
            edLnkBF_AccDbIni.NTSOldValue() = ""
            CType(edLnkBF_AccDbIni.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_AccDbIni.Tag = "Check: Non valutato"
            lbCheck_LnkBF_AccDbIni.BackColor = Color.Silver

            edLnkBF_Sql.Text() = ""
            edLnkBF_Sql.NTSOldValue() = ""
            CType(edLnkBF_Sql.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_Sql.Tag = "Check: Non valutato"
            lbCheck_LnkBF_Sql.BackColor = Color.Silver

            edLnkBF_DbName.Text() = ""
            edLnkBF_DbName.NTSOldValue() = ""
            CType(edLnkBF_DbName.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_DbName.Tag = "Check: Non valutato"
            lbCheck_LnkBF_DbName.BackColor = Color.Silver

            edLnkBF_BusConn.Text() = ""
            edLnkBF_BusConn.NTSOldValue() = ""
            CType(edLnkBF_BusConn.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_BusConn.Tag = "Check: Non valutato"
            lbCheck_LnkBF_BusConn.BackColor = Color.Silver

            edLnkBF_PathRpt.Text() = ""
            edLnkBF_PathRpt.NTSOldValue() = ""
            CType(edLnkBF_PathRpt.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_PathRpt.Tag = "Check: Non valutato"
            lbCheck_LnkBF_PathRpt.BackColor = Color.Silver

            edLnkBF_PathAgg.Text() = ""
            edLnkBF_PathAgg.NTSOldValue() = ""
            CType(edLnkBF_PathAgg.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_LnkBF_PathAgg.Tag = "Check: Non valutato"
            lbCheck_LnkBF_PathAgg.BackColor = Color.Silver

            ' The database frame and its eight editors follow the same reset pattern as the link
            ' frame above.
            fmDB.Text = "DATABASE"
            fmDB.Tag = "Check: Non valutato"
            fmDB.LookAndFeel.SkinMaskColor = Color.Silver

            edDbBus_Arcproc.Text() = ""
            edDbBus_Arcproc.NTSOldValue() = ""
            CType(edDbBus_Arcproc.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBus_Arcproc.Tag = "Check: Non valutato"
            lbCheck_DbBus_Arcproc.BackColor = Color.Silver

            edDbBus_Azienda.Text() = ""
            edDbBus_Azienda.NTSOldValue() = ""
            CType(edDbBus_Azienda.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBus_Azienda.Tag = "Check: Non valutato"
            lbCheck_DbBus_Azienda.BackColor = Color.Silver

            edDbBus_Ditta.Text() = ""
            edDbBus_Ditta.NTSOldValue() = ""
            CType(edDbBus_Ditta.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBus_Ditta.Tag = "Check: Non valutato"
            lbCheck_DbBus_Ditta.BackColor = Color.Silver

            edDbBus_Utente.Text() = ""
            edDbBus_Utente.NTSOldValue() = ""
            CType(edDbBus_Utente.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBus_Utente.Tag = "Check: Non valutato"
            lbCheck_DbBus_Utente.BackColor = Color.Silver

            edDbBusBF_Arcproc.Text() = ""
            edDbBusBF_Arcproc.NTSOldValue() = ""
            CType(edDbBusBF_Arcproc.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBusBF_Arcproc.Tag = "Check: Non valutato"
            lbCheck_DbBusBF_Arcproc.BackColor = Color.Silver

            edDbBusBF_Azienda.Text() = ""
            edDbBusBF_Azienda.NTSOldValue() = ""
            CType(edDbBusBF_Azienda.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBusBF_Azienda.Tag = "Check: Non valutato"
            lbCheck_DbBusBF_Azienda.BackColor = Color.Silver

            edDbBusBF_Ditta.Text() = ""
            edDbBusBF_Ditta.NTSOldValue() = ""
            CType(edDbBusBF_Ditta.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBusBF_Ditta.Tag = "Check: Non valutato"
            lbCheck_DbBusBF_Ditta.BackColor = Color.Silver

            edDbBusBF_Utente.Text() = ""
            edDbBusBF_Utente.NTSOldValue() = ""
            CType(edDbBusBF_Utente.Tag, CKIN_TAG).CkEsito() = "Check: Non valutato"
            lbCheck_DbBusBF_Utente.Tag = "Check: Non valutato"
            lbCheck_DbBusBF_Utente.BackColor = Color.Silver

            ' For the integration area only the frames are reset and their list boxes emptied.
            ' These frames get no tooltip in LoadToolTips.
            fmDLL.Text = "CHECK INTEGRAZIONE"
            fmDLL.Tag = "Check: Non valutato"
            fmDLL.LookAndFeel.SkinMaskColor = Color.Silver

            fmAssemblyBus.Tag = "Check: Non valutato"
            fmAssemblyBus.LookAndFeel.SkinMaskColor = Color.Silver
            lsAssemblyBus.Items.Clear()

            fmAssemblyBf.Tag = "Check: Non valutato"
            fmAssemblyBf.LookAndFeel.SkinMaskColor = Color.Silver
            lsAssemblyBf.Items.Clear()

            fmAssemblyMissing.Tag = "Check: Non valutato"
            fmAssemblyMissing.LookAndFeel.SkinMaskColor = Color.Silver
            lsAssemblyMissing.Items.Clear()

            fmMsgIntegrazione.Tag = "Check: Non valutato"
            fmMsgIntegrazione.LookAndFeel.SkinMaskColor = Color.Silver
            lsMsgIntegrazione.Items.Clear()

            fmModuliAbilitati.Tag = "Check: Non valutato"
            fmModuliAbilitati.LookAndFeel.SkinMaskColor = Color.Silver
            lsModuliAbilitati.Items.Clear()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each panel or label takes half the width of its container, converted with CInt, which rounds
    ''' halves to even. For example, a width of 801 gives 400.5, which becomes 400, while 803 gives
    ''' 401.5, which becomes 402.
    ''' </summary>
    Public Overridable Sub CentraPannelli()
        Try
            pnLnkBus.Width = CInt(fmLnk.Width / 2)
            pnDbBus.Width = CInt(pnArc.Width / 2)
            lbTopBus.Width = CInt(pnTop.Width / 2)
            lbTopBF.Width = CInt(pnTop.Width / 2)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Editors show their own text as a tooltip, which lets long paths be read in full. Check
    ''' labels and frames show their Tag string. Tag.ToString throws on a Nothing Tag, so this
    ''' relies on ClearControl having set every one of these Tags first.
    ''' </summary>
    Public Overridable Sub LoadToolTips()
        Try
            ' Removing everything first keeps repeated calls from mixing stale tooltips with new
            ' ones.
            tt.RemoveAll()

            tt.SetToolTip(fmLnk, fmLnk.Tag.ToString)

            tt.SetToolTip(edLnkBus_BFWKeyByTxt, edLnkBus_BFWKeyByTxt.Text)
            tt.SetToolTip(lbCheck_LnkBus_BFWKeyByTxt, lbCheck_LnkBus_BFWKeyByTxt.Tag.ToString)

            tt.SetToolTip(edLnkBus_BFWKey, edLnkBus_BFWKey.Text)
            tt.SetToolTip(lbCheck_LnkBus_BFWKey, lbCheck_LnkBus_BFWKey.Tag.ToString)

            tt.SetToolTip(edLnkBus_BFWKey_PathInst, edLnkBus_BFWKey_PathInst.Text)
            tt.SetToolTip(lbCheck_LnkBus_BFWKey_PathInst, lbCheck_LnkBus_BFWKey_PathInst.Tag.ToString)

            tt.SetToolTip(edLnkBus_BFWKey_BFAttivo, edLnkBus_BFWKey_BFAttivo.Text)
            tt.SetToolTip(lbCheck_LnkBus_BFWKey_BFAttivo, lbCheck_LnkBus_BFWKey_BFAttivo.Tag.ToString)

            tt.SetToolTip(edLnkBus_PathRpt, edLnkBus_PathRpt.Text)
            tt.SetToolTip(lbCheck_LnkBus_PathRpt, lbCheck_LnkBus_PathRpt.Tag.ToString)

            tt.SetToolTip(edLnkBus_PathAgg, edLnkBus_PathAgg.Text)
            tt.SetToolTip(lbCheck_LnkBus_PathAgg, lbCheck_LnkBus_PathAgg.Tag.ToString)

            tt.SetToolTip(edLnkBus_ObjBusf, edLnkBus_ObjBusf.Text)
            tt.SetToolTip(lbCheck_LnkBus_ObjBusf, lbCheck_LnkBus_ObjBusf.Tag.ToString)

            tt.SetToolTip(edLnkBF_AccDbIni, edLnkBF_AccDbIni.Text)
            tt.SetToolTip(lbCheck_LnkBF_AccDbIni, lbCheck_LnkBF_AccDbIni.Tag.ToString)

            tt.SetToolTip(edLnkBF_Sql, edLnkBF_Sql.Text)
            tt.SetToolTip(lbCheck_LnkBF_Sql, lbCheck_LnkBF_Sql.Tag.ToString)

            tt.SetToolTip(edLnkBF_DbName, edLnkBF_DbName.Text)
            tt.SetToolTip(lbCheck_LnkBF_DbName, lbCheck_LnkBF_DbName.Tag.ToString)

            tt.SetToolTip(edLnkBF_BusConn, edLnkBF_BusConn.Text)
            tt.SetToolTip(lbCheck_LnkBF_BusConn, lbCheck_LnkBF_BusConn.Tag.ToString)

            tt.SetToolTip(edLnkBF_PathRpt, edLnkBF_PathRpt.Text)
            tt.SetToolTip(lbCheck_LnkBF_PathRpt, lbCheck_LnkBF_PathRpt.Tag.ToString)

            tt.SetToolTip(edLnkBF_PathAgg, edLnkBF_PathAgg.Text)
            tt.SetToolTip(lbCheck_LnkBF_PathAgg, lbCheck_LnkBF_PathAgg.Tag.ToString)


            tt.SetToolTip(fmDB, fmDB.Tag.ToString)

            tt.SetToolTip(edDbBus_Arcproc, edDbBus_Arcproc.Text)
            tt.SetToolTip(lbCheck_DbBus_Arcproc, lbCheck_DbBus_Arcproc.Tag.ToString)

            tt.SetToolTip(edDbBus_Azienda, edDbBus_Azienda.Text)
            tt.SetToolTip(lbCheck_DbBus_Azienda, lbCheck_DbBus_Azienda.Tag.ToString)

            tt.SetToolTip(edDbBus_Ditta, edDbBus_Ditta.Text)
            tt.SetToolTip(lbCheck_DbBus_Ditta, lbCheck_DbBus_Ditta.Tag.ToString)

            tt.SetToolTip(edDbBus_Utente, edDbBus_Utente.Text)
            tt.SetToolTip(lbCheck_DbBus_Utente, lbCheck_DbBus_Utente.Tag.ToString)

            tt.SetToolTip(edDbBusBF_Arcproc, edDbBusBF_Arcproc.Text)
            tt.SetToolTip(lbCheck_DbBusBF_Arcproc, lbCheck_DbBusBF_Arcproc.Tag.ToString)

            tt.SetToolTip(edDbBusBF_Azienda, edDbBusBF_Azienda.Text)
            tt.SetToolTip(lbCheck_DbBusBF_Azienda, lbCheck_DbBusBF_Azienda.Tag.ToString)

            tt.SetToolTip(edDbBusBF_Ditta, edDbBusBF_Ditta.Text)
            tt.SetToolTip(lbCheck_DbBusBF_Ditta, lbCheck_DbBusBF_Ditta.Tag.ToString)

            tt.SetToolTip(edDbBusBF_Utente, edDbBusBF_Utente.Text)
            tt.SetToolTip(lbCheck_DbBusBF_Utente, lbCheck_DbBusBF_Utente.Tag.ToString)

            tt.SetToolTip(fmDLL, fmDLL.Tag.ToString)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads a key=value text file from the directory stored in the registry, under the current
    ''' profile's Busagg key. DESC is preferred over FRAM, and " - [FRIENDLY]" is appended in
    ''' friendly mode. Any failure, or a missing file, falls through to the application version and
    ''' service release joined by a space.
    ''' </summary>
    Public Overridable Function GetBusVer(ByRef strBusVer As String) As Boolean
        Dim strBusAggDir As String
        Dim strFram As String
        Dim strDesc As String

        strBusAggDir = ""
        strFram = ""
        strDesc = ""
        Try
            strBusVer = ""
            Try
                ' When the registry value is empty, Path.Combine yields just the file name, so
                ' File.Exists resolves it against the current working directory.
                strBusAggDir = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\Busagg", "BusAggDir", "")).Trim()
                If FRIENDLY Then
                    strBusAggDir = Path.Combine(strBusAggDir, "friendlyaggserver.txt")
                Else
                    strBusAggDir = Path.Combine(strBusAggDir, "busaggserver.txt")
                End If

                If File.Exists(strBusAggDir) Then
                    Using Sr As New IO.StreamReader(strBusAggDir)
                    Dim strVerArr() As String
                    While Sr.EndOfStream = False
                        ' Only the key is upper-cased, and it is not trimmed. "Desc=Rel 5" matches
                        ' DESC with the value "Rel 5", while "DESC = Rel 5" has the key "DESC "
                        ' and is ignored. A value containing "=" keeps only the text before its
                        ' second "=".
                        strVerArr = Sr.ReadLine.Split("="c)
                        ' Split always returns at least one element. A recognised key with no "="
                        ' after it would index element 1 and throw, and the inner Catch then
                        ' swallows that error, leaving strBusVer empty so the fallback below
                        ' applies.
                        If strVerArr.Length <> 0 Then
                            Select Case strVerArr(0).ToUpper
                                Case "FRAM"
                                    strFram = NTSCStr(strVerArr(1).Trim)
                                Case "DESC"
                                    strDesc = NTSCStr(strVerArr(1).Trim)
                            End Select
                        End If
                    End While
                    End Using
                    ' The description wins when present. The framework value is used only when no
                    ' non-empty DESC line was found.
                    strBusVer = strDesc
                    If strBusVer = "" Then strBusVer = strFram
                    If FRIENDLY Then
                        strBusVer &= " - [FRIENDLY]"
                    End If
                End If
            Catch ex As Exception
            End Try
            ' This is reached both after a swallowed error and when the file does not exist.
            If strBusVer = "" Then
                strBusVer = oApp.BUSNET_VERSION.ToString & " " & oApp.BUSNET_SERVICERELEASE.ToString
            End If
        Catch ex As Exception

        End Try
    End Function

#Region "Metodo principale"

    ''' <summary>
    ''' The steps are ordered and short-circuiting: link checks, then obtaining the connection and
    ''' checking paths from it, then the two database checks, and last the integration check, whose
    ''' result is not tested. Exit Sub inside Try still runs the Finally block, so the cleanup and
    ''' the cursor reset happen on every exit path, including exceptions reported through GestErr.
    ''' </summary>
    Public Overridable Sub Elaborazione()
        Try
            ' The wait cursor is set before any check so that long checks show it. The Finally
            ' block always puts back the default cursor.
            Me.Cursor = Cursors.WaitCursor

            If Not Ckeck_LNKBus() Then Exit Sub
            If Not Ckeck_LnkObjBusf() Then Exit Sub
            If Not Ckeck_LNKBF() Then Exit Sub

            If Not Get_BusConn() Then Exit Sub
            If Not Check_PathByBusConn() Then Exit Sub

            If Not Check_DB_Bus() Then Exit Sub
            If Not Check_DB_BusBF() Then Exit Sub


            Call Check_Integrazione()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' This runs even when a step threw or stopped the chain. An exception raised here is
            ' outside the Catch above, so it propagates to the caller, and in that case the cursor
            ' reset on the next line does not run.
            oCleCkin.CKIN_RimuoviBusf()
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#End Region


End Class
