' Reconciles stored records with a ledger entry when a document is posted, and handles the same
' kinds of records for job orders. After posting, it moves records from an old entry key to the
' new one, late-associates the document headers and passive e-invoices tied to the new entry, runs
' automatic filing and writes the posting and VAT references back onto the document header. Each
' operation builds a list of key items (table name, principal flag, field/value pairs starting
' with the database name and codditt) and hands it to inherited routines such as
' AssociazioneTardiva, CancellaDati or InserimentoDaSdk. Job-order toolbar actions first validate
' the selected row, then build keys from it. Every routine routes exceptions to GestException, so
' a function that throws before setting its result returns False.
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Fatture"
    ''' <summary>
    ''' Reads the new entry's date and number from dtTestMag. Passing numOldReg as 0 skips the
    ''' re-keying block, so only late association, filing and write-back run. Returns False for a
    ''' missing row, a failed gate, a failed key build or no documents linked to the new entry, and
    ''' True only after every required step has run.
    ''' </summary>
    Public Overridable Function Contabilizzazione(dtTestMag As DataRow, _
                                                    dataOldReg As Date,
                                                    numOldReg As Integer) As Boolean

        ' These are the values used when the row does not supply them. sTipoReg stays "0" unless
        ' the registry lookup replaces it, and "0" later blocks the VAT write-back.
        Dim dataReg As Date = #01/01/1900#
        Dim numReg As Integer = 0
        Dim codditt As String = ""
        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim dtRegCont As DataTable = Nothing
        Dim sTipoReg As String = "0"
        Dim sCausale As String = " "
        Dim dtRegIva As System.Data.DataTable = Nothing
        Dim dtInfoPrimaNota As System.Data.DataTable = Nothing

        Try
            If dtTestMag Is Nothing Then
                Contabilizzazione = False
                Exit Function
            End If

            ' Uses And rather than AndAlso, so the indexer check and the module-enabled property
            ' are both always evaluated; both must be true to continue.
            If Not (Me("Contabilizzazione") And IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive) Then
                Contabilizzazione = False
                Exit Function
            End If

            codditt = NTSCStr(dtTestMag("codditt"))
            ' A null registration date falls back to the same value as the initial one. Formatting
            ' to a day/month/year string and parsing it back drops any time part, so later keys
            ' and lookups use the date alone.
            dataReg = NTSCDate(Format(IIf(dtTestMag.IsNull("tm_datregef"), #01/01/1900#, dtTestMag("tm_datregef")), "dd/MM/yyyy"))
            numReg = NTSCInt(dtTestMag("tm_numregef"))


            ' A nonzero old number means the document was already linked to an earlier entry.
            ' References are first repointed in the data layer, then records keyed to the old
            ' entry are deleted, then the remaining associations are rewritten from the old key to
            ' the new one.
            If numOldReg <> 0 Then
                ocldHhBusF.PrimaNota_AggiornaRiferimentiFattElettrAttiva(codditt, dataOldReg, numOldReg, dataReg, numReg, CLN__STD.NTSCStr(dtTestMag("tm_tipork")), _
                                                                         CLN__STD.NTSCInt(dtTestMag("tm_anno")), CLN__STD.NTSCStr(dtTestMag("tm_serie")), CLN__STD.NTSCInt(dtTestMag("tm_numdoc")))

                infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                ' A failed key build returns False before anything is deleted, but only after the
                ' reference update above has already run.
                If Not Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione(infoSalvataggio.ListaInfoSalvataggio, codditt, dataOldReg, numOldReg) Then
                    Contabilizzazione = False
                    Exit Function
                End If
                'Cancellazione dei record associati al docuemento contabilizzato
                CancellaDatiNonProprietari("PRIMA_NOTA", infoSalvataggio)
                'Cancellazione degli eventuali record associati dopo la cancellazione dei record del docuemento contabilizzato
                infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                ' Receives the new and old date/number pairs together, so the association keys can
                ' be rewritten from the old entry to the new one.
                If Not Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg, numOldReg, dataOldReg) Then
                    Contabilizzazione = False
                    Exit Function
                End If
                CambiaChiaviAssociazione("PRIMA_NOTA", infoSalvataggio)

            End If

            'Associazione tardiva

            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            ' The builder returns False when no document headers are linked to the new entry. That
            ' ends the whole method with False before filing and write-back.
            If Not Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg) Then
                Contabilizzazione = False
                Exit Function
            End If
            ' AssociazioneTardiva receives one principal testmag key per linked document, followed
            ' by the non-principal prinot key of the new entry.
            AssociazioneTardiva("PRIMA_NOTA", infoSalvataggio)

            Dim infoFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
            ' Keeps the late-association key set for filing. infoSalvataggio may be replaced below
            ' with the reference-change keys, in which case the two variables hold different key
            ' sets.
            infoFascicolazione = infoSalvataggio
            ' A missing or empty result skips the registry lookup, the category update and
            ' automatic filing. It also leaves dtRegIva as Nothing, so the VAT write-back below is
            ' skipped too.
            dtInfoPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, dataReg, numReg)
            If Not dtInfoPrimaNota Is Nothing AndAlso dtInfoPrimaNota.Rows.Count > 0 Then

                ' A failed registry lookup for the new entry returns False before any category
                ' update or filing takes place.
                If Not PrimaNota_CercaInfoRegistro(codditt, dataReg, numReg, sTipoReg, sCausale) Then
                    Contabilizzazione = False
                    Exit Function
                End If

                'Riferimnenti modificati
                infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                If Not Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg) Then
                    Contabilizzazione = False
                    Exit Function
                End If

                ' Fetches the VAT register data for the entry, filtered by the causale and the
                ' register type converted to an integer. Only the write-back below uses it.
                dtRegIva = ocldHhBusF.PrimaNota_GetInfoRegIvaByPrimaNota(codditt, dataReg, numReg, sCausale, NTSCInt(sTipoReg))

                ' Passes the entry's stored pn_causale from dtInfoPrimaNota alongside the causale
                ' and register type from the registry lookup, so the category update sees both
                ' causali.
                Call AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", infoSalvataggio, NTSCStr(dtInfoPrimaNota.Rows(0)("pn_causale")), sCausale, sTipoReg)

            End If

            ' Tags the filing key set with the DOC_MAG object code before automatic filing.
            infoFascicolazione.CodiceOggetto = "DOC_MAG"

            If Not dtInfoPrimaNota Is Nothing AndAlso dtInfoPrimaNota.Rows.Count > 0 Then
                ' Filing takes both the reference-change keys and the late-association keys, with
                ' the same causale and register values passed to the category update.
                PrimaNota_FascicolazioneAutomatica(infoSalvataggio, infoFascicolazione, True, NTSCStr(dtInfoPrimaNota.Rows(0)("pn_causale")), sCausale, sTipoReg, True, False, False)
            End If

            ' The ledger and VAT fields are copied onto the document header only when the
            ' document-to-entry link is stored. A failed link skips both steps but does not make
            ' the method return False.
            If ocldHhBusF.DocMag_SetLegameRegPrimaNota(codditt, CLN__STD.NTSCStr(dtTestMag("tm_tipork")), CLN__STD.NTSCInt(dtTestMag("tm_anno")), CLN__STD.NTSCStr(dtTestMag("tm_serie")), _
                                          CLN__STD.NTSCStr(dtTestMag("tm_numDoc")), numReg, dataReg) Then

                ' pn_escomp is taken from the first row only. With no rows, the header's ledger
                ' data is left unchanged.
                dtRegCont = ocldHhBusF.PrimaNota_GetInfoContabByPrimaNota(codditt, dataReg, numReg)

                If Not dtRegCont Is Nothing AndAlso dtRegCont.Rows.Count > 0 Then
                    ocldHhBusF.DocMag_SetDatiRegContByPrinot(codditt, CLN__STD.NTSCStr(dtTestMag("tm_tipork")), CLN__STD.NTSCInt(dtTestMag("tm_anno")), CLN__STD.NTSCStr(dtTestMag("tm_serie")), _
                                          CLN__STD.NTSCStr(dtTestMag("tm_numDoc")), CLN__STD.NTSCInt(dtRegCont.Rows(0)("pn_escomp")))
                End If

                'Se esistono riferimenti anche alla registrazione iva
                If Not dtRegIva Is Nothing AndAlso dtRegIva.Rows.Count > 0 And sTipoReg <> "0" Then

                    ' Runs only when VAT rows exist and the register type is not "0". It copies
                    ' mi_tregiva, mi_nregiva, mi_numpro, mi_alfpro and mi_dtcomiva from the first
                    ' VAT row only.
                    ocldHhBusF.DocMag_SetDatiRegIvaByMovIva(codditt, CLN__STD.NTSCStr(dtTestMag("tm_tipork")), CLN__STD.NTSCInt(dtTestMag("tm_anno")), CLN__STD.NTSCStr(dtTestMag("tm_serie")), _
                                                                 CLN__STD.NTSCStr(dtTestMag("tm_numDoc")), CLN__STD.NTSCStr(dtRegIva.Rows(0)("mi_tregiva")), CLN__STD.NTSCInt(dtRegIva.Rows(0)("mi_nregiva")), _
                                                                    CLN__STD.NTSCInt(dtRegIva.Rows(0)("mi_numpro")), CLN__STD.NTSCStr(dtRegIva.Rows(0)("mi_alfpro")), CLN__STD.NTSCDate(dtRegIva.Rows(0)("mi_dtcomiva")))

                End If

            End If

            'FATTURE ELETTRONICHE PASSIVE
            'Associazione tardiva DETTAGLIO ELETTRONICHE PASSIVE

            'Questo elabora la prima nota della fattura elettronica passiva (tabella LANBERIA_FEPA_Fatture)
            If Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg) Then
                ' The builder replaces infoSalvataggio's list with the passive e-invoice keys plus
                ' the entry key. When no passive invoices are linked it returns False, and this
                ' step is skipped without failing the method.
                AssociazioneTardiva("PRIMA_NOTA", infoSalvataggio)
            End If

            ' Reached only when every required step has passed. An exception goes to GestException
            ' and leaves the Boolean default of False.
            Contabilizzazione = True

        Catch ex As Exception
            GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Creazione array valore chiavi per la cancellazione dele registrazioni contabili
    ''' </summary>
    ''' <param name="listaInformazioniSalvataggio"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione(ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), _
                                                                                         codditt As String, dataReg As Date, numReg As Integer) As Boolean

        ' Builds exactly one principal prinot key for deleting the old entry: the database name,
        ' codditt, the date as a dd/MM/yyyy string and the number as text (for example, 57 becomes
        ' "57").
        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing


        Try
            If Not Me("Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione") Then
                Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione = False
                Exit Function
            End If

            ' Replaces whatever list the caller passed in, so any earlier keys in it are
            ' discarded.
            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

            'testata Registrazione Contabile

            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            With infoSalvataggio

                .bPrincipale = True

                .TabellaGestionale = "prinot"
                .ListCampiValore = New Dictionary(Of String, String)
                .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                .ListCampiValore.Add("codditt", codditt)
                .ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
                .ListCampiValore.Add("pn_numreg", NTSCStr(numReg))

                listaInformazioniSalvataggio.Add(infoSalvataggio)

            End With

            Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Adds one principal testmag key for each document header linked to the new entry, then
    ''' appends the entry's own prinot key as non-principal. With three linked documents the list
    ''' holds four items, with the prinot key last.
    ''' </summary>
    Public Overridable Function Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva(ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), _
                                                                                         codditt As String, nuovaDataReg As Date, nuovaNumReg As Integer) As Boolean

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
        Dim dtFatture As System.Data.DataTable = Nothing

        Try
            If Not Me("Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva") Then
                Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva = False
                Exit Function
            End If

            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

            dtFatture = ocldHhBusF.Contablilizzazione_GetListaFatture(codditt, nuovaDataReg, nuovaNumReg)
            ' A Nothing table adds no rows, so it reaches the False return below just as an empty
            ' table does.
            If Not dtFatture Is Nothing Then

                Dim dr As DataRow = Nothing

                For Each dr In dtFatture.Rows

                    infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
                    With infoSalvataggio

                        .bPrincipale = True

                        .TabellaGestionale = "testmag"
                        .ListCampiValore = New Dictionary(Of String, String)
                        .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                        .ListCampiValore.Add("codditt", codditt)
                        .ListCampiValore.Add("tm_tipork", NTSCStr(dr("tm_tipork")))
                        .ListCampiValore.Add("tm_anno", NTSCStr(dr("tm_anno")))
                        .ListCampiValore.Add("tm_serie", NTSCStr(dr("tm_serie")))
                        .ListCampiValore.Add("tm_numdoc", NTSCStr(dr("tm_numdoc")))

                        listaInformazioniSalvataggio.Add(infoSalvataggio)

                    End With

                Next

            End If

            ' Checked before the prinot key is appended, so Count here equals the number of linked
            ' documents. Zero means there is nothing to associate, and the caller stops.
            If listaInformazioniSalvataggio.Count = 0 Then
                Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva = False
                Exit Function
            End If

            'Effettuo il passaggio del riferimento a tutti i record associati alla nuova chiave
            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            With infoSalvataggio
                'Si aggiornano i riferimenti per tutti i record associati
                .bPrincipale = False

                .TabellaGestionale = "prinot"
                .ListCampiValore = New Dictionary(Of String, String)
                .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                .ListCampiValore.Add("codditt", codditt)
                .ListCampiValore.Add("pn_datreg", NTSCStr(Format(nuovaDataReg, "dd/MM/yyyy")))
                .ListCampiValore.Add("pn_numreg", NTSCStr(nuovaNumReg))

                listaInformazioniSalvataggio.Add(infoSalvataggio)
            End With

            Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as the testmag builder, but each passive invoice is keyed by ie_nome_fattura
    ''' and ie_id_sdi in LANBERIA_FEPA_Fatture. The entry key is still added last as non-principal.
    ''' </summary>
    Public Overridable Function Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive(ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), _
                                                                                                         codditt As String, nuovaDataReg As Date, nuovaNumReg As Integer) As Boolean

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
        Dim dtFatture As System.Data.DataTable = Nothing

        Try
            If Not Me("Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive") Then
                Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive = False
                Exit Function
            End If

            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

            dtFatture = ocldHhBusF.Contablilizzazione_GetListaFatturePassive(codditt, nuovaDataReg, nuovaNumReg)
            If Not dtFatture Is Nothing Then

                Dim dr As DataRow = Nothing

                For Each dr In dtFatture.Rows

                    infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
                    With infoSalvataggio

                        .bPrincipale = True

                        .TabellaGestionale = "LANBERIA_FEPA_Fatture"
                        .ListCampiValore = New Dictionary(Of String, String)
                        .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                        .ListCampiValore.Add("codditt", codditt)
                        .ListCampiValore.Add("ie_nome_fattura", NTSCStr(dr("ie_nome_fattura")))
                        .ListCampiValore.Add("ie_id_sdi", NTSCStr(dr("ie_id_sdi")))

                        listaInformazioniSalvataggio.Add(infoSalvataggio)

                    End With

                Next

            End If

            ' With no passive invoices the function returns False, which Contabilizzazione treats
            ' as nothing to associate rather than as an error.
            If listaInformazioniSalvataggio.Count = 0 Then
                Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive = False
                Exit Function
            End If

            'Effettuo il passaggio del riferimento a tutti i record associati alla nuova chiave
            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            With infoSalvataggio
                'Si aggiornano i riferimenti per tutti i record associati
                .bPrincipale = False

                .TabellaGestionale = "prinot"
                .ListCampiValore = New Dictionary(Of String, String)
                .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                .ListCampiValore.Add("codditt", codditt)
                .ListCampiValore.Add("pn_datreg", NTSCStr(Format(nuovaDataReg, "dd/MM/yyyy")))
                .ListCampiValore.Add("pn_numreg", NTSCStr(nuovaNumReg))

                listaInformazioniSalvataggio.Add(infoSalvataggio)
            End With

            Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva_FEPassive = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Fatture Elettroniche Passive"

    ''' <summary>
    ''' Derives a flag from the BloccaPrimaNotaAutoIntegra parameter, then lets the data layer fill
    ''' dttOut with the integrative self-invoice entries to exclude, according to that flag.
    ''' </summary>
    Public Overridable Function EscludiTipiAutofattura(codditt As String, ByRef dttOut As DataTable) As Boolean
        Try

            ' verifica se le fatture elettroniche estere vanno chiuse con autofatture o no
            Dim bNonChiudereConAutofattura As Boolean = True
            Dim AutoIntegr As String = ""
            Dim db As String = ""
            Dim note As String = ""
            Dim pardef As String = "BloccaPrimaNotaAutoIntegra"
            ' The flag starts True and becomes False only when the parameter is read and its
            ' trimmed, upper-cased value is not S. So " s " keeps True, "N" gives False, and a
            ' failed read keeps True.
            If ocldHhBusF.GetParamFE(codditt, 0, pardef, AutoIntegr, db, note) Then
                If AutoIntegr.Trim.ToUpper <> "S" Then
                    bNonChiudereConAutofattura = False
                End If
            End If

            ' ricavo dalle tabelle le registrazioni contabili di autofattura integrativa da escludere dal riporto
            EscludiTipiAutofattura = ocldHhBusF.EscludiTipiAutofattura(codditt, bNonChiudereConAutofattura, dttOut)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Function

#End Region

#Region "Commesse"

    ''' <summary>
    ''' Requires the indexer check and bVisualizzaTastoArchiviazione, a valid saved job-order row,
    ''' and keys built from that row. It then inserts through the SDK under COMMESSE, passing "*"
    ''' for two of the arguments.
    ''' </summary>
    Public Overridable Sub Commesse_ArchiviazioneDaToolbar(nomeTabella As String, drCorrente As DataRow)

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not (Me("Commesse_ArchiviazioneDaToolbar") And bVisualizzaTastoArchiviazione) Then Exit Sub

            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, False, "", 0, drCorrente) Then
                Exit Sub
            End If
            InserimentoDaSdk("COMMESSE", "", "*", "*", infoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' When drCorrente is supplied, the caller's informazioniFascicolazione is replaced by keys
    ''' built from the row. When it is Nothing, the object passed in is used as it is, which is how
    ''' Commesse_Salva calls it. Filing runs only if FascicolazioneAutomaticaPossibile approves, and
    ''' bVisMsgFascicolazioneNonAmmessa is forwarded to that check.
    ''' </summary>
    Public Overridable Function Commesse_FascicolazioneAutomatica(drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try

            If Not drCorrente Is Nothing Then

                informazioniFascicolazione = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

                If Not Commesse_CreaArrayValoriChiavi(informazioniFascicolazione, False, "", 0, drCorrente) Then
                    Commesse_FascicolazioneAutomatica = False
                    Exit Function
                End If

            End If

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "COMMESSE",
                                                     "", "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Commesse_FascicolazioneAutomatica = False
                Exit Function
            End If

            ' bTemporaneo is forwarded unchanged. A failure here returns False, so the folder
            ' viewer below stops.
            If Not EseguiFascicolazioneAutomatica("COMMESSE", "", bTemporaneo, informazioniFascicolazione) Then
                Commesse_FascicolazioneAutomatica = False
                Exit Function
            End If

            Commesse_FascicolazioneAutomatica = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds keys from the explicit codditt and job number without a row, then files them. The
    ''' filing result is ignored.
    ''' </summary>
    Public Overridable Sub Commesse_Salva(codditt As String, codCommessa As Integer)

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try

            If Not (Me("Commesse_Salva") And IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive) Then Exit Sub

            If Not Commesse_CreaArrayValoriChiavi(informazioniSalvataggio, True, codditt, codCommessa, Nothing) Then
                Exit Sub
            End If

            Commesse_FascicolazioneAutomatica(Nothing, False, informazioniSalvataggio, False)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Files the selected job order first, passing True for the not-allowed message flag. The
    ''' folder is opened only when filing succeeded, using the keys that filing filled into
    ''' informazioniVisualizza.
    ''' </summary>
    Public Overridable Sub Commesse_VisualizzaFascicoloAutomaticoDaToolbar(nomeTabella As String, drCorrente As DataRow)

        Dim informazioniVisualizza As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not (Me("Commesse_VisualizzaFascicoloAutomaticoDaToolbar") And bVisualizzaTastoArchiviazione) Then Exit Sub

            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            If Not Commesse_FascicolazioneAutomatica(drCorrente, False, informazioniVisualizza, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("COMMESSE", informazioniVisualizza)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other toolbar actions, this one is gated only by the indexer check and not by
    ''' bVisualizzaTastoArchiviazione.
    ''' </summary>
    Public Overridable Sub Commesse_VisualizzazioneDaToolbar(nomeTabella As String, drCorrente As DataRow)

        Dim infoVisualizzazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not (Me("Commesse_VisualizzazioneDaToolbar")) Then Exit Sub

            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            If Not Commesse_CreaArrayValoriChiavi(infoVisualizzazione, False, "", 0, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("COMMESSE", "", "*", "*", infoVisualizzazione)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Commesse_StampaBarcodeDaToolbar(nomeTabella As String, drCorrente As DataRow)

        Dim strChiaviBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim messaggio As String = ""
        Try

            If Not Me("Commesse_StampaBarcodeDaToolbar") Then Exit Sub
            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub
            ' A null co_descr1 leaves just the "Commessa: " label. The overridable hook below may
            ' then change this text.
            strInfoBarcode = "Commessa: " & NTSCStr(IIf(drCorrente.IsNull("co_descr1"), "", drCorrente("co_descr1")))
            If Not Commesse_IntegraStringaBarcode(drCorrente, strInfoBarcode) Then Exit Sub

            ' The barcode key string is built from the job number co_comme. On failure the
            ' returned message is passed to GestMessaggi and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_Commesse(NTSCInt(drCorrente("co_comme")), strChiaviBarcode, messaggio) Then
                GestMessaggi("", True, messaggio)
                Exit Sub
            End If

            StampaBarcode(False, strChiaviBarcode, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True without touching strInfoBarcode. An override can change the barcode text
    ''' through the ByRef parameter, or return False to stop printing.
    ''' </summary>
    Public Overridable Function Commesse_IntegraStringaBarcode(drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try

            Commesse_IntegraStringaBarcode = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Deletes the stored records for the job order identified by codditt and number, after the
    ''' indexer and module-enabled checks pass.
    ''' </summary>
    Public Overridable Sub Commesse_Cancellazione(codditt As String, codCommessa As Integer)

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not (Me("Commesse_Cancellazione") And IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive) Then Exit Sub

            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, True, codditt, codCommessa, Nothing) Then
                Exit Sub
            End If

            CancellaDati("COMMESSE", infoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Requires Test_BusinessFile to pass, the entity's dsShared to hold rows in nomeTabella, and a
    ''' current row that is not newly added. A table name missing from dsShared gives Nothing, so
    ''' the Rows access throws. An entity that is not CLECICOMM makes the cast throw. Both cases
    ''' return False through GestException.
    ''' </summary>
    Public Overridable Function Commesse_TestEventiBusinessFilePossibili(nomeTabella As String, drCorrente As DataRow) As Boolean
        Dim clsEnt As CLECICOMM = Nothing
        Try
            If Not Test_BusinessFile() Then
                Commesse_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            clsEnt = CType(Entity, CLECICOMM)
            With clsEnt
                If .dsShared Is Nothing OrElse Not .dsShared.Tables.Count > 0 OrElse Not .dsShared.Tables(nomeTabella).Rows.Count > 0 Then
                    GestMessaggi("", False, "Occorre selezionare una commessa")
                    Commesse_TestEventiBusinessFilePossibili = False
                    Exit Function
                End If

                ' A row still in the Added state has not been saved, so operations keyed on it are
                ' refused. A Nothing row throws here and yields False.
                If drCorrente.RowState = DataRowState.Added Then
                    GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la commessa")
                    Commesse_TestEventiBusinessFilePossibili = False
                    Exit Function
                End If
            End With

            Commesse_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' After the checks pass, replaces informazioniSalvataggio with a new container. With
    ''' bValoriPassatiDaFuori False, codditt and co_comme are read from drCorrente, and a missing
    ''' row returns False. With True, the passed codditt and codCommessa are used instead.
    ''' </summary>
    Public Overridable Function Commesse_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, bValoriPassatiDaFuori As Boolean, codditt As String, codCommessa As Integer, Optional drCorrente As DataRow = Nothing) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Commesse_CreaArrayValoriChiavi = False
                Exit Function
            End If

            If Not bValoriPassatiDaFuori AndAlso drCorrente Is Nothing Then
                Commesse_CreaArrayValoriChiavi = False
                Exit Function
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            If Not bValoriPassatiDaFuori Then
                codditt = NTSCStr(drCorrente("codditt"))
                codCommessa = NTSCStr(drCorrente("co_comme"))
            End If

            ' The key list is filled by CLEHHCRAR together with the database name. On failure the
            ' caller still receives the new container but gets False.
            If Not CLEHHCRAR.Commesse_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codCommessa, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Commesse_CreaArrayValoriChiavi = False
                Exit Function
            End If

            Commesse_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)

        End Try

    End Function

#End Region

End Class
