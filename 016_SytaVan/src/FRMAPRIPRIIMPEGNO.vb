' Modal dialog that gathers the header data for a new document: customer, billing customer,
' destination, bolla/fattura type, commessa, cost centre, date and numbering series. The caller
' first runs Init with a CLE__CLDP and then InitEntity, because the handlers read oCleCnso.
' ActivatedFirst pre-fills the fields from that parameter object and from the last saved series.
' Each field's Validated handler checks the code against its table and reverts to the previous
' value if the check fails. The save button packs the values into a one-row DataTable in
' oPar.ctlPar1, sets oPar.bPar1 to True and closes the form.
Imports System.ComponentModel
Imports DevExpress.XtraBars

Public Class FRMAPRIPRIIMPEGNO
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Two-way channel with the caller. On input, dPar1 is the customer, dPar2 the billing customer
    ''' and strPar1 the date. On output, bPar1 reports whether the user saved and ctlPar1 holds the
    ''' result table.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Entity that supplies parameters, numbering checks and the customer's bolla/fattura type. It
    ''' is only assigned by InitEntity, so that call must happen before the form is first activated.
    ''' </summary>
    Public oCleCnso As CLEQQCNSO
    Public dttDitta As New Data.DataTable

    ''' <summary>
    ''' Returns True only if every step completes. When an exception is passed to GestErr, the
    ''' function keeps the default False. An empty Ditta falls back to the application's current
    ''' company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()

            ' Runs after InitializeComponent so the designer size becomes the smallest size the
            ' user can shrink the form to.
            Me.MinimumSize = Me.Size

            oPar = Param

            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Besides storing the entity, subscribes to its RemoteEvent so that the entity's notifications
    ''' reach GestisciEventiEntity below.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleCnso As CLEQQCNSO)
        Me.oCleCnso = oCleCnso
        AddHandler oCleCnso.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Handles only the file-opening event itself, passing the message text as the file to show.
    ''' Every other event type goes to the base form's handler.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)

                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fields are configured first, so that the tab-order correction and GctlSetRoules act on fully
    ''' set-up controls.
    ''' </summary>
    Public Overridable Sub FRMAPRIPRIIMPEGNO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitControls()
            NTSCorreggiTabIndex(Me)
            Me.GctlSetRoules()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The branch is chosen by the focused field. The two customer fields open the customer zoom,
    ''' the series field opens the series zoom, and any other field uses the standard zoom. If no
    ''' zoomable control is found, nothing happens.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oControl As Object
        Dim oPars As New CLE__CLDP
        Dim dtInizio As Date

        Try
            oControl = NTSFindControlForZoom()
            If oControl Is Nothing Then Exit Sub

            If edCodiceCliente.Focused = True Then
                NTSZOOM.strIn = edCodiceCliente.Text

                oPars.bVisGriglia = True
                oPars.bTipoProposto = True

                NTSZOOM.ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oPars)

                ' Only a changed selection is written back through NTSTextDB, so cancelling the
                ' zoom leaves the field untouched.
                If NTSZOOM.strIn <> edCodiceCliente.Text Then

                    edCodiceCliente.NTSTextDB = NTSZOOM.strIn
                End If


            ElseIf edCodiceClienteFatturazione.Focused = True Then
                NTSZOOM.strIn = edCodiceClienteFatturazione.Text

                oPars.bVisGriglia = True
                oPars.bTipoProposto = True

                NTSZOOM.ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oPars)

                If NTSZOOM.strIn <> edCodiceClienteFatturazione.Text Then

                    edCodiceClienteFatturazione.NTSTextDB = NTSZOOM.strIn
                End If


            ElseIf edSerieDoc.Focused = True Then

                ' Series are looked up per year, so a date is required first. The date text
                ' must convert to a valid date.
                dtInizio = NTSCDate(edet_datdoc.Text)
                If Not IsDate(edet_datdoc.Text) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima la data"))
                    Exit Sub
                End If

                ' The series zoom takes its input from oPars. strIn is cleared, and the selection
                ' comes back in oPars.strOut rather than in NTSZOOM.strIn.
                Call SetFastZoom(edSerieDoc.Text, oPars)

                ' The type code "R" and the document year are passed here. The save button checks
                ' numbering with the same "R" code and year, so the two stay consistent.
                oPars.strDescr = NTSCStr("R")
                oPars.lContoCF = NTSCDate(edet_datdoc.Text).Year

                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, oPars)

                If oPars.strOut <> "" Then
                    edSerieDoc.NTSTextDB = oPars.strOut
                End If

            Else

                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each field's caption and lookup type. If this fails, the cursor is reset before the
    ''' error is reported, so the form is not left with a busy cursor.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dtb As New DataTable


        Try
            edCodiceCliente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022940338150, "Conto"), NTSTextBoxTypeTabe.CODICE)
            edCodiceClienteFatturazione.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022940338150, "Conto Fatturazione"), NTSTextBoxTypeTabe.CODICE)
            edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472887078727, "Serie documento"), SerieMaxLen, True)
            edSerieDoc.NTSForzaVisZoom = True
            edet_datdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129048472952392899, "Data documento"), False)

            edEt_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), NTSTextBoxTypeTabe.INDDEST)
            ' Ties destination lookups to the customer field, so that destinations are offered for
            ' the customer currently entered.
            edEt_coddest.CliePerDestdiv = edCodiceCliente

            edEt_tipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023236129812, "Tipo bolla/fattura"), NTSTextBoxTypeTabe.TABTPBF)
            edEt_commeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232069314, "Commessa"), NTSTextBoxTypeTabe.COMMESS)
            edEt_codcena.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023232537833, "Centro di CA"), NTSTextBoxTypeTabe.TABCENA)


        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            CLN__STD.GestErr(ex, Me, "")
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' A zero or empty code skips the check and clears the description label. A code not found in
    ''' tabtpbf restores the previous value and leaves the label as it was.
    ''' </summary>
    Public Overridable Sub edEt_tipobf_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_tipobf.Validated
        Dim sDescr As String
        Dim dtbValCod As DataTable


        Try

            sDescr = ""

            If NTSCInt(edEt_tipobf.Text) <> 0 Then
                If oMenu.ValCodiceDb(edEt_tipobf.Text, DittaCorrente, "tabtpbf", "N", sDescr, dtbValCod) = False Then
                    edEt_tipobf.Text = edEt_tipobf.OldEditValue.ToString
                    Exit Sub
                End If
            End If

            lbXx_tipobf.Text = sDescr


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only records whose an_tipo is "C"; any other record type makes the field revert.
    ''' After a valid non-zero customer, the bolla/fattura type is recomputed from scratch. For
    ''' example, customer 1234 with an_codtpbf 5 gets type 5 when the per-customer parameter is "S".
    ''' If that yields 0, a positive value from the default parameter is used instead, so a default
    ''' of 3 gives type 3.
    ''' </summary>
    Public Overridable Sub edCodiceCliente_Validated(sender As Object, e As EventArgs) Handles edCodiceCliente.ValidatedAndChanged

        Dim sDescr As String = ""
        Dim dtbValCod As New DataTable
        Dim dttValCod As New DataTable
        Dim sActiveDynamic = ""
        Dim sDefaultValue = ""
        Dim sOraDefault As String = ""

        Try
            If NTSCInt(edCodiceCliente.Text) <> 0 Then
                If oMenu.ValCodiceDb(edCodiceCliente.Text, DittaCorrente, "ANAGRA", "N", sDescr, dttValCod) = False Then
                    edCodiceCliente.Text = edCodiceCliente.OldEditValue.ToString
                    Exit Sub
                Else
                    If dttValCod.Rows.Count > 0 Then
                        If dttValCod.Rows(0)("an_tipo").ToString.ToUpper <> "C" Then
                            edCodiceCliente.Text = edCodiceCliente.OldEditValue.ToString
                            Exit Sub
                        End If
                    End If
                End If
            End If

            lbCliente.Text = sDescr

            If NTSCInt(edCodiceCliente.Text) <> 0 Then

                ' The type is reset first, so a value left over from a previous customer cannot
                ' survive when neither parameter supplies one.
                edEt_tipobf.Text = "0"

                If oCleCnso.GetParamFE(DittaCorrente, 0, oCleCnso.PARAMETRO_GESTIONE_TIPO_BF_ANAGRA, sActiveDynamic, sDefaultValue, sOraDefault) AndAlso sActiveDynamic.Trim.ToUpper = "S" Then
                    dtbValCod = oCleCnso.GetTipoBF_fromcliente(NTSCInt(edCodiceCliente.Text))
                    If dtbValCod.Rows.Count > 0 Then
                        edEt_tipobf.Text = dtbValCod.Rows(0)("an_codtpbf").ToString
                    End If
                End If
                ' In this branch the default type is read from sActiveDynamic, not from
                ' sDefaultValue.
                If NTSCInt(edEt_tipobf.Text) = 0 AndAlso oCleCnso.GetParamFE(DittaCorrente, 0, oCleCnso.PARAMETRO_GESTIONE_TIPO_BF_DEAFULT, sActiveDynamic, sDefaultValue, sOraDefault) AndAlso NTSCInt(sActiveDynamic) > 0 Then
                    edEt_tipobf.Text = sActiveDynamic
                End If

            End If


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rule as the main customer field, accepting only "C" records, but it does not
    ''' touch the bolla/fattura type.
    ''' </summary>
    Public Overridable Sub edCodiceClienteFatturazione_Validated(sender As Object, e As EventArgs) Handles edCodiceClienteFatturazione.ValidatedAndChanged

        Dim sDescr As String = ""
        Dim dtbValCod As New DataTable

        Try
            If NTSCInt(edCodiceClienteFatturazione.Text) <> 0 Then
                If oMenu.ValCodiceDb(edCodiceClienteFatturazione.Text, DittaCorrente, "ANAGRA", "N", sDescr, dtbValCod) = False Then
                    edCodiceClienteFatturazione.Text = edCodiceClienteFatturazione.OldEditValue.ToString
                    Exit Sub
                Else
                    If dtbValCod.Rows.Count > 0 Then
                        If dtbValCod.Rows(0)("an_tipo").ToString.ToUpper <> "C" Then
                            edCodiceClienteFatturazione.Text = edCodiceClienteFatturazione.OldEditValue.ToString
                            Exit Sub
                        End If
                    End If
                End If
            End If

            lbCodiceClienteFatturazione.Text = sDescr

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edEt_coddest_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_coddest.ValidatedAndChanged

        Dim sDescr As String = ""
        Dim dtbValCod As New DataTable

        lbXx_coddest.Text = "0"

        Try
            If NTSCInt(edEt_coddest.Text) <> 0 Then
                ' The destination is validated against the customer code currently in
                ' edCodiceCliente. It is accepted only when ValCodiceDb succeeds and at least one
                ' row comes back. Otherwise the field reverts.
                If oMenu.ValCodiceDb(edEt_coddest.Text, DittaCorrente, "DESTDIV", "N", sDescr, dtbValCod, NTSCStr(edCodiceCliente.Text)) And dtbValCod.Rows.Count > 0 Then
                    lbXx_coddest.Text = sDescr
                Else
                    edEt_coddest.Text = edEt_coddest.OldEditValue.ToString
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edEt_commeca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_commeca.ValidatedAndChanged
        Dim sDescr As String = ""
        Dim dtbValCod As DataTable

        ' The label is cleared before validation, so it stays blank when the code is rejected.
        lbXx_commeca.Text = ""

        Try
            If NTSCInt(edEt_commeca.Text) <> 0 Then
                If oMenu.ValCodiceDb(edEt_commeca.Text, DittaCorrente, "COMMESS", "N", sDescr, dtbValCod) = False Then
                    edEt_commeca.Text = edEt_commeca.OldEditValue.ToString
                    Exit Sub
                End If
            End If

            lbXx_commeca.Text = sDescr


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edEt_codcena_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codcena.ValidatedAndChanged
        Dim sDescr As String
        Dim dtbValCod As DataTable

        Try
            sDescr = "0"

            If NTSCInt(edEt_codcena.Text) <> 0 Then
                If oMenu.ValCodiceDb(edEt_codcena.Text, DittaCorrente, "TABCENA", "N", sDescr, dtbValCod) = False Then
                    edEt_codcena.Text = edEt_codcena.OldEditValue.ToString
                    Exit Sub
                End If
            End If

            lbXx_codcena.Text = sDescr

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs once, on first activation. Customer codes that are zero or negative are shown as "0".
    ''' The date comes from oPar.strPar1 unless the date parameter is "S", in which case today's
    ''' date is used. If the parameter cannot be read, the date field is left unchanged.
    ''' </summary>
    Public Overridable Sub FRMAPRIPRIIMPEGNO_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim sActiveDynamic As String = ""
        Dim sDefaultValue As String = ""
        Dim sOraDefault As String = ""


        Try

            lbCliente.Text = ""
            lbCodiceClienteFatturazione.Text = ""

            If NTSCInt(oPar.dPar1) > 0 Then
                edCodiceCliente.Text = NTSCInt(oPar.dPar1).ToString
            Else
                edCodiceCliente.Text = "0"
            End If
            GctlSetVisEnab(edCodiceCliente, True)

            If NTSCInt(oPar.dPar2) > 0 Then
                edCodiceClienteFatturazione.Text = NTSCInt(oPar.dPar2).ToString
            Else
                edCodiceClienteFatturazione.Text = "0"
            End If
            GctlSetVisEnab(edCodiceClienteFatturazione, True)



            If oCleCnso.GetParamFE(DittaCorrente, 0, oCleCnso.PARAMETRO_GESTIONE_DATAIMPEGNO, sActiveDynamic, sDefaultValue, sOraDefault) Then

                If sActiveDynamic <> "S" Then
                    edet_datdoc.Text = NTSCStr(NTSCDate(oPar.strPar1))
                Else
                    edet_datdoc.Text = NTSCStr(NTSCDate(Today))
                End If
            End If

            ' Restores the series saved by the Closing handler under the same section and key,
            ' scoped to the current company.
            edSerieDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNOQQCNSO", "Recent", ".", "LastSerieDocIC", "", " ", "")


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try


    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' False tells the caller that the dialog was left without saving, so it must ignore
            ' ctlPar1.
            oPar.bPar1 = False
            Me.Close()


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try


    End Sub

    ''' <summary>
    ''' Runs on every close, whether saved or cancelled, so the last series typed is what
    ''' ActivatedFirst restores next time.
    ''' </summary>
    Private Sub FRMAPRIPRIIMPEGNO_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        oMenu.SaveSettingBus("BNOQQCNSO", "Recent", ".", "LastSerieDocIC", edSerieDoc.Text, " ", True, True, False)
    End Sub


    ''' <summary>
    ''' The code is first validated in tabnuma as typed. It is then upper-cased and passed through
    ''' TestSerieMaxLen. Each result is written back only when it differs from the current text.
    ''' </summary>
    Public Overridable Sub edSerieDoc_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edSerieDoc.ValidatedAndChanged
        Dim sDescr As String = ""
        Dim Tabella As String = ""

        Try

            Dim dttSerie As DataTable

            If oMenu.ValCodiceDb(edSerieDoc.Text, DittaCorrente, "tabnuma", "N", Tabella, dttSerie) = False Then
                edSerieDoc.Text = edSerieDoc.OldEditValue.ToString
                Exit Sub
            End If
            If edSerieDoc.Text <> edSerieDoc.Text.ToUpper Then
                edSerieDoc.Text = edSerieDoc.Text.ToUpper
            End If
            sDescr = TestSerieMaxLen(edSerieDoc.Text, True)
            If sDescr <> edSerieDoc.Text Then
                edSerieDoc.Text = sDescr
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks, in order, for a non-zero customer, a non-zero bolla/fattura type and active
    ''' numbering for the series and year. The first failure shows a message and keeps the dialog
    ''' open.
    ''' </summary>
    Private Sub tlbSalvaRiga_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbSalvaRiga.ItemClick
        Try

            If NTSCInt(edCodiceCliente.Text) = 0 Then

                oApp.MsgBoxInfo("Inserire un codice cliente")
                Exit Sub
            End If

            If NTSCInt(edEt_tipobf.Text) = 0 Then

                oApp.MsgBoxInfo("Inserire un tipo bolla fattura")
                Exit Sub
            End If

            If oCleCnso.LeggiNumeri("R", edSerieDoc.Text, NTSCInt(edet_datdoc.TextData.Year)) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115000000, "Prima di creare un nuovo ordine è necessario attivare la numerazione del documento"))

                Exit Sub
            End If

            ' Builds exactly one row, with empty numeric fields stored as 0. The delivery-date
            ' column is always DBNull here.
            Dim dttIc As New Data.DataTable("InfoIC")
            With dttIc
                .Columns.Add("codice_cliente", GetType(Integer))
                .Columns.Add("codice_cliente_fatturazione", GetType(Integer))
                .Columns.Add("coddest", GetType(Integer))
                .Columns.Add("tipobf", GetType(Integer))
                .Columns.Add("commeca", GetType(Integer))
                .Columns.Add("datdoc", GetType(DateTime))
                .Columns.Add("serie_doc", GetType(String))
                .Columns.Add("codcena", GetType(Integer))
                .Columns.Add("xxDataConsegnaNSO", GetType(DateTime))
                .Rows.Add(NTSCInt(edCodiceCliente.Text), NTSCInt(edCodiceClienteFatturazione.Text), NTSCInt(edEt_coddest.Text), NTSCInt(edEt_tipobf.Text), NTSCInt(edEt_commeca.Text), edet_datdoc.TextData, edSerieDoc.Text, NTSCInt(edEt_codcena.Text), System.DBNull.Value)
            End With
            ' Both output values are set before Close, so they are already in place when the
            ' caller regains control.
            oPar.bPar1 = True
            oPar.ctlPar1 = dttIc

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try


    End Sub

End Class
