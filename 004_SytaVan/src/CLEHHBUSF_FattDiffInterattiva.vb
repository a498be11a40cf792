' Handles the archive side of a stock document held in the entity's shared dataset, meaning its
' TESTMAG header row and its ELENCODDT list. FattDiffInterattiva_CreaArrayValoriChiavi turns those
' tables, plus database lookups, into the key list of a ClsBusSalvataggio. The save and delete
' paths then hand that list to AggiornaDati, CancellaDati, automatic archiving, barcode archiving
' and SDK insertion. For document types "K" and "(" with an electronic passive invoice name,
' saving and deleting also set or clear links between the document, its accounting entry and that
' invoice. Saving sets BusFCalledBySalva, the SDK document-folder control suppression and the
' 94_96 no-message flag, and its Finally block resets all three on every exit.
Imports System.IO
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities
Imports SytaVan.CLN__STD

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf &
'                            "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'                            "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'                            "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"

    Public Overridable Sub FattDiffInterattiva_Cancellazione(ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try

            ' Callers must have loaded dsShared; when it is missing, has no tables or TESTMAG has
            ' no header row, the method returns silently and deletes nothing.
            Dim oEntity As CLEVEFDIN = DirectCast(Me.Entity, CLEVEFDIN)
            If oEntity.dsShared Is Nothing OrElse oEntity.dsShared.Tables.Count = 0 OrElse _
            oEntity.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Return
            End If

            Dim strTipoRk As String = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork"))
            ' Archive data is left untouched when the indexed check on this object for the
            ' operation name fails or archiving is not enabled for non-interactive operations; in
            ' read-only visualization mode the refused delete is still logged as DELETE.
            If Not Me("FattDiffInterattiva_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then

                'Scrittura log modulo BF00
                If IsModuloVisualizzazioneAbilitato Then
                    Dim strErrore As String = MSG_BF00_READONLY
                    Dim intAnno As Short = NTSCInt(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_anno"))
                    Dim strSerie As String = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_serie"))
                    Dim intNumeroProt As Integer = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc"))
                    Dim strParLog As String
                    strParLog = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}", _
                                              CStrSQL(NTSCStr(strErrore)), CStrSQL(strTipoRk), intAnno, _
                                              CStrSQL(strSerie), intNumeroProt)
                    ScriviLog_Modulo_BF00("FattDiffInterattiva_Cancellazione",
                                          CLEHHBUSF.enumLogModuloOperazType.DELETE, strParLog)

                End If
                Return

            End If

            ' Only document types K and ( with a non-empty invoice name carry invoice links, so
            ' only those are unlinked before the delete.
            If (strTipoRk = "K" Or strTipoRk = "(") AndAlso Not String.IsNullOrEmpty(nomeFattElettrPass) Then

                Dim bOK As Boolean
                Dim intNumRegPrimaNota As Integer
                Dim datRegPrimaNota As Date = #1/1/1900#
                Dim strCodDittaPrimaNota As String = ""
                Dim strErrore As String = ""

                ' Called with False here and True on save; here the document keys are passed as
                ' empty or zero, so only the invoice name and SDI id identify the link. A failed
                ' call ends the delete before CancellaDati runs.
                bOK = ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(False, "", CShort(0), "", CInt(0), nomeFattElettrPass, idSdiFattElettrPass, "")
                If bOK = False Then
                    Exit Sub
                End If

                intNumRegPrimaNota = 0
                strCodDittaPrimaNota = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("codditt"))
                ' Unlike the save path, the registration date and number come from the in-memory
                ' header row, not from a fresh DocMag_GetTesta read.
                datRegPrimaNota = NTSCDate(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_datregef"))
                intNumRegPrimaNota = NTSCInt(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_numregef"))
                ' A registration counts as present only with a positive number and a date later
                ' than the initial default; otherwise the accounting-entry link is left alone.
                If intNumRegPrimaNota > 0 And datRegPrimaNota > NTSCDate("#1/1/1900#") Then
                    Dim dtPrimaNota As DataTable = Nothing
                    dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(strCodDittaPrimaNota, datRegPrimaNota, intNumRegPrimaNota)
                    ' The accounting-entry link is cleared only when PrimaNota_InfoPrimaNota
                    ' returns no rows for the header's company, date and number; the unlink call
                    ' itself uses strDittaCorrente, and its failure stops before CancellaDati.
                    If dtPrimaNota Is Nothing OrElse dtPrimaNota.Rows.Count = 0 Then

                        bOK = ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(False, NTSCStr(oEntity.strDittaCorrente), datRegPrimaNota, intNumRegPrimaNota, nomeFattElettrPass, idSdiFattElettrPass, strErrore)
                        If bOK = False Then
                            Exit Sub
                        End If

                    End If
                End If

            End If

            ' Keys are rebuilt from the current header and ELENCODDT tables so CancellaDati
            ' targets this document's archive entries; if building fails nothing is deleted.
            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, oEntity.dsShared.Tables("TESTMAG"), oEntity.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then
                Exit Sub
            End If

            CancellaDati("DOC_MAG", informazioniSalvataggio)

        Catch ex As Exception
            ' Exceptions are reported through GestException and not rethrown, so the caller gets
            ' no signal that the delete failed.
            GestException(ex)
        End Try
    End Sub

    Public Overridable Function FattDiffInterattiva_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String, ByRef strErrore As String) As Boolean

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniSalvataggio_Fascicoli As Utility.ClsBusSalvataggio = Nothing
        Dim oEntity As CLEVEFDIN = Nothing
        Dim bControllaEnableArchivAutomatico As Boolean = True
        Try

            ' Set before any check so archive calls made during the save can see they come from
            ' here; the Finally block clears it on every exit, including the early returns.
            BusFCalledBySalva = True

            ' Without the automatic-archiving integration the save fails with this text in
            ' strErrore, before the entity is even read.
            If Not IsModuloIntegrazioneAbilitatoArchivAutomatica Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            ' Captured before the 94_96 check below may force it to True; it decides whether
            ' existing documents are updated in the archive and whether automatic archiving
            ' reports a licence failure.
            bControllaEnableArchivAutomatico = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive

            oEntity = DirectCast(Me.Entity, CLEVEFDIN)

            If oEntity.dsShared Is Nothing OrElse oEntity.dsShared.Tables.Count = 0 OrElse
            oEntity.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Return False
            End If

            ' Document-folder checks in the SDK stay off for the rest of the save and are switched
            ' back on in Finally.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' Keys are built once, before the read-only check, so the same informazioniSalvataggio
            ' serves update, archiving, barcode archiving and SDK insertion.
            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, oEntity.dsShared.Tables("TESTMAG"), oEntity.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then
                Return False
            End If

            Dim TipoRK As String = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork"))
            Dim TM_anno As Short = NTSCInt(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_anno"))
            Dim TM_Serie As String = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_serie"))
            Dim TM_Numdoc As Integer = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc"))
            ' In read-only visualization mode nothing is written: the attempt is logged as INSERT
            ' for a new entity or UPDATE for an existing one, and the save fails with
            ' MSG_BF00_READONLY.
            If IsModuloVisualizzazioneAbilitato Then
                strErrore = MSG_BF00_READONLY
                Dim strParLog As String
                strParLog = String.Format("errore: {0} tm_tipork: {1} tm_anno: {2} tm_serie: {3} tm_numdoc: {4}", _
                                          CStrSQL(NTSCStr(strErrore)), CStrSQL(TipoRK), TM_anno, CStrSQL(TM_Serie), TM_Numdoc)
                Dim enumOperazLog As CLEHHBUSF.enumLogModuloOperazType = CInt(IIf(oEntity.bNew, CLEHHBUSF.enumLogModuloOperazType.INSERT, CLEHHBUSF.enumLogModuloOperazType.UPDATE))
                ScriviLog_Modulo_BF00("FattDiffInterattiva_Salvataggio", enumOperazLog, strParLog)
                Return False
            End If

            ' A negative document number ends the save successfully with no archiving, linking or
            ' folder work; Finally still resets the flags.
            If TM_Numdoc < 0 Then
                Return True
            End If

            ' New documents are skipped here because they have no archive entries yet; they
            ' receive them through automatic archiving and the prompt further down.
            If bControllaEnableArchivAutomatico AndAlso Not oEntity.bNew Then
                AggiornaDati("DOC_MAG", informazioniSalvataggio)
            End If

            ' When this bundle module is enabled the licence flag is forced to True, so the
            ' user-licence failure cannot occur, and licence messages are suppressed until Finally
            ' turns them back on.
            If IsModuloBF_94_96_Abilitato Then
                'Test licenza documenti elettronici e comunque
                'non gestisco errore licenza per articoli in quanto in frmvedpro disattivo il modulo
                'ad inserimento riga
                bControllaEnableArchivAutomatico = True
                NoMessLicenzaArchAutomBundle_94_96(True)
            End If

            ' Starts as NoArchAuto, and the archiving call overwrites it only on its first two
            ' failures, so a PDF failure, an archiving failure or an exception also comes back as
            ' NoArchAuto.
            Dim enumTypeResult As CLEHHBUSF.enumArchAutoResultType = CLEHHBUSF.enumArchAutoResultType.NoArchAuto
            Dim bOK As Boolean
            bOK = FattDiffInterattiva_ArchiviazioneAutomatica(informazioniSalvataggio, bArchiviazioneMassiva, strErrore, bControllaEnableArchivAutomatico, enumTypeResult)
            ' A NoArchAuto failure aborts only massive archiving, while an interactive save
            ' carries on with invoice linking and folders; a licence failure aborts both and shows
            ' strErrore only when interactive.
            If bOK = False AndAlso enumTypeResult = enumArchAutoResultType.NoArchAuto Then
                If bArchiviazioneMassiva Then
                    Return False
                End If
            ElseIf bOK = False AndAlso enumTypeResult = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
                If Not bArchiviazioneMassiva Then
                    GestMessaggi("MSG_EXCLAMATION", False, strErrore)
                End If
                Return False
            End If

            ' For types K and ( with an invoice name, the document is linked first and then its
            ' accounting entry; a failure of either link fails the save.
            If (TipoRK = "K" Or TipoRK = "(") AndAlso Not String.IsNullOrEmpty(nomeFattElettrPass) Then

                bOK = ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(True, TipoRK, TM_anno, TM_Serie, TM_Numdoc, nomeFattElettrPass, idSdiFattElettrPass, strErrore)
                If bOK = False Then
                    Return False
                End If

                Dim dtTestaMag As DataTable = Nothing
                Dim strCodDitta As String = ""
                Dim datReg As Date = #1/1/1900#
                Dim intNumReg As Integer = 0
                Dim strErrore3 As String = ""
                strCodDitta = NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("codditt"))
                ' The header is re-read from the database, so the registration date and number
                ' come from the stored document rather than the in-memory dataset.
                dtTestaMag = ocldHhBusF.DocMag_GetTesta(strCodDitta, TipoRK, TM_anno, TM_Serie, TM_Numdoc)
                If Not dtTestaMag Is Nothing AndAlso dtTestaMag.Rows.Count > 0 Then
                    datReg = NTSCDate(dtTestaMag.Rows(0)("tm_datregef"))
                    intNumReg = NTSCInt(dtTestaMag.Rows(0)("tm_numregef"))
                    If intNumReg > 0 And datReg > NTSCDate("#1/1/1900#") Then

                        Dim dtPrimaNota As DataTable = Nothing
                        dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(strCodDitta, datReg, intNumReg)
                        ' Unlike the delete path, the accounting-entry link is set only when that
                        ' entry exists.
                        If Not dtPrimaNota Is Nothing AndAlso dtPrimaNota.Rows.Count > 0 Then

                            bOK = ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, NTSCStr(oEntity.strDittaCorrente), datReg, intNumReg, nomeFattElettrPass, idSdiFattElettrPass, strErrore3)
                            If bOK = False Then
                                Return False
                            End If

                            Dim dtPrinotIva As DataTable = Nothing
                            Dim dtPrinotScad As DataTable = Nothing
                            ' The remaining calls copy invoice data onto accounting and VAT
                            ' records; they write errors into strErrore3, which never reaches the
                            ' caller, and their results do not change the return value.
                            dtPrinotScad = ocldHhBusF.PrimaNota_GetInfoContabByPrimaNota(strCodDitta, datReg, intNumReg)
                            If Not dtPrinotScad Is Nothing AndAlso dtPrinotScad.Rows.Count > 0 Then
                                ' Only the first row's pn_escomp is passed on.
                                ocldHhBusF.Prinot_SetDatiRegContByPrinot(strCodDitta, datReg, intNumReg, NTSCInt(dtPrinotScad.Rows(0)("pn_escomp")), nomeFattElettrPass, idSdiFattElettrPass, strErrore3)
                            End If

                            Dim strTRegIva As String = "0"
                            Dim strCodCli As String = " "
                            ' strTRegIva starts as "0", so the VAT update runs only when
                            ' PrimaNota_CercaInfoRegistro succeeds, rows come back and the
                            ' register type converts to a number above zero; a type left at "0"
                            ' skips it.
                            If PrimaNota_CercaInfoRegistro(NTSCStr(oEntity.strDittaCorrente), datReg, intNumReg, strTRegIva, strCodCli) Then
                                dtPrinotIva = ocldHhBusF.PrimaNota_GetInfoRegIvaByPrimaNota(strCodDitta, datReg, intNumReg, strCodCli, NTSCInt(strTRegIva))
                                If (Not dtPrinotIva Is Nothing AndAlso dtPrinotIva.Rows.Count > 0) And CDbl(strTRegIva) > 0 Then
                                    ocldHhBusF.Prinot_SetDatiRegIvaByMovIva(strCodDitta, datReg, intNumReg, _
                                    NTSCStr(dtPrinotIva.Rows(0)("mi_tregiva")), NTSCInt(dtPrinotIva.Rows(0)("mi_nregiva")), _
                                    NTSCInt(dtPrinotIva.Rows(0)("mi_numpro")), NTSCStr(dtPrinotIva.Rows(0)("mi_alfpro")), _
                                    NTSCDate(dtPrinotIva.Rows(0)("mi_dtcomiva")), nomeFattElettrPass, idSdiFattElettrPass, strErrore3)

                                End If
                            End If

                        End If



                    End If

                End If

            End If


            ' Folder assignment runs on every save that gets this far, whether or not automatic
            ' archiving or invoice linking happened.
            FattDiffInterattiva_FascicolazioneAutomatica(TipoRK, TM_Serie, False, informazioniSalvataggio_Fascicoli, False)

            ' A non-blank generic barcode triggers barcode archiving with the same keys built
            ' above.
            If strBarcodeGenerico.Trim <> "" Then
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, _
                                                strBarcodeGenerico, "DOC_MAG", _
                                                TipoRK, TM_Serie, _
                                                "*", informazioniSalvataggio)
            End If

            ' Only new documents get the prompt; a YES answer opens SDK insertion and a failure
            ' there fails the save, while NO leaves the save successful.
            If oEntity.bNew Then
                If VisualizzaMsgArchManualeDopoNuovo("BSVEFDIN", TipoRK) Then
                    Dim args As New NTSEventArgs("MSG_YESNO", "Si desidera archiviare files da associare al documento appena creato?")

                    If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                        If InserimentoDaSdk("DOC_MAG", TipoRK, TM_Serie, "*", informazioniSalvataggio) = False Then
                            Return False
                        End If

                    End If
                End If
            End If

            ' Recorded before the check below so that a generic barcode counts as an alternative
            ' to a printed one.
            bBarcodeGenericoInserito = (strBarcodeGenerico.Trim <> "")

            ' The warning applies only to interactive saves of new documents from FRMVEFDIN or
            ' FRMVEFDIN2 where barcode archiving is possible; both barcode flags are then cleared
            ' so the next document starts from False.
            If Not bArchiviazioneMassiva AndAlso oEntity.bNew AndAlso bControlloBarcodeStampato_BNVEFDIN AndAlso Not _frmChiamante Is Nothing AndAlso (_frmChiamante.Name = "FRMVEFDIN" Or _frmChiamante.Name = "FRMVEFDIN2") AndAlso ArchiviazioneBarcodePossibile("DOC_MAG", TipoRK, TM_Serie, "*", False) Then
                If Not bBarcodeStampato AndAlso Not bBarcodeGenericoInserito Then
                    GestMessaggi("MSG_EXCLAMATION", False, MsgBarcodeNonStampato)
                End If
                bBarcodeStampato = False
                bBarcodeGenericoInserito = False
            End If

            Return True

        Catch ex As Exception
            ' After GestException the function returns False, its default value, with strErrore
            ' unchanged.
            GestException(ex)
        Finally
            ' Runs on every exit, including returns made before the SDK controls were disabled.
            If Not objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
            BusFCalledBySalva = False
            NoMessLicenzaArchAutomBundle_94_96(False)
        End Try
    End Function

    ''' <summary>
    ''' Gate for Business File actions on the current document: it fails when Test_BusinessFile
    ''' fails, or when the document is still new and bPermettiAncheInNuovoDoc is False, in which
    ''' case the user is told to save first; an exception also yields False.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_TestEventiBusinessFilePossibili(ByVal bPermettiAncheInNuovoDoc As Boolean) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            Dim oEntity As CLEVEFDIN = DirectCast(Me.Entity, CLEVEFDIN)
            If Not bPermettiAncheInNuovoDoc AndAlso oEntity.bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il documento corrente")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Only row 0 of dtTestaOrig is read, so it needs at least one row, which the callers in this
    ''' class check. Once Test_BusinessFile passes, the ByRef argument is replaced by a new
    ''' ClsBusSalvataggio, even if building then fails.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal dtTestaOrig As DataTable, ByVal dtElencoDdtOrig As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim dtArticoli As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim dtCentro As DataTable = Nothing
        Dim bCentroIVA As Boolean = False
        Dim bCentroOrg As Boolean = False
        Dim bDestinatario As Boolean = False
        Dim bRiferimentiDoc As Boolean = False

        Dim datRegPrimaNota As Date = #1/1/1900#
        Dim intNumRegPrimaNota As Integer = 0
        Dim strCodDittaPrimaNota As String = ""

        Dim strTipoRk As String = ""
        Dim intAnnoRk As Integer = 0
        Dim strSerieRk As String = ""
        Dim intNumeroRk As Integer = 0

        Dim strCodDitta As String = ""
        Dim dtTestaMag As DataTable = Nothing

        Dim intCodConto As Integer = 0
        Dim intCodDest As Integer = 0
        Dim bVisualizzazioneForzata As Boolean = False
        Dim bVisualizzazioneLeads As Boolean = False
        Dim bVisualizzazioneDigitale As Boolean = False
        Dim listaLeads As List(Of Integer) = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            ' Article, job and centre tables are derived from the ELENCODDT list, so the keys can
            ' reflect the items listed there.
            dtArticoli = ocldHhBusF.FattDiff_GetArticoli(dtElencoDdtOrig)
            dtCommesse = ocldHhBusF.FattDiff_GetCommesse(dtElencoDdtOrig)
            dtCentro = ocldHhBusF.FattDiff_GetCentri(dtElencoDdtOrig)

            strCodDitta = NTSCStr(dtTestaOrig.Rows(0)("codditt"))
            strTipoRk = NTSCStr(dtTestaOrig.Rows(0)("tm_tipork"))
            intAnnoRk = NTSCInt(dtTestaOrig.Rows(0)("tm_anno"))
            strSerieRk = NTSCStr(dtTestaOrig.Rows(0)("tm_serie"))
            intNumeroRk = NTSCInt(dtTestaOrig.Rows(0)("tm_numdoc"))
            intCodConto = NTSCInt(dtTestaOrig.Rows(0)("tm_conto"))
            intCodDest = NTSCInt(dtTestaOrig.Rows(0)("tm_coddest"))

            ' Only display requests read the forced-display options; on save and delete these
            ' flags reach the key builder as False.
            If bPerVisualizzazione Then
                'Visualizzazione forzata dati aggiuntivi
                If Not VisualizzazioneForzataDocAltriElementi("BSVEFDIN", bCentroIVA, bCentroOrg, bDestinatario, bVisualizzazioneLeads, bVisualizzazioneDigitale, bRiferimentiDoc) Then
                    Return False
                End If
                ' Forced display holds when either lead or digital display is on.
                bVisualizzazioneForzata = bVisualizzazioneLeads Or bVisualizzazioneDigitale
            End If

            ' Leads are looked up for the document's account and destination; a failed lookup
            ' abandons key building.
            If Not GetListaLeads(strCodDitta, intCodConto, intCodDest, bPerVisualizzazione, bVisualizzazioneLeads, bVisualizzazioneDigitale, listaLeads) Then
                Return False
            End If

            ' If the stored header is not found, the registration number stays 0 and the date
            ' stays at its initial default, so no registration is passed to the builder.
            dtTestaMag = ocldHhBusF.DocMag_GetTesta(strCodDitta, strTipoRk, intAnnoRk, strSerieRk, intNumeroRk)
            If Not dtTestaMag Is Nothing AndAlso dtTestaMag.Rows.Count > 0 Then
                datRegPrimaNota = NTSCDate(dtTestaMag.Rows(0)("tm_datregef"))
                intNumRegPrimaNota = NTSCInt(dtTestaMag.Rows(0)("tm_numregef"))
            End If

            ' The shared builder fills ListaInfoSalvataggio in place from the database name,
            ' company, document identity, account, leads, item tables and registration, plus the
            ' display flags.
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviSalvataggio _
                   (oApp.Db.Nome, _
                    strCodDitta, strTipoRk, intAnnoRk, strSerieRk, intNumeroRk, _
                    intCodConto, listaLeads,
                    dtArticoli, dtCommesse, dtCentro, intNumRegPrimaNota, datRegPrimaNota, _
                    bCentroIVA, bCentroOrg, bDestinatario, bRiferimentiDoc, bVisualizzazioneForzata, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' An exception leaves a partly built informazioniSalvataggio and returns False.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks run in a fixed order so the first failure decides enumResultType: an impossible type
    ''' and series gives NoArchAuto, then a missing licence gives NoArchAutoLicenzaUtente; any later
    ''' failure leaves enumResultType as the caller set it.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_ArchiviazioneAutomatica( _
                ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                ByVal bArchiviazioneMassiva As Boolean, _
                ByRef strErrore As String, _
                ByVal bUtenteLicAutoriz As Boolean, _
                ByRef enumResultType As enumArchAutoResultType) As Boolean

        Dim intIndiceInfoTableType As Integer = 0
        Dim ListaFiles() As String = Nothing
        Dim oEntity As CLEVEFDIN = Nothing
        Try

            If Not Test_BusinessFile() Then Return False

            oEntity = DirectCast(Me.Entity, CLEVEFDIN)

            ' Also returns intIndiceInfoTableType, which is passed unchanged to
            ' EseguiArchiviazioneAutomatica; "*" fills the last key in both calls.
            If Not ArchiviazioneAutomaticaPossibile("DOC_MAG", _
                                                    NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), _
                                                    NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), _
                                                    "*", intIndiceInfoTableType, bArchiviazioneMassiva) Then

                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                Return False
            End If

            ' The licence is checked only after feasibility, so a document that cannot be archived
            ' automatically reports NoArchAuto even without a licence.
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = CLEHHBUSF.enumArchAutoResultType.NoArchAutoLicenzaUtente
                Return False
            End If

            ' PDFs are generated only after both checks pass; ListaFiles, filled here, is the file
            ' list handed to the archiving call.
            If Not FattDiffInterattiva_GeneraPDF(ListaFiles) Then Return False

            If Not EseguiArchiviazioneAutomatica("DOC_MAG", _
                                                 NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), _
                                                 NTSCStr(oEntity.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), _
                                                 "*", informazioniSalvataggio, intIndiceInfoTableType, ListaFiles, bArchiviazioneMassiva, strErrore) Then

                Return False
            End If

            Return True

        Catch ex As Exception
            ' Exceptions return False without setting enumResultType or strErrore.
            GestException(ex)
        End Try
    End Function

End Class
