' Imports a supplier invoice received through the exchange system in the simplified format: for
' each invoice body it extracts the header and document data, matches the supplier and document
' type in the business tables, and writes the import records, the lot record and the archive copy
' before calling the final stored procedure. AnalizzaFattureFSM10 drives the flow and calls
' GetDatiFatturaFSM10, DeterminaDatiBusinessFSM10 and ArchiviaAutomaticamenteInBF in that order
' for each body. GetDatiFattura and GetInfoAngarficaFornitore read the ordinary 1.2.1 format
' instead. Every step reports failure through a Boolean result and a ByRef error string, and the
' first failure stops the whole import.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BAAT
Imports SytaVan.CLN_DB
Imports SytaVan.CLN_DOCG
Imports SytaVan.CLN_STAMPA_NuovaVar
Imports SytaVan.CLN_STAMPA_MODULO
Imports SytaVan.CLN_DOCREP
Imports SytaVan.CLN_DOCUMENTALE
Imports SytaVan.CLN_DOMINI
Imports SytaVan.CLN_DOCUMENTALE_TIPIDOC
Imports SytaVan.CLN_ESPORTA
Imports SytaVan.CLU_STRUTTURA_DOCUMENTO
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports System.IO
Imports Newtonsoft.Json
Imports SytaVan.CLE_OFFICE
Imports SytaVan.CLN_GDI

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

#Region "Functions"
    ''' <summary>
    ''' Processes every body of one received file, treating it as a lot when bLotto is set. Each
    ''' body is counted in numFattImportate only after all of its steps succeed. Because the counter
    ''' is ByRef, bodies completed before a failure stay counted. idDatiGenerali returns the id of
    ''' the last body written, and each id is also added to l_idDatiGenerali. An exception puts its
    ''' text in strErrore and leaves the Boolean result at its default, False.
    ''' </summary>
    Public Overridable Function AnalizzaFattureFSM10(ByVal objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByVal nomeFattura As String, ByVal bLotto As Boolean, ByVal streamFile() As Byte, pathFile As String, ByVal notifica As ZalvoLia.DatiNotificheSdi, ByVal serieDoc As String, ByRef numFattImportate As Integer, ByRef strErrore As String, ByVal idSdi As String, ByVal versioneTracciato As String, ByVal dataArrivoMail As Date, ByVal fatturaPassivaNote As String, ByVal idProvider As String, ByVal idDocProvider As String, ByRef idDatiGenerali As Integer) As Boolean

        Dim ragSociale As String = ""
        Dim nome As String = ""
        Dim cognome As String = ""
        Dim numDoc As String = ""
        Dim numPar As String = ""
        Dim tipoDoc As FattElettr_Semplificata_1_0_1.TipoDocumentoType
        Dim dataDoc As Date = #1/1/1900#
        Dim dataPar As Date = #1/1/1900#
        Dim partIva As String = ""
        Dim codFiscale As String = ""
        Dim totale As Decimal = Nothing

        ' The business fields below are declared outside the loop, so a body whose lookup does not
        ' overwrite them keeps the values of the previous body.
        Dim contoBus As Integer = Nothing
        Dim tipoDocBus As String = ""
        Dim numDocBus As Integer = Nothing
        Dim numParBus As Integer = Nothing

        Dim keyNomeFatt As String = ""
        Dim numDocLotto As String = ""
        Dim annoDocLotto As Integer = 0
        Dim codModello As Integer = 0
        ' Holds the supplier account whose default model was last looked up, so that consecutive
        ' bodies from the same supplier reuse codModello. For example, a lot of three bodies all
        ' from account 1234 calls GetModelloDefault only once.
        Dim codModelloSelAlfa As Integer = 0
        Dim newProtocollo As Integer = Nothing
        Dim bModifBF As String = "N"
        Dim strSql As String = ""
        Dim nomeFileFE As String = ""
        Dim posizFattLotto As Integer = Nothing  'QUESTA INFO MI SERVE PER LA SYSFAEL_PE
        ' For a lot this becomes "_" plus the 1-based body position. It builds the per-body key
        ' and is passed to GeneraNomeFileAllegatoLotto.
        Dim numProgrLottoString As String = "" 'QUESTA INFO MI SERVE PER LA SYSFAEL_PE
        Dim AnnoProtocolloMailArrivo As Integer = Nothing
        Dim pathFilePerBF As String = ""
        Dim NumAllegati As Integer = 0 'AGGIUNTO IL 0401 PER GESTIONE ALLEGATI

        Try
            '[Script_090]
            'Inizializzo il valore a 0 altrimenti quando solleva l'eccezione restituisce alla Consolle l'ultimo 
            'valore non 0
            idDatiGenerali = 0

            For i As Integer = 0 To objFattElettr.FatturaElettronicaBody.Length - 1
                'Determino dati di bilancio della fatture elettronica
                If Not GetDatiFatturaFSM10(objFattElettr, i, codFiscale, partIva, ragSociale, nome, cognome, tipoDoc, numDoc, dataDoc, numPar, dataPar, totale, versioneTracciato, strErrore) Then
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                ' The document date is passed as text because the supplier lookups take it as a
                ' string.
                If Not DeterminaDatiBusinessFSM10(partIva, codFiscale, tipoDoc, numDoc, dataDoc.ToString, numPar, contoBus, tipoDocBus, numDocBus, numParBus, strErrore) Then
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                ' modello e modificabile
                If contoBus = 0 Then
                    'non trovato fornitore, metodo default imposto a blank
                    codModello = 0
                ElseIf contoBus = codModelloSelAlfa Then
                    'è lo stesso fornitore. modello non cambiato
                Else
                    ' bModifBF is passed to the default-model lookup together with company,
                    ' account and document type.
                    codModello = oCldFaep.GetModelloDefault(strDittaCorrente, contoBus, tipoDocBus, bModifBF)
                    codModelloSelAlfa = contoBus
                End If

                ' Each body of a lot gets its own key. For nomeFattura "ABC", the second body (i =
                ' 1) gets the key "ABC_2" and the file name "ABC_2.xml". A single invoice keeps
                ' its own name, a blank lot number and a zero position.
                If bLotto Then
                    numProgrLottoString = "_" & (i + 1).ToString
                    keyNomeFatt = nomeFattura & numProgrLottoString
                    nomeFileFE = Path.GetFileName(Path.GetDirectoryName(CLN__STD.NTSCStr(pathFile)) & "\" & keyNomeFatt & ".xml")
                    numDocLotto = numDoc
                    annoDocLotto = dataDoc.Year
                    posizFattLotto = i + 1
                Else
                    keyNomeFatt = nomeFattura
                    nomeFileFE = Path.GetFileName(CLN__STD.NTSCStr(pathFile))
                    numDocLotto = " "
                    annoDocLotto = 0
                    posizFattLotto = 0
                End If

                ' A year of 1, which a Date left at its default carries, means no arrival date was
                ' given, so the protocol year falls back to the current year.
                AnnoProtocolloMailArrivo = IIf(CLN__STD.NTSCDate(dataArrivoMail).Year <> 1, CLN__STD.NTSCDate(dataArrivoMail).Year, Now.Year)

                'Leggo Nuovo Id Protocollo
                Call oCldFaep.LeggiNuovoIdProtocollo(strDittaCorrente, AnnoProtocolloMailArrivo, newProtocollo)

                ' solo la doc_gen_PA fa differenza se è passta o attiva 
                Dim ModelloMessoInPA As String = "N"

                ' The flag is "A" only when the current company is not a PA company and a supplier
                ' account was found; in every other case it stays "N".
                If Not bDittaCorrentePA Then
                    If contoBus <> 0 Then
                        ' non è ditta corrente PA ma è prevista la gestione doc_gen_PA
                        ModelloMessoInPA = "A"
                    End If
                End If

                ' Reset for each body so that a body without attachments does not inherit the
                ' count of the previous one.
                NumAllegati = 0
                If Not objFattElettr.FatturaElettronicaBody(i).Allegati Is Nothing Then
                    If objFattElettr.FatturaElettronicaBody(i).Allegati.Length > 0 Then
                        NumAllegati = objFattElettr.FatturaElettronicaBody(i).Allegati.Length
                    End If
                End If

                'Scrive Record in Import_DAGDatiGenerali
                If Not ocleBusf.InsertXML_AcquistoFSM10(objFattElettr, i, idDatiGenerali, strSql) Then
                    strErrore = strSql
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                ' Collects the id of every body written, so that callers can reach all the
                ' general-data records of a lot and not only the last one.
                l_idDatiGenerali.Add(idDatiGenerali) 'Andra' in collection

                'Scrive Record in Import_J4EFatturaElettronicaImportata
                If Not oCldFaep.ScriviFatturaElettrImportata(strDittaCorrente, keyNomeFatt, IIf(bLotto, nomeFattura, Nothing), idSdi, numDocLotto, annoDocLotto, posizFattLotto,
                                                             codFiscale, partIva, ragSociale, nome, cognome, contoBus, tipoDoc.ToString, tipoDocBus,
                                                             numDoc, numDocBus, serieDoc, dataDoc, numPar, numParBus, serieDoc, dataPar, totale,
                                                             CLN__STD.NTSCDate(dataArrivoMail), ModelloMessoInPA, "N", nomeFileFE, CLN__STD.NTSCStr(versioneTracciato),
                                                             CLN__STD.NTSCStr(fatturaPassivaNote), idProvider, idDocProvider, AnnoProtocolloMailArrivo, newProtocollo, notifica, NumAllegati, idDatiGenerali, False, codModello, strErrore) Then
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                'Scrive Record in Import_J4ELottoFatture
                If bLotto And i = 0 Then
                    ' The lot record is written once, on the first body, and stores the whole
                    ' received stream with its path.
                    If Not oCldFaep.ScriviLottoImportato(nomeFattura, idSdi, streamFile, CLN__STD.NTSCStr(pathFile), idProvider, idDocProvider, CLN__STD.NTSCStr(versioneTracciato), strErrore) Then
                        AnalizzaFattureFSM10 = False
                        Exit Function
                    End If
                End If

                If bLotto Then
                    ' For a lot, the archive file name is replaced by the one
                    ' GeneraNomeFileAllegatoLotto builds from the original path and the body
                    ' suffix.
                    nomeFileFE = GeneraNomeFileAllegatoLotto(pathFile, numProgrLottoString)
                End If

                ' The received bytes are written to the application directory under the per-body
                ' name, because archiving works from a file path. For a lot, each body's copy
                ' holds the full received stream.
                pathFilePerBF = Path.Combine(oApp.AscDir, Path.GetFileName(nomeFileFE))
                IO.File.WriteAllBytes(pathFilePerBF, streamFile)

                'Archiviazione FE Passiva in DOC_ARC
                If Not ArchiviaAutomaticamenteInBF(keyNomeFatt, idSdi, pathFilePerBF, idDatiGenerali, strErrore) Then
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                If bLotto Then
                    ' Each lot copy is deleted right after archiving so that the next body can
                    ' write its own copy. The Finally block removes the last copy in every case.
                    IO.File.Delete(pathFilePerBF)
                End If

                ' Runs only after archiving succeeds. A failure here is also logged against the
                ' file name and exchange id before the import stops.
                If Not oCldFaep.CallSpPer(keyNomeFatt, idSdi, strErrore) Then
                    Call oCldFaep.ScriviLog(nomeFattura, idSdi, "Errore call sp_per", strErrore)
                    AnalizzaFattureFSM10 = False
                    Exit Function
                End If

                numFattImportate = numFattImportate + 1
            Next

            AnalizzaFattureFSM10 = True

        Catch ex As Exception
            strErrore = ex.ToString
            Exit Function
        Finally
            Try
                ' Cleanup is best effort. Any error, including an empty path when the loop never
                ' reached the write, is swallowed so that it cannot replace the real result or
                ' error.
                IO.File.Delete(pathFilePerBF)
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Archives one received invoice and confirms the result by checking the archive again rather
    ''' than trusting the archiving call. It reads the archive state before and after archiving,
    ''' writes the outcome to the log, and returns True only when the second check finds the invoice
    ''' archived. An exception leaves the result at its default, False, with the exception text in
    ''' msgErrore.
    ''' </summary>
    Public Overridable Function ArchiviaAutomaticamenteInBF(ByVal nomeFattura As String, ByVal idSdi As String, ByVal pathFile As String, ByVal lIdDatiGenerali As Integer, ByRef msgErrore As String) As Boolean
        Dim idRecord As Integer = -1
        Dim msgRisultatoArchiviazione As String = ""
        Dim msgRisultatoArchiviazioneXLog As String = ""
        Dim isArchiviata As Boolean = False

        Try
            'Verifica che la fattura non sia già stata importata in archivio
            If Not ocleBusf.FattElettrPassive_VerificaFatturaArchiviata(strDittaCorrente, nomeFattura, idSdi, isArchiviata, idRecord, msgErrore) Then
                ArchiviaAutomaticamenteInBF = False
                Exit Function
            Else
                'Se la fattura risulta già importata non la tratto
                If isArchiviata Then
                    ' Finding the invoice already archived before this import counts as an error.
                    ' The existing category record key is reported so the duplicate can be traced.
                    msgErrore = "ANOMALIA : La fattura non è presente in consolle ma risulta già archiviata in BF con chiave record categoria: " & idRecord
                    ArchiviaAutomaticamenteInBF = False
                    Exit Function
                End If
            End If

            'Se la fattura non risulta già importata procedo con l'importazione in archivio
            Call ocleBusf.FattElettrPassive_ArchiviazioneAutomatica(strDittaCorrente, nomeFattura, idSdi, pathFile, lIdDatiGenerali, msgRisultatoArchiviazione)

            'Verifica archiviazione fattura
            If Not ocleBusf.FattElettrPassive_VerificaFatturaArchiviata(strDittaCorrente, nomeFattura, idSdi, isArchiviata, idRecord, msgErrore) Then
                ArchiviaAutomaticamenteInBF = False
                Exit Function
            Else
                'Se la fattura è correttamente archiviata non riporto messaggi di errore
                If isArchiviata Then
                    msgRisultatoArchiviazioneXLog = "La fattura risulta correttamente archiviata in BF con chiave record categoria: " & idRecord
                Else
                    ' When the archive check fails, the message from the archiving call is used if
                    ' it has any text. Otherwise a generic "unknown causes" text is used, so the
                    ' log always gets a message.
                    If msgRisultatoArchiviazione.Trim = "" Then
                        msgRisultatoArchiviazioneXLog = "La fattura non è stata correttamente archiviata in BF per cause sconosciute"
                    Else
                        msgRisultatoArchiviazioneXLog = msgRisultatoArchiviazione
                    End If
                End If
            End If

            ' The log is written for both success and failure. A failure to write the log fails
            ' the whole archiving step even when the invoice was archived.
            If Not oCldFaep.ScriviLog(nomeFattura, idSdi, msgRisultatoArchiviazioneXLog, msgErrore) Then
                ArchiviaAutomaticamenteInBF = False
                Exit Function
            End If

            ' At this point a not-archived invoice always has a non-empty log text, so the generic
            ' fallback message only covers an unexpected empty value.
            If Not isArchiviata Then
                If msgRisultatoArchiviazioneXLog.Trim = "" Then
                    msgErrore = "Errore generico in archiviazione in BusinessFile"
                Else
                    msgErrore = msgRisultatoArchiviazioneXLog
                End If
                ArchiviaAutomaticamenteInBF = False
                Exit Function
            End If

            ArchiviaAutomaticamenteInBF = True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Reads the supplier and one body's document data from a simplified-format invoice.
    ''' ragSociale, nome, cognome, totale, numPar, dataPar and numDoc are reset on every call.
    ''' codFiscale and partIva are only assigned when present, so they keep whatever value the
    ''' caller passed in. This format carries no linked-invoice data, so numPar and dataPar always
    ''' come back blank.
    ''' </summary>
    Public Overridable Function GetDatiFatturaFSM10(ByVal objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByVal posizione As Integer, _
                                                    ByRef codFiscale As String, ByRef partIva As String, ByRef ragSociale As String, ByRef nome As String, ByRef cognome As String, _
                                                    ByRef tipoDoc As FattElettr_Semplificata_1_0_1.TipoDocumentoType, _
                                                    ByRef numDoc As String, ByRef dataDoc As Date, ByRef numPar As String, ByRef dataPar As Date, _
                                                    ByRef totale As Decimal, ByRef versioneTracciato As String, ByRef msgErrore As String) As Boolean
        Dim itmChoice3() As FattElettr_Semplificata_1_0_1.ItemsChoiceType3 = Nothing
        Dim impostaTotale As Decimal

        Try

            ragSociale = ""
            nome = ""
            cognome = ""
            totale = 0
            numPar = ""
            dataPar = #1/1/1900#
            numDoc = ""

            'Dati Trasmissione
            versioneTracciato = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione)

            If (Not objFattElettr.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale Is Nothing) Then
                codFiscale = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale)
            End If
            If (Not objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA Is Nothing) Then
                ' The VAT id is the country code followed by the code, for example "IT" and
                ' "01234567890" give "IT01234567890". DeterminaDatiBusinessFSM10 splits this value
                ' again on its first two characters.
                partIva = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese) & CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice)
            End If
            ' ItemsElementName and Items are parallel arrays: the element name at position i says
            ' whether Items(i) is a company name, a first name or a surname.
            itmChoice3 = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName
            For i As Integer = 0 To itmChoice3.Length - 1
                If itmChoice3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Denominazione Then
                    'ragione sociale
                    ragSociale = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))
                ElseIf itmChoice3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Nome Then
                    'nome
                    nome = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))
                ElseIf itmChoice3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Cognome Then
                    'cognome
                    cognome = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))

                End If
            Next

            tipoDoc = objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.TipoDocumento

            If Not objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Numero Is Nothing Then
                numDoc = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Numero)
            End If

            dataDoc = CLN__STD.NTSCDate(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Data)

            'calcola totale
            impostaTotale = 0

            ' The total is the sum of the line amounts of the body. For example, lines of 100.00
            ' and 22.50 give 122.50.
            For Each elem As FattElettr_Semplificata_1_0_1.DatiBeniServiziType In objFattElettr.FatturaElettronicaBody(posizione).DatiBeniServizi
                impostaTotale += elem.Importo
            Next

            totale = impostaTotale

            GetDatiFatturaFSM10 = True
        Catch ex As Exception
            msgErrore = ex.ToString
            GetDatiFatturaFSM10 = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Reads the same data as GetDatiFatturaFSM10 but from the ordinary 1.2.1 format, where the
    ''' supplier data sits under DatiAnagrafici. It also reads the linked-document number and date.
    ''' Output reset and the keeping of codFiscale and partIva follow the same rules as the
    ''' simplified reader.
    ''' </summary>
    Public Overridable Function GetDatiFattura(ByVal objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, ByVal posizione As Integer, _
                                               ByRef codFiscale As String, ByRef partIva As String, ByRef ragSociale As String, ByRef nome As String, ByRef cognome As String, _
                                               ByRef tipoDoc As FattElettr_1_2_1.TipoDocumentoType, _
                                               ByRef numDoc As String, ByRef dataDoc As Date, ByRef numPar As String, ByRef dataPar As Date, _
                                               ByRef totale As Decimal, ByRef versioneTracciato As String, ByRef msgErrore As String) As Boolean
        Dim itmChoice3() As FattElettr_1_2_1.ItemsChoiceType3 = Nothing
        Dim impostaTotale As Decimal

        Try

            ragSociale = ""
            nome = ""
            cognome = ""
            totale = 0
            numPar = ""
            dataPar = #1/1/1900#
            numDoc = ""

            'Dati Trasmissione
            versioneTracciato = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione)

            If (Not objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale Is Nothing) Then
                codFiscale = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale)
            End If
            If (Not objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA Is Nothing) Then
                partIva = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese) & CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice)
            End If
            itmChoice3 = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName
            For i As Integer = 0 To itmChoice3.Length - 1
                If itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    'ragione sociale
                    ragSociale = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                    'rimuovo gli eventuali a capo dalla ragione sociale
                    If String.IsNullOrEmpty(ragSociale) = False Then
                        ' Carriage returns and line feeds are removed so that a company name
                        ' written over several lines is stored on one line.
                        ragSociale = ragSociale.Replace(Chr(13), "").Replace(Chr(10), "")
                    End If
                ElseIf itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    'nome
                    nome = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    'cognome
                    cognome = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))

                End If
            Next

            tipoDoc = objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.TipoDocumento

            If Not objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Numero Is Nothing Then
                numDoc = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Numero)
            End If

            dataDoc = CLN__STD.NTSCDate(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Data)

            'calcola totale
            impostaTotale = 0

            For Each elem As FattElettr_1_2_1.DatiRiepilogoType In objFattElettr.FatturaElettronicaBody(posizione).DatiBeniServizi.DatiRiepilogo
                ' The computed fallback adds taxable amount and tax for each summary line. For
                ' example, 100 + 22 and 50 + 11 give 183.
                impostaTotale += elem.ImponibileImporto + elem.Imposta
            Next

            ' The declared document total takes precedence whenever the XML flags it as present.
            ' The computed sum is used only when the document total is absent.
            If objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
                totale = CLN__STD.NTSCDec(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
            Else

                totale = impostaTotale
            End If

            ' Only the first linked invoice is read. Its date is taken only when it is flagged as
            ' present, otherwise dataPar stays 1/1/1900.
            If Not objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate Is Nothing Then
                'numero documento parent
                numPar = CLN__STD.NTSCStr(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).IdDocumento)
                If objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).DataSpecified Then
                    'DATA documento parent
                    dataPar = CLN__STD.NTSCDate(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).Data)
                End If
            End If

            GetDatiFattura = True
        Catch ex As Exception
            msgErrore = ex.ToString
            GetDatiFattura = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Matches the supplier to an account, maps the document type to the business code, and turns
    ''' the document numbers into integers. When a lookup finds nothing, contoBus stays 0 and the
    ''' import continues without a supplier. Only a failing lookup call stops it. An exception,
    ''' including one from a non-empty VAT id shorter than two characters, leaves the result False.
    ''' </summary>
    Public Overridable Function DeterminaDatiBusinessFSM10(ByVal partIva As String, ByVal codFiscale As String, ByVal tipoDoc As FattElettr_Semplificata_1_0_1.TipoDocumentoType, _
                                                           ByVal numDoc As String, ByVal strDataDoc As String, ByVal numPar As String, ByRef contoBus As Integer, ByRef tipoDocBus As String, _
                                                           ByRef numDocBus As Integer, ByRef numParBus As Integer, ByRef strErrore As String) As Boolean
        Dim isPE As Boolean

        Dim id_fiscale As String = ""
        Dim ragSociale As String = ""
        Dim newNumDoc As Integer = 0
        Try
            'Determino fornitore
            If partIva.Trim <> "" Then
                'Se la partita iva c'è cerco prima per partita iva se non lo trovo cerco per codice fiscale
                If partIva.Substring(0, 2).ToUpper = "IT" Then
                    ' The two-character country prefix is removed. For example, "IT01234567890"
                    ' gives "01234567890" for the Italian VAT lookup.
                    id_fiscale = partIva.Substring(2, partIva.Length - 2)
                    If Not oCldFaep.GetFornitoreByPartitaIva(strDittaCorrente, id_fiscale, codMastroFiltro, strDataDoc, contoBus, ragSociale, isPE) Then
                        DeterminaDatiBusinessFSM10 = False
                        Exit Function
                    End If
                    ' truovato ora controllo se c'è accoppiata liv5+piva come chiave. quindi resituisce il liv5 liv5
                    contoBus = oCldFaep.GetContoByPIva(strDittaCorrente, codFiscale, contoBus, id_fiscale)

                Else
                    'Nascondo il cod. est. se necessario
                    id_fiscale = partIva.Substring(2, partIva.Length - 2)
                    ' For a VAT id that does not start with "IT", the code left after removing the
                    ' country prefix is searched among fiscal codes.
                    If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, id_fiscale, codMastroFiltro, strDataDoc, contoBus, ragSociale) Then
                        DeterminaDatiBusinessFSM10 = False
                        Exit Function
                    End If
                End If
            End If

            ' The fiscal code is tried only when no account has been found so far.
            If contoBus = 0 And codFiscale.Trim <> "" Then
                'tento il matching con il cod fiscale        
                'cerca se cod fisc è in chiave di qualcuno. ma se presente, accoppiato a piva della fattura
                If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, codFiscale, codMastroFiltro, strDataDoc, contoBus, ragSociale) Then
                    DeterminaDatiBusinessFSM10 = False
                    Exit Function
                End If
            End If

            'cerca se liv2 è accoppiato con la piva passata. è successivo ai precedenti per sovrascriverne il risultato
            contoBus = oCldFaep.GetchekCodFiscale(strDittaCorrente, codFiscale, contoBus)

            'Determino tipo documento
            Select Case tipoDoc
                ' TD08 and TD09 are mapped to "N". TD07 and every other type are mapped to "F".
                Case FattElettr_Semplificata_1_0_1.TipoDocumentoType.TD07
                    tipoDocBus = "F"
                Case FattElettr_Semplificata_1_0_1.TipoDocumentoType.TD08
                    tipoDocBus = "N"
                Case FattElettr_Semplificata_1_0_1.TipoDocumentoType.TD09
                    tipoDocBus = "N"
                Case Else
                    tipoDocBus = "F"
            End Select

            'Determino numeri documento
            If numDoc.Trim <> "" Then
                ' A number is converted only when it has at most 9 characters and parses as an
                ' Integer. For example, "123" gives 123, while "A/12" and the 10-character
                ' "1234567890" give 0. An empty number leaves the previous value unchanged.
                If numDoc.Trim.Length <= 9 Then
                    If Integer.TryParse(numDoc, newNumDoc) Then
                        numDocBus = newNumDoc
                    Else
                        numDocBus = 0
                    End If
                Else
                    numDocBus = 0
                End If
            End If
            If numPar.Trim <> "" Then
                If numPar.Trim.Length <= 9 Then
                    If Integer.TryParse(numPar, newNumDoc) Then
                        numParBus = newNumDoc
                    Else
                        numParBus = 0
                    End If
                Else
                    numParBus = 0
                End If
            End If

            DeterminaDatiBusinessFSM10 = True
        Catch ex As Exception
            strErrore = ex.ToString
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Builds a single detached row of supplier registry data from a 1.2.1 invoice: names,
    ''' permanent establishment, contacts, title, EORI code and registered office. The row is
    ''' created with NewRow and never added to the table's Rows. Any exception returns Nothing.
    ''' </summary>
    Public Overridable Function GetInfoAngarficaFornitore(ByVal objFattElettr As FattElettr_1_2_1.FatturaElettronicaType) As DataRow
        Try
            Dim cedente As FattElettr_1_2_1.CedentePrestatoreType = objFattElettr.FatturaElettronicaHeader.CedentePrestatore

            Dim dttFornitore As New DataTable()
            ' The third argument is the column expression. An empty string makes each column an
            ' ordinary data column rather than a computed one.
            dttFornitore.Columns.Add("Denominazione", GetType(String), "")
            dttFornitore.Columns.Add("Nome", GetType(String), "")
            dttFornitore.Columns.Add("Cognome", GetType(String), "")
            dttFornitore.Columns.Add("StbOrIndir", GetType(String), "")
            dttFornitore.Columns.Add("StbOrNumCiv", GetType(String), "")
            dttFornitore.Columns.Add("StbOrCAP", GetType(String), "")
            dttFornitore.Columns.Add("StbOrCitta", GetType(String), "")
            dttFornitore.Columns.Add("StbOrProv", GetType(String), "")
            dttFornitore.Columns.Add("StbOrStato", GetType(String), "")
            dttFornitore.Columns.Add("Telef", GetType(String), "")
            dttFornitore.Columns.Add("Fax", GetType(String), "")
            dttFornitore.Columns.Add("Email", GetType(String), "")
            dttFornitore.Columns.Add("Titolo", GetType(String), "")
            dttFornitore.Columns.Add("CodEORI", GetType(String), "")
            dttFornitore.Columns.Add("Indir", GetType(String), "")
            dttFornitore.Columns.Add("NumCiv", GetType(String), "")
            dttFornitore.Columns.Add("Cap", GetType(String), "")
            dttFornitore.Columns.Add("Citta", GetType(String), "")
            dttFornitore.Columns.Add("Prov", GetType(String), "")
            dttFornitore.Columns.Add("Stato", GetType(String), "")
            dttFornitore.Columns.Add("IdPaese", GetType(String), "")
            Dim dtrFornitore As DataRow = dttFornitore.NewRow()

            ' As in the invoice readers, the element-name array decides which of the parallel
            ' Items is a company name, a first name or a surname. Fields with no matching entry
            ' stay at their default value.
            Dim itmChoice3() As FattElettr_1_2_1.ItemsChoiceType3 = cedente.DatiAnagrafici.Anagrafica.ItemsElementName
            For i As Integer = 0 To itmChoice3.Length - 1
                If itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    dtrFornitore("Denominazione") = CLN__STD.NTSCStr(cedente.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    dtrFornitore("Nome") = CLN__STD.NTSCStr(cedente.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf itmChoice3(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    dtrFornitore("Cognome") = CLN__STD.NTSCStr(cedente.DatiAnagrafici.Anagrafica.Items(i))
                End If
            Next

            'stabile organizzazione
            If cedente.StabileOrganizzazione IsNot Nothing Then
                dtrFornitore("StbOrIndir") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.Indirizzo)
                dtrFornitore("StbOrNumCiv") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.NumeroCivico)
                dtrFornitore("StbOrCAP") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.CAP)
                dtrFornitore("StbOrCitta") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.Comune)
                dtrFornitore("StbOrProv") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.Provincia)
                dtrFornitore("StbOrStato") = CLN__STD.NTSCStr(cedente.StabileOrganizzazione.Nazione)
            End If

            'contatti
            If cedente.Contatti IsNot Nothing Then
                dtrFornitore("Telef") = CLN__STD.NTSCStr(cedente.Contatti.Telefono)
                dtrFornitore("Email") = CLN__STD.NTSCStr(cedente.Contatti.Email)
                dtrFornitore("Fax") = CLN__STD.NTSCStr(cedente.Contatti.Fax)
            End If

            If cedente.DatiAnagrafici IsNot Nothing AndAlso cedente.DatiAnagrafici.Anagrafica IsNot Nothing Then
                dtrFornitore("Titolo") = CLN__STD.NTSCStr(cedente.DatiAnagrafici.Anagrafica.Titolo)
                dtrFornitore("CodEORI") = CLN__STD.NTSCStr(cedente.DatiAnagrafici.Anagrafica.CodEORI)
            End If

            'sede
            If cedente.Sede IsNot Nothing Then
                ' Some office fields are assigned directly and others go through NTSCStr, so a
                ' missing value may be stored differently in each kind of column.
                dtrFornitore("Indir") = cedente.Sede.Indirizzo
                dtrFornitore("NumCiv") = CLN__STD.NTSCStr(cedente.Sede.NumeroCivico)
                dtrFornitore("Cap") = cedente.Sede.CAP
                dtrFornitore("Citta") = cedente.Sede.Comune
                dtrFornitore("Prov") = CLN__STD.NTSCStr(cedente.Sede.Provincia)
                dtrFornitore("Stato") = cedente.Sede.Nazione
            End If

            GetInfoAngarficaFornitore = dtrFornitore
        Catch ex As Exception
            GetInfoAngarficaFornitore = Nothing
        End Try
    End Function
#End Region
End Class
