Imports System.IO

Partial Public Class CLEQQFAEP

    Inherits CLE__BASE

#Region "Generali"

#End Region

#Region "Importazione Fatture documenti passivi DocEasy - Doc->Fatture "


    ''' <summary>
    ''' Runs the DocEasy steps in a fixed order: it checks the company's VAT number or tax code,
    ''' reads the DocEasy parameters, logs in, selects the company and imports passive invoices,
    ''' then sends outcome notifications. Each step counts as failed when it returns False or leaves
    ''' a non-blank message. The first failure sets strMsgErrore and returns False. strWarning is
    ''' only appended to, never cleared, so the caller sees the text added to whatever it passed in.
    ''' </summary>
    Public Overridable Function EsecuzioneDocEasy(ByVal bBatch As Boolean, ByVal bImportaFatturePassive As Boolean, ByVal bLeggiNotifiche As Boolean, ByVal bInvioNotificheEsito As Boolean, ByRef strWarning As String, ByRef strMsgErrore As String) As Boolean

        ' Deleted recursively in the Finally block after every run, whether the run succeeded,
        ' returned early or threw; any error from that delete is ignored.
        Dim strCartellaLavoro As String = "" 'cartella locale di lavoro

        Dim strCartellaLavoroDoc As String = "" ' cartella locale del documento
        'variabili per lista documenti destinatario
        Dim docToImport As List(Of DocumentoPassivoApiModel) = Nothing
        ' Reused as the result of every step in turn, so it only ever holds the outcome of the
        ' latest call.
        Dim bRet As Boolean = False
        ' Filled by the login step and passed to every later API call; it stays as initialised
        ' when none of the three flags asks for a login.
        Dim strToken As String = ""
        Dim strMsgInt As String = ""
        Dim strMessaggio As String = ""
        Dim strImportFESingola As String = ""
        ' Holds the ID the list is read from, or the single ID to fetch, depending on
        ' strImportType; it stays 0 when strImportType matches none of the cases.
        Dim intIdDocEasy As Integer = 0

        ' Filled by the already-imported filter and shown in the warning report; it is only
        ' touched in the START_ID and SINGOLO_ID modes.
        Dim intNumFattureGiaImportateOErrore As Integer = 0
        Dim strMsgImportazione As String = ""
        Dim intNumFatturePassive As Integer = 0
        Dim intNumFattureScartate As Integer = 0

        Try
            strMsgErrore = ""
            ' Marks the object as busy; the Finally block resets it, so an early Return or an
            ' exception never leaves it set.
            bInElaborazione = True

            'Controllo codice fiscale o Partita Iva della Ditta
            strMessaggio = ""
            ' The first argument is True here, while the import routine below calls the same check
            ' with False.
            bRet = CheckPartitaIvaCodiceFiscale(True, strMessaggio)
            If Not bRet Or strMessaggio.Trim <> "" Then
                strMsgErrore = "Errore su Check Partita Iva Ditta Business [" & strDittaCorrente & "] : " & vbCrLf & vbCrLf & strMessaggio
                Return False
            End If

            'Lettura parametri DocEasy da BusinessFile 
            If True Then
                strMessaggio = ""
                bRet = LeggiParametriDocEasy(strMessaggio)
                If Not bRet Or strMessaggio.Trim <> "" Then
                    strMsgErrore = "Errore su Lettura parametri DocEasy : " & vbCrLf & strMessaggio
                    Return False
                End If
            End If

            ' A login is needed by any of the three operations, but bLeggiNotifiche has no other
            ' effect in this method.
            If bImportaFatturePassive Or bInvioNotificheEsito Or bLeggiNotifiche Then

                'Login Api DocEasy 
                strMessaggio = ""
                bRet = LoginApiDocEasy(strToken, strMessaggio)
                If Not bRet Or strMessaggio.Trim <> "" Then
                    strMsgErrore = "Errore su Login DocEasy : " & vbCrLf & strMessaggio
                    Return False
                End If

            End If

            If bImportaFatturePassive Then

                'Richiesta Accesso Ditta Api DocEasy 
                strMessaggio = ""
                ' Selects the current company on the DocEasy session before any invoice is listed;
                ' only the import path needs this, so notification sending runs without it.
                bRet = CambioClienteDocEasy(strToken, strMessaggio)
                If Not bRet Or strMessaggio.Trim <> "" Then
                    strMsgErrore = "Errore su Accesso ditta DocEasy : " & vbCrLf & strMessaggio
                    Return False
                End If

                If True Then

                    strMessaggio = ""

                    ' Picks the reading mode and the ID: STANDARD and START_ID read a list,
                    ' SINGOLO_ID reads one document. Any other value leaves strImportFESingola
                    ' blank and the ID at 0, which sends control to the non-Fix reader below.
                    Select Case strImportType
                        Case "STANDARD"
                            'Gestione importazione standard
                            strImportFESingola = "ELENCO"
                            ' STANDARD mode asks the data layer for the next ID under the "DOC"
                            ' provider code for the current company; that value is then reported
                            ' as the ID the import starts from.
                            Call oCldFaep.LeggiNuovoIdDocProvider(strDittaCorrente, "DOC", intIdDocEasy)
                            strWarning = strWarning & vbCrLf & "Importazione da ID : " & intIdDocEasy.ToString & " Ditta: '" & strDittaCorrente & "'"

                        Case "START_ID"

                            strImportFESingola = "ELENCO"
                            intIdDocEasy = intAcqStartID
                            strWarning = strWarning & vbCrLf & "Recupero da ID : " & intIdDocEasy.ToString

                            'AGGIORNAMENTO AUTOMATICO PARAMETRO RUN AZIENDALE DI START ID 
                            Dim strGestioneProviderDocEasyEstesa As String = ""
                            Dim strGestioneProviderDocEasyStartId As String = ""
                            Dim strGestioneProviderDocEasyRtd As String = ""

                            ' When the extended DocEasy management parameter is "S" (trimmed, any
                            ' case), the start ID in use is written back into the company
                            ' parameter PARAMETRO_GESTIONE_DOCEASY_START_ID. If GetParamFE returns
                            ' False, nothing is written.
                            If GetParamFE(strDittaCorrente, 0, PARAMETRO_GESTIONE_DOCEASY_ESTESA, strGestioneProviderDocEasyEstesa, strGestioneProviderDocEasyStartId, strGestioneProviderDocEasyRtd) Then
                                If strGestioneProviderDocEasyEstesa.Trim.ToUpper = "S" Then
                                    SetParamFE(strDittaCorrente, PARAMETRO_GESTIONE_DOCEASY_START_ID, intIdDocEasy.ToString)
                                End If
                            End If

                        Case "SINGOLO_ID"
                            ' The mode string is passed on to the reader, so "SINGOLO_ID" tells it
                            ' to fetch just the document intAcqSingoloIdDoc.
                            strImportFESingola = "SINGOLO_ID"
                            intIdDocEasy = intAcqSingoloIdDoc
                            strWarning = strWarning & vbCrLf & "Recupero singolo ID : " & intIdDocEasy.ToString

                    End Select

                    ' The "ELENCO" modes use the Fix reader; SINGOLO_ID and unrecognised modes use
                    ' LeggiElencoFatturePassiveDocEasy. Both fill docToImport from the same token,
                    ' mode and ID.
                    If strImportFESingola = "ELENCO" Then
                        bRet = LeggiElencoFatturePassiveDocEasyFix(strToken, docToImport, strImportFESingola, intIdDocEasy, strMessaggio)
                    Else
                        bRet = LeggiElencoFatturePassiveDocEasy(strToken, docToImport, strImportFESingola, intIdDocEasy, strMessaggio)
                    End If

                    If Not bRet Or strMessaggio.Trim <> "" Then
                        strMsgErrore = "Errore su Recupero elenco fatture da DocEasy : " & vbCrLf & strMessaggio
                        Return False
                    End If

                    ' ELIMINAZIONE DUPLICATI CONTROLLO ULTERIORE 
                    If Not docToImport Is Nothing Then
                        If docToImport.Count > 0 Then
                            If strImportType = "START_ID" Or strImportType = "SINGOLO_ID" Then
                                Call NormalizzaDuplicati(docToImport)
                            End If
                        End If
                    End If

                    If Not docToImport Is Nothing AndAlso docToImport.Count > 0 Then

                        If strImportType = "START_ID" Or strImportType = "SINGOLO_ID" Then
                            strMessaggio = ""
                            ' Warnings are added whenever the filter reports a message or a
                            ' non-zero count. Only a False result stops the run, and then
                            ' strMsgInt, not strMessaggio, becomes the error.
                            bRet = FiltraFattureGiaImportateDocEasy(docToImport, intNumFattureGiaImportateOErrore, strMessaggio, strMsgInt)
                            If strMessaggio.Trim <> "" Or intNumFattureGiaImportateOErrore > 0 Then
                                strWarning = strWarning & vbCrLf & "==================================" & vbCrLf & "IDENTIFICATI " & intNumFattureGiaImportateOErrore & " DOCUMENTI GIA' IMPORTATI O CON ERRRORI : " & vbCrLf & strMessaggio
                            End If
                            If Not bRet Then
                                strMsgErrore = strMsgInt
                                Return False
                            End If
                        End If

                        'scarica file in appoggio ( pc locale )
                        strMessaggio = ""
                        ' Downloads every listed document to the local working folder; the import
                        ' below reads each file from doc.PathFile.
                        bRet = LeggiFatturePassiveDocEasy(strToken, strCartellaLavoro, strCartellaLavoroDoc, docToImport, strMessaggio)
                        If Not bRet Or strMessaggio.Trim <> "" Then
                            strMsgErrore = "Errore su trasferimento Fatture da DocEasy a cartella di appoggio del Pc : " & vbCrLf & strMessaggio
                            Return False
                        End If

                        ' The count is taken after duplicates and already-imported documents have
                        ' been removed, so it can be lower than the number the API listed.
                        strWarning = strWarning & vbCrLf & "==================================" & vbCrLf & "N° DOCUMENTI DA IMPORTARE : " & docToImport.Count.ToString & vbCrLf
                        strMessaggio = ""
                        ' The routine's strWarning parameter receives strMessaggio, so discarded
                        ' documents come back here. A fatal error is written straight into
                        ' strMsgErrore.
                        bRet = ImportaFatturePassiveDocEasy(bBatch, docToImport, intNumFatturePassive, strMsgImportazione, intNumFattureScartate, strMessaggio, strMsgErrore)

                        ' Both report sections are appended before the result is checked, so a
                        ' failed import still leaves its lists of discarded and imported documents
                        ' in strWarning.
                        If strMessaggio.Trim <> "" Then strWarning = strWarning & vbCrLf & "==================================" & vbCrLf & "DOCUMENTI SCARTATI:" & vbCrLf & strMessaggio & vbCrLf & "-------------------------------------------------------------------------------------------" & vbCrLf & "N° TOTALE DOCUMENTI SCARTATI:" & intNumFattureScartate.ToString & vbCrLf & vbCrLf & "-------------------------------------------------------------------------------------------"
                        If strMsgImportazione.Trim <> "" Then strWarning = strWarning & vbCrLf & "==================================" & vbCrLf & "DOCUMENTI CORRETTAMENTE IMPORTATI:" & vbCrLf & strMsgImportazione & vbCrLf & "-------------------------------------------------------------------------------------------" & vbCrLf & "N° TOTALE DOCUMENTI IMPORTATI:" & intNumFatturePassive.ToString & vbCrLf & "-------------------------------------------------------------------------------------------"

                        If Not bRet Then
                            Return False
                        End If

                    Else
                        ' An empty or missing list still produces a summary line, which reports 0
                        ' because intNumFatturePassive was never set.
                        strWarning = strWarning & vbCrLf & "==================================" & vbCrLf & "N° TOTALE DOCUMENTI IMPORTATI:" & intNumFatturePassive.ToString & vbCrLf & "=================================="

                    End If

                End If


            End If

            'CONTROLLO BLOCCO INVIO NOTIFICHE SE DITTACORRENTE NON ATTIVA PA
            If Not bDittaCorrentePA Then bInvioNotificheEsito = False

            ' Reached only for companies flagged as public administration, because the flag was
            ' forced off just above for any other company.
            If bInvioNotificheEsito Then

                ' Warnings and the result are handled separately: any message text is appended to
                ' strWarning, and only a False result aborts.
                bRet = InviaNotificheEsitoDocEasy(strToken, strMessaggio, strMsgErrore)

                If strMessaggio.Trim <> "" Then
                    strWarning = strWarning & vbCrLf & vbCrLf & "===========================" & vbCrLf & "DOC EASY INVIO NOTIFICHE ESITO COMMITTENTE CON WARNING: " & vbCrLf & strMessaggio

                End If

                If Not bRet Then
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            ' ex.ToString keeps the exception type and stack trace in the message passed back to
            ' the caller.
            strMsgErrore = ex.ToString
            Return False
        Finally
            bInElaborazione = False
            Try
                ' The recursive delete runs after every Return, including early ones, and its
                ' exceptions are swallowed so they never replace the method's result.
                Directory.Delete(strCartellaLavoro, True)
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Imports each downloaded document into Business and goes on past per-document problems. A
    ''' document that fails renaming, existence, already-imported, format, version, date or
    ''' addressee checks is recorded in strWarning and skipped. A failed analysis is rolled back.
    ''' The method returns False only when the company's tax ID check fails or an exception escapes.
    ''' intNumFattImportate is always computed in Finally.
    ''' </summary>
    Public Overridable Function ImportaFatturePassiveDocEasy(ByVal bBatch As Boolean, ByVal fatturePassive As List(Of DocumentoPassivoApiModel), ByRef intNumFattImportate As Integer, ByRef strMsgFattImportate As String, ByRef intNumFattScartate As Integer, ByRef strWarning As String, ByRef msgErrore As String) As Boolean

        ' Provider type code passed to the lot and analysis routines; it matches the "DOC" code
        ' used when the next DocEasy ID is read.
        Dim strTipoDOc As String = "DOC"
        Dim strErrMsg As String = ""
        ' Raw bytes handed to the analysis routine: the whole signed file for .p7m, or the UTF-8
        ' content for .xml.
        Dim data() As Byte = Nothing

        Dim xmlStream() As Byte = Nothing

        Dim fatturaObj As Object = Nothing
        ' Only the variable that matches versioneFE is assigned for a given document, and every
        ' later use is guarded by the same version test.
        Dim fatturaXML As FattElettr_1_2_1.FatturaElettronicaType = Nothing
        Dim fatturaXMLSemplificata As FattElettr_Semplificata_1_0_1.FatturaElettronicaType = Nothing

        Dim bGiaImportata As Boolean = False
        Dim strIdSDI As String = ""
        Dim idDatiGen As Integer
        Dim lottoFatturaInCorso As Boolean = False
        ' Starts at 1 and grows only on a successful import, so it serves as both the progress
        ' counter and the import count. Example: 3 documents with the first discarded and the
        ' other two imported end at 3, giving 3 - 1 = 2 imported. The progress text shows "1 di 3"
        ' for both of the first two documents.
        Dim idLottoSdIProgressivo As Integer = 1
        Dim nRigaLotto As Integer
        Dim strNomeFileFattura As String = ""
        Dim strMsgAggiornamentoLotto As String = ""
        ' Starts at 1.2.1 and is not reset per document; the .p7m extractor and the XML version
        ' reader are both given it before it is tested.
        Dim versioneFE As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1
        Dim estensione As String = ""
        Dim strInfoSolelettura As String = ""

        Try
            strWarning = ""
            intNumFattScartate = 0
            strMsgFattImportate = ""
            intNumFattImportate = 0
            ' The class-level list l_idDatiGenerali is replaced with a new empty list at each
            ' call.
            l_idDatiGenerali = New List(Of Integer)

            ' Unlike the per-document checks, a failure here stops the whole batch and leaves the
            ' reason in msgErrore.
            If Not CheckPartitaIvaCodiceFiscale(False, msgErrore) Then
                Return False
            End If


            For Each doc As DocumentoPassivoApiModel In fatturePassive

                ' Raises a remote progress event with the "AGGLBLS" key before each document,
                ' including documents that are later discarded.
                Dim objEventArgs As New NTSEventArgs("AGGLBLS", "Importazione in corso : " & idLottoSdIProgressivo.ToString & " di " & fatturePassive.Count.ToString)
                ThrowRemoteEvent(objEventArgs)


                ' Temporary header for this document's log lines; once the invoice is parsed it is
                ' replaced by the header built from the invoice content.
                strMsgAggiornamentoLotto = "--------------------------------------------------------------------------------" & vbCrLf & "Documento [" & doc.NomeFile & "]" & vbCrLf & " - IdDocEasy [" & doc.ID.ToString & "] " & vbCrLf


                strErrMsg = ""
                lottoFatturaInCorso = False
                nRigaLotto = 0

                strNomeFileFattura = doc.NomeFile
                fatturaObj = Nothing
                ' A document without an SdI identifier gets a newly generated one from the data
                ' layer, which then keys the lot and rollback calls.
                strIdSDI = doc.IdentificativoSdI

                If String.IsNullOrEmpty(strIdSDI) Then
                    Call oCldFaep.LeggiNuovoIdSdi(strDittaCorrente, strIdSDI)
                End If


                Dim strNewNomeFile As String = Nothing
                ' The name derived from the path is applied by renaming the file on disk, and
                ' doc.PathFile is repointed to the same folder with the new name. A failure in
                ' either step discards the document. strNomeFileFattura still holds doc.NomeFile,
                ' not the new name.
                If UnmaskedNomeFile(doc.PathFile, strNewNomeFile, strErrMsg) Then

                    If RinominaFile(doc.PathFile, strNewNomeFile, strErrMsg) Then
                        doc.PathFile = Path.Combine(Path.GetDirectoryName(doc.PathFile), strNewNomeFile)
                    Else
                        'Mantengo il nome originale del file
                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                        intNumFattScartate = intNumFattScartate + 1
                        Continue For
                    End If

                Else

                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                    intNumFattScartate = intNumFattScartate + 1
                    Continue For

                End If

                ' Discards the document when it has no file name or when the renamed file is not
                ' on disk; number and date go into the warning only when a number is present.
                If strNomeFileFattura Is Nothing OrElse System.IO.File.Exists(doc.PathFile) = False Then
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & "ERROR : Formato file non valido o non raggiungibile : "


                    If Not doc.Numero Is Nothing Then
                        strWarning = strWarning & "Numero=" & doc.Numero & ", "
                        strWarning = strWarning & "Data=" & doc.Data.ToString & ", "
                    End If

                    strWarning = strWarning & "Importo=" & doc.Importo.ToString

                    intNumFattScartate = intNumFattScartate + 1
                    Continue For

                End If

                Dim iPos As Integer = -1
                ' Cuts the name at the first ".xml", ignoring case, so "X.xml.p7m" and "X.XML"
                ' both become "X". A name such as "X.p7m" is left unchanged. The cut name is the
                ' key for the already-imported check and for any rollback.
                iPos = strNomeFileFattura.ToLower.IndexOf(".xml")
                If iPos >= 0 Then
                    strNomeFileFattura = strNomeFileFattura.Substring(0, iPos)
                End If

                ' A failing lookup discards the document; it does not stop the batch.
                If Not oCldFaep.VerificaGiaImportataProvider(strDittaCorrente, strNomeFileFattura, bGiaImportata, strInfoSolelettura, strErrMsg) Then
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                    intNumFattScartate = intNumFattScartate + 1
                    Continue For
                End If

                ' A document that is already imported, or that returns any non-blank info text, is
                ' counted as discarded with that text as the reason.
                If bGiaImportata OrElse strInfoSolelettura.Trim <> "" Then
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strInfoSolelettura
                    intNumFattScartate = intNumFattScartate + 1
                    Continue For
                End If


                If bGiaImportata AndAlso doc.IsInLotto Then
                    ' The lot row number is the document's zero-based position plus 1 and is
                    ' appended to the key, so Posizione 2 turns "X" into "X_3". Lookup or update
                    ' errors in this block skip the document without adding to the discard count.
                    Dim nRigaLottoDoc As Integer = (doc.Posizione + 1) 'riga lotto
                    Dim bRigaLottoImportata As Boolean = False

                    strNomeFileFattura &= "_" & nRigaLottoDoc.ToString

                    If Not oCldFaep.VerificaGiaImportataDocNelLottoProvider(strDittaCorrente, strNomeFileFattura, doc.ID.ToString, bRigaLottoImportata, strErrMsg) Then
                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                        Continue For
                    End If

                    If Not bRigaLottoImportata Then

                        If Not oCldFaep.AggiornaRigaLottoFatturaElettrImportataProvider(strDittaCorrente, strNomeFileFattura, strTipoDOc, doc.ID.ToString, nRigaLottoDoc, strErrMsg) Then
                            strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                            Continue For
                        End If

                    End If

                End If

                ' Checks the file again right before it is read.
                If Not System.IO.File.Exists(doc.PathFile) Then
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & "File non trovato/raggiungibile"
                    intNumFattScartate = intNumFattScartate + 1
                    Continue For
                End If

                estensione = Path.GetExtension(doc.PathFile)


                ' The extension test ignores case; .p7m and .xml are the only ones accepted.
                If estensione.ToLower = ".p7m" Then

                    ' The signed file is kept whole in data, and the extractor returns the parsed
                    ' invoice, the inner XML bytes and the detected version.
                    data = System.IO.File.ReadAllBytes(doc.PathFile)

                    If Not ocleBusf.FattElettr_GetFattElettrFromP7m(doc.PathFile, fatturaObj, xmlStream, versioneFE, strErrMsg) Then

                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                        intNumFattScartate = intNumFattScartate + 1
                        Continue For

                    End If
                    '---------------------------------------------------------------------
                    'Gestione caricamento file ".XML".

                ElseIf estensione.ToLower = ".xml" Then

                    ' An XML file whose version cannot be read, or is neither 1.2.1 nor simplified
                    ' 1.0.1, is skipped. These two skips add a warning but do not increase
                    ' intNumFattScartate.
                    If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(doc.PathFile, versioneFE) Then
                        strWarning &= vbCrLf & strMsgAggiornamentoLotto & "La versione del file XML non è valida"
                        Continue For
                    Else
                        If versioneFE <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 And versioneFE <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                            strWarning &= vbCrLf & strMsgAggiornamentoLotto & "La versione del file XML non è valida, è diversa da 1.2 e da  FSM10"
                            Continue For
                        End If
                    End If

                    ' The file is read as a UTF-8 byte array and then parsed into the object type
                    ' of the version detected above.
                    data = ocleBusf.GetUTF8ByteArrayDaFileXml(doc.PathFile)
                    If Not ocleBusf.FattElettr_GetObjFattElettrStreamXml(versioneFE, data, fatturaObj, strErrMsg) Then
                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                        intNumFattScartate = intNumFattScartate + 1
                        Continue For
                    End If

                Else
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & "Estensione " & estensione & " non valida"
                    intNumFattScartate = intNumFattScartate + 1
                    Continue For
                End If

                ' Casts the untyped parse result to the schema class that matches the detected
                ' version.
                If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                    fatturaXML = CType(fatturaObj, FattElettr_1_2_1.FatturaElettronicaType)

                Else
                    If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        fatturaXMLSemplificata = CType(fatturaObj, FattElettr_Semplificata_1_0_1.FatturaElettronicaType)
                    End If
                End If

                If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                    ' Invoice dates are validated before the addressee check. Failing dates skip
                    ' the document without counting it as discarded.
                    If Not AnalizzaDateXmlFornitore(fatturaXML, strErrMsg) Then
                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg
                        Continue For
                    End If

                    ' More than one body means the file is a lot; for example, 3 bodies set
                    ' lottoFatturaInCorso to True, and this changes how a failed import is rolled
                    ' back.
                    lottoFatturaInCorso = fatturaXML.FatturaElettronicaBody.Length > 1
                End If

                '---------------------------------------------------------------------

                'Controllo se piva o cf di Business è uguale al piva del documento
                '---------------------------------------------------------------------
                Dim piva_token As String = ""
                Dim cf_token As String = ""
                Dim ceckPivaecf As Boolean = False

                If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                    ' The addressee is accepted when the trimmed VAT code in the invoice header
                    ' equals the company's VAT number. The tax code is compared only if the VAT
                    ' number did not match, and both comparisons are exact and case-sensitive.
                    If Not ceckPivaecf And Not strCessionarioCommittentePIVA Is Nothing AndAlso Not fatturaXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then  'VEDI strCessionarioCommittentePIVA=dati business
                        If Not fatturaXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
                            piva_token = fatturaXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim
                            If strCessionarioCommittentePIVA = piva_token Then
                                ceckPivaecf = True
                            End If
                        End If
                    End If

                    If Not ceckPivaecf And Not strCessionarioCommittenteCF Is Nothing AndAlso Not fatturaXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then 'VEDI strCessionarioCommittenteCf=dati business
                        cf_token = fatturaXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim
                        If strCessionarioCommittenteCF = cf_token Then
                            ceckPivaecf = True
                        End If
                    End If

                    ' The log header now shows data read from the invoice instead of the plain
                    ' file name.
                    strMsgAggiornamentoLotto = CreateIntestazioneLog(doc.NomeFile, fatturaXML)

                End If

                If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then

                    ' A simplified-format invoice with bad dates is also written to the data layer
                    ' log under its file key and SdI ID.
                    If Not AnalizzaDateXmlFornitoreFSM10(fatturaXMLSemplificata, strErrMsg) Then
                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & strErrMsg

                        oCldFaep.ScriviLog(strNomeFileFattura, strIdSDI, "Controllo Versione Fattura Elettronica", strErrMsg)
                        Continue For
                    End If

                    lottoFatturaInCorso = fatturaXMLSemplificata.FatturaElettronicaBody.Length > 1

                    ' Runs the addressee check for the simplified format through the same three
                    ' variables used by the 1.2.1 path, so the mismatch test below covers both
                    ' formats.
                    controlloPiva_CF_dittaFSM10(fatturaXMLSemplificata, piva_token, cf_token, ceckPivaecf)

                    strMsgAggiornamentoLotto = CreateIntestazioneLogFSM10(doc.NomeFile, fatturaXMLSemplificata)


                End If


                If ceckPivaecf = False Then

                    ' The warning shows both the invoice's and the company's VAT number and tax
                    ' code; a side the invoice did not provide appears blank.
                    strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & "IdDocEasy [" & doc.ID.ToString & "] - La partita iva e\o il codice fiscale del destinatario (PIva: " & piva_token & " - C.F.: " & cf_token & ") è diversa quella della ditta corrente (PIva:" & strCessionarioCommittentePIVA & " - C.F.: " & strCessionarioCommittenteCF & ")."

                    intNumFattScartate = intNumFattScartate + 1

                Else

                    'Identificativo principe per lettura/scrittura
                    idDatiGen = 0
                    Dim bImportato As Boolean = False

                    Dim msgWarningAnalizza As String = ""
                    If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                        ' The row number passed is 0, and the SdI ID, receipt date, "DOC" type and
                        ' DocEasy ID are stored with the invoice. msgWarningAnalizza is filled
                        ' only on the 1.2.1 path.
                        bImportato = AnalizzaFatture(fatturaXML, strNomeFileFattura, lottoFatturaInCorso, data, doc.PathFile, Nothing, serieDocDefault, nRigaLotto, strErrMsg, strIdSDI, "", doc.DataRicezione, "", strTipoDOc, doc.ID.ToString, msgWarningAnalizza, idDatiGen)
                    End If

                    If versioneFE = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        bImportato = AnalizzaFattureFSM10(fatturaXMLSemplificata, strNomeFileFattura, lottoFatturaInCorso, data, doc.PathFile, Nothing, serieDocDefault, nRigaLotto, strErrMsg, strIdSDI, "", doc.DataRicezione, "", strTipoDOc, doc.ID.ToString, idDatiGen)
                    End If

                    ' Rollback: a lot is cancelled by its SdI ID, and a single invoice is deleted
                    ' by its file key. After that, the Business data for idDatiGen and the
                    ' BusinessFile index entry are removed. A failing step only adds a warning,
                    ' and the remaining steps still run.
                    If Not bImportato Then

                        strWarning = strWarning & vbCrLf & strMsgAggiornamentoLotto & Environment.NewLine & msgWarningAnalizza & strErrMsg

                        If lottoFatturaInCorso Then
                            If Not oCldFaep.AnnullaImportLottoProvider(strDittaCorrente, strIdSDI, strErrMsg) Then
                                strWarning = strWarning & vbCrLf & "Problemi in annullamento lotto:" & vbCrLf & strErrMsg
                            End If
                        Else
                            If Not oCldFaep.CancellazioneFatturaProvider(strNomeFileFattura, strErrMsg) Then
                                strWarning = strWarning & vbCrLf & "Problemi in cancellazione fattura:" & vbCrLf & strErrMsg
                            End If
                        End If

                        If Not oCldFaep.CancellazioneFatturaInBusiness(idDatiGen, strErrMsg) Then
                            strWarning = strWarning & vbCrLf & "Problemi in cancellazione dati FE in Business:" & vbCrLf & strErrMsg
                        End If

                        If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, strNomeFileFattura, strIdSDI, True, strErrMsg) Then
                            strWarning = strWarning & vbCrLf & "Errore su eliminazione indicizzazione Businessfile Documento : " & strNomeFileFattura & vbCrLf
                            ' Clears the index-deletion error so it is not carried into the next
                            ' document's messages.
                            strErrMsg = ""
                        End If

                        intNumFattScartate = intNumFattScartate + 1

                    Else ' Import ok
                        '==============================================================

                        strMsgFattImportate = strMsgFattImportate & vbCrLf & strMsgAggiornamentoLotto & "Fattura [" & strNomeFileFattura & "]" & " - IdDocEasy [" & doc.ID.ToString & "] correttamente importata" & " con IdDatiGenerali=" & idDatiGen.ToString

                        If msgWarningAnalizza <> "" Then
                            strMsgFattImportate = strMsgFattImportate & Environment.NewLine & msgWarningAnalizza
                        End If

                        ' Moves the progress counter on, which also raises the final imported
                        ' count by one.
                        idLottoSdIProgressivo = idLottoSdIProgressivo + 1

                        ' Only successfully imported files are deleted here; files of discarded
                        ' documents stay where they are.
                        Call oCldFaep.CancellazioneFile(doc.PathFile)

                    End If

                End If

            Next

            ' True even when every document was discarded; the caller learns about discards from
            ' intNumFattScartate and strWarning.
            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
            Return False
        Finally
            ' Runs on the exception path too, so documents imported before an exception are still
            ' counted.
            intNumFattImportate = idLottoSdIProgressivo - 1
        End Try

    End Function

#End Region

End Class
