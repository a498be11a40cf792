' Connects matricole records, chiamate and their attività to a document archive. Each toolbar or
' non-interactive entry point first passes a gate on Me(name) and, for archive actions, a flag. It
' then checks that the current record exists and is saved, and builds a ClsBusSalvataggio whose
' ListaInfoSalvataggio is filled by CLEHHCRAR with key values. Finally it hands that object to an
' archive call (view, insert, delete, update or automatic folder) under a fixed type:
' CS_MATRICOLA, CS_CHIAMATA or CS_ATTIVITA. Each row-based CreaArrayValoriChiavi reads columns and
' resolves a lead through ocldHhBusF, then delegates to a key-value overload. Every method catches
' exceptions into GestException, after which functions return their default False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__OBJ
Imports SytaVan.CLA__OBJ.CLN__OBJ
Imports SytaVan.CLA__ERR
Imports SytaVan.CLA__BASN


Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.GestoreBF
Imports Lanveren.Sdk.IntegrazioneSdk

Imports Lanveren.BusinessObject.Utilities


Imports System.Data.SqlClient
Imports System.Math


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Business File - Dichiarazione variabili"

#End Region

#Region "Business File - Programmatore"

#Region "Events/Anagrafica Matricole"

    ''' <summary>
    ''' Opens the archive viewer for the current matricola row. The gate, the saved-row test and key
    ''' building must all succeed; otherwise the sub ends after whatever message those checks show.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_VisualizzazioneDaToolbar(drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Me is indexed with the method's own name, and a False result ends the call before
            ' the row is examined.
            If Not Me("CS_AnagMatricole_VisualizzazioneDaToolbar") Then Exit Sub

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' The DataRow overload reads codditt, rl_matric, rl_codart, rl_conto and rl_coddest
            ' and resolves the lead before the key overload builds the list.
            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("CS_MATRICOLA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows the automatic folder for the current row; needs
    ''' bVisualizzaTastoArchiviazione as well as the Me gate.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_FascicoloAutomaticoDaToolbar(drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Or does not short-circuit, so both operands are evaluated; the sub exits if either
            ' one is False.
            If Not Me("CS_AnagMatricole_FascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' The last argument True asks for the not-allowed message to be shown, unlike the
            ' non-interactive save, which passes False. The folder keys come back in
            ' informazioniSalvataggio and go straight to VisualizzaFascicoloAutomatico.
            If Not CS_AnagMatricole_FascicolazioneAutomatica(drCorrente, False, informazioniSalvataggio, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CS_MATRICOLA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive delete driven by key values rather than a DataRow, so no saved-row test is
    ''' made. It is gated by IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive instead of
    ''' the toolbar flag.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_Cancellazione(codditt As String, codMatric As String, codArticolo As String, codCliFor As Integer)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Not Me("CS_AnagMatricole_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' 0 is passed as codLead. Unlike the DataRow path, no lead lookup happens here, so the
            ' keys carry lead 0.
            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codMatric, 0, codArticolo, codCliFor) Then Exit Sub

            CancellaDati("CS_MATRICOLA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive save in three steps: build save keys, run automatic foldering, then update
    ''' archived data. It returns True only when AggiornaDati has been reached.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_Salvataggio(codditt As String, codMatric As String, codArticolo As String, codCliFor As Integer) As Boolean
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Return Nothing in a Boolean function yields False, so a closed gate looks the same
            ' to the caller as a failed step.
            If Not Me("CS_AnagMatricole_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return Nothing

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codMatric, 0, codArticolo, codCliFor) Then Return False

            ' Folder keys live in a separate ClsBusSalvataggio from the save keys. A foldering
            ' failure returns False before AggiornaDati, so the update runs only after foldering
            ' succeeds.
            If Not CS_AnagMatricole_FascicolazioneAutomatica(codditt, codMatric, codArticolo, False, informazioniFascicolazione, False) Then Return False

            AggiornaDati("CS_MATRICOLA", informazioniSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Shared precondition for toolbar actions on a matricola row: the row must exist and carry no
    ''' pending changes.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean

        Try
            If Not Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una anagrafica già esistente")
                Return False
            End If

            ' Added rows (never saved) and Modified rows are refused; any other RowState passes.
            ' Example: a row edited after loading has RowState Modified and produces the
            ' save-first message with False returned.
            If drCorrente.RowState = DataRowState.Added Or
            drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'anagrafica matricole")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Turns the current row into key values and forwards them to the key overload. It returns
    ''' False with no keys when the row is Nothing or the lead lookup fails.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, drCorrente As DataRow) As Boolean
        Dim sCodDitt As String = ""
        Dim sCodMatric As String = ""
        Dim nCodLead As Integer = 0
        Dim sCodArticolo As String = ""
        Dim nCodClienteFornitore As Integer = 0
        Dim nCoddDest As Integer = 0

        Try
            If Not Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt")) 'cod ditta
            sCodMatric = NTSCStr(drCorrente("rl_matric")) 'codice matricola
            sCodArticolo = NTSCStr(drCorrente("rl_codart")) 'codice articolo
            nCodClienteFornitore = NTSCInt(drCorrente("rl_conto")) 'cod cliente fornitore

            ' The destination code is used only to find the lead linked to the customer/supplier;
            ' it is not passed to the key builder.
            nCoddDest = NTSCInt(drCorrente("rl_coddest"))

            ' nCodLead starts at 0 and is given to ClientiFornitori_GetLeadAssociato with company,
            ' account and destination. A failed lookup stops key building.
            If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(sCodDitt, nCodClienteFornitore, nCoddDest, nCodLead) Then Return False

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, sCodMatric, nCodLead, sCodArticolo, nCodClienteFornitore) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Always replaces informazioniSalvataggio with a new ClsBusSalvataggio before filling it, so
    ''' any object the caller passed in is discarded. The database name from oApp.Db.Nome goes to
    ''' the builder with the keys.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codMatric As String, codLead As Integer, codArticolo As String, codCliFor As Integer) As Boolean

        Try
            If Not Test_BusinessFile() Then Return False

            ' Allocated before the builder runs, so even when the builder fails the ByRef argument
            ' holds a new object.
            informazioniSalvataggio = New ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codMatric, codLead, codArticolo, codCliFor, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Row variant of automatic foldering. Its folder keys use only codditt, rl_matric and
    ''' rl_codart, fewer fields than the save keys. FascicolazioneAutomaticaPossibile must then
    ''' allow foldering before EseguiFascicolazioneAutomatica runs.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_FascicolazioneAutomatica(drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            ' Allocated first, so the ByRef result is a new object even when a later step returns
            ' False.
            informazioniFascicolazione = New ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("rl_matric")), NTSCStr(drCorrente("rl_codart")), informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_MATRICOLA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            ' bTemporaneo is passed through unchanged; the callers in this file all pass False.
            If Not EseguiFascicolazioneAutomatica("CS_MATRICOLA", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Key-value twin of the row variant, used by the non-interactive save; it runs the same three
    ''' steps in the same order.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_FascicolazioneAutomatica(codditt As String, codMatric As String, codArticolo As String, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            informazioniFascicolazione = New ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviFascicolazione(oApp.Db.Nome, codditt, codMatric, codArticolo, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_MATRICOLA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("CS_MATRICOLA", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Prints a barcode label for the current matricola. The description is the article's text plus
    ''' the matricola code, extended by IntegraStringaBarcode. The barcode string is built by objSdk
    ''' from the article and matricola codes.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_StampaBarcodeDaToolbar(drCorrente As DataRow)
        Dim sBarcode As String = ""
        Dim sDescrizione As String = ""
        Dim oAnagMatricEntita As SytaVan.CLECSAMAT = Nothing

        Dim sErrore As String = ""

        Dim sCodDitt As String = ""
        Dim sCodArticolo As String = ""
        Dim sCodMatricola As String = ""

        Try
            If Not Me("CS_AnagMatricole_StampaBarcodeDaToolbar") Then Exit Sub

            ' Entity is read as CLECSAMAT; its strDittaCorrente, not the row's codditt, is the
            ' company used for the article lookup.
            oAnagMatricEntita = Me.Entity

            sCodDitt = NTSCStr(drCorrente("codditt")) 'cod ditta
            sCodMatricola = NTSCStr(drCorrente("rl_matric")) 'codice matricola
            sCodArticolo = NTSCStr(drCorrente("rl_codart")) 'codice articolo

            ' This overload checks the entity's bNew flag rather than a row's RowState.
            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili() Then Exit Sub

            'Reperisco le informazioni associate all'articolo per il barcode
            If Not ocldHhBusF.Articoli_GetInfoPerBarcode(oAnagMatricEntita.strDittaCorrente, sCodArticolo, sDescrizione) Then Exit Sub

            ' Example: article text "Pump" and matricola "M01" give "Pump Matricola: M01" before
            ' the integration step.
            sDescrizione = sDescrizione & " Matricola: " & sCodMatricola

            'Integro la descrizione con eventuali informazioni inserite negli eventi associati
            If Not IntegraStringaBarcode(oAnagMatricEntita, sDescrizione) Then Exit Sub

            'Creo la stringa inserendo tra parentesi quadre le singole parti della stringa principale
            If Not objSdk.CosruisciStringaPerBarcode_CS_Matricole(sCodArticolo, sCodMatricola, sBarcode, sErrore) Then
                ' The builder's error text is shown and printing is skipped.
                GestMessaggi("", True, sErrore)
                Exit Sub
            End If

            'Lancio la stampa
            StampaBarcode(False, sBarcode, "", sDescrizione)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Precondition for entity-based actions: it refuses while the CLECSAMAT entity reports bNew.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_TestEventiBusinessFilePossibili() As Boolean

        Try
            If Not Test_BusinessFile() Then Return False

            ' CType throws if Entity is not a CLECSAMAT; the catch reports the exception and the
            ' function returns False.
            If CType(Entity, SytaVan.CLECSAMAT).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare.")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

#End Region

#Region "Events/Gestione Chiamate"

    ''' <summary>
    ''' Adds an archive entry for the current chiamata through InserimentoDaSdk. The row used is the
    ''' first one in the NNCHIAM table of the entity's shared dataset.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            ' Without a shared dataset drCorrente stays Nothing and the test below shows the
            ' "position on an existing call" message. An empty NNCHIAM table instead makes Rows(0)
            ' throw, which reaches GestException.
            If oGestChiamateEntita.dsShared IsNot Nothing Then
                drCorrente = oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows(0)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            ' Receives the same key set the viewer builds from the same row.
            InserimentoDaSdk("CS_CHIAMATA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the archiving action, but it ends in VisualizzazioneDaSdk and is not gated by
    ''' bVisualizzaTastoArchiviazione.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_VisualizzazioneDaToolbar") Then Exit Sub

            If oGestChiamateEntita.dsShared IsNot Nothing Then
                drCorrente = oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows(0)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("CS_CHIAMATA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Automatic folder for the current call. As for matricole, the interactive path passes True so
    ''' the not-allowed message is shown.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_FascicoloAutomaticoDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_FascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If oGestChiamateEntita.dsShared IsNot Nothing Then
                drCorrente = oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows(0)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_GestChiamate_FascicolazioneAutomatica(drCorrente, False, informazioniSalvataggio, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CS_CHIAMATA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive delete of a call's archive keys. It reads NNCHIAM row 0 directly, with no
    ''' RowState test.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_Cancellazione()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' The row overload is used here, so the lead is resolved from the row, unlike the
            ' matricole delete, which passes lead 0.
            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows(0)) Then Exit Sub

            CancellaDati("CS_CHIAMATA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive save for a call. It returns False when the dataset is missing or NNCHIAM has
    ''' no rows. Otherwise it builds save keys, runs foldering, then updates archived data.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_Salvataggio() As Boolean
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return Nothing

            ' OrElse short-circuits, so Tables is read only when dsShared exists.
            If oGestChiamateEntita.dsShared Is Nothing OrElse
               oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows.Count = 0 Then Return False

            drCorrente = oGestChiamateEntita.dsShared.Tables("NNCHIAM").Rows(0)

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Return False

            ' A foldering failure returns False before AggiornaDati is called.
            If Not CS_GestChiamate_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, False) Then Return False

            AggiornaDati("CS_CHIAMATA", informazioniSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Same rule as the matricole row test: the call row must exist and must not be Added or
    ''' Modified.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean

        Try
            If Not Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una chiamata esistente")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added Or
            drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la chiamata")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Reads company, call number, article, account, op_matric1, commessa and destination from the
    ''' call row. It then resolves the lead and forwards all of them to the key overload.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, drCorrente As DataRow) As Boolean
        Dim sCodDitt As String = ""
        Dim nCodChia As Integer = 0
        Dim sCodArticolo As String = ""
        Dim nCodClienteFornitore As Integer = 0
        Dim sCodMatricola As String = ""
        Dim nCodComme As Integer = 0
        Dim nCodLead As Integer = 0
        Dim nCoddDest As Integer = 0

        Try
            If Not Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt")) 'cod ditta
            nCodChia = NTSCInt(drCorrente("op_codchia")) 'cod chiamata
            sCodArticolo = NTSCStr(drCorrente("op_codart")) 'codice articolo
            nCodClienteFornitore = NTSCInt(drCorrente("op_conto")) 'cod cliente fornitore
            sCodMatricola = NTSCStr(drCorrente("op_matric1")) 'codice matricola
            nCodComme = NTSCInt(drCorrente("op_commeca")) 'cod commessa

            'Aggiunta gestione destinazione
            nCoddDest = NTSCInt(drCorrente("op_coddest"))
            ' The lead found here is passed on, and the key overload looks it up again from the
            ' same company, account and destination.
            If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(sCodDitt, nCodClienteFornitore, nCoddDest, nCodLead) Then Return False

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, nCodChia, sCodArticolo, nCodClienteFornitore, sCodMatricola, nCodComme, nCodLead, nCoddDest) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Unlike the matricole key overload, this one takes codDest and calls
    ''' ClientiFornitori_GetLeadAssociato itself before building keys. A failed lookup returns False
    ''' with no keys.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codChia As Integer, codArticolo As String, codCliFor As Integer, codMatric As String, codComme As Integer, codLead As Integer, codDest As Integer) As Boolean

        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio()

            If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, codCliFor, codDest, codLead) Then Return False

            ' codDest serves only the lead lookup and is not among the values given to
            ' CS_GestChiamate_CreazioneChiaviSalvataggio.
            If Not CLEHHCRAR.CS_GestChiamate_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codChia, codLead, codArticolo, codCliFor, codMatric, codComme, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Folder keys for a call use only codditt and op_codchia, followed by the same
    ''' possible-then-execute sequence under archive type CS_CHIAMATA.
    ''' </summary>
    Public Overridable Function CS_GestChiamate_FascicolazioneAutomatica(drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            informazioniFascicolazione = New ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_GestChiamate_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("op_codchia")), informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_CHIAMATA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("CS_CHIAMATA", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

#End Region

#Region "Events/Gestione Chiamate/Attività"

    ''' <summary>
    ''' Archiving for the first row of the ATTIVIT table, read straight from dsShared. If the
    ''' dataset or the row is absent, the resulting exception goes to GestException.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_ATTIVIT_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_ATTIVIT_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            ' Row 0 is fetched twice, once for the test and once for key building; both fetches
            ' return the same row.
            If Not CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(oGestChiamateEntita.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            If Not CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, oGestChiamateEntita.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            InserimentoDaSdk("CS_ATTIVITA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Viewer for the activity row, gated only by Me and not by bVisualizzaTastoArchiviazione.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_ATTIVIT_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_ATTIVIT_VisualizzazioneDaToolbar") Then Exit Sub

            If Not CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(oGestChiamateEntita.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            If Not CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, oGestChiamateEntita.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            VisualizzazioneDaSdk("CS_ATTIVITA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive delete of an activity's archive keys, built from the company and codAttp
    ''' rather than from a row.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_ATTIVIT_Cancellazione(coditt As String, codAttp As Integer)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oGestChiamateEntita As SytaVan.CLECSGCHI = Nothing

        Try
            oGestChiamateEntita = Me.Entity

            If Not Me("CS_GestChiamate_ATTIVIT_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' Zeros are passed for the last two arguments of the key-value overload.
            If Not CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, coditt, codAttp, 0, 0) Then Exit Sub

            CancellaDati("CS_ATTIVITA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

#End Region

#End Region

End Class
