' Links several business modules (service contracts, the CRM console, the payment schedule and the
' bill of materials) to a document archive reached through the SDK object objSdk. Most entry
' points follow the same chain. A permission check through the default indexer Me("name") comes
' first, then a feasibility test built on Test_BusinessFile and the Entity's shared dataset. A key
' builder then fills a new ClsBusSalvataggio's ListaInfoSalvataggio through the CLEHHCRAR helpers.
' Finally a view, insert, overwrite-archive or delete routine runs for an object code such as
' "ANAGRAFE_MAG". The contract routine instead prints reports through the menu's print engine into
' PDFs, temporarily forcing the shared oCrpe multireport flag. Exceptions go to GestException, so
' a failing Boolean function returns its default False.
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili CRM principale ed eventuale variabile del documento principale di quel modulo"

#End Region

#Region "Integrazione Sdk BF"
#End Region

#Region "Contratti assistenza"
    ''' <summary>
    ''' Generazione del pdf da inserire in BusinessFile per i contratti di assistenza
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codContratto"></param>
    ''' <param name="idRinnovo"></param>
    ''' <param name="listaPDF"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function CS_GestContratti_GeneraPDF(ByVal codditt As String, ByVal codContratto As Integer, ByVal idRinnovo As Integer, ByRef listaPDF() As String) As Boolean
        ' Prints every report of the contract registry for one company, contract and renewal into
        ' PDF through StampaPdf, skipping reports that carry their own selection formula. Returns
        ' True even when all of them are skipped, and False when the multireport check, the report
        ' initialization or an exception stops the run.
        Dim strFormula As String = ""
        Dim i As Integer
        Dim strRPTSelezionato As String = ""
        Dim objFrmRep As Object = Nothing
        Dim intStampato As Integer = 0
        Dim strErr As String = ""
        ' Base registry name; it becomes "bscsgsco_BF" when UsaRamoReportPers says a custom branch
        ' exists for that suffixed name, and the chosen name drives both the multireport check and
        ' ReportPEInit.
        Dim nomeRegistroRPT As String = "bscsgsco"
        Dim objMenu As CLE__MENU = Nothing
        Dim bVisualizzaMultireport As Boolean = False

        Dim strNomeDocumento As String = ""

        Try
            ' Resets the caller's array to a single slot before any report is printed, so results
            ' from an earlier call never survive into this one.
            ReDim listaPDF(0)

            objMenu = oApp.oMenu
            ' The company code is quoted through CStrSQL while the numeric codes are concatenated
            ' as they are, and the renewal id filters both the renewals table and the contract
            ' movements table. For example, contract 12 and renewal 3 give "...
            ' {nncontras.nnc_numcontr} = 12 And {nnrinnovi.nnr_rinnid} = 3 And
            ' {nnmovctra.nnr_rinnid} = 3".
            strFormula = "{nncontras.codditt} = " & CStrSQL(codditt) & " And " &
                         "{nncontras.nnc_numcontr} = " & codContratto & " And " &
                         "{nnrinnovi.nnr_rinnid} = " & idRinnovo & " And " &
                         "{nnmovctra.nnr_rinnid} = " & idRinnovo

            strRPTSelezionato = "BSCSGSCO.RPT"

            If ocldHhBusF.UsaRamoReportPers(nomeRegistroRPT & "_BF") Then nomeRegistroRPT = nomeRegistroRPT & "_BF"

            ' When the multireport form would be shown, it needs a calling form to attach to.
            ' Without one, unattended archiving cannot continue, so the user is told and False is
            ' returned before the print engine is touched.
            bVisualizzaMultireport = VisualizzaFormMultireport(nomeRegistroRPT, " ")
            If bVisualizzaMultireport And Me.FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione contratti assistenza in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                CS_GestContratti_GeneraPDF = False
                Exit Function
            End If

            '
            ' settare la ForceNoViewFormMultireport nel menu per il controllo della mostra/NON mostra della form dei multireport
            ' ciò influisce sul parametro del ReportPEInit --> OnOff_Multireport
            ' se la variabile è True forza la non visula. della form a prescindere dalle regole standard
            ' se la variabile è False gestisce le regole standard
            '
            objMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bVisualizzaMultireport

            ' ReportPEInit returns Nothing or a two-dimensional array with one column per report
            ' from index 1. Row 0 holds the handle passed to PESetSelectionFormula and row 2 holds
            ' any custom selection formula read from the registry.
            objFrmRep = objMenu.ReportPEInit(oApp.Ditta, FormChiamante, nomeRegistroRPT, "Reports1", " ", 0, 0, strRPTSelezionato, False, "Gestione contratti di assistenza", False)

            ' Restoring right after initialization limits the forced multireport setting to this
            ' one ReportPEInit call; the Finally block restores it again for every other exit
            ' path.
            Call RestoreDefaultForceNoViewFormMultireport()

            If objFrmRep Is Nothing Then
                CS_GestContratti_GeneraPDF = False
                Exit Function
            End If

            ' Column 0 of the report array is not a report, so the loop starts at 1.
            For i = 1 To UBound(objFrmRep, 2)
                ' A report is skipped with an information message when row 2 holds non-blank text
                ' other than "userep1selectionformula" (case-insensitive), since overwriting it
                ' would lose the custom filter. A null entry, a blank entry or that marker all go
                ' on to printing.
                If CType(objFrmRep, Array).GetValue(2, i) IsNot Nothing AndAlso CStr(CType(objFrmRep, Array).GetValue(2, i)).ToLower <> "userep1selectionformula" AndAlso CStr(CType(objFrmRep, Array).GetValue(2, i)).Trim <> "" Then
                    GestMessaggi("MSG_INFO", False, "Nella contratti assistenza c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else

                    '- setto la selection formula.
                    '- effettuo la stampa
                    intStampato = objMenu.PESetSelectionFormula(NTSCInt(CType(objFrmRep, Array).GetValue(0, i)), strFormula)

                    ' Contract and renewal numbers are joined with an underscore. For example,
                    ' codditt "DITTA1", contract 12 and renewal 3 give "BNCSGSCO_DITTA1_12_3".
                    strNomeDocumento = "BNCSGSCO_" & codditt & "_" & codContratto.ToString & "_" & idRinnovo.ToString

                    ' Every printed report of this call gets the same document name, and StampaPdf
                    ' receives listaPDF, the report array and the menu, so it works on the same
                    ' column i.
                    Call StampaPdf(listaPDF, strNomeDocumento, i, objFrmRep, intStampato, strErr, objMenu)
                End If

            Next i

            CS_GestContratti_GeneraPDF = True
            Exit Function
        Catch ex As Exception
            Call GestException(ex)
        Finally
            ' Finally also runs after the Exit Function statements inside Try, so the menu flag is
            ' restored on the early-failure paths too.
            Call RestoreDefaultForceNoViewFormMultireport()
        End Try
    End Function

#End Region

#Region "Console CRM e archiviazione in automatico"

#Region "Business file - Console CRM"
    ''' <summary>
    ''' Visualizzazione da toolbar per i vari documenti collegati ai moduli del CRM:
    ''' Offerte, lead e opportunità.
    ''' </summary>
    ''' <param name="oggetto">Oggetto CRM che si sta gestendo</param>
    ''' <remarks></remarks>
    Overridable Sub ConsoleCRM_VisualizzazioneDaToolbar(ByVal oggetto As enumOggettoConsoleCRM, ByVal drCorrente As DataRow)
        ' Filled by ConsoleCRM_CreaArrayValoriChiavi and then handed unchanged to
        ' VisualizzazioneDaSdk.
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            ' The default indexer acts as a gate for each entry point; a False result exits
            ' silently, without a message.
            If Not Me("ConsoleCRM_VisualizzazioneDaToolbar") Then Exit Sub

            If Not ConsoleCRM_TestEventiBusinessFilePossibili(oggetto, drCorrente) Then Exit Sub

            If Not ConsoleCRM_CreaArrayValoriChiavi(oggetto, True, drCorrente, informazioniSalvataggio) Then Exit Sub

            ' Offers pass the row's document type and series to the SDK view, while leads,
            ' opportunities and activities use an empty type and "*" for series and registry. Any
            ' other enum value builds keys but shows nothing.
            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    If Not VisualizzazioneDaSdk("CRM_OFFERTE", CStr(drCorrente("td_tipork")), CStr(drCorrente("td_serie")), "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.LEAD
                    If Not VisualizzazioneDaSdk("CRM_LEADS", "", "*", "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If Not VisualizzazioneDaSdk("CRM_OPPORT", "", "*", "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.ATTIVITA
                    VisualizzazioneDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniSalvataggio)
            End Select
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Funzione per verificare di testare gli eventi di di visualizzazione e selezione per la console Crm
    ''' </summary>
    ''' <param name="oggetto"></param>
    ''' <param name="drCorrente"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function ConsoleCRM_TestEventiBusinessFilePossibili(ByVal oggetto As enumOggettoConsoleCRM, ByVal drCorrente As DataRow) As Boolean
        Dim objEntity As CLECRGLEA = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            ' Entity is assumed to be the CRM console entity whose shared dataset holds the
            ' TESTOFF, LEADS and OPPORTUN tables. A missing table throws, and the Catch then turns
            ' that into False.
            objEntity = Entity

            ' A missing current row returns False with no message, unlike the empty-table cases
            ' below.
            If drCorrente Is Nothing Then Return False

            ' Activities and any other value are not tested here, so they pass once the archive is
            ' available and a row exists; their tables are checked later by the key builder.
            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    ' Controllo che nel dataset di coordinamento ci sia corrispondenza alle tabelle che uso per 
                    ' la ricerca delle varie offerte relative ad un cliente
                    If objEntity.dsShared.Tables("TESTOFF").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un'offerta")
                        Return False
                    End If
                Case enumOggettoConsoleCRM.LEAD
                    If objEntity.dsShared.Tables("LEADS").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un lead")
                        Return False
                    End If

                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un'opportunità")
                        Return False
                    End If

            End Select

            ' Only reached when no case returned early; an exception in the Catch path leaves the
            ' default False.
            ConsoleCRM_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Creo array chiavi per offerte
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="bVisualizzazione">Se è True skippo il messaggio della selezione multipla</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function ConsoleCRM_CreaArrayValoriChiavi(ByVal oggetto As enumOggettoConsoleCRM, ByVal bVisualizzazione As Boolean, ByVal drCorrente As DataRow, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim objEntity As CLECRGLEA = Nothing
        Dim dtTestOff As New DataTable
        Dim bVisualizzaDocTutteVersioni As Boolean = True
        Dim bVisualizzaDocAzioni As Boolean = False
        Dim bVisualizzaDocFunzInt As Boolean = False
        Dim bVisualizzaDocOrdAcq As Boolean = False
        Dim bVisualizzaDocLead As Boolean = False

        Dim intCodiceRiferimento As Integer = 0

        Try

            If Not Test_BusinessFile() Then Return False

            ' All offer versions are shown only when the global option is on and the call comes
            ' from a view; insert paths always pass False for bVisualizzazione.
            bVisualizzaDocTutteVersioni = bVisualizzaDocTutteVersioniOfferteCRM And bVisualizzazione

            ' The new instance is assigned to the ByRef argument before any check, so on a False
            ' result the caller still holds an object that may be empty or partly filled.
            informazioniSalvataggio = New ClsBusSalvataggio
            objEntity = Entity
            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Return False

            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    ' Controllo che nel dataset di coordinamento ci sia corrispondenza alle tabelle che uso per 
                    ' la ricerca delle varie offerte relative ad un cliente
                    If objEntity.dsShared.Tables("TESTOFF").Rows.Count = 0 Then Return False

                    ' The forced-visibility check for registry BSCRGSOF must succeed before offer
                    ' keys are built; a False result stops here with no keys.
                    If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", bVisualizzaDocLead, bVisualizzaDocFunzInt, bVisualizzaDocAzioni, bVisualizzaDocOrdAcq, bVisualizzaDocAzioni, bVisualizzaDocAzioni) Then Return False

                    Dim strAziendaBusiness As String = oApp.Db.Nome
                    Dim strCodditt As String = NTSCStr(drCorrente("td_codditt"))
                    Dim strTipoLeading As String = NTSCStr(drCorrente("td_tipork"))
                    Dim intAnno As Integer = NTSCInt(drCorrente("td_anno"))
                    Dim strSerie As String = NTSCStr(drCorrente("td_serie"))
                    Dim intNumord As Integer = NTSCInt(drCorrente("td_numord"))
                    Dim intVers As Integer = NTSCInt(drCorrente("td_vers"))
                    ' Contract number and second order number are passed as zero, and dtTestOff is
                    ' a fresh empty table, so the offer keys rest only on the row's company, type,
                    ' year, series, number and version.
                    Dim intNumcont As Integer = 0
                    Dim intNumord2 As Integer = 0
                    If Not CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(strAziendaBusiness, strCodditt, strTipoLeading, intAnno, strSerie, intNumord, intVers, intNumcont, intNumord2, dtTestOff, bVisualizzaDocTutteVersioni, bVisualizzaDocOrdAcq, bVisualizzaDocLead, bVisualizzaDocFunzInt, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                Case enumOggettoConsoleCRM.LEAD
                    If objEntity.dsShared.Tables("LEADS").Rows.Count = 0 Then Return False

                    ' The customer linked to the lead becomes the reference registry code for the
                    ' keys; if no link is found, no keys are built and False is returned.
                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("le_codditt")), NTSCInt(drCorrente("le_codlead")), intCodiceRiferimento) Then Return False

                    Dim strAziendaBusiness As String = oApp.Db.Nome
                    Dim strCodditt As String = NTSCStr(drCorrente("le_codditt"))
                    Dim intCodlead As Integer = NTSCInt(drCorrente("le_codlead"))
                    Dim intCodAnagraficaRiferimento As Integer = intCodiceRiferimento

                    If Not CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio(strAziendaBusiness, strCodditt, intCodlead, intCodAnagraficaRiferimento, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then Return False

                    ' Dovrei recuperare il codice cliente del lead associato

                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("op_codditt")), NTSCInt(drCorrente("op_codlead")), intCodiceRiferimento) Then Return False

                    Dim strAziendaBusiness As String = oApp.Db.Nome
                    Dim strCodditt As String = NTSCStr(drCorrente("op_codditt"))
                    Dim intCodoppo As Integer = NTSCInt(drCorrente("op_codoppo"))
                    Dim intCodlead As Integer = NTSCInt(drCorrente("op_codlead"))
                    Dim strCodart As String = NTSCStr(drCorrente("op_codart"))
                    Dim intCodAnagraficaRiferimento As Integer = intCodiceRiferimento
                    If Not CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio(strAziendaBusiness, strCodditt, intCodoppo, intCodlead, strCodart, intCodAnagraficaRiferimento, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                Case enumOggettoConsoleCRM.ATTIVITA
                    ' At least one of the activity tables CRACT and CRAC2 must exist, and each one
                    ' present must have rows. For example, CRACT alone with two rows passes, while
                    ' CRACT with two rows and an empty CRAC2 fails.
                    If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Return False
                    If objEntity.dsShared.Tables.Contains("CRACT") AndAlso objEntity.dsShared.Tables("CRACT").Rows.Count = 0 Then Return False
                    If objEntity.dsShared.Tables.Contains("CRAC2") AndAlso objEntity.dsShared.Tables("CRAC2").Rows.Count = 0 Then Return False
                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("ca_codditt")), NTSCInt(drCorrente("ca_codlead")), intCodiceRiferimento) Then Return False

                    Dim strAziendaBusiness As String = oApp.Db.Nome
                    Dim strCodditt As String = NTSCStr(drCorrente("ca_codditt"))
                    Dim intCodcrac As Integer = NTSCInt(drCorrente("ca_codcrac"))
                    Dim intCodlead As Integer = NTSCInt(drCorrente("ca_codlead"))
                    Dim intCodAnagraficaRiferimento As Integer = intCodiceRiferimento

                    If Not CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(strAziendaBusiness, strCodditt, intCodcrac, intCodlead, intCodAnagraficaRiferimento, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            End Select

            ' Also reached for enum values outside the Select, which return True with an empty key
            ' list.
            Return True

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

#End Region

#Region "Business file - Scadenzario"

    ''' <summary>
    ''' Elemento che recupera le informazioni per le ricerche personalizzate su BusinessFile per visualizzazioni e inserimenti
    ''' </summary>
    ''' <param name="NomeDLL"></param>
    ''' <param name="codditt"></param>
    ''' <param name="codiceconto"></param>
    ''' <param name="datReg"></param>
    ''' <param name="numReg"></param>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <remarks></remarks>
    Private Sub GetRicercaPersonalizzata(ByVal NomeDLL As String, ByVal codditt As String, ByVal codiceconto As String, ByVal datReg As Date, ByVal numReg As Integer, ByRef informazioniSalvataggio As ClsBusSalvataggio)

        ' Adds up to two extra non-principal entries with ForzaRicerca set, each switched on by
        ' its own "S" option (case-insensitive) under OPZIONI for the given DLL name. They widen
        ' what the view searches beyond the registration's own keys.
        Dim strAziendaEsterna As String = ""
        Dim strCodiceDittaEsterna As String = ""
        Dim strEsitoDittaEsterna As String = ""
        Dim intIdProcesWokFlow As Integer
        Dim objINfo As ClsInfoSalvataggio

        ' The first entry searches the anagra table by company and account code, so documents of
        ' the schedule's customer or supplier appear as well.
        If Me.ocldBase.GetSettingBus(NomeDLL, "OPZIONI", ".", "VELTADEX_ViewDocCF", " ", " ", "").ToUpper = "S" Then

            objINfo = New ClsInfoSalvataggio
            objINfo.bPrincipale = False
            objINfo.ForzaRicerca = True
            objINfo.TabellaGestionale = "anagra"
            objINfo.ListCampiValore = New Dictionary(Of String, String)
            objINfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objINfo.ListCampiValore.Add("codditt", codditt)
            objINfo.ListCampiValore.Add("an_conto", codiceconto)
            informazioniSalvataggio.ListaInfoSalvataggio.Add(objINfo)
        End If

        If Me.ocldBase.GetSettingBus(NomeDLL, "OPZIONI", ".", "VELTADEX_ViewDocWF", " ", " ", "").ToUpper = "S" Then

            ' Reads the archive company configured for workflow into strAziendaEsterna, which then
            ' replaces the current company code in the workflow entry.
            Me.GetParamFE(Me.strDittaCorrente, 0, "WF_DittaBF", strAziendaEsterna, strCodiceDittaEsterna, strEsitoDittaEsterna)

            intIdProcesWokFlow = Me.ocldHhBusF.WorkFlow_GetByRegistrazione(codditt, datReg, numReg)

            ' Only a positive process id found for the registration's company, date and number
            ' adds the workflow entry; zero or less adds nothing.
            If intIdProcesWokFlow > 0 Then
                objINfo = New ClsInfoSalvataggio
                objINfo.bPrincipale = False
                objINfo.ForzaRicerca = True
                objINfo.TabellaGestionale = "LANBERIA_WF_vw_Proces"
                objINfo.ListCampiValore = New Dictionary(Of String, String)
                objINfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                objINfo.ListCampiValore.Add("codditt", strAziendaEsterna)
                objINfo.ListCampiValore.Add("ipr_idproces", intIdProcesWokFlow.ToString)
                informazioniSalvataggio.ListaInfoSalvataggio.Add(objINfo)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Visualizzazione da toolbar per la gestione degli eventi di visualizzazione e selezione per la console Crm
    '''
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub Scadenzario_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        ' Reuses the journal-entry key builder with the row's registration date and number, then
        ' adds the optional custom searches before opening the "PARTITARIO" view. The order
        ' matters, because GetRicercaPersonalizzata appends to the list created by the key
        ' builder.
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            If Not Me("Scadenzario_VisualizzazioneDaToolbar") Then Exit Sub
            If Not Scadenzario_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
            If Not PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), drCorrente("sc_numreg"), informazioniSalvataggio) Then Exit Sub

            ' "BNCGSCAD" is the DLL name under which the two view options are read.
            GetRicercaPersonalizzata("BNCGSCAD", NTSCStr(drCorrente("codditt")), CStr(drCorrente("sc_conto")), NTSCDate(drCorrente("sc_datreg")), drCorrente("sc_numreg"), informazioniSalvataggio)

            VisualizzazioneDaSdk("PARTITARIO", "", "*", "*", informazioniSalvataggio)


        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Funzione per verificare di testare gli eventi di di visualizzazione e selezione per la console Crm
    ''' </summary>
    ''' <param name="drCorrente"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function Scadenzario_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Dim objEntity As CLECGSCAD = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            objEntity = Entity

            ' Checks run in order: shared dataset present, at least one SCADEN row, then a current
            ' row, each with its own message. A missing SCADEN table throws and ends as False
            ' through the Catch.
            If objEntity.dsShared Is Nothing Then GestMessaggi("", False, "Datatable dati scadenzario non valorizzato") : Return False
            If objEntity.dsShared.Tables("SCADEN").Rows.Count = 0 Then GestMessaggi("", False, "Occorre selezionare una scadenza") : Return False
            If drCorrente Is Nothing Then GestMessaggi("", False, "Selezionare una scadenza") : Return False
            Scadenzario_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

#End Region

#End Region

#Region "Distinta base Articoli "

    ''' <summary>
    ''' Archiviazione automatica sovvrascrittura
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function DistintaBase_Archiviazione(ByVal codditt As String, ByVal codArt As String, ByVal codCategoria As Long, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Or evaluates both operands, so the call needs both the permission check and the
            ' module flag enabling archiving in non-interactive operations.
            If Not Me("DistintaBase_Archiviazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Return False

            ' Passing False for mass archiving means a failure is also shown as a message, besides
            ' being returned in strErrore.
            If Not EseguiArchiviazioneAutomaticaSovrascrittura("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, codCategoria, nomeFile, False, strErrore) Then Return False

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    Overridable Function EseguiArchiviazioneAutomaticaSovrascrittura(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String,
                                                                     ByVal registro As String, ByVal informazioniSalvataggio As ClsBusSalvataggio,
                                                                     ByVal codCategoria As Long, ByVal nomeFile As String, ByVal bArchiviazioneMassiva As Boolean,
                                                                     ByRef strErrore As String) As Boolean
        Try
            If Not Me("EseguiArchiviazioneAutomaticaSovrascrittura") Then Return False

            ' Fills identity and routing fields on the caller's object, which is changed in place.
            ' The company is taken from the Entity's current company, not from any codditt used to
            ' build the keys.
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = oApp.Db.Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = enumTipoProvenienza.NTS364_Documenti


            ' On failure in non-mass mode the error is shown. The generic text is used only when
            ' strErrore is empty and no error messages are queued. In mass mode nothing is shown
            ' and the caller must read strErrore.
            If Not objSdk.SDKIndicizzazioneAutomaticaSovrascrittura(informazioniSalvataggio, nomeFile, bArchiviazioneMassiva, codCategoria, strErrore) Then
                If Not bArchiviazioneMassiva Then
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then strErrore = "Errore in fase di archiviazione automatica"

                    GestMessaggi("", True, strErrore)
                End If

                Return False
            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    Overridable Sub DistintaBase_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Manual insert from the toolbar also requires the option that shows the archive
            ' button; with it off, the call exits silently.
            If Not Me("DistintaBase_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            InserimentoDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' visualizzazione del fascicolo articolo da distinta base
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Overridable Sub DistintaBase_Articolo_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' No explicit feasibility test here; the key builder's own Test_BusinessFile call is
            ' the only availability check before the view.
            If Not Me("DistintaBase_Articolo_VisualizzazioneDaToolbar") Then Exit Sub

            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

#Region "Generazione BArcode su tutti i livelli"
    ''' <summary>
    ''' Stampa del barcode con selezione delle etichette
    ''' </summary>
    ''' <param name="codArt">articolo selezionato</param>
    ''' <remarks></remarks>
    Overridable Sub DistintaBase_StampaBarcodeDaToolbar(ByVal codArt As String)
        ' Gets the item's barcode key, lets IntegraStringaBarcode complete it, and has the SDK
        ' build the print string before StampaBarcode runs. A failure at any step stops the print,
        ' and an SDK failure shows the SDK's error text.
        Dim StrStampa As String = ""
        Dim strChiave As String = ""
        Dim objEntity As CLEDBDIBA = Nothing
        Dim errore As String = ""

        Try
            If Not Me("DistintaBase_StampaBarcodeDaToolbar") Then Exit Sub

            objEntity = Entity
            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not ocldHhBusF.Articoli_GetInfoPerBarcode(objEntity.strDittaCorrente, codArt, strChiave) Then Exit Sub
            If Not IntegraStringaBarcode(objEntity, strChiave) Then Exit Sub

            If Not objSdk.CosruisciStringaPerBarcode_Articoli(codArt, StrStampa, errore) Then GestMessaggi("", True, errore) : Exit Sub
            Call StampaBarcode(False, StrStampa, "", strChiave)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub
#End Region

#Region "Funzione che si occupa della fascicolazione automatica e della creazione di un oggetto informazioniSalvataggio"
    ''' <summary>
    ''' Elemento che crea un informazioni salvataggio per effettuare la fascicolazione automatica
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Overridable Sub DistintaBase_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Not Me("DistintaBase_VisualizzaFascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub
            ' Fills informazioniSalvataggio for the item's automatic folder, which
            ' VisualizzaFascicoloAutomatico then opens under "ANAGRAFE_MAG".
            If Not Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniSalvataggio, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_MAG", informazioniSalvataggio)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Funzione per verificare di testare gli eventi di visualizzazione e selezione per la distinta base 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function DistintaBase_TestEventiBusinessFilePossibili() As Boolean
        ' The only condition checked is archive availability through Test_BusinessFile; otherwise
        ' the result is True.
        Dim objEntity As CLEDBDIBA = Nothing

        Try
            If Not Test_BusinessFile() Then Return False
            objEntity = Entity

            DistintaBase_TestEventiBusinessFilePossibili = True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Funzione di creazione di un item di tipo salvataggio per la gestione del mantenimento
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="codditt"></param>
    ''' <param name="codArticolo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function DistintaBase_Articolo_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String,
                                                                     ByVal codArticolo As String) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            ' A new object is assigned before the key builder runs, so even on False the caller
            ' receives an instance, possibly with an empty list.
            informazioniSalvataggio = New ClsBusSalvataggio

            If Not CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codArticolo, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            DistintaBase_Articolo_CreaArrayValoriChiavi = True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletion uses the database-version keys and the "VERSIONI_DB" object, not the item keys used
    ''' by archiving and viewing. It does not call Test_BusinessFile itself, and a False from the
    ''' key builder ends it silently.
    ''' </summary>
    Overridable Sub DistintaBase_Cancellazione(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            If Not Me("DistintaBase_Cancellazione") Then Exit Sub

            If Not VersioniDb_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            Call CancellaDati("VERSIONI_DB", informazioniSalvataggio)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub
#End Region
End Class
