' Imports Italian e-invoices ("fatture passive") from selected files, deletes single received
' invoices or whole batches ("lotti") after checks, builds batch attachment file names, and hands
' provider import and archiving to ocleBusf. EsecuzioneManuale copies each file into a timestamped
' work folder under oApp.AscDir and passes it to ImportaFatturePassive one file at a time. In mass
' mode it then moves or deletes the source according to the BNQQFAEP/OPZIONI settings.
' CancellazioneFatturaManualeNonCollegata checks that nothing is linked to a Business posting and
' asks for confirmation through a MSG_YESNO remote event. Only then does it remove index, general
' data and console rows. The provider methods only read settings or parameters and forward them to
' ocleBusf.
Imports System.IO
Imports System.IO.Directory
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports System.Xml
Imports System.Security
Imports System.Data.SqlClient
Imports ZalvoLia
Imports BNHHBUSF

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    ''' <summary>
    ''' Returns True when every existing file was processed, and False on the first file without
    ''' ".xml" in its name, the first failed import, or an exception. bInElaborazione stays True for
    ''' the whole run. The work folder is removed in Finally on every exit path, so the copies made
    ''' in it never outlive the call. strWarning is appended to, not replaced.
    ''' </summary>
    Public Overridable Function EsecuzioneManuale(ByVal files As String(), ByRef strWarning As String, ByVal bMassiva As Boolean, bShedulata As Boolean, ByVal sDate As String, ByVal dataRicezione As Date, ByRef msgErrore As String) As Boolean

        Dim sSubDirElaborazione As String = ""
        Dim sSubDirProcessed As String = ""
        Dim sFileProcessed As String = ""

        Dim strWarningElaborazione As String = ""
        Dim l_DatiNotificheSdi As New List(Of DatiNotificheSdi)
        Dim retbool As Boolean
        Dim bErrImportFattureAttive As Boolean = False
        Dim strIdSdi As String = ""

        Dim nNumFiles As Integer = 0

        Dim sInteractiveLogName As String = ""

        Dim nImportCount As Integer = 0

        Try
            bInElaborazione = True
            l_idDatiGenerali = New List(Of Integer)

            ' An empty sDate becomes a dd_MM_yy_HH_mm_ss timestamp. It tags the mass-import log
            ' entries and prefixes the summary file written for scheduled runs.
            If sDate = "" Then sDate = Date.Now.ToString("dd_MM_yy_HH_mm_ss")

            Dim sSubDirElab As String = "FE_Passive_Manuale_" & sDate
            sSubDirElaborazione = Path.Combine(oApp.AscDir, sSubDirElab)
            Dim sSubDirProcessedName As String = "DocumentiImportati"
            '''' Parametri ''''

            'Cartella Elaborati 
            'Cartella Scartati
            'Per decidere se eliminare o meno i file quando  processati

            Dim strCartElaborati As String = ""
            Dim strCartScartati As String = ""
            Dim strCancellaElaborati As String = ""

            ' The default value passed to GetSettingBus is a single space, which is why every
            ' later test on these settings uses Trim before comparing with "".
            strCartElaborati = CLN__STD.NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CartellaElaborati", " ", " ", " "))
            strCartScartati = CLN__STD.NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CartellaScartati", " ", " ", " "))
            If strCartElaborati.Trim <> "" AndAlso Not Directory.Exists(strCartElaborati) Then Directory.CreateDirectory(strCartElaborati)
            If strCartScartati.Trim <> "" AndAlso Not Directory.Exists(strCartScartati) Then Directory.CreateDirectory(strCartScartati)

            '''' End Parametri ''''
            strCancellaElaborati = CLN__STD.NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CancellaElaborati", " ", " ", " "))

            Dim sSubDirElabDetail As String = "FE_Passive_Manuale_" & Date.Now.ToString("dd_MM_yy_HH_mm_ss")
            sSubDirElaborazione = System.IO.Path.Combine(oApp.AscDir, sSubDirElabDetail)
            ' The work folder gets a timestamp to the second, and its DocumentiImportati subfolder
            ' receives the copies that are actually imported, leaving the selected originals
            ' untouched until the mass-mode move or delete.
            If Not Directory.Exists(sSubDirElaborazione) Then Directory.CreateDirectory(sSubDirElaborazione)

            sSubDirProcessed = System.IO.Path.Combine(sSubDirElaborazione, sSubDirProcessedName)
            If Not Directory.Exists(sSubDirProcessed) Then Directory.CreateDirectory(sSubDirProcessed)

            ' Keeps a blank line between earlier warning text and this run's heading.
            If Not String.IsNullOrEmpty(strWarning) Then strWarning += vbCrLf & vbCrLf
            strWarning += "=================================" & vbCrLf &
                          " IMPORT MANUALE FATTURE PASSIVE: " & vbCrLf &
                          "================================="

            For Each strFile As String In files
                ' Paths that do not exist are skipped silently. nNumFiles counts only existing
                ' files, so the progress text can show fewer processed than files.Length.
                If File.Exists(strFile) Then

                    nNumFiles += 1

                    Dim e As New NTSEventArgs("AGGLBLS", "Importazione in corso : " & nNumFiles.ToString & " di " & files.Length.ToString)
                    ' Progress notification to the interface; the event carries the "N di M" label
                    ' text.
                    ThrowRemoteEvent(e)

                    sFileProcessed = System.IO.Path.Combine(sSubDirProcessed, System.IO.Path.GetFileName(strFile))
                    File.Copy(strFile, sFileProcessed)

                    ' Whatever strIdSdi holds after this call is stored as the idSdi of the
                    ' document built below.
                    oCldFaep.LeggiNuovoIdSdi(Me.strDittaCorrente, strIdSdi)
                    Dim xmlELF_File As String = System.IO.Path.GetFileName(sFileProcessed)
                    ' The test looks for ".xml" anywhere in the lowered name, so "doc.xml.p7m"
                    ' passes with index 3 and nomeFileNoExt becomes "doc". A file such as
                    ' "doc.pdf" ends the whole run with False and an error message.
                    Dim xmlIndexExt As Integer = xmlELF_File.ToLower.IndexOf(".xml")
                    If xmlIndexExt = -1 Then
                        msgErrore = "Il file selezionato deve essere una Fattura Elettronica Passiva valida. Verificare estesione del file"
                        Return False
                    End If

                    Dim oFatturePassive As New FatturePassive
                    With oFatturePassive
                        .pathFile = sFileProcessed
                        .nomeFileNoExt = xmlELF_File.Substring(0, xmlIndexExt)
                        .formato = ""
                    End With

                    Dim oDatiNotificheSdi As New DatiNotificheSdi
                    oDatiNotificheSdi.idSdi = strIdSdi
                    oDatiNotificheSdi.fatturaPassiva = oFatturePassive

                    ' The list is reused per file and always holds exactly one entry when passed
                    ' to the import.
                    l_DatiNotificheSdi.Clear()
                    l_DatiNotificheSdi.Add(oDatiNotificheSdi)

                    Dim nNumImports As Integer = 0
                    ' nNumImports starts at 0 for each file. "MAN" marks a manual import, and the
                    ' returned count decides below whether the file counts as archived or
                    ' discarded in mass mode.
                    retbool = ImportaFatturePassive(bShedulata, l_DatiNotificheSdi, "MAN", dataRicezione, strWarningElaborazione, nNumImports, msgErrore)
                    Dim sDateScarico_ByFile As String = ""
                    ' The download-date step is wrapped in an empty Catch so a missing, locked or
                    ' unreadable side file cannot turn a successful import into a failure.
                    Try
                        If retbool Then
                            Dim strFileDate As String = ""
                            strFileDate = System.IO.Path.GetFileNameWithoutExtension(strFile)
                            ' Strips up to two extensions: "doc.xml.p7m" becomes "doc.xml" then
                            ' "doc", and "doc.xml" becomes "doc" both times. The side file looked
                            ' for is therefore "doc.txt" in the source file's folder.
                            strFileDate = System.IO.Path.GetFileNameWithoutExtension(strFileDate)
                            sDateScarico_ByFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strFile), strFileDate & ".txt")
                            If System.IO.File.Exists(sDateScarico_ByFile) Then
                                Dim sReadData As String = System.IO.File.ReadAllText(sDateScarico_ByFile)
                                Dim dataScarico As Date
                                ' The text must parse as a date, but the original string
                                ' sReadData, not the parsed value, is what gets stored for each
                                ' imported document.
                                If Date.TryParse(sReadData, dataScarico) Then
                                    For Each docImportato As ZalvoLia.DatiNotificheSdi In l_DatiNotificheSdi
                                        If docImportato.fatturaPassiva IsNot Nothing Then
                                            Dim strErr As String = ""
                                            Me.oCldFaep.SetIe_dataScarico(MyBase.strDittaCorrente, docImportato.fatturaPassiva.nomeFileNoExt, docImportato.idSdi, sReadData, strErr)
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' Running total reported in the final "IMPORTATI n DOCUMENTI" line.
                    nImportCount += nNumImports

                    ' Source files are moved or deleted only in mass mode. In manual mode the
                    ' originals stay where the user picked them.
                    If bMassiva Then
                        ' A positive count means archived: the file goes to the Elaborati folder
                        ' if set, otherwise it is deleted when the cancel option is "S", otherwise
                        ' it is left in place.
                        If nNumImports > 0 Then
                            oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLS.CLDserver.CLA__DBAS).Nome, "", "FILE ARCHIVIATO CORRETTAMENTE", "FILE:" & strFile, msgErrore)
                            If strCartElaborati.Trim <> "" Then
                                If Not Directory.Exists(strCartElaborati) Then Directory.CreateDirectory(strCartElaborati)
                                sFileProcessed = System.IO.Path.Combine(strCartElaborati, System.IO.Path.GetFileName(strFile))
                                ' File.Move throws when the destination exists, so an earlier file
                                ' with the same name is removed first and the newer one replaces
                                ' it.
                                If System.IO.File.Exists(sFileProcessed) Then System.IO.File.Delete(sFileProcessed)
                                System.IO.File.Move(strFile, sFileProcessed)
                                Try
                                    ' The matching date side file follows the invoice into
                                    ' Elaborati. A failure here is swallowed because the invoice
                                    ' itself has already been moved.
                                    If sDateScarico_ByFile <> "" AndAlso System.IO.File.Exists(sDateScarico_ByFile) Then
                                        Dim strFilePathDest As String = ""
                                        strFilePathDest = System.IO.Path.Combine(strCartElaborati, System.IO.Path.GetFileName(sDateScarico_ByFile))
                                        System.IO.File.Move(sDateScarico_ByFile, strFilePathDest)
                                    End If
                                Catch ex As Exception

                                End Try
                            ElseIf strCancellaElaborati.Trim.ToLower = "S".ToLower Then
                                System.IO.File.Delete(strFile)
                                Try
                                    If sDateScarico_ByFile <> "" AndAlso System.IO.File.Exists(sDateScarico_ByFile) Then
                                        System.IO.File.Delete(sDateScarico_ByFile)
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        Else
                            ' A zero count means not archived. The file is moved to Scartati only
                            ' when that folder is configured, otherwise it stays in the source
                            ' folder.
                            oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLS.CLDserver.CLA__DBAS).Nome, "", "FILE NON ARCHIVIATO", "FILE:" & strFile, msgErrore)
                            If strCartScartati.Trim <> "" Then
                                If Not Directory.Exists(strCartScartati) Then Directory.CreateDirectory(strCartScartati)
                                sFileProcessed = System.IO.Path.Combine(strCartScartati, System.IO.Path.GetFileName(strFile))
                                If System.IO.File.Exists(sFileProcessed) Then System.IO.File.Delete(sFileProcessed)
                                System.IO.File.Move(strFile, sFileProcessed)
                            End If
                        End If
                    End If

                    ' Warnings are appended to strWarning in both modes, but written to the
                    ' mass-import log only in mass mode.
                    If strWarningElaborazione.Trim <> "" Then
                        If bMassiva Then oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLS.CLDserver.CLA__DBAS).Nome, "", "WARNING", "FILE:" & strFile & " " & strWarningElaborazione, msgErrore)
                        strWarning += vbCrLf & strWarningElaborazione
                    End If

                    ' Checked only after the source file has been handled and warnings recorded.
                    ' Files after the failing one are not processed, and msgErrore keeps the
                    ' import's message.
                    If Not retbool Then
                        Return False
                    End If

                End If
            Next

            strWarning += vbCrLf & vbCrLf & "IMPORTATI " & nImportCount & " DOCUMENTI"

            ' Summary file placement prefers Scartati, then Elaborati, then oApp.AscDir. The file
            ' name is sDate followed by "ImportFattElettrManuale.txt".
            If bShedulata AndAlso strWarning.Trim <> "" Then
                If strCartScartati.Trim <> "" Then
                    sInteractiveLogName = Path.Combine(strCartScartati, sDate & "ImportFattElettrManuale.txt")
                ElseIf strCartElaborati.Trim <> "" Then
                    sInteractiveLogName = Path.Combine(strCartElaborati, sDate & "ImportFattElettrManuale.txt")
                Else
                    sInteractiveLogName = Path.Combine(oApp.AscDir, sDate & "ImportFattElettrManuale.txt")
                End If

                File.WriteAllText(sInteractiveLogName, strWarning)
            End If

            Return True
        Catch ex As Exception
            ' ex.ToString keeps the stack trace in the message for the caller to show.
            msgErrore = "Errore in fase di lettura notifiche tramite importazione manuale" & vbCrLf &
                        "Dettaglio errore:" & vbCrLf &
                        ex.ToString
            ' Exit Function leaves the Boolean result at its default, so the caller receives
            ' False.
            Exit Function
        Finally
            bInElaborazione = False

            Try
                ' Deleted recursively with errors ignored, including when the folder was never
                ' created because the exception came before it.
                Directory.Delete(sSubDirElaborazione, True)
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Inserts the batch progressive into a file name while keeping the directory and the
    ''' extension. For ".p7m" the progressive goes before every dot of the inner name:
    ''' "C:\x\lot.xml.p7m" with "_001" gives "C:\x\lot_001.xml.p7m". Otherwise it is appended before
    ''' the extension: "C:\x\lot.xml" gives "C:\x\lot_001.xml". On exception the error goes to
    ''' GestErr and "" is returned.
    ''' </summary>
    Public Overridable Function GeneraNomeFileAllegatoLotto(ByVal strPathNomeFile As String, ByVal strProgrNomeFileLotto As String) As String
        GeneraNomeFileAllegatoLotto = ""
        Try
            If Path.GetExtension(CLN__STD.NTSCStr(strPathNomeFile)).ToLower = ".p7m" Then
                GeneraNomeFileAllegatoLotto = Path.GetDirectoryName(CLN__STD.NTSCStr(strPathNomeFile)) & "\" & _
                                             Path.GetFileNameWithoutExtension(CLN__STD.NTSCStr(strPathNomeFile)).Replace(".", strProgrNomeFileLotto & ".") & _
                                             Path.GetExtension(CLN__STD.NTSCStr(strPathNomeFile))
            Else
                GeneraNomeFileAllegatoLotto = Path.GetDirectoryName(CLN__STD.NTSCStr(strPathNomeFile)) & "\" & _
                Path.GetFileNameWithoutExtension(CLN__STD.NTSCStr(strPathNomeFile)) & strProgrNomeFileLotto & _
                Path.GetExtension(CLN__STD.NTSCStr(strPathNomeFile))
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
        Return GeneraNomeFileAllegatoLotto
    End Function
    ''' <summary>
    ''' Returns False with strMsg set when a check fails. It returns True both when the user
    ''' declines (bDelFattAborted = True, nothing deleted) and when deletion ran. Individual
    ''' deletion failures are only appended to strErrorOnDelete, so callers must inspect it even on
    ''' True.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaManualeNonCollegata(ByVal drDatiFatt As DataRow, ByRef bDelFattAborted As Boolean, ByRef strObjDeleted As String, ByRef strErrorOnDelete As String, ByRef strMsg As String) As Boolean
        Dim MsgTxt As String
        Dim bIsAssociata As Boolean = False
        Dim dtFatture As DataTable = Nothing
        Dim dtDettFatture As DataTable = Nothing
        Dim nNumFattAssociateBusiness As Integer = 0
        Dim nNumFattProcessateManualmente As Integer = 0
        Dim NomeFatt As String = ""

        Dim strCurrNomeLotto As String = ""
        Dim nIdDatiGenerali As Integer = 0
        Dim sNomeFattura As String = ""
        Dim sNomeLotto As String = ""
        Dim sIdSdi As String = ""
        Dim sCollegamentoManuale As String = ""
        Dim retEvent As NTSEventArgs = Nothing


        Try
            sNomeFattura = CLN__STD.NTSCStr(drDatiFatt("ie_nome_fattura"))
            sNomeLotto = CLN__STD.NTSCStr(drDatiFatt("ie_nome_lotto_rif"))
            sIdSdi = CLN__STD.NTSCStr(drDatiFatt("ie_id_sdi"))
            sCollegamentoManuale = CLN__STD.NTSCStr(drDatiFatt("ie_legataMano"))
            nIdDatiGenerali = CLN__STD.NTSCInt(drDatiFatt("ie_Id_DatiGenerali"))

            strMsg = ""
            If sNomeLotto.Trim <> "" Then
                ' A batch document name is the batch name plus "_" and a suffix, e.g. "LOTTO_A_3"
                ' gives "LOTTO_A". A name without "_" makes Substring throw, which ends in the
                ' Catch with False.
                strCurrNomeLotto = sNomeFattura.Substring(0, sNomeFattura.LastIndexOf("_"))

                If sNomeLotto.Trim.ToUpper <> strCurrNomeLotto.Trim.ToUpper Then
                    strMsg = "Riscontrata incongruenza tra il nome Documento ed il nome lotto associato (" & sNomeLotto & ")"
                    Return False
                End If

                If Not oCldFaep.GetDatiLottoByNomeFatt(Nothing, sNomeLotto, dtFatture, strMsg) Then
                    strMsg = "Controllo su appartenenza fattura a Lotto non riuscito" & vbCrLf & strMsg
                    Return False
                End If

                ' Exactly one batch row must match; zero or several rows both stop the deletion.
                If dtFatture.Rows.Count > 1 Then
                    strMsg = "Riscontrata incongruenza tra Documento e numero lotti associati"
                    Return False
                ElseIf dtFatture.Rows.Count = 0 Then
                    strMsg = "Riscontrata incongruenza tra Documento e lotto associato"
                    Return False
                End If
                nNumFattAssociateBusiness = 0
                nNumFattProcessateManualmente = 0

                If Not oCldFaep.GetFattureLotto(Nothing, strDittaCorrente, sNomeLotto, dtDettFatture, strMsg) Then
                    strMsg = "Estrazione documenti appartenenti al lotto: [" & sNomeLotto & "] non riuscito" & vbCrLf &
                             strMsg
                    Return False
                End If

                Dim nNumFatture As Integer = dtDettFatture.Rows.Count
                If dtDettFatture.Rows.Count > 0 Then
                    ' Every document of the batch is examined, because deleting one deletes all.
                    ' Each one linked in Business is counted, and so is each one flagged
                    ' ie_legataMano = "S".
                    For Each r As DataRow In dtDettFatture.Rows
                        If Not oCldFaep.IsFatturaLegataInBusiness(CLN__STD.NTSCStr(r("ie_nome_fattura")),
                                                                  CLN__STD.NTSCStr(r("ie_id_sdi")),
                                                                  bIsAssociata) Then
                            strMsg = "Controllo su esistenza legame Documento lotto :[" & CLN__STD.NTSCStr(r("ie_nome_fattura")) & "] con registrazione Business non riuscito"
                            Return False
                        End If
                        If bIsAssociata Then
                            nNumFattAssociateBusiness += 1
                        End If
                        If (CLN__STD.NTSCStr(r("ie_legataMano")) = "S") Then
                            nNumFattProcessateManualmente += 1
                        End If
                    Next
                End If

                ' The Business-link test is reported before the manual-link test, so when both
                ' counts are non-zero only the first message is returned.
                If nNumFattAssociateBusiness > 0 Then
                    strMsg = "Il lotto del documento che si vuole eliminare "
                    If nNumFattAssociateBusiness = 1 Then
                        strMsg += "contiene un documento associato ad una registrazione di Business"
                    Else
                        strMsg += "contiene " & nNumFattAssociateBusiness.ToString & " documenti associati a registrazioni di Business"
                    End If

                    strMsg += ",pertanto non è eliminabile"
                    Return False
                End If

                If nNumFattProcessateManualmente > 0 Then
                    strMsg = "Il lotto del documento che si vuole eliminare "
                    If nNumFattProcessateManualmente = 1 Then
                        strMsg += "contiene un documento collegato manualmente ad una registrazione di Business"
                    Else
                        strMsg += "contiene " & nNumFattProcessateManualmente.ToString & " documenti collegati manualmente a registrazioni di Business"
                    End If

                    strMsg += ",pertanto non è eliminabile"
                    Return False
                End If

                ' strObjDeleted describes what will be removed, e.g. "dei 4 documenti del Lotto
                ' LOTTO_A", for the caller's final message.
                strObjDeleted = "dei " & dtDettFatture.Rows.Count.ToString & " documenti del Lotto " & sNomeLotto
                MsgTxt = ""
                MsgTxt += "L'eliminazione del documento [" & sNomeFattura & "] comporterà l'eliminazione dei " & dtDettFatture.Rows.Count.ToString & " documenti del Lotto associato" & vbCrLf &
                          "Confermi l'eliminazione ? "
                retEvent = New NTSEventArgs("MSG_YESNO", MsgTxt)
                ThrowRemoteEvent(retEvent)
                ' Only an exact "NO" cancels; any other reply proceeds with deletion.
                If retEvent.RetValue = "NO" Then
                    bDelFattAborted = True
                    Return True
                End If
            Else
                'Se NON appartiene ad un Lotto 
                If Not oCldFaep.IsFatturaLegataInBusiness(sNomeFattura, sIdSdi, bIsAssociata) Then
                    strMsg = "Controllo su esistenza legame con registrazione Business non riuscito"
                    Return False
                End If

                If bIsAssociata Then
                    strMsg = "Il documento è associato ad una registrazione di Business, pertanto non è eliminabile"
                    Return False
                End If

                ' ie_legataMano = "S" blocks deletion even when no Business link was found.
                If sCollegamentoManuale = "S" Then
                    strMsg = "Il documento è collegato manualmente ad una registrazione di Business, pertanto non è eliminabile"
                    Return False
                End If

                strObjDeleted = "Documento " & sNomeFattura

                MsgTxt = ""
                MsgTxt += "Confermi l'eliminazione del documento [" & sNomeFattura & "] ?"
                retEvent = New NTSEventArgs("MSG_YESNO", MsgTxt)
                ThrowRemoteEvent(retEvent)
                If retEvent.RetValue = "NO" Then
                    bDelFattAborted = True
                    Return True
                End If
            End If

            ' Index and general-data removal happen only when both the archive module and this
            ' method's integration are enabled. The console deletion below runs regardless.
            If ocleBusf.IsModuloArchiAbilitato Then
                If ocleBusf.IsModuloIntegrazioneAbilitato("CancellazioneFatturaManualeNonCollegata") Then
                    'cancellazione indicizzazione Businessfile
                    If sNomeLotto.Trim <> "" Then
                        If dtDettFatture.Rows.Count > 0 Then
                            ' Errors on one batch document do not stop the loop; each failure adds
                            ' a line naming that document.
                            For Each r As DataRow In dtDettFatture.Rows
                                If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, CLN__STD.NTSCStr(r("ie_nome_fattura")), CLN__STD.NTSCStr(r("ie_id_sdi")), True, strMsg) Then
                                    strErrorOnDelete += "Errore su eliminazione indicizzazione Businessfile Documento : " & CLN__STD.NTSCStr(r("ie_nome_fattura")) & vbCrLf
                                End If

                                'cancellazione dati documento da tabella ModelliDatiFattura
                                If Not oCldFaep.CancellazioneFatturaInBusiness(CLN__STD.NTSCInt(r("ie_Id_DatiGenerali")), strMsg) Then
                                    strErrorOnDelete += "Errore su eliminazione da Dati Generali : " & CLN__STD.NTSCStr(r("ie_nome_fattura")) & vbCrLf
                                End If
                            Next
                        End If
                        ' Cleared so messages left by the per-document calls do not reach the
                        ' caller as a failure text after a True result.
                        strMsg = ""
                    Else
                        If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, sNomeFattura, sIdSdi, True, strMsg) Then
                            strErrorOnDelete += "Errore su eliminazione indicizzazione Businessfile Documento : " & sNomeFattura & vbCrLf
                            strMsg = ""
                        End If

                        'cancellazione dati documento da tabella ModelliDatiFattura
                        If Not oCldFaep.CancellazioneFatturaInBusiness(nIdDatiGenerali, strMsg) Then
                            strErrorOnDelete += "Errore su eliminazione da Dati Generali : " & sNomeFattura & vbCrLf
                        End If
                    End If
                End If
            End If

            If sNomeLotto.Trim <> "" Then
                ' A batch is removed from the console through the batch's SDI identifier, taken
                ' from the selected row, and not document by document.
                If Not oCldFaep.AnnullaImportLottoProvider(strDittaCorrente, sIdSdi, strMsg) Then
                    strErrorOnDelete += "Errore su eliminazione da consolle Lotto : " & sNomeLotto & vbCrLf
                    strMsg = ""
                End If
            Else
                'cancellazione dati documento da tabella TestWrkProv
                If Not oCldFaep.CancellazioneFatturaProvider(sNomeFattura, strMsg) Then
                    strErrorOnDelete += "Errore su eliminazione da consolle Documento : " & sNomeFattura & vbCrLf
                    strMsg = ""
                End If
            End If

            Return True

        Catch ex As Exception
            strMsg = ex.Message.ToString
            Return False
        Finally
            dtFatture = Nothing
            dtDettFatture = Nothing
            retEvent = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the import and backup folders, with "" as default rather than the " " used elsewhere,
    ''' and passes them to ocleBusf.EsecuzioneProvider, whose result is returned unchanged.
    ''' </summary>
    Public Overridable Function EsecuzioneProvider(ByVal bBatch As Boolean, ByVal sDateRaggruppamento As String, ByRef ElencoCartelleCreate As List(Of String), ByRef strWarning As String, ByRef msgErrore As String) As Boolean
        Dim strDirBck As String = ""
        Dim strDirToImport As String = ""

        strDirToImport = CLN__STD.NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CartellaDaImportare", "", "", ""))
        strDirBck = CLN__STD.NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_CartellaBackUp", "", "", ""))

        Return ocleBusf.EsecuzioneProvider(bBatch, strWarning, strDirToImport, strDirBck, sDateRaggruppamento, ElencoCartelleCreate, msgErrore)
    End Function

    ''' <summary>
    ''' Gets the file list and folder parameters recorded for sDateRaggruppamento, then archives
    ''' them with both cancel-backup and cancel-processed flags set to True. Returns True once the
    ''' archive call completes without throwing; its problems reach the caller through msgWarning
    ''' and msgErrore.
    ''' </summary>
    Public Overridable Function EsecuzioneProviderArchiva(ByVal bBatch As Boolean, ByVal sDateRaggruppamento As String, ByRef msgWarning As String, ByRef msgErrore As String) As Boolean
        Try

            Dim FilesToArchive As List(Of String) = Nothing
            Dim cartDaInportarePath As String = Nothing
            Dim cartBackupPath As String = Nothing
            Dim cartElaboratiPath As String = Nothing
            Dim cartScartatiPath As String = Nothing
            Dim nomeFileLogProvider As String = Nothing
            Dim bCancellaFileBackup As Boolean = True, bCancellaFileElab As Boolean = True

            ' A failure in either lookup returns False at once with msgErrore as set by ocleBusf.
            If Not ocleBusf.Provider_LetturaElencoFile(sDateRaggruppamento, FilesToArchive, msgErrore) Then
                Return False
            End If

            If Not ocleBusf.Provider_LetturaElencoParametri(sDateRaggruppamento, cartDaInportarePath, cartBackupPath, cartElaboratiPath, cartScartatiPath, nomeFileLogProvider, msgErrore) Then
                Return False
            End If

            Me.EsecuzioneManualeArchiva(FilesToArchive.ToArray, msgWarning, bCancellaFileBackup, bCancellaFileElab, sDateRaggruppamento, cartDaInportarePath, cartBackupPath, cartElaboratiPath, cartScartatiPath, nomeFileLogProvider, msgErrore)

            Return True

        Catch ex As Exception
            msgErrore &= ex.ToString & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns ocleBusf's answer. An exception yields False with its text appended to msgErrore.
    ''' </summary>
    Public Overridable Function IsArchivaProviderAbilitato(ByRef msgErrore As String) As Boolean
        Try
            IsArchivaProviderAbilitato = ocleBusf.Provider_IsArchivaProviderAbilitato(msgErrore)
            Return IsArchivaProviderAbilitato
        Catch ex As Exception
            msgErrore &= ex.ToString & vbCrLf
            Return False
        End Try
    End Function

End Class
