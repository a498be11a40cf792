' Shows the holder details read from a digital signature device and lets the user enter a PIN to
' log in to it, reporting the outcome to the caller through the shared parameter object. The
' caller runs Init to bind menu, application and company, then InitEntity to attach the entity
' whose remote events reach GestisciEventiEntity. On Load the controls are set up and the card
' data are read from the entity, and the form closes at once if that read fails. Signing sets
' oPar.bPar1 to True only after a successful device login, and cancelling sets it to False.
Partial Public Class FRMFIRMA
    Inherits FRM__CHIL

    '------------------------------------------------------------------------------------------------------------
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Stays Nothing until InitEntity runs; CaricaDatiScheda and LoginDispositivoFirma use it
    ''' without a check, so InitEntity must be called before the form loads, while the close handler
    ''' tolerates Nothing.
    ''' </summary>
    Public oCleCofa As CLEQQCOFE = Nothing

    '------------------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try

            oMenu = Menu
            oApp = oMenu.App
            ' An explicit company code takes precedence; an empty string falls back to the company
            ' of the application login.
            If Ditta <> "" Then
                'Apertura Intestazione 
                DittaCorrente = Ditta
            Else
                'Apertura Intestazione predefinita su login o tramite finestra
                DittaCorrente = oApp.Ditta
            End If

            Me.InitializeComponent()
            ' Read right after InitializeComponent, so the designer size becomes the smallest size
            ' the user can shrink the form to.
            Me.MinimumSize = Me.Size
            oPar = Param
            ' On an exception GestErr reports it and the function returns its default False.
            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        oCleCofa = cleCofa
        ' Paired with the RemoveHandler in the FormClosed handler below.
        AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Private Sub FRMFIRMA_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Unsubscribing on close stops the entity from raising events into a form that no longer
        ' exists.
        If oCleCofa IsNot Nothing Then RemoveHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub InitControls()
        Dim dt As New DataTable

        Try
            ' A failure while setting the cursor is swallowed so the control setup below still
            ' runs.
            Try
                Me.Cursor = Cursors.WaitCursor
            Catch ex As Exception
            End Try

            '---------------------------------------------------------------------------------
            'Label
            '---------------------------------------------------------------------------------
            Me.edProprietario.NTSSetParam(Me.oMenu, "Proprietario")
            Me.edCodFisc.NTSSetParam(Me.oMenu, "Codice fiscale")
            Me.edNazionalita.NTSSetParam(Me.oMenu, "Nazionalità")
            Me.edOrganiz.NTSSetParam(Me.oMenu, "Organizzazione")
            Me.edPin.NTSSetParam(Me.oMenu, "PIN", 100)

            '---------------------------------------------------------------------------------
            'Timeout
            '---------------------------------------------------------------------------------
            dt = New DataTable
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))

            ' Codes are minute counts stored as strings under ValueMember "cod", so picking "5
            ' minuti" gives SelectedValue "5".
            dt.Rows.Add(10.ToString(), "10 minuti")
            dt.Rows.Add(5.ToString(), "5 minuti")
            dt.Rows.Add(3.ToString(), "3 minuti")
            dt.Rows.Add(1.ToString(), "1 minuto")

            ' Marks the added rows as Unchanged, so the list starts with no pending changes.
            dt.AcceptChanges()

            Me.cbTimeout.NTSSetParam("Timeout")
            Me.cbTimeout.DataSource = dt
            Me.cbTimeout.DisplayMember = "val"
            Me.cbTimeout.ValueMember = "cod"

            '---------------------------------------------------------------------------------
            'Event NTSScriptExec
            '---------------------------------------------------------------------------------
            Me.NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                ' Only this event type is handled here, with the event message passed on as the
                ' file to show; every other type goes to the base class.
                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)
                Case Else
                    'Entity MyBase
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMFIRMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.InitControls()

            ' When the card data can't be read the form closes before GctlSetRoules, so the rules
            ' are applied only to a loaded form.
            If Not CaricaDatiScheda() Then
                Me.Close()

                Exit Sub
            End If
            Me.GctlSetRoules()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Function CaricaDatiScheda() As Boolean
        Dim Proprietario As String = ""
        Dim CodFisc As String = ""
        Dim Nazionalita As String = ""
        Dim Organiz As String = ""

        Try
            ' The entity fills the four values through ByRef arguments; a False result leaves the
            ' fields empty and aborts loading.
            If Not oCleCofa.GetValoriSchedaFirmaByDigitalSign(Proprietario, CodFisc, Nazionalita, Organiz) Then
                Return False
            End If

            Me.edProprietario.Text = Proprietario
            Me.edCodFisc.Text = CodFisc
            Me.edNazionalita.Text = Nazionalita
            Me.edOrganiz.Text = Organiz


            ' An exception is reported and False is returned, which makes Load close the form just
            ' as a failed read does.
            CaricaDatiScheda = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' bPar1 is the result flag the caller reads after the form closes; False means the
            ' signing was cancelled.
            oPar.bPar1 = False

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------
    Public Overridable Sub cmdFirma_Click(sender As Object, e As EventArgs) Handles cmdFirma.Click
        Try
            ' A failed login leaves the form open and bPar1 unchanged, so the user can retry with
            ' another PIN.
            If Not LoginDispositivoFirma() Then
                Exit Sub
            End If

            oPar.bPar1 = True

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Function LoginDispositivoFirma() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The PIN is passed exactly as typed, with no local check for an empty value.
            If Not oCleCofa.LoginFirmaDigitale(Me.edPin.Text) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' After an exception the function returns its default False, so cmdFirma_Click keeps
            ' the form open.
            CLN__STD.GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
