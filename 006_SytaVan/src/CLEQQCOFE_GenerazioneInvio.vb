' Generates electronic invoices one document at a time and runs the console actions that follow
' generation. The single-document method follows a fixed chain: it computes due dates, updates the
' document tables (which yields drRow), runs the pre-archive test, checks attachments and builds
' the invoice structure. It then either simulates to XML or archives through BF, on the prima nota
' path or the document-key path. The signing, sending and status methods filter the selected rows
' by xx_stato and a non-zero hh_Id_BusinessFile, then pass the collected ids with strDittaCorrente
' to an ObjBusf console call. Errors go to GestErr, to strErrore or to a batch error string, and
' the logging helpers open, write and close a log, showing it only when LogError is set.
Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    'COSTANTI PER LA CREAZIONE DEL DATATABLE CON I DETTAGLI DELLE NOTIFICHE

    'COFANO.TABBASE

    Public Overridable Function GenerazioneFatturaElettronicaSingoloDocumento(ByVal bSimula As Boolean, ByVal drRowOriginale As DataRow, ByRef idBusinessFile As Integer, ByRef strObblCig As String, ByRef importoBollo As Decimal, ByRef strBeneficiario As String, ByRef strCausale As String, ByRef strNote As String, ByRef pathXmlSimulazione As String, ByRef strErrore As String, ByRef strMsg As String) As Boolean

        ' The first flag picks which archive call runs; the second is reset to False before
        ' archiving and handed to whichever archive call is chosen.
        Dim bGenerazioneSuPrimaNota, bRegistratoInPrimaNotaProvvisoria As Boolean
        Dim nCausale As Short
        ' Stays Nothing until CreazioneStrutturaDatiFattElettr fills it; the simulation and both
        ' archive calls all consume this object.
        Dim objFattElettrScambio As FattElettrScambio.FatturaElettronicaType = Nothing
        ' Starts empty so the simplified-invoice copy is skipped when archiving leaves no path.
        Dim sPathFattura As String = ""
        ' Filled by the table update; every later step reads drRow instead of drRowOriginale, so
        ' the update must run before them.
        Dim drRow As DataRow = Nothing

        Try

            ' Reset first, so any return before archiving hands the caller 0.
            idBusinessFile = 0

            ' 1 - Calcolo scadenze del documento
            If Not CalcolaScadenze(
                NTSCStr(drRowOriginale("codditt")),
                NTSCStr(drRowOriginale("hh_tipork")),
                NTSCInt(drRowOriginale("hh_anno")),
                NTSCStr(drRowOriginale("hh_serie")),
                NTSCInt(drRowOriginale("hh_numdoc")), strMsg
            ) Then
                ' The early steps report through strMsg, and each failure copies it into strErrore
                ' and stops the chain before later steps touch the document.
                strErrore = strMsg
                Return False
            End If

            ' 2 - UPDATE

            If Not oCldCofe.AggiornaTabelleDocumento(
                        CLDQQCOFE.EnumTipoOperazAggTabelleFatt.UPDATE,
                        NTSCStr(drRowOriginale("codditt")),
                        NTSCStr(drRowOriginale("hh_tipork")),
                        NTSCInt(drRowOriginale("hh_anno")),
                        NTSCStr(drRowOriginale("hh_serie")),
                        NTSCInt(drRowOriginale("hh_numdoc")),
                        False, True, bModuloCOGEAttivo, bModuloCONAIAttivo,
                        bForzaScadSaldate,
                        NTSCInt(drRowOriginale("hh_Id_DatiGenerali")),
                        bPopolAutomaticoBeneficiario,
                        bAddNoteADescrRiga, True, sStringaDescrRigaVuota, NTSCStr(IIf(NTSCInt(drRowOriginale("hh_xxtipobf")) = 0, "S", "N")),
                        NTSCStr(drRowOriginale("hh_tipodocpn")),
                        NTSCInt(drRowOriginale("hh_contopn")),
                        NTSCDate(drRowOriginale("hh_xxdatdoc")),
                        NTSCDec(drRowOriginale("hh_xxtotdoc")),
                        NTSCDate(drRowOriginale("hh_datregpn")),
                        NTSCInt(drRowOriginale("hh_numregpn")),
                        drRow, strMsg
                    ) Then
                ' Reached when the table update fails. The "S"/"N" argument comes from
                ' hh_xxtipobf: 0 gives "S", any other value gives "N". This is the same test that
                ' later selects the prima nota archive path.
                strErrore = strMsg
                Return False
            End If

            ' 2bis - Test di pre archiviazione
            If Not TestPreArchivia(drRow, strMsg) Then
                ' The pre-archive check runs on the freshly updated row, so it sees the values
                ' just written rather than those in drRowOriginale.
                strErrore = strMsg
                Return False
            End If

            'controllo e popolazione degli allegati
            If Not PopolaAllegati(drRow, strMsg) Then
                ' A failed attachment check stops the run before any invoice structure is built.
                strErrore = strMsg
                Return False
            End If

            ' 3 - Creazione strutture dati 
            If Not CreazioneStrutturaDatiFattElettr(
                NTSCInt(drRow("hh_Id_DatiGenerali")),
                objFattElettrScambio,
                  strMsg) Then

                ' The structure is keyed on hh_Id_DatiGenerali from the updated row; failure
                ' leaves objFattElettrScambio unusable, so the run stops here.
                strErrore = strMsg
                Return False
            End If

            ' 4 - Simulazione o generazione
            If bSimula Then
                ' Simulation writes strErrore itself and does no archiving, BF id or local copy;
                ' on success it falls through to fill the output fields.
                If Not SimulazioneGenerazioneFatturaElettronica(objFattElettrScambio, pathXmlSimulazione, strErrore) Then
                    Return False
                End If

            Else

                ' Example: with hh_xxtipobf = 0 the prima nota path is taken and nCausale is read
                ' using the registration date and number from drRowOriginale; any other value
                ' leaves nCausale at 0 and uses the document key instead.
                bGenerazioneSuPrimaNota = False
                If NTSCInt(drRowOriginale("hh_xxtipobf")) = 0 Then
                    bGenerazioneSuPrimaNota = True
                    oCldCofe.GetCausale(NTSCStr(drRow("codditt")), NTSCDate(drRowOriginale("hh_datregpn")), NTSCInt(drRowOriginale("hh_numregpn")), nCausale)
                End If

                ' 5 - Gestione archivia
                bRegistratoInPrimaNotaProvvisoria = False

                ' The prima nota variant identifies the document by registration date, number and
                ' causale rather than by tipork, year, series and number.
                If bGenerazioneSuPrimaNota Then
                    If Not GeneraArchiviaInBF_PrimaNota(
                        NTSCStr(drRow("codditt")),
                        objFattElettrScambio,
                        NTSCDate(drRow("hh_datregpn")),
                        NTSCInt(drRow("hh_numregpn")),
                        nCausale,
                        NTSCInt(drRow("hh_Id_BusinessFile")),
                        bRegistratoInPrimaNotaProvvisoria,
                        sPathFattura,
                        idBusinessFile,
                        strErrore
                    ) Then
                        '0.2. Eliminazione riferimento a BF in caso di errori
                        oCldCofe.EliminaRiferimentoABF(
                            NTSCInt(drRow("hh_Id_DatiGenerali"))
                        )

                        ' The archive call has already set strErrore; the BF reference for
                        ' hh_Id_DatiGenerali is removed before returning.
                        Return False
                    End If


                Else
                    ' The document-key variant passes tipork, year, series and number; on failure
                    ' it also removes the BF reference before returning False.
                    If Not GeneraArchiviaInBF(
                        NTSCStr(drRow("codditt")),
                        objFattElettrScambio,
                        NTSCStr(drRow("hh_tipork")),
                        NTSCInt(drRow("hh_anno")),
                        NTSCStr(drRow("hh_serie")),
                        NTSCInt(drRow("hh_numdoc")),
                        NTSCInt(drRow("hh_Id_BusinessFile")),
                        bRegistratoInPrimaNotaProvvisoria,
                        sPathFattura,
                        idBusinessFile,
                        strErrore
                    ) Then
                        'CASO A : Se da errore ---> Annullo la registrazione del documento (lo tolgo da questo elenco senza eliminarlo dal db) 
                        '1. Eliminazione riferimento a BF in caso di errori
                        oCldCofe.EliminaRiferimentoABF(
                            NTSCInt(drRow("hh_Id_DatiGenerali"))
                        )

                        Return False
                    End If
                End If

                ' The local copy is made only in simplified invoicing and only when archiving
                ' produced a non-blank path.
                If bFatturazioneSemplificata Then
                    If Not sPathFattura.Trim = "" Then
                        CopiaInLocaleFattElettrSemplificata(sPathFattura)
                    End If
                End If

            End If

            'A buon fine
            strObblCig = NTSCStr(drRow("hh_Obbl_CIG"))
            ' These outputs are assigned only on success, for both simulation and archiving; on
            ' any False return they keep the caller's values.
            importoBollo = NTSCDec(drRow("hh_xxbollo"))
            strBeneficiario = NTSCStr(drRow("hh_beneficiario"))
            strCausale = NTSCStr(drRow("hh_causale"))
            strNote = NTSCStr(drRow("hh_note_descr"))
            Return True

        Catch ex As Exception
            ' The exception text goes to strErrore, and the function then ends without a Return,
            ' so it yields False.
            strErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Copies the generated XML into a Fatture_Elettroniche_Xml folder under oApp.AscDir, creating
    ''' the folder when absent. A same-named file is overwritten, and any failure is swallowed so
    ''' the generation result never depends on this copy.
    ''' </summary>
    Public Overridable Sub CopiaInLocaleFattElettrSemplificata(ByVal pathFatturaGenerata As String)
        Dim sPathDestinazione As String = ""
        Try
            sPathDestinazione = Path.Combine(oApp.AscDir, "Fatture_Elettroniche_Xml")
            If Not Directory.Exists(sPathDestinazione) Then
                Directory.CreateDirectory(sPathDestinazione)
            End If

            ' Only the file name is kept: a source ending in abc.xml lands as abc.xml inside the
            ' local folder.
            sPathDestinazione = Path.Combine(sPathDestinazione, Path.GetFileName(pathFatturaGenerata))

            File.Copy(pathFatturaGenerata, sPathDestinazione, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs a real, non-simulated generation on the selected rows, then sends the archived ones
    ''' with a BF id for signing. The rows are read after generation, so their state at that moment
    ''' decides what is signed.
    ''' </summary>
    Public Overridable Function FirmaDocumenti(ByVal drRows As DataRow()) As Boolean
        Dim listaFatturePerBf As New List(Of Integer)
        Try

            '1. Se non è stato già eseguito, eseguo la generazione dei documenti selezionati con il tool con il parametro bSimulazione = False
            If Not GenerazioneFatturaElettronica(False, True, drRows) Then
                ' If generation fails, nothing is sent for signing.
                Return False
            End If

            '2. Recupero la lista delle fatture appena archiviate
            For Each dr As DataRow In drRows
                ' Only archived rows qualify; a row without a BF id (0) is skipped even when
                ' archived.
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD Then
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listaFatturePerBf.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If
                End If
            Next

            '3. Se necessario, invio gli input a BF per la firma
            If listaFatturePerBf.Count > 0 Then
                ' An empty list skips the console call and still returns True.
                If Not ObjBusf.FattElettr_Console_FirmaDocumenti(strDittaCorrente, listaFatturePerBf) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' GestErr handles the error, and the function then ends without a Return, so it yields
            ' False.
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function InvioDocumentiASdi(ByVal drRows As DataRow(), ByRef numFattureInviate As Integer) As Boolean
        Dim listaFatturePerBf As New List(Of Integer)
        Try

            '1. Fatture da aggiungere nella lista dei docs da inviare
            For Each dr As DataRow In drRows
                ' By De Morgan, Not (s <> F And s <> A) equals s = F Or s = A, so signed and
                ' archived rows are both sent, while for example an imported row is not.
                If Not (NTSCStr(dr("xx_stato")) <> STATO_FIRMATO_COD And NTSCStr(dr("xx_stato")) <> STATO_ARCHIVIATO_COD) Then
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listaFatturePerBf.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If
                End If
            Next

            '3. Se necessario, invio gli input a BF
            If listaFatturePerBf.Count > 0 Then
                ' numFattureInviate is set only by this call; with an empty list it keeps the
                ' caller's value.
                If Not ObjBusf.FattElettr_Console_InvioASdi(strDittaCorrente, listaFatturePerBf, numFattureInviate) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function NumeroGiorniRecuperoEmail(ByRef numGiorniRecupero As Integer) As Boolean
        Try
            ' Thin wrapper: the console call fills numGiorniRecupero, and on failure the value is
            ' whatever that call left.
            If Not ObjBusf.FattElettr_Console_NumeroGiorniRecuperoEmail(strDittaCorrente, numGiorniRecupero) Then
                Return False
            End If

            Return True


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function LetturaNotificheDaSdi(ByVal dataInizioRecupero As Date, ByVal dataFineRecupero As Date, ByVal bMantieniNotifiche As Boolean) As Boolean
        Try
            ' Forwards the date range and the keep-notifications flag; the reading happens
            ' entirely inside the console call.
            If Not ObjBusf.FattElettr_Console_LetturaNotificheSdi(strDittaCorrente, dataInizioRecupero, dataFineRecupero, bMantieniNotifiche) Then
                Return False
            End If

            Return True


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetNotificheSdiFattura(ByVal idFattura As Integer, ByRef dsNotifiche As DataSet) As Boolean
        Dim dtNotifiche As DataTable = Nothing
        Try

            ' The console call supplies dtNotifiche; the steps below assume it is not Nothing once
            ' the call returns True.
            If Not ObjBusf.FattElettr_Console_GetNotificheSdiFattura(strDittaCorrente, idFattura, dtNotifiche) Then
                Return False
            End If

            ' Column names are lowercased so callers can use fixed lowercase names, e.g.
            ' IdNotifica becomes idnotifica.
            For Each column As DataColumn In dtNotifiche.Columns
                column.ColumnName = column.ColumnName.ToLower
            Next

            ' The table is renamed to the name the notification grid expects, and AcceptChanges
            ' marks its rows unchanged so the loaded data is not seen as pending edits.
            dtNotifiche.TableName = TABELLA_DATI_NOTIFICHE
            dtNotifiche.AcceptChanges()

            ' dsNotifiche is always replaced with a new DataSet, never merged with what the caller
            ' passed.
            dsNotifiche = New DataSet
            dsNotifiche.Tables.Add(dtNotifiche)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function VisualizzaNotifica(ByVal idNotifica As Integer) As Boolean
        Try
            ' Thin wrapper: display of the notification is left to the console call.
            If Not ObjBusf.FattElettr_Console_VisualizzaNotifica(strDittaCorrente, idNotifica) Then
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function CancellaNotifica(ByVal idNotifica As Integer) As Boolean
        Try
            ' Thin wrapper: deletion is done by the console call, keyed on the notification id.
            If Not ObjBusf.FattElettr_Console_CancellaNotifica(strDittaCorrente, idNotifica) Then
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function InvioDocumentiDocEasy(ByVal drRows As DataRow(), ByRef numFattureInviate As Integer) As Boolean
        Dim listaFatturePerBf As New List(Of Integer)
        Try

            '1. Fatture da aggiungere nella lista dei docs da inviare
            For Each dr As DataRow In drRows
                ' Unlike sending to SdI, only archived rows are sent here; signed rows are
                ' skipped.
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD Then
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listaFatturePerBf.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If
                End If
            Next

            '3. Se necessario, invio gli input a BF
            If listaFatturePerBf.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_InvioDocEasy(strDittaCorrente, listaFatturePerBf, numFattureInviate) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function InvioDocumentiProvider(ByVal drRows As DataRow(), ByVal byBatch As Boolean, ByRef numFattureInviate As Integer, ByRef strError As String) As Boolean
        Dim listaFatturePerBf As New List(Of Integer)
        Try

            '1. Fatture da aggiungere nella lista dei docs da inviare
            For Each dr As DataRow In drRows
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD Then
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listaFatturePerBf.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If
                End If
            Next

            '3. Se necessario, invio gli input a BF
            If listaFatturePerBf.Count > 0 Then
                ' strError and numFattureInviate are filled by the console call, and byBatch is
                ' passed through to it.
                If Not ObjBusf.FattElettr_Console_InvioProvider(strDittaCorrente, listaFatturePerBf, byBatch, strError, numFattureInviate) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception

            ' In batch mode the exception becomes text in strError with an explicit False instead
            ' of going to GestErr; otherwise GestErr runs and the implicit return is False.
            If byBatch Then
                strError = GestError(ex, Me, "", oApp.InfoError)
                Return False
            Else
                GestErr(ex, Me)
            End If

        End Try
    End Function

    Public Overridable Function LetturaStatoDocEasy(ByVal drRows As DataRow()) As Boolean

        Dim listaFatturePerBf As New List(Of Integer)
        Try

            '1. Fatture di cui leggere lo stato
            For Each dr As DataRow In drRows
                ' Same filter as the sending methods: archived rows with a non-zero BF id.
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD Then
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listaFatturePerBf.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If
                End If
            Next

            '3. Se necessario, invio gli input a BF
            If listaFatturePerBf.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_StatoDocEasy(strDittaCorrente, listaFatturePerBf) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function CambioStato(ByVal drRow As DataRow, ByVal statoDestinazione As String) As Boolean
        Dim ntsEvent As NTSEventArgs = Nothing

        Try

            ' An imported document cannot be moved manually; the refusal is raised as a remote
            ' event carrying the message.
            If NTSCStr(drRow("xx_stato")) = STATO_IMPORTATO_COD Then
                ntsEvent = New NTSEventArgs("", "Non è possibile modificare manualmente lo stato di importato")
                ThrowRemoteEvent(ntsEvent)
                Return False
            End If

            ' Importato is likewise refused as a destination, so that state can only be reached
            ' outside this method.
            If statoDestinazione = STATO_IMPORTATO_COD Then
                ntsEvent = New NTSEventArgs("", "Lo stato di destinazione non può essere importato")
                ThrowRemoteEvent(ntsEvent)
                Return False
            End If

            '3. Se necessario, invio gli input a BF per il cambio di stato
            If Not ObjBusf.FattElettr_Console_CambioStato(strDittaCorrente, NTSCInt(drRow("hh_Id_BusinessFile")), statoDestinazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    Public Overridable Sub ScriviLog(ByVal nomeLog As String, ByVal intestazioneLog As String, ByVal strLog As String)
        Try

            ' The order matters: LogStart opens the named log, LogWrite appends the text, and
            ' ChiudiFileLog stops it and decides whether to show it.
            LogStart(nomeLog, intestazioneLog)
            LogWrite(strLog)
            ChiudiFileLog()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ChiudiFileLog()
        Try

            ' The log is stopped first, so the file is closed before anything tries to open it.
            LogStop()

            If LogError Then

                ' On SBC the file name is raised as a remote event; otherwise, and only when
                ' bVisualizzaLog is set, Process.Start opens the file with its associated program.
                If IsSbc() Then
                    Dim ntsEvent = New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, LogFileName)
                    ThrowRemoteEvent(ntsEvent)
                ElseIf bVisualizzaLog Then
                    System.Diagnostics.Process.Start(LogFileName)
                End If

            End If


        Catch

        End Try
    End Sub

    Public Overridable Function IsSbc() As Boolean
        Try
            ' Delegates to CLEHHBUSF.IsSBC; after an exception GestErr runs, and the function
            ' returns False, so the log is not raised as an SBC event.
            Return CLEHHBUSF.IsSBC()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
End Class
