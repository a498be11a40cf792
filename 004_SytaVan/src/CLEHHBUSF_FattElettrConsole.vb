' This part of the CLEHHBUSF class connects electronic invoices and NSO orders to the Business
' File archive, through objSdk and the data layer ocldHhBusF. An incoming invoice object can
' follow one of three schema versions. Its supplier identifiers must match the current company's
' VAT number or tax code, and its customer must pass the registry check unless the recipient code
' sets IsImportDifferito. To read an archived invoice, the code has the SDK write the XML to a
' local file, reads the version from the root node, deserializes the file and then saves or
' renders its attachments. A comparison form opens or refreshes only when a stored option is "S",
' and sApriVefe caches that option. For NSO orders, saving keys are built first and passed to the
' archiving step; a late association also deletes secondary links before associating.
Imports Lanveren.BusinessObject
Imports Lanveren.BusinessObject.BusinessFile
Imports NtsGestioneRegistroIva.Business.DocumentiVendita.DocumentoVendita
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.TabridaNotifiche
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.Sdk.IntegrazioneSdk
Imports System.IO


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Partial Function FattElettr_Console_"

    ''' <summary>
    ''' Reads the supplier and customer identifiers from the branch that matches versione. It then
    ''' requires the supplier to be the current company and, unless IsImportDifferito is set, checks
    ''' the customer through ocldHhBusF.FattElettr_Console_IsCliente. Returns True only when both
    ''' checks pass. On failure strErrori holds the reason, and the customer check may fill
    ''' strWarning. Any exception ends in False with the exception text, including a failed
    ''' conversion when objFatturaElettronica does not fit versione.
    ''' </summary>
    Public Overridable Function FattElettr_Console_ControlloValiditaDati(ByVal versione As Utility.ClsVersione.VersioneFatturaElettronica, ByVal objFatturaElettronica As Object, ByRef strWarning As String, ByRef strErrori As String) As Boolean

        Dim piva As String = ""
        Dim cf As String = ""

        Dim pivaCol As String = ""
        Dim cfvCol As String = ""

        Dim dt As New DataTable
        Dim esito As Boolean = False
        Dim bCessionarioCommittenteInserito As Boolean = False

        Dim strErr As String = ""

        ' Set when the recipient code equals "XXXXXXX" ignoring case. When set, the customer
        ' existence check further down is skipped.
        Dim IsImportDifferito As Boolean = False

        Try

            ' The three version branches are separate Ifs, and only the one equal to versione
            ' runs. Any other versione leaves all four identifiers as empty strings before the
            ' company comparison.
            If versione = Utility.ClsVersione.VersioneFatturaElettronica.Normale_1_2_1 Then
                Dim objFatturaElettronica1_2_1 As FattElettr_1_2_1.FatturaElettronicaType

                objFatturaElettronica1_2_1 = objFatturaElettronica
                If objFatturaElettronica1_2_1 IsNot Nothing Then

                    'Partita Iva e CF del fornitore
                    piva = objFatturaElettronica1_2_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    If (Not String.IsNullOrEmpty(objFatturaElettronica1_2_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale)) Then

                        cf = objFatturaElettronica1_2_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale

                    End If

                    'Partita Iva e CF del cliente
                    If objFatturaElettronica1_2_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing Then

                        ' The customer VAT code is read only when IdFiscaleIVA exists, so a
                        ' customer identified only by tax code leaves pivaCol empty.
                        pivaCol = objFatturaElettronica1_2_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice

                    End If


                    If objFatturaElettronica1_2_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale IsNot Nothing Then

                        cfvCol = objFatturaElettronica1_2_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale

                    End If

                    ' ToUpper makes the match case-insensitive, so "xxxxxxx" also sets the flag.
                    If (objFatturaElettronica1_2_1.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper() = "XXXXXXX") Then
                        IsImportDifferito = True
                    End If
                End If
            End If


            ' The simplified schema has no DatiAnagrafici. Supplier identifiers sit directly on
            ' CedentePrestatore and the customer's sit under IdentificativiFiscali, with each
            ' level checked for Nothing.
            If versione = Utility.ClsVersione.VersioneFatturaElettronica.Semplificata_1_0_1 Then
                Dim objFatturaElettronicaSemplificata_1_0_1 As FattElettr_Semplificata_1_0_1.FatturaElettronicaType

                objFatturaElettronicaSemplificata_1_0_1 = objFatturaElettronica
                If objFatturaElettronicaSemplificata_1_0_1 IsNot Nothing Then

                    'Partita Iva e CF del fornitore
                    piva = objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice
                    If (Not String.IsNullOrEmpty(objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale)) Then

                        cf = objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale

                    End If

                    'Partita Iva e CF del cliente
                    If objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali IsNot Nothing Then

                        If objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA IsNot Nothing Then
                            pivaCol = objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                        End If

                        If objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale IsNot Nothing Then
                            cfvCol = objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
                        End If

                    End If

                    If (objFatturaElettronicaSemplificata_1_0_1.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper() = "XXXXXXX") Then
                        IsImportDifferito = True
                    End If
                End If
            End If

            ' This branch uses the FattElettr_1_1 types and reads the same paths as the 1.2.1
            ' branch.
            If versione = Utility.ClsVersione.VersioneFatturaElettronica.Normale Then

                Dim objFatturaElettronica1_1 As FattElettr_1_1.FatturaElettronicaType

                objFatturaElettronica1_1 = objFatturaElettronica
                If objFatturaElettronica1_1 IsNot Nothing Then

                    'Partita Iva e CF del fornitore
                    piva = objFatturaElettronica1_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    If (Not String.IsNullOrEmpty(objFatturaElettronica1_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale)) Then

                        cf = objFatturaElettronica1_1.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale

                    End If

                    'Partita Iva e CF del cliente
                    If objFatturaElettronica1_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing Then

                        pivaCol = objFatturaElettronica1_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice

                    End If


                    If objFatturaElettronica1_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale IsNot Nothing Then

                        cfvCol = objFatturaElettronica1_1.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale

                    End If

                    If (objFatturaElettronica1_1.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper() = "XXXXXXX") Then
                        IsImportDifferito = True
                    End If
                End If

            End If

            Dim pivaAzi As String = ""
            Dim cfAzi As String = ""


            ' Loads the current company's row from TABANAZ into dt. The VAT number and tax code
            ' are taken only when exactly one row comes back; otherwise both stay empty.
            ocldHhBusF.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dt, "", "", "")

            If dt.Rows.Count = 1 Then
                If Not dt.Rows(0)("tb_azpiva") Is DBNull.Value Then
                    pivaAzi = CLN__STD.NTSCStr(dt.Rows(0)("tb_azpiva"))
                End If
                If Not dt.Rows(0)("tb_azcodf") Is DBNull.Value Then
                    cfAzi = CLN__STD.NTSCStr(dt.Rows(0)("tb_azcodf"))
                End If
            End If

            ' err_Fornitore becomes True on a match, so True means the supplier is the current
            ' company. The VAT comparison runs whenever pivaAzi is not Nothing, which holds
            ' because it starts as an empty string. The tax-code comparison runs only for a
            ' non-empty cfAzi and only when the VAT numbers did not match. Example: pivaAzi "123"
            ' against piva "456" fails, then cfAzi "ABC" against cf "ABC" matches.
            Dim err_Fornitore As Boolean = False
            If Not err_Fornitore And Not pivaAzi Is Nothing Then
                If pivaAzi = piva Then
                    err_Fornitore = True
                End If
            End If
            If Not err_Fornitore And Not String.IsNullOrEmpty(cfAzi) Then
                If cfAzi = cf Then
                    err_Fornitore = True
                End If
            End If

            ' In a single-line If every statement after Then is conditional. The message and the
            ' Return False therefore both apply only when neither identifier matched.
            If err_Fornitore = False Then strErrori = "Non è possibile importare il documento in quanto la partita iva e\o il codice fiscale del cedente prestatore (P.IVA: " & piva & " - C.F.: " & cf & ") è diversa quella della ditta corrente (P.IVA:" & pivaAzi & " - C.F.: " & cfAzi & ")." : Return False


            ' A False from IsCliente is reported with its strErr text prefixed.
            If IsImportDifferito = False Then
                If (Not ocldHhBusF.FattElettr_Console_IsCliente(strDittaCorrente, cfvCol, pivaCol, bCessionarioCommittenteInserito, strWarning, strErr)) Then
                    strErrori = "Errore durante il controllo di esistenza del cessionario committente: " & strErr
                    Return False
                End If
            End If

            esito = True

        Catch ex As Exception
            strErrori = ex.Message
            esito = False
        End Try

        Return esito
    End Function


#End Region


#Region "metodi per integrazione con Business"


    ''' <summary>
    ''' Imports the notification file at pathFile into archive record idBusinessFile through the
    ''' SDK. It first passes the method-level rule and the e-invoicing module check. Every failure
    ''' is shown through GestMessaggi. On an exception GestException reports it, and since no Return
    ''' runs, the function yields False, the Boolean default.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeNotifica(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByVal pathFile As String, ByVal bMantieniFileOriginale As Boolean) As Boolean
        Dim strErrore As String = ""

        Try

            'se l'authentication rule non è attiva ...
            If Not Me.IsEnabled("FattElettr_Console_AggiuntaManualeNotifica") Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If Not Me.IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            ' The database name and user come from oApp, and bMantieniFileOriginale is passed
            ' straight to the SDK.
            If (Not Me.objSdk.SDK_FE_ImportNotifiche(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, pathFile, bMantieniFileOriginale, strErrore)) Then
                GestMessaggi("", True, strErrore)
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Moves archive record idBusinessFile to statoDestinazione through SDK_FE_CambioStato, behind
    ''' the same two checks as the notification import. The SDK error text is displayed on failure,
    ''' and an exception yields False by default.
    ''' </summary>
    Public Overridable Function FattElettr_Console_CambioStato(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByVal statoDestinazione As String) As Boolean
        Dim strErrore As String = ""

        Try

            'se l'authentication rule non è attiva ...
            If Not Me.IsEnabled("FattElettr_Console_CambioStato") Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If Not Me.IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If (Not Me.objSdk.SDK_FE_CambioStato(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, statoDestinazione, strErrore)) Then
                GestMessaggi("", True, strErrore)
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Rebuilds the typed invoice object for an archived record. The XML is fetched as a local
    ''' file, its version is read from the root node, and its bytes are read as UTF-8 and
    ''' deserialized for that version. objFattElettr is reset to Nothing first, so a caller sees
    ''' Nothing on any failure. strErrore is set only by the deserializer or an exception; the fetch
    ''' method shows its own errors.
    ''' </summary>
    Public Overridable Function FattElettr_GetFatturaArchiviata(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByRef objFattElettr As Object, ByRef nomeDocumento As String, ByRef strErrore As String) As Boolean
        Dim pathXml As String = ""
        objFattElettr = Nothing

        Try

            ' The four-argument overload is used so that nomeDocumento receives the file's
            ' original name, which later names extracted attachments.
            If (Me.FattElettr_Console_GetFileXmlFattElettr(strDittaBus, idBusinessFile, pathXml, nomeDocumento)) Then

                'ottengo la versione della fattura elettronica, dal nodo radice del documento xml
                Dim versione As Utility.ClsVersione.VersioneFatturaElettronica
                If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, versione) Then
                    Return False
                End If

                'Leggo e deserializzo il file della fattura elettronica
                Dim contentByteFile() As Byte = GetUTF8ByteArrayDaFileXml(pathXml)
                If Not Me.FattElettr_GetObjFattElettrStreamXml(versione, contentByteFile, objFattElettr, strErrore) Then
                    Return False
                End If

                Return True


            End If


        Catch ex As Exception
            strErrore = ex.Message
        End Try

        ' Reached when the file could not be fetched or an exception occurred.
        Return False
    End Function

    ''' <summary>
    ''' Hands the deserialized archived invoice and its original name to ScaricaAllegati. A fetch
    ''' failure is shown as an error and a ScaricaAllegati failure as an info message; both return
    ''' False.
    ''' </summary>
    Public Overridable Function FattElettr_ScaricaAllegati(ByVal ditta As String, ByVal idBusinessFile As Integer, ByRef strMsg As String) As Boolean

        Dim objFatturaElettronica As Object = Nothing
        Dim nomeDocumento As String = ""

        Try

            If (Not Me.FattElettr_GetFatturaArchiviata(ditta, idBusinessFile, objFatturaElettronica, nomeDocumento, strMsg)) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If

            If (Not Me.ScaricaAllegati(nomeDocumento, objFatturaElettronica, strMsg)) Then
                GestMessaggi("MSG_INFO", True, strMsg)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Renders each attachment of the archived invoice. Under an SBC client only an info message is
    ''' shown and True is still returned, as it also is when there are no attachments.
    ''' </summary>
    Public Overridable Function FattElettr_VisualizzaAllegati(ByVal ditta As String, ByVal idBusinessFile As Integer, ByRef strMsg As String) As Boolean

        Dim objFatturaElettronica As Object = Nothing
        Dim nomeDocumento As String = ""
        Dim bUsabile As Boolean = False
        Dim tipo As String
        Dim Filep As String
        Dim i As Integer = 0

        Try

            If (Not Me.FattElettr_GetFatturaArchiviata(ditta, idBusinessFile, objFatturaElettronica, nomeDocumento, strMsg)) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If

            ' Only the first invoice body is inspected. The invoice is typed as Object, so
            ' Allegati and the attachment members are resolved by late binding at run time.
            If objFatturaElettronica.FatturaElettronicaBody(0).Allegati IsNot Nothing Then
                If Not IsSBC() Then
                    bUsabile = True
                Else
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                End If
            Else
                GestMessaggi("MSG_INFO", False, "Non sono presenti allegati")
            End If


            If bUsabile Then
                For Each insertAttachmentType1 As Object In objFatturaElettronica.FatturaElettronicaBody(0).Allegati
                    ' i numbers attachments from 1 so that each rendered file gets a distinct
                    ' name.
                    i = i + 1

                    If insertAttachmentType1.FormatoAttachment Is Nothing Then
                        tipo = ""
                    Else
                        ' Turns the format into an extension: "pdf" becomes ".pdf", ".pdf" stays
                        ' as it is, and a missing format gives no extension.
                        tipo = CLN__STD.NTSCStr(IIf(insertAttachmentType1.FormatoAttachment.StartsWith("."), insertAttachmentType1.FormatoAttachment, "." & insertAttachmentType1.FormatoAttachment).ToString)
                    End If

                    ' For document "DOC" and a second attachment in "pdf", Filep is "DOC_2.pdf".
                    Filep = nomeDocumento & "_" & i & tipo
                    Me.FattElettr_RenderizzaFatturaElettronicaAllegato(insertAttachmentType1.Attachment, Filep)
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Overload for callers that need only the path; the original file name is discarded.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetFileXmlFattElettr(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByRef pathFileXml As String) As Boolean
        Dim nomeFileOriginale As String = ""
        Return Me.FattElettr_Console_GetFileXmlFattElettr(strDittaBus, idBusinessFile, pathFileXml, nomeFileOriginale)
    End Function

    ''' <summary>
    ''' Asks the SDK to write the archived XML of idBusinessFile to a local file. The path goes into
    ''' pathFileXml and the original name into nomeFileOriginale. The same enablement checks apply;
    ''' errors are shown, and an exception yields False by default.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetFileXmlFattElettr(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByRef pathFileXml As String, ByRef nomeFileOriginale As String) As Boolean

        Dim strErrore As String = ""

        Try

            'se l'authentication rule non è attiva ...
            If Not Me.IsEnabled("FattElettr_Console_GetFileXmlFattElettr") Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If Not Me.IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If (Not Me.objSdk.SDK_FE_GetFileDaFE(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, pathFileXml, nomeFileOriginale, strErrore)) Then
                GestMessaggi("", True, strErrore)
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Opens or refreshes the comparison form for a passive invoice, but only when the stored
    ''' option is "S" in any case.
    ''' </summary>
    Public Overridable Sub CallVEFE(ByVal dsShared As DataSet, ByVal formQQVEFE As Object, ByVal numDoc As String, ByVal dataDoc As DateTime, ByVal dittaCorrente As String, ByVal nomeFattElettrPassiva As String, ByVal idSdi As String)
        Dim clPar As New CLE__CLDP
        Try

            ' sApriVefe caches the option and is read from the settings, with default "N", only
            ' while it is still empty.
            If sApriVefe = "" Then sApriVefe = CLN__STD.NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "VELTADEX_ApriConfrontoXML", "N", " ", "N"))

            If Not String.IsNullOrEmpty(sApriVefe) AndAlso sApriVefe.ToUpper = "S" Then
                ' Parameters travel in a CLE__CLDP. dsShared and the date go in the control slots;
                ' the number, file name and SDI id go in as strings.
                clPar.strParam = "BNCGPRIN"
                clPar.ctlPar1 = dsShared
                clPar.strPar1 = CLN__STD.NTSCStr(numDoc)
                clPar.ctlPar2 = dataDoc
                clPar.strPar2 = CLN__STD.NTSCStr(nomeFattElettrPassiva)
                clPar.strPar3 = CLN__STD.NTSCStr(idSdi)

                ' A form without a handle has not been created yet, so it is initialized and
                ' shown. An existing form just receives the new parameters and reloads its grid.
                If Not formQQVEFE.IsHandleCreated Then
                    formQQVEFE.Init(oApp.oMenu, clPar, dittaCorrente)
                    formQQVEFE.Show()
                Else
                    formQQVEFE.SetParam(clPar)
                    formQQVEFE.SetGrid()
                End If
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the Business document number to the comparison form only when the option is on and
    ''' the form already exists; otherwise nothing happens.
    ''' </summary>
    Public Overridable Sub SetNumDocVEFE(ByVal formQQVEFE As Object, ByVal Numero As String, ByVal serie As String)
        Dim clPar As New CLE__CLDP
        Try

            If sApriVefe = "" Then sApriVefe = CLN__STD.NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "VELTADEX_ApriConfrontoXML", "N", " ", "N"))

            If Not String.IsNullOrEmpty(sApriVefe) AndAlso sApriVefe.ToUpper = "S" AndAlso formQQVEFE.IsHandleCreated Then
                Dim strNumeroBus As String = ""

                ' A blank or whitespace serie yields the bare number, while serie "A" with number
                ' "15" gives "A-15".
                If String.IsNullOrEmpty(serie) OrElse serie.Trim = "" Then
                    strNumeroBus = Numero
                Else
                    strNumeroBus = String.Format("{0}-{1}", serie, Numero)
                End If

                formQQVEFE.SetNumDocBus(strNumeroBus)
            End If

        Catch ex As Exception
            GestException(ex)
        End Try

#End Region


    End Sub

    ''' <summary>
    ''' Associates an NSO order with its saving keys after the fact. It does nothing, with no
    ''' message, when the method rule or the non-interactive archiving module is off.
    ''' </summary>
    Public Overridable Sub NSO_AssociaTardiva(ByVal codditt As String, ByVal or_id As String, ByVal or_issue_date As Date, ByVal or_buyer_customer_party_endpoint_id As String)
        Dim objDatiSalvataggio As ClsBusSalvataggio = Nothing
        Try

            ' Or does not short-circuit, so both checks are evaluated before exiting.
            If Not Me.IsEnabled("NSO_AssociaTardiva") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            Dim dt As New DataTable
            ' The account codes come from the first row only. With no rows or DBNull values they
            ' stay 0, and dt goes on to key creation as it is.
            dt = ocldHhBusF.NSO_GetImpegniClienti(codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id)

            Dim or_conto_bus_cliente As Integer

            Dim or_conto_bus_Intestatario_fattura As Integer


            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    If (Not dt.Rows(0)("or_conto_bus_cliente") Is DBNull.Value) Then
                        or_conto_bus_cliente = CInt(dt.Rows(0)("or_conto_bus_cliente"))
                    End If
                    If (Not dt.Rows(0)("or_conto_bus_Intestatario_fattura") Is DBNull.Value) Then
                        or_conto_bus_Intestatario_fattura = CInt(dt.Rows(0)("or_conto_bus_Intestatario_fattura"))
                    End If
                End If
            End If


            objDatiSalvataggio = New ClsBusSalvataggio

            ' A False from NSO_CreazioneChiaviSalvataggio ends the method without a message. The
            ' user, company, firm and object code are set only after the keys are built.
            If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, or_conto_bus_cliente, or_conto_bus_Intestatario_fattura, dt, objDatiSalvataggio.ListaInfoSalvataggio) Then Exit Sub

            Dim err As String = ""

            objDatiSalvataggio.UtenteBUS = oApp.User.Nome
            objDatiSalvataggio.AziendaBus = oApp.Db.Nome
            objDatiSalvataggio.DittaBUS = codditt
            objDatiSalvataggio.CodiceOggetto = "NSO"

            ' Existing secondary links for these keys are deleted first, so AssociazioneTardiva
            ' does not run on top of the earlier links. If the deletion fails, the association is
            ' not attempted.
            If Not ClsIntegrazioneSdk.SDK_CancellazioneSecondari(objDatiSalvataggio, err) Then
                GestMessaggi("", True, err)
                Exit Sub
            End If

            AssociazioneTardiva("NSO", objDatiSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub


#Region "metodi per integrazione con Business"

    ''' <summary>
    ''' Archives an NSO order from the toolbar using the account codes supplied by the caller and
    ''' passing Nothing in place of an order table. Keys are built first, then InserimentoDaSdk runs
    ''' with the "*" arguments.
    ''' </summary>
    Public Overridable Sub NSO_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal or_id As String, ByVal or_issue_date As Date, ByVal or_buyer_customer_party_endpoint_id As String, ByVal or_conto_bus_cliente As Integer, ByVal or_conto_bus_Intestatario_fattura As Integer)
        Dim objDatiSalvataggio As ClsBusSalvataggio = Nothing
        Try

            If Not Me.IsEnabled("NSO_ArchiviazioneDaToolbar") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Sub
            End If


            objDatiSalvataggio = New ClsBusSalvataggio

            If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, or_conto_bus_cliente, or_conto_bus_Intestatario_fattura, Nothing, objDatiSalvataggio.ListaInfoSalvataggio) Then Exit Sub

            InserimentoDaSdk("NSO", "", "*", "*", objDatiSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Writes the NSO's document attachments into a folder the user picks, then opens that folder.
    ''' </summary>
    Public Overridable Function NSO_ScaricaAllegati(ByVal codditta As String, ByVal dr_id_sbd As Integer, ByVal dr_id_nso As Integer, ByRef strErrore As String) As Boolean
        Try
            Dim strPath As String = ""
            Dim dt As New DataTable
            If ocldHhBusF.NSO_GetListaAllegati(strDittaCorrente, dr_id_sbd, dr_id_nso, dt) Then
                ' An empty attachment list fails with a message, before the SBC check is reached.
                If dt.Rows.Count = 0 Then
                    strErrore = "Nso senza allegati di tipo documento"
                    Return False
                End If
                ' Under an SBC client nothing is extracted, yet True is returned.
                If IsSBC() Then
                    GestMessaggi("MSG_INFO", False, "NSO contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                    Return True
                End If
                ' A blank path from the dialog writes nothing and returns True.
                strPath = BrowseForFolder("Scegli cartella dove copiare gli allegati NSO")
                If strPath.Trim <> "" Then
                    Dim strBase As String = Path.GetFullPath(strPath)
                    ' The base must end with a separator so the prefix test below rejects a
                    ' sibling folder with the same leading name, such as C:\Out2 against C:\Out.
                    If Not strBase.EndsWith(Path.DirectorySeparatorChar.ToString) Then strBase &= Path.DirectorySeparatorChar
                    For Each dr As DataRow In dt.Rows
                        ' Each stored name is resolved against the chosen folder. Names that
                        ' resolve outside it, such as "..\x.pdf", are skipped without notice, and
                        ' WriteAllBytes overwrites files that already exist.
                        Dim strFile As String = Path.GetFullPath(Path.Combine(strPath, CLN__STD.NTSCStr(dr("dr_nomeFile"))))
                        If strFile.StartsWith(strBase, StringComparison.OrdinalIgnoreCase) Then
                            File.WriteAllBytes(strFile, CType(dr("dr_attachment"), Byte()))
                        End If
                    Next
                    ' The folder is opened in the shell even when every file was skipped.
                    Process.Start(strPath)
                End If
            End If
            Return True
        Catch ex As Exception
            ' Exceptions return False with their message in strErrore.
            strErrore = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class
