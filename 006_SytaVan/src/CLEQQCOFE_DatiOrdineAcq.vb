Imports System.Reflection
Imports SytaVan.CLN__STD

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

#Region " Dichiarazione tabelle "

#End Region

#Region "   Dichiarazioni Costanti"

#End Region

    Public Overridable Sub AfterColUpdate_DatiOrdineAcq(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim argsBase As NTSEventArgs
        Dim FuncName As String, objMethod As MethodInfo
        Try
            ' strPrevCelValue works as a one-shot skip list of upper-case column names ending in
            ' ";". If the column is listed, one entry is removed and the refresh event and hook
            ' are skipped for this change only. For example, "CODICECIG;" suppresses a single
            ' CodiceCig update.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                argsBase = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
                ThrowRemoteEvent(argsBase)
                e.Row.EndEdit()
                e.Row.EndEdit()
                ' The hook is looked up by a case-sensitive name built from the lower-case column
                ' name, for example AfterColUpdate_DatiOrdineAcq_codicecig. GetMethod without
                ' binding flags only finds public methods. Overloads with that name make the
                ' lookup throw, and the exception goes to GestErr.
                FuncName = "AfterColUpdate_DatiOrdineAcq_" & e.Column.ColumnName.ToLower
                'GESTIONE EVENTI CLIENTE
                objMethod = Me.GetType.GetMethod(FuncName)
                If Not objMethod Is Nothing Then
                    objMethod.Invoke(Me, New Object() {sender, e})
                End If

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_DatiOrdineAcq(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim msgErr As String = ""

        Try

            ' A failed cell check is thrown into the Catch below, so neither the defaults nor the
            ' hook run for this change.
            If Not CLN__STD.CheckCellaShort(e, msgErr) Then Throw New NTSException(msgErr)

            ' Assigning the ids inside DatiOrdineAcq_OnAddNewRow raises this column event again.
            ' bInOnAddNewRowOrdi stops that nested call from re-entering the defaults. This call
            ' happens on every column change, but ids are only written while one of them is still
            ' zero.
            If bInOnAddNewRowOrdi = False Then DatiOrdineAcq_OnAddNewRow(e.Row)

            ' This follows the same naming rule as the after-update hook, with the prefix
            ' BeforeColUpdate_DatiOrdineAcq_.
            Dim FuncName As String = "BeforeColUpdate_DatiOrdineAcq_" & e.Column.ColumnName.ToLower
            'GESTIONE EVENTI CLIENTE
            Dim objMethod As MethodInfo = Me.GetType.GetMethod(FuncName)
            If Not objMethod Is Nothing Then
                objMethod.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Inserisce i dati di default nella nuova riga
    ''' </summary>
    ''' <param name="dr">Riga aggiunta alla tabella</param>
    Overridable Sub DatiOrdineAcq_OnAddNewRow(ByVal dr As DataRow)

        Dim nIdOrdAcq As Integer = 0
        Dim dtrDatiOrd() As DataRow = Nothing

        Try

            If dr Is Nothing Then Exit Sub

            bInOnAddNewRowOrdi = True

            ' Both ids are reassigned if either one is zero. A row that has an
            ' Id_DatiOrdineAcquisto but no Id_DatiGenerali still gets a new Id_DatiOrdineAcquisto.
            If NTSCInt(dr("Id_DatiOrdineAcquisto")) = 0 Or NTSCInt(dr("Id_DatiGenerali")) = 0 Then

                ' The new id is the highest id among the current rows plus one. With ids 3 and 7
                ' present the row gets 8, and with an empty table it gets 1.
                dtrDatiOrd = dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Select("", "Id_DatiOrdineAcquisto DESC")
                If dtrDatiOrd.Length > 0 Then
                    nIdOrdAcq = NTSCInt(dtrDatiOrd(0)("Id_DatiOrdineAcquisto"))
                End If

                nIdOrdAcq = nIdOrdAcq + 1

                dr("Id_DatiOrdineAcquisto") = nIdOrdAcq
                ' idBusRifPerInsCig must be set before rows are added, or new rows are linked to
                ' Id_DatiGenerali 0.
                dr("Id_DatiGenerali") = idBusRifPerInsCig

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The flag is reset in Finally so that an error does not leave later rows without
            ' defaults.
            bInOnAddNewRowOrdi = False
        End Try

    End Sub

    ''' <summary>
    ''' Effettua un rejectChanges limitato alla riga corrente, utilizzando la stringa di ricerca passata come parametro
    ''' </summary>
    ''' <param name="nRow">Numero di riga</param>
    ''' <param name="strFilter">Stringa in stile select che consente di estrarre la riga</param>
    Overridable Sub DatiOrdineAcq_Ripristina(ByVal nRow As Integer, ByVal strFilter As String)

        Try

            ' nRow indexes the rows matched by strFilter, not the whole table. An index out of
            ' range ends up in GestErr.
            dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Select(strFilter)(nRow).RejectChanges()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Overridable Function DatiOrdineAcq_RecordSalva() As Boolean

        Dim oTbl As DataTable
        Dim dtrT() As DataRow

        Try

            'PASSO 1: scorro tutti i nuovi record e li inserisco

            'NB: il salvataggio non può funzionare per chiave primaria. Il cliente dovrà fare un override della funzione
            oTbl = dsDatiOrdine.Tables(TABELLA_DATI_ORDINE)

            ' Deleted rows are not included here. Deletions go through
            ' DatiOrdineAcq_RecordCancella.
            dtrT = oTbl.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If dtrT.Length = 0 Then Return True

            For Each riga As DataRow In dtrT
                ' The loop stops at the first row that fails the check or the save. AcceptChanges
                ' is then not reached, so rows already sent keep their Added or Modified state.
                If DatiOrdineAcq_TestPreSalva(riga) = False Then Return False

                If oCldCofe.DatiOrdineAcq_Salva(False, riga) = False Then Return False
            Next

            ' AcceptChanges covers the whole DataSet, not only the order table.
            dsDatiOrdine.AcceptChanges()

            Return True

        Catch ex As Exception
            ' After GestErr the function returns the Boolean default, False.
            GestErr(ex, Me, "")
        End Try

    End Function

    Overridable Function DatiOrdineAcq_RecordCancella(ByVal dr As DataRow) As Boolean

        Try

            If dr Is Nothing Then Return True

            ' True asks DatiOrdineAcq_Salva to delete the row, while the save loop passes False.
            If oCldCofe.DatiOrdineAcq_Salva(True, dr) = False Then Return False

            dsDatiOrdine.AcceptChanges()

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    Overridable Function DatiOrdineAcq_TestPreSalva(ByVal dtrT As DataRow) As Boolean

        'Verifica che i dati inseriti nella testata siano coerenti. In questo modo il 
        '    contabilizzatore può non occuparsi dei dettagli
        'Ovviamente è sempre possibile ailitare questo metodo

        Dim arg As NTSEventArgs = Nothing

        Try

            If NTSCInt(dtrT("Id_DatiOrdineAcquisto")) = 0 Then
                arg = New NTSEventArgs("", "Id riga obbligatorio")
                ThrowRemoteEvent(arg)
                Return False
            End If
            If NTSCStr(dtrT("IdDocumento")).Trim = "" Then
                arg = New NTSEventArgs("", "Nr. ordine obbligatorio")
                ThrowRemoteEvent(arg)
                Return False
            End If

            ' A missing CIG is only a warning. Only an explicit "NO" answer stops the save, and
            ' any other RetValue continues.
            If NTSCStr(dtrT("CodiceCig")).Trim = "" Then
                arg = New NTSEventArgs("MSG_NOYES", "Il codice CIG non è stato inserito. Vuoi continuare?")
                ThrowRemoteEvent(arg)
                If arg.RetValue = "NO" Then Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Restituisce le azioni disponibili sullo stato selezionato
    ''' </summary>
    Public Overridable Function GetAzioniDisponibili(ByVal statoPartenza As String, ByRef dttAzioni As DataTable) As Boolean

        Try
            ' The first flag is true when DocEasy is not managed, and the second when it is. With
            ' bGestioneSdiDocEasyCongiunta both flags are true, so actions for both channels are
            ' returned.
            Return oCldCofe.GetAzioniDisponibili(statoPartenza, If(Me.GestioneDocEasy(), False, True) Or bGestioneSdiDocEasyCongiunta, If(Me.GestioneDocEasy(), True, False) Or bGestioneSdiDocEasyCongiunta, dttAzioni)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <param name="statoAttuale">IN: identifica lo stato sul quale effettuare le verifiche. OUT: restituisce lo stato Attuale delle righe selezionate</param>
    Public Overridable Function TestPreAzione(ByRef statoAttuale As String, ByRef numDoc As Integer) As Boolean

        Dim dttTemp As New DataTable

        Try

            'Gestione testata generica!
            numDoc = dsShared.Tables(TESTA).Select("xx_selezionato='S'").Length

            If numDoc = 0 Then
                Dim arg1 As New NTSEventArgs("", "Nessun documento selezionato")
                ThrowRemoteEvent(arg1)
                Return False
            End If

            'Nella stessa esecuzione posso cancellare solo documenti nello stesso stato
            Dim gby As New CLEGROUPBY

            ' The selected rows are grouped by xx_stato. More than one group means the selection
            ' mixes states.
            gby.NTSGroupBy(dsShared.Tables(TESTA), dttTemp, "xx_stato", "xx_selezionato='S'", "xx_stato")

            If dttTemp.Rows.Count > 1 Then
                Dim arg1 As New NTSEventArgs("", "Sono stati selezionati documenti che non hanno lo stesso stato di partenza" & ControlChars.NewLine & "Impossibile procedere")
                ThrowRemoteEvent(arg1)
                Return False
            End If

            ' numDoc > 0 guarantees at least one group, so Rows(0) exists. The caller's
            ' statoAttuale is overwritten with the shared state.
            statoAttuale = NTSCStr(dttTemp.Rows(0)("xx_stato"))

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Importa le fatture elettroniche in xx_FE_TestMag e nelle tabelle ad essa collegate a partire da quelle passate come parametro
    ''' </summary>
    Public Overridable Function ImportFatture(ByVal drRows() As DataRow) As Boolean

        Dim strErrore As String = ""

        Try

            ' The list is recreated on every import and handed to the client, which fills it with
            ' the imported Id_DatiGenerali.
            l_idDatiGenerali = New List(Of Integer)

            'Valorizzo le scadenze da inserire in base al metodo di pagamento indicato nella fattura
            If Not CalcolaScadenze(strErrore) Then Return False

            'Effettuo l'importazione
            If Not oCldCofe.ImportFatture(sStringaDescrRigaVuota, bModuloCOGEAttivo, bModuloCONAIAttivo, bForzaScadSaldate, bPopolAutomaticoBeneficiario, bAddNoteADescrRiga, drRows, l_idDatiGenerali) Then Return False

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Qui si occupa di cancellare le fatture che rappresentano le righe estratte in input nella tabella di eventuali ordini collegati 
    ''' e di cancellare le fatture sul DB
    ''' </summary>
    Public Overridable Function CancellazioneDocumenti(ByVal drRows() As DataRow) As Boolean

        Try

            'Spostato nel seguenti 2 metodi per svincolare la cancellazione da massivoTABELLA_DATI_ORDINE
            'NB: se tu hai già implementato la cancellazione completa delle fatture (compreso il BF) e vuoi mantenerti il tuo codice specifico devi cambiare questa riga così
            If Not EseguiCancellazioneDocumenti(drRows, "") Then Exit Function

            ' On failure Exit Function leaves the default False. The "" log argument is discarded
            ' because the log file is used when bFatturazioneSemplificata is off.
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try


    End Function

    Overridable Function CancellazioneDocumentiFattSemplificata(ByVal drRows() As DataRow, ByRef strLog As String) As Boolean

        Try

            'Spostato nel seguenti 2 metodi per svincolare la cancellazione da massivoTABELLA_DATI_ORDINE
            If Not EseguiCancellazioneDocumenti(drRows, strLog) Then Return False

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try


    End Function

    Overridable Function EseguiCancellazioneDocumenti(ByVal drRows() As DataRow, ByRef strLog As String) As Boolean

        Dim strErrori As String = "", strMsg As String = "", strTmp As String = "", strLogPar As String = ""
        ' The counter starts at 1 so that progress reads "1 di N" through "N di N".
        Dim nCont As Integer = 1

        Try

            'aggiungo allo strLog  gli elementi comuni a più righe
            If Not bFatturazioneSemplificata Then
                ' Without simplified invoicing the outcome goes to a log file. With it, the
                ' outcome is appended to strLog and no file is opened or closed.
                strMsg = "CANCELLAZIONE FATTURE"
                Me.LogStart("BNQQCOFE_Cancellazione", strMsg, False)
            End If

            'Effettuo la cancellazione per ogni riga
            For Each dtrT As DataRow In drRows

                'Visualizzo su thstato il documento i-esimo che sto eliminando
                Dim args As New NTSEventArgs("AGGLBLS", "Cancellazione in corso : " & nCont.ToString & " di " & drRows.Count.ToString)
                ThrowRemoteEvent(args)

                'Comunico in che modo ho identificato il nome del log   
                strTmp = NTSCStr(dtrT("xx_tipork")) & " numero: " & NTSCInt(dtrT("hh_numdoc")) & " - serie: '" & NTSCStr(dtrT("hh_serie")) & "' - anno: " & NTSCInt(dtrT("hh_anno"))

                ' A failed document does not stop the loop. Its outcome is left in hh_note and in
                ' the log.
                If Not CancellazioneSingoloDocumento(dtrT, strErrori) Then
                    'Se la cancellazione non è andata a buon fine, sarà possibile identificare il file relativo all'errore tramite la nota
                    dtrT("hh_note") = "Cancellazione fallita, cause: " & strErrori

                    strLogPar = strTmp & ControlChars.NewLine & "CANCELLAZIONE FALLITA" & ControlChars.NewLine & "Cause errore:" & ControlChars.NewLine & strErrori & ControlChars.NewLine & ControlChars.NewLine

                    'Scrivo nel file 
                    If Not bFatturazioneSemplificata Then
                        Me.LogWrite(strLogPar, True)
                    Else
                        strLog = strLog & ControlChars.NewLine & strLogPar
                    End If

                    ' The row is accepted before SalvaRigaSpecifica, following the pattern used
                    ' after generation, so that the form can save the row.
                    dtrT.AcceptChanges()

                    'Salvo la riga
                    SalvaRigaSpecifica(dtrT)

                Else

                    ' VEDI NOTA SULL'OVERRIDE DEI SUB/FUNC NEL FRAMEWORK BASSO LIVELLO

                    If Not bFatturazioneSemplificata Then

                        Me.LogWrite(strTmp & ControlChars.NewLine & "CANCELLAZIONE RIUSCITA" & ControlChars.NewLine & ControlChars.NewLine, True)

                    End If

                End If

                nCont += 1

            Next

            ' This accepts edits made during deletion as well, such as hh_Id_BusinessFile being
            ' reset. True is returned even when some documents failed.
            dsShared.Tables(TESTA).AcceptChanges()

            Return True

        Catch ex As Exception

            GestErr(ex, Me, "")

        Finally

            'Chiudo il file di log appena finito il ciclo di cancellazione
            If Not bFatturazioneSemplificata Then ChiudiFileLog()

        End Try

    End Function

    Overridable Function CancellazioneSingoloDocumento(ByRef drRow As DataRow, ByRef strErrori As String) As Boolean

        Dim nIdBf As Integer, strDitta As String

        Dim nAnno As Integer, strSerie As String, strTipoDoc As String, bEliminaNumeratore As Boolean = False

        Try

            nIdBf = NTSCInt(drRow("hh_Id_BusinessFile"))

            ' TD16 and the numerator keys are read before anything is deleted.
            If NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD16" Then bEliminaNumeratore = True

            strDitta = NTSCStr(drRow("codditt"))
            nAnno = NTSCInt(drRow("hh_anno"))
            strSerie = NTSCStr(drRow("hh_serie"))
            strTipoDoc = NTSCStr(drRow("hh_tipodocpn"))

            If nIdBf <> 0 Then

                ' The business file is deleted first. hh_Id_BusinessFile is then set to 0 so that
                ' a retry after a later failure does not delete it again.
                If Not CancellazioneFatturaInBf(nIdBf, strErrori) Then Return False
                drRow("hh_Id_BusinessFile") = 0

            End If

            If Not oCldCofe.CancellazioneFatturaInBusiness(NTSCInt(drRow("hh_Id_DatiGenerali")), strErrori) Then Return False

            'Da specifiche se il tipo doc è TD16 devo cancellare l’ultima riga del numeratore in MTD di pertinenza (DITTA, ANNO, SERIE, TIPORK)
            If bEliminaNumeratore Then

                ' The numerator is updated only after the document itself has been deleted.
                If Not oCldCofe.AggiornaTabellaNumeratore(strDitta, nAnno, strSerie, strTipoDoc, strErrori) Then Return False

            End If

            Return True

        Catch ex As Exception
            ' The exception text is returned in strErrori, and the function returns False.
            strErrori = ex.ToString

        End Try

    End Function

    ''' <summary>
    ''' Questo metodo si occupa di far partire la generazione del file FatturaPA per le righe selezionate su thstato
    ''' </summary>
    ''' <param name="bSimulazione">Flag che identifica se il documento deve essere simulato o archiviato</param>
    Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bDaFirma As Boolean, ByVal drRows() As DataRow) As Boolean

        Dim bEsitoFinale As Boolean = True
        Dim strTitoloLog As String

        Try

            strTitoloLog = IIf(bSimulazione, "SIMULAZIONE ", "").ToString & "GENERAZIONE FATTURE E ARCHIVIAZIONE IN BUSINESSFILE"

            If bDaFirma = False Then
                Me.LogStart("BNQQCOFE_Archiviazione", strTitoloLog, False)
            Else
                ' A run launched from signing gets a log name with a timestamp, so each run has
                ' its own file. Other runs reuse one name.
                Me.LogStart("BNQQCOFE_Archiviazione_Firma_" & System.DateTime.Now.ToString("yyyy_MM_dd_HH_mm_ss"), strTitoloLog, False)
            End If


            For Each dtrT As DataRow In drRows
                ' bEsitoFinale is overwritten by every row, and the per-row return value is
                ' ignored. Outcomes are read from hh_note.
                GenerazioneFatturaElettronica(bSimulazione, bDaFirma, dtrT, bEsitoFinale)
            Next

            dsShared.Tables(TESTA).AcceptChanges()

            Return True

        Catch ex As Exception
            ' An exception here is not passed to GestErr. The log is closed and the function
            ' returns False.
        Finally
            ChiudiFileLog()
        End Try

    End Function

    ''' <summary>
    ''' Questo metodo referente per la selezione singola del Titolo del Form. Pertanto possono essere trattate delle modifiche da imputare alle righe
    '''         per evidenziare eventuali problemi che rendono non eseguibile una richiesta sulla specifica riga eseguita 
    ''' </summary>
    ''' <param name="bSimulazione">Flag che identifica se il documento deve essere simulato(archiviato)</param>
    ''' <param name="drRow">Documento singolo su cui effettuare le operazioni selezionate</param>
    ''' <param name="bRiuscita">Valore di ritorno per identificare se l'operazione è andata a buon fine</param>
    ''' <returns>False in caso di errori tale da non permettere di proseguire</returns>
    ''' <remarks>Per ottenere gli esiti del metodo è neccessario leggere le colonne "hh_note" e "hh_path_xml" del valore restituito in output</remarks>
    Public Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bDaFirma As Boolean, ByVal drRow As DataRow, ByRef bRiuscita As Boolean) As Boolean

        Dim nIdBF As Integer = 0, strMdv_FatturaPA_ObblCig As String = "", strMsg As String = "", strTmp As String = "", strTmpPATH As String = ""
        Dim decMdv_FatturaPA_Bollo As Decimal = 0, strMdv_FatturaPA_Beneficiario As String = "", strMdv_FatturaPA_Causale As String = "", strMdv_FatturaPA_NoteDescr As String = "", strXmlInt As String = ""

        Try

            'Forzo qua l'impostazione che mi indica di gestire il cambio stato automatico(anche se non fosse previsto dalla gestione)
            bCambioStatoAutomatico = True

            ' The flag is reset first so that every early exit reports failure.
            bRiuscita = False

            'Se la procedura di generazione FatturaPA mi richiede esplicitamente il lancio da operazione "Firma" controllo che lo stato iniziale sia "Generato"
            If bDaFirma = True Then

                ' When launched from signing, only rows in state IMP are processed. Other rows
                ' return without a note or a log entry.
                If NTSCStr(drRow("xx_stato")) <> STATO_IMPORTATO_COD Then Return False
            End If

            'Costruisco su thstato il modo in cui identificare il documento in elenco
            strTmp = NTSCStr(drRow("xx_tipork")) & " numero: " & NTSCInt(drRow("hh_numdoc")) & " - serie: '" & NTSCStr(drRow("hh_serie")) & "' - anno: " & NTSCInt(drRow("hh_anno"))


            If Not GenerazioneFatturaElettronicaSingoloDocumento(bSimulazione, drRow, nIdBF, strMdv_FatturaPA_ObblCig, decMdv_FatturaPA_Bollo, strMdv_FatturaPA_Beneficiario, strMdv_FatturaPA_Causale, strMdv_FatturaPA_NoteDescr, strTmpPATH, strMsg, strXmlInt) Then
                'Indico al cliente di aver ricevuto la risposta ed indico l'errore ottenuto (l'esito può anche essere inserita in strMsg)
                drRow("hh_note") = IIf(bSimulazione, "Simulazione fallita, cause:  ", "Generazione/archiviazione fallita, cause: ").ToString & strMsg

                Me.LogWrite(strTmp & ControlChars.NewLine & IIf(bSimulazione, "SIMULAZIONE FALLITA", "NON ARCHIVIATA").ToString & ControlChars.NewLine & "Cause errore:" & ControlChars.NewLine & strMsg & ControlChars.NewLine & ControlChars.NewLine, True)

            Else
                ' VEDI ALTRE NOTE

                'Valorizzo gli eventuali campi Specifici
                drRow("hh_Obbl_CIG") = strMdv_FatturaPA_ObblCig
                drRow("hh_xxbollo") = decMdv_FatturaPA_Bollo
                drRow("hh_beneficiario") = strMdv_FatturaPA_Beneficiario
                drRow("hh_causale") = strMdv_FatturaPA_Causale
                drRow("hh_note_descr") = strMdv_FatturaPA_NoteDescr

                'Indico al cliente di aver ricevuto la risposta ed indico l'esito ottenuto (l'esito può anche essere inserita in strMsg)
                drRow("hh_note") = IIf(bSimulazione, "Simulazione OK", "Archiviazione OK").ToString
                If Not bSimulazione Then
                    drRow("hh_Id_BusinessFile") = nIdBF
                    ' xx_stato becomes ARC only on a successful archiving, and the business file id
                    ' from generation is stored with it.
                    drRow("xx_stato") = STATO_ARCHIVIATO_COD
                End If

                strTmp &= ControlChars.NewLine

                'Mantengo come informazione il risultato di eventuali nuovi metodi specifici di validazione
                If Not String.IsNullOrEmpty(strXmlInt) OrElse strXmlInt.Trim <> "" Then strTmp = strTmp & ControlChars.NewLine & strXmlInt & ControlChars.NewLine

                strTmp &= IIf(bSimulazione, "SIMULAZIONE RIUSCITA " & ControlChars.NewLine & ControlChars.NewLine & "XML: " & strTmpPATH, "CORRETTAMENTE ARCHIVIATA").ToString

                Me.LogWrite(strTmp & ControlChars.NewLine & ControlChars.NewLine, True)

                bRiuscita = True

            End If

            ' The simulation path is stored whether the simulation succeeded or failed.
            If bSimulazione Then drRow("hh_path_xml_sim") = strTmpPATH

            'Le due istruzioni che seguono informano il Form che può salvare le informazioni relative alla riga corrente
            drRow.AcceptChanges()

            SalvaRigaSpecifica(drRow)

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The automatic state change is forced only for the duration of this call.
            bCambioStatoAutomatico = False
        End Try

    End Function

    Overridable Function GenerazioneFatturaElettronicaSingoloDocumento(ByVal bSimula As Boolean, ByVal drRowOriginale As DataRow,
                                                                       ByRef idBusinessFile As Integer, ByRef strObblCig As String, ByRef importoBollo As Decimal,
                                                                       ByRef strBeneficiario As String, ByRef strCausale As String, ByRef strNote As String,
                                                                       ByRef pathXmlSimulazione As String, ByRef strErrore As String) As Boolean


        Dim strEmpty As String = "" '(passo una stringa vuota per la versione con gli 11 parametri)

        ' The extra output of the 11-parameter version is discarded here.
        Return GenerazioneFatturaElettronicaSingoloDocumento(bSimula, drRowOriginale, idBusinessFile, strObblCig, importoBollo, strBeneficiario, strCausale, strNote, pathXmlSimulazione, strErrore, strEmpty)

    End Function

End Class
