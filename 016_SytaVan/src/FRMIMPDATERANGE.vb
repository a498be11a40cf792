' Lets the user choose a date range and hands it back through the parameter object passed to Init.
' Init must run first: it builds the controls and stores that object, whose strPar1 and strPar2
' then fill the "from" and "to" editors on Load. Confirming writes the editor texts back into the
' same fields and sets bPar1 to True before closing. Exiting sets bPar1 to False, so after the
' form closes the caller can tell a confirmed range from a cancelled one. A separate command
' writes a small scheduling file.
Imports System.IO
Imports BNQQZOOM
Public Class FRMIMPDATERANGE
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP
    Public oCleCnso As CLEQQCNSO

    ''' <summary>
    ''' Returns True only when every step succeeds; any exception is reported and leaves False. An
    ''' empty Ditta falls back to oApp.Ditta.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Init = False
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            ' The designed size becomes the minimum, so the form can grow but never shrink below
            ' its layout.
            Me.MinimumSize = Me.Size
            oPar = Param
            Init = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleCnso As CLEQQCNSO)
        Me.oCleCnso = oCleCnso
        AddHandler oCleCnso.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim oControl As Control
        Dim dt As New DataTable

        Try
            ' A missing or unreadable icon is swallowed by this inner Try, so tooltips and the
            ' date editors are still set up.
            Try
                Cursor = Cursors.WaitCursor
                tlbElabora.Glyph = Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception

            End Try

            NtsBar1.NTSSetToolTip()

            edDaData.NTSSetParam(oMenu, "Da data", False)
            edAData.NTSSetParam(oMenu, "A data", False)
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only the file-opening event is handled here; every other event type goes to the base
            ' form's handler.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMIMPDATERANGE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call InitControls()
            Me.NTSCorreggiTabIndex(Me)
            Call GctlSetRoules()

            ' The editors start with whatever range the caller put in oPar, which may be empty.
            edDaData.Text = oPar.strPar1
            edAData.Text = oPar.strPar2
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMIMPDATERANGE_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+Alt+F5 without Shift does the same as the toolbar button.
            If e.KeyCode = Keys.F5 And e.Control = True And e.Alt = True And e.Shift = False Then
                CreaBub()
                e.Handled = True
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Private Sub tlbCreaBub_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaBub.ItemClick
        CreaBub()
    End Sub

    Public Overridable Sub CreaBub()
        Dim sw As StreamWriter = Nothing
        Try
            ' An existing file is replaced only after the user confirms; the default answer, No,
            ' leaves it untouched.
            If File.Exists(oApp.AscDir & "\BNQQCNSO_IMPORT_PEC.BUB") Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & oApp.AscDir & "\BNQQCNSO_IMPORT_PEC.BUB|: sovrascriverlo?")) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' False means overwrite rather than append, so the file ends up holding only this one
            ' line.
            sw = New StreamWriter(oApp.AscDir & "\BNQQCNSO_IMPORT_PEC.BUB", False)
            sw.WriteLine("TIPO_SCHEDULAZIONE=0")
            sw.Flush()
            sw.Close()

            oApp.MsgBoxInfo(oApp.Tr(Me, 128744371685129000, "Creato file |" & oApp.AscDir & "\BNQQCNSO_IMPORT_PEC.BUB| correttamente"))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Covers the path where writing fails; after a normal run the writer is already closed
            ' and closing again changes nothing.
            If sw IsNot Nothing Then sw.Close()
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' The range fields in oPar keep their incoming values; only bPar1 marks the cancel.
        oPar.bPar1 = False
        MyBase.Close()
    End Sub

    Private Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Try

            ' The texts are stored as typed, with no check that they are dates or that the start
            ' precedes the end.
            oPar.bPar1 = True
            oPar.strPar1 = NTSCStr(edDaData.Text)
            oPar.strPar2 = NTSCStr(edAData.Text)

            MyBase.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
