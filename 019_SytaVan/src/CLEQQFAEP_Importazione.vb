' Imports passive electronic invoices that arrive from the SdI by PEC mail, handles the other
' SdI/PEC notifications and can send outcome notifications, all for the current company.
' Esecuzione runs the steps in order: it reads the mailbox into a temporary folder, splits the
' notifications, imports the invoices, processes the remaining notifications and sends the outcome
' notifications. ImportaFatturePassive takes each invoice file in turn through these checks:
' duplicate, file present, P7M or XML parsing into the 1.2.1 or simplified 1.0.1 model, document
' date, and recipient VAT/tax code. It then imports the file and either rolls it back on failure
' or archives it and deletes it on success. Most per-file problems only add text to strWarning and
' move on to the next file, while setup failures and exceptions return False. The methods share
' class fields such as bInElaborazione, l_idDatiGenerali and the company's VAT and tax code
' values.
Imports System.Collections.Generic
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLDQQFAEP
Imports SytaVan.CLEQQFAEP
Imports SytaVan.CLDBTFAEP
Imports DataLayer
Imports SytaVan.CLE__CAMBIOESERCIZI
Imports SytaVan.CLDHHNTSP
Imports Formulas.clsFormule
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports ZalvoLia
Imports FattElettr_Semplificata_1_0_1
Imports System.Xml
Imports FttElettr_FPA_1_2

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

#Region "Campi"

#End Region

    ''' <summary>
    ''' Cerca le fatture elettroniche passive sullo SdI. Recupera le email ricevute da SdI e le notifiche dalla PEC.
    ''' </summary>
    ''' <param name="bBatch">Indica se il processo è in esecuzione in modalità Batch</param>
    ''' <param name="bImportaFatturePassive">Importa le fatture passive</param>
    ''' <param name="bLeggiNotificheSdiPec">Analizza le notifiche SDI</param>
    Public Overridable Function Esecuzione(bBatch As Boolean, bImportaFatturePassive As Boolean, bLeggiNotificheSdiPec As Boolean,
                                           bInvioNotificheEsito As Boolean, daData As Date, aData As Date,
                                           ByRef strWarning As String, ByRef msgErrore As String) As Boolean

        ' Filled by the mailbox read and deleted with its contents in the Finally block. If it
        ' stays empty, the Delete call throws and the empty Catch absorbs that exception.
        Dim strDirTemp As String = ""
        Dim strPathFileNotificheSdiLog As String = ""
        ' Stays Nothing if the mailbox step is skipped or returns nothing. The split loop below
        ' tests it before use.
        Dim datiNotifiche As ZalvoLia.DatiNotifiche = Nothing
        Dim strLog As String = ""
        Dim strAppoggio As String = ""

        ' Holds every SdI notification that is not invoice metadata, which is later handed to
        ' TrattaNotificheSdiPec.
        Dim notificheFattPassive As New List(Of ZalvoLia.DatiNotificheSdi)

        ' Holds the METADATI_FATTURA notifications, which carry the invoice files. Only this list
        ' is passed to the import.
        Dim notificheInvoiceNext As New List(Of ZalvoLia.DatiNotificheSdi)

        Dim nNumeroFatturePassiveImportate As Integer = 0

        Try
            ' Marks the class as busy for the whole run. The Finally block clears it again, on
            ' early returns and exceptions too.
            bInElaborazione = True

            ' The mailbox is read once and serves both the import and the notification step, so it
            ' is read if either of them is requested.
            If bImportaFatturePassive Or bLeggiNotificheSdiPec Then

                Dim bLetturaOk As Boolean = LetturaNotificheDaSdiTramitePec(daData, aData, strDirTemp, strPathFileNotificheSdiLog,
                            datiNotifiche, strAppoggio, msgErrore)

                ' Mails that could not be handled are reported even when the read as a whole
                ' fails, because the warning is set before the result is checked.
                If strAppoggio.Trim <> "" Then
                    strWarning = "MAIL NON CORRETTAMENTE TRATTATE: " & vbCrLf & strAppoggio
                End If
                If Not bLetturaOk Then
                    Return False
                End If

                If Not datiNotifiche Is Nothing Then
                    If Not datiNotifiche.notificheSdi Is Nothing Then
                        ' Splits the notifications by type: invoice metadata goes to the import
                        ' list and every other type goes to the notification list.
                        For Each notifica As ZalvoLia.DatiNotificheSdi In datiNotifiche.notificheSdi
                            If notifica.tipo = ZalvoLia.DatiNotificheSdi.TipoNotifica.METADATI_FATTURA Then
                                notificheInvoiceNext.Add(notifica)
                            Else
                                notificheFattPassive.Add(notifica)
                            End If
                        Next
                    End If
                End If
            End If

            If bImportaFatturePassive Then
                ' Resets the shared list of ids before the import. The import overload resets it
                ' again itself.
                l_idDatiGenerali = New List(Of Integer)
                ' The provider value "PEC" makes the import use the duplicate check keyed by file
                ' name and SdI id.
                Dim bImportOk As Boolean = ImportaFatturePassive(bBatch, notificheInvoiceNext, "PEC", strLog,
                                        nNumeroFatturePassiveImportate, msgErrore)

                ' The count is appended before the result is checked, so a failed import still
                ' reports how many documents went in before the failure.
                strWarning &= vbCrLf & vbCrLf & "IMPORTATI " & nNumeroFatturePassiveImportate & " DOCUMENTI"
                If strLog.Trim <> "" Then
                    strWarning &= vbCrLf & vbCrLf & "===========================" & vbCrLf & "IMPORT FATTURE PASSIVE: " & vbCrLf & strLog
                End If

                If Not bImportOk Then
                    Return False
                End If

            End If


            If bLeggiNotificheSdiPec Then
                ' Uses the PEC notifications from the same read together with the non-metadata SdI
                ' notifications split off above.
                Dim bNotificheOk As Boolean = TrattaNotificheSdiPec(datiNotifiche.notifichePec, notificheFattPassive, strLog, msgErrore)

                If strLog.Trim <> "" Then
                    strWarning &= vbCrLf & vbCrLf & "===========================" & vbCrLf & "NOTIFICHE PEC/SDI PASSIVE CON WARNING: " & vbCrLf & strLog
                End If

                If Not bNotificheOk Then
                    Return False
                End If

            End If

            ' Outcome notifications are sent only for a company flagged as PA, whatever the caller
            ' asked for.
            If bDittaCorrentePA = False Then
                bInvioNotificheEsito = False
            End If

            ' invio delle notifiche
            If bInvioNotificheEsito Then

                ' Runs after import and notification handling, so the warnings from those steps
                ' are already in strWarning when this one adds its own.
                Dim bInvioOk As Boolean = InviaNotificheEsito(strLog, msgErrore)

                If strLog.Trim <> "" Then
                    strWarning &= vbCrLf & vbCrLf & "===========================" & vbCrLf & "INVIO NOTIFICHE ESITO COMMITTENTE CON WARNING: " & vbCrLf & strLog
                End If

                If Not bInvioOk Then
                    Return False
                End If

            End If

            ' True means every requested step succeeded. Per-file problems are reported only
            ' through strWarning.
            Return True

        Catch ex As Exception
            ' The exception text goes back to the caller. Control then leaves the Try without a
            ' Return, so the function yields the Boolean default, False.
            msgErrore = ex.ToString
        Finally
            bInElaborazione = False

            Try
                ' Removes the downloaded mail and attachments recursively. A failure here is
                ' ignored so that it cannot hide the result of the run.
                Directory.Delete(strDirTemp, True)
            Catch ex As Exception

            End Try
        End Try
    End Function


    ''' <summary>
    ''' Importa le fatture elettroniche passive a partire dalle notifiche sdi ricevute tramite pec
    ''' </summary>
    Public Overridable Function ImportaFatturePassive(bBatch As Boolean, notificheFatture As List(Of ZalvoLia.DatiNotificheSdi),
                                                      idProvider As String,
                                                      ByRef strWarning As String, ByRef msgErrore As String) As Boolean
        ' Date.MinValue equals Nothing for a Date, which turns off the document-date check and
        ' makes the mail arrival date the reception date. Nothing passed for the ByRef Integer
        ' gives a throwaway 0, so the imported count is discarded.
        Return ImportaFatturePassive(bBatch, notificheFatture, idProvider, Date.MinValue, strWarning, Nothing, msgErrore)
    End Function


    Public Overridable Function ImportaFatturePassive(bBatch As Boolean, notificheFatture As List(Of ZalvoLia.DatiNotificheSdi),
                                                      idProvider As String,
                                                      ByRef strWarning As String, ByRef numeroFattImportate As Integer,
                                                      ByRef msgErrore As String) As Boolean
        ' Same defaults as the overload above, but the caller receives the number of imported
        ' documents.
        Return ImportaFatturePassive(bBatch, notificheFatture, idProvider, Date.MinValue, strWarning, numeroFattImportate, msgErrore)
    End Function

    Public Overridable Function ImportaFatturePassive(bBatch As Boolean, notificheFatture As List(Of ZalvoLia.DatiNotificheSdi),
                                                      idProvider As String, ByRef dataRicezione As Date,
                                                      ByRef strWarning As String, ByRef numeroFattImportate As Integer,
                                                      ByRef msgErrore As String) As Boolean
        ' Number of invoice bodies in the current file. More than one body marks the file as a
        ' batch (lotto).
        Dim cntFattureDaImportare As Integer

        Dim intestazioneLog As String = ""
        Dim intestazioneLogNonImportate As String = ""

        Dim msgWarningTMP As String = ""

        Dim objFattElettr As Object = Nothing
        Dim objFattElettrSDI As FattElettr_1_2_1.FatturaElettronicaType = Nothing
        Dim objFattElettrSDISemplificata As FattElettr_Semplificata_1_0_1.FatturaElettronicaType = Nothing
        ' Receives an output of the P7M conversion.
        Dim FerFattura() As Byte = Nothing
        ' Raw bytes of the received file, either the signed P7M or the UTF-8 XML. They are passed
        ' to AnalizzaFatture with the parsed invoice.
        Dim sStreamXML() As Byte = Nothing

        Dim b_FatturaGiaImportata As Boolean = False

        Dim estensioneF As String = ""
        Dim fileIn As String = ""
        Dim messageId As String = ""
        Dim RIF_FILENAME As String = ""

        Dim objFatturaPassiva As ZalvoLia.FatturePassive = Nothing

        Dim bLottoImportato As Boolean = False

        ' Starts at 1.2.1 and is then set for each file by the P7M conversion or by the XML
        ' version probe before it is checked.
        Dim versioneFatturaElettronica As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1
        Dim nFtDocFromImportPassiveFattEl As Integer = 0

        ' The reception date recorded for the import: either the caller's date with no time part,
        ' or the mail arrival date.
        Dim dataRicezioneFAU As Date = Nothing

        Try
            strWarning = ""
            nFtDocFromImportPassiveFattEl = 0
            l_idDatiGenerali = New List(Of Integer)
            ' If the company's VAT number or tax code fails this check, the whole import stops
            ' before any file is touched.
            If Not CheckPartitaIvaCodiceFiscale(False, msgErrore) Then
                Return False
            End If

            For Each datonotifica As ZalvoLia.DatiNotificheSdi In notificheFatture
                ' Notifications without an attached invoice are skipped without a log entry.
                objFatturaPassiva = datonotifica.fatturaPassiva
                If objFatturaPassiva IsNot Nothing Then


                    ' per ogni fattura dentro fatturaPA:
                    intestazioneLog = "--------------------------------------------------------------------------------" & vbCrLf
                    ' Header put in front of every failure message for this file, so that each
                    ' message in the combined warning names the file.
                    intestazioneLogNonImportate = vbCrLf & "Fattura [" & objFatturaPassiva.nomeFileNoExt & "] non importata: " & vbCrLf
                    msgWarningTMP = ""
                    objFattElettr = Nothing
                    sStreamXML = Nothing
                    bLottoImportato = False
                    ' Per-file counter. It is added to the total only when the file imports
                    ' successfully, so a failed file adds nothing.
                    nFtDocFromImportPassiveFattEl = 0
                    RIF_FILENAME = objFatturaPassiva.nomeFileNoExt
                    messageId = datonotifica.idSdi

                    ' PEC imports check for duplicates by file name and SdI message id. Other
                    ' providers check by file name only.
                    If idProvider = "PEC" Then
                        ' If the check itself fails, the file is skipped and the current warning
                        ' text is placed after the header.
                        If Not oCldFaep.VerificaGiaImportata(strDittaCorrente, RIF_FILENAME, messageId, b_FatturaGiaImportata, msgWarningTMP) Then

                            ' errore rilevato in fase di controllo pre importazione
                            strWarning = intestazioneLog & strWarning & vbCrLf & msgWarningTMP
                            Continue For

                        End If
                    Else
                        ' For other providers a failed check is also written to the import log
                        ' before the file is skipped.
                        If Not oCldFaep.VerificaGiaImportataProvider(strDittaCorrente, RIF_FILENAME, b_FatturaGiaImportata, strWarning, msgWarningTMP) Then
                            strWarning = intestazioneLog & strWarning & vbCrLf & msgWarningTMP
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, RIF_FILENAME & " Precedentemente importata.", strWarning)
                            Continue For
                        End If

                    End If

                    ' A file already imported earlier is logged and skipped, so running the import
                    ' again does not create it twice.
                    If b_FatturaGiaImportata Then
                        strWarning &= intestazioneLog & vbCrLf & msgWarningTMP & vbCrLf
                        oCldFaep.ScriviLog(RIF_FILENAME, messageId, RIF_FILENAME & " Precedentemente importata.", strWarning)
                        Continue For
                    End If

                    ' controllo se file esistente (potrebbe non essere raggiunbile se c'è stato un problema con il server di rete)
                    If Not File.Exists(objFatturaPassiva.pathFile) Then
                        strWarning &= intestazioneLog & intestazioneLogNonImportate & "File non trovato/raggiungibile"
                        oCldFaep.ScriviLog(RIF_FILENAME, messageId, " File non trovato/raggiungibile.", strWarning)
                        Continue For
                    End If

                    ' Compares the extension in lower case, so a file ending in ".XML.P7M" gives
                    ' ".P7M", which becomes ".p7m" and takes the signed branch.
                    estensioneF = Path.GetExtension(objFatturaPassiva.pathFile)
                    If estensioneF.ToLower = ".p7m" Then
                        ' == FATTURE INVIATE FIRMATE DIGITALMENTE 
                        sStreamXML = File.ReadAllBytes(objFatturaPassiva.pathFile)

                        ' Extracts the XML from the signed envelope and parses it, and also
                        ' reports the version found. On failure the file is logged and skipped.
                        If Not ocleBusf.FattElettr_GetFattElettrFromP7m(objFatturaPassiva.pathFile, objFattElettr, FerFattura, versioneFatturaElettronica, msgWarningTMP) Then                            ' conversione da P7M a formato standard

                            strWarning = intestazioneLog & intestazioneLogNonImportate & strWarning & vbCrLf & msgWarningTMP
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, "File firmato", msgWarningTMP)
                            Continue For

                        End If

                    ElseIf estensioneF.ToLower = ".xml" Then
                        ' == FATTURE INVIATE NON FIRMATE
                        ' convertire in formato standard
                        If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(objFatturaPassiva.pathFile, versioneFatturaElettronica) Then
                            ' logro il problema e vado avanti col prossimo
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, "GetVersioneXmlFatturaElettr", "Errore")
                            Continue For
                        End If

                        ' Only the 1.2.1 ordinary format and the simplified 1.0.1 format are
                        ' supported. Any other version is rejected here, before the parse.
                        If versioneFatturaElettronica <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 And versioneFatturaElettronica <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                            strWarning &= intestazioneLog & intestazioneLogNonImportate & "La versione del file XML non è valida, è diversa da 1.2 e da  FSM10"
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Versione del file ", "La versione del file XML non è valida, è diversa da 1.2 e da  FSM10")
                            Continue For
                        End If

                        ' stramp memorizzato in formato byte() che contiene la stringa utf-8
                        sStreamXML = ocleBusf.GetUTF8ByteArrayDaFileXml(objFatturaPassiva.pathFile)
                        If Not ocleBusf.FattElettr_GetObjFattElettrStreamXml(versioneFatturaElettronica, sStreamXML, objFattElettr, msgWarningTMP) Then                           ' caricamento da stream Xml in versione standard (1.2) + lista stream-base64

                            ' On a parse failure the file is skipped without an import-log entry.
                            ' Only the warning records it.
                            strWarning = intestazioneLog & intestazioneLogNonImportate & strWarning & vbCrLf & msgWarningTMP
                            Continue For

                        End If
                    Else
                        strWarning &= intestazioneLog & intestazioneLogNonImportate & "Estensione " & estensioneF & " non valida"
                        oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Estensione " & estensioneF & " non valida", "")
                        Continue For
                    End If

                    ' For P7M files this is the only version check, because their version comes
                    ' out of the conversion step.
                    If versioneFatturaElettronica <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 And versioneFatturaElettronica <> Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        strWarning &= intestazioneLog & intestazioneLogNonImportate & "La versione del file XML non è valida, è diversa da 1.2"
                        oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Versioen File", "La versione del file XML non è valida, è diversa da 1.2")
                        Continue For
                    End If

                    ' objFattElettr is untyped, so the model object is assigned to the variable of
                    ' its version. Every later branch tests the version, so the other typed
                    ' variable is never read for this file.
                    If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                        objFattElettrSDI = objFattElettr
                    ElseIf versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        objFattElettrSDISemplificata = objFattElettr
                    End If

                    ' * 
                    ' *  Controllo data di ricezione impostata.
                    ' *  Se le fatture elettroniche importate hanno una data della fattura maggiore
                    ' *  della data di ricezione deve dare un messaggio di warning e non
                    ' *  procedere con l'importazione della fattura
                    ' *
                    If dataRicezione <> Nothing Then
                        Dim bDataDocMaggioreDataRicezione = False
                        If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                            For countFatture As Integer = 0 To objFattElettrSDI.FatturaElettronicaBody.Length - 1
                                ' Only the date parts are compared. For example, a document dated
                                ' one day after the reception date is rejected, while one dated
                                ' the same day passes whatever its time.
                                If objFattElettrSDI.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.Date > dataRicezione.Date Then

                                    strWarning &= intestazioneLog & intestazioneLogNonImportate & vbCrLf &
                                            "Non è possibile procedere con l'importazione in quanto la data del documento (" & objFattElettrSDI.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.ToShortDateString & ") è maggiore della data di ricezione impostata (" & dataRicezione.ToShortDateString & ")"
                                    bDataDocMaggioreDataRicezione = True
                                    oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Data di ricezione", "Non è possibile procedere con l'importazione in quanto la data del documento (" & objFattElettrSDI.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.ToShortDateString & ") è maggiore della data di ricezione impostata (" & dataRicezione.ToShortDateString & ")")

                                End If
                            Next
                        ElseIf versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                            For countFatture As Integer = 0 To objFattElettrSDISemplificata.FatturaElettronicaBody.Length - 1
                                If objFattElettrSDISemplificata.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.Date > dataRicezione.Date Then

                                    strWarning &= intestazioneLog & intestazioneLogNonImportate & vbCrLf &
                                            "Non è possibile procedere con l'importazione in quanto la data del documento (" & objFattElettrSDISemplificata.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.ToShortDateString & ") è maggiore della data di ricezione impostata (" & dataRicezione.ToShortDateString & ")"
                                    oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Data di ricezione", "Non è possibile procedere con l'importazione in quanto la data del documento (" & objFattElettrSDISemplificata.FatturaElettronicaBody(countFatture).DatiGenerali.DatiGeneraliDocumento.Data.ToShortDateString & ") è maggiore della data di ricezione impostata (" & dataRicezione.ToShortDateString & ")")
                                    bDataDocMaggioreDataRicezione = True
                                End If
                            Next
                        End If

                        ' A single late body rejects the whole file, batch files included.
                        If bDataDocMaggioreDataRicezione Then
                            Continue For
                        End If
                    End If

                    ' Releases the untyped reference. The typed variable for the version still
                    ' holds the parsed invoice.
                    objFattElettr = Nothing

                    Dim pivaCC As String = ""
                    Dim cfCC As String = ""
                    Dim bDittaUguale As Boolean = False

                    Dim intestazioneLogImpostazioni As String = ""

                    fileIn = Path.GetFileName(objFatturaPassiva.pathFile)
                    intestazioneLogImpostazioni = ""

                    If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                        ' Recupero le date iniziali e le imposto nel file xml passivo
                        If Not AnalizzaDateXmlFornitore(objFattElettrSDI, msgWarningTMP) Then
                            strWarning &= intestazioneLog & intestazioneLogNonImportate & vbCrLf & msgWarningTMP
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, "AnalizzaDateXmlFornitore ", msgWarningTMP)
                            Continue For
                        End If
                        cntFattureDaImportare = objFattElettrSDI.FatturaElettronicaBody.Length
                        ' For example, a file with three bodies gives a count of 3, so it is a
                        ' batch, and a failed import is then undone by SdI id instead of by file
                        ' name.
                        bLottoImportato = (cntFattureDaImportare > 1)

                        ' Sets bDittaUguale and reports the VAT number and tax code found in the
                        ' invoice, which the mismatch message below uses.
                        Call controlloPiva_CF_ditta(objFattElettrSDI, pivaCC, cfCC, bDittaUguale)

                        intestazioneLogImpostazioni = CreateIntestazioneLog(objFatturaPassiva.nomeFileNoExt, objFattElettrSDI)
                    End If

                    If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        ' Recupero le date iniziali e le imposto nel file xml passivo
                        If Not AnalizzaDateXmlFornitoreFSM10(objFattElettrSDISemplificata, msgWarningTMP) Then
                            strWarning &= intestazioneLog & intestazioneLogNonImportate & vbCrLf & msgWarningTMP
                            oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Controllo Versione Fattura Elettronica", msgWarningTMP)
                            Continue For
                        End If
                        cntFattureDaImportare = objFattElettrSDISemplificata.FatturaElettronicaBody.Length
                        bLottoImportato = (cntFattureDaImportare > 1)

                        Call controlloPiva_CF_dittaFSM10(objFattElettrSDISemplificata, pivaCC, cfCC, bDittaUguale)

                        intestazioneLogImpostazioni = CreateIntestazioneLogFSM10(objFatturaPassiva.nomeFileNoExt, objFattElettrSDISemplificata)
                    End If

                    ' An invoice whose recipient is neither the current company's VAT number nor
                    ' its tax code is not imported.
                    If Not bDittaUguale Then
                        strWarning &= intestazioneLog & intestazioneLogNonImportate & intestazioneLogImpostazioni &
                            "La partita iva e\o il codice fiscale del destinatario (PIva: " & pivaCC & " - C.F.: " & cfCC & ")" &
                            " è diversa quella della ditta corrente" &
                            " (PIva:" & strCessionarioCommittentePIVA & " - C.F.: " & strCessionarioCommittenteCF & ")." & vbCrLf &
                            msgWarningTMP
                        oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Controllo partita iva\ cod fiscale   ", "La partita iva e\o il codice fiscale del destinatario (PIva: " & pivaCC & " - C.F.: " & cfCC & ")" &
                            " è diversa quella della ditta corrente" &
                            " (PIva:" & strCessionarioCommittentePIVA & " - C.F.: " & strCessionarioCommittenteCF & ")." & vbCrLf &
                                    msgWarningTMP)

                        Continue For

                    End If

                    ' controlli sull'esistenza della ft elettr
                    Dim completamenteImportata As Integer = 0
                    Dim tipoDt As Boolean = False

                    ' With no date from the caller, the date the mail arrived is recorded as the
                    ' reception date.
                    If dataRicezione = Nothing Then
                        dataRicezioneFAU = datonotifica.dataArrivoMail
                    Else
                        dataRicezioneFAU = dataRicezione.Date
                    End If

                    Dim log As String = ""
                    If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                        ' Does the actual import of every body in the file. It returns False on
                        ' any error and fills log, msgWarningTMP, the per-file document count and
                        ' completamenteImportata, which the rollback below needs.
                        tipoDt = AnalizzaFatture(objFattElettrSDI, RIF_FILENAME, bLottoImportato, sStreamXML, objFatturaPassiva.pathFile, datonotifica, serieDocDefault, nFtDocFromImportPassiveFattEl, msgWarningTMP, datonotifica.idSdi, datonotifica.fatturaPassiva.formato, dataRicezioneFAU, datonotifica.fatturaPassiva.note, idProvider, "", log, completamenteImportata)
                    End If

                    If versioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                        tipoDt = AnalizzaFattureFSM10(objFattElettrSDISemplificata, RIF_FILENAME, bLottoImportato, sStreamXML, objFatturaPassiva.pathFile, datonotifica, serieDocDefault, nFtDocFromImportPassiveFattEl, msgWarningTMP, datonotifica.idSdi, datonotifica.fatturaPassiva.formato, dataRicezioneFAU, datonotifica.fatturaPassiva.note, idProvider, "", completamenteImportata)
                    End If

                    ' = False se errore di import

                    If Not tipoDt Then
                        ' The failure text for this file goes before the warnings built up so far,
                        ' and the import log is written first so that its result can be checked
                        ' after cleanup.
                        strWarning = intestazioneLog & intestazioneLogNonImportate & strWarning & vbCrLf & Environment.NewLine & log & msgWarningTMP
                        ' If the error log cannot be written, the run stops after the
                        ' rollback below. Files imported earlier in this run stay imported.
                        Dim bLogScritto As Boolean = oCldFaep.ScriviLog(RIF_FILENAME, messageId, "Errore AnalizzaFatture", strWarning)

                        ' ho trovato errori su importazione fattura passiva: 
                        ' cancello la scheda fattura appena caricata
                        If bLottoImportato Then

                            ' se la fattura caricata da fattura eletr è un lotto devo annullare il lotto con lo stesso idSdi
                            If Not oCldFaep.AnnullaImportLotto(strDittaCorrente, datonotifica.idSdi, msgWarningTMP) Then
                                strWarning &= vbCrLf & vbCrLf & "Problemi in annullamento lotto:" & vbCrLf & msgWarningTMP
                            End If

                        Else

                            If Not oCldFaep.CancellazioneFattura(RIF_FILENAME, messageId, msgWarningTMP) Then

                                strWarning &= vbCrLf & vbCrLf & "Problemi in cancellazione fattura:" & vbCrLf & msgWarningTMP

                            End If

                        End If


                        ' CANCELLAMENTO DATI FE IN BUSINESS
                        If Not oCldFaep.CancellazioneFatturaInBusiness(completamenteImportata, msgWarningTMP) Then

                            strWarning &= vbCrLf & vbCrLf & "Problemi in cancellazione dati FE in Business:" & vbCrLf & msgWarningTMP

                        End If

                        ' Removes the file's document index entry. The message is then cleared so
                        ' it is not repeated in a later warning.
                        If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, RIF_FILENAME, messageId, True, msgWarningTMP) Then

                            strWarning &= vbCrLf & "Errore su eliminazione indicizzazione Businessfile Documento : " & RIF_FILENAME & vbCrLf
                            msgWarningTMP = ""

                        End If

                        ' Only now does a failed log write end the run, after the rollback steps
                        ' above have run for this file.
                        If Not bLogScritto Then
                            Return False
                        End If

                        Continue For
                    Else
                        strWarning &= intestazioneLog & vbCrLf & "Fattura [" & objFatturaPassiva.nomeFileNoExt & "] importata correttamente" & vbCrLf

                        If log <> "" Then
                            strWarning &= Environment.NewLine & log
                        End If

                        ' conteggio delle fatture passive importate tramile import fatture passive e fatturazione elettronica
                        numeroFattImportate += nFtDocFromImportPassiveFattEl

                        ' archivio la notifica come avvenuta correttamente
                        If Not ocleBusf.ArchiviaNotificheFEPAssive(strDittaCorrente, datonotifica, msgWarningTMP) Then

                            strWarning &= vbCrLf & "-------------------------------------" & vbCrLf & "--> Errore in fase di scrittura  email notifica SDI con nome file fattura: " & datonotifica.nomeFileFattura &
                                                             ", message-id committente: " & datonotifica.messageIdCommittente & " e id notifica: " & datonotifica.uniqueMessageId_EmailNotifica &
                                                             vbCrLf & msgWarningTMP

                        End If

                        ' cancella il file inviato
                        oCldFaep.CancellazioneFile(datonotifica.pathFileXml)
                        oCldFaep.CancellazioneFile(datonotifica.pathFileEml)
                    End If


                End If
            Next

            ' True even if single files were skipped or rolled back. Their reasons are in
            ' strWarning.
            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try


        ' Reached only after an exception, with msgErrore set to its text.
        Return False

    End Function

#Region "Controllo partita Iva e Codice Fiscale"
    ''' <summary>
    ''' Decides whether the invoice recipient is the current company. It first compares the trimmed
    ''' recipient VAT code with strCessionarioCommittentePIVA and then, only if that did not match,
    ''' the trimmed tax code with strCessionarioCommittenteCF. The comparison is exact and
    ''' case-sensitive. For example, an IdCodice of " 12345678901 " trims to "12345678901" and
    ''' matches a company value of "12345678901", so the tax code is never read and cfCC keeps
    ''' whatever the caller passed in. A company field that is Nothing skips its comparison.
    ''' </summary>
    Private Sub controlloPiva_CF_ditta(objFattElettrSDI12 As FattElettr_1_2_1.FatturaElettronicaType, ByRef pivaCC As String, ByRef cfCC As String, ByRef bDittaUguale As Boolean)

        ' Starts as not matching, so the result is True only when one of the two comparisons below
        ' succeeds.
        bDittaUguale = False

        If bDittaUguale = False And strCessionarioCommittentePIVA IsNot Nothing Then
            ' The recipient's VAT block is optional in the XML, so its code is used only when both
            ' the block and the code are present.
            If objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing AndAlso
                    objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice IsNot Nothing Then
                pivaCC = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim
                If strCessionarioCommittentePIVA = pivaCC Then
                    bDittaUguale = True
                End If
            End If
        End If

        ' The tax code is the fallback for a recipient matched by tax code alone, for example one
        ' without a VAT number.
        If bDittaUguale = False And strCessionarioCommittenteCF IsNot Nothing Then
            If objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale IsNot Nothing Then
                cfCC = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim
                If strCessionarioCommittenteCF = cfCC Then
                    bDittaUguale = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same matching rule as controlloPiva_CF_ditta, with the same order and exact trimmed
    ''' comparison, but on the simplified 1.0.1 model. There the recipient's VAT and tax code sit
    ''' under IdentificativiFiscali instead of DatiAnagrafici.
    ''' </summary>
    Private Sub controlloPiva_CF_dittaFSM10(objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByRef pivaCC As String, ByRef cfCC As String, ByRef bDittaUguale As Boolean)

        bDittaUguale = False

        If bDittaUguale = False And strCessionarioCommittentePIVA IsNot Nothing Then
            ' The VAT block is optional here too, so both the block and its code must be present
            ' before anything is compared.
            If objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA IsNot Nothing AndAlso
                    objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice IsNot Nothing Then
                pivaCC = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice.Trim
                If strCessionarioCommittentePIVA = pivaCC Then
                    bDittaUguale = True
                End If
            End If
        End If

        ' As in the 1.2.1 version, the tax code is read only when the VAT comparison did not
        ' already set a match.
        If bDittaUguale = False And strCessionarioCommittenteCF IsNot Nothing Then
            If objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale IsNot Nothing Then
                cfCC = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale.Trim
                If strCessionarioCommittenteCF = cfCC Then
                    bDittaUguale = True
                End If
            End If
        End If

    End Sub
#End Region


End Class
