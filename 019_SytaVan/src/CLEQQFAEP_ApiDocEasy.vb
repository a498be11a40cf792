' Imports the helpers and libraries for a client of the DocEasy web API that receives passive
' electronic invoices for the current company. LeggiParametriDocEasy must run first: it fills the
' URL, user and password fields that every later call concatenates into its request.
' LoginApiDocEasy then obtains a token, and each later call sends it in an "Authentication"
' header. The calls select the client by VAT number, list or fetch documents, filter out those
' already imported, download their files into a working folder, and post the acceptance or
' rejection outcome. Failures come back through ByRef message strings, which are built from the
' HTTP status code plus the server's JSON "Messaggio" field. A scheduled entry point instead
' imports .xml and .p7m files from a configured folder through the EsecuzioneManuale overloads.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_XML_FUNCTIONS
Imports System.Xml
Imports System.Text
Imports SytaVan.CLN_PAR_FUNCTIONS
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json

Partial Public Class CLEQQFAEP
 Inherits CLE__BASE



    ''' <summary>
    ''' Legge i parametri della pec impostati in dittaposta e imposta le variabili della classe
    ''' </summary>
    Public Overridable Function LeggiParametriDocEasy(ByRef msgErrore As String) As Boolean

        ' Receives the SSL flag from the parameter loader as an integer. Zero selects no SMTP
        ' protection and any other value selects SSL.
        Dim iUseSsl As Integer = 0

        Try
            'carico parametri ditta associati a pec
            If Not (ocleBusf.FattElettrPassive_GetParametri(Me.strDittaCorrente, codDest, nomeXmlCert, imapAddress, imapPort, userPec, pwdPec, mailbox, indirizzoPec, indirizzoSdi, strPreavvisoNonConsegna, maxDimInBytes, smtpAddress, smtpPort, iUseSsl, userApiDocEasy, pwdApiDocEasy, urlApiDocEasy)) Then
                ' The loader's failure leaves msgErrore as the caller passed it, so the caller
                ' sees False with no new text.
                Return False
            End If

            ' In VB a string that is Nothing compares equal to "", so a missing value and an empty
            ' value are both rejected here. All three API settings are needed by every later call.
            If urlApiDocEasy = "" Or userApiDocEasy = "" Or pwdApiDocEasy = "" Then
                msgErrore = "Controllare UrlApi e/o Utente e Password nei Parametri Generali e nella Ditta Impronta Informatica di Business File"
                Return False
            End If

            If iUseSsl = 0 Then
                smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.NESSUNO
            Else
                smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.SSL
            End If

            Return True
        Catch ex As Exception
            ' No Return follows the handler, so the Boolean default False reaches the caller after
            ' GestErr has handled the exception.
            GestErr(ex, Me, "")
        End Try

    End Function

    Public Overridable Function LoginApiDocEasy(ByRef authCode As String,
                                                ByRef msgErrore As String) As Boolean

        ' This initial Uri is replaced at the start of the Try, before any request is sent.
        Dim postRequestUriLogin As New System.Uri("http://testapi.dominio.it")

        Dim request As New LoginRequestApiModel
        Dim response As String = ""

        Try

            postRequestUriLogin = New System.Uri(urlApiDocEasy & "/api/Identita/login")
            request.Username = userApiDocEasy
            request.Password = pwdApiDocEasy

            ' Serializes the Username/Password pair into the JSON login body.
            Dim postLoginInput As String = JsonConvert.SerializeObject(request)

            ' Oggetto che riceve il token
            Dim postLoginOutput As New SessionApiModel

            ' Codifica il contenuto
            Dim byteArrayContentLogin As Byte() = Encoding.UTF8.GetBytes(postLoginInput)

            ' Crea la request
            Dim webRequestLogin As WebRequest = WebRequest.Create(postRequestUriLogin)

            ' Imposta le caratteristiche della request
            webRequestLogin.ContentType = "application/json" ' ContentType.Json
            webRequestLogin.Method = "POST"
            ' ContentLength must be the UTF-8 byte count, not the character count, because
            ' characters such as "è" take two bytes.
            webRequestLogin.ContentLength = byteArrayContentLogin.Length

            ' Scrive i dati per la chiamata di login
            Dim dataStreamLogin As Stream = webRequestLogin.GetRequestStream
            dataStreamLogin.Write(byteArrayContentLogin, 0, byteArrayContentLogin.Length)
            ' The request stream must be closed before GetResponse so that the body is complete
            ' when the POST is sent.
            dataStreamLogin.Close()

            ' Effettua la Post all'API di login e legge la risposta
            Dim webRequestResponseLogin As WebResponse = webRequestLogin.GetResponse()
            Dim responseStreamLogin As Stream = webRequestResponseLogin.GetResponseStream()
            Dim responseReaderLogin As StreamReader = New StreamReader(responseStreamLogin)
            ' Reads the whole response body, which must be a SessionApiModel in JSON.
            Dim tokenResponseStringLogin As String = responseReaderLogin.ReadToEnd()
            responseReaderLogin.Close()
            responseStreamLogin.Close()

            ' Deserializza e legge l'oggetto SessionApiModel che contiene il token
            postLoginOutput = JsonConvert.DeserializeObject(Of SessionApiModel)(tokenResponseStringLogin)
            ' This token is the value the other DocEasy methods send in their "Authentication"
            ' header.
            authCode = postLoginOutput.AuthenticationToken

            Return True

        Catch webEx As WebException
            If webEx.Status = WebExceptionStatus.Timeout Then
                ' Timeout and non-HTTP failures append to msgErrore with &=, so text already in it
                ' is kept.
                msgErrore &= vbCrLf & "Errore di Timeout in fase di login DocEasy"
                Return False
            ElseIf webEx.Status <> WebExceptionStatus.ProtocolError Then
                ' Covers failures with no HTTP status, such as name resolution or connection
                ' errors. The status name is shown, e.g. "ConnectFailure".
                msgErrore &= vbCrLf & "Errore in fase di login DocEasy : " & webEx.Status.ToString
                Return False
            Else

                ' A ProtocolError normally carries the server response, but it is checked here
                ' before its stream is read.
                If webEx.Response Is Nothing Then
                    msgErrore &= vbCrLf & "Errore generico in fase di login DocEasy"
                    Return False
                End If

                Using errorResponse = New StreamReader(webEx.Response.GetResponseStream)
                    ' TryCast yields Nothing for a non-HTTP response. The ?. then leaves codice
                    ' without a value, so the Select is skipped and only the server message is
                    ' added.
                    Dim codice As HttpStatusCode? = (TryCast(webEx.Response, HttpWebResponse))?.StatusCode
                    If codice.HasValue Then
                        Select Case CInt(codice.Value)
                            Case 401
                                ' The 401 and other-status branches overwrite msgErrore with =,
                                ' unlike the timeout branches above. This branch has no Return, so
                                ' the caller receives False.
                                msgErrore = "Login errato o in caso di mancanza di uno dei dati (username e/o password)."
                            Case Else
                                msgErrore = String.Format("Errore generico Code ({0}) in /api/identita/login", Convert.ToInt32(codice.Value))
                        End Select
                    End If
                    msgErrore &= LeggiMessaggioErrore(errorResponse)
                End Using

            End If

        Catch ex As Exception
            ' Any other failure, including bad JSON in the token response, reports the full
            ' exception text.
            msgErrore = ex.ToString
            msgErrore &= vbCrLf & "Response: " & response
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole error body and expects the ApiErroreRisposta JSON shape. It returns a new
    ''' line plus "Messaggio originale: " and the server text.
    ''' </summary>
    Private Function LeggiMessaggioErrore(ByVal errorResponse As StreamReader) As String
        Try
            ' Only JsonException is swallowed. A stream read failure still propagates to the
            ' calling Catch block.
            Dim errResponse = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(errorResponse.ReadToEnd())
            If errResponse IsNot Nothing Then Return vbCrLf & "Messaggio originale: " & errResponse.Messaggio
        Catch ex As JsonException
        End Try
        ' An empty string is returned when the body is not valid JSON or deserializes to Nothing,
        ' so callers can always append the result.
        Return ""
    End Function

    ''' <summary>
    ''' With soloPI the company VAT number is required. Otherwise either the VAT number or the
    ''' fiscal code is enough.
    ''' </summary>
    Public Overridable Function CheckPartitaIvaCodiceFiscale(ByVal soloPI As Boolean, ByRef strMsg As String) As Boolean

        strMsg = ""

        Try
            If soloPI Then
                ' A value made only of spaces counts as missing. For example, VAT "   " fails here
                ' even when a fiscal code is set.
                If String.IsNullOrEmpty(strCessionarioCommittentePIVA) OrElse strCessionarioCommittentePIVA.Trim = "" Then
                    strMsg = "Non è possibile procedere senza impostare la partita iva nell'anagrafica della ditta corrente!"
                    Return False
                End If
            Else
                ' Fails only when both are blank. VAT "   " with fiscal code "ABC" passes in this
                ' branch but fails with soloPI.
                If (String.IsNullOrEmpty(strCessionarioCommittentePIVA) OrElse strCessionarioCommittentePIVA.Trim = "") And (String.IsNullOrEmpty(strCessionarioCommittenteCF) OrElse strCessionarioCommittenteCF.Trim = "") Then
                    strMsg = "Non è possibile procedere senza impostare la partita iva o il codice fiscale nell'anagrafica della ditta corrente!"
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            strMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends a GET to cambiocliente with the company VAT number so that later calls made with this
    ''' token refer to that client.
    ''' </summary>
    Public Overridable Function CambioClienteDocEasy(ByVal authorizationToken As String, _
                                                     ByRef msgErrore As String) As Boolean

        Try

            ' The VAT field is appended as stored, with no trimming, so
            ' CheckPartitaIvaCodiceFiscale is the place to make sure it is present.
            Dim getRequestUri As New System.Uri(urlApiDocEasy & "/api/Identita/cambiocliente/" & strCessionarioCommittentePIVA)
            Dim risposta As New ApiErroreRisposta

            Using webClient = New System.Net.WebClient()
                webClient.Headers.Item(System.Net.HttpRequestHeader.ContentType) = "application/json" ' ContentType.Json
                ' The token goes in a custom "Authentication" header, not the standard
                ' Authorization header, as in every DocEasy call here.
                webClient.Headers("Authentication") = authorizationToken
                Dim result = webClient.DownloadData(getRequestUri)

                ' Even a successful status is parsed as an error payload. A non-empty Messaggio is
                ' treated as a refusal and returned as the error.
                risposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(Encoding.UTF8.GetString(result))
                If risposta IsNot Nothing AndAlso Not String.IsNullOrEmpty(risposta.Messaggio) Then
                    msgErrore = risposta.Messaggio
                    Return False
                End If
            End Using

            Return True

        Catch webEx As WebException
            ' Without a response, such as on a connection failure, only the exception message is
            ' reported.
            If webEx.Response Is Nothing Then
                msgErrore = webEx.Message
            Else
                Using errorResponse = New StreamReader(webEx.Response.GetResponseStream)
                    Dim codice As HttpStatusCode? = (TryCast(webEx.Response, HttpWebResponse))?.StatusCode
                    If codice.HasValue Then
                        Select Case CInt(codice.Value)
                            ' A 422 status gets a specific text, and any other status shows its
                            ' number.
                            Case 422
                                msgErrore = "Si sono verificati degli errori durante la fase di cambio cliente."
                            Case Else
                                msgErrore = String.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(partitaiva)", Convert.ToInt32(codice.Value))
                        End Select
                    End If
                    msgErrore &= LeggiMessaggioErrore(errorResponse)
                End Using
            End If
            ' Every WebException path ends here, so the caller gets False with msgErrore set.
            Return False
        Catch ex As Exception
            ' Other exceptions, such as a malformed URL or invalid JSON in a successful reply,
            ' also return False.
            msgErrore = ex.ToString
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Verifica se nel db le fatture sono già state importate.
    ''' </summary>
    ''' <param name="fatturePassive">Fatture da Verificare.</param>
    Public Overridable Function FiltraFattureGiaImportateDocEasy(ByRef fatturePassive As List(Of DocumentoPassivoApiModel), ByRef intNumFatGiaImportate As Integer, ByRef strWarning As String, ByRef strErrore As String) As Boolean

        Dim sInfo As String = ""
        Dim msgLog As String = ""
        ' The warning and the counter are reset on entry, but strErrore is only appended to, so it
        ' keeps text from earlier calls.
        strWarning = ""
        intNumFatGiaImportate = 0

        Try

            Dim strInfoDocumento As String = ""
            Dim strIdDocProvider As String = ""
            Dim bGiaImportato As Boolean = False

            ' The loop walks backwards so that RemoveAt(i) shifts only items already visited.
            For i = fatturePassive.Count - 1 To 0 Step -1
                Dim fattura As DocumentoPassivoApiModel = fatturePassive(i)
                If (Not fattura.NomeFile Is Nothing) AndAlso (fattura.NomeFile.Length > 0) Then
                    Dim index As Integer = -1

                    strIdDocProvider = fattura.NomeFile
                    ' Builds the provider id from the file name by cutting at the first ".p7m" and
                    ' then at the first ".xml". For example, "IT01_A.xml.p7m" becomes "IT01_A.xml"
                    ' and then "IT01_A".
                    index = strIdDocProvider.ToLower.IndexOf(".p7m")
                    If Not index = -1 Then
                        strIdDocProvider = strIdDocProvider.Substring(0, index)
                    End If
                    index = strIdDocProvider.ToLower.IndexOf(".xml")
                    If Not index = -1 Then
                        strIdDocProvider = strIdDocProvider.Substring(0, index)
                    End If

                    ' These are reset for each document so that a previous result cannot leak into
                    ' this check.
                    bGiaImportato = False
                    msgLog = ""
                    strInfoDocumento = ""

                    ' If the check itself fails, the error is recorded and the document stays in
                    ' the list, so it will still be imported.
                    If Not oCldFaep.VerificaGiaImportataProvider(Me.strDittaCorrente, strIdDocProvider, bGiaImportato, msgLog, strInfoDocumento) Then
                        strErrore &= sInfo & strInfoDocumento & vbCrLf
                    Else
                        If bGiaImportato Then
                            'Fattura elettronica già importata nel db, devo scartare la fattura di ritorno
                            fatturePassive.RemoveAt(i)
                            ' Removed duplicates are counted and any log text from the check is
                            ' added to the warnings.
                            intNumFatGiaImportate += 1
                            If msgLog <> "" Then
                                strWarning &= msgLog
                            End If
                        End If
                    End If

                Else
                    ' A document with no file name cannot be matched or downloaded, so it is
                    ' reported with its id, number, date and amount, then dropped.
                    strWarning &= vbCrLf & "ERROR : Formato file non valido o non raggiungibile : "
                    strWarning &= "IdDocEasy=" & fattura.ID & ", "
                    If Not fattura.Numero Is Nothing Then
                        strWarning &= "Numero=" & fattura.Numero & ", "
                        strWarning &= "Data=" & fattura.Data.ToString & ", "
                    End If
                    strWarning &= "Importo=" & fattura.Importo.ToString

                    fatturePassive.RemoveAt(i)
                    ' Dropped invalid documents are added to the same counter as already imported
                    ' ones, so the count covers both.
                    intNumFatGiaImportate += 1
                End If
            Next

        Catch ex As Exception
            strErrore &= sInfo & ex.ToString & vbCrLf
        End Try

        ' True is returned in every case, so callers must read strErrore and strWarning to learn
        ' about failures.
        Return True

    End Function

    ''' <summary>
    ''' Reads DocEasy documents into fatture. "ELENCO" asks for the list endpoint with intImportId
    ''' as the paging id, and "SINGOLO_ID" fetches the one document with that id.
    ''' </summary>
    Public Overridable Function LeggiElencoFatturePassiveDocEasy(ByVal authorizationToken As String, _
                                                      ByRef fatture As List(Of DocumentoPassivoApiModel), _
                                                      ByVal strImportMethod As String, _
                                                      ByVal intImportId As Integer, _
                                                      ByRef msgErrore As String) As Boolean

        Try

            ' Crea la request
            Dim postRequestUri As System.Uri = Nothing

            Dim httpReply As String = ""

            ' Any other method string leaves postRequestUri Nothing, so no request is made and
            ' fatture is left unchanged.
            If strImportMethod = "ELENCO" Then
                ' LeggiFattPassDocEasyFix passes the ID of the last document of the previous page
                ' here to fetch the next page.
                postRequestUri = New System.Uri(urlApiDocEasy & "/api/DocumentoPassivo/elenco/" & intImportId)
            End If
            If strImportMethod = "SINGOLO_ID" Then
                postRequestUri = New System.Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & intImportId)
            End If

            If Not postRequestUri Is Nothing Then
                Try
                    ' Imposta le caratteristiche della request
                    Using webClient = New System.Net.WebClient()
                        webClient.Headers.Item(System.Net.HttpRequestHeader.ContentType) = "application/json" ' ContentType.Json
                        webClient.Headers("Authentication") = authorizationToken
                        ' Despite the name postRequestUri, DownloadData issues a GET.
                        Dim result = webClient.DownloadData(postRequestUri)

                        ' Legge il risultato 
                        httpReply = Encoding.UTF8.GetString(result)

                        If strImportMethod = "ELENCO" Then
                            ' Deserializza e legge l'oggetto FatturaPartialApiModel che contiene l'elenco
                            fatture = JsonConvert.DeserializeObject(Of List(Of DocumentoPassivoApiModel))(httpReply)
                        End If

                        If strImportMethod = "SINGOLO_ID" Then
                            Dim fattura As DocumentoPassivoApiModel
                            fattura = New DocumentoPassivoApiModel
                            'non si sa quante fatture saranno trovate: inizializzo
                            If fatture Is Nothing Then fatture = New List(Of DocumentoPassivoApiModel)
                            fattura = JsonConvert.DeserializeObject(Of DocumentoPassivoApiModel)(httpReply)
                            fatture.Add(fattura)
                        End If
                    End Using
                Catch ex As Exception
                    ' Failures inside the request block are caught here and only stored in
                    ' msgErrore, and execution continues to the Return True below.
                    msgErrore = ex.ToString
                End Try
            End If

            ' True is returned even when the download failed, so callers must also check
            ' msgErrore.
            Return True

        Catch webEx As WebException

            Using errorResponse = New StreamReader(webEx.Response.GetResponseStream)
                Dim codice As HttpStatusCode? = (TryCast(webEx.Response, HttpWebResponse))?.StatusCode
                If codice.HasValue Then
                    ' Status codes 401 and 422 get specific texts, and any other status shows its
                    ' number.
                    Select Case CInt(codice.Value)
                        Case 401
                            msgErrore = "Richiesta non autorizzata."
                        Case 422
                            msgErrore = "Client Error."
                        Case Else
                            msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/elenco/(id)", Convert.ToInt32(codice.Value))
                    End Select
                End If
                Dim errResponse = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(errorResponse.ReadToEnd())
                msgErrore &= vbCrLf & "Messaggio originale: " & errResponse.Messaggio
            End Using

        End Try

    End Function
    ''' <summary>
    ''' Creates a working folder, downloads each document's file into it, and stores the local path
    ''' in PathFile. It raises a progress message for every document.
    ''' </summary>
    Public Overridable Function LeggiFatturePassiveDocEasy(ByVal authorizationToken As String, _
                                                           ByRef cartellaLavoro As String, _
                                                           ByRef cartellaCopiaFileNotifiche As String, _
                                                           ByRef fatturePassive As List(Of DocumentoPassivoApiModel), _
                                                           ByRef msgErrore As String) As Boolean

        Dim cartellaDocuWork As String = ""
        Dim msgLog As String = ""

        Try
            ' Crea una cartella temporanea per eventuale log di processing
            cartellaDocuWork = "FE_Passive_DocEasy_" & System.DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")


            ' The folder lives under the application's AscDir and is returned to the caller
            ' through cartellaLavoro.
            cartellaLavoro = System.IO.Path.Combine(oApp.AscDir, cartellaDocuWork)
            If Not Directory.Exists(cartellaLavoro) Then
                Directory.CreateDirectory(cartellaLavoro)
            End If

            ' The files themselves go in the "DocumentiRicevuti" subfolder, which is returned
            ' through cartellaCopiaFileNotifiche.
            cartellaCopiaFileNotifiche = System.IO.Path.Combine(cartellaLavoro, "DocumentiRicevuti")
            If Not Directory.Exists(cartellaCopiaFileNotifiche) Then
                Directory.CreateDirectory(cartellaCopiaFileNotifiche)
            End If

            For i = 0 To fatturePassive.Count - 1
                Dim fattura As DocumentoPassivoApiModel = fatturePassive(i)

                ' Crea la request
                Dim getFileRequestUri As New System.Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & fattura.ID & "/file")

                ' Imposta le caratteristiche della request
                Dim result() As Byte = Nothing

                Using webClient = New System.Net.WebClient()
                    webClient.Headers.Item(System.Net.HttpRequestHeader.ContentType) = "application/json" ' ContentType.Json
                    webClient.Headers("Authentication") = authorizationToken

                    Try
                        result = webClient.DownloadData(getFileRequestUri)
                    Catch ex As Exception
                        ' A failed download skips only this document and records no error. Its
                        ' PathFile stays unset and no progress message is raised for it.
                        Continue For
                    End Try
                End Using


                ' A file is written only when both a file name and a non-empty body exist.
                ' Otherwise the progress message reports "NON IDENTIFICATO".
                If (Not fattura.NomeFile Is Nothing) AndAlso (fattura.NomeFile.Length > 0) AndAlso (Not result Is Nothing) AndAlso (result.Length > 0) Then
                    ' Scrive il file all'interno della cartella temp
                    Dim nomeFileDaImportare As String = String.Format("{0:0000000}_{1}", i, System.IO.Path.GetFileName(fattura.NomeFile))
                    File.WriteAllBytes(cartellaCopiaFileNotifiche & "\" & nomeFileDaImportare, result)

                    ' Imposta la path dell'allegato all'interno del messaggio 
                    fattura.PathFile = cartellaCopiaFileNotifiche & "\" & nomeFileDaImportare

                    ' Only the last extension is removed, so "IT01_A.xml.p7m" becomes "IT01_A.xml"
                    ' in NomeFile.
                    fattura.NomeFile = System.IO.Path.GetFileNameWithoutExtension(fattura.NomeFile)

                    ' The counter is 1-based, for example "Lettura fatture in corso : 3 di 10".
                    msgLog = "Lettura fatture in corso : " & (i + 1).ToString & " di " & fatturePassive.Count.ToString
                    msgLog = msgLog & " - Nome file: " & fattura.NomeFile
                    msgLog = msgLog & " - IdDocEasy: " & fattura.ID.ToString
                    ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", msgLog))

                Else
                    msgLog = "Lettura fatture in corso : " & (i + 1).ToString & " di " & fatturePassive.Count.ToString
                    msgLog = msgLog & " - Nome file: NON IDENTIFICATO"
                    msgLog = msgLog & " - IdDocEasy: " & fattura.ID.ToString
                    ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", msgLog))

                End If

                fatturePassive(i) = fattura
            Next

        Catch webEx As WebException
            ' This message is assigned with =, and the line break at its start is kept.
            If webEx.Response Is Nothing Then
                msgErrore = vbCrLf & "Errore generico in fase di lettura documenti DocEasy"
            Else
                Using errorResponse = New StreamReader(webEx.Response.GetResponseStream)
                    Dim codice As HttpStatusCode? = (TryCast(webEx.Response, HttpWebResponse))?.StatusCode
                    If codice.HasValue Then
                        Select Case CInt(codice.Value)
                            Case 401
                                msgErrore = "Richiesta non autorizzata."
                            Case 404
                                msgErrore = "Il documento da notificare non è stato trovato."
                            Case 422
                                msgErrore = "La notifica passata non è valida."
                            Case Else
                                msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/file", Convert.ToInt32(codice.Value))
                        End Select
                    End If
                    msgErrore &= LeggiMessaggioErrore(errorResponse)
                End Using
            End If
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

        ' True is returned even after an error, so the result is known only from msgErrore.
        Return True

    End Function

    ''' <summary>
    ''' Posts the acceptance or rejection outcome for one document to
    ''' /api/DocumentoPassivo/{id}/esito.
    ''' </summary>
    Public Overridable Function InviaNotificaDocumentoPassivoDocEasy(ByVal authorizationToken As String, _
                                                      ByVal idDocProvider As String, _
                                                      ByVal bAccettata As Boolean, _
                                                      ByVal motiviRifiuto As String, _
                                                      ByRef msgErrore As String) As Boolean

        ' The URL is built outside the Try, so a failure while converting idDocProvider or
        ' building the Uri reaches the caller as an exception.
        Dim postRequestUriNotifica As New System.Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & CLN__STD.NTSCInt(idDocProvider) & "/esito")

        Try

            Dim notificationItem As New SdINotificaEsitoCommittenteApiModel
            ' Esito carries the acceptance flag, and Descrizione carries the rejection reasons as
            ' given.
            notificationItem.Esito = bAccettata
            notificationItem.Descrizione = motiviRifiuto

            ' Crea la request
            Dim webReq As WebRequest = WebRequest.Create(postRequestUriNotifica)
            webReq.Headers.Add("Authentication", authorizationToken)
            webReq.ContentType = "application/json" ' ContentType.Json
            webReq.Method = "POST"

            Dim httpResponse As HttpWebResponse

            ' Scrive i dati per la chiamata di notifica
            Using streamWriter = New StreamWriter(webReq.GetRequestStream())
                Dim postStringData = JsonConvert.SerializeObject(notificationItem)
                streamWriter.Write(postStringData)
                streamWriter.Flush()
                ' Closing the writer also closes the request stream, which must happen before
                ' GetResponse sends the request. The Using block then disposes the already closed
                ' writer.
                streamWriter.Close()

                httpResponse = CType(webReq.GetResponse(), HttpWebResponse)
                ' Legge la risposta
                Using httpResponseStream = New StreamReader(httpResponse.GetResponseStream())
                    ' The body is read and ignored, so any successful status counts as success.
                    Dim httpResponseContent = httpResponseStream.ReadToEnd()
                End Using
            End Using

            ' Error paths below only set msgErrore and have no Return, so they give False.
            Return True

        Catch webEx As WebException
            If webEx.Response Is Nothing Then
                msgErrore = webEx.Message
            Else
                Using errorResponse = New StreamReader(webEx.Response.GetResponseStream)
                    Dim codice As HttpStatusCode? = (TryCast(webEx.Response, HttpWebResponse))?.StatusCode
                    If codice.HasValue Then
                        Select Case CInt(codice.Value)
                            ' Status codes 401, 404 and 422 get specific texts, and any other
                            ' status shows its number.
                            Case 401
                                msgErrore = "Richiesta non autorizzata."
                            Case 404
                                msgErrore = "Il documento da notificare non è stato trovato."
                            Case 422
                                msgErrore = "La notifica passata non è valida."
                            Case Else
                                msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/esito", Convert.ToInt32(codice.Value))
                        End Select
                    End If
                    msgErrore &= LeggiMessaggioErrore(errorResponse)
                End Using
            End If
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Public entry point for paged reading. It starts the recursion with no page buffer, so the
    ''' first page call creates one.
    ''' </summary>
    Public Overridable Function LeggiElencoFatturePassiveDocEasyFix(ByVal authorizationToken As String, _
                                                  ByRef fatturePassive As List(Of DocumentoPassivoApiModel), _
                                                      ByVal strImportMethod As String, _
                                                      ByVal intImportId As Integer, _
                                                  ByRef msgErrore As String) As Boolean

        ' The Nothing argument becomes the page buffer that is passed back into each later call.
        Return LeggiFattPassDocEasyFix(authorizationToken, fatturePassive, Nothing, strImportMethod, intImportId, msgErrore)

    End Function
    Private Function LeggiFattPassDocEasyFix(ByVal authorizationToken As String, _
                                                  ByRef fatturePassive As List(Of DocumentoPassivoApiModel), _
                                                  ByRef fatturePassiveLocal As List(Of DocumentoPassivoApiModel), _
                                                      ByVal strImportMethod As String, _
                                                      ByVal intImportId As Integer, _
                                                  ByRef msgErrore As String) As Boolean
        Try
            ' The buffer is emptied before each page. AddRange has already copied the previous
            ' page's items into fatturePassive, so the accumulated result keeps them.
            If fatturePassiveLocal IsNot Nothing Then fatturePassiveLocal.Clear()
            If Me.LeggiElencoFatturePassiveDocEasy(authorizationToken, fatturePassiveLocal, strImportMethod, intImportId, msgErrore) Then
                'richiamo ricorsivo stesso metodo qui
                If fatturePassiveLocal.Count = 2000 Then
                    ' The next page is requested from the ID of the last document on this page.
                    intImportId = fatturePassiveLocal(fatturePassiveLocal.Count - 1).ID
                    If fatturePassive Is Nothing Then fatturePassive = New List(Of DocumentoPassivoApiModel)
                    fatturePassive.AddRange(fatturePassiveLocal)
                    ' The recursive call's result is ignored, and its errors only reach msgErrore.
                    LeggiFattPassDocEasyFix(authorizationToken, fatturePassive, fatturePassiveLocal, strImportMethod, intImportId, msgErrore)
                Else
                    ' A short page ends the recursion. An empty page, as on a third call when the
                    ' total is exactly 4000, adds nothing.
                    If fatturePassiveLocal.Count > 0 Then
                        If fatturePassive Is Nothing Then fatturePassive = New List(Of DocumentoPassivoApiModel)
                        fatturePassive.AddRange(fatturePassiveLocal)
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' Exceptions are appended to msgErrore, and no Return follows, so the caller gets
            ' False.
            msgErrore &= ex.ToString & vbCrLf
        End Try

    End Function

    ''' <summary>
    ''' Batch import with no user: reads the import folder from the settings, collects its .xml and
    ''' .p7m files, and passes them to EsecuzioneManuale in massive, scheduled mode.
    ''' </summary>
    Public Overridable Function EsecuzioneSchedulata() As Boolean

        Try
            Dim strCartellaImport As String = ""
            Dim files() As String
            Dim listaFile As List(Of String)
            Dim sDate As String = ""
            Dim msgErrore As String = ""
            Dim strWarning As String = ""

            sDate = DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")

            ' A blank setting, a missing folder or an empty folder each write an "ERRORE
            ' SCHEDULAZIONE" log entry and return False.
            strCartellaImport = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CartellaDaImportare", " ", " ", " "))
            If strCartellaImport.Trim = "" Then
                oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Chiave registro LANBERIA_FE_PASS_CartellaDaImportare non impostata.", msgErrore)
                Return False
            End If

            If Not Directory.Exists(strCartellaImport) Then
                oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Cartella import impostata in: LANBERIA_FE_PASS_CartellaDaImportare non esistente o non raggiungibile.", msgErrore)
                Return False
            End If

            ' The .xml files come first in the list, followed by the .p7m files.
            listaFile = Directory.GetFiles(strCartellaImport, "*.xml").ToList()
            For Each strFile As String In Directory.GetFiles(strCartellaImport, "*.p7m")
                listaFile.Add(strFile)
            Next
            files = listaFile.ToArray()

            If files.Length = 0 Then
                oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Nessun file da importare.", msgErrore)
                Return False
            End If

            ' The result of EsecuzioneManuale is not checked. Only the text collected in msgErrore
            ' is logged afterwards.
            EsecuzioneManuale(files, strWarning, True, True, sDate, msgErrore)

            If msgErrore.Trim <> "" Then
                oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", msgErrore, msgErrore)
            End If

            Return True

        Catch ex As Exception
            Dim msgLog As String = ""
            ' The exception log gets a fresh timestamp, and the function then ends with the
            ' default False.
            oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", DateTime.Now.ToString("dd_MM_yy_HH_mm_ss"), oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", ex.ToString, msgLog)
        End Try

    End Function

    Public Overridable Function EsecuzioneManuale(ByVal files() As String, ByRef strWarning As String, ByRef msgErrore As String) As Boolean
        ' Manual run: not massive, not scheduled, no run timestamp.
        Return EsecuzioneManuale(files, strWarning, False, False, "", msgErrore)
    End Function

    Public Overridable Function EsecuzioneManuale(ByVal files() As String, ByVal dataRicezione As DateTime, ByRef strWarning As String, ByRef msgErrore As String) As Boolean
        ' Same as the manual run, but with an explicit received date.
        Return EsecuzioneManuale(files, strWarning, False, False, "", dataRicezione, msgErrore)
    End Function

    Public Overridable Function EsecuzioneManuale(ByVal files() As String, ByRef strWarning As String, ByVal bMassiva As Boolean, ByVal bShedulata As Boolean, ByVal sDate As String, ByRef msgErrore As String) As Boolean
        ' The overloads without a date end here and pass DateTime.MinValue as the received date.
        Return EsecuzioneManuale(files, strWarning, bMassiva, bShedulata, sDate, DateTime.MinValue, msgErrore)
    End Function

End Class
