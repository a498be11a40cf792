' Handles business-file work for deferred invoices: printing a barcode for the current invoice,
' deleting selected invoices, and saving a batch of invoices with automatic archiving and filing.
' Saving reads the invoices through ocldHhBusF and builds a key list for each one with
' FattDifferita_CreaArrayValoriChiavi, which draws on the linked DDTs, leads and registration
' data. It then stores the keys, generates PDFs through the report menu and archives them, and
' files each document with a second key list built from DDTs, orders and the purchase-ledger link.
' The methods share objSdk, ocldHhBusF, oApp.oMenu and the Entity cast to CLEVEFADI. Saving turns
' off folder-document checks for the whole batch and turns them back on in Finally.
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessObject.GestoreBusinessFile.BusFileBase
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessLogic.IntegrazioneBF.ProtocolloPostAllegati
Imports Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


    ''' <summary> 
    ''' Funzione che gestisce la stampa del barcode della fattura richiesta da toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub FattDifferita_StampaBarcodeDaToolbar(drCorrente As DataRow)
        ' strInfoFattPerBarcode receives the encoded barcode payload, while strInfoFatt is the
        ' human-readable caption printed with it.
        Dim strInfoFattPerBarcode As String = ""
        Dim strInfoFatt As String = ""
        Dim strDescrTipoDoc As String = ""
        Dim listaBarcode As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strErr As String = ""
        Try
            If Not Me("FattDifferita_StampaBarcodeDaToolbar") Then Exit Sub

            If Not FattDifferita_TestEventiBusinessFilePossibili() Then Exit Sub

            '--- Scrivo la destinazione nel barcode
            If Not (objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(drCorrente("tm_tipork")), listaBarcode)) Then Exit Sub

            ' If the lookup leaves the collection empty or Nothing, the description stays empty
            ' and the caption starts with " num.".
            If listaBarcode IsNot Nothing AndAlso listaBarcode.Count > 0 Then
                ' Only the first match's extended description is used, even if several codes are
                ' returned.
                strDescrTipoDoc = listaBarcode(0).DescrizioneEstesa
            End If

            '--- Impostazione stringa descrizione da attaccare al barcode
            strInfoFatt = strDescrTipoDoc & " num. " & NTSCInt(drCorrente("tm_numdoc")) &
                                            IIf(NTSCStr(drCorrente("tm_serie")).Trim = "", "", "/" & NTSCStr(drCorrente("tm_serie")).Trim) &
                                            " del " & Format(drCorrente("tm_datdoc"), "dd/MM/yyyy")

            '--- Integro le informazioni da stampare con il barcode
            If Not FattDifferita_IntegraStringaBarcode(drCorrente, strInfoFatt) Then Exit Sub

            ' The payload is built from the document key (tipork, year, series, number) and not
            ' from the caption, so the caption never affects what the barcode encodes.
            If Not (objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(drCorrente("tm_tipork")),
                                                             NTSCInt(drCorrente("tm_anno")),
                                                             NTSCStr(drCorrente("tm_serie")),
                                                             NTSCInt(drCorrente("tm_numdoc")),
                                                             strInfoFattPerBarcode,
                                                             strErr)) Then
                ' The SDK's error text is shown to the user, and the barcode is not printed.
                GestMessaggi("", True, strErr)
                Exit Sub
            End If

            ' The raw tipork is passed along with both strings so the print routine knows the
            ' document type.
            Call StampaBarcode(False, strInfoFattPerBarcode, NTSCStr(drCorrente("tm_tipork")), strInfoFatt)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Permette di farsi ritornare dinamicamente le informazioni da integrare nella stringa del barcode oltre a Tipo documento, numero e data
    ''' </summary>
    ''' <param name="drCorrente"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_IntegraStringaBarcode(drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        ' The base version leaves strInfoBarcode unchanged and returns True. Overrides receive the
        ' caption ByRef and can append text or return False to cancel printing.
        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


    ''' <summary> 
    ''' Funzione che gestisce la cancellazione delle fatture differite selezionate
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub FattDifferita_Cancellazione(dtFattureDaCancellare As DataTable)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dr As DataRow = Nothing
        Try
            ' Or evaluates both operands, so the archiving-module property is read even when the
            ' gate fails; either one being False skips the whole deletion.
            If Not Me("FattDifferita_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub


            ' Only rows flagged 'S' in xx_seleziona are deleted. An empty selection makes the loop
            ' do nothing.
            Dim righeCancellate() As DataRow = dtFattureDaCancellare.Select("xx_seleziona = 'S'")

            For Each dr In righeCancellate

                ' A row whose keys cannot be built is skipped without a message, and the loop
                ' moves on. informazioniSalvataggio gets a fresh instance inside the called
                ' function, so nothing carries over from the previous row.
                If Not FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, dr) Then Continue For
                CancellaDati("DOC_MAG", informazioniSalvataggio)
            Next


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary> 
    ''' Funzione che gestisce il salvataggio delle fatture differite
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub FattDifferita_Salvataggio(codditt As String, tipork As String, anno As Integer, serie As String, listaNumDoc As String)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Try
            ' An early exit here still runs the Finally, which resets the folder-document flag to
            ' False.
            If Not Me("FattDifferita_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
            ' The folder-document checks stay off for the whole batch. The Finally turns them back
            ' on even after an exception.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' An empty or blank number list means there is nothing to save.
            If listaNumDoc.Trim = "" Then Exit Sub


            ' The comma list, or whatever format the data layer expects, is passed through
            ' unchanged together with the company, type, year and series filter.
            dt = Me.ocldHhBusF.FattDiff_GetListaFatture(codditt, tipork, anno, serie, listaNumDoc)

            If dt IsNot Nothing Then
                For Each dr In dt.Rows
                    ' Storing and archiving happen only when key building succeeds; archiving
                    ' reuses the same key object that was just saved.
                    If FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, dr) Then
                        AggiornaDati("DOC_MAG", informazioniSalvataggio)
                        FattDifferita_ArchiviazioneAutomatica(NTSCStr(dr("codditt")), NTSCStr(dr.Item("tm_tipork")), NTSCInt(dr.Item("tm_anno")), NTSCStr(dr.Item("tm_serie")), NTSCInt(dr.Item("tm_numdoc")), NTSCInt(dr.Item("tm_valuta")), NTSCStr(dr.Item("tm_scorpo")), informazioniSalvataggio)
                    End If
                    ' Filing runs for every returned row, including rows whose save keys failed,
                    ' because it builds its own key list.
                    FattDifferita_FascicolazioneAutomatica(dr)
                Next
            End If

        Catch ex As Exception
            GestException(ex)
        Finally
            ' This guard is here because the Finally also runs when the exception came from a
            ' point where objSdk may not be set.
            If objSdk IsNot Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Permette di testare se esistono le condizione per eseguire gli eventi esterni relativi al Businessfile
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_TestEventiBusinessFilePossibili() As Boolean
        Try
            ' The business-file check must pass first, or nothing else is evaluated.
            If Not Test_BusinessFile() Then Return False

            With DirectCast(Entity, CLEVEFADI)
                ' An empty FADI table in the shared dataset means no invoice is current in the
                ' grid, so the user is asked to select one.
                If .dsShared.Tables("FADI").Rows.Count = 0 Then
                    GestMessaggi("", False, "Posizionarsi su di una fattura nella griglia") : Return False
                End If
            End With

            Return True

        Catch ex As Exception
            ' After an exception the function reaches End Function without a Return, so it yields
            ' the Boolean default False.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Permette di generare un datatable valorizzato con le informazioni necessarie alla fascicolazione Automatica
    ''' </summary>
    ''' <param name="rigaInEsame"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_CreaArrayValoriChiavi(bPerVisualizzazione As Boolean, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, rigaInEsame As DataRow) As Boolean
        ' Returns False, and does not throw, on any failure; after an exception the VB default
        ' False is returned.
        Dim dtDdt As DataTable = Nothing
        Dim dtArticoli As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim dtCentri As DataTable = Nothing

        Dim bTestoMailInserito As Boolean = False
        Dim bControlliSoloInformativi As Boolean = False
        Dim bModuloCollaborazioneAbilitato As Boolean = False
        Dim bDocumentiDaIngloblare As Boolean = False
        Dim bForzaVisualizzazioneDocumenti As Boolean = False
        Dim bAltriElementiDict As Boolean = False
        Dim bAltriElementiConRipetizioni As Boolean = False

        Dim listaIdLead As List(Of Integer) = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            If rigaInEsame Is Nothing Then Return False

            ' A new instance is created only after the preliminary checks, so the caller's
            ' reference is replaced only when key building really starts.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            dtDdt = ocldHhBusF.FattDiff_GetListaDdtCollegati(NTSCStr(rigaInEsame("codditt")), NTSCStr(rigaInEsame("tm_tipork")), NTSCInt(rigaInEsame("tm_anno")), NTSCStr(rigaInEsame("tm_serie")), NTSCInt(rigaInEsame("tm_numdoc")))

            ' Without linked DDTs, the article, job and cost-centre tables stay Nothing and are
            ' passed to the key builder as Nothing.
            If dtDdt IsNot Nothing Then

                'in queste tabelle ho solo le cose relative ai dettagli e non alla testata.
                'Per la fascicolazione delle fatture differite non serve la dtDettagli perchè uso solo Commesse, Leads e Ordini Clienti
                dtArticoli = ocldHhBusF.FattDiff_GetArticoli(dtDdt)
                dtCommesse = ocldHhBusF.FattDiff_GetCommesse(dtDdt)
                dtCentri = ocldHhBusF.FattDiff_GetCentri(dtDdt)

            End If


            ' The forced-display flags are read only in display mode. When saving, all of them
            ' stay False, so the leads lookup and the key builder get no forcing.
            If bPerVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSVEFADI", bTestoMailInserito, bControlliSoloInformativi, bModuloCollaborazioneAbilitato, _
                                                             bForzaVisualizzazioneDocumenti, bDocumentiDaIngloblare, bAltriElementiDict) Then Return False

                ' Repeated other-element keys are allowed when documents are forced into view or
                ' must be embedded.
                bAltriElementiConRipetizioni = (bForzaVisualizzazioneDocumenti Or bDocumentiDaIngloblare)
            End If

            ' Faccio la stessa cosa che è fatta su K_RigaLeg in modo che le chiavi siano uguali
            ' in entrambe le situazioni
            If Not GetListaLeads(NTSCStr(rigaInEsame("codditt")), NTSCInt(rigaInEsame("tm_conto")), NTSCInt(rigaInEsame("tm_coddest")), bPerVisualizzazione, bForzaVisualizzazioneDocumenti, bDocumentiDaIngloblare, listaIdLead) Then Return False

            ' Before this call, leads are looked up from the customer account and destination. The
            ' key builder then combines the document key, account, leads, detail tables, ledger
            ' registration number and date, and the flags. It fills ListaInfoSalvataggio of the
            ' fresh instance.
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(rigaInEsame("codditt")), NTSCStr(rigaInEsame("tm_tipork")), NTSCInt(rigaInEsame("tm_anno")), NTSCStr(rigaInEsame("tm_serie")), NTSCInt(rigaInEsame("tm_numdoc")), NTSCInt(rigaInEsame("tm_conto")), _
                                                       listaIdLead, dtArticoli, dtCommesse, dtCentri, NTSCInt(rigaInEsame("tm_numregef")), NTSCDate(rigaInEsame("tm_datregef")), _
                                                       bTestoMailInserito, bControlliSoloInformativi, bModuloCollaborazioneAbilitato, _
                                                       bAltriElementiDict, bAltriElementiConRipetizioni, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Permette di effettuare l'archiviazione automatica del documento in business file
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="tipodoc"></param>
    ''' <param name="anno"></param>
    ''' <param name="serie"></param>
    ''' <param name="numDoc"></param>
    ''' <remarks></remarks>
    Public Overridable Sub FattDifferita_ArchiviazioneAutomatica(codditt As String, tipodoc As String, anno As Integer, serie As String, numDoc As Integer, valuta As Integer, scorporo As String, informazioniSalvataggio As Utility.ClsBusSalvataggio)
        Dim idFormula As Integer = 0
        Dim listaPDF() As String = Nothing
        Dim messaggioErrore As String = ""

        Try
            If Not Test_BusinessFile() Then Exit Sub

            ' The "*" argument is passed as the fourth filter. The check also returns idFormula,
            ' which is then handed to the archiving call.
            If Not ArchiviazioneAutomaticaPossibile("DOC_MAG", tipodoc, serie, "*", idFormula) Then Exit Sub

            ' No PDFs means no archiving; FattDifferita_GeneraPDF has already shown any message
            ' needed.
            If Not FattDifferita_GeneraPDF(codditt, tipodoc, anno, serie, numDoc, valuta, scorporo, listaPDF) Then Exit Sub

            ' The key information built during saving is attached to the archived PDFs. The error
            ' text coming back is not inspected here.
            EseguiArchiviazioneAutomatica("DOC_MAG", tipodoc, serie, "*", informazioniSalvataggio, idFormula, listaPDF, False, messaggioErrore)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Permette di generare i pdf dei documenti da archiviare
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="tipo"></param>
    ''' <param name="anno"></param>
    ''' <param name="serie"></param>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_GeneraPDF(codditt As String, tipo As String, anno As Integer, serie As String, numDoc As Integer, valuta As Integer, scorporo As String, ByRef listaPDF() As String) As Boolean
        ' The print type comes from currency and price-split flag: currency 0 with "N" gives 0,
        ' currency above 0 with "N" gives 1, and currency 0 with "S" gives 2. Any other pair, such
        ' as currency 3 with "S", leaves -1, so no report is initialised and the function returns
        ' False.
        Dim tipoStampa As Integer = -1 ' 0 Stampa valuta nazionale, 1 stampa valuta estera
        Dim condizioneSql As String = ""
        Dim i As Integer
        Dim nomeRpt As String = ""
        Dim appoggio As Object = Nothing
        Dim num As Integer = 0
        Dim bckNumDocSalvati As String = ""
        Dim nomeForm As String = "bsvefadi"
        Dim mnu As CLE__MENU = Nothing
        Dim bMultiReport As Boolean = False
        Dim nomePdf As String = ""

        Try

            ' The array starts with a single slot (index 0) before StampaPdf adds generated files.
            ReDim listaPDF(0)

            mnu = oApp.oMenu

            If valuta = 0 And scorporo.ToUpper = "N" Then
                tipoStampa = 0
            ElseIf valuta > 0 And scorporo.ToUpper = "N" Then
                tipoStampa = 1
            ElseIf valuta = 0 And scorporo.ToUpper = "S" Then
                tipoStampa = 2
            End If


            '--- Creazione condizione SQL
            condizioneSql = "{testmag.codditt} = " & "'" & codditt & "'" & " And " &
                             "{testmag.tm_tipork} = " & "'" & tipo & "'" & " And " &
                             "{testmag.tm_anno} = " & anno & " And " &
                             "{testmag.tm_serie} = " & "'" & serie & "'" & " And " &
                             "{testmag.tm_numdoc} >= " & numDoc & " And " &
                             "{testmag.tm_numdoc} <= " & numDoc & " And " &
                             "{movmag.mm_stasino} <> " & "'N'" & " And " &
                             "{movmag.mm_stasino} <> " & "'B'"

            ' When the entity uses keymag, the warehouse in keymag must match the movement line's
            ' warehouse.
            If DirectCast(Entity, CLEVEFADI).bUsaKeymag Then
                condizioneSql = condizioneSql & " AND {keymag.km_magaz} = {movmag.mm_magaz}"
            End If

            '------ Devo includere anche gli scorpori meno il caso speciale di avere documenti con valuta in EURO che si trovano in valute numero 1,2 e lo scorporo attivato
            If tipoStampa = 0 Then
                condizioneSql = condizioneSql & " AND {testmag.tm_scorpo} = 'N'" & " AND {testmag.tm_valuta} = 0"
            End If

            If tipoStampa = 1 Then
                condizioneSql = condizioneSql & " AND {testmag.tm_scorpo} = 'N'" & " AND {testmag.tm_valuta} > 0"
            End If

            If tipoStampa = 2 Then
                condizioneSql = condizioneSql & " AND {testmag.tm_scorpo} = 'S'" & " AND {testmag.tm_valuta} = 0"
            End If

            ' The number is tested again inside parentheses; for a single document this repeats
            ' the range filter above.
            condizioneSql = condizioneSql & " AND ("

            condizioneSql = condizioneSql & " {testmag.tm_numdoc} = " & numDoc

            condizioneSql = condizioneSql & ")"

            ' The report file depends on document type and print type. A type other than "D" or
            ' "P" leaves nomeRpt empty.
            Select Case tipo
                Case "D"

                    Select Case tipoStampa
                        Case 0
                            nomeRpt = "BSVEFATD.RPT"
                        Case 1
                            nomeRpt = "BSVEFADV.RPT"
                        Case 2
                            nomeRpt = "BSVEFADC.RPT"
                    End Select
                Case "P"
                    Select Case tipoStampa
                        Case 0
                            nomeRpt = "BSVEFRFD.RPT"
                        Case 1
                            nomeRpt = "BSVEFRDV.RPT"
                        Case 2
                            nomeRpt = "BSVEFRDC.RPT"
                    End Select
            End Select

            ' When a custom "_BF" report branch exists, it is used instead of the standard form
            ' name, for both the multireport check and report initialisation.
            If ocldHhBusF.UsaRamoReportPers(nomeForm & "_BF") Then
                nomeForm = nomeForm & "_BF"
            End If


            bMultiReport = VisualizzaFormMultireport(nomeForm, tipo)
            ' A multireport setup needs a calling form to show its choice, so without
            ' FormChiamante archiving is refused with a message.
            If bMultiReport And FormChiamante Is Nothing Then
                Call GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione fatturazione differita in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The flag is set through late binding on oCrpe, so the multireport form is suppressed
            ' when multireport is not active. It is restored right after initialisation and again
            ' in the Finally.
            DirectCast(mnu.oCrpe, Object).LANVEREN_bForceNoViewFormMultireport = Not bMultiReport

            Select Case tipoStampa
                Case 0 'Fatture valuta nazionale

                    ' Each print type reads a different report section (Reports1, Reports3,
                    ' Reports2) for the same form.
                    appoggio = mnu.ReportPEInit(oApp.Ditta, FormChiamante, nomeForm, "Reports1", tipo, 0, 0, nomeRpt, False, "Stampa fatture differite", False)

                Case 1 'Fatture valuta estera
                    appoggio = mnu.ReportPEInit(oApp.Ditta, FormChiamante, nomeForm, "Reports3", tipo, 0, 0, nomeRpt, False, "Stampa fatture differite", False)

                Case 2 'Fatture per scorporo
                    appoggio = mnu.ReportPEInit(oApp.Ditta, FormChiamante, nomeForm, "Reports2", tipo, 0, 0, nomeRpt, False, "Stampa fatture differite", False)

            End Select

            '--- Reset della variabile
            Call RestoreDefaultForceNoViewFormMultireport()

            ' Nothing comes back when no branch ran (print type -1) or when initialisation failed.
            If appoggio Is Nothing Then Return False

            '--- Interrogazione ed eventuale modifica del report
            For i = 1 To UBound(appoggio, 2)

                ' A report is skipped with an info message when row 2 holds a non-blank name other
                ' than "userep1selectionformula"; for example, an empty value or that exact name
                ' lets the report print.
                If DirectCast(appoggio, Array).GetValue(2, i) IsNot Nothing AndAlso Not CStr(DirectCast(appoggio, Array).GetValue(2, i)).ToLower = "userep1selectionformula" AndAlso Not CStr(DirectCast(appoggio, Array).GetValue(2, i)).Trim = "" Then
                    Call GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else

                    ' The entity's invoice notes are put into the NOTEFATTURA formula after
                    ' conversion with ConvStrRpt.
                    num = mnu.PESetFormula(NTSCInt(DirectCast(appoggio, Array).GetValue(0, i)), "NOTEFATTURA", ConvStrRpt(DirectCast(Entity, CLEVEFADI).strNoteFatture))

                    ' The shared selection formula overrides the report's own, so each PDF
                    ' contains only this invoice.
                    num = mnu.PESetSelectionFormula(NTSCInt(DirectCast(appoggio, Array).GetValue(0, i)), condizioneSql)

                    ' The name joins company, year, series, number and type with no separators
                    ' after the company. For example, series "A", number 12 and type "D" make the
                    ' name end in "A12D" after the year digits.
                    nomePdf = "BNVEFADI_" & codditt & "_" & anno.ToString & serie.ToString & numDoc.ToString & tipo.ToString & ""

                    ' StampaPdf adds the produced file to listaPDF; num and bckNumDocSalvati are
                    ' passed to it for every report.
                    Call StampaPdf(listaPDF, nomePdf, i, appoggio, num, bckNumDocSalvati, mnu)

                End If
            Next i


            ' True is returned even when every report was skipped, and then listaPDF holds only
            ' the starting slot.
            Return True
        Catch ex As Exception
            ' After an exception the function ends without a Return and yields False. The Finally
            ' still restores the multireport flag.
            GestException(ex)
        Finally

            '--- Reset della variabile
            Call RestoreDefaultForceNoViewFormMultireport()

        End Try

    End Function


    ''' <summary>
    ''' Permette di eseguire la fascicolazione automatica del documento
    ''' </summary>
    ''' <param name="rigaInEsame"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_FascicolazioneAutomatica(rigaInEsame As DataRow) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try


            ' The filing keys live in their own instance, separate from the one used for saving,
            ' because they are built from different data.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            ' The ByRef list of the new instance is replaced by the builder, which fills it with
            ' the filing keys.
            If Not FattDifferita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(rigaInEsame, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' Filing goes ahead only if the configuration for DOC_MAG, this type and series, and
            ' the "*" argument allows it for the keys just built.
            If Not FascicolazioneAutomaticaPossibile(informazioniSalvataggio, "DOC_MAG", NTSCStr(rigaInEsame("tm_tipork")), NTSCStr(rigaInEsame("tm_serie")), "*", False) Then Return False

            ' Any failed step returns False, and the caller in the save loop ignores that result.
            If Not EseguiFascicolazioneAutomatica("DOC_MAG", NTSCStr(rigaInEsame("tm_tipork")), False, informazioniSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Permette di generare un datatable valorizzato con le informazioni necessarie alla fascicolazione Automatica
    ''' </summary>
    ''' <param name="rigaInEsame"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattDifferita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(rigaInEsame As DataRow, ByRef listaInformazioniFascicolazione As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean
        Dim dtDdt As DataTable = Nothing
        Dim dtOrdini As DataTable = Nothing
        Dim codditt As String = ""
        Dim tipork As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numdocu As Integer = 0
        Dim dtTestata As DataTable = Nothing

        Dim dataRegDocu As Date = New Date(1900, 1, 1)
        Dim numeroRegDocu As Integer = 0

        Dim strnumreg_fattepassiva As String = ""
        Dim dtdatreg_fattepassiva As String = ""
        Dim bPrimaNotaIsLegataConFattElettrPassiva As Boolean = False

        Try
            If Not Test_BusinessFile() Then Return False

            If rigaInEsame Is Nothing Then Return False


            ' The caller's list is replaced, so keys from an earlier call are never kept.
            listaInformazioniFascicolazione = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)


            codditt = NTSCStr(rigaInEsame("codditt"))
            tipork = NTSCStr(rigaInEsame("tm_tipork"))
            anno = NTSCInt(rigaInEsame("tm_anno"))
            serie = NTSCStr(rigaInEsame("tm_serie"))
            numdocu = NTSCInt(rigaInEsame("tm_numdoc"))


            ' The orders are taken from the linked DDTs, so an invoice without DDTs gets its order
            ' data only from whatever FattDiff_GetOrdini returns for that input.
            dtDdt = ocldHhBusF.FattDiff_GetListaDdtCollegati(codditt, tipork, anno, serie, numdocu)
            dtOrdini = ocldHhBusF.FattDiff_GetOrdini(dtDdt)

            '***seleziono la testata della fattura per recuperare num registrazione e data registrazione***
            dtTestata = ocldHhBusF.DocMag_GetTesta(codditt, tipork, anno, serie, numdocu)

            ' Registration number and date come from the invoice header. Without a header row they
            ' keep their declared defaults, with number 0.
            If dtTestata IsNot Nothing AndAlso dtTestata.Rows.Count > 0 Then
                dataRegDocu = NTSCDate(dtTestata.Rows(0)("tm_datregef"))
                numeroRegDocu = NTSCInt(dtTestata.Rows(0)("tm_numregef"))
            End If

            ' The passive electronic-invoice link is checked only for invoices with a ledger
            ' registration; a failed lookup stops key building.
            If numeroRegDocu > 0 Then
                If Not ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codditt, dataRegDocu, numeroRegDocu, bPrimaNotaIsLegataConFattElettrPassiva, strnumreg_fattepassiva, dtdatreg_fattepassiva) Then Return False

                ' When there is no link, any values returned by the lookup are cleared, so only
                ' linked registrations add those keys.
                If Not bPrimaNotaIsLegataConFattElettrPassiva Then
                    strnumreg_fattepassiva = ""
                    dtdatreg_fattepassiva = ""
                End If
            End If

            ' The filing keys combine the document key, linked DDTs and orders, the ledger
            ' registration, and any passive-invoice registration into the caller's list.
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviFascicolazione(oApp.Db.Nome, codditt, tipork, anno, serie, numdocu, dtDdt, dtOrdini, numeroRegDocu, dataRegDocu, strnumreg_fattepassiva, dtdatreg_fattepassiva, _
                                                          listaInformazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


End Class
