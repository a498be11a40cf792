' Implements the toolbar and button actions of the received electronic invoice grid: printing the
' selected documents through a report, previewing the current document in a web browser control,
' extracting attachments to a folder, bulk-applying default values to selected rows, and launching
' bulk registration in a child form. Most actions start from the rows returned by
' GetFilteredRows("S"), sometimes narrowed by an extra filter expression, and work on the DataRows
' of dsFaep directly. The default-value editors feed each other: the model validator stores the
' model's auto-register flag in ed_ModelloContabileDef.Tag, and the registration date editor fills
' in the fiscal year editor that ApplicaValoriARigheSel later copies into the rows.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDP__STD
Imports System.ComponentModel
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP
Imports System.Reflection.MethodBase
Imports DevExpress.XtraBars
Imports Newtonsoft.Json

Partial Public Class FRMQQFAEP
    Inherits SytaVan.FRM__CHIL

#Region "Stampa"

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            ' Destination 0 is passed straight to ReportPEInit as the output destination for this
            ' button.
            Stampa(0)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim sArrayRep As Object
        Dim sSelFor As String = ""
        Dim nI As Integer = 0
        Dim sLista As String = ""
        Dim drSel() As DataRow = Nothing
        ' Ignore is a sentinel meaning the reprint question has not been asked yet, so the user is
        ' asked at most once and the answer is reused for every later already-printed row.
        Dim resAns As DialogResult = DialogResult.Ignore

        Try
            drSel = GetFilteredRows("S")
            If Not drSel Is Nothing Then
                For Each dr As DataRow In drSel
                    If NTSCStr(dr("ie_docstampato")) = "S" Then
                        'Messaggio che indica fattura già stampate. Chiedo a quali rilanciare la stampa.
                        If resAns = DialogResult.Ignore Then resAns = oApp.MsgBoxInfoYesNoCancel_DefNo(oApp.Tr(Me, 131922844775393335, "Alcuni documenti risultano già stampati, si desidera ristamparli?"))
                        ' No or Cancel both leave the already-printed row out of the list; only
                        ' Yes adds it back.
                        If resAns = DialogResult.Yes Then
                            sLista = sLista & NTSCStr(dr("ie_id_datigenerali")) & ","
                        End If
                    Else
                        'Fattura non stampata, accodo il progressivo per la relativa clausola per la stampa
                        dr("ie_docstampato") = "S"
                        ' The printed flag is set on the DataRow while the list is being built,
                        ' before the report is opened.
                        sLista = sLista & NTSCStr(dr("ie_id_datigenerali")) & ","
                    End If
                Next
            End If
            'Se non ho selezionato alcun documento per la stampa esco
            If sLista = "" Then
                oApp.MsgBoxInfo("Selezionare almeno un documento da stampare")
                Exit Sub
            End If
            ' Drops the trailing comma, e.g. "12,15," becomes "12,15", so the IN list is well
            ' formed.
            sLista = sLista.Substring(0, Len(sLista) - 1)
            ' Crystal Reports selection formula syntax, limiting the report to the collected
            ' document ids, e.g. IN [12,15].
            sSelFor = "{LANBERIA_FE_DatiGenerali.ID_DatiGenerali} IN [" & sLista & "]"

            sArrayRep = oMenu.ReportPEInit(oApp.Ditta, Me, "BSQQFAEP", "Reports1", " ", 0, nDestin, "BSQQFAEP.RPT", False, "Fattura Ricevuta", False)
            If sArrayRep Is Nothing Then Exit Sub

            ' Column index 0 of the returned array is skipped; for each later column, entry 0 is
            ' used as the report job number and entry 2 is resolved together with the filter
            ' formula.
            For nI = 1 To UBound(sArrayRep, 2)
                oMenu.PESetSelectionFormula(NTSCInt(sArrayRep(0, nI)), CrpeResolveFormula(Me, sArrayRep(2, nI), sSelFor))
                oMenu.ReportPEVai(NTSCInt(sArrayRep(0, nI)))
            Next

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

#End Region

#Region "TipoAnteprima"

    Overridable Sub ShowFT()
        Try
            ' Or is not short-circuiting, so both the current row and the combo value are
            ' evaluated; a blank preview type means nothing is rendered.
            If grvFatt.SOLNONEXGetCurrentDataRow Is Nothing Or cmbTipoAnteprima.SelectedValue.Trim() = "" Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Renders the document identified by its file name and SDI id into wbDoc, using the
            ' numeric preview type chosen in the combo.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzaDocumento(NTSCStr(grvFatt.SOLNONEXGetCurrentDataRow.Item("ie_nome_fattura")), NTSCStr(grvFatt.SOLNONEXGetCurrentDataRow.Item("ie_id_sdi")), NTSCInt(cmbTipoAnteprima.SelectedValue), wbDoc)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Restores the cursor also when rendering throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Overridable Sub cmbTipoAnteprima_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipoAnteprima.SelectedIndexChanged
        ' A blank preview type hides the browser; the side panel is hidden only if the browser was
        ' showing.
        If cmbTipoAnteprima.SelectedValue.Trim() = "" Then
            If wbDoc.Visible Then
                pnPanel2.Visible = False
            End If
            wbDoc.Visible = False
        Else
            If Not wbDoc.Visible Then
                wbDoc.Visible = True
                ' The panel gets half the grid width; Convert.ToInt32 rounds a half to even, so a
                ' grid 801 wide gives 400.5 and then 400.
                pnPanel2.Width = Convert.ToInt32(pnGriglia.Width / 2)
                pnPanel2.Visible = True
            End If
            ShowFT()
        End If
    End Sub

#End Region

#Region "Scarico allegati"

    Overridable Sub tlbEstraiAllegatiSelezione_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbEstraiAllegatiSelezione.ItemClick
        Dim sPathEstrazione As String = ""
        Dim sMsgStato AS String = oApp.Tr(Me,131922791924189204,"Estrazione Allegati")
        Dim drSel() As DataRow
        Dim nProgressivoRiga As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            lblStato.Text = sMsgStato
            ' Only rows with at least one attachment take part, so the progress count below
            ' reflects those rows alone.
            drSel = GetFilteredRows("S","ie_numallegati>0")
            If Not drSel Is Nothing Then
                For Each dr As DataRow In drSel
                    ' The folder is asked for only once, on the first qualifying row; the same
                    ' path is reused for the rest.
                    If sPathEstrazione = "" Then
                        Dim fbClass AS New FolderBrowserDialog() With { .ShowNewFolderButton = True, .Description = "Scegli cartella dove copiare gli allegati della fattura" }
                        fbClass.ShowDialog()
                        sPathEstrazione = fbClass.SelectedPath.Trim()

                        ' A cancelled or empty folder choice aborts the whole extraction and
                        ' resets the cursor and status label.
                        If sPathEstrazione = "" Then
                            Me.Cursor = Cursors.Default
                            lblStato.Text = ""
                            Exit Sub
                        End If
                    End If
                    nProgressivoRiga = nProgressivoRiga + 1
                    ' Status shows progress, e.g. " (2/5) name", where 5 is the number of rows
                    ' with attachments.
                    lblStato.Text = sMsgStato & String.Format(" ({0}/{1}) {2}", nProgressivoRiga, drSel.Length, NTSCStr(dr("ie_nome_fattura")))
                    oCleFaep.ocleBusf.FattElettrPassive_ScaricaAllegati(NTSCStr(dr("ie_nome_fattura")), NTSCStr(dr("ie_id_sdi")), sPathEstrazione, False)
                Next
            End If
            ' The path stays empty only when no row qualified, because a cancelled dialog already
            ' left the method.
            If sPathEstrazione <> "" Then
                lblStato.Text = String.Format(oApp.Tr(Me,131922795235427904,"Estrazione allegati completata. Nella cartella {0} sono stati estratti gli allegati delle fatture selezionate"), sPathEstrazione)
                ' Opens the destination folder in the shell so the extracted files can be seen.
                System.Diagnostics.Process.Start(sPathEstrazione)
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me,131922795471864396,"Selezionare almeno un documento da cui estrarre gli allegati"))
            End If

            Me.Cursor = Cursors.Default
            lblStato.Text = ""
        Catch ex As Exception

            GestErr(ex, Me)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Applica Valori alla Riga Selezionata"

    '13/06/2022 - CdC 07.078 - Gestione correzione escomp e comp iva su griglia archivio
    Overridable Sub cmdApplica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Try
            ' ApplicaValoriARigheSel handles its own exceptions, so Save runs even when applying
            ' the values failed or changed nothing.
            ApplicaValoriARigheSel()
            Save()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub ApplicaValoriARigheSel()
        Dim odsTabMod As DataSet = Nothing
        Dim sMsg = ""
        Dim bModificato As Boolean = False
        Try

            'Carica modelli solo se necessario
            If NTSCInt(ed_ModelloContabileDef.Text) > 0 Then
                ' The model table is loaded only when a default model code above zero is set; a
                ' load failure is reported but processing goes on, and the model branch below then
                ' depends on whether odsTabMod was filled.
                If Not oCleFaep.GetModelliDati(DittaCorrente, odsTabMod, sMsg, -1, "") Then
                    oApp.MsgBoxErr(String.Format(oApp.Tr(Me,131922167606507254,"Si è generato un errore nel caricamento dei modelli legati a fornitore:\n {0} \nUsare la modalità di assegnazione manuale sulla singola riga"), sMsg).Replace("\n", vbCrLf))
                End If
            End If

            'Per ognuna delle righe selezionate verifico che i filtri siano stati impostati correttamente
            Dim drSel() As DataRow = GetFilteredRows("S")
            If Not drSel Is Nothing Then
                For Each r As DataRow In drSel
                    ' Each checkbox enables one field independently; state and operator are
                    ' applied to every filtered row, registered or not.
                    If ckStatoContabile.Checked Then
                        r("ie_statoContabile") = cmbStatoContabile.SelectedValue
                        bModificato = True
                    End If
                    If ckOperatoreAssegnato.Checked Then
                        r("ie_operatoreassegnato") = cmbOperatore.SelectedValue
                        bModificato = True
                    End If
                    Dim bEsce As Boolean = False
                    '17/05/2016 - Escludo AutoFatture e Integrazioni dall'assegnazione automatica dei modelli
                    Dim TipoDoc AS String = NTSCStr(r("ie_tipoDoc"))
                    ' Self-invoices and integrations skip only the model assignment; the other
                    ' fields are still applied to them.
                    If oCleFaep.IsFE_AutofatturaIntegrazione(TipoDoc) Then
                        bEsce = True
                    End If
                    If bEsce = False AndAlso ckModelloContabile.Checked Then
                        ' Model changes are limited to unregistered rows that have a positive
                        ' ie_contobus.
                        If NTSCStr(r("xx_registrata")) = "N" And NTSCInt(r("ie_contobus")) > 0 Then
                            'Controllo che il modello dato in input dalla maschera sia compatibile con la riga
                            If NTSCInt(ed_ModelloContabileDef.Text) > 0 And Not odsTabMod Is Nothing Then
                                If oCleFaep.IsValidModel(odsTabMod, NTSCInt(ed_ModelloContabileDef.Text), NTSCInt(r("ie_contobus")), NTSCStr(r("ie_tipodocbus"))) Then
                                    r("ie_codmodellocontabile") = ed_ModelloContabileDef.Text
                                    ' The Tag holds the model's auto-register flag, set by
                                    ' ed_ModelloContabileDef_Validating.
                                    r("xx_regauto") = ed_ModelloContabileDef.Tag
                                    r("ie_modelloautomatico") = "N"
                                    bModificato = True
                                End If
                            Else
                                r("ie_codmodellocontabile") = 0
                                r("xx_regauto") = "N"
                                r("ie_modelloautomatico") = "N"
                                bModificato = True
                            End If
                        End If
                    End If

                    If ckDataReg.Checked Then
                        ' Registered rows keep their date; the date comes either from the row's
                        ' own receipt date or from the default editor.
                        If NTSCStr(r("xx_registrata")) = "N" Then
                            'Aggiorno data reg sulla riga solo se non è già registrata
                            If ckUsaDataRicezione.Checked Then
                                r("ie_datreg") = NTSCDate(r("ie_datascarico"))
                            Else
                                r("ie_datreg") = NTSCDate(ed_DataRegistrazioneDef.Text)
                            End If
                            bModificato = True
                        End If
                    End If
                    If ckEscomp.Checked Then
                        If NTSCStr(r("xx_registrata")) = "N" AndAlso edEscomp.Text <> "" Then
                            Dim bReturn As Boolean = False
                            Dim odt As New DataTable
                            Dim sErrorMessage As String = ""
                            Dim nEsco As Integer = 0
                            nEsco = NTSCInt(edEscomp.Text)
                            ' The value is accepted only when the text is exactly "0" or a year
                            ' from 1900 to 2099; any other text leaves the row unchanged.
                            If edEscomp.Text = "0" Or (nEsco >= 1900 And nEsco <= 2099) Then
                                bReturn = oMenu.ValCodiceDb(nEsco.ToString(), DittaCorrente, "TABESCO", "N", sErrorMessage, odt, "", "", "")
                                ' "0" is written even if the TABESCO lookup fails; any other year
                                ' must be found in that table.
                                If edEscomp.Text = "0" Or (bReturn = True) Then
                                    r("ie_escomp") = nEsco
                                    bModificato = True
                                End If
                            End If
                        End If
                    End If

                    If ckDataCompIva.Checked Then
                        If NTSCStr(r("xx_registrata")) = "N" Then
                            r("ie_dtcomiva") = NTSCDate(ed_DataCompIvaDef.Text)
                            bModificato = True
                        End If
                    End If
                Next
            End If

            ' bModificato is true when at least one field was written on at least one row.
            If bModificato Then
                oApp.MsgBoxInfo(oApp.Tr(Me,131922166730748916,"Operazioni di assegnazione terminate"))
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me,131922186610324689,"Nesuna riga è stata aggiornata. " & vbCrLf & "Non è stata selezionata alcuna riga valida per i campi da aggiornare"))
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "RegistraSelezTSO"

    Overridable Sub tlbRegistraFattureSelezionate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRegistraFattureSelezionate.ItemClick
        Dim oEseguiRegola As CLE__CLDP = Nothing
        Dim oSourceTable As DataTable
        Dim dtDataRicezione As DateTime = DateTime.MinValue
        Dim dtDataCompImposta As DateTime = DateTime.MinValue

        Try
            ' Exits quietly when the dataset, the grid table or any of its rows is missing.
            If Me.dsFaep Is Nothing Then Exit Sub
            If Not Me.dsFaep.Tables.Contains(Me.NOME_TAB) Then Exit Sub
            If Me.dsFaep.Tables(Me.NOME_TAB).Rows.Count = 0 Then Exit Sub

            ''Creo un tab aggregata alla griglia senza le condizioni di filtri rapidi su righe ma visibili
            oSourceTable = dsFaep.Tables(Me.NOME_TAB).Clone
            ' Only rows in state A, flagged for auto-registration, not registered and registrable
            ' are considered.
            Dim drArrResult() As DataRow = GetFilteredRows("S", "ie_stato='A' AND xx_regauto='S' AND xx_registrata = 'N' AND xx_registrabile='S'")
            For Each dr As DataRow In drArrResult
                ' While the table is still empty the current row is the first one, and its receipt
                ' and VAT competence dates become the reference for every later row.
                If oSourceTable.Rows.Count = 0 Then
                    dtDataRicezione = NTSCDate(dr("ie_dataScarico"))
                    dtDataCompImposta = NTSCDate(dr("ie_dtcomiva"))

                    ' A receipt date of 1900-01-01 is treated as no date and replaced with today.
                    If dtDataRicezione.Date = DateSerial(1900, 1, 1) Then dtDataRicezione = Date.Today
                End If

                ' A row without a valid registration date stops the whole operation; no partial
                ' batch is sent.
                If oCleFaep.IsValidDataReg(NTSCDate(dr("ie_datreg"))) Then
                    ' SOLO SE NON è UNA REGISTRAZIONE DEL DL50/2017 - il controllo oCleFaep.IsValidDataReg ritorna true se e solo se si è immessa data registrazione
                    ' ora il codice deve impedire il caso in cui l'anno del documento sia differente da quello della data registrazione che ci hanno impostato


                    If NTSCDate(dr("ie_datreg")).Year > NTSCDate(dr("ie_dataScarico")).Year Then

                        oApp.MsgBoxInfo(oApp.Tr(Me,131965156153756501,"Per la registrazione massiva non è possibile selezionare documenti ricevuti nell'esercizio precedente quello di registrazione (rif. DL 50/2017) in quanto tali documenti devono confluire in appositi registri IVA."))
                        Exit Sub

                    End If

                    ' And binds tighter than Or: a row passes if its receipt year and month match
                    ' the reference and its receipt year equals the reference VAT competence year,
                    ' or if it has no receipt date and the reference falls in the current month
                    ' and year.
                    If NTSCDate(dr("ie_dataScarico")).Year = dtDataRicezione.Year And NTSCDate(dr("ie_dataScarico")).Month = dtDataRicezione.Month And NTSCDate(dr("ie_dataScarico")).Year = dtDataCompImposta.Year Or (NTSCDate(dr("ie_dataScarico")) = DateSerial(1900, 1, 1) And dtDataRicezione.Year = Date.Today.Year And dtDataRicezione.Month = Date.Today.Month) Then
                        oSourceTable.ImportRow(dr)
                    Else
                        oApp.MsgBoxInfo(oApp.Tr(Me,131940261307492918,"Per la registrazione massiva si possono includere solo documenti con anno comp. iva uguale all'anno di ricezione." & vbCrLf & vbCrLf & "Inoltre possono essere inclusi in un'unica selezione i documenti con data ricezione nello stesso mese"))
                        Exit Sub
                    End If
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me,131965156153756501,"Per la registrazione massiva è necessario valorizzare la data di registrazione a tutti i documenti selezionati."))
                    Exit Sub
                End If
            Next
            If oSourceTable.Rows.Count = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me,131928893064066513,"Nessuna riga selezionata registrabile in modalità massiva"))
                Exit Sub
            End If

            ' The confirmation shows registrable rows over all selected rows, e.g. 3/5.
            If oApp.MsgBoxInfoYesNo_DefNo(String.Format(oApp.Tr(Me,131928901039125544,"Saranno create le prime note di tutti i documenti registrabili tra quelli selezionati {0}/{1}. {2}{2}Confermi registrazione massiva?"), oSourceTable.Rows.Count, GetFilteredRows("S").Length, vbCrLf)) = DialogResult.Yes Then
                ' The table of accepted rows is handed to the registration form through ctlPar1 of
                ' the parameter object.
                oEseguiRegola = New CLE__CLDP
                oEseguiRegola.Ditta = oApp.Ditta
                oEseguiRegola.strNomProg = "BNQQFAEP"
                oEseguiRegola.ctlPar1 = oSourceTable

                ' Lets pending UI messages run before the modal child form opens.
                Application.DoEvents()
                ' A True result from RunChild reloads the grid so the registered rows show their
                ' new state.
                If oMenu.RunChild("SytaVan", "FRMQQREMF", "", oEseguiRegola.Ditta, "", "BNQQREMF", oEseguiRegola, "", True, True) Then
                    '' Refresh griglia per aggiornare lo stato della riga
                    Me.Apri("", "", False)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

    Overridable Sub ed_ModelloContabileDef_Validating(sender As Object, e As CancelEventArgs) Handles ed_ModelloContabileDef.Validating
        Dim odtTabMod As New DataSet
        Dim drs() As DataRow
        Dim sMsg As String = ""

        Try
            ' An empty model clears the description and turns off auto-registration for the
            ' default.
            If NTSCStr(Me.ed_ModelloContabileDef.Text) = "" Then
                Me.lbDescrModello.Text = ""
                Me.ed_ModelloContabileDef.Tag = "N"   'imposto registra automaticamente NO
            Else
                ' Values set by the zoom are not validated again here.
                If bIsSetByZoom Then Exit Sub
                oCleFaep.GetModelliDati(DittaCorrente, odtTabMod, sMsg, -2, "")

                ' Looks up the typed code in the MODFORN table, with the code quoted by CStrSQL.
                drs = odtTabMod.Tables("MODFORN").Select("tb_codmodello=" & CStrSQL(Me.ed_ModelloContabileDef.Text))
                If drs.Length > 0 Then
                    Me.lbDescrModello.Text = NTSCStr(drs(0)("tb_descrmodello"))
                    ' This Tag is the value ApplicaValoriARigheSel copies into xx_regauto.
                    Me.ed_ModelloContabileDef.Tag = NTSCStr(drs(0)("tb_regauto")) 'imposto registra automaticamente se impostato su modello
                Else
                    'Modello non valido. Svuoto descrizione e inizializzazzione del flag legato al modello selezionato
                    Me.lbDescrModello.Text = ""
                    ' An unknown code is erased, so the default model cannot keep a code that has
                    ' no matching model.
                    Me.ed_ModelloContabileDef.Text = ""
                    Me.ed_ModelloContabileDef.Tag = "N"
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub grvFatt_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles grvFatt.CustomRowCellEdit
        Dim bCond As Boolean = False
        Try
            '18/05/2016 - Readonly se rigaRegSDI oppure rigaReg normale
            bCond = (grvFatt.GetFocusedRowCellValue(xx_registrata).ToString = "S")

            ' The column list is comma-delimited and the name is wrapped in commas before the
            ' search, so the list must begin and end with a comma, e.g. ",ie_datreg,ie_escomp,"
            ' matches ie_escomp; the check ignores case.
            If InStr(oCleFaep.ElencoColonneNonModificabiliSeRegistrata.ToLower, "," & e.Column.Name.ToLower & ",") > 0 Then e.RepositoryItem.ReadOnly = bCond
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Private Sub ckUsaDataRicezione_CheckedChanged(sender As Object, e As EventArgs) Handles ckUsaDataRicezione.CheckedChanged
        Try
            ' Receipt date and fixed default date exclude each other: checking this box clears the
            ' default date, and a valid default date unchecks it in
            ' ed_DataRegistrazioneDef_Validazione.
            If ckUsaDataRicezione.Checked Then
                Me.ed_DataRegistrazioneDef.Text = String.Empty
                If ckEscomp.Checked Then
                    ' The fiscal year is cleared too, because it was suggested from the default
                    ' date that is now gone.
                    edEscomp.Text = ""
                    lbEscompDesc.Text = ""
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub ed_DataRegistrazioneDef_ValidatedAndChanged(sender As Object, e As EventArgs) Handles ed_DataRegistrazioneDef.Validated
        Try
            ' Validation runs both on Validated and on every TextChanged, so the fiscal year
            ' suggestion follows each edit.
            ed_DataRegistrazioneDef_Validazione()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub ed_DataRegistrazioneDef_TextChanged(sender As Object, e As EventArgs) Handles ed_DataRegistrazioneDef.TextChanged
        Try
            ed_DataRegistrazioneDef_Validazione()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Overridable Sub ed_DataRegistrazioneDef_Validazione()
        Dim SEsco As String = ""
        Dim dr As DataRow = Nothing

        Try

            '18/05/2016 Se c'e' data reg allora metto false al flag usadatarice e tento il suggerimento dell'esercizio compilazione
            If NTSCDate(ed_DataRegistrazioneDef.Text) > DateSerial(1900, 1, 1) Then
                ckUsaDataRicezione.Checked = False
                If ckEscomp.Checked AndAlso oCleFaep IsNot Nothing Then
                    oCleFaep.TipoEsercizio(DittaCorrente, ed_DataRegistrazioneDef.Text)

                    ' The suggested fiscal year code is the tb_codesco of the period containing
                    ' the registration date.
                    If oCleFaep.GetDatiEscompByData(DittaCorrente, ed_DataRegistrazioneDef.Text, dr) AndAlso dr IsNot Nothing Then
                        SEsco = NTSCStr(dr("tb_codesco"))
                    End If
                End If
            End If

            ' edEscomp is always overwritten, so it is cleared when there is no valid date, when
            ' ckEscomp is unchecked, or when no period matches.
            Me.edEscomp.Text = SEsco
            If SEsco = "" Then Me.lbEscompDesc.Text = ""
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Private Sub edDaConto_Modified(sender As Object, e As EventArgs) Handles edDaConto.EditValueChanged
        ' A blank start account becomes "0"; that change fires this handler again, and 0 then
        ' copies nothing.
        If edDaConto.Text.Trim = "" Then
            edDaConto.Text = "0"
        ElseIf IsNumeric(edDaConto.Text) AndAlso NTSCInt(edDaConto.Text) <> 0 Then
            ' A nonzero numeric start account is copied to the end account, e.g. 1200 sets both to
            ' 1200, making a one-account range by default.
            edAConto.Text = edDaConto.Text
        End If
    End Sub

End Class
