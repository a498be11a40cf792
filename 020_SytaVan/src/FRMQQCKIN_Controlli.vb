' Runs the form's check-in checks and shows their results. Each function asks oCleCkin for values,
' a pass flag and a message, then writes the value into an edit box. It stores the message both in
' the CKIN_TAG held in the box's Tag and in the matching label's Tag, and colours the label light
' green or light coral. Ckeck_LNKBus and Check_DB_Bus also retitle and tint their whole group
' panel. Get_BusConn fills the shared dttBusConn and dtrBusConnARC fields that Check_PathByBusConn
' and Check_DB_BusBF read. Check_PathByBusConn also reads the paths that Ckeck_LNKBus put into
' edLnkBus_PathRpt and edLnkBus_PathAgg, so those functions must run first.
#Region "Imports"
Imports System.IO
Imports co = SytaVan.CLN__STD.CONSTC
#End Region
Partial Public Class FRMQQCKIN
    Inherits SytaVan.FRM__CHIL

    'dataTable Connessioni per Azienda
    Public dttBusConn As DataTable
    ''' <summary>
    ''' Get_BusConn assigns these rows together with dttBusConn. Check_PathByBusConn reads the ARC
    ''' row as the source of the recorded folders. The AZ row is stored by Get_BusConn but is not
    ''' read by the checks below.
    ''' </summary>
    Public dtrBusConnARC As DataRow
    Public dtrBusConnAZ As DataRow

    'X colorare tab e groupbox
    Public CKIN_Color_Ok_Dark As System.Drawing.Color = Color.Green
    ''' <summary>
    ''' The Light shades colour the per-row check labels. The Dark shades become the SkinMaskColor
    ''' of a whole group panel once all of its rows have been judged.
    ''' </summary>
    Public CKIN_Color_Ok_Light As System.Drawing.Color = Color.LightGreen
    Public CKIN_Color_Ko_Dark As System.Drawing.Color = Color.Red
    Public CKIN_Color_Ko_Light As System.Drawing.Color = Color.LightCoral

#Region " Controlli"

#End Region 'Controlli

    ''' <summary>
    ''' Fills the Business link rows through two helper calls: key and install information first,
    ''' then the report and update folders. It then judges the fmLnk group as a whole. A failing row
    ''' turns its label coral and clears mReturn, but the remaining rows are still painted, so every
    ''' failure shows at once. Returns True only if all seven rows pass. If an exception reaches the
    ''' Catch, GestErr handles it and the function returns the Boolean default False.
    ''' </summary>
    Public Function Ckeck_LNKBus() As Boolean
        Dim mReturn As Boolean = True
        ' The caption is read before any check runs, and the outcome suffix is appended to the
        ' caption as it stood at entry.
        Dim Gc_Txt As String = CType(fmLnk, DevExpress.XtraEditors.GroupControl).Text

        '1
        Dim Output As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""
        '2
        Dim Output1 As String = ""
        Dim CkEsito1 As Boolean = False
        Dim TxtEsito1 As String = ""
        '3
        Dim Output2 As String = ""
        Dim CkEsito2 As Boolean = False
        Dim TxtEsito2 As String = ""
        '4
        Dim Output4 As String = ""
        Dim CkEsito4 As Boolean = False
        '5
        Dim Output6 As String = ""
        Dim CkEsito6 As Boolean = False
        Dim TxtEsito6 As String = ""
        '6
        Dim CkEsito7 As Boolean = False
        Dim TxtEsito7 As String = ""

        Dim msgErr As String = ""

        ' The helper aborts this function only when it both returns False and sets msgErr. A False
        ' return with an empty msgErr falls through, and the rows are painted from whatever the
        ' output arguments hold.
        Try
            '0 - Key by BF
            '1
            If Not oCleCkin.CKIN_GetBFWinKeyInfo(Output, CkEsito, TxtEsito, _
                                                 CkEsito4, Output1, CkEsito1, TxtEsito1, Output2, _
                                                 CkEsito2, TxtEsito2, Output4, CkEsito6, TxtEsito6, _
                                                 Output6, CkEsito7, TxtEsito7, _
                                                 msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                ' Leaving here skips the group verdict, so fmLnk keeps its previous caption, Tag
                ' and colour.
                Ckeck_LNKBus = False : Exit Function
            End If
            edLnkBus_BFWKeyByTxt.Text = Output
            ' The edit box's Tag must already hold a CKIN_TAG. If it is Nothing or another type,
            ' this line throws, the Catch ends the whole check with False, and later rows stay
            ' unpainted. The same requirement applies to every edit box written below and in the
            ' other functions.
            CType(edLnkBus_BFWKeyByTxt.Tag, CKIN_TAG).CkEsito = TxtEsito
            lbCheck_LnkBus_BFWKeyByTxt.Tag = TxtEsito
            If CkEsito = True Then
                lbCheck_LnkBus_BFWKeyByTxt.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_BFWKeyByTxt.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '1
            edLnkBus_BFWKey.Text = Output1
            CType(edLnkBus_BFWKey.Tag, CKIN_TAG).CkEsito = TxtEsito1
            lbCheck_LnkBus_BFWKey.Tag = TxtEsito1
            If CkEsito1 = True Then
                lbCheck_LnkBus_BFWKey.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_BFWKey.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '2
            edLnkBus_BFWKey_PathInst.Text = Output2
            CType(edLnkBus_BFWKey_PathInst.Tag, CKIN_TAG).CkEsito = TxtEsito2
            lbCheck_LnkBus_BFWKey_PathInst.Tag = TxtEsito2
            If CkEsito2 = True Then
                lbCheck_LnkBus_BFWKey_PathInst.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_BFWKey_PathInst.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '3
            edLnkBus_BFWKey_BFAttivo.Text = Output4
            CType(edLnkBus_BFWKey_BFAttivo.Tag, CKIN_TAG).CkEsito = TxtEsito6
            lbCheck_LnkBus_BFWKey_BFAttivo.Tag = TxtEsito6
            If CkEsito6 = True Then
                lbCheck_LnkBus_BFWKey_BFAttivo.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_BFWKey_BFAttivo.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '4
            edLnkBF_AccDbIni.Text = Output6
            CType(edLnkBF_AccDbIni.Tag, CKIN_TAG).CkEsito = TxtEsito7
            lbCheck_LnkBF_AccDbIni.Tag = TxtEsito7
            If CkEsito7 = True Then
                lbCheck_LnkBF_AccDbIni.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBF_AccDbIni.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            '2 - Directory reports Business
            Dim PathRpt As String = ""
            Dim CkEsito_PathRpt As Boolean = False
            Dim TxtEsito_PathRpt As String = ""
            Dim PathAgg As String = ""
            Dim CkEsito_PathAgg As Boolean = False
            Dim TxtEsito_PathAgg As String = ""
            'paths
            If Not oCleCkin.CKIN_GetBusRptFolderPath(PathRpt, CkEsito_PathRpt, TxtEsito_PathRpt, _
                                                     PathAgg, CkEsito_PathAgg, TxtEsito_PathAgg, _
                                                     msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                Ckeck_LNKBus = False : Exit Function
            End If
            edLnkBus_PathRpt.Text = PathRpt
            CType(edLnkBus_PathRpt.Tag, CKIN_TAG).CkEsito = TxtEsito_PathRpt
            lbCheck_LnkBus_PathRpt.Tag = TxtEsito_PathRpt
            If CkEsito_PathRpt Then
                lbCheck_LnkBus_PathRpt.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_PathRpt.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            edLnkBus_PathAgg.Text = PathAgg
            CType(edLnkBus_PathAgg.Tag, CKIN_TAG).CkEsito = TxtEsito_PathAgg
            lbCheck_LnkBus_PathAgg.Tag = TxtEsito_PathAgg
            If CkEsito_PathAgg Then
                lbCheck_LnkBus_PathAgg.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_PathAgg.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            'fine
            If mReturn Then
                CType(fmLnk, DevExpress.XtraEditors.GroupControl).Text = Gc_Txt & " - Controllo superato"
                fmLnk.Tag = "Check OK"
                CType(fmLnk, DevExpress.XtraEditors.PanelControl).LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Dark
            Else
                CType(fmLnk, DevExpress.XtraEditors.GroupControl).Text = Gc_Txt & " - Controllo non superato"
                fmLnk.Tag = "Check KO"
                CType(fmLnk, DevExpress.XtraEditors.PanelControl).LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Dark
            End If

            Ckeck_LNKBus = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Asks the helper to create the Busf object and shows the result in a single row. Returns that
    ''' row's outcome, or False on a fatal helper message or an exception. Unlike the group checks,
    ''' it leaves every panel caption and skin alone.
    ''' </summary>
    Public Function Ckeck_LnkObjBusf() As Boolean
        Dim mReturn As Boolean = True

        Dim ObjBusf As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""
        Dim msgErr As String = ""

        Try
            'obj busf
            If Not oCleCkin.CKIN_IstanziaBusf(ObjBusf, CkEsito, TxtEsito, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                Ckeck_LnkObjBusf = False : Exit Function
            End If
            edLnkBus_ObjBusf.Text = ObjBusf
            CType(edLnkBus_ObjBusf.Tag, CKIN_TAG).CkEsito = TxtEsito
            lbCheck_LnkBus_ObjBusf.Tag = TxtEsito
            If CkEsito Then
                lbCheck_LnkBus_ObjBusf.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBus_ObjBusf.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            Ckeck_LnkObjBusf = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the Business File database connection. The version label is set first, so it is
    ''' refreshed even when the database check then fails or aborts. A single flag from the helper
    ''' judges both the SQL instance row and the database name row. The result text for both rows is
    ''' composed here rather than returned by the helper.
    ''' </summary>
    Public Function Ckeck_LNKBF() As Boolean
        Dim mReturn As Boolean = True

        Dim Output As String = ""
        Dim psSqlIstance As String = ""
        Dim psDbName As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""
        Dim msgErr As String = ""

        Try
            'versione BF
            lbTopBF.Text = "BUSINESS FILE (ver.:" & oCleCkin.CKIN_GetBfVer() & ")"
            'db info
            Output = CLN__STD.NTSCStr(oApp.Db.Nome)
            If Not oCleCkin.CKIN_GetBfDbInfo(Output, psSqlIstance, psDbName, CkEsito, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                Ckeck_LNKBF = False : Exit Function
            End If
            If CkEsito Then
                TxtEsito = "Check OK: Connessione Db Business File validata."
                'sql
                edLnkBF_Sql.Text = psSqlIstance
                CType(edLnkBF_Sql.Tag, CKIN_TAG).CkEsito = TxtEsito
                lbCheck_LnkBF_Sql.Tag = TxtEsito
                lbCheck_LnkBF_Sql.BackColor = CKIN_Color_Ok_Light

                'db
                edLnkBF_DbName.Text = psDbName
                CType(edLnkBF_DbName.Tag, CKIN_TAG).CkEsito = TxtEsito
                lbCheck_LnkBF_DbName.Tag = TxtEsito
                lbCheck_LnkBF_DbName.BackColor = CKIN_Color_Ok_Light
            Else
                TxtEsito = "Check KO: parametri di connessione al Db Business File non validi."
                'sql
                edLnkBF_Sql.Text = "<istanza sql non valida>"
                CType(edLnkBF_Sql.Tag, CKIN_TAG).CkEsito = TxtEsito
                lbCheck_LnkBF_Sql.Tag = TxtEsito
                lbCheck_LnkBF_Sql.BackColor = CKIN_Color_Ko_Light
                'db
                edLnkBF_DbName.Text = psDbName
                CType(edLnkBF_DbName.Tag, CKIN_TAG).CkEsito = TxtEsito
                lbCheck_LnkBF_DbName.Tag = TxtEsito
                lbCheck_LnkBF_DbName.BackColor = CKIN_Color_Ko_Light
                'checkKo
                mReturn = False
            End If

            Ckeck_LNKBF = mReturn
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads the Business connection and stores its table and its ARC and AZ rows in the form
    ''' fields. Check_PathByBusConn and Check_DB_BusBF depend on those fields, so this must run
    ''' before them. The fields are stored even when the connection check fails. Only the
    ''' fatal-message exit returns before storing them, leaving the previous values in place.
    ''' </summary>
    Public Function Get_BusConn() As Boolean
        Dim mReturn As Boolean = True

        Dim psBusConxName As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""

        Dim msgErr As String = ""

        Dim oDTTBusConn As DataTable = Nothing
        Dim oDTRBusConn_ARC As DataRow = Nothing
        Dim oDTRBusConn_AZ As DataRow = Nothing

        Try

            If Not oCleCkin.CKIN_GetBusConn(psBusConxName, CkEsito, TxtEsito, oDTTBusConn, oDTRBusConn_ARC, oDTRBusConn_AZ, msgErr) _
                    AndAlso msgErr <> "" Then
                CkEsito = False
                oApp.MsgBoxInfo(msgErr)
                Get_BusConn = False : Exit Function
            End If
            'mem
            dttBusConn = oDTTBusConn
            dtrBusConnARC = oDTRBusConn_ARC
            dtrBusConnAZ = oDTRBusConn_AZ
            'gui
            edLnkBF_BusConn.Text = psBusConxName
            CType(edLnkBF_BusConn.Tag, CKIN_TAG).CkEsito = TxtEsito
            lbCheck_LnkBF_BusConn.Tag = TxtEsito
            If CkEsito Then
                lbCheck_LnkBF_BusConn.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_LnkBF_BusConn.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            Get_BusConn = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Compares each local folder with the one recorded for the connection. The helper receives a
    ''' label, the local path from the edit box, the ARC row, the name of the column to read, and a
    ''' file name with a random token. Its verdict is an Integer: -1 passes in light green, 1 shows
    ''' fuchsia without failing, and any other value, including the initial 0, fails. For example, a
    ''' report result of 1 and an update result of -1 with no helper message returns True.
    ''' </summary>
    Public Function Check_PathByBusConn() As Boolean
        Dim mReturn As Boolean = True

        Dim OutputPathRPT As String = ""
        Dim CkEsito_PathRpt As Integer = 0
        Dim TxtEsito_PathRpt As String = ""
        Dim OutputPathAgg As String = ""
        Dim CkEsito_PathAgg As Integer = 0
        Dim TxtEsito_PathAgg As String = ""
        Dim PathLoc As String = ""
        Dim FName As String = ""
        Dim sRndm As String = ""

        Dim msgErr As String = ""

        Try
            ' Without the table from Get_BusConn there is nothing to compare against. The function
            ' returns False at once and leaves both rows as they were.
            If dttBusConn Is Nothing Then
                Check_PathByBusConn = False : Exit Function
            End If
            'gen fd ck
            FName = "BNQQCKIN.TXT"
            sRndm = GetRandomString()
            'paths
            PathLoc = edLnkBus_PathRpt.Text
            ' Unlike the other checks, a fatal helper message here does not exit. mReturn is set
            ' to False, the report row is still painted, and the update folder is still checked.
            If Not oCleCkin.CKIN_CheckPathByBusConn("Report", PathLoc, Me.dtrBusConnARC, "PathRpt", FName, sRndm, _
                                                    OutputPathRPT, CkEsito_PathRpt, TxtEsito_PathRpt, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
            End If
            edLnkBF_PathRpt.Text = OutputPathRPT
            CType(edLnkBF_PathRpt.Tag, CKIN_TAG).CkEsito = TxtEsito_PathRpt
            lbCheck_LnkBF_PathRpt.Tag = TxtEsito_PathRpt
            If CkEsito_PathRpt = -1 Then

                lbCheck_LnkBF_PathRpt.BackColor = CKIN_Color_Ok_Light
            ElseIf CkEsito_PathRpt = 1 Then

                lbCheck_LnkBF_PathRpt.BackColor = Color.Fuchsia
            Else

                lbCheck_LnkBF_PathRpt.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            'paths
            PathLoc = edLnkBus_PathAgg.Text
            If Not oCleCkin.CKIN_CheckPathByBusConn("Aggiornamenti", PathLoc, Me.dtrBusConnARC, "PathAgg", FName, sRndm, _
                                                    OutputPathAgg, CkEsito_PathAgg, TxtEsito_PathAgg, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
            End If
            edLnkBF_PathAgg.Text = OutputPathAgg
            CType(edLnkBF_PathAgg.Tag, CKIN_TAG).CkEsito = TxtEsito_PathAgg
            lbCheck_LnkBF_PathAgg.Tag = TxtEsito_PathAgg
            ' Same three-way mapping as the report row. Only a result other than -1 or 1 clears
            ' mReturn.
            If CkEsito_PathAgg = -1 Then
                lbCheck_LnkBF_PathAgg.BackColor = CKIN_Color_Ok_Light
            ElseIf CkEsito_PathAgg = 1 Then
                lbCheck_LnkBF_PathAgg.BackColor = Color.Fuchsia
            Else
                lbCheck_LnkBF_PathAgg.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If


            Check_PathByBusConn = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Builds a 10-character token from the 62 letters and digits in chars. Random.Next(0,
    ''' chars.Length) returns 0 to 61 and each index picks one character: 0 gives "A", 26 gives "a",
    ''' 61 gives "9". If anything throws, the current time in yyyy-MM-dd HHmmss form is returned
    ''' instead.
    ''' </summary>
    Public Function GetRandomString() As String

        Dim rndmstr As New Random
        Dim chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Dim result As New System.Text.StringBuilder()
        Dim len As Integer = 10

        Try
            For i As Integer = 1 To len
                Dim x As Integer = rndmstr.Next(0, chars.Length)
                result.Append(chars.Substring(x, 1))
            Next
            GetRandomString = result.ToString()
        Catch ex As Exception
            GetRandomString = Now.ToString("yyyy-MM-dd HHmmss")
        End Try
    End Function

    ''' <summary>
    ''' Checks four Business database rows with one helper call and judges the fmDB group the way
    ''' Ckeck_LNKBus judges fmLnk. Returns True only when all four rows pass, and False on a fatal
    ''' helper message or an exception.
    ''' </summary>
    Public Function Check_DB_Bus() As Boolean
        Dim mReturn As Boolean = True
        Dim Gc_Txt As String = CType(fmDB, DevExpress.XtraEditors.GroupControl).Text

        '1
        Dim Output As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""
        '2
        Dim Output1 As String = ""
        Dim CkEsito1 As Boolean = False
        Dim TxtEsito1 As String = ""
        '3
        Dim Output2 As String = ""
        Dim CkEsito2 As Boolean = False
        Dim TxtEsito2 As String = ""
        '4
        Dim Output3 As String = ""
        Dim CkEsito3 As Boolean = False
        Dim TxtEsito3 As String = ""

        Dim msgErr As String = ""

        Try

            ' As in the other checks, only a False return paired with a message aborts. In that
            ' case fmDB keeps its previous caption, Tag and colour.
            If Not oCleCkin.CKIN_DbBus(Output, CkEsito, TxtEsito, Output1, CkEsito1, TxtEsito1, Output2, CkEsito2, TxtEsito2, Output3, CkEsito3, TxtEsito3, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                Check_DB_Bus = False : Exit Function
            End If
            '1
            edDbBus_Arcproc.Text = Output
            CType(edDbBus_Arcproc.Tag, CKIN_TAG).CkEsito = TxtEsito
            lbCheck_DbBus_Arcproc.Tag = TxtEsito
            If CkEsito = True Then
                lbCheck_DbBus_Arcproc.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBus_Arcproc.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '2
            edDbBus_Azienda.Text = Output1
            CType(edDbBus_Azienda.Tag, CKIN_TAG).CkEsito = TxtEsito1
            lbCheck_DbBus_Azienda.Tag = TxtEsito1
            If CkEsito1 = True Then
                lbCheck_DbBus_Azienda.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBus_Azienda.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '3
            edDbBus_Ditta.Text = Output2
            CType(edDbBus_Ditta.Tag, CKIN_TAG).CkEsito = TxtEsito2
            lbCheck_DbBus_Ditta.Tag = TxtEsito2
            If CkEsito2 = True Then
                lbCheck_DbBus_Ditta.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBus_Ditta.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '4
            edDbBus_Utente.Text = Output3
            CType(edDbBus_Utente.Tag, CKIN_TAG).CkEsito = TxtEsito3
            lbCheck_DbBus_Utente.Tag = TxtEsito3
            If CkEsito3 = True Then
                lbCheck_DbBus_Utente.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBus_Utente.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            'fine
            If mReturn Then
                CType(fmDB, DevExpress.XtraEditors.GroupControl).Text = Gc_Txt & " - Controllo superato"
                fmDB.Tag = "Check OK"
                CType(fmDB, DevExpress.XtraEditors.PanelControl).LookAndFeel.SkinMaskColor = CKIN_Color_Ok_Dark
            Else
                CType(fmDB, DevExpress.XtraEditors.GroupControl).Text = Gc_Txt & " - Controllo non superato"
                fmDB.Tag = "Check KO"
                CType(fmDB, DevExpress.XtraEditors.PanelControl).LookAndFeel.SkinMaskColor = CKIN_Color_Ko_Dark
            End If

            Check_DB_Bus = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the same four kinds of database rows as Check_DB_Bus, but passes dttBusConn to the
    ''' helper. Get_BusConn must have run first, otherwise Nothing is passed. Only the row labels
    ''' are coloured. No group panel is touched, so the return value is the only overall verdict.
    ''' </summary>
    Public Function Check_DB_BusBF() As Boolean
        Dim mReturn As Boolean = True

        '1
        Dim Output As String = ""
        Dim CkEsito As Boolean = False
        Dim TxtEsito As String = ""
        '2
        Dim Output1 As String = ""
        Dim CkEsito1 As Boolean = False
        Dim TxtEsito1 As String = ""
        '3
        Dim Output2 As String = ""
        Dim CkEsito2 As Boolean = False
        Dim TxtEsito2 As String = ""
        '4
        Dim Output3 As String = ""
        Dim CkEsito3 As Boolean = False
        Dim TxtEsito3 As String = ""

        Dim msgErr As String = ""

        Try
            ' A failing row clears mReturn, but painting continues to the last row, so all four
            ' outcomes are always shown unless the helper aborts or a Tag cast throws.
            If Not oCleCkin.CKIN_DbBusBF(dttBusConn, Output, CkEsito, TxtEsito, Output1, CkEsito1, TxtEsito1, Output2, CkEsito2, TxtEsito2, Output3, CkEsito3, TxtEsito3, msgErr) _
                    AndAlso msgErr <> "" Then
                mReturn = False
                oApp.MsgBoxInfo(msgErr)
                Check_DB_BusBF = False : Exit Function
            End If
            '1
            edDbBusBF_Arcproc.Text = Output
            CType(edDbBusBF_Arcproc.Tag, CKIN_TAG).CkEsito = TxtEsito
            lbCheck_DbBusBF_Arcproc.Tag = TxtEsito
            If CkEsito = True Then
                lbCheck_DbBusBF_Arcproc.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBusBF_Arcproc.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '2
            edDbBusBF_Azienda.Text = Output1
            CType(edDbBusBF_Azienda.Tag, CKIN_TAG).CkEsito = TxtEsito1
            lbCheck_DbBusBF_Azienda.Tag = TxtEsito1
            If CkEsito1 = True Then
                lbCheck_DbBusBF_Azienda.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBusBF_Azienda.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '3
            edDbBusBF_Ditta.Text = Output2
            CType(edDbBusBF_Ditta.Tag, CKIN_TAG).CkEsito = TxtEsito2
            lbCheck_DbBusBF_Ditta.Tag = TxtEsito2
            If CkEsito2 = True Then
                lbCheck_DbBusBF_Ditta.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBusBF_Ditta.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If
            '4
            edDbBusBF_Utente.Text = Output3
            CType(edDbBusBF_Utente.Tag, CKIN_TAG).CkEsito = TxtEsito3
            lbCheck_DbBusBF_Utente.Tag = TxtEsito3
            If CkEsito3 = True Then
                lbCheck_DbBusBF_Utente.BackColor = CKIN_Color_Ok_Light
            Else
                lbCheck_DbBusBF_Utente.BackColor = CKIN_Color_Ko_Light
                mReturn = False
            End If

            Check_DB_BusBF = mReturn

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
