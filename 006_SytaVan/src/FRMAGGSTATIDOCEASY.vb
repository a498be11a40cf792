''' <summary>
''' Shows a dialog where the user either updates everything or picks a date range, and hands the
''' choice back to the caller through the shared parameter object oPar. Init must run first to set
''' the menu, app, company and oPar. InitEntity subscribes to the entity's remote events, and
''' FormClosed unsubscribes. Load sets up the controls, and the first activation selects the
''' update-all option with wide default dates. Execute validates the dates, writes strPar1, strPar2
''' and bPar2, then sets bPar1 True; Cancel sets bPar1 False.
''' </summary>
Public Class FRMAGGSTATIDOCEASY
    Inherits SytaVan.FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleCofe As CLEQQCOFE = Nothing

    ''' <summary>
    ''' Returns True only when every step completes; on an exception GestErr handles it and the
    ''' function returns its default False. An empty Ditta falls back to the application's company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If
            Me.InitializeComponent()
            ' Read after InitializeComponent, so the designer size becomes the smallest size the
            ' user can resize to.
            Me.MinimumSize = MyBase.Size
            Me.oPar = Param
            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' The entity reference is kept for ViewInfo, and the handler added here is removed again in
    ''' the FormClosed handler.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)

        Me.oCleCofe = cleCofa
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf Me.GestisciEventiEntity

    End Sub

    Private Sub FRMAGGSTATIDOCEASY_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Guard for a form closed without InitEntity ever being called, when oCleCofe is still
        ' Nothing.
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Icon load errors are swallowed so a missing image file does not stop the rest of the
            ' control setup.
            Try
                Me.tlbInfo.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\Info_icon.png")
                Me.tlbGuida.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            Me.rbAggiornaTutte.NTSSetParam(Me.oMenu, "Aggiorna tutte le fatture ", "S")
            Me.rbSelezionaDate.NTSSetParam(Me.oMenu, "Seleziona per data fattura ", "N")
            Me.edDataInizioAgg.NTSSetParam(Me.oMenu, "Data inizio aggiornamento", False)
            Me.edDataFineAgg.NTSSetParam(Me.oMenu, "Data fine aggiornamento", False)
            ' The script hook runs after the four controls are configured.
            MyBase.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only "hhntsp_apri_file_sbc" is handled here, passing e.Message to IS_ShowFileOnSbc;
            ' every other event type goes to the base handler.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMAGGSTATIDOCEASY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.InitControls()
            Me.GctlSetRoules()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try


    End Sub

    Private Sub FRMAGGSTATIDOCEASY_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        ' The default span 01/01/1900 to 31/12/2099 has start before end, so pressing Execute
        ' without edits passes validation.
        Me.rbAggiornaTutte.Checked = True
        Me.rbSelezionaDate.Checked = False
        Me.edDataInizioAgg.Text = "01/01/1900"
        Me.edDataFineAgg.Text = "31/12/2099"
    End Sub

    Private Sub rbAggiornaTutte_CheckedChanged(sender As Object, e As EventArgs) Handles rbAggiornaTutte.CheckedChanged
        ' Choosing update-all resets and locks the dates. Choosing the date option unlocks them
        ' but keeps their current text, initially the wide defaults.
        If Me.rbAggiornaTutte.Checked Then
            Me.edDataInizioAgg.Text = "01/01/1900"
            Me.edDataFineAgg.Text = "31/12/2099"
            Me.edDataInizioAgg.Enabled = False
            Me.edDataFineAgg.Enabled = False
        Else
            Me.edDataInizioAgg.Enabled = True
            Me.edDataFineAgg.Enabled = True
        End If
    End Sub
    Private Sub rbSelezionaDate_CheckedChanged(sender As Object, e As EventArgs) Handles rbSelezionaDate.CheckedChanged
        ' Uses the same test on rbAggiornaTutte, so whichever radio raises the event, both
        ' handlers reach the same state.
        If Me.rbAggiornaTutte.Checked Then
            Me.edDataInizioAgg.Text = "01/01/1900"
            Me.edDataFineAgg.Text = "31/12/2099"
            Me.edDataInizioAgg.Enabled = False
            Me.edDataFineAgg.Enabled = False
        Else
            Me.edDataInizioAgg.Enabled = True
            Me.edDataFineAgg.Enabled = True
        End If
    End Sub
    Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Try

            ' bPar1 False tells the caller the dialog was cancelled.
            Me.oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    Overridable Sub cmdEsegui_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsegui.Click
        Try
            Dim bIsOk As Boolean = True
            ' Both fields must parse as dates and the start must not be after the end; equal dates
            ' pass, e.g. 05/03/2020 to 05/03/2020.
            If Not IsDate(Me.edDataInizioAgg.Text) Or Not IsDate(Me.edDataFineAgg.Text) Then
                bIsOk = False
            End If
            If CLN__STD.NTSCDate(Me.edDataInizioAgg.Text) > CLN__STD.NTSCDate(Me.edDataFineAgg.Text) Then bIsOk = False
            If bIsOk Then
                Me.oPar.strPar1 = Me.edDataInizioAgg.Text
                Me.oPar.strPar2 = Me.edDataFineAgg.Text
                ' bPar2 records whether update-all was chosen, in which case the dates passed are
                ' the wide defaults.
                Me.oPar.bPar2 = Me.rbAggiornaTutte.Checked
                ' bPar1 is set last, after the dates and mode are stored, to mark a confirmed
                ' selection.
                Me.oPar.bPar1 = True
                Me.Close()
            Else
                oApp.MsgBoxInfo("Selezione non valida")
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Overridable Sub tlbInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick

        Try

            Me.ViewInfo()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    Overridable Sub ViewInfo()

        ' Passed to GetDbVer to be filled; the "0" values show in the message if it leaves them
        ' unchanged.
        Dim ver As String = "0"
        Dim verfix As String = "0"

        Try
            Me.oCleCofe.GetDbVer(ver, verfix)
            oApp.MsgBoxInfo("Versione Programma: " & Me.ProductVersion.ToString & vbCrLf & _
                            "Versione Database: " & ver.ToString.Trim & " / " & verfix.ToString & vbCrLf)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Opens help by simulating an F1 keystroke rather than calling a help routine directly.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub

    Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try

            ' Close raises FormClosed, which detaches the entity handler; bPar1 is not touched
            ' here, so the caller sees whatever value it already held.
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

End Class
