''' <summary>
''' Dialog that lets the user choose an action for the selected documents and returns the choice
''' through the shared parameter object. The caller runs Init to store the menu, company and
''' parameter object, then InitEntity to attach the entity. Both must happen before the form is
''' shown, because Load calls InitControls, which asks that entity for the available actions. On
''' close, oPar.bPar1 tells whether an action was confirmed and oPar.strPar2 holds its code.
''' </summary>
Public Class FRMAZIONI

    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE
    ''' <summary>
    ''' Starting state code, read from oPar.strPar1 in Load. It filters the actions offered, and the
    ''' value "IMP" is shown as imported instead of being looked up.
    ''' </summary>
    Public statoPartenza As String = ""

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            ' An explicit company overrides the application's current one; an empty string falls
            ' back to oApp.Ditta.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            Me.InitializeComponent()
            Me.MinimumSize = Me.Size

            oPar = Param
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        oCleCofa = cleCofa
        ' The handler is removed again in FormClosed, so the entity stops calling into a closed
        ' form.
        AddHandler oCleCofa.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Private Sub FRMAZIONI_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If oCleCofa IsNot Nothing Then RemoveHandler oCleCofa.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dttAzioni As DataTable = New DataTable
        Try

            Me.edStato.NTSSetParam(oMenu, "Stato attuale", 0)
            ' With no action available for the starting state the form closes at once, leaving
            ' oPar.bPar1 and strPar2 as they were.
            If Not oCleCofa.GetAzioniDisponibili(Me.statoPartenza, dttAzioni) Then
                oApp.MsgBoxErr("Nessuna azione disponibile")
                Me.Close()
                Exit Sub
            End If
            Me.cmbAzione.DataSource = dttAzioni
            Me.cmbAzione.ValueMember = "cod"
            Me.cmbAzione.DisplayMember = "val"
            Me.cmbAzione.NTSSetParam("Azione")

            Me.NTSScriptExec("InitControls", Me, Nothing)

            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                ' A remote request to show a file carries its reference in e.Message; every other
                ' event goes to the base handler.
                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMAZIONI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Me.statoPartenza = oPar.strPar1
            Me.lbDocuSelez.Text = "Numero Documenti Selezionati = " & oPar.dPar1

            Me.InitControls()

            Me.GctlSetRoules()

            If Me.statoPartenza <> "IMP" Then
                ' Looks up the state description by code, escaped for the filter expression; if no
                ' row matches, the field stays empty.
                Dim rows() As DataRow = Me.oCleCofa.dttStati.Select("codice=" & CLN__STD.CStrSQL(Me.statoPartenza))
                If rows.Length > 0 Then
                    Me.edStato.Text = CLN__STD.NTSCStr(rows(0)("descr"))
                End If
            Else
                Me.edStato.Text = "Importato"
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

	Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
		Try

			oPar.bPar1 = False
			oPar.strPar2 = ""
			Me.Close()

		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' Every action except AGGIO asks for a Yes/No confirmation first; answering No leaves
            ' the form open and oPar untouched.
            If CLN__STD.NTSCStr(Me.cmbAzione.SelectedValue) <> "AGGIO" AndAlso oApp.MsgBoxInfoYesNo_DefYes("Confermi l'operazione di " & Me.cmbAzione.SelectedItem.ToString.ToLower & "?") = DialogResult.No Then Exit Sub

            oPar.bPar1 = True
            oPar.strPar2 = CLN__STD.NTSCStr(Me.cmbAzione.SelectedValue)

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
End Class
