' Handles the toolbar of the FRMQQCOFE form. Most ItemClick handlers only call an overridable
' worker method inside a Try that reports errors through GestErr. Single-document actions first
' run ValidazioniOperazioniSingoloDocumento to get the focused header row. The attachment, CIG and
' signing dialogs are created with NTSNewFormModal and given oMenu, a CLE__CLDP parameter object
' and the shared oCleCofe entity, then disposed in Finally. Their result returns through strPar1
' or bPar1 of that parameter object. Navigation, document and customer actions instead launch
' other programs through oMenu.RunChild with a semicolon-separated "APRI;..." string built from
' the focused grvCofa row.
Imports System.Windows.Forms
Imports DevExpress.XtraBars

Partial Public Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

    Public Overridable Sub ApriAllegatiCollegate()
        ' Starts as Nothing and must be assigned by ValidazioniOperazioniSingoloDocumento, because
        ' every later step indexes into it.
        Dim row As DataRow = Nothing
        ' Parameter object shared with the attachments dialog; after ShowDialog its strPar1 is
        ' read back as the new attachment count.
        Dim oParIn As CLE__CLDP = New CLE__CLDP
        Dim oFrmAllegati As FRMALLEGAT = Nothing
        Try
            ' A False result ends the method before any dialog is created; the Finally block still
            ' runs.
            If ValidazioniOperazioniSingoloDocumento(row) = False Then Exit Sub

            'Al momento questa funzione è gestita solo per il ciclo passivo (ricevute), in cui lo stato del documento relativo all'ordine
            'deve essere IMP
            If CLN__STD.NTSCStr(row("xx_stato")) <> "IMP" Then
                ' Only documents in state IMP get past this point, so the IMP test that follows is
                ' always true when reached.
                oApp.MsgBoxErr("Lo stato del documento non consente la modifica dati")
                Exit Sub
            End If

            If CLN__STD.NTSCStr(row("xx_stato")) = "IMP" Then
                ' Attachments are aligned for self-invoice document types before the dialog opens.
                ' TD16 to TD19 are matched in either hh_tipodocpn or xx_tipo_documento, while TD08
                ' is matched only in hh_tipodocpn. For example, hh_tipodocpn "TD01" with
                ' xx_tipo_documento "TD18" still triggers the alignment.
                If CLN__STD.NTSCStr(row("hh_tipodocpn")) = "TD08" Or
                    CLN__STD.NTSCStr(row("hh_tipodocpn")) = "TD16" Or
                    CLN__STD.NTSCStr(row("hh_tipodocpn")) = "TD17" Or
                    CLN__STD.NTSCStr(row("hh_tipodocpn")) = "TD18" Or
                    CLN__STD.NTSCStr(row("hh_tipodocpn")) = "TD19" Or
                    CLN__STD.NTSCStr(row("xx_tipo_documento")) = "TD17" Or
                    CLN__STD.NTSCStr(row("xx_tipo_documento")) = "TD16" Or
                    CLN__STD.NTSCStr(row("xx_tipo_documento")) = "TD17" Or
                    CLN__STD.NTSCStr(row("xx_tipo_documento")) = "TD18" Or
                    CLN__STD.NTSCStr(row("xx_tipo_documento")) = "TD19" Then

                    oCleCofe._ocleBusF.AllineamentoAllegatiAutofattura(row)

                End If
            End If

            ' The shared entity is given the document's hh_Id_DatiGenerali before the dialog
            ' receives it through InitEntity.
            oCleCofe.idBusRifPerInsCig = CLN__STD.NTSCInt(row("hh_Id_DatiGenerali"))

            oFrmAllegati = CType(Me.NTSNewFormModal("FRMALLEGAT"), FRMALLEGAT)
            oFrmAllegati.Init(oMenu, oParIn, DittaCorrente, Nothing)
            oFrmAllegati.InitEntity(oCleCofe)
            oFrmAllegati.ShowDialog()
            ' NTSCInt turns the returned strPar1 into the count. AcceptChanges on the TESTA table
            ' then marks this update as unchanged, so it does not count as a pending edit of the
            ' grid data.
            row("xx_numallegati") = CLN__STD.NTSCInt(oParIn.strPar1)
            dsCofe.Tables(TESTA).AcceptChanges()

        Catch ex As Exception
            ' Unlike the other handlers here, this one reports errors with oApp.InfoError and the
            ' application error log file.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit, including the early Exit Sub paths, where oFrmAllegati is still
            ' Nothing.
            DisposeFormSecondaria(oFrmAllegati)
        End Try
    End Sub

    Public Overridable Sub tlbDatiCig_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiCig.ItemClick
        Try
            ApriDatiOrdine()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same sequence as ApriAllegatiCollegate, but without the self-invoice alignment,
    ''' and stores the result in xx_righe_Cig.
    ''' </summary>
    Public Overridable Sub ApriDatiOrdine()
        Dim row As DataRow = Nothing
        Dim oParIn As CLE__CLDP = New CLE__CLDP
        Dim frmDettCig As FRMDETTCIG = Nothing
        Try
            If ValidazioniOperazioniSingoloDocumento(row) = False Then Exit Sub

            'Al momento questa funzione è gestita solo per il ciclo passivo (ricevute), in cui lo stato del documento relativo all'ordine
            'deve essere IMP
            If CLN__STD.NTSCStr(row("xx_stato")) <> "IMP" Then
                oApp.MsgBoxErr("Lo stato del documento non consente la modifica dati")
                Exit Sub
            End If

            oCleCofe.idBusRifPerInsCig = CLN__STD.NTSCInt(row("hh_Id_DatiGenerali"))

            frmDettCig = CType(Me.NTSNewFormModal("FRMDETTCIG"), FRMDETTCIG)
            frmDettCig.Init(oMenu, oParIn, DittaCorrente, Nothing)
            frmDettCig.InitEntity(oCleCofe)
            frmDettCig.ShowDialog()
            ' strPar1 returned by the CIG dialog becomes the header's CIG line count;
            ' AcceptChanges keeps it from appearing as an unsaved change.
            row("xx_righe_Cig") = CLN__STD.NTSCInt(oParIn.strPar1)
            dsCofe.Tables(TESTA).AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            DisposeFormSecondaria(frmDettCig)
        End Try

    End Sub

    ''' <summary>
    ''' Richiamo dello zoom, se esistente, relativo al campo per cui è chiesto di attivarlo.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            Zoom()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub Zoom()
        Dim ocleCLDP As CLE__CLDP = New CLE__CLDP
        Try
            ' The lookup depends on which control has focus. The two account-range editors use
            ' ZOOMANAGRA with type "C" and mastro 0. The hh_contopn grid column uses ZOOMANAGRAF
            ' with type "F". Anything else falls back to the standard zoom.
            If edDaConto.Focused = True Then
                SetFastZoom(edDaConto.Text, ocleCLDP)
                NTSZOOM.strIn = edDaConto.Text
                ocleCLDP.bVisGriglia = True
                ocleCLDP.bTipoProposto = True
                ocleCLDP.nMastro = 0
                ocleCLDP.strTipo = "C"
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ocleCLDP)
                ' The editor is written only when the zoom returned a strIn different from the
                ' typed text.
                If NTSZOOM.strIn <> edDaConto.Text Then
                    edDaConto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edAConto.Focused = True Then
                SetFastZoom(edAConto.Text, ocleCLDP)
                NTSZOOM.strIn = edAConto.Text
                ocleCLDP.bVisGriglia = True
                ocleCLDP.bTipoProposto = True
                ocleCLDP.nMastro = 0
                ocleCLDP.strTipo = "C"
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, ocleCLDP)
                If NTSZOOM.strIn <> edAConto.Text Then
                    edAConto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf grvCofa.FocusedColumn.Equals(hh_contopn) Then
                ' For the grid column, the current editing value seeds the zoom, and the result
                ' goes back through SetFocusedValue instead of NTSTextDB.
                NTSZOOM.strIn = CLN__STD.NTSCStr(grvCofa.EditingValue)
                ocleCLDP.bVisGriglia = True
                ocleCLDP.bTipoProposto = True
                ocleCLDP.strTipo = "F"
                NTSZOOM.ZoomStrIn("ZOOMANAGRAF", DittaCorrente, ocleCLDP)
                If NTSZOOM.strIn <> CLN__STD.NTSCStr(grvCofa.EditingValue) Then
                    grvCofa.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gestione del click sul pulsante "Navigazione Documentale"
    ''' </summary>
    Public Overridable Sub tlbNavigazioneDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazioneDoc.ItemClick
        Try
            NavigazioneDocumentale()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Attiva la procedura di navigazione documentale
    ''' </summary>
    Public Overridable Sub NavigazioneDocumentale()

        'apro la navigazione documentale passando: (oggetto PASSIVO, Letto da CONTABILITA, Anno doc originale,
        'Serie doc originale, numero doc originale, Conto intestatario orig, data doc orig)
        Dim strTipork As String = ""
        Dim intAnno As Integer = 0
        Dim StrSerie As String = ""
        Dim IntNumdoc As Integer = 0
        Dim IntConto As Integer = 0
        Dim DatApertura As Date = New Date(1900, 1, 1)
        Try
            ' With no focused grid row there is nothing to navigate from.
            If grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            ' Warehouse document fields are used only when hh_xxtipobf is 0 and both hh_numregpn
            ' and hh_numdoc_mag are positive. In that branch IntConto stays 0 and DatApertura
            ' keeps its initial value, because only the other branch reads hh_xxconto and
            ' hh_xxdatdoc.
            If CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_xxtipobf")) = 0 And
                CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_numregpn")) > 0 And
                CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_numdoc_mag")) > 0 Then

                strTipork = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_tipork_mag"))
                intAnno = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_anno_mag"))
                StrSerie = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_serie_mag"))
                IntNumdoc = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_numdoc_mag"))

            Else
                strTipork = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_tipork"))
                intAnno = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_anno"))
                StrSerie = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_serie"))
                IntNumdoc = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_numdoc"))
                IntConto = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_xxconto"))
                DatApertura = CLN__STD.NTSCDate(grvCofa.NTSGetCurrentDataRow()("hh_xxdatdoc"))
            End If

            ' These seven document types are refused with an information message instead of
            ' opening navigation.
            If strTipork = "F" Or
                strTipork = "I" Or
                strTipork = "P" Or
                strTipork = "S" Or
                strTipork = "T" Or
                strTipork = "U" Or
                strTipork = "Z" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
            Else
                ' Fields are fixed-width where padded. The series is padded to at least one
                ' character, the document number and account are zero-padded and cut to their
                ' rightmost 9 digits, and the date is right-aligned in 10 characters. Constant
                ' filler fields follow, and the last field is "4" for types D, K, £ and ( and "2"
                ' otherwise. For example, type "A" with empty series, number 123 and account 0
                ' gives "A;", an anno field, then " ;000000123;000000000;" and so on, ending in
                ' "2".
                Dim strAppoggio As String = "APRI;" & strTipork & ";" _
                    & intAnno.ToString & ";" _
                    & StrSerie.PadRight(1) & ";" _
                    & Microsoft.VisualBasic.Right(CLN__STD.NTSCInt(IntNumdoc.ToString).ToString.PadLeft(9, "0"), 9) & ";" _
                    & Microsoft.VisualBasic.Right(IntConto.ToString.PadLeft(9, "0"), 9) & ";" _
                    & Microsoft.VisualBasic.Right("          " & DatApertura.ToString("dd/MM/yyyy"), 10) _
                    & ";000000000;0000;0000; ;000000000;0000;" & IIf(strTipork = "D" Or strTipork = "K" Or strTipork = "£" Or strTipork = "(", "4", "2").ToString
                ' The built string is passed to the navigation program as its parameter.
                Me.oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), Me.DittaCorrente, "", "", Nothing, strAppoggio, True, True)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
        Try
            ApriDocumento()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ApriDocumento()
        Dim strTipork As String = ""
        Dim intAnno As Integer = 0
        Dim StrSerie As String = ""
        Dim IntNumdoc As Integer = 0
        Dim oParIn As CLE__CLDP = New CLE__CLDP
        Try

            ' The current row is fetched again for each field read below.
            If grvCofa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            strTipork = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_tipork"))
            intAnno = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_anno"))
            StrSerie = CLN__STD.NTSCStr(grvCofa.NTSGetCurrentDataRow()("hh_serie"))
            IntNumdoc = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_numdoc"))

            ' Unlike the navigation string, nothing is padded here; for example, type "B", series
            ' "" and number 15 give "APRI;B;<anno>;;15".
            Dim stringaParIn As String = "APRI;" & strTipork & ";" & intAnno & ";" & StrSerie & ";" & IntNumdoc
            ' Types D, £, P and K open BSVEFDIN; every other type opens BSVEBOLL with the same
            ' parameter string.
            If strTipork <> "D" And strTipork <> "£" And
               strTipork <> "P" And strTipork <> "K" Then
                Me.oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", DittaCorrente, "", "", oParIn, stringaParIn, True, True)
            Else
                Me.oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", DittaCorrente, "", "", oParIn, stringaParIn, True, True)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbApriAnagraficaCli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagraficaCli.ItemClick
        Try
            ApriAnagraficaCliente()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ApriAnagraficaCliente()
        Dim strAzione As String = ""
        Dim intConto As Integer = 0
        Try
            If grvCofa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' An empty or non-numeric account becomes 0 through NTSCInt, giving "APRI;C;0".
            intConto = CLN__STD.NTSCInt(grvCofa.NTSGetCurrentDataRow()("hh_xxconto"))

            strAzione = "APRI;C;" & intConto.ToString
            Me.oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, strAzione, False, True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the signing dialog leaves bPar1 set to True. If an exception occurs,
    ''' GestErr reports it and the function ends without a Return, so it yields the Boolean default
    ''' False.
    ''' </summary>
    Public Overridable Function LoginDispositivoFirma() As Boolean
        Dim frmFirma As FRMFIRMA = Nothing
        Dim oParIn As CLE__CLDP = New CLE__CLDP
        Try
            frmFirma = CType(Me.NTSNewFormModal("FRMFIRMA"), FRMFIRMA)
            frmFirma.Init(oMenu, oParIn, DittaCorrente, Nothing)
            frmFirma.InitEntity(oCleCofe)
            frmFirma.ShowDialog()

            ' bPar1 is False unless the dialog sets it, so closing the dialog without confirming
            ' counts as a failed login.
            If oParIn.bPar1 = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            DisposeFormSecondaria(frmFirma)
        End Try
    End Function

    Public Overridable Sub tlbImporta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick

        Try
            ' The id list and the grid colour type are reset before ImportaDocumenti runs, so each
            ' import starts from an empty id list.
            oCleCofe.l_idDatiGenerali = New Generic.List(Of Integer)
            strGrvCofaBackColorType = "OK"
            ImportaDocumenti()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSelezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezTutto.ItemClick
        Try
            SelezionaRighe(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbDeselezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselezTutto.ItemClick
        Try
            SelezionaRighe(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbPulisciFiltri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPulisciFiltri.ItemClick
        Try
            PulisciFiltri()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbAzioniDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAzioniDoc.ItemClick
        Try

            ' When a re-read of DocEasy states is pending and DocEasy or joint SDI management
            ' applies, the user is asked first. Yes runs the mass state update, marks it done and
            ' opens the console instead of the actions. No goes straight to EseguiAzioni. If a
            ' re-read is pending but neither condition holds, the click does nothing.
            If oCleCofe.bEffettuaRiletturaStatiDocEasy Then
                If oCleCofe.GestioneDocEasy() Or oCleCofe.bGestioneSdiDocEasyCongiunta Then
                    If oApp.MsgBoxInfoYesNo_DefYes("Prima di proseguire è necessario eseguire l'allineamento completo degli stati DocEasy" & ControlChars.NewLine &
                                  "La durata di questa operazione dipende dal numero di fatture da elaborare. Potrebbe richiedere da alcuni minuti a qualche ora, procedere?") = Windows.Forms.DialogResult.Yes Then
                        AggiornamentoMassivoStatiDocEasy(False)
                        oCleCofe.SetAggiornamentoEseguito()
                        ApriConsole()
                    Else
                        EseguiAzioni()
                    End If
                End If
            Else
                EseguiAzioni()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbViewConXslt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXslt.ItemClick
        Dim rowFocused As DataRow = Nothing
        Try
            ' Both XSLT views validate the focused document first; the document variant differs
            ' only by passing True as the second argument.
            If ValidazioniOperazioniSingoloDocumento(rowFocused) = False Then Exit Sub
            oCleCofe.VisualizzaFatturaConXslt(rowFocused)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbViewConXsltDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXsltDoc.ItemClick
        Dim rowFocused As DataRow = Nothing
        Try
            If ValidazioniOperazioniSingoloDocumento(rowFocused) = False Then Exit Sub
            oCleCofe.VisualizzaFatturaConXslt(rowFocused, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbViewConVisualizzatore_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConVisualizzatore.ItemClick
        Dim rowFocused As DataRow = Nothing
        Try
            ' The wait cursor is set before validation, so the Finally block restores it even when
            ' validation exits early.
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniOperazioniSingoloDocumento(rowFocused) = False Then Exit Sub
            oCleCofe.VisualizzaFatturaConVisualizzatore(rowFocused)


        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbScaricoNotifiche_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricoNotifiche.ItemClick

        Try
            ' The cursor stays on wait for the whole download and is restored in Finally even if
            ' LeggiNotificheSdi throws.
            Me.Cursor = Cursors.WaitCursor

            LeggiNotificheSdi()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewNotifiche_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewNotifiche.ItemClick
        Try
            ' The focused row is passed as is, with no single-document validation first.
            VisualizzaNotificheFatture(grvCofa.NTSGetCurrentDataRow)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
