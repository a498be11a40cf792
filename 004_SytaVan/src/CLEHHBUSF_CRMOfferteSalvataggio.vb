' Links a saved CRM offer to the document archive. CRM_Offerte_Salvataggio runs the whole save,
' working on the header ("TESTA") and body ("CORPO") tables of the entity's shared dataset. It
' first builds archive keys from those tables. It then moves archive records from the pre-save
' number and version (NumPreSalvataggioOffertaCRM, RevPreSalvataggioOffertaCRM) to the saved ones,
' deletes records for removed rows and refreshes row details. Last come automatic, barcode and
' manual archiving. CRM_OfferteRighe_GetRigheConDocAssociati sorts archived row keys into rows
' still present and rows removed, and both the row deletion and the row update are built on that
' split.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDHHBUSB
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities.Utility

Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.Utility


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


#Region "Dichiarazioni"


#End Region



    ''' <summary>
    ''' Returns True only when every step completes. Every early exit returns False, and so does any
    ''' exception, because the function falls through after GestException. The Finally block always
    ''' clears BusFCalledBySalva, turns the document and folder checks back on and resets the
    ''' licence-message suppression.
    ''' </summary>
    Public Function CRM_Offerte_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim tocrgsof As CLECRGSOF
        Dim numOld, revOld As Integer
        Dim StructPrimaryKeysOld As New Dictionary(Of String, Object)
        Dim StructPrimaryKeysNew As New Dictionary(Of String, Object)
        Dim bEntrambiSalvataggiOk As Boolean = True
        Dim strPrefissotabella = "bscrgsof"

        Dim bArchiviazioneAbilitata As Boolean = True

        Try
            ' Raised for the whole call and cleared again in Finally, so code that reads it during
            ' this call can tell it is running inside a save.
            BusFCalledBySalva = True

            If Not (IsModuloIntegrazioneAbilitatoArchivAutomatica()) Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            bArchiviazioneAbilitata = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive()

            ' Checks stay off for the rest of the save and are turned back on in Finally, even
            ' after an exception.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            tocrgsof = CType(Me.Entity, CLECRGSOF)
            ' Every later step reads Rows(0) of TESTA, so a header table with no row ends the call
            ' at this point.
            If tocrgsof.dsShared Is Nothing OrElse tocrgsof.dsShared.Tables.Count = 0 OrElse tocrgsof.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Return False
            End If

            ' Fills informazioniSalvataggio with the header keys. That object is reused below for
            ' the header update, automatic archiving, barcode archiving and manual insertion.
            If Not CRM_Offerte_CreaArrayValoriChiavi(False, tocrgsof.dsShared.Tables("TESTA"), tocrgsof.dsShared.Tables("CORPO"), informazioniSalvataggio) Then
                Return False
            End If

            '----------------------------------
            'BF10304 - VISUALIZZA - 13/02/2024
            If IsModuloVisualizzazioneAbilitato() Then
                ' In read-only mode nothing is saved. The read-only message goes back in
                ' strErrore, and a log entry records the document type, the series and whether
                ' this was an insert or an update.
                strErrore = MSG_BF00_READONLY
                Dim tipoDoc = NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
                Dim serie = NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
                Dim strOper As String
                strOper = String.Format("errore: {0} tipork: {1} serie: {2}", CStrSQL(NTSCStr(strErrore)), CStrSQL(tipoDoc), CStrSQL(serie))
                Dim LogPreVisualizza = CType(IIf(tocrgsof.bNew, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE), enumLogModuloOperazType)

                Me.ScriviLog_Modulo_BF00("CRM_Offerte_Salvataggio", LogPreVisualizza, strOper)
                Return False
            End If

            '----------------------------------

            If bArchiviazioneAbilitata Then
                ' For a new offer, the pre-save number and version become numOld and revOld. The
                ' saved number is then paired with IdArchRighePerDocNuovi for a mass update of the
                ' archive keys.
                If tocrgsof.bNew Then
                    numOld = NumPreSalvataggioOffertaCRM
                    revOld = RevPreSalvataggioOffertaCRM
                    StructPrimaryKeysOld.Add("mo_numord", NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")))
                    StructPrimaryKeysNew.Add("mo_numord", IdArchRighePerDocNuovi)

                    If Not AggiornamentoMassivoValoriBusSalvataggioDoc(StructPrimaryKeysOld, StructPrimaryKeysNew) Then
                        Return False
                    End If
                Else
                    ' For an existing offer, numOld and revOld hold the values now in the header.
                    ' The archive rows are then moved between the pre-save pair and these values.
                    numOld = NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc"))
                    revOld = NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_vers"))

                    If Not CRM_AggiornamentoDaGenerazioneNuovaOfferta(NumPreSalvataggioOffertaCRM, numOld, RevPreSalvataggioOffertaCRM, revOld, strErrore) Then
                        Return False
                    End If

                End If

                'cancellazione delle righe rimosse dall'offerta
                CRM_OfferteRighe_CancellazioneRigheRimosse(NumPreSalvataggioOffertaCRM, RevPreSalvataggioOffertaCRM)
                'effettuo salvataggio dopo aver eliminato le righe se no si genera errore in modifica in doc di trasporto

                If Not tocrgsof.bNew Then
                    ' Only existing offers update the header record here. New offers had their
                    ' keys handled by the mass update above.
                    AggiornaDati("CRM_OFFERTE", informazioniSalvataggio)
                End If

                ' This result also decides, further down, whether the versioned row folders are
                ' updated.
                bEntrambiSalvataggiOk = ChekArchiviazioneRighe(strPrefissotabella, NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")))

                If bEntrambiSalvataggiOk Then
                    CRM_OfferteRighe_AggiornamentoDati(NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_vers")))
                End If

            End If

            '$TOKEN_INDICATI_10106
            'DICHIARAZIONE: Promemoria disabilita avviso licenza
            If IsModuloBF_94_96_Abilitato() Then
                ' The 94_96 bundle forces archiving on whatever the earlier check returned, and
                ' switches off the licence warning until Finally.
                bArchiviazioneAbilitata = True

                'DICHIARAZIONE: Promemoria disabilita avviso licenza 2 
                NoMessLicenzaArchAutomBundle_94_96(True)
            End If

            Dim EsitoArchiviazioneAutomatica As enumArchAutoResultType = enumArchAutoResultType.NoArchAuto
            Dim bResult As Boolean = CRM_Offerte_ArchiviazioneAutomatica(informazioniSalvataggio, bArchiviazioneMassiva, strErrore, bArchiviazioneAbilitata, EsitoArchiviazioneAutomatica)

            ' A plain NoArchAuto failure stops the save only in mass archiving. In an interactive
            ' save it carries on to barcode and manual archiving.
            If Not bResult AndAlso EsitoArchiviazioneAutomatica = enumArchAutoResultType.NoArchAuto Then
                If bArchiviazioneMassiva Then
                    Return False
                End If

            ElseIf Not bResult AndAlso EsitoArchiviazioneAutomatica = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
                If Not bArchiviazioneMassiva Then
                    '04/10/2021: cambiato msg da error a warn
                    GestMessaggi("MSG_EXCLAMATION", False, strErrore)
                    ' Exit Try jumps past the rest of the block, including barcode and folder
                    ' handling. Finally still runs, and the function then ends returning False
                    ' even though only a warning was shown.
                    Exit Try
                Else
                    Return False
                End If
            End If

            'archiviazione barcodegenerico
            If strBarcodeGenerico.Trim <> "" Then
                ' Runs only when a generic barcode is given. The offer is identified by type,
                ' series and the fixed register "*".
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, _
                                                        "CRM_OFFERTE", _
                                                        NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                        NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                        "*", _
                                                        informazioniSalvataggio)
            End If

            'aggiornamento fascicolazione automatica associata all'offerta in generazione
            If bEntrambiSalvataggiOk Then
                ' Passes the saved number and version together with numOld and the pre-save
                ' version, so the folder can follow the offer to its new version.
                CRM_OfferteRighe_FascicolazioneAutomaticaAggiornamentoVersione(NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), numOld, RevPreSalvataggioOffertaCRM)
            End If
            CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione() 'solo se sono in generazione

            'FASCICOLO ELETTRONICO - NUOVA OFFERTA DA SDK: GESTIONE ARCHIVIAZIONE MANUALE
            If tocrgsof.bNew AndAlso VisualizzaMsgArchManualeDopoNuovo("BSCRGSOF", NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))) Then
                ' Asks only for a newly created offer, and only when the setting for this type
                ' asks for it. Answering NO still returns True; a failed insertion returns False.
                If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                    If Not InserimentoDaSdk("CRM_OFFERTE", NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio) Then Return False
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            If Not objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
            BusFCalledBySalva = False
            NoMessLicenzaArchAutomBundle_94_96(False)
        End Try
    End Function


    ''' <summary>
    ''' The archive rows needing new keys are those in the current pair (numNew, revNew) but not in
    ''' the old pair (numOld, revOld). For each such row, one dictionary holds the current number
    ''' and version, and the other holds the row's company, type, year, series and line with the old
    ''' number and version. The mass update receives both.
    ''' </summary>
    Public Function CRM_AggiornamentoDaGenerazioneNuovaOfferta(ByVal numOld As Integer, ByVal numNew As Integer, _
                                                                ByVal revOld As Integer, ByVal revNew As Integer, _
                                                                ByRef strErrore As String) As Boolean
        Dim tocrgsof As CLECRGSOF
        Dim dt As DataTable = Nothing
        Dim StructPrimaryKeysOld As New Dictionary(Of String, Object)
        Dim StructPrimaryKeysNew As New Dictionary(Of String, Object)

        Try
            '$TOKEN_INDICATI_10316
            If Not Me.IsFunctionEnabled("CRM_AggiornamentoDaGenerazioneNuovaOfferta") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            tocrgsof = CType(Me.Entity, CLECRGSOF)

            ' Example: numOld 120, numNew 120, revOld 2, revNew 2 gives no difference, so nothing
            ' is queried and the call succeeds.
            If numOld = numNew And revOld = revNew Then
                Return True
            End If

            If Not ocldHhBusF.CRM_Offerte_RigheInNuovoENonInVecchio(NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                                    NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                                    NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                                    NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                                    numOld, revOld, numNew, revNew, dt) Then
                Return False
            End If

            ' Built once outside the loop because the current number and version are the same for
            ' every row.
            StructPrimaryKeysOld.Add("mo_numord", numNew) '$TOKEN_INDICATI_10316
            StructPrimaryKeysOld.Add("mo_vers", revNew) '$TOKEN_INDICATI_10316

            If Not dt Is Nothing Then
                For Each r As DataRow In dt.Rows

                    ' Cleared on each pass so each row's key set replaces the previous row's
                    ' instead of adding duplicate keys.
                    StructPrimaryKeysNew.Clear()

                    StructPrimaryKeysNew.Add("codditt", r.Item("codditt"))
                    StructPrimaryKeysNew.Add("mo_tipork", r.Item("mo_tipork"))
                    StructPrimaryKeysNew.Add("mo_anno", r.Item("mo_anno"))
                    StructPrimaryKeysNew.Add("mo_serie", r.Item("mo_serie"))

                    StructPrimaryKeysNew.Add("mo_numord", numOld)
                    StructPrimaryKeysNew.Add("mo_vers", revOld)
                    StructPrimaryKeysNew.Add("mo_riga", r.Item("mo_riga"))

                    ' A failed mass update for one row neither stops the loop nor changes the
                    ' result.
                    AggiornamentoMassivoValoriBusSalvataggioDoc(StructPrimaryKeysOld, StructPrimaryKeysNew)
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    'TestEventiBusinessFilePossibili
    Public Function CRM_Offerte_TestEventiBusinessFilePossibili(ByVal bArchRiga As Boolean) As Boolean
        Dim tocrgsof As CLECRGSOF

        Try
            ' Gate for interactive archive actions on the offer.
            If Not Test_BusinessFile() Then
                Return False
            End If

            tocrgsof = CType(Me.Entity, CLECRGSOF)

            ' Document-level actions need a saved offer. Row-level actions (bArchRiga) are allowed
            ' on an unsaved one.
            If tocrgsof.bNew And Not bArchRiga Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il documento corrente")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    '$TOKEN_LOG_TRACCIATURA_EVENTI__INIZIO $TOKEN_M200
    Public Function CRM_OfferteRighe_GetRigheConDocAssociati(ByVal numOfferta As Integer, ByVal versOfferta As Integer, _
                                                    ByRef dtRighePresenti As DataTable, _
                                                    ByRef dtRigheEliminate As DataTable) As Boolean
        ' Compares archive entries for the offer's rows with the rows the offer still has. Rows
        ' found in both go to dtRighePresenti; archive keys whose line number no longer exists go
        ' to dtRigheEliminate.
        Dim infoSalvataggio As ClsBusSalvataggio = Nothing
        Dim tocrgsof As CLECRGSOF
        Dim dtRigheSG As New DataTable
        Dim colKey() As String = Nothing
        Dim dtDistinctKeysRigheSG As New DataTable
        Dim bResult As Boolean

        Dim rPresenti() As DataRow = Nothing

        Dim dtRighePresentiAll As DataTable = Nothing
        Try
            ' Outputs are cleared first, so a caller sees Nothing whenever the function returns
            ' early, including on success with nothing archived.
            dtRighePresenti = Nothing
            dtRigheEliminate = Nothing

            tocrgsof = CType(Me.Entity, CLECRGSOF)
            If Not Me.IsFunctionEnabled("CRM_OfferteRighe_GetRigheConDocAssociati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then
                Return False
            End If

            'CREO LA CHIAVE PER ESEGUIRE LA RICERCA NEL BUSSALVATAGGIODOC
            bResult = CRM_OfferteRighe_CreaArrayValoriChiavi(True, False, False, _
                                                            numOfferta, versOfferta, _
                                                            Nothing, infoSalvataggio)
            If Not bResult Then
                Return False
            End If

            ' Looks up every archived row entry that matches the offer key built just above.
            bResult = RicercaBusSalvataggioDoc(True, "CRM_OFFERTE_RIG", infoSalvataggio, dtRigheSG)
            If Not bResult Then
                Return False
            End If


            'SE NON TROVO NULLA IN BUSSALVATAGGIO DOC ESCO E VADO AVANTI CON IL SALVATAGGIO DELL'OFFERTA
            If dtRigheSG Is Nothing OrElse dtRigheSG.Rows.Count = 0 Then
                ' An offer with no archived rows is not an error. It returns True with both
                ' outputs left as Nothing.
                Return True
            End If


            'RECUPERO DAL BUS LE RIGHE DELL'OFFERTA
            dtRighePresentiAll = ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                            NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                            NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                            NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                            numOfferta, versOfferta)

            If dtRighePresentiAll Is Nothing OrElse dtRighePresentiAll.Rows.Count = 0 Then
                Return True
            End If


            ' ReDim to index 5 gives six elements, one for each key column listed below.
            ReDim colKey(5)
            colKey(0) = "mo_tipork"
            colKey(1) = "mo_anno"
            colKey(2) = "mo_serie"
            colKey(3) = "mo_numord"
            colKey(4) = "mo_riga"
            colKey(5) = "mo_vers"


            ' One archive row can have many entries. Taking distinct key tuples means each row
            ' line is judged once.
            dtDistinctKeysRigheSG = GetDistinctDataTable(dtRigheSG, colKey)


            dtRighePresenti = New DataTable
            dtRigheEliminate = New DataTable
            ' Clone copies only the structure, so the present rows keep the offer row layout and
            ' the removed rows keep the distinct-key layout.
            dtRighePresenti = dtRighePresentiAll.Clone()
            dtRigheEliminate = dtDistinctKeysRigheSG.Clone()

            For Each rSG As DataRow In dtDistinctKeysRigheSG.Rows
                rPresenti = dtRighePresentiAll.Select("mo_riga=" & NTSCInt(rSG.Item("mo_riga")))
                If rPresenti Is Nothing OrElse rPresenti.Length = 0 Then
                    'SE RIGA NON ESISTE PIU*
                    'WRITER -> CREO OGGETTO CON CAMPI CHIAVE RIGA ELIMINATA
                    dtRigheEliminate.ImportRow(rSG)
                Else
                    dtRighePresenti.ImportRow(rPresenti(0))
                End If

            Next



            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    '$TOKEN_LOG_TRACCIATURA_EVENTI__FINE

    Public Function CRM_OfferteRighe(ByVal numOfferta As Integer, ByVal versOfferta As Integer, _
                                     ByRef dtRighePresenti As DataTable) As Boolean
        ' Reads the offer's rows for the given number and version, using company, type, year and
        ' series from the header. It does no module checks, and it returns True unless an
        ' exception occurs.
        Dim tocrgsof As CLECRGSOF

        Try
            dtRighePresenti = Nothing
            tocrgsof = CType(Me.Entity, CLECRGSOF)
            'RECUPERO DAL BUS LE RIGHE DELL'OFFERTA
            dtRighePresenti = ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                            NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                            NTSCInt(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                            NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                             numOfferta, versOfferta)

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    'quando è fascicolato il doc di trasporto con la causale di ritorno e elimino una riga, devo eliminare anche il dettaglio del corpo fascicolato
    'facendo una bSalv al doc di trasporto. Se faccio una bSave completa mi va in errore, poichè non le singole righe.
    Public Function CRM_OfferteRighe_CancellazioneRigheRimosse(ByVal numOfferta As Integer, ByVal revOfferta As Integer) As Boolean
        ' Deletes archive links for offer rows that were removed since the last save.
        Dim infoSalvataggio As ClsBusSalvataggio
        Dim infoSalvataggioRighe As ClsInfoSalvataggio
        Dim dt As DataTable = Nothing
        Dim dtRigheEliminate As DataTable = Nothing

        Try
            '$TOKEN_INDICATI_10316
            If Not Me.IsFunctionEnabled("CRM_OfferteRighe_CancellazioneRigheRimosse") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then
                Return False
            End If

            'mi creo la chiave del doc di trasporto e le chiavi delle righe rimosse dall'offerta per eseguire le cancellazioni alle righe del corpo 
            'del doc di trasporto fascicolato  
            If Not CRM_OfferteRighe_GetRigheConDocAssociati(numOfferta, revOfferta, dtRigheEliminate, dt) Then
                Return False
            End If

            'SE NON TROVO NULLA IN BUSSALVATAGGIO DOC ESCO E VADO AVANTI CON IL SALVATAGGIO DELL'OFFERTA 
            'OGNI CHIAVE RELATIVA AD UNA RIGA RIMOSSA 
            If Not dt Is Nothing Then
                ' Each removed row gets its own save object, with one main entry on table "movoff"
                ' keyed by the company database name and the full row key. CancellaDati is then
                ' called once per row.
                For Each r As DataRow In dt.Rows
                    infoSalvataggio = New ClsBusSalvataggio
                    infoSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)
                    infoSalvataggioRighe = New ClsInfoSalvataggio
                    infoSalvataggioRighe.bPrincipale = True
                    infoSalvataggioRighe.TabellaGestionale = "movoff"
                    infoSalvataggioRighe.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggioRighe.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                    infoSalvataggioRighe.ListCampiValore.Add("codditt", NTSCStr(r("codditt")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_tipork", NTSCStr(r("mo_tipork")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_anno", NTSCStr(r("mo_anno")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_serie", NTSCStr(r("mo_serie")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_numord", NTSCStr(r("mo_numord")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_riga", NTSCStr(r("mo_riga")))
                    infoSalvataggioRighe.ListCampiValore.Add("mo_vers", NTSCStr(r("mo_vers")))
                    infoSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggioRighe)

                    CancellaDati("CRM_OFFERTE_RIG", infoSalvataggio)
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Refreshes the archive details of each offer row that is both archived and still present. The
    ''' sAggiornaRigheOfferte setting runs outside the Try: "N" skips the refresh, "C" asks first,
    ''' and any other value goes ahead.
    ''' </summary>
    Public Function CRM_OfferteRighe_AggiornamentoDati(ByVal numOfferta As Integer, ByVal versOfferta As Integer) As Boolean
        Dim infoSalvataggioRighe As ClsBusSalvataggio
        Dim dtRighePresenti As DataTable = Nothing
        Dim dtRigheEliminate As DataTable = Nothing
        Dim dtRigheToUpdate As DataTable = Nothing
        Dim tocrgsof As CLECRGSOF


        If sAggiornaRigheOfferte.ToString.ToUpper.Trim = "N" Then
            Return True
        ElseIf sAggiornaRigheOfferte.ToString.ToUpper.Trim = "C" Then
            If GestMessaggi("MSG_YESNO", False, "Si desidera aggiornare le informazioni contenute nelle righe dell'offerta in Business File?").RetValue = "NO" Then
                Return True
            End If
        End If

        Try
            '$TOKEN_INDICATI_10316
            tocrgsof = CType(Me.Entity, CLECRGSOF)

            If Not Me.IsFunctionEnabled("CRM_OfferteRighe_AggiornamentoDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then
                Return False
            End If

            'ottengo le righe presenti e le righe eliminate
            If Not CRM_OfferteRighe_GetRigheConDocAssociati(numOfferta, versOfferta, dtRighePresenti, dtRigheEliminate) Then
                Return False
            End If

            'mantengo solo le righe presenti e quindi aggiorno i dettagli
            If dtRighePresenti Is Nothing Then Return True
            dtRigheToUpdate = New DataTable
            dtRigheToUpdate = dtRighePresenti.Clone()

            For Each rPresenti As DataRow In dtRighePresenti.Rows
                infoSalvataggioRighe = New ClsBusSalvataggio
                ' The work table is emptied on each pass, so the key builder sees exactly one row
                ' per call.
                dtRigheToUpdate.Clear()
                dtRigheToUpdate.ImportRow(rPresenti)
                CRM_OfferteRighe_CreaArrayValoriChiavi(False, False, False, numOfferta, versOfferta, dtRigheToUpdate, infoSalvataggioRighe)
                'carico infoSalvataggio come se fosse sulla testata
                infoSalvataggioRighe.TipoOggetto = NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
                infoSalvataggioRighe.Serie = NTSCStr(tocrgsof.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
                ' Type, series and register are set the same way the header uses them. The fixed
                ' "*" register matches the other archive calls in this file.
                infoSalvataggioRighe.Registro = "*"

                AggiornaDati("CRM_OFFERTE_RIG", infoSalvataggioRighe, True)

            Next

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Builds the archive key set for an offer from its header row and its body rows. The offer's
    ''' lead is resolved to a customer id first. The body is reduced to distinct article codes, and
    ''' in display mode the display and folder options are loaded before CLEHHCRAR builds the keys.
    ''' </summary>
    Public Function CRM_Offerte_CreaArrayValoriChiavi(ByVal bVisualizzazione As Boolean, _
                                                      ByVal dtTesta As DataTable, _
                                                      ByVal dtCorpo As DataTable, _
                                                      ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim dtDistinctKeys As DataTable = Nothing
        Dim distinctKeyColumns() As String
        Dim idCliente As Integer = 0

        Dim bVisualizzazioneForzata As Boolean = False
        Dim bVisualizzazioneForzataAltriElementi As Boolean = False
        Dim bFascCommessa As Boolean = False

        Dim bBloccoFascic_AltriElementi_CRM As Boolean = False
        Dim bVisualizzaFascicoliArchiviati_AltriElementi_CRM As Boolean = False

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' Viewing all versions is forced only when the setting is on and the call is for
            ' display. Save calls never force it.
            bVisualizzazioneForzata = bVisualizzaDocTutteVersioniOfferteCRM And bVisualizzazione

            ' A new object is created on every call, so keys from an earlier call are never
            ' carried over, even when this call later fails.
            informazioniSalvataggio = New ClsBusSalvataggio

            If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(dtTesta.Rows(0).Item("codditt")), NTSCInt(dtTesta.Rows(0).Item("et_codlead")), idCliente) Then
                Return False
            End If

            ' One key column, so body rows with article codes A, A and B give two rows, A and B.
            ReDim distinctKeyColumns(0)
            distinctKeyColumns(0) = "ec_codart"
            dtDistinctKeys = GetDistinctDataTable(dtCorpo, distinctKeyColumns)

            ' The other-elements flags are loaded only in display mode. On save they all stay
            ' False.
            If bVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", bVisualizzazioneForzataAltriElementi, bFascCommessa, bBloccoFascic_AltriElementi_CRM, bVisualizzaFascicoliArchiviati_AltriElementi_CRM, bBloccoFascic_AltriElementi_CRM, bBloccoFascic_AltriElementi_CRM) Then

                    Return False
                End If
            End If

            ' The key list is written into informazioniSalvataggio.ListaInfoSalvataggio. If that
            ' step fails, the function returns False and the object it holds must not be relied
            ' on.
            If Not CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(oApp.Db.Nome, _
                                                        NTSCStr(dtTesta.Rows(0).Item("codditt")), _
                                                        NTSCStr(dtTesta.Rows(0).Item("et_tipork")), _
                                                        NTSCInt(dtTesta.Rows(0).Item("et_anno")), _
                                                        NTSCStr(dtTesta.Rows(0).Item("et_serie")), _
                                                         NTSCInt(dtTesta.Rows(0).Item("et_numdoc")), _
                                                         NTSCInt(dtTesta.Rows(0).Item("et_vers")), _
                                                         NTSCInt(dtTesta.Rows(0).Item("et_codlead")), _
                                                        idCliente, _
                                                        dtDistinctKeys, _
                                                        bVisualizzazioneForzata, _
                                                        bVisualizzaFascicoliArchiviati_AltriElementi_CRM, _
                                                        bVisualizzazioneForzataAltriElementi, _
                                                        bFascCommessa, _
                                                        informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

End Class
