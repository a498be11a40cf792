' Holds the toolbar actions and filter-panel behaviour of the passive electronic invoice grid
' form. Each bulk action follows the same path: it takes the rows marked "S" through
' GetFilteredRows, hands each one to a method on oCleFaep, calls AcceptChanges on the row,
' collects any per-row message, and reports at the end. The workflow and supplier actions first
' set xx_sel to "N" on rows that must not be processed, so the second GetFilteredRows("S") call
' leaves them out. Single-row actions read the current grid row and exit early when there is none.
' The filter checkboxes enable their input when checked and clear or reset it when unchecked.
Imports SytaVan.CLN__STD
Imports SytaVan.FatturaElettronica.Passiva
Imports SytaVan.FatturaElettronica

Partial Public Class FRMQQFAEP
    Inherits SytaVan.FRM__CHIL

    Public dcFaep As New BindingSource
    Public codCausaleContab As Int32 = 0
    Public bEscludiDocumentiCollegati As Boolean = False
    Private bIsSetByZoom As Boolean = False

    Public WithEvents grFatt As SytaVan.NTSGrid

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are disposed only on an explicit Dispose; the base class is called in
        ' both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub tlbViewPec_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewPec.ItemClick
        Try
            ' Nothing is shown without a current row. The Finally block restores the cursor even
            ' on this early exit.
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The PEC message is located by the current company together with the invoice name and
            ' SDI id of the selected row.
            oCleFaep.ocleBusf.FattElettrPassivePec_VisualizzazioneDaToolbar(oCleFaep.strDittaCorrente, NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ckStatoContabile_CheckedChanged(sender As Object, e As EventArgs) Handles ckStatoContabile.CheckedChanged
        If ckStatoContabile.Checked = True Then
            cmbStatoContabile.Enabled = True
        Else
            cmbStatoContabile.Enabled = False
            cmbStatoContabile.SelectedIndex = 0
        End If
    End Sub

    Private Sub ckOperatoreAssegnato_CheckedChanged(sender As Object, e As EventArgs) Handles ckOperatoreAssegnato.CheckedChanged
        If ckOperatoreAssegnato.Checked = True Then
            cmbOperatore.Enabled = True
        Else
            cmbOperatore.Enabled = False
            cmbOperatore.SelectedIndex = 0
        End If
    End Sub

    Private Sub ckModelloContabile_CheckedChanged(sender As Object, e As EventArgs) Handles ckModelloContabile.CheckedChanged
        If ckModelloContabile.Checked = True Then
            ed_ModelloContabileDef.Enabled = True
        Else
            ed_ModelloContabileDef.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The "use receipt date" option depends on this checkbox. Unchecking it also clears the date,
    ''' unchecks the dependent option and disables it, so that option cannot stay active on its own.
    ''' </summary>
    Private Sub ckDataReg_CheckedChanged(sender As Object, e As EventArgs) Handles ckDataReg.CheckedChanged
        If ckDataReg.Checked = True Then
            ed_DataRegistrazioneDef.Enabled = True
            ckUsaDataRicezione.Enabled = True
        Else
            ed_DataRegistrazioneDef.Text = ""
            ed_DataRegistrazioneDef.Enabled = False
            ckUsaDataRicezione.Checked = False
            ckUsaDataRicezione.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking clears both the year and its description label, so no leftover year text remains
    ''' behind the disabled controls.
    ''' </summary>
    Private Sub ckEscomp_CheckedChanged(sender As Object, e As EventArgs) Handles ckEscomp.CheckedChanged
        If ckEscomp.Checked = True Then
            edEscomp.Enabled = True
            lbEscompDesc.Enabled = True
        Else
            edEscomp.Text = ""
            edEscomp.Enabled = False
            lbEscompDesc.Text = ""
            lbEscompDesc.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The description is refreshed both on Validated and on every TextChanged, so the label
    ''' follows the text as the user types.
    ''' </summary>
    Public Overridable Sub edEscomp_Validated(sender As Object, e As EventArgs) Handles edEscomp.Validated
        Try
            edEscomp_Validazione()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edEscomp_TextChanged(sender As Object, e As EventArgs) Handles edEscomp.TextChanged
        Try
            edEscomp_Validazione()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the year typed in edEscomp in the TABESCO table and writes the result to
    ''' lbEscompDesc.
    ''' </summary>
    Public Overridable Sub edEscomp_Validazione()
        Dim t As New DataTable
        Dim strSql As String = ""
        Dim intEscomp As Int32 = 0

        Try
            intEscomp = NTSCInt(edEscomp.Text)
            ' Only four-digit years from 1900 to 2099 are looked up. While the user is still
            ' typing, for example "20", the value is below 1900, so the label is cleared instead
            ' of showing "Inesistente".
            If intEscomp >= 1900 And intEscomp <= 2099 Then
                ' On success ValCodiceDb returns the description through strSql, and that value
                ' becomes the label text.
                If oMenu.ValCodiceDb(intEscomp.ToString, Me.DittaCorrente, "TABESCO", "N", strSql, t) Then
                    lbEscompDesc.Text = strSql
                Else
                    lbEscompDesc.Text = "Inesistente"
                End If
            Else
                lbEscompDesc.Text = ""
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Private Sub ckDataCompIva_CheckedChanged(sender As Object, e As EventArgs) Handles ckDataCompIva.CheckedChanged
        If ckDataCompIva.Checked = True Then
            ed_DataCompIvaDef.Enabled = True
        Else
            ed_DataCompIvaDef.Text = ""
            ed_DataCompIvaDef.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking every filter box fires each CheckedChanged handler whose state actually changes,
    ''' and those handlers clear and disable the related inputs.
    ''' </summary>
    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        ckStatoContabile.Checked = False
        ckOperatoreAssegnato.Checked = False
        ckModelloContabile.Checked = False
        ckDataReg.Checked = False
        ckEscomp.Checked = False
        ckDataCompIva.Checked = False
    End Sub

    ''' <summary>
    ''' Opens the supplier form for the current row's ie_contoBus account. Nothing happens when
    ''' there is no current row or the account is 0.
    ''' </summary>
    Private Sub ApriCliente()
        Try
            Dim strSetting As String = ""
            Dim ncli As Int32 = 0
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ncli = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contoBus"))
            If ncli = 0 Then Exit Sub
            ' The setting string is "APRI;F;" followed by the account number. For example, account
            ' 123 gives "APRI;F;123".
            strSetting = "APRI;F;" & ncli.ToString
            oMenu.RunChild("SytaVan", "FRM__CLIE", "", Me.DittaCorrente, "", "BN__CLIE", Nothing, strSetting, False, True)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a supplier from the current invoice's tax data. If the row already has an account,
    ''' it opens that account instead.
    ''' </summary>
    Private Sub btnCreaFornitore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCreaFornitore.ItemClick
        Dim codBus As String = ""
        Dim codfisc As String = ""
        Dim paese As String = ""
        Dim pIva As String = ""
        Dim oDr As DataRow

        Dim ncliente As Int32

        Dim ragsoc As String
        Dim nome As String
        Dim cognome As String
        Dim strNomeFattura As String
        Dim strIdSdi As String
        Dim strDitta As String

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contoBus")) > 0 Then
                Call ApriCliente()
                Exit Sub
            End If
            pIva = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_piva")).Trim
            codfisc = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_codfisc")).Trim
            ' A supplier is created only when the VAT number has more than two characters or a tax
            ' code is present. Otherwise the click does nothing.
            If (pIva <> "" And pIva.Length > 2) Or codfisc <> "" Then
                Dim strParam1 As String = ""
                Dim strParam2 As String = ""
                Dim strParam3 As String = ""
                ' The MastroFornitore parameter, read into strParam1, must be a positive number.
                ' It is later passed to CreaClienteFornitore.
                oCleFaep.GetParamFE(oCleFaep.strDittaCorrente, 0, "MastroFornitore", strParam1, strParam2, strParam3)
                If NTSCInt(strParam1) > 0 Then
                    ' The first two characters of the VAT number become the country, and the rest
                    ' becomes the code. For example, "XX123" gives paese "XX" and codBus "123".
                    ' With only a tax code, codBus takes the short or empty VAT value and paese
                    ' stays empty.
                    If (pIva <> "" And pIva.Length > 2) Then
                        paese = pIva.Substring(0, 2)
                        codBus = pIva.Substring(2, pIva.Length - 2)
                    Else
                        codBus = pIva
                    End If

                    Dim strMessaggio As String = ""
                    Dim bEsisteCF As Boolean = False

                    ' When the duplicate check itself fails, its message is shown and creation
                    ' stops.
                    If Not oCleFaep.ocleBusf.ControllaClieForn(pIva, codfisc, ncliente, "F", False, bEsisteCF, strMessaggio) Then
                        Call oApp.MsgBoxErr("Errore nel controllo esistenza fornitore. Err:" & strMessaggio)
                        Exit Sub
                    End If
                    ' When a supplier with the same VAT number or tax code exists, creation goes
                    ' ahead only if the user answers Yes. The default answer is No.
                    If bEsisteCF Then
                        Dim sMsg As String = "Attenzione esiste un fornitore con la stessa p.iva/cod fiscale, conto: '" & ncliente & "'." & Environment.NewLine & "Si vuole creare nuovo fornitore?"
                        If oApp.MsgBoxInfoYesNo_DefNo(sMsg) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ragsoc = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_ragSoc"))
                    nome = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome"))
                    cognome = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_cognome"))
                    strNomeFattura = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura"))
                    strIdSdi = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi"))
                    strDitta = NTSCStr(grvFatt.NTSGetCurrentDataRow()("codditt"))


                    ' A name is required. When the company name is blank, it is built as "cognome
                    ' nome" from the person fields.
                    If ragsoc.Trim = "" And nome.Trim = "" And cognome.Trim = "" Then
                        Call oApp.MsgBoxErr("Ragione sociale non presente, fornitore non creato.")
                        Exit Sub
                    Else
                        If ragsoc.Trim = "" Then
                            ragsoc = cognome & " " & nome
                        End If
                    End If

                    ' The registry details of this specific invoice are read by company, invoice
                    ' name and SDI id, and passed on to the creation call.
                    oDr = oCleFaep.oCldFaep.GetInfoAnagrafica(strDitta, strNomeFattura, strIdSdi)
                    oCleFaep.ocleBusf.CreaClienteFornitore(codBus, codfisc, paese, ncliente, "F", ragsoc, NTSCInt(strParam1), oDr, strMessaggio)
                    ' A positive ncliente after the call means a supplier was created. The new
                    ' account is written back into the grid row, and the supplier form is opened
                    ' on it.
                    If ncliente > 0 Then
                        grvFatt.NTSGetCurrentDataRow()("ie_contoBus") = ncliente
                        ApriCliente()
                    Else
                        If strMessaggio <> "" Then
                            Call oApp.MsgBoxErr(strMessaggio)
                        End If
                    End If
                Else
                    Call oApp.MsgBoxErr("Valorizzare il mastro fornitore nei parametri della fatturazione elettronica")
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Calls FEPassiva_AggiornaProtocolloPassivo for each selected row, shows progress as
    ''' "(n/total) invoice name", and ends with one message that lists the per-row notes one per
    ''' line.
    ''' </summary>
    Private Sub tblRiassegnaProtocollo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tblRiassegnaProtocollo.ItemClick
        Dim StrTesto As String = oApp.Tr(Me, 131922791924189204, "Estrazione Allegati")
        Dim stato As Int32 = 0
        Dim msg As String = ""
        Dim msgDettaglio As String = ""
        Dim a As DataRow()

        Try
            Me.Cursor = Cursors.WaitCursor
            lblStato.Text = StrTesto

            a = GetFilteredRows("S")

            If Not a Is Nothing Then
                For Each dc As DataRow In a
                    msgDettaglio = ""
                    stato += 1
                    lblStato.Text = StrTesto & String.Format(" ({0}/{1}) {2}", stato, a.Length, NTSCStr(dc.Item("ie_nome_fattura")))

                    oCleFaep.FEPassiva_AggiornaProtocolloPassivo(dc, msgDettaglio)
                    ' AcceptChanges marks the row as unchanged, so the grid does not treat it as a
                    ' pending edit.
                    dc.AcceptChanges()
                    If msgDettaglio <> "" Then
                        msg &= msgDettaglio & Environment.NewLine
                    End If
                Next
            End If

            lblStato.Text = String.Format(oApp.Tr(Me, 131922795235427904, "Elaborazione terminata. "))
            oApp.MsgBoxInfo(oApp.Tr(Me, 131922795471864396, "Elaborazione terminata" & Environment.NewLine & msg))

            Me.Cursor = Cursors.Default
            lblStato.Text = ""
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
            lblStato.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Starts a workflow process for each selected invoice that does not already have one, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub tlbAttivaWorkFlow_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAttivaWorkFlow.ItemClick
        Dim StrTesto As String = oApp.Tr(Me, 131922791924189204, "Attivazione work flow")
        Dim stato As Int32 = 0
        Dim msg As String = ""
        Dim msgDettaglio As String = ""
        Dim a As DataRow()
        Dim strParam1 As String = "" 'Attivare Workflow
        Dim strParam2 As String = ""
        Dim strParam3 As String = ""

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The check stops the action only when the parameter was read and is empty or not
            ' positive. If GetParamFE returns False, the action continues.
            If Me.oCleFaep.GetParamFE(Me.DittaCorrente, 0, "WF_ProcessoFEPA", strParam1, strParam2, strParam3) AndAlso (strParam1 = "" Or NTSCInt(strParam1) <= 0) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131922795471864396, "Valorizzare il parametro per associare il processo al workFlow" & Environment.NewLine & msg))
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'Elimino le fatture che hanno un processo associato e che sono state selezionate
            a = GetFilteredRows("S", "ie_idproces>0")
            ' Rows that already have a process are deselected, so the second selection below
            ' leaves them out.
            If a.Length > 0 Then
                oApp.MsgBoxInfo("Sono state selezionate delle fatture con processi attivi. Tali fatture saranno ignorate.")
                For Each dc As DataRow In a
                    dc("xx_sel") = "N"
                Next
            End If

            lblStato.Text = StrTesto

            a = GetFilteredRows("S")
            If Not a Is Nothing Then
                For Each dc As DataRow In a
                    msgDettaglio = ""
                    stato += 1
                    lblStato.Text = StrTesto & String.Format(" ({0}/{1}) {2}", stato, a.Length, NTSCStr(dc.Item("ie_nome_fattura")))

                    oCleFaep.FEPassiva_AttivaWorkflow(NTSCStr(dc.Item("ie_nome_fattura")), NTSCStr(dc.Item("ie_id_sdi")), NTSCStr(dc.Item("ie_Id_DatiGenerali")), Me, NTSCInt(dc.Item("ie_idproces")), msgDettaglio)

                    dc.AcceptChanges()
                    If msgDettaglio <> "" Then
                        msg &= msgDettaglio & Environment.NewLine
                    End If
                Next
                ' The list of processed general-data ids is replaced with a new empty list before
                ' the grid reloads.
                oCleFaep.l_idDatiGenerali = New List(Of Int32)
                Me.Apri(True)
            End If

            lblStato.Text = String.Format(oApp.Tr(Me, 131922795235427904, "Elaborazione terminata. "))
            oApp.MsgBoxInfo(oApp.Tr(Me, 131922795471864396, "Elaborazione terminata" & Environment.NewLine & msg))

            Me.Cursor = Cursors.Default
            lblStato.Text = ""
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the workflow viewer filtered on the current row's process id. Rows without a process
    ''' only get an error message.
    ''' </summary>
    Private Sub tblApriWorkFlow_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tblApriWorkFlow.ItemClick
        Dim oSetting As New CLE__CLDP
        Dim bWorkFlowModale As Boolean

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_idproces")) > 0 Then
                ' Whether the viewer opens modally comes from the VisWorkFlowModale setting, which
                ' defaults to "0", meaning not modal.
                bWorkFlowModale = CBool(oMenu.GetSettingBus("BSWFCONS", "OPZIONI", ".", "VisWorkFlowModale", "0", " ", "0"))
                oSetting.strParam = "EXT;wfiproces.ipr_idproces = " & NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_idproces")).ToString
                oMenu.RunChild("SytaVan", "FRMWFCONS", oApp.Tr(Me, 130873811379811524, "Visualizza workflow"), DittaCorrente, "", "BNWFCONS", oSetting, "", bWorkFlowModale, True)
            Else
                Call oApp.MsgBoxErr("Nessun processo workflow attivo.")
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the current row's supplier account to every selected invoice that has no supplier
    ''' yet. The current row is the source of the account, not a target.
    ''' </summary>
    Private Sub tblAssociaStessofornitore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tblAssociaStessofornitore.ItemClick

        Dim StrTesto As String = oApp.Tr(Me, 131922791924189204, "Associazione fornitore da partiva iva e codice fiscale")

        Dim conto As Int32 = 0
        Dim stato As Int32 = 0
        Dim msg As String = ""
        Dim msgDettaglio As String = ""
        Dim a As DataRow()

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            conto = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contoBus"))
            If conto = 0 Then
                Call oApp.MsgBoxInfo("La riga corrente non ha il fornitore valorizzato.")
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor


            a = GetFilteredRows("S")

            ' At least one row must be selected. The early exit still passes through Finally,
            ' which restores the cursor and clears the label.
            If a.Length = 0 Then
                Call oApp.MsgBoxInfo("Selezionare le fatture  a cui associare il fornitore: " & conto.ToString)
                Exit Sub
            End If

            'Elimino le fatture che hanno un fornitore associato e che sono state selezionate
            a = GetFilteredRows("S", "ie_contoBus>0")
            ' Selected rows that already have an account are deselected and reported, so the third
            ' selection returns only rows with ie_contoBus = 0.
            If a.Length > 0 Then
                oApp.MsgBoxInfo("Sono state selezionate delle fatture con fornitore valorizzato. Tali fatture saranno ignorate.")
                For Each dc As DataRow In a
                    dc("xx_sel") = "N"
                Next
            End If

            lblStato.Text = StrTesto

            a = GetFilteredRows("S", "ie_contoBus=0")
            If a.Length = 0 Then
                Call oApp.MsgBoxInfo("Nessuna fattura selezionata con conto non vaorizzato. ")
                Exit Sub
            End If


            If Not a Is Nothing Then
                For Each dc As DataRow In a
                    msgDettaglio = ""
                    stato += 1
                    lblStato.Text = StrTesto & String.Format(" ({0}/{1}) {2}", stato, a.Length, NTSCStr(dc.Item("ie_nome_fattura")))
                    ' The account is associated using the invoice's identifiers, document date,
                    ' VAT number, tax code and document type. Any note comes back in msgDettaglio.
                    oCleFaep.AssociaFornitore(NTSCStr(dc.Item("ie_nome_fattura")), NTSCStr(dc.Item("ie_id_sdi")), NTSCStr(dc.Item("ie_dataDoc")), NTSCStr(dc.Item("ie_piva")), NTSCStr(dc.Item("ie_codfisc")), conto, NTSCStr(dc.Item("ie_tipodocbus")), msgDettaglio)
                    dc.AcceptChanges()
                    If msgDettaglio <> "" Then
                        msg &= msgDettaglio & Environment.NewLine
                    End If
                Next
                Me.Apri(True)
            End If

            lblStato.Text = String.Format(oApp.Tr(Me, 131922795235427904, "Elaborazione terminata. "))
            Dim strPath As String = ""
            ' A log is written only when at least one row produced a message. The file in AscDir
            ' is overwritten on every run.
            If msg.Trim <> "" Then
                strPath = IO.Path.Combine(oApp.AscDir, "logAssociazioneContoMassiva.txt")
                IO.File.WriteAllText(strPath, msg)
                ' Under IsSbc the file is shown through IS_ShowFileOnSbc. Otherwise Process.Start
                ' opens it with the application associated with .txt files.
                If oCleFaep.IsSbc Then
                    IS_ShowFileOnSbc(strPath)
                Else
                    Process.Start(strPath)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
            lblStato.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Removes the link between the current invoice and its accounting entry, after saving any
    ''' pending edits first.
    ''' </summary>
    Private Sub tlbSganciaPrimaNota_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSganciaPrimaNota.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The last edited control is validated and saved first. If Save fails, nothing is
            ' unlinked.
            ValidaLastControl()
            If Not Save() Then Exit Sub

            ' Only invoices with a non-zero ie_numreg are linked to an entry. For the others the
            ' click has no effect.
            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg")) <> 0 Then
                If oApp.MsgBoxInfoYesNo_DefNo("Si vuole rimuovere l'associazione della fattura " & grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura").ToString & " dalla registrazione n " &
                                           NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg")).ToString & " del " & NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg").ToString) & Environment.NewLine & "Procedere?") = DialogResult.No Then
                    Exit Sub
                Else
                    ' The grid reloads only when unlinking reports success, so a failed unlink
                    ' leaves the current data on screen.
                    If oCleFaep.SganciaFatturaDaPrimaNota(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura").ToString, grvFatt.NTSGetCurrentDataRow()("ie_id_sdi").ToString) Then
                        oApp.MsgBoxInfo("Aggiornamento effettuato")
                        Me.Apri()
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

End Class
