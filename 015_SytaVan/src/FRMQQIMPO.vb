''' <summary>
''' A dialog that asks for a start date and an end date and reports through bOk whether the user
''' confirmed them. Init must run first: it wires the menu, application, call parameters and
''' company, then builds the controls. The Load handler then sets up the two date fields, applies
''' rules and applies default values. OK sets bOk to True only when both dates are non-blank, and
''' Cancel sets it to False, so the caller reads bOk after the form closes.
''' </summary>
Public Class FRMQQIMPO
    Inherits FRM__CHIL
    Public oCallParams As CLE__CLDP

    Public bOk As Boolean
    Public oCleMapt As CLEQQMAPT
    Public strTiporkOrig As String = ""

#Region "Init"

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Me.oMenu = Menu 'riferimento al programma chiamante
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        InitializeComponent()

        ' MinimumSize is read after InitializeComponent, so the form cannot shrink below its
        ' designed size.
        Me.MinimumSize = Me.Size
        Return True
    End Function

#End Region

    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            edDataIni.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 132483679894456861, "Data inizio"), False)
            edDataFine.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 132483679894446880, "Data fine"), False)

            Me.SOLNONEXScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        ' The closing call sits outside the Try, so it runs even when setup throws.
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMQQIMPO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Me.InitControls()
            Me.GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQIMPO_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    ' Only a bare F5 with no Ctrl, Alt or Shift zooms, and setting Handled stops
                    ' further key processing.
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        Call Me.Zoom()
                        e.Handled = True
                    End If
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    Public Overridable Sub Zoom()
        Dim ZoomParam As New CLE__CLDP
        Try
            Dim ctl As Control = Me.SOLNONEXFindControlFocused(Me)
            ' Without a focused control nothing happens; otherwise focus returns to it after the
            ' zoom.
            If ctl Is Nothing Then Exit Sub

            Me.SOLNONEXCallStandardZoom()

            ctl.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Only blankness is checked, so any non-blank text passes without being parsed as a
            ' date.
            If edDataIni.Text.Trim = "" Then
                oApp.MsgBoxErr("Indicare una data iniziale")
                Exit Sub
            End If

            If edDataFine.Text.Trim = "" Then
                oApp.MsgBoxErr("Indicare una data finale")
                Exit Sub
            End If

            Me.bOk = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.bOk = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
