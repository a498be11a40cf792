' Form for printing a requested number of generic barcodes, optionally starting from a reprint
' code typed by the user, with the printing itself done by the CLEHHSTBG entity. Init has to run
' first: it stores the menu, application and company context, builds the controls, creates the
' entity through NTSIstanziaDll, subscribes to its RemoteEvent and initialises it. On Load the
' form prepares its controls, then needs the business file, the DLL version check and the license
' modules to succeed in that order, and closes itself at the first failure. FormClosed releases
' the license modules. The confirm button validates the input and calls StampaBarcodeGenerico,
' while the entity's messages come back through GestisciEventiEntity.
Partial Public Class FRMHHSTBG
    Inherits FRM__CHIL


    Public oCallParams As CLE__CLDP
    Public oClehhStbg As CLEHHSTBG

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' ***************************************************************
        'Set some properties and establish any global variables             
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        ' ***************************************************************

        Call InitializeComponent()
        ' Set after InitializeComponent, so the form cannot be resized smaller than its designed
        ' size.
        MinimumSize = Size


        Dim strErrore As String = ""
        Dim ent As Object = Nothing
        ' On failure the loader's error text is shown between pipe characters and Init returns
        ' False before any entity exists.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNHHSTBG", "BEHHSTBG", ent, strErrore, False, "", "") Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|")
            Return False
        End If
        oClehhStbg = CType(ent, CLEHHSTBG)
        ' The handler is attached before the entity's own Init. Any event the entity raises during
        ' Init therefore already reaches GestisciEventiEntity.
        AddHandler oClehhStbg.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oClehhStbg.Init(oApp, oScript, oMenu.oCleComm, "*", False, "", "") Then
            Return False
        End If

        'Set the Business Object to FRM.
        oClehhStbg.ocleBusF.FormChiamante = Me

        Return True
    End Function

    Public Overridable Sub InitControls()

        Dim oDttResTmp As New DataTable

        Try

            Cursor = Cursors.WaitCursor

            ' Glyph errors are swallowed, so a missing image file does not stop control setup.
            Try
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\Help.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception
            End Try

            edNumBarcodeDaStampare.NTSSetParam(oMenu, "Numero barcode da stampare", "0", 4, 1, 9999)
            edCodiceBarcodeRistampa.NTSSetParam(oMenu, "CodiceBarcodeRistampa", 0)

            'Personalizzazione
            NTSScriptExec("InitControls", Me, Nothing)

            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' MSG_INIT messages are shown as errors. The file-opening event passes its message to
            ' IS_ShowFileOnSbc and is not forwarded. All other events go to the base handler.
            If e.TipoEvento = "MSG_INIT" Then
                oApp.MsgBoxErr(e.Message)
            ElseIf e.TipoEvento = "hhntsp_apri_file_sbc" Then
                'QUI E' STATOI INVIATO IL RICHIAMO ALL'ACTIVEX PER ANDARE IN STAMPA
                IS_ShowFileOnSbc(e.Message)
                'Non devo processare l'evento ricevuto e quindi e' gia' stato elaborato
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMHHSTBG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Cursor = Cursors.WaitCursor
            Call InitControls()
            Call NTSCorreggiTabIndex(Me)
            Call GctlSetRoules()

            ' Each step needs the entity created in Init. The version check runs only after the
            ' business file loads, and the license modules load only after both earlier steps
            ' pass.
            If Not oClehhStbg.Init_BusinessFile Then
                Me.Close()
                Exit Sub
            End If
            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

            If Not oClehhStbg.Init_ModuliLicenza() Then
                Me.Close()
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub FRMHHSTBG_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Cursor = Cursors.WaitCursor
            oClehhStbg.Release_ModuliLicenza()

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Function VerificaComponentiBf() As Boolean

        Dim lProgRelease As Integer = 0, lProgReleaseDll As Integer = 0
        Dim BFname As String = GetType(FRMHHSTBG).Assembly.GetName().Name
        Dim BFversion As String = GetType(FRMHHSTBG).Assembly.GetName().Version.ToString()
        Dim strNuovaVersioneDll As String = ""

        ' The database update runs before the version comparison, and its release numbers are
        ' returned by reference.
        oClehhStbg.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)

        '***** VERIFICA VERSIONE DLL *****
        Dim DLLDifferente As Boolean
        ' The form is refused only when the check itself succeeds and reports a different DLL. If
        ' the check returns False, the form still opens.
        If oClehhStbg.VerificaVersioneDll(BFname, BFversion, strNuovaVersioneDll, DLLDifferente) Then
            If DLLDifferente Then
                Return False
            End If
        End If

        Return True
    End Function

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the active window to open help through the normal key handling.
        Call SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Call Esci()
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Call Esci()
    End Sub

    Public Overridable Sub Esci()
        Try
            ' The business file is told the form is closing before Close runs.
            oClehhStbg.ocleBusF.ChiusuraForm()
            Me.Close()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' Answering No leaves without changing the cursor or calling the entity.
            If oApp.MsgBoxInfoYesNo_DefYes("Confermi la stampa di " & edNumBarcodeDaStampare.Text & " barcode?") = DialogResult.No Then
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            ' An empty reprint code skips validation. Otherwise it must be numeric and at most 9
            ' characters, so "123456789" passes and "1234567890" is rejected. These Exit Sub paths
            ' still reach the Finally block, which restores the cursor.
            If Not String.IsNullOrEmpty(edCodiceBarcodeRistampa.Text) Then
                If IsNumeric(edCodiceBarcodeRistampa.Text) Then
                    If edCodiceBarcodeRistampa.Text.Length > 9 Then
                        oApp.MsgBoxExclamation("Il valore del barcode generico non può avere più di 9 cifre")
                        Exit Sub
                    End If
                Else
                    oApp.MsgBoxExclamation("Il valore del barcode deve essere numerico")
                    Exit Sub
                End If
            End If

            Call oClehhStbg.StampaBarcodeGenerico(NTSCInt(edNumBarcodeDaStampare.Text), NTSCInt(edCodiceBarcodeRistampa.Text))

            oApp.MsgBoxInfo("Elaborazione terminata")

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
