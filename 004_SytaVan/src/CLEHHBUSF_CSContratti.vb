' Links activities, problems and contracts to the document archive through the SDK base class.
' Each toolbar or lifecycle entry point first passes the string indexer gate Me(...). It then
' checks the current DataRow and builds a ClsBusSalvataggio whose ListaInfoSalvataggio is filled
' by CLEHHCRAR for the current database. Finally it calls InserimentoDaSdk, VisualizzazioneDaSdk,
' CancellaDati, AggiornaDati or the folder and barcode routines with an archive code such as
' CS_CONTRATTI. Key building is split into two overloads per object: one reads key fields from a
' row, the other takes typed values and creates the container. Contract paths read the header from
' the first row of NNCONTRAS and the article lines from NNMOVCTRA in the entity's dsShared.
Imports SytaVan.CLN__STD
Imports SytaVan.CLEHHCRAR
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessObject.GestoreFramework

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Guard for activity operations. It returns True only when Test_BusinessFile passes and the
    ''' row exists with no pending insert or edit; the row checks show a message before failing.
    ''' After an exception GestException runs and the function falls through, so the result is the
    ''' Boolean default False.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Test d'ingresso dati
            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una attività esistente")
                Return False
            End If

            ' Test sullo stato della riga data
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'attività")
                ' Exit Function returns the default value False, so an unsaved activity blocks the
                ' operation just like a missing one.
                Exit Function
            End If

            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Row overload: reads the company code and the ap_codattp, ap_codchia and ap_codlead columns,
    ''' then delegates to the typed overload, which creates the container. A False from that
    ''' overload or from the business-file test is passed straight back.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean
        Dim strCodditt As String = ""
        Dim iCodAttp As Integer = 0
        Dim iCodChia As Integer = 0
        Dim iCodLead As Integer = 0
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Test d'ingresso dati
            If drCorrente Is Nothing Then Return False

            strCodditt = NTSCStr(drCorrente("codditt"))
            iCodAttp = NTSCInt(drCorrente("ap_codattp"))
            iCodChia = NTSCInt(drCorrente("ap_codchia"))
            iCodLead = NTSCInt(drCorrente("ap_codlead"))

            If Not CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, strCodditt, iCodAttp, iCodChia, iCodLead) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Typed overload: whatever object the caller passed ByRef is replaced by a new
    ''' ClsBusSalvataggio before CLEHHCRAR fills its list using oApp.Db.Nome. So the caller always
    ''' receives a fresh container when this point is reached, even if key creation then fails.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codAttp As Integer, codChia As Integer, codLead As Integer) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New ClsBusSalvataggio
            If Not CLEHHCRAR.CS_GestChiamate_Att_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codAttp, codChia, codLead, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ' CS_PROBLEMI
    Public Overridable Sub CS_ProblemiSoluzioni_ArchiviazioneDaToolbar(drCorrente As DataRow)
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Test standard da inserire nella fuzione all'interno del quale se gira come standard se si tratta di soluzione standard o meno
            If Not Me("CS_ProblemiSoluzioni_ArchiviazioneDaToolbar") Then Exit Sub

            ' Test d'ingresso dati
            If Not bVisualizzaTastoArchiviazione Then Exit Sub

            ' The row check runs before key building, so keys are built only from an existing,
            ' saved row.
            If Not CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente) Then Exit Sub

            ' Keys are built here just before insertion; objInfoSalvataggio is set only by the
            ' ByRef call above, never before it.
            Me.InserimentoDaSdk("CS_PROBLEMI", "", "*", "*", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Unlike archiving, viewing is not gated by bVisualizzaTastoArchiviazione. It runs whenever
    ''' the indexer gate and the row checks pass.
    ''' </summary>
    Public Overridable Sub CS_ProblemiSoluzioni_VisualizzazioneDaToolbar(drCorrente As DataRow)
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Test standard da inserire nella fuzione all'interno del quale se gira come standard se si tratta di soluzione standard o meno
            If Not Me("CS_ProblemiSoluzioni_VisualizzazioneDaToolbar") Then Exit Sub

            If Not CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente) Then Exit Sub

            Me.VisualizzazioneDaSdk("CS_PROBLEMI", "", "*", "*", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Non-interactive delete for a problem. Keys come directly from the company code and problem
    ''' number, with no DataRow or row-state check. The archive-module test replaces the
    ''' toolbar-visibility flag used by the interactive paths.
    ''' </summary>
    Public Overridable Sub CS_ProblemiSoluzioni_Cancellazione(coditt As String, codProb As Integer)
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Not Me("CS_ProblemiSoluzioni_Cancellazione") Then Exit Sub
            If Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(objInfoSalvataggio, coditt, codProb) Then Exit Sub

            Me.CancellaDati("CS_PROBLEMI", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Same guard as for activities, with record-level messages. An Added or Modified row yields
    ''' False through Exit Function, and an exception yields False after GestException.
    ''' </summary>
    Public Overridable Function CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Test d'ingresso dati
            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un record esistente")
                Return False
            End If

            ' Test sullo stato della riga data
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il record")
                Exit Function
            End If

            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)
        End Try
    End Function

    ' CS_PROBLEMI
    Public Overridable Function CS_ProblemiSoluzioni_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean
        Dim strCodditt As String = ""
        Dim iCodProb As Integer = 0
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Test d'ingresso dati
            If drCorrente Is Nothing Then Return False

            strCodditt = NTSCStr(drCorrente("codditt"))
            ' The problem is identified by company plus the tb_codprob column only; these two
            ' values are all the typed overload receives.
            iCodProb = NTSCInt(drCorrente("tb_codprob"))

            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(informazioniSalvataggio, strCodditt, iCodProb) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Typed problem overload: allocates a new container, replacing the caller's ByRef object, and
    ''' lets CLEHHCRAR fill its list for the current database.
    ''' </summary>
    Public Overridable Function CS_ProblemiSoluzioni_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codProb As Integer) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New ClsBusSalvataggio
            If Not CLEHHCRAR.CS_ProblemiSoluzioni_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codProb, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Sub CS_GestContratti_ArchiviazioneDaToolbar()
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing
        ' Contract state lives in the entity's shared dataset, so the entity is read first and
        ' cast to CLECSGSCO for access to dsShared.
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Test standard da inserire nella fuzione all'interno del quale se gira come standard se si tratta di soluzione standard o meno
            objScoEnt = Entity

            If Not Me("CS_GestContratti_ArchiviazioneDaToolbar") Then Exit Sub

            ' Test d'ingresso dati
            If Not bVisualizzaTastoArchiviazione Then Exit Sub

            ' When dsShared is Nothing, drCorrente stays Nothing and the guard below reports that
            ' no contract is selected.
            If objScoEnt.dsShared IsNot Nothing Then
                drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)
            End If
            If Not CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' Besides the header row, the NNMOVCTRA table is passed so that the contract's article
            ' codes become part of the archive keys.
            If Not CS_GestContratti_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente, objScoEnt.dsShared.Tables("NNMOVCTRA")) Then Exit Sub

            Me.InserimentoDaSdk("CS_CONTRATTI", "", "*", "*", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Viewing, like the problem path, skips the bVisualizzaTastoArchiviazione test that archiving
    ''' applies.
    ''' </summary>
    Public Overridable Sub CS_GestContratti_VisualizzazioneDaToolbar()
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Test standard da inserire nella fuzione all'interno del quale se gira come standard se si tratta di soluzione standard o meno
            objScoEnt = Entity

            If Not Me("CS_GestContratti_VisualizzazioneDaToolbar") Then Exit Sub

            If objScoEnt.dsShared IsNot Nothing Then
                drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)
            End If
            If Not CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_GestContratti_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente, objScoEnt.dsShared.Tables("NNMOVCTRA")) Then Exit Sub

            Me.VisualizzazioneDaSdk("CS_CONTRATTI", "", "*", "*", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Shows the automatic folder of the current contract once the same gate, flag and row checks
    ''' as archiving have passed.
    ''' </summary>
    Public Overridable Sub CS_GestContratti_FascicoloAutomaticoDaToolbar()
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Test standard da inserire nella fuzione all'interno del quale se gira come standard se si tratta di soluzione standard o meno
            objScoEnt = Entity

            If Not Me("CS_GestContratti_FascicoloAutomaticoDaToolbar") Then Exit Sub

            ' Test d'ingresso dati
            If Not bVisualizzaTastoArchiviazione Then Exit Sub

            If objScoEnt.dsShared IsNot Nothing Then
                drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)
            End If
            If Not CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' bTemporaneo is False and the last argument is True. This makes a refused folder be
            ' reported to the user, and the filled folder keys then go to
            ' VisualizzaFascicoloAutomatico.
            If Not CS_GestContratti_FascicolazioneAutomatica(drCorrente, False, objInfoSalvataggio, True) Then Exit Sub

            Me.VisualizzaFascicoloAutomatico("CS_CONTRATTI", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Non-interactive delete of the current contract's archive data, gated by the archive-module
    ''' test instead of the toolbar flag.
    ''' </summary>
    Public Overridable Sub CS_GestContratti_Cancellazione()
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            If Not Me("CS_GestContratti_Cancellazione") Then Exit Sub
            If Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            objScoEnt = Entity

            ' Unlike the toolbar paths, a missing dataset or an empty NNCONTRAS table ends the
            ' call silently before any row is read.
            If objScoEnt.dsShared Is Nothing OrElse objScoEnt.dsShared.Tables("NNCONTRAS").Rows.Count = 0 Then Exit Sub
            drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)

            If Not CS_GestContratti_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente, objScoEnt.dsShared.Tables("NNMOVCTRA")) Then Exit Sub

            Me.CancellaDati("CS_CONTRATTI", objInfoSalvataggio)

        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Save-time hook. It returns True only when key building, automatic archiving, automatic
    ''' folder creation and AggiornaDati are all reached. Any False or exception before that yields
    ''' False.
    ''' </summary>
    Public Overridable Function CS_GestContratti_Salvataggio() As Boolean
        Dim objInfoSalvataggio As ClsBusSalvataggio = Nothing
        Dim objInfoFascicolazione As ClsBusSalvataggio = Nothing
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            objScoEnt = Entity

            If Not Me("CS_GestContratti_Salvataggio") Then Return False
            If Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            If objScoEnt.dsShared Is Nothing OrElse objScoEnt.dsShared.Tables("NNCONTRAS").Rows.Count = 0 Then Return False
            drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)

            If Not CS_GestContratti_CreaArrayValoriChiavi(objInfoSalvataggio, drCorrente, objScoEnt.dsShared.Tables("NNMOVCTRA")) Then Return False

            ' Automatic archiving runs first with the save keys. If it fails, folder creation and
            ' the key update are both skipped.
            If Not CS_GestContratti_ArchiviazioneAutomatica(drCorrente, objInfoSalvataggio) Then Return False

            ' Folder keys go into their own container, objInfoFascicolazione. The user message
            ' flag is False because this runs without interaction.
            If Not CS_GestContratti_FascicolazioneAutomatica(drCorrente, False, objInfoFascicolazione, False) Then Return False

            ' Only the save keys, not the folder keys, are passed to AggiornaDati.
            Me.AggiornaDati("CS_CONTRATTI", objInfoSalvataggio)
            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Function
    ''' <summary>
    ''' Contract guard. Unlike the activity and problem guards it has no row-state test, so a row
    ''' with pending changes passes as long as it exists.
    ''' </summary>
    Public Overridable Function CS_GestContratti_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Test d'ingresso dati
            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un contratto esistente")
                Return False
            End If

            'A ENTRAMBI SERVE PER LA FASCICOLAZIONE E STAMPA BARCODE E ALTRO
            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Row overload for contracts. It reads company, contract number, account (nnc_conto) and
    ''' nnc_commeca from the header. It also derives an article table from the movement lines before
    ''' delegating.
    ''' </summary>
    Public Overridable Function CS_GestContratti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow, ByVal dtNnmovctra As DataTable) As Boolean
        Dim arrchiave() As String = Nothing

        Dim dtDistinctArticoli As DataTable

        Dim strCodditt As String = ""
        Dim iNumContr As Integer = 0
        Dim iCodCliFor As Integer = 0
        Dim iCodComme As Integer = 0
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If drCorrente Is Nothing Then
                Return False
            End If

            strCodditt = NTSCStr(drCorrente("codditt"))
            iNumContr = NTSCInt(drCorrente("nnc_numcontr"))
            iCodCliFor = NTSCInt(drCorrente("nnc_conto"))
            iCodComme = NTSCInt(drCorrente("nnc_commeca"))

            ' A one-element array naming nnr_codart is the column list handed to
            ' GetDistinctDataTable. For example, ReDim arrchiave(0) gives exactly one slot, index
            ' 0.
            ReDim arrchiave(0)
            arrchiave(0) = "nnr_codart"
            ' The resulting table, not the raw movement table, is what the typed overload and
            ' CLEHHCRAR receive as article data.
            dtDistinctArticoli = GetDistinctDataTable(dtNnmovctra, arrchiave)

            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggio, strCodditt, iNumContr, iCodCliFor, dtDistinctArticoli, iCodComme) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Typed contract overload: creates a new container and lets CLEHHCRAR fill it from the
    ''' database name, contract identifiers, article table and commessa code. Note that codComme
    ''' comes last here, after the article table.
    ''' </summary>
    Public Overridable Function CS_GestContratti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, numContr As Integer,
                                                                       codCliFor As Integer, dtDistinctArticoli As DataTable, codComme As Integer) _
        As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New ClsBusSalvataggio
            If Not CLEHHCRAR.CS_GestContratti_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, numContr, codCliFor, dtDistinctArticoli, codComme,
                                                                         informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Prints a barcode label for the current contract. The label text is built from the archive
    ''' object's extended description and the contract number, and the barcode string comes from the
    ''' SDK.
    ''' </summary>
    Public Overridable Sub CS_GestContratti_StampaBarcodeDaToolbar()
        Dim strBarcode As String = ""
        Dim objScoEnt As CLECSGSCO = Nothing
        Dim strTypeBarcode As String = ""
        Dim strString1 As String = ""
        Dim objCollezioneTipoOggetto As ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strMessaggioErrore As String = ""
        Dim drCorrente As DataRow = Nothing
        Dim strnnc_numcontr As String = ""

        Try
            objScoEnt = Entity

            If Not Me("CS_GestContratti_StampaBarcodeDaToolbar") Then Exit Sub

            If objScoEnt.dsShared IsNot Nothing Then
                drCorrente = objScoEnt.dsShared.Tables("NNCONTRAS").Rows(0)
            End If
            If Not CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            Dim strCoditt = NTSCStr(drCorrente("codditt"))
            ' NTSCInt gives the contract number as an integer, which is stored in a String
            ' variable. Later lines pass that text to the SDK and convert it back for the caption.
            strnnc_numcontr = NTSCInt(drCorrente("nnc_numcontr"))

            ' A False from the lookup ends the routine without printing. A successful lookup with
            ' an empty or Nothing collection still proceeds, leaving the description empty.
            If Not objSdk.TrovaCodInternaOggetto("CS_CONTRATTI", "", objCollezioneTipoOggetto) Then
                Exit Sub
            End If

            If Not objCollezioneTipoOggetto Is Nothing AndAlso objCollezioneTipoOggetto.Count > 0 Then
                ' Only the first entry of the collection supplies the caption prefix.
                strTypeBarcode = objCollezioneTipoOggetto(0).DescrizioneEstesa
            End If

            ' Caption example: with description "Contratto" and number 42, strString1 becomes
            ' "Contratto num. 42". With no description found it becomes " num. 42".
            strString1 = strTypeBarcode & " num. " & NTSCInt(strnnc_numcontr)
            ' The caption is passed ByRef to the overridable hook, so a derived class can change
            ' it or return False to cancel printing.
            If Not IntegraStringaBarcodeCS_Contratti(objScoEnt, strString1) Then Exit Sub

            ' The barcode content is built from the contract number text alone. On failure the
            ' SDK's error text is shown through GestMessaggi and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_Cs_Contratti(strnnc_numcontr, strBarcode, strMessaggioErrore) Then
                GestMessaggi("", True, strMessaggioErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcode, "", strString1)

        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' As written it leaves the caption unchanged and returns True. Being Overridable with a ByRef
    ''' string, it lets a derived class extend the label text or stop the print by returning False.
    ''' </summary>
    Public Overridable Function IntegraStringaBarcodeCS_Contratti(objEntity As CLE__BASN, ByRef strInfoBarcode As String) As Boolean
        Try
            Return True

        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Builds folder keys for a contract from company and contract number only, then checks and
    ''' runs automatic folder creation. bVisMsgFascicolazioneNonAmmessa controls whether a refusal
    ''' is shown, and bTemporaneo is passed through unchanged.
    ''' </summary>
    Public Overridable Function CS_GestContratti_FascicolazioneAutomatica(ByVal drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try

            ' The ByRef container is replaced before keys are added, so the caller gets this new
            ' object even when a later step returns False.
            informazioniFascicolazione = New ClsBusSalvataggio

            Dim strCoditt As String = NTSCStr(drCorrente("codditt"))
            Dim iNumeroContratto As Integer = NTSCInt(drCorrente("nnc_numcontr"))
            If Not CLEHHCRAR.CS_GestContratti_CreazioneChiaviFascicolazione(oApp.Db.Nome, strCoditt, iNumeroContratto, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            ' The permission check uses the same container, so it sees exactly the keys just
            ' built. A refusal returns False without attempting the folder.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_CONTRATTI", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False
            If Not EseguiFascicolazioneAutomatica("CS_CONTRATTI", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Function
    ''' <summary>
    ''' Archives a printed contract automatically, but only when the archive allows it for
    ''' CS_CONTRATTI and the contract has at least one renewal.
    ''' </summary>
    Public Overridable Function CS_GestContratti_ArchiviazioneAutomatica(ByVal drCorrente As DataRow, ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim IdDocumento As Integer = 0
        Dim strFilesToInsert() As String = Nothing
        Dim sNote As String = ""
        Dim iNumRinnovo As Integer = 0
        Dim strCodditt As String = ""
        Dim iNnc_numcontr As Integer = 0

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' IdDocumento starts at 0 and is handed on to EseguiArchiviazioneAutomatica below. A
            ' False here ends the method before any database read.
            If Not ArchiviazioneAutomaticaPossibile("CS_CONTRATTI", "", "*", "*", IdDocumento) Then Return False

            strCodditt = NTSCStr(drCorrente("codditt"))
            iNnc_numcontr = NTSCInt(drCorrente("nnc_numcontr"))

            ' Reads the highest renewal number for this company and contract into iNumRinnovo. If
            ' that read fails, the method returns False.
            If Not ocldHhBusF.CS_GesContratti_GetMaxRinnovo(strCodditt, iNnc_numcontr, iNumRinnovo) Then Return False

            ' With no renewal (0), nothing is generated or archived, yet the method still returns
            ' True. In that case the save path goes on to folder creation.
            If iNumRinnovo > 0 Then
                ' Creazione Anteprima Stampa contratto
                If Not CS_GestContratti_GeneraPDF(strCodditt, iNnc_numcontr, iNumRinnovo, strFilesToInsert) Then Return False

                ' Esecuzione inserimento generico
                If Not EseguiArchiviazioneAutomatica("CS_CONTRATTI", "", "*", "*", informazioniSalvataggio, IdDocumento, strFilesToInsert, False, sNote) Then Return False
            End If

            Return True
        Catch ex As Exception
            ' In caso di errore imprevisto
            GestException(ex)

        End Try
    End Function
End Class
