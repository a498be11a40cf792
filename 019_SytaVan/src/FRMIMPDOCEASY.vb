' Collects the options for a Doc Easy run (importing invoices, reading notifications, sending
' notifications) and hands them back to the caller through the shared parameter object oPar. The
' caller calls Init to bind the menu, application, company and oPar, then InitEntity to attach the
' entity. The Load handler then runs InitControls, which reads oCleFaep, so InitEntity must come
' before the form is shown. Confirming writes three flags, an import mode and two IDs into oPar.
' Exiting through the toolbar or the button clears bPar1. The checkbox and radio handlers keep the
' ID boxes enabled and filled to match the chosen mode.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__STD

Partial Public Class FRMIMPDOCEASY
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Carries the user's choices back to the caller: bPar1 is set True only by cmdConferma_Click,
    ''' and bPar2 to bPar4 and strPar1 to strPar3 are filled there too.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Entity used to read the company's FE parameters and the bDittaCorrentePA flag; its
    ''' RemoteEvent is routed to GestisciEventiEntity.
    ''' </summary>
    Public oCleFaep As CLEQQFAEP

    ''' <summary>
    ''' Returns True only when every step succeeds; on an exception the result keeps its default
    ''' False, and the error is reported only in non-DEBUG builds.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App
            ' An empty company code falls back to the application's current company.
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If
            Me.InitializeComponent()
            ' Must follow InitializeComponent, because the designer sets Size, so the form can
            ' never be shrunk below its designed size.
            Me.MinimumSize = Me.Size

            Me.oPar = Param

            Init = True
        Catch ex As Exception
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        End Try
    End Function

    Public Overridable Overloads Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)
        Me.oCleFaep = oCleFaep
        AddHandler Me.oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Overloads Sub InitControls()
        Dim dtbH As New DataTable
        Dim strRes As String = "", strDefault As String = "", strToStore As String = ""

        Try
            ' Missing or unreadable icon files are swallowed here so the rest of the setup still
            ' runs.
            Try
                Me.Cursor = Cursors.WaitCursor

                'Setto le icone dei bottoni della titlebar
                Me.tlbStrumenti.Glyph = System.Drawing.Bitmap.FromFile(Me.oApp.ChildImageDir & "\options.png")
                Me.tlbGuida.Glyph = System.Drawing.Bitmap.FromFile(Me.oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = System.Drawing.Bitmap.FromFile(Me.oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            Me.NtsBar1.NTSSetToolTip()
            ' Setting False and then True makes CheckedChanged fire whatever the designer default
            ' is, so the form always starts with the import panel enabled and rbAcqNewDoc
            ' selected.
            Me.ckImportaFattureDocEasy.Checked = False
            Me.ckImportaFattureDocEasy.Checked = True
            Me.ckImportaFattureDocEasy.NTSSetParam(Me.oMenu, "Importa fatture Doc Easy", "S", "N")
            Me.ckLeggiNotificheDocEasy.NTSSetParam(Me.oMenu, "Leggi notifiche da Doc Easy", "S", "N")
            Me.ckInvioNotificheADocEasy.NTSSetParam(Me.oMenu, "Invia notifiche a Doc Easy", "S", "N")

            Me.rbAcqNewDoc.NTSSetParam(Me.oMenu, "Importa i nuovi documenti", "S")
            Me.rbAcqStartID.NTSSetParam(Me.oMenu, "Recupero documenti non acquisiti a partire dall' ID", "S")
            Me.rbAcqSingoloID.NTSSetParam(Me.oMenu, "Recupero singolo documento con ID :", "S")
            Me.edAcqStartID.NTSSetParam(Me.oMenu, "Singolo ID DocEasy ", "0", 9, 0, 999999999)
            Me.edAcqSingoloID.NTSSetParam(Me.oMenu, "Singolo ID DocEasy ", "0", 9, 1, 999999999)

            ' The start-ID box and the single-ID option start hidden and appear only when the
            ' parameter gestioneproviderdoceasyestesa trims to "S", compared case-insensitively;
            ' rbAcqStartID itself stays visible.
            Me.edAcqStartID.Visible = False
            Me.rbAcqSingoloID.Visible = False
            Me.edAcqSingoloID.Visible = False
            ' Left empty so that, with the box hidden, cmdConferma_Click keeps strPar2 at "0".
            Me.edAcqStartID.Text = ""

            If Me.oCleFaep.GetParamFE(Me.DittaCorrente, 0, "gestioneproviderdoceasyestesa", strRes, strDefault, strToStore) Then
                If strRes.Trim.ToUpper = "S" Then
                    Me.edAcqStartID.Visible = True
                    Me.rbAcqSingoloID.Visible = True
                    Me.edAcqSingoloID.Visible = True
                End If
            End If

            ' Sending notifications is offered only when the entity marks the current company as
            ' PA.
            If Not Me.oCleFaep.bDittaCorrentePA Then
                Me.ckInvioNotificheADocEasy.Visible = False
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' The "hhntsp_apri_file_sbc" event opens the file named in e.Message; every other
            ' event goes to the base handler.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        End Try
    End Sub

    Public Overridable Sub FRMIMPDOCEASY_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.InitControls()
            Me.NTSCorreggiTabIndex(Me)
            Me.GctlSetRoules()
        Catch ex As Exception
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        End Try
    End Sub

    Private Sub tlbCreaBub_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaBub.ItemClick
        Call CreaBub()
    End Sub

    Public Overridable Sub FRMIMPDOCEASY_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+Alt+F5 with Shift up does the same as the tlbCreaBub toolbar button.
            If e.KeyCode = Keys.F5 And e.Control = True And e.Alt = True And e.Shift = False Then
                Call CreaBub()
                e.Handled = True
            End If
        Catch ex As Exception
#If Not DEBUG Then
            GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
#End If
        End Try
    End Sub

    Public Overridable Sub CreaBub()
        Try
            ' If the file already exists the user must confirm; answering No leaves the existing
            ' file untouched.
            If IO.File.Exists(Me.oApp.AscDir & "\" & "BNQQFAEP_IMPORT_DOCEASY.BUB") Then
                If Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & Me.oApp.AscDir & "\" & "BNQQFAEP_IMPORT_DOCEASY.BUB|: sovrascriverlo?")) = DialogResult.No Then Exit Sub
            End If
            ' False means the file is overwritten rather than appended to, so it ends up holding
            ' exactly the single TIPO_SCHEDULAZIONE line.
            Dim sr As New System.IO.StreamWriter(Me.oApp.AscDir & "\" & "BNQQFAEP_IMPORT_DOCEASY.BUB", False)
            sr.WriteLine("TIPO_SCHEDULAZIONE=3")
            sr.Flush()
            sr.Close()
            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128744371685129000, "Creato file |" & Me.oApp.AscDir & "\" & "BNQQFAEP_IMPORT_DOCEASY.BUB| correttamente"))
        Catch ex As Exception
#If Not DEBUG Then
            GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
#End If
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by simulating an F1 keystroke, so the form's normal F1 handling runs.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' bPar1 False tells the caller the user cancelled.
        Me.oPar.bPar1 = False
        Me.Close()
    End Sub

    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        Try
            Me.oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            Me.oPar.bPar1 = True
            Me.oPar.bPar2 = Me.ckImportaFattureDocEasy.Checked
            Me.oPar.bPar3 = Me.ckLeggiNotificheDocEasy.Checked
            Me.oPar.bPar4 = Me.ckInvioNotificheADocEasy.Checked

            ' strPar1 holds the import mode, or "" when import is off; if no radio button is
            ' checked, it keeps whatever value it had before.
            If Me.ckImportaFattureDocEasy.Checked Then
                If Me.rbAcqNewDoc.Checked Then
                    Me.oPar.strPar1 = "STANDARD"
                ElseIf Me.rbAcqStartID.Checked Then
                    Me.oPar.strPar1 = "START_ID"
                ElseIf Me.rbAcqSingoloID.Checked Then
                    Me.oPar.strPar1 = "SINGOLO_ID"
                End If
            Else
                Me.oPar.strPar1 = ""
            End If

            ' Defaults to "0" and is replaced only when the start-ID box is visible, enabled and
            ' non-empty. Example: with extended handling off, the box is hidden, so choosing
            ' START_ID still sends "0".
            Me.oPar.strPar2 = "0"
            If Me.edAcqStartID.Visible And Me.edAcqStartID.Enabled And Me.edAcqStartID.Text <> "" Then
                Me.oPar.strPar2 = Me.edAcqStartID.Text
            End If

            ' Copied without any check; it is non-empty only in single-ID mode, because every
            ' other path clears this box.
            Me.oPar.strPar3 = Me.edAcqSingoloID.Text

            Me.Close()
        Catch ex As Exception
#If Not DEBUG Then
            GestErr(ex, Me, "")
#End If
        End Try
    End Sub

    Private Sub ckImportaFattureDocEasy_CheckedChanged(sender As Object, e As EventArgs) Handles ckImportaFattureDocEasy.CheckedChanged
        ' Unchecking clears and disables all mode controls; checking again re-selects new
        ' documents, which in turn clears both ID boxes.
        If Me.ckImportaFattureDocEasy.Checked Then
            Me.pnImportType.Enabled = True
            Me.rbAcqNewDoc.Checked = True
        Else
            Me.pnImportType.Enabled = False
            Me.rbAcqNewDoc.Checked = False
            Me.rbAcqStartID.Checked = False
            Me.edAcqStartID.Text = ""
            Me.edAcqStartID.Enabled = False
            Me.rbAcqSingoloID.Checked = False
            Me.edAcqSingoloID.Text = ""
            Me.edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqNewDoc_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqNewDoc.CheckedChanged
        If Me.rbAcqNewDoc.Checked Then
            Me.edAcqStartID.Text = ""
            Me.edAcqStartID.Enabled = False
            Me.edAcqSingoloID.Text = ""
            Me.edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqStartID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqStartID.CheckedChanged
        Dim sret As String = "", sRes As String = "", sDef As String = ""

        ' The start ID defaults to "0" and is replaced by the stored startiddoceasyallineamento
        ' only when the box is visible and NTSCInt of that value is above zero. Example: a stored
        ' "1500" shows 1500, while a stored "0" keeps "0".
        If Me.rbAcqStartID.Checked Then
            Me.edAcqStartID.Enabled = True
            Me.edAcqStartID.Text = "0"
            If Me.edAcqStartID.Visible Then
                If oCleFaep.GetParamFE(Me.DittaCorrente, 0, "startiddoceasyallineamento", sret, sRes, sDef) Then
                    If NTSCInt(sret) > 0 Then
                        Me.edAcqStartID.Text = sret
                    End If
                End If
            End If
            Me.edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqSingoloID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqSingoloID.CheckedChanged
        ' The single ID starts at "1", and the start-ID box is cleared and disabled so only one ID
        ' reaches oPar.
        If Me.rbAcqSingoloID.Checked Then
            Me.edAcqSingoloID.Enabled = True
            Me.edAcqSingoloID.Text = "1"
            Me.edAcqStartID.Text = ""
            Me.edAcqStartID.Enabled = False
        End If
    End Sub

End Class
