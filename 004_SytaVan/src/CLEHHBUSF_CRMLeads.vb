Imports System.IO
Imports Lanveren.BusinessFile.GestoreBF
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessFile.UtilityOutlook
Imports SytaVan.CLE__BASN
Imports System.Drawing
Imports BN__STD.CLN__STD


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Gestione BusinessFile"
    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf &
'    "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'    "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'    "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"

#Region "GESTIONE OFFERTE CRM"

#Region "OpenBF"

    ''' <summary>
    ''' Builds the archive keys for one offer row, or for the whole offer header when bAllRighe is
    ''' True. Returns False when a precondition or key build fails; after an exception the Boolean
    ''' result keeps its default of False.
    ''' </summary>
    Public Function CRM_OfferteRighe_CreaArrayValoriChiavi(bAllRighe As Boolean, bNew As Boolean, bVisualizzazione As Boolean, numOffertaInEsame As Integer, versOffertaInEsame As Integer, dtRiga As DataTable,
                                                           ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim objOfferte As CLECRGSOF
        Dim strCodart As String = ""
        Dim intNumOfferta As Integer = 0 'Offerta da usare per la creazione delle chiavi
        Dim intVersOfferta As Integer = 0 'Versione da usare per la creazione delle chiavi
        Dim bUsaTestate As Boolean = True 'Determina se collegare le testate con le righe selezionate
        Dim codLead As Integer = 0
        Dim bVisualizzaDocTutteVersioni As Boolean = False
        Dim bBypassSecurity As Boolean = False
        Dim bTrovato As Boolean = False

        Try


            If Not Test_BusinessFile() Then
                CRM_OfferteRighe_CreaArrayValoriChiavi = False
                Exit Function
            End If

            ' A new offer has no saved header key yet, so headers are linked to rows only for
            ' offers that are already saved.
            bUsaTestate = bCollegaTestateConRighe And Not bNew
            ' All versions are shown only when a single row is being viewed. Selecting all rows or
            ' saving always works on one version.
            bVisualizzaDocTutteVersioni = bVisualizzaDocTutteVersioniOfferteCRM And Not bAllRighe And bVisualizzazione


            ' The caller's object is replaced from here on, so any later early exit hands back an
            ' empty list. If the check above fails, the caller's object is left untouched.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio


            'Leggo l'entity
            objOfferte = Me.Entity

            ' The checks short-circuit, so the header row count is read only when a dataset with
            ' tables exists. Without a header row no keys can be built.
            If objOfferte.dsShared Is Nothing OrElse objOfferte.dsShared.Tables.Count = 0 OrElse objOfferte.dsShared.Tables("TESTA").Rows.Count = 0 Then
                CRM_OfferteRighe_CreaArrayValoriChiavi = False
                Exit Function
            End If

            If bAllRighe = False Then
                If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
                    CRM_OfferteRighe_CreaArrayValoriChiavi = False
                    Exit Function
                End If
            End If


            If Not bNew Then 'Si sta analizzando una offerta già salvata quindi ha già la testata chiave
                intNumOfferta = numOffertaInEsame
                intVersOfferta = versOffertaInEsame
            Else 'Si sta analizzando una nuova offerta di cui non sono ancora state salvate le righe quindi non vale le regola di prendere l'ultima offerta, ma un offerta temporanea creata appositamente
                ' Zero means the temporary id has not been fetched yet. Once set, it is reused by
                ' every later call, so all rows of the same new offer share one temporary number.
                If IdArchRighePerDocNuovi = 0 Then
                    If Not GetIdArchRighePerDocNuovi() Then
                        CRM_OfferteRighe_CreaArrayValoriChiavi = False
                        Exit Function
                    End If
                End If
                intNumOfferta = IdArchRighePerDocNuovi
                ' Only the number is temporary; the version still comes from the header being
                ' edited.
                intVersOfferta = NTSCInt(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_vers"))
            End If


            If bVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", False, False, False, False, False, bVisualizzaDocTutteVersioni) Then
                    CRM_OfferteRighe_CreaArrayValoriChiavi = False
                    Exit Function
                End If
            End If


            ' Only the first row of dtRiga is used, even when the table holds several.
            If bAllRighe = False Then
                'HO UNA RIGA SELEZIONATA: CREO INFORMAZIONI DELLA RIGA
                strCodart = NTSCStr(dtRiga.Rows(0)("mo_codart"))
                'Cerco l'eventuale cliente associato al lead in modo da depositare il fascicolo anche a quest'ultimo
                If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCInt(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_codlead")), codLead) Then
                    CRM_OfferteRighe_CreaArrayValoriChiavi = False
                    Exit Function
                End If

                If CLEHHCRAR.CRM_OfferteRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                         NTSCInt(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie")), intNumOfferta, intVersOfferta, NTSCInt(dtRiga.Rows(0)("mo_riga")),
                                                       NTSCInt(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_codlead")), codLead, NTSCStr(strCodart), bUsaTestate, bVisualizzaDocTutteVersioni, bBypassSecurity,
                                                       informazioniSalvataggio.ListaInfoSalvataggio) = False Then
                    CRM_OfferteRighe_CreaArrayValoriChiavi = False
                    Exit Function
                End If
            Else
                'HO TUTTE LE RIGHE SELEZIONATE: CREO INFORMAZIONI TESTATA

                If CLEHHCRAR.CRM_OfferteRigaAll_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                         NTSCInt(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie")), intNumOfferta, intVersOfferta,
                         informazioniSalvataggio.ListaInfoSalvataggio) = False Then
                    CRM_OfferteRighe_CreaArrayValoriChiavi = False
                    Exit Function
                End If
            End If

            CRM_OfferteRighe_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Keys come only from the fields of the passed row, not from the entity. dtRiga must carry
    ''' codditt and the mo_ key columns.
    ''' </summary>
    Public Function CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Try
            If Not Test_BusinessFile() Then
                CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo = False
                Exit Function
            End If


            If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
                CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo = False
                Exit Function
            End If


            informazioniSalvataggio = New Utility.ClsBusSalvataggio


            If CLEHHCRAR.CRM_OfferteRiga_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(dtRiga.Rows(0)("codditt")), NTSCStr(dtRiga.Rows(0)("mo_tipork")), NTSCInt(dtRiga.Rows(0)("mo_anno")), NTSCStr(dtRiga.Rows(0)("mo_serie")),
                             NTSCInt(dtRiga.Rows(0)("mo_numord")), NTSCInt(dtRiga.Rows(0)("mo_riga")), informazioniSalvataggio.ListaInfoSalvataggio) = False Then
                CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo = False
                Exit Function
            End If

            CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo = True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' The order matters. The configuration check runs first, so an unconfigured type reports
    ''' NoArchAuto even when licences are exhausted. PDFs are generated only after both checks pass,
    ''' so no files are produced for an archive that would be refused.
    ''' </summary>
    Public Function CRM_Offerte_ArchiviazioneAutomatica(informazioniSalvataggio As Utility.ClsBusSalvataggio, bArchiviazioneMassiva As Boolean,
                                                        ByRef strErrore As String, bUtenteLicAutoriz As Boolean, ByRef enumResultType As enumArchAutoResultType) As Boolean


        Dim intIdArchRighe As Integer = 0
        Dim listaPDF As String()
        Dim objOfferte As CLECRGSOF

        Try

            If Not Test_BusinessFile() Then
                CRM_Offerte_ArchiviazioneAutomatica = False
                Exit Function
            End If

            objOfferte = Me.Entity


            'Prendo l'Id della riga dal tipo documento che mi serve anche successivamente
            If Not ArchiviazioneAutomaticaPossibile("CRM_OFFERTE", NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", intIdArchRighe, bArchiviazioneMassiva) Then
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                CRM_Offerte_ArchiviazioneAutomatica = False
                Exit Function
            End If


            'CONTROLLO LICENZE UTENTE
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
                CRM_Offerte_ArchiviazioneAutomatica = False
                Exit Function
            End If


            'Genero i PDF dei documenti da archiviare automaticamente
            If Not CRM_Offerte_GeneraPDF(listaPDF) Then
                CRM_Offerte_ArchiviazioneAutomatica = False
                Exit Function
            End If


            'ARCHIVIAZIONE AUTOMATICA CON TUTE LE VERSIONI DEI DOCUMENTI PER IL CODICE ARTICOLO SELEZIONATO
            If Not EseguiArchiviazioneAutomatica("CRM_OFFERTE", NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                 "*", informazioniSalvataggio, intIdArchRighe, listaPDF, bArchiviazioneMassiva, strErrore) Then
                CRM_Offerte_ArchiviazioneAutomatica = False
                Exit Function
            End If


            CRM_Offerte_ArchiviazioneAutomatica = True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Function CRM_Offerte_GeneraPDF(ByRef listaPDF As String()) As Boolean
        Dim strNomeRep As String = ""
        Dim strFormula As String = ""
        Dim i As Object
        Dim ris As Integer
        Dim r As Integer = 0
        Dim j As Integer
        Dim strReportPrintEtichette As String = "Bscrgsof.rpt"
        Dim totalCopy As Integer
        Dim strError As String = ""
        Dim objOfferte As CLECRGSOF
        Dim objMenu As CLE__MENU
        Dim strReportBN As String = "Bscrgsof"
        Dim bVisMultireport As Boolean = False
        Dim strIdTrasm As String = ""

        Try

            ' The list starts with a single empty slot at index 0.
            ReDim listaPDF(0)
            objOfferte = Me.Entity
            objMenu = oApp.oMenu


            ' The value is compared as text. Any value other than "0" selects the foreign-currency
            ' layout. Otherwise "S" in et_scorpo, in any case, selects Reports2.
            If objOfferte.dsShared.Tables("TESTA").Rows(0)("et_valuta").ToString <> "0" Then

                strNomeRep = "Reports3"

            Else

                If objOfferte.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                    strNomeRep = "Reports2"
                Else
                    strNomeRep = "Reports1"
                End If

            End If


            'Creo la formula da applicare al report in quanto ho selezionato solo una riga
            objOfferte.RunQueryBeforePrint("BSCRGSOF")
            objOfferte.bRistampato = False

            ' The formula prints only the rows of this offer and this version that are not marked
            ' 'N'. Text fields are quoted, numeric fields are not. For example, et_vers 2 adds
            ' "{movoff.mo_vers} = 2", so rows of other versions are left out.
            strFormula = "{movoff.codditt} = '" & objOfferte.strDittaCorrente & "' And " &
                    "{movoff.mo_anno} = " & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString() & " AND " &
                    "{movoff.mo_numord} = " & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_numdoc").ToString() & " AND " &
                    "{movoff.mo_serie} = '" & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString() & "' AND " &
                    "{movoff.mo_tipork} = '" & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString() & "' AND " &
                    "{movoff.mo_vers} = " & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_vers").ToString() & " AND " &
                    "{movoff.mo_stasino} <> 'N'"

            ' The same name, with or without "_BF", is used for both the multireport check and the
            ' report init, so they always refer to the same report.
            If ocldHhBusF.UsaRamoReportPers(strReportBN & "_BF") Then strReportBN = strReportBN & "_BF"

            'Verifico se il report è in modalita standard o multireport
            bVisMultireport = VisualizzaFormMultireport(strReportBN, NTSCStr(objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork")))
            ' The multireport form cannot be shown without a parent form, so generation stops
            ' instead of printing silently.
            If bVisMultireport And FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione offerte CRM " &
                             "in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                CRM_Offerte_GeneraPDF = False
                Exit Function
            End If


            ' The force flag is set only around ReportPEInit and restored right after. The Finally
            ' block restores it again, so an exception in between cannot leave it set for later
            ' prints.
            objMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bVisMultireport
            i = objMenu.ReportPEInit(objOfferte.strDittaCorrente, FormChiamante, strReportBN, strNomeRep, objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString, 0, 0, strReportPrintEtichette, False, "Stampa Offerte", False)
            RestoreDefaultForceNoViewFormMultireport()
            ' Nothing means the report init failed; no PDF is produced.
            If i Is Nothing Then
                CRM_Offerte_GeneraPDF = False
                Exit Function
            End If


            ' Column 0 is skipped. Each later column is one report: entry 0 is the job handle,
            ' entry 2 a selection formula override.
            For j = 1 To CType(UBound(i, 2), Integer)
                ' A report whose entry 2 is non-blank and not "userep1selectionformula" is skipped
                ' entirely and produces no PDF.
                If CType(i, Array).GetValue(2, j) IsNot Nothing AndAlso CType(i, Array).GetValue(2, j).Trim <> "" AndAlso CStr(CType(i, Array).GetValue(2, j)).ToLower <> "userep1selectionformula" Then 'Nel report della gestione offerte CRM c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business
                    GestMessaggi("MSG_INFO", False, "Nella gestione offerte CRM c'è un report che non può essere archiviato " &
                                 "automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                    Continue For
                End If

                ris = objMenu.PESetSelectionFormula(NTSCInt(CType(i, Array).GetValue(0, j)), strFormula)

                ' Entries 3 to 12 only raise a warning and the report is still printed. The
                ' message is shown once for each non-blank entry, so one report can show it up to
                ' ten times.
                For r = 3 To 12
                    If Trim(CType(i, Array).GetValue(r, j)) <> "" Then
                        GestMessaggi("MSG_INFO", False, "Nella gestione offerte CRM c'è un report che non può essere archiviato " &
                                     "automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                    End If
                Next

                ' The parts are joined with no separator. For example, ditta "D1", anno 23, numdoc
                ' 15, serie "A" and tipork "!" give "BNCRGSOF_D1_2315A!". The value is the same
                ' for every report of the offer; j tells them apart.
                strIdTrasm = "BNCRGSOF_" & objOfferte.strDittaCorrente & "_" & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString() &
                    objOfferte.dsShared.Tables("TESTA").Rows(0)("et_numdoc").ToString() & objOfferte.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString() &
                    objOfferte.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString() & ""

                StampaPdf(listaPDF, strIdTrasm, j, i, ris, strError, objMenu)

            Next

            ' True is returned even when every report was skipped and the list still holds only
            ' its empty slot.
            CRM_Offerte_GeneraPDF = True

        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try
    End Function

    Public Sub CRM_Leads_ArchiviazioneDaToolbar()
        Dim objLeads As CLECRLEAD
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            objLeads = Me.Entity

            ' The Eval hook can veto the action. The button also has to be enabled for
            ' single-document mode.
            If Not Eval("CRM_Leads_ArchiviazioneDaToolbar") OrElse
                Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Not Me.CRM_Leads_TestEventiBusinessFilePossibili Then Exit Sub

            'Metodo che crea l'array per attivare le maschere interessate all'archiviazione
            If Not CRM_Leads_CreaArrayValoriChiavi(False, informazioniSalvataggio) Then Exit Sub

            'Dopo aver creato l'array contenente tutte le informazione necessarie, richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            InserimentoDaSdk("CRM_LEADS", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Keys are built for reading. The non-interactive callers pass False for the message flag, so
    ''' a refused filing stays silent.
    ''' </summary>
    Public Function CRM_Leads_FascicolazioneAutomatica(bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try

            'Metodo generico che crea l'array di informazioni (delle chiavi delle maschere interessate all'archiviazione) 
            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniFascicolazione) Then
                CRM_Leads_FascicolazioneAutomatica = False
                Exit Function
            End If


            'VERIFICA SE I DOCUMENTI ELABORATI SONO FASCICOLABILI
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_LEADS", "", "*", "*", bVisMsgFascicolazioneNonAmmessa) Then
                CRM_Leads_FascicolazioneAutomatica = False
                Exit Function
            End If


            'FASCICOLAZIONE AUTOMATICA
            If Not EseguiFascicolazioneAutomatica("CRM_LEADS", "", bTemporaneo, informazioniFascicolazione) Then
                CRM_Leads_FascicolazioneAutomatica = False
                Exit Function
            End If

            CRM_Leads_FascicolazioneAutomatica = True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Sub CRM_Leads_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim objLeads As CLECRLEAD
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try

            objLeads = Me.Entity

            If Not Eval("CRM_Leads_VisualizzaFascicoloAutomaticoDaToolbar") Then Exit Sub
            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then Exit Sub

            'Metodo generico che crea l'array per la fascicolazione automatica
            If Not CRM_Leads_FascicolazioneAutomatica(False, informazioniFascicolazione, True) Then Exit Sub

            'Dopo aver creato l'array contenente tutte le informazione necessarie, richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            VisualizzaFascicoloAutomatico("CRM_LEADS", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Sub CRM_Leads_VisualizzazioneDaToolbar()
        Dim objLeads As CLECRLEAD
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing


        Try

            objLeads = Me.Entity

            If Not Eval("CRM_Leads_VisualizzazioneDaToolbar") Then Exit Sub
            If Not Me.CRM_Leads_TestEventiBusinessFilePossibili Then Exit Sub

            'Metodo che crea l'array per attivare le maschere interessate all'archiviazione
            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniSalvataggio) Then Exit Sub

            'Dopo aver creato l'array contenente tutte le informazione necessarie, richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            VisualizzazioneDaSdk("CRM_LEADS", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Sub CRM_Leads_StampaBarcodeDaToolbar()
        Dim objLead As CLECRLEAD
        Dim strIdBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strErrore As String = ""


        Try
            objLead = Me.Entity

            If Not Eval("CRM_Leads_StampaBarcodeDaToolbar") Then Exit Sub
            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then Exit Sub


            'Crea una stringa da mettere nel barcode modificabile nel codice
            strInfoBarcode = "Lead: " & NTSCStr(objLead.dsShared.Tables("LEADS").Rows(0)("le_descr1")) & NTSCStr(objLead.dsShared.Tables("LEADS").Rows(0)("le_descr2"))

            'Gancio standard per inserire il codice per personalizzare il barcode da inviare al programma di stampa di business file solo per articolo
            If Not CRM_Leads_IntegraStringaBarcode(objLead, strInfoBarcode) Then Exit Sub


            'Inserisce nella stringa generica letta da BusinessFile le informazione relativa all'entità in oggetto, ad esempio codditt, anno, serie e numero documento
            If Not objSdk.CosruisciStringaPerBarcode_CRM_Leads(NTSCInt(objLead.dsShared.Tables("LEADS").Rows(0)("le_codlead")), strIdBarcode, strErrore) Then
                GestMessaggi("", True, strErrore)
                Exit Sub
            End If

            StampaBarcode(False, strIdBarcode, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always returns True unless an exception occurs, so by default the barcode text is left
    ''' unchanged.
    ''' </summary>
    Public Function CRM_Leads_IntegraStringaBarcode(objEntity As CLECRLEAD, ByRef strInfoBarcode As String) As Boolean
        Try


            'Se si vuole è possibile personalizzare il codice del barcode inserendo in strInfoBarcode
            'tutti quei codici aggiuntivi che l'utente desidera


            CRM_Leads_IntegraStringaBarcode = True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Sub CRM_Leads_Salva()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Runs without user interaction, so the filing result is ignored and no message is
            ' shown.
            If Not Eval("CRM_Leads_Salva") OrElse Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Exit Sub

            'Metodo generico che crea l'array per la fascicolazione automatica
            CRM_Leads_FascicolazioneAutomatica(False, informazioniFascicolazione, False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Sub CRM_Leads_Cancellazione()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Deleting uses reading keys (True), the same ones used for viewing and filing.
            If Not Eval("CRM_Leads_Cancellazione") OrElse Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Exit Sub

            'Metodo generico che crea l'array di informazioni (delle chiavi delle maschere interessate all'archiviazione)
            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniFascicolazione) Then Exit Sub

            'Dopo aver creato l'array richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            CancellaDati("CRM_LEADS", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Function CRM_Leads_TestEventiBusinessFilePossibili() As Boolean
        Try

            'Verifico se esista la dll e se il gestore di business file sia attivo
            If Not Test_BusinessFile() Then
                CRM_Leads_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            ' A lead that has not been saved yet has no stored code to build keys from.
            If CType(Entity, CLECRLEAD).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il lead")
                CRM_Leads_TestEventiBusinessFilePossibili = False
                Exit Function
            End If


            CRM_Leads_TestEventiBusinessFilePossibili = True


        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the archive keys for the current lead. When reading, the associated customer is
    ''' looked up only if le_coddest is 0.
    ''' </summary>
    Public Function CRM_Leads_CreaArrayValoriChiavi(bPerLettura As Boolean, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim objLeads As CLECRLEAD
        Dim strCodditt As String = ""
        Dim lngCodPrev As Integer = 0
        Dim codLead As Integer = 0

        Try


            If Not Test_BusinessFile() Then
                CRM_Leads_CreaArrayValoriChiavi = False
                Exit Function
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio


            'Leggo l'entity
            objLeads = Me.Entity

            If objLeads.dsShared Is Nothing OrElse objLeads.dsShared.Tables.Count = 0 OrElse objLeads.dsShared.Tables("LEADS").Rows.Count = 0 Then
                CRM_Leads_CreaArrayValoriChiavi = False
                Exit Function
            End If


            'CREO INFORMAZIONI TESTATA
            strCodditt = NTSCStr(objLeads.dsShared.Tables("LEADS").Rows(0)("codditt"))
            lngCodPrev = NTSCInt(objLeads.dsShared.Tables("LEADS").Rows(0)("le_codlead"))
            ' se bPerLettura è vero, in questo prendo il codice cliente dell'ultimo documento archiviato
            ' se bPerLettura è falso mi metto il codice cliente inserito nel documento perchè si sta archiviando
            ' e quindi il cliente non può essere quello precedente
            If bPerLettura = False Or NTSCInt(objLeads.dsShared.Tables("LEADS").Rows(0)("le_coddest")) = 0 Then
                'Cerco l'eventuale cliente associato al lead in modo da depositare il fascicolo anche a quest'ultimo
                If ocldHhBusF.Lead_GetClienteAssociato(strCodditt, lngCodPrev, codLead) = False Then
                    CRM_Leads_CreaArrayValoriChiavi = False
                    Exit Function
                End If
            Else
                codLead = NTSCInt(objLeads.dsShared.Tables("LEADS").Rows(0)("le_conto"))
            End If

            If CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio(oApp.Db.Nome, strCodditt, lngCodPrev, codLead, informazioniSalvataggio.ListaInfoSalvataggio) = False Then
                CRM_Leads_CreaArrayValoriChiavi = False
                Exit Function
            End If

            CRM_Leads_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


    Public Sub CRM_Opportunita_ArchiviazioneDaToolbar()
        Dim objEntity As CLECROPPO
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing


        Try


            objEntity = Me.Entity

            If Not Eval("CRM_Opportunita_ArchiviazioneDaToolbar") OrElse
                Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Me.CRM_Opportunita_TestEventiBusinessFilePossibili = False Then Exit Sub


            'Controllo i dati minimi
            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 OrElse objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then Exit Sub


            'Metodo che crea l'array per attivare le maschere interessate all'archiviazione
            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then Exit Sub

            'Dopo aver creato l'array contenente tutte le informazione necessarie, richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            InserimentoDaSdk("CRM_OPPORT", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Sub CRM_Opportunita_VisualizzazioneDaToolbar()
        Dim objEntity As CLECROPPO
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            objEntity = Me.Entity

            If Not Eval("CRM_Opportunita_VisualizzazioneDaToolbar") Then Exit Sub
            If Me.CRM_Opportunita_TestEventiBusinessFilePossibili = False Then Exit Sub


            'Controllo i dati minimi
            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 OrElse objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then Exit Sub


            'Metodo che crea l'array per attivare le maschere interessate alla visualizzazione
            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then Exit Sub

            'Dopo aver creato l'array contenente tutte le informazione necessarie, richiamo il metodo generico che manda effettivamente il messaggio a BusinessFile
            VisualizzazioneDaSdk("CRM_OPPORT", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
