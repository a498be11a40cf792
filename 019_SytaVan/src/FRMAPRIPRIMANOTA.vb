' Dialog that collects the settings for a new accounting registration: the causal code, the
' registration date, the VAT competence date and the competence year, chosen as current, previous
' or another explicit year. A caller runs Init and then InitEntity before showing the form. Load
' configures the controls, and the first activation reads the company row into dttDitta and
' prefills the fields from the shared CLE__CLDP object. Validation handlers keep the year choice,
' the VAT date and the description labels in step as the user edits. Confirm writes the choices
' back into that same object with bPar1 True and closes, while Exit sets bPar1 False.
Partial Public Class FRMAPRIPRIMANOTA
    Inherits SytaVan.FRM__CHIL
    '------------------------------------------- VARIABILI MODULO -------------------------------------------
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Parameter object shared with the caller, so it is both the input and the result of the
    ''' dialog: it is read on first activation for the initial values and written back on confirm or
    ''' exit.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Entity used for company data, year type lookup and year validation. It is set by InitEntity,
    ''' which has to run before the first activation because that handler uses it without a null
    ''' check.
    ''' </summary>
    Public oCleFaep As CLEQQFAEP
    ''' <summary>
    ''' Company row loaded by LeggiDatiDitta; its tb_escomp and tb_escompp columns supply the year
    ''' for the current and previous choices.
    ''' </summary>
    Public dttDitta As New DataTable

#Region "Init form - override flags"

    ''' <summary>
    ''' Binds the shared menu and application, picks the company (the Ditta argument when not empty,
    ''' else the application's), builds the designer controls and stores the parameters. Returns
    ''' True only when all of this succeeds; otherwise the error is reported and the result stays
    ''' False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU,
                         ByRef Param As CLE__CLDP,
                         Optional ByVal Ditta As String = "",
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            'inizializzo l'ogg. menu generale (globale) e l'oggetto appl (globale)
            oMenu = Menu
            oApp = oMenu.App
            'carica la ditta nella variabile di comodo
            If Ditta <> "" Then
                MyBase.DittaCorrente = Ditta
            Else
                MyBase.DittaCorrente = oApp.Ditta
            End If

            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' The designer size becomes the minimum, so the window can grow but not shrink below
            ' its layout.
            Me.MinimumSize = Me.Size
            oPar = Param

            Init = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Exit Function
    End Function


    ''' <summary>
    ''' Besides storing the entity, subscribes the form to its remote events so they reach
    ''' GestisciEventiEntity.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)
        Me.oCleFaep = oCleFaep
        AddHandler oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dttTab As New DataTable

        Try
            'Causale
            edCausaleRegistrazione.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022940338150, "Codice causale contabile"), 86)
            edDataRegistrazione.NTSSetParam(oMenu, "Data registrazione", False)

            ' Year choice list: the code C, P or A is the value and Corrente, Precedente or Altro
            ' is the displayed text. The handlers and confirm compare against these codes.
            Dim dttMese As New DataTable
            dttMese.Columns.Add("cod", GetType(String))
            dttMese.Columns.Add("val", GetType(String))
            dttMese.Rows.Add("C", "Corrente")
            dttMese.Rows.Add("P", "Precedente")
            dttMese.Rows.Add("A", "Altro")
            dttMese.AcceptChanges()

            cbEscomp.DataSource = dttMese
            cbEscomp.DisplayMember = "val"
            cbEscomp.ValueMember = "cod"

            edEsaltro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022939088766, "Esercizio di competenza"), 170)
            cbEscomp.NTSSetParam(oApp.Tr(Me, 128230022939244939, "Esercizio registrazione"))

            edDataCompIva.NTSSetParam(oMenu, "Data competenza IVA", False)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region "Gestione Eventi dell'entity"

    ''' <summary>
    ''' The entity event asking to open a file passes its message to IS_ShowFileOnSbc; any other
    ''' event goes to the base form.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
            Case "hhntsp_apri_file_sbc"
                Me.IS_ShowFileOnSbc(e.Message)
            Case Else
                MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region "Gestione Eventi"

    Public Overridable Sub FRMDATERANGE_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.InitControls()
            Me.NTSCorreggiTabIndex(Me)
            Me.GctlSetRoules()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prefill order matters: company data comes first because the year handler reads dttDitta,
    ''' then the date, because the year type is derived from it when no year is passed.
    ''' </summary>
    Public Overridable Sub FRMAPRIPRIMANOTA_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Try
            Me.LeggiDatiDitta()
            lbCausale.Text = ""
            lbEscomp.Text = ""

            'assegno la data
            If IsDate(oPar.ctlPar1) Then
                ' A date passed in ctlPar1 is used; otherwise today.
                edDataRegistrazione.Text = NTSCDate(oPar.ctlPar1).ToShortDateString
            Else
                edDataRegistrazione.Text = System.DateTime.Today.ToShortDateString
            End If

            'assegno la causale
            If NTSCInt(oPar.dPar1) > 0 Then
                ' A positive causal from the caller, e.g. 5, is shown and locked; zero or less
                ' leaves "0" in an editable field.
                edCausaleRegistrazione.Text = NTSCInt(oPar.dPar1).ToString
                edCausaleRegistrazione.Enabled = False
            Else
                edCausaleRegistrazione.Text = "0"
                GctlSetVisEnab(edCausaleRegistrazione, True)
            End If

            'data competenza iva
            If IsDate(oPar.ctlPar2) Then
                edDataCompIva.Text = NTSCDate(oPar.ctlPar2).ToShortDateString
            Else
                ' Without a VAT date from the caller, it defaults to the registration date just
                ' set.
                edDataCompIva.Text = edDataRegistrazione.Text
            End If

            'esercizio
            Dim annoRif As Integer = 0
            Dim esTemp As String = ""

            annoRif = CLN__STD.NTSCInt(oPar.dPar2)

            ' With a year in dPar2, e.g. 2021, the entity maps it to C, P or A; otherwise the type
            ' is derived from the registration date.
            If annoRif > 0 Then
                esTemp = oCleFaep.TipoEsercizioByAnno(Me.DittaCorrente, annoRif)
                cbEscomp.SelectedValue = esTemp
                ' Called directly so the year field and label are refreshed at once, not only when
                ' the selection actually changes.
                cbEscomp_SelectedIndexChanged(Me, Nothing)
                If esTemp = "A" Then
                    ' Must come after the handler call above, which for A fills the field with the
                    ' company's tb_escomp. Here that value is replaced by the passed year, and its
                    ' description is looked up in TABESCO.
                    edEsaltro.Text = NTSCStr(annoRif)
                    Dim DescEsRif As String = ""
                    oMenu.ValCodiceDb(edEsaltro.Text, DittaCorrente, "TABESCO", "N", DescEsRif, Nothing, "", "", "")
                    lbEscomp.Text = DescEsRif
                End If
            Else
                cbEscomp.SelectedValue = oCleFaep.TipoEsercizio(Me.DittaCorrente, edDataRegistrazione.Text)
                cbEscomp_SelectedIndexChanged(Me, Nothing)
            End If
            cmdConferma.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region "Funzioni varie"

    ''' <summary>
    ''' Cancel: bPar1 False tells the caller nothing was confirmed, and the other parameters are
    ''' left as received.
    ''' </summary>
    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        Try
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            ' A zero causal blocks confirmation with a message and keeps the form open.
            If NTSCInt(edCausaleRegistrazione.Text) <> 0 Then
                oPar.bPar1 = True
                oPar.dPar1 = NTSCInt(edCausaleRegistrazione.Text)
                oPar.ctlPar1 = edDataRegistrazione.TextData
                oPar.ctlPar2 = edDataCompIva.TextData
                ' strPar1 gets the year code, and strPar2 carries the explicit year only for A,
                ' staying empty for C and P. The input year comes from dPar2, but the output year
                ' goes to strPar2.
                oPar.strPar1 = cbEscomp.SelectedValue
                oPar.strPar2 = ""
                If cbEscomp.SelectedValue = "A" Then
                    oPar.strPar2 = edEsaltro.Text.Trim
                End If
                Me.Close()
            Else
                oApp.MsgBoxInfo("Inserire un codice valido nella causale registrazione")
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub LeggiDatiDitta()
        Try
            ' A failed read closes the dialog without setting bPar1.
            If oCleFaep.LeggiDatiDitta(DittaCorrente, dttDitta) = False Then
                Me.Close()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the year field and label with the year code. For A the field is shown and reset to the
    ''' company's tb_escomp, and its description is loaded when non-zero. For C and P the field is
    ''' hidden and set to "0", and the label shows the description of tb_escomp for C or tb_escompp
    ''' otherwise. With no company row that label is cleared.
    ''' </summary>
    Public Overridable Sub cbEscomp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEscomp.SelectedIndexChanged
        Dim DescEs As String = ""

        Try
            If cbEscomp.SelectedValue.ToString = "A" Then
                Me.GctlSetVisible(edEsaltro)
                If dttDitta.Rows.Count > 0 Then
                    edEsaltro.Text = dttDitta.Rows(0)("tb_escomp").ToString
                End If
                If CLN__STD.NTSCInt(edEsaltro.Text) <> 0 Then
                    oMenu.ValCodiceDb(edEsaltro.Text, DittaCorrente, "TABESCO", "N", DescEs, Nothing, "", "", "")
                End If
            Else
                edEsaltro.Visible = False
                edEsaltro.Text = "0"
                If dttDitta.Rows.Count > 0 Then
                    If cbEscomp.SelectedValue.ToString = "C" Then
                        oMenu.ValCodiceDb(dttDitta.Rows(0)("tb_escomp").ToString, DittaCorrente, "TABESCO", "N", DescEs, Nothing, "", "", "")
                    Else
                        oMenu.ValCodiceDb(dttDitta.Rows(0)("tb_escompp").ToString, DittaCorrente, "TABESCO", "N", DescEs, Nothing, "", "", "")
                    End If
                End If
            End If
            lbEscomp.Text = DescEs
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edEsaltro_Validated(sender As Object, e As EventArgs) Handles edEsaltro.Validated
        Dim DescEs As String = ""

        Try
            If oCleFaep Is Nothing Then Exit Sub
            If Me.edEsaltro.Visible = False Then Exit Sub
            ' When the year is rejected, the field is restored to its previous value if non-zero,
            ' else to the company's tb_escomp, and the label keeps its old description.
            If oCleFaep.ValidaEsComp(NTSCInt(edEsaltro.Text), DescEs) = False Then
                If NTSCInt(CLN__STD.NTSCStr(edEsaltro.OldEditValue)) <> 0 Then
                    edEsaltro.Text = CLN__STD.NTSCStr(edEsaltro.OldEditValue)
                Else
                    edEsaltro.Text = CLN__STD.NTSCStr(dttDitta.Rows(0)("tb_escomp"))
                End If
                Exit Sub
            Else
                lbEscomp.Text = DescEs
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edDataRegistrazione_Validated(sender As Object, e As EventArgs) Handles edDataRegistrazione.Validated
        Try
            If oCleFaep Is Nothing Then Exit Sub
            ' Changing the registration date re-derives the year type, which resets the year field
            ' as the selection handler does.
            cbEscomp.SelectedValue = oCleFaep.TipoEsercizio(DittaCorrente, edDataRegistrazione.Text)
            cbEscomp_SelectedIndexChanged(Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edCausaleRegistrazione_Validated(sender As Object, e As EventArgs) Handles edCausaleRegistrazione.Validated
        Dim DescCau As String = ""

        Try
            ' A zero causal skips the lookup and clears the label; otherwise the label shows the
            ' TABCAUC description.
            If NTSCInt(edCausaleRegistrazione.Text) <> 0 Then
                oMenu.ValCodiceDb(edCausaleRegistrazione.Text, DittaCorrente, "TABCAUC", "N", DescCau, Nothing, "", "", "")
            End If
            lbCausale.Text = DescCau
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs before the Validated handler. When the date differs from the previous value, it asks
    ''' (default Yes) whether to copy the date into the VAT competence date, and No leaves the VAT
    ''' date as it was. An unchanged date asks nothing.
    ''' </summary>
    Private Sub edDataRegistrazione_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles edDataRegistrazione.Validating
        Try
            If NTSCDate(edDataRegistrazione.EditValue) <> NTSCDate(edDataRegistrazione.OldEditValue) Then
                If oApp.MsgBoxInfoYesNo_DefYes("Utilizzare la data " & NTSCDate(edDataRegistrazione.EditValue).ToShortDateString & "  anche come data di competenza iva?") = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                edDataCompIva.Text = NTSCStr(edDataRegistrazione.EditValue)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region


End Class
