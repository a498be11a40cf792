' Imports passive electronic invoices delivered by Archiva from a list of local files, each an
' .xml or .xml.p7m with a sibling .txt file holding JSON metadata. EsecuzioneManualeArchiva reads
' that metadata, copies the invoice under a per-run temporary folder with a name from
' UnmaskedNomeFileLast, and passes it as a one-entry notification list to ImportaFatturePassive
' with the ARCHIVA provider code. In batch mode an imported file is copied to the processed folder
' and moved to the backup folder, after which DeleteArchiva removes the remote document; a file
' that imports nothing is moved to the rejected folder. Warnings build up in strWarning across
' files. bInElaborazione stays set while the run lasts, and Finally clears it and deletes the
' temporary folder.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json

Imports ZalvoLia

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    Enum StatoDocumento As Integer
        RICEVUTO = 0
        ACCETTATO = 1
        RIFIUTATO = 2
        DECORRENZATERMINI = 3
    End Enum

    Structure MetodoDocEasy
        Public Const ELENCO As String = "ELENCO"
        Public Const SINGOLO_ID As String = "SINGOLO_ID"
    End Structure

    Structure ImportType
        Public Const STANDARD As String = "STANDARD"
        Public Const START_ID As String = "START_ID"
        Public Const SINGOLO_ID As String = "SINGOLO_ID"
    End Structure

    ''' <summary>
    ''' Three-letter provider codes passed as plain strings; the Archiva import below always sends
    ''' ARCHIVA ("ARC") to ImportaFatturePassive.
    ''' </summary>
    Structure FornitoreServizio
        Public Const DOCEASY As String = "DOC"
        Public Const SDI As String = "PEC"
        Public Const MANUALE As String = "MAN"
        Public Const ARCHIVA As String = "ARC"
    End Structure

    ''' <summary>
    ''' Returns True only when the loop finishes. It returns False on a copied file with no ".xml"
    ''' in its name, when ImportaFatturePassive reports failure, or on any exception, with msgErrore
    ''' set in the first and last cases. Per-file problems such as missing metadata or a failed
    ''' rename only add warnings and move on to the next file.
    ''' </summary>
    Public Overridable Function EsecuzioneManualeArchiva(files() As String, ByRef strWarning As String, bMassiva As Boolean, bShedulata As Boolean, sDate As String, urlWs As String,
                                                         folderBackup As String, folderElaborati As String, folderScartati As String, folderDownload As String, ByRef msgErrore As String) As Boolean
        Dim dirTemp As String = ""
        Dim folderDaElaborare As String = ""
        Dim dirRaggruppamento As String
        Dim repDir As String
        Dim fileDestinazione As String
        Dim strWarningImport As String = ""
        Dim elencoNotifiche As New List(Of ZalvoLia.DatiNotificheSdi)
        Dim bIsEsacontrolDefinitoInAmbiente As Boolean = False
        Dim coutTmp As Integer = 0
        Dim descErr As String = ""
        Dim coutImportatiTotale As Integer = 0

        Try
            Me.bInElaborazione = True
            l_idDatiGenerali = New List(Of Integer)
            ' sDate identifies the run in the batch log and in the DeleteArchiva call, so every
            ' file in one run shares it.
            If sDate = "" Then
                sDate = Date.Now.ToString("dd_MM_yy_HH_mm_ss")
            End If

            dirRaggruppamento = "FE_Passive_Manuale_" & sDate
            dirTemp = Path.Combine(Me.oApp.AscDir, dirRaggruppamento)

            'Se non presenti creo le directory di back up e di elaborati e di scartati
            Dim folderBackupDaElaborare As String = folderBackup
            Dim folderElaboratiDaElaborare As String = folderElaborati
            Dim folderScartatiDaElaborare As String = folderScartati

            ' A blank path turns that destination off, so the folder is created only when one is
            ' configured.
            If folderBackupDaElaborare.Trim() <> "" AndAlso Not Directory.Exists(folderBackupDaElaborare) Then
                Directory.CreateDirectory(folderBackupDaElaborare)
            End If

            If folderElaboratiDaElaborare.Trim() <> "" AndAlso Not Directory.Exists(folderElaboratiDaElaborare) Then
                Directory.CreateDirectory(folderElaboratiDaElaborare)
            End If

            If folderScartatiDaElaborare.Trim() <> "" AndAlso Not Directory.Exists(folderScartatiDaElaborare) Then
                Directory.CreateDirectory(folderScartatiDaElaborare)
            End If

            ' The temporary folder is named from the current time with the dd_MM_yy_HH_mm_ss
            ' pattern under AscDir, whatever sDate holds.
            dirRaggruppamento = "FE_Passive_Manuale_" & Date.Now.ToString("dd_MM_yy_HH_mm_ss")
            dirTemp = Path.Combine(Me.oApp.AscDir, dirRaggruppamento)

            If Not Directory.Exists(dirTemp) Then
                Directory.CreateDirectory(dirTemp)
            End If

            repDir = Path.Combine(dirTemp, "DocumentiImportati")
            If Not Directory.Exists(repDir) Then
                Directory.CreateDirectory(repDir)
            End If

            ' Adds a blank line between any earlier text and this section's header.
            If Not String.IsNullOrEmpty(strWarning) Then
                strWarning &= vbCrLf & vbCrLf
            End If

            strWarning &= "=================================" & vbCrLf & " IMPORT MANUALE FATTURE PASSIVE: " & vbCrLf & "================================="

            Dim dataRicezione As DateTime
            Dim sdiID As String

            ' Paths that do not exist are skipped with no warning and do not advance coutTmp, so
            ' the progress text can stop short of files.Length.
            For Each singoloFile As String In files
                If File.Exists(singoloFile) Then
                    coutTmp += 1

                    Dim objEvent As New NTSEventArgs("AGGLBLS", "Importazione in corso : " & coutTmp.ToString() & " di " & files.Length.ToString())
                    MyBase.ThrowRemoteEvent(objEvent)

                    folderDaElaborare = Path.GetDirectoryName(singoloFile)

                    'X.xml.p7m / X.xml
                    Dim xmlFile As String = singoloFile

                    'X.txt --> Datiinput
                    Dim txtFile As String = Text.RegularExpressions.Regex.Replace(singoloFile, "\.xml\.p7m|\.xml", ".txt", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    ' The alternation tries ".xml.p7m" first, so a signed file loses both
                    ' suffixes. For example, IT01_ABC.xml.p7m gives IT01_ABC.txt as the metadata
                    ' path and IT01_ABC as the remote id base.
                    Dim operationFile As String = Text.RegularExpressions.Regex.Replace(singoloFile, "\.xml\.p7m|\.xml", "", Text.RegularExpressions.RegexOptions.IgnoreCase)

                    ' Without its metadata an invoice is left in place, and only a warning is
                    ' recorded.
                    If Not File.Exists(txtFile) Then
                        strWarning &= vbCrLf & String.Format("Il file metadato di Archiva {0} non è stato trovato", txtFile)
                        Continue For
                    End If

                    Dim datiInput As ArchivaMetadata
                    Using sReader As StreamReader = File.OpenText(txtFile)
                        ' JSON keys are matched to the ArchivaMetadata property names.
                        datiInput = JsonConvert.DeserializeObject(Of ArchivaMetadata)(sReader.ReadToEnd())
                    End Using

                    sdiID = datiInput.SDI_ID
                    ' Convert.ToDateTime parses with the current culture. Malformed JSON or an
                    ' unparsable date throws, and the outer Catch ends the whole run.
                    dataRicezione = Convert.ToDateTime(datiInput.DATA_RICEZIONE)

                    'Copio il file nella directory temporanea
                    Dim unmaskedFileName As String = Nothing
                    If Not Me.UnmaskedNomeFileLast(singoloFile, unmaskedFileName, msgErrore) Then
                        strWarning &= vbCrLf & msgErrore
                        Continue For
                    End If

                    ' A millisecond-stamped subfolder for each file keeps copies that unmask to
                    ' the same name apart within one run.
                    Dim dir As String = repDir & "\" & Date.Now.ToString("dd_MM_yy_HH_mm_ss_fff")

                    If Not Directory.Exists(dir) Then
                        Directory.CreateDirectory(dir)
                    End If

                    fileDestinazione = dir & "\" & Path.GetFileName(unmaskedFileName)
                    File.Copy(singoloFile, fileDestinazione)

                    ' Despite its name this still holds the extension. The substring up to the
                    ' first ".xml" gives the bare name, for example "FATT_.xml.p7m" becomes
                    ' "FATT_".
                    Dim nomeFileNoExt = Path.GetFileName(fileDestinazione)
                    Dim posEstensione = nomeFileNoExt.ToLower.IndexOf(".xml")

                    If posEstensione = -1 Then
                        msgErrore = "Il file selezionato deve essere una Fattura Elettronica Passiva valida. Verificare estesione del file"
                        ' Returning here stops the batch. Later files are not processed, and
                        ' Finally still deletes the temporary folder, and the source folder in
                        ' batch mode with a backup folder.
                        Return False
                    End If

                    Dim fatturaPassiva As New ZalvoLia.FatturePassive() With {
                        .pathFile = fileDestinazione,
                        .nomeFileNoExt = nomeFileNoExt.Substring(0, posEstensione),
                        .formato = ""
                    }

                    Dim oNotificheSDI As New ZalvoLia.DatiNotificheSdi() With {
                        .idSdi = sdiID,
                        .fatturaPassiva = fatturaPassiva
                    }

                    ' The list is reused, so clearing it makes each import call see exactly one
                    ' notification.
                    elencoNotifiche.Clear()
                    elencoNotifiche.Add(oNotificheSDI)

                    Dim coutImporatti As Integer = 0
                    Dim result As Boolean = Me.ImportaFatturePassive(bIsEsacontrolDefinitoInAmbiente, elencoNotifiche, CLEQQFAEP.FornitoreServizio.ARCHIVA, dataRicezione, strWarningImport, coutImporatti, msgErrore)

                    coutImportatiTotale += coutImporatti
                    ' Only batch mode relocates source files. In manual mode they stay where they
                    ' were picked.
                    If bMassiva Then
                        If coutImporatti > 0 Then
                            oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, Me.oApp.Db.Nome, "", "FILE ARCHIVIATO CORRETTAMENTE", "FILE:" & singoloFile, msgErrore)

                            ' Copying to the processed folder must come before the moves below,
                            ' because moving to backup removes the source files.
                            If folderElaboratiDaElaborare.Trim <> "" Then
                                If Not Directory.Exists(folderElaboratiDaElaborare) Then
                                    Directory.CreateDirectory(folderElaboratiDaElaborare)
                                End If
                                fileDestinazione = folderElaboratiDaElaborare & "\" & Path.GetFileName(xmlFile)
                                ' File.Copy and File.Move without overwrite throw when the target
                                ' exists, so any older file of the same name is deleted first.
                                If File.Exists(fileDestinazione) Then
                                    File.Delete(fileDestinazione)
                                End If
                                File.Copy(xmlFile, fileDestinazione)
                                fileDestinazione = folderElaboratiDaElaborare & "\" & Path.GetFileName(txtFile)
                                If File.Exists(fileDestinazione) Then
                                    File.Delete(fileDestinazione)
                                End If
                                File.Copy(txtFile, fileDestinazione)
                            End If

                            If folderBackupDaElaborare.Trim <> "" Then
                                If Not Directory.Exists(folderBackupDaElaborare) Then
                                    Directory.CreateDirectory(folderBackupDaElaborare)
                                End If
                                fileDestinazione = folderBackupDaElaborare & "\" & Path.GetFileName(xmlFile)
                                If File.Exists(fileDestinazione) Then
                                    File.Delete(fileDestinazione)
                                End If
                                File.Move(xmlFile, fileDestinazione)
                                fileDestinazione = folderBackupDaElaborare & "\" & Path.GetFileName(txtFile)
                                If File.Exists(fileDestinazione) Then
                                    File.Delete(fileDestinazione)
                                End If
                                File.Move(txtFile, fileDestinazione)
                            End If

                            'Effettuo la chiamata backed core per eliminare massivamente il document Archiva associato
                            operationFile = Path.GetFileName(operationFile)
                            If Not String.IsNullOrEmpty(operationFile) Then
                                If Not DeleteArchiva(urlWs, sDate, operationFile, msgErrore) Then
                                    strWarning &= vbCrLf & msgErrore
                                End If
                            End If
                        Else
                            ' Only the invoice file goes to the rejected folder. Its .txt metadata
                            ' stays in the source folder.
                            oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, Me.oApp.Db.Nome, "", "FILE NON ARCHIVIATO", "FILE:" & singoloFile, msgErrore)
                            If folderScartatiDaElaborare.Trim <> "" Then
                                If Not Directory.Exists(folderScartatiDaElaborare) Then
                                    Directory.CreateDirectory(folderScartatiDaElaborare)
                                End If
                                fileDestinazione = folderScartatiDaElaborare & "\" & Path.GetFileName(singoloFile)
                                If File.Exists(fileDestinazione) Then
                                    File.Delete(fileDestinazione)
                                End If
                                File.Move(singoloFile, fileDestinazione)
                            End If
                        End If
                    End If

                    ' scrivo un log degli scarti di fatturazione
                    If strWarningImport.Trim() <> "" Then
                        ' Import warnings are logged on every file that produced any and are also
                        ' added to the returned text.
                        oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, Me.oApp.Db.Nome, "", "WARNING", "FILE:" & singoloFile & " " & strWarningImport, msgErrore)
                        strWarning &= vbCrLf & strWarningImport
                    End If

                    ' A failed import stops the run after this file has been logged and, in batch
                    ' mode, moved.
                    If Not result Then
                        Return False
                    End If
                End If
            Next

            ' The total counts only what ImportaFatturePassive reported for each file.
            strWarning &= vbCrLf & vbCrLf & "IMPORTATI " & CStr(coutImportatiTotale) & " DOCUMENTI"

            If bIsEsacontrolDefinitoInAmbiente AndAlso (Not strWarning.Trim() = "") Then
                If folderScartatiDaElaborare.Trim() <> "" Then
                    descErr = Path.Combine(descErr, strDittaCorrente & "_" & sDate & "ImportFattElettrManuale.txt")
                ElseIf folderElaboratiDaElaborare.Trim() <> "" Then
                    descErr = Path.Combine(descErr, strDittaCorrente & "_ImportFattElettrManuale.txt")
                Else
                    descErr = Path.Combine(Me.oApp.AscDir, strDittaCorrente & "_ImportFattElettrManuale.txt")
                End If
                System.IO.File.WriteAllText(descErr, strWarning)
            End If

            Return True

        Catch ex As Exception
            ' The full exception text goes to msgErrore, and control falls through to the final
            ' Return False.
            msgErrore = "Errore in fase di lettura notifiche tramite importazione manuale" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString()
        Finally
            ' Placed in Finally so the flag clears on every exit, including the early Returns
            ' inside the loop.
            Me.bInElaborazione = False
            ' cancello le directory
            Try
                ' Cleanup errors are swallowed so they never replace the result or msgErrore
                ' already set.
                Directory.Delete(dirTemp, True)
                ' In batch mode with a backup folder, this recursively deletes the folder of the
                ' last file seen, including anything left in it, such as files not moved to the
                ' backup or rejected folders. If no file existed, the path is empty and the
                ' exception is swallowed.
                If bMassiva AndAlso folderBackup.Trim() <> "" Then
                    Directory.Delete(folderDaElaborare, True)
                End If
            Catch ex As Exception

            End Try
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Delegates to Provider_EliminaFile with the run date and file id. An empty id returns False
    ''' and leaves msgErrore unchanged.
    ''' </summary>
    Public Overridable Function DeleteArchiva(urlWs As String, sDateRaggruppamento As String, id As String, ByRef msgErrore As String) As Boolean
        Try
            If String.IsNullOrEmpty(id) Then Return False
            If Not Me.ocleBusf.Provider_EliminaFile(id, sDateRaggruppamento, msgErrore) Then
                Return False
            End If
            Return True
        Catch e As WebException When e.Response IsNot Nothing
            Using sr = New StreamReader(e.Response.GetResponseStream())
                Dim st = TryCast(e.Response, HttpWebResponse)?.StatusCode
                If st.HasValue Then
                    msgErrore = String.Format("Errore generico Code ({0}) in /api/b2b/delete/id", Convert.ToInt32(CInt(st.Value)))
                End If
                msgErrore = msgErrore & vbCrLf & "Messaggio originale: " & sr.ReadToEnd()
            End Using
        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Drops the last six characters before the extension and keeps the folder. For example,
    ''' C:\in\FATT_A1B2C3.xml.p7m becomes C:\in\FATT_.xml.p7m. With no ".xml" at all, the whole
    ''' string is trimmed and ".xml" is appended. A base shorter than six characters throws, which
    ''' returns False with the exception text.
    ''' </summary>
    Public Overridable Function UnmaskedNomeFileLast(ByVal maskedFileName As String, ByRef unmaskedFileName As String, ByRef strMsgErrore As String) As Boolean
        unmaskedFileName = Nothing
        Dim endUnmaked As String = Nothing
        Try
            ' The check finds ".xml.p7m" anywhere after the first character, while the cut below
            ' uses its last occurrence.
            If maskedFileName.ToLower.IndexOf(".xml.p7m") > 0 Then
                endUnmaked = ".xml.p7m"
            Else
                endUnmaked = ".xml"
            End If
            Dim posEstensione As Integer = maskedFileName.ToLower.LastIndexOf(endUnmaked)
            Dim onlyName As String = If(posEstensione >= 0, maskedFileName.Substring(0, posEstensione), maskedFileName)
            unmaskedFileName = onlyName.Remove(onlyName.Length - 6) & endUnmaked
            Return True
        Catch ex As Exception
            strMsgErrore = ex.ToString()
        End Try
        Return False
    End Function

End Class

''' <summary>
''' Shape of the Archiva JSON metadata file. Every field is text, and only SDI_ID and DATA_RICEZIONE
''' are read in this file.
''' </summary>
Friend Class ArchivaMetadata

    Public Property CODICE_DESTINATARIO As String
    Public Property CODICE_FISCALE As String
    Public Property DATA_DOCUMENTO As String
    Public Property DATA_RICEZIONE As String
    Public Property IMPORTO As String
    Public Property NOME_FILE_INPUT As String
    Public Property NUMERO_DOCUMENTO As String
    Public Property PARTITA_IVA As String
    Public Property PEC As String
    Public Property RAGIONE_SOCIALE As String
    Public Property SDI_ID As String
    Public Property SOGGETTO_EMITTENTE As String
    Public Property TIPO_DOCUMENTO As String
    Public Property VALUTA As String

End Class
