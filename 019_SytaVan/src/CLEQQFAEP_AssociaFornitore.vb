' Validates and assigns supplier accounts for incoming electronic invoices, processes the
' notifications received over PEC and from SDI, and sends customer outcome notifications for
' received invoices. AssociaFornitore checks a user-chosen account against the invoice's VAT
' number and fiscal code before saving it. DeterminaDatiBusiness finds an account on its own,
' optionally creating the supplier, and converts the document type and numbers into business
' values. All database work goes through oCldFaep on the current company strDittaCorrente. Errors
' are appended to ByRef message strings, so one bad invoice or notification does not stop the
' rest. The two column handlers either accept or revert values proposed for the status and sftp
' columns of the invoice grid.
Imports System.Data.Common
Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLDQQFAEP
Imports ZalvoLia

Imports FattElettr_1_2_1

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE
#Region "Variabili Form"
    '*************************
    '************************

#End Region
#Region "Funzioni Locali CLASSE"

    ''' <summary>
    ''' Returns True only when the account exists, is active on the document date, matches the
    ''' invoice identifiers and is saved. Each outcome, success included, is appended to Errore, so
    ''' callers can collect a log across many invoices.
    ''' </summary>
    Public Overridable Function AssociaFornitore(ByVal nomeFattura As String, ByVal idSdi As String, ByVal strDataDoc As String, ByVal PartitaIva As String, ByVal Codfiscale As String,
                                               ByVal contoBus As Integer, ByVal tipodocbus As String, ByRef Errore As String) As Boolean

        Dim strErrore As String = ""
        Dim dttAnagrafica As New DataTable
        Dim strModello As String = ""
        Dim strPartitaIva As String = ""
        Dim strNazionePivaA As String = ""
        Dim bTrovatoForn As Boolean = False

        'verifica che il codice conto inserito esista in anagrafica 
        If Not oCldFaep.ValCodiceDb(contoBus.ToString, strDittaCorrente, "ANAGRA", "N", strErrore, dttAnagrafica, "", "", "") Then
            ' Errore is appended to, not replaced, because the same string gathers messages for
            ' every invoice in a run.
            Errore += "Elaborazione fattura '" & nomeFattura & "' - Il  conto fornitore selezionato: '" & contoBus.ToString & "'  non trovato in anagrafica fornitori" & Environment.NewLine
            Return False
        End If

        'verifica che il conto selezionato sia attivo per la data del documento
        If Not oCldFaep.GetchekContoFornitoreValido(strDittaCorrente, strDataDoc, contoBus) Then
            Errore += "Elaborazione fattura '" & nomeFattura & "' - Il  conto fornitore selezionato: '" & contoBus.ToString & "' non risulta attivo alla data documento: '" & strDataDoc & "'" & Environment.NewLine
            Return False
        End If

        'Verifica partitaiva/CodFiscale con documento 
        If PartitaIva.Trim <> "" Then
            ' The first two characters are taken as the country prefix and the rest as the bare
            ' number. For example, "IT01234567890" gives "IT" and "01234567890".
            strNazionePivaA = PartitaIva.Substring(0, 2)
            strPartitaIva = PartitaIva.Substring(2, PartitaIva.Length - 2)
        End If

        'tenta prima la ricerca della ditta per partita iva senza prefisso nazione e poi se non trova con prefisso
        'cosi facendo se in anagrafica la piva è inserita col prefisso lo trova, altrimenti lo ritrova senza prefisso
        If PartitaIva.Trim <> "" And strPartitaIva = NTSCStr(dttAnagrafica.Rows(0)!AN_pariva) Then
            bTrovatoForn = True
        End If

        If Not bTrovatoForn AndAlso PartitaIva.Trim <> "" And PartitaIva = NTSCStr(dttAnagrafica.Rows(0)!AN_pariva) Then
            bTrovatoForn = True
        End If

        'tenta prima la ricerca della ditta per codice fiscale senza prefisso nazione e poi se non trova con prefisso
        'cosi facendo se in anagrafica il cod. fisc. è inserita col prefisso lo trova, altrimenti lo ritrova senza prefisso
        If Not bTrovatoForn AndAlso PartitaIva.Trim <> "" And strPartitaIva = NTSCStr(dttAnagrafica.Rows(0)!AN_CODFIS) Then
            bTrovatoForn = True
        End If

        If Not bTrovatoForn AndAlso PartitaIva.Trim <> "" And PartitaIva = NTSCStr(dttAnagrafica.Rows(0)!AN_CODFIS) Then
            bTrovatoForn = True
        End If

        ' The plain fiscal code from the invoice is tried last among the direct field comparisons.
        If Not bTrovatoForn AndAlso Codfiscale.Trim <> "" And Codfiscale = NTSCStr(dttAnagrafica.Rows(0)!AN_CODFIS) Then
            bTrovatoForn = True
        End If

        ' This branch applies to any non-Italian prefix, and also to an empty VAT number, where
        ' the prefix stays "". The whole prefixed value is compared with the stored fiscal code,
        ' trimmed and lowercased.
        If Not bTrovatoForn AndAlso strNazionePivaA.ToLower.Trim <> "IT".ToLower.Trim Then
            If PartitaIva = NTSCStr(dttAnagrafica.Rows(0)!AN_CODFIS).Trim.ToLower Then
                bTrovatoForn = True
            End If
        End If

        'Controllo se il conto appartiene al gruppo di  P.iva o Cod. Fisc.
        If Not bTrovatoForn AndAlso NTSCStr(oCldFaep.ChekContoByPIva(strDittaCorrente, NTSCInt(dttAnagrafica.Rows(0)!AN_conto), strPartitaIva)) = NTSCStr(dttAnagrafica.Rows(0)!AN_conto) Then
            bTrovatoForn = True
        End If

        If Not bTrovatoForn Then
            Errore += "Elaborazione fattura '" & nomeFattura & "' - Il conto fornitore scelto (" & contoBus.ToString & ") non è coerente con la partita iva/codice fiscale della fattura elettronica. P.iva: '" & PartitaIva & "' Cod. fisc.: '" & Codfiscale & "'" & Environment.NewLine
            Return False
        End If

        ' A match on one field is not enough. GetchekCodFiscale returns 0 when the fiscal code
        ' conflicts with the account, and the association is then refused.
        If (contoBus > 0 And Codfiscale.Trim <> "") And bTrovatoForn Then
            If oCldFaep.GetchekCodFiscale(strDittaCorrente, Codfiscale, contoBus) = 0 Then
                Errore += "Elaborazione fattura '" & nomeFattura & "' - Il Fornitore  Conto:  " & contoBus.ToString & " non è stato assegnato: codice fiscale incoerente con documento." & Environment.NewLine
                Return False
            End If
        End If

        ''inserimento della partita iva
        If (contoBus > 0 And strPartitaIva.Trim <> "") And bTrovatoForn Then
            ' The same conflict check is done on the bare VAT number. This runs only when the
            ' invoice had a VAT number to split.
            If oCldFaep.GetchekPartitaIva(strDittaCorrente, strPartitaIva, contoBus) = 0 Then
                Errore += "Elaborazione fattura '" & nomeFattura & "' - Il Fornitore  Conto:  " & contoBus.ToString & "  non è stato assegnato: partita iva incoerente con documento." & Environment.NewLine
                Return False
            End If
        End If


        ''Verifica parametro Codblocco per aggiornare il Cliente 
        If bTrovatoForn Then

            ' The account is saved on the invoice identified by nomeFattura and idSdi. The flag
            ' sent is the inverse of bDittaCorrentePA.
            If oCldFaep.UpdateContobus(contoBus, Not bDittaCorrentePA, nomeFattura, idSdi, strDittaCorrente, strErrore) Then
                'se c'è un modello "abituale" allora va messo come "S"
                Dim ivModDef As Integer = oCldFaep.GetModelloDefault(
                    strDittaCorrente,
                    NTSCInt(contoBus),
                    NTSCStr(tipodocbus),
                    strModello
                    )
                ' GetModelloDefault returns 0 when the supplier has no usual model for this
                ' document type. Otherwise the model it returns is flagged "S" on the invoice. A
                ' failure here is not checked and does not change the result.
                If ivModDef <> 0 Then
                    oCldFaep.UpdateModello(ivModDef, "S", nomeFattura, idSdi, strDittaCorrente, strErrore)
                End If

                Errore += "Elaborazione fattura '" & nomeFattura & "' - Il conto fornitore scelto (" & contoBus.ToString & ") è stato associato" & Environment.NewLine
                Return True
            Else
                Errore += "Elaborazione fattura '" & nomeFattura & "' - Errore nell'associazione del conto bus  Err:" & strErrore & Environment.NewLine
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills contoBus, tipoDocBus, numDocBus and numParBus for a received invoice. The account
    ''' search goes in this order: VAT number, then fiscal code, then optional creation of a new
    ''' supplier, then consistency checks that can reset the account to 0. When the account cannot
    ''' be resolved, the method can still return True with contoBus at 0 and a message in strErrore.
    ''' After an exception, strErrore holds the exception text and the result is False, the default
    ''' for a Boolean function.
    ''' </summary>
    Public Overridable Function DeterminaDatiBusiness(ByVal ragSociale As String, ByVal nome As String, ByVal cognome As String, ByVal partIva As String, ByVal codFiscale As String, ByVal tipoDoc As TipoDocumentoType, ByVal numDoc As String, ByVal strDataDoc As String, ByVal numPar As String, ByRef contoBus As Integer, ByRef tipoDocBus As String, ByRef numDocBus As Integer, ByRef numParBus As Integer, ByVal drInfoAnagrafica As DataRow, ByRef strErrore As String) As Boolean

        Dim strNazione As String = ""
        Dim strPartitaIva As String = ""
        Dim strDescrForn As String = ""

        Dim numDocTmp As Integer = 0

        Dim bRicercaOk As Boolean = True

        Dim IsCodFiscaleTrovato As Boolean = False

        Try

            If partIva.Trim <> "" Then
                strNazione = partIva.Substring(0, 2)
                ' Italian VAT numbers are searched without the "IT" prefix. GetContoByPIva then
                ' gets the final say on the account, taking the fiscal code, the account found and
                ' the bare number.
                If strNazione.ToUpper = "IT" Then
                    strPartitaIva = partIva.Substring(2, partIva.Length - 2)

                    ' A failed lookup only clears bRicercaOk. It does not leave the method, so the
                    ' later steps still run.
                    If Not oCldFaep.GetFornitoreByPartitaIva(strDittaCorrente, strPartitaIva, codMastroFiltro, strDataDoc, contoBus, strDescrForn, IsCodFiscaleTrovato) Then
                        bRicercaOk = False
                        'Gestire il "non trovato" come warning: ritornare false altera tutta la procedura chiamante: connessione chiusa compresa!
                    End If

                    contoBus = oCldFaep.GetContoByPIva(strDittaCorrente, codFiscale, contoBus, strPartitaIva)

                Else
                    ' For foreign numbers, the value without prefix is first searched as a fiscal
                    ' code. If nothing is found, the full value is tried. For example,
                    ' "DE123456789" tries "123456789" and then "DE123456789". This is skipped when
                    ' the caller already passed a nonzero contoBus.
                    strPartitaIva = partIva.Substring(2, partIva.Length - 2)
                    If contoBus = 0 Then
                        If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, strPartitaIva, codMastroFiltro, strDataDoc, contoBus, strDescrForn) Then
                            bRicercaOk = False
                            'Gestire il "non trovato" come warning; vedi precedenti
                        End If

                        If contoBus = 0 Then
                            oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, partIva, codMastroFiltro, strDataDoc, contoBus, strDescrForn)
                        End If

                    End If
                End If
            End If

            ' The fiscal-code search runs only if the earlier searches did not fail. A failure
            ' here is the only lookup failure that makes the method return False.
            If contoBus = 0 And codFiscale.Trim <> "" And bRicercaOk Then
                If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, codFiscale, codMastroFiltro, strDataDoc, contoBus, strDescrForn) Then
                    Return False
                End If
            End If

    '        'Verifica parametro e creazione cliente
            If contoBus = 0 And (strPartitaIva.Trim <> "" Or codFiscale <> "") And Not IsCodFiscaleTrovato Then

                Dim strmastrofor As String = ""
                Dim StrCodF As String = ""
                Dim StrCodA As String = ""

    '            'permette la creazione del fornitore da pass.x.e.
                GetParamFE(strDittaCorrente, 0, "CreaFornitoreFE_PASS", strmastrofor, StrCodF, StrCodA)
                If strmastrofor.Trim.ToUpper = "S".ToUpper Then
                    GetParamFE(strDittaCorrente, 0, "MastroFornitore", strmastrofor, StrCodF, StrCodA)

                    If NTSCInt(strmastrofor) > 0 Then
                        ' A new supplier needs either a company name, or a person's surname and
                        ' name together with a fiscal code.
                        If ragSociale <> "" Or (cognome & nome <> "" And codFiscale <> "") Then

                            Dim strErroreCrea As String = ""
                            ' A supplier with no VAT number is created as Italian. Without a
                            ' company name, it is named surname, a space, then name.
                            If strNazione = "" Then strNazione = "IT"
                            If ragSociale = "" Then
                                ragSociale = cognome & " " & nome
                            End If
                            ' CreaClienteFornitore fills contoBus with the new account, or leaves
                            ' it 0. strErrore reports either case as information, and the method
                            ' still returns True.
                            ocleBusf.CreaClienteFornitore(strPartitaIva, codFiscale, strNazione, contoBus, "F", ragSociale, NTSCInt(strmastrofor), drInfoAnagrafica, strErroreCrea)
                            If contoBus > 0 Then
                                strErrore = "Creato Fornitore:" & ragSociale & " Conto: " & contoBus
                            Else
                                strErrore = "Non è stato creato Fornitore:" & ragSociale & " " & strErroreCrea
                            End If
                        End If
                    Else
                        strErrore = "Non è stato creato Fornitore:" & ragSociale & " Conto Mastro Fornitore non valorizzato "
                    End If

                End If
            End If


    '        ''Controllo che il codice fiscale sia uguale nella gestione AN_CODFIS / AN_CODFIS_A
            Dim iCont As Integer = contoBus
            If contoBus > 0 And codFiscale.Trim <> "" Then
                ' GetchekCodFiscale returns the account when the fiscal code agrees with it, or 0
                ' when it conflicts, so a mismatch clears the assignment.
                contoBus = oCldFaep.GetchekCodFiscale(strDittaCorrente, codFiscale, contoBus)

                If contoBus = 0 Then
                    strErrore = "Il Fornitore:" & ragSociale & " Conto:  " & iCont & " non è stato assegnato: codice fiscale incoerente con documento."

                End If
            End If

    '        ''inserimento della partita iva
            If contoBus > 0 And strPartitaIva.Trim <> "" Then
                ' The same check on the bare VAT number runs only if the fiscal-code check kept
                ' the account.
                contoBus = oCldFaep.GetchekPartitaIva(strDittaCorrente, strPartitaIva, contoBus)
                If contoBus = 0 Then
                    strErrore = "Il Fornitore:" & ragSociale & " Conto:  " & iCont & " non è stato assegnato: partita iva incoerente con documento."
                End If
            End If

    '        'inserimento tipo documento
            Select Case tipoDoc
                ' TD04 becomes document type "N". TD01 and every other type become "F".
                Case TipoDocumentoType.TD01
                    tipoDocBus = "F"
                Case TipoDocumentoType.TD04
                    tipoDocBus = "N"
                Case Else
                    tipoDocBus = "F"
            End Select

    '        ''Formatta e carica i numeri documento
            If numDoc.Trim <> "" Then
                ' At most 9 characters are parsed, which keeps the value inside the Integer range:
                ' 999999999 fits. Numbers such as "FT/123", or any number of 10 or more
                ' characters, give 0. A blank numDoc leaves numDocBus as the caller passed it.
                If numDoc.Trim.Length <= 9 Then
                    If Integer.TryParse(numDoc, numDocTmp) Then
                        numDocBus = numDocTmp
                    Else
                        numDocBus = 0
                    End If
                Else
                    numDocBus = 0
                End If
            End If


            ' numPar follows the same rules, reusing numDocTmp as the parse buffer.
            If numPar.Trim <> "" Then
                If numPar.Trim.Length <= 9 Then
                    If Integer.TryParse(numPar, numDocTmp) Then
                        numParBus = numDocTmp
                    Else
                        numParBus = 0
                    End If
                Else
                    numParBus = 0
                End If
            End If


            Return True


        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Writes each received PEC notification and then each SDI notification through
    ''' TrattaNotificaPassiva. A failure for one notification adds a block to strWarning and does
    ''' not stop the loop. False is returned only after an exception, with msgErrore set.
    ''' </summary>
    Public Overridable Function TrattaNotificheSdiPec(ByVal notifichePec As List(Of DatiNotificaPec), ByVal notificheSdi As List(Of DatiNotificheSdi), ByRef strWarning As String, ByRef msgErrore As String) As Boolean

        Dim strErrore As String = ""

        Try

            ' strWarning is reset here, so it describes only this call, unlike the append-only
            ' Errore in AssociaFornitore.
            strWarning = ""
            For Each notificaPec As DatiNotificaPec In notifichePec
                If Not oCldFaep.TrattaNotificaPassiva(GestorePEC.TipoNotifica.PEC, notificaPec, strErrore) Then
                    strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                        "--> Errore in fase di scrittura notifica PEC con oggetto: " & notificaPec.oggetto & " e id notifica: " & notificaPec.uniqueMessageId_EmailNotifica & vbCrLf &
                        strErrore
                End If
            Next

            For Each notificaSdi As DatiNotificheSdi In notificheSdi
                If Not oCldFaep.TrattaNotificaPassiva(GestorePEC.TipoNotifica.SDI, notificaSdi, strErrore) Then
                    strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                        "--> Errore in fase di scrittura notifica SDI con nome file fattura: " & notificaSdi.nomeFileFattura & ", message-id committente: " & notificaSdi.messageIdCommittente & " e id notifica: " & notificaSdi.uniqueMessageId_EmailNotifica & vbCrLf &
                        strErrore
                End If
            Next

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' For each invoice that needs an outcome notification, the method finds the invoice file name,
    ''' sends the accepted or rejected outcome over PEC, stores the XML sent, then marks the
    ''' notification as sent and deletes the local file. A failing step adds a warning and skips to
    ''' the next invoice. True means the loop finished, not that every invoice was sent.
    ''' </summary>
    Public Overridable Function InviaNotificheEsito(ByRef strWarning As String, ByRef msgErrore As String) As Boolean

        Dim dttNotificheEsito As DataTable = Nothing
        Dim strPathFileNotifica As String = ""
        Dim strDatiFattura As String = ""
        Dim strErrore As String = ""
        Dim strDatiFatturaN As String = ""
        Dim nomeFileFatturaPec As String = ""
        Dim dttDatiLotto As DataTable = Nothing
        Dim nomeFileFattura As String = ""

        Try

            strWarning = ""
            'Si prendono le fatture per cui inviare notifica esito cliente e si crea la notifica
            If Not oCldFaep.GetFatturePerInviareEsito(dttNotificheEsito, msgErrore) Then
                Return False
            End If

            For Each drNotificaEsito As DataRow In dttNotificheEsito.Rows

                'Nome file pec (nome intero file notifica pec)
                nomeFileFatturaPec = Path.GetFileName(NTSCStr(drNotificaEsito("NomeCompleto")))

                ' A non-empty numFattLotto means the invoice is part of a batch. The file name
                ' then comes from the first row of the batch data for that idSdi, not from the
                ' invoice row.
                If NTSCStr(drNotificaEsito("numFattLotto")).Trim <> "" Then
                    'fattura in lotto. Si prende nome file fattura originale dalla tabella dei lotti 
                    If Not oCldFaep.GetDatiLotto(Nothing, NTSCStr(drNotificaEsito("idSdi")), dttDatiLotto, strErrore) Then
                        ' Every warning block shows the invoice name, the SDI id and the state,
                        ' where "A" means accepted and anything else means rejected.
                        strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                            "--> Nome fattura: " & NTSCStr(drNotificaEsito("nomeFattura")) & " - id SDI: " & NTSCStr(drNotificaEsito("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(drNotificaEsito("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf &
                            strErrore
                        Continue For
                    Else
                        nomeFileFattura = NTSCStr(dttDatiLotto.Rows(0)("lo_nome_fattura"))
                    End If
                Else
                    'Fattura singola. Si prende il nome del file fattura dalla tabella delle fatture.
                    nomeFileFattura = NTSCStr(drNotificaEsito("nomeFattura"))
                End If

                'invio della notifica via PEC
                If Not InviaNotificaAttivaASdiTramitePec(nomeFileFattura, NTSCStr(drNotificaEsito("idSdi")), NTSCStr(drNotificaEsito("numFattLotto")), NTSCInt(drNotificaEsito("annoFattLotto")), NTSCInt(drNotificaEsito("posizFattLotto")), IIf(NTSCStr(drNotificaEsito("stato")) = "A", True, False), NTSCStr(drNotificaEsito("motiviRifiuto")), nomeFileFatturaPec, strPathFileNotifica, strDatiFattura, strDatiFatturaN, strErrore) Then
                    strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                        "--> Nome fattura: " & NTSCStr(drNotificaEsito("nomeFattura")) & " - id SDI: " & NTSCStr(drNotificaEsito("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(drNotificaEsito("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf &
                        strErrore
                    Continue For
                End If

                'Salvataggio della notifica inviata allo SDI
                If File.Exists(strPathFileNotifica) Then
                    Dim strXML As String = File.ReadAllText(strPathFileNotifica)
                    ' The stored notification type follows the same "A" test, giving
                    ' ESITO_PA_ACCETTATA or ESITO_PA_RIFIUTATA. It is stamped with the current
                    ' time.
                    If Not oCldFaep.SalvaNotificaPassiva(Nothing, True, NTSCStr(drNotificaEsito("nomeFattura")), NTSCStr(drNotificaEsito("idSDi")), Date.Now, strXML, 0, "", IIf(NTSCStr(drNotificaEsito("stato")) = "A", DatiNotificheSdi.TipoNotifica.ESITO_PA_ACCETTATA, DatiNotificheSdi.TipoNotifica.ESITO_PA_RIFIUTATA), "", "", strDatiFatturaN, strErrore) Then
                        strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                            "--> Nome fattura: " & NTSCStr(drNotificaEsito("nomeFattura")) & " - id SDI: " & NTSCStr(drNotificaEsito("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(drNotificaEsito("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf &
                            strErrore
                        Continue For
                    End If
                End If

                'Settaggio della notifica come inviata a SDI e cancellazione del file
                If Not oCldFaep.SettaNotificaFatturaPassivaInviata(NTSCStr(drNotificaEsito("nomeFattura")), NTSCStr(drNotificaEsito("idSdi")), strDatiFattura, strDatiFatturaN, strErrore) Then
                    strWarning &= vbCrLf & "-------------------------------------" & vbCrLf &
                        "--> Nome fattura: " & NTSCStr(drNotificaEsito("nomeFattura")) & " - id SDI: " & NTSCStr(drNotificaEsito("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(drNotificaEsito("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf &
                        strErrore
                    Continue For
                Else
                    oCldFaep.CancellazioneFile(strPathFileNotifica)
                End If

            Next

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

#End Region

#Region "Gestione Eventi prima e dopo valorizzazione colonna"

    ''' <summary>
    ''' Checks the proposed accounting state against dttStatiContabili. A known code copies its
    ''' registrable flag and color onto the row. An unknown code puts back the current value and the
    ''' default color iBackcolor, and returns False. If the table is Nothing, any value is accepted.
    ''' After an exception, GestErr handles it and the result is False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_ie_statocontabile(sender As Object, e As DataColumnChangeEventArgs) As Boolean

        Dim bTrovato As Boolean = False

        Try
            If Not dttStatiContabili Is Nothing Then

                ' The value is put straight into the filter text as "cod=value", so the code must
                ' be a numeric literal that Select can parse. A text value would make Select
                ' throw, and the catch would handle it.
                Dim dvRows() As DataRow = dttStatiContabili.Select("cod=" & e.ProposedValue.ToString)

                For Each dr As DataRow In dvRows
                    bTrovato = True
                    e.Row("xx_registrabile") = dr("tb_FatturaRegistrabile")
                    e.Row("xx_backcolor") = NTSCInt(dr("tb_backcolor"))
                Next

                If Not bTrovato Then
                    Dim clsevent As New NTSEventArgs("", "Codice non trovato tra gli stati contabili")
                    ' The message is raised to the user interface through ThrowRemoteEvent before
                    ' the value is put back.
                    Me.ThrowRemoteEvent(clsevent)
                    e.ProposedValue = e.Row("ie_statocontabile")
                    e.Row("xx_backcolor") = iBackcolor
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Value 2 marks an invoice as already sent over sftp. Leaving 2 and setting 2 each need a
    ''' yes/no confirmation. Changing 2 to 2 asks both questions. Answering "NO" to either puts the
    ''' current value back and returns False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_ie_selezionasftp(sender As Object, e As DataColumnChangeEventArgs) As Boolean

        Dim clsevent As NTSEventArgs = Nothing

        Try

            If NTSCInt(e.Row("ie_selezionasftp")) = 2 Then
                clsevent = New NTSEventArgs("MSG_YESNO", "La fattura risulta già invia ta via sftp. Confermi la modifica per rendere il reinvio possibile ?")
                Me.ThrowRemoteEvent(clsevent)
                If clsevent.RetValue = "NO" Then
                    e.ProposedValue = e.Row("ie_selezionasftp")
                    Return False
                End If
            End If

            ' This check runs after the first one, so a change confirmed there can still be
            ' refused here.
            If NTSCInt(e.ProposedValue) = 2 Then
                clsevent = New NTSEventArgs("MSG_YESNO", "Si vuole settare la fattura già inviata tramite sftp?")
                Me.ThrowRemoteEvent(clsevent)
                If clsevent.RetValue = "NO" Then
                    e.ProposedValue = e.Row("ie_selezionasftp")
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

#End Region

End Class
