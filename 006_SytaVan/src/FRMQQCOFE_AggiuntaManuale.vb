' Imports and manual actions for the FRMQQCOFE invoice form. They import electronic invoice files
' picked one by one or taken from a whole folder, attach a notification file to the current
' invoice, and align or bulk-change DocEasy states. They also send selected invoices to DocEasy
' for archiving, show program and database versions, and open the linked-invoices dialog. Both
' import entry points build a log header, pass it ByRef to ImportFiles, which appends each file's
' outcome, and then write the log to a text file and open it. Selections come from rows of the
' TESTA table in dsCofe flagged in xx_selezionato, and the work itself is delegated to oCleCofe.
Imports DevExpress.Data.Summary
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.IO
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

#Region "Variabili"

#End Region

#Region "Eventi Maschera"


#End Region

#Region "Metodi della Maschera"

    ''' <summary>
    ''' Imports one or more .xml/.p7m files chosen in a multi-select dialog. It returns False when
    ''' validation fails or the dialog is not confirmed, before the cursor or label change.
    ''' Exceptions go to GestErr, and the Finally block disposes the dialog and restores the cursor
    ''' on every path.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento() As Boolean
        Dim strFileName As String() = Nothing
        Dim FileName As String = ""
        Dim strMsg As String = ""
        Dim dlg As New NTSOpenFileDialog
        Try
            If Not ValidazioniPreAzioni() Then Return False
            dlg.Title = "Scegli fattura elettronica"
            dlg.Filter = "Fattura elettronica|*.xml;*.p7m"
            dlg.Multiselect = True
            dlg.oMenu = oMenu
            If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            strFileName = dlg.FileNames
            Cursor = Cursors.WaitCursor
            lblStatoAzione.Text = "Importazione in corso di " & strFileName.Length & " files..."
            ' The log header is built before importing so that ImportFiles can append per-file
            ' results after it.
            strMsg = "===========================================================" & vbCrLf
            strMsg = strMsg & " BNQQCOFE versioe " & Me.GetType().Assembly.GetName().Version.ToString() & vbCrLf
            strMsg = strMsg & " IMPORTAZIONE FATTURE ATTIVE" & vbCrLf
            strMsg = strMsg & " Operazione avviata il " & DateTime.Now.ToShortDateString() & " " & DateTime.Now.ToShortTimeString() & vbCrLf
            strMsg = strMsg & "===========================================================" & vbCrLf & vbCrLf


            ' ImportFiles' result is ignored here. When it stops on an exception it has already
            ' appended the interruption text, so the footer and the log file are still written.
            ImportFiles(strFileName, strMsg)

            strMsg = strMsg & vbCrLf & vbCrLf & "===========================================================" & vbCrLf
            strMsg = strMsg & " Operazione terminata il " & DateTime.Now.ToShortDateString() & " " & DateTime.Now.ToShortTimeString() & vbCrLf
            strMsg = strMsg & "===========================================================" & vbCrLf
            lblStatoAzione.Text = "Lavorazione completata"
            ' The header above is never blank, so this check passes and the log is written on
            ' every run that reaches this point.
            If strMsg.Trim() <> "" Then
                ' The log goes to a fixed name under oApp.AscDir and WriteAllText overwrites it.
                ' The folder variant uses the same name, so each import replaces the previous log.
                FileName = Path.Combine(oApp.AscDir, "ImportFattElettrAttivePath.txt")
                System.IO.File.WriteAllText(FileName, strMsg)
                ' IsSbc selects how the log is shown: IS_ShowFileOnSbc in that mode, otherwise
                ' Process.Start, which opens the file with the program associated to .txt.
                If oCleCofe.IsSbc Then
                    IS_ShowFileOnSbc(FileName)
                Else
                    Process.Start(FileName)
                End If
            End If
            ApriConsole()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dlg?.Dispose()
            dlg = Nothing
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Imports every file found in a chosen folder after a count confirmation whose default is No.
    ''' It does not call ValidazioniPreAzioni, and it adds a PATH line to the log header.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumentoPath() As Boolean
        Dim strFileName As String() = Nothing
        Dim strMsg As String = ""
        Dim FileName As String = ""
        Dim strPath As String = ""
        Try
            Dim dlg As New System.Windows.Forms.FolderBrowserDialog
            Try
                dlg.ShowNewFolderButton = True
                dlg.Description = ""
                ' The dialog result is not checked. Since no initial path is set, a cancelled
                ' dialog leaves SelectedPath empty and the check below returns False.
                dlg.ShowDialog()
                strPath = dlg.SelectedPath.Trim
            Catch ex As Exception
                Return False
            Finally
                dlg.Dispose()
            End Try

            If strPath.Trim = "" Then Return False

            ' GetFiles without a pattern returns only the files directly in the folder, of any
            ' extension. For example, a folder holding three .xml files and one .txt yields four
            ' entries, and all four are passed to ImportFiles.
            strFileName = Directory.GetFiles(strPath)

            If strFileName.Length = 0 Then Return False
            Cursor = Cursors.WaitCursor

            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & strFileName.Length.ToString + " file da importare. Procedere?") = DialogResult.No Then Return False
            ' The cursor is set again after the message box so the wait cursor is shown during the
            ' import.
            Cursor = Cursors.WaitCursor

            lblStatoAzione.Text = "Importazione in corso di " & strFileName.Length & " files..."

            strMsg = "===========================================================" & vbCrLf
            strMsg = strMsg & " BNQQCOFE versioe " & Me.GetType().Assembly.GetName().Version.ToString() & vbCrLf
            strMsg = strMsg & " IMPORTAZIONE FATTURE ATTIVE DA PATH" & vbCrLf
            strMsg = strMsg & " Operazione avviata il " & DateTime.Now.ToShortDateString() & " " & DateTime.Now.ToShortTimeString() & vbCrLf
            strMsg = strMsg & "===========================================================" & vbCrLf & vbCrLf
            strMsg = strMsg & " PATH: " & strPath & vbCrLf & vbCrLf

            ImportFiles(strFileName, strMsg)

            lblStatoAzione.Text = "Lavorazione completata"
            strMsg = strMsg & vbCrLf & vbCrLf & "===========================================================" & vbCrLf
            strMsg = strMsg & " Operazione terminata il " & DateTime.Now.ToShortDateString() & " " & DateTime.Now.ToShortTimeString() & vbCrLf
            strMsg = strMsg & "===========================================================" & vbCrLf
            If strMsg.Trim <> "" Then
                FileName = Path.Combine(oApp.AscDir, "ImportFattElettrAttivePath.txt")
                System.IO.File.WriteAllText(FileName, strMsg)
                If oCleCofe.IsSbc Then
                    IS_ShowFileOnSbc(FileName)
                Else
                    Process.Start(FileName)
                End If
            End If
            ApriConsole()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sends each file to oCleCofe.AggiuntaManualeDocumento and appends a block per file to the
    ''' ByRef strMsg: the name, any error text and warnings, and the outcome. It then moves the file
    ''' into the processed or the rejected folder read from the BNQQCOFE options. It returns True
    ''' when the loop finishes and False when an exception stops it.
    ''' </summary>
    Public Overridable Function ImportFiles(ByVal strFileNames As String(), ByRef strMsg As String) As Boolean
        Dim strMessaggio As String = ""
        Dim strAvvisi As String = ""
        Dim strImportFileDir As String = ""
        Dim strImportFileDirScarto As String = ""
        Dim DirBackupOk As String = ""

        strImportFileDir = CLN__STD.NTSCStr(oMenu.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "LANBERIA_FE_ATT_CartellaElaborati", "0", " ", ""))
        strImportFileDirScarto = CLN__STD.NTSCStr(oMenu.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "LANBERIA_FE_ATT_CartellaScartati", "0", " ", ""))

        ' A configured folder that does not exist is treated like an unset one, so the file stays
        ' where it is instead of File.Move failing.
        If Not System.IO.Directory.Exists(strImportFileDir) Then
            strImportFileDir = ""
        End If
        If Not System.IO.Directory.Exists(strImportFileDirScarto) Then
            strImportFileDirScarto = ""
        End If
        Try
            For i As Integer = 0 To strFileNames.Length - 1
                ' strMessaggio is cleared for each file so one file's error text is not printed
                ' under the next.
                strMessaggio = ""

                strMsg = strMsg & "---> Documento: " & Path.GetFileName(strFileNames(i)) & vbCrLf
                DirBackupOk = ""

                If Not oCleCofe.AggiuntaManualeDocumento(strFileNames(i), strMessaggio, strAvvisi, False) Then
                    strMsg = strMsg & vbCrLf & strMessaggio & vbCrLf
                    ' A single-line error gets an extra blank line, so the outcome line is
                    ' separated the same way as after a multi-line message.
                    If strMessaggio.IndexOf(vbCrLf) = -1 Then
                        strMsg = strMsg & vbCrLf
                    End If
                    If strAvvisi <> "" Then strMsg = strMsg & vbCrLf & "AVVISI:" & vbCrLf & strAvvisi & vbCrLf
                    strMsg = strMsg & "IMPORTAZIONE NON RIUSCITA" & vbCrLf
                    If strImportFileDirScarto <> "" Then
                        ' The target is the rejected folder plus the file name. A file with that
                        ' name is deleted first because File.Move throws when the destination
                        ' exists, so a re-imported file replaces the older copy.
                        DirBackupOk = strImportFileDirScarto & "\" & Path.GetFileName(strFileNames(i))
                        If File.Exists(DirBackupOk) Then File.Delete(DirBackupOk)
                        File.Move(strFileNames(i), DirBackupOk)
                    End If
                Else
                    If strAvvisi <> "" Then strMsg = strMsg & vbCrLf & "AVVISI:" & vbCrLf & strAvvisi & vbCrLf
                    strMsg = strMsg & "IMPORTAZIONE RIUSCITA" & vbCrLf
                    If strImportFileDir <> "" Then
                        ' Same move on success, into the processed folder, again replacing a
                        ' same-named file already there.
                        DirBackupOk = strImportFileDir & "\" & Path.GetFileName(strFileNames(i))
                        If File.Exists(DirBackupOk) Then File.Delete(DirBackupOk)
                        File.Move(strFileNames(i), DirBackupOk)
                    End If
                End If
                strMsg = strMsg & vbCrLf & vbCrLf
            Next

            Return True
        Catch ex As Exception
            ' An exception ends the loop. Files already handled keep their move, and the exception
            ' message is added after the log built so far.
            strMsg = strMsg & vbCrLf & "IMPORTAZIONE INTERROTTA: " & ex.Message & vbCrLf
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Attaches an .xml notification file to the invoice on the current grid row. It returns False
    ''' when validation fails, no row is current, the state forbids it, the user declines, or
    ''' oCleCofe reports failure. In that last case no message is shown here.
    ''' </summary>
    Public Overridable Function AggiuntaManualeNotifica() As Boolean
        Dim FileName As String
        Dim dlg As New NTSOpenFileDialog
        Dim drFatt As DataRow = Nothing

        Try
            If Not ValidazioniPreAzioni() Then Return False
            drFatt = grvCofa.NTSGetCurrentDataRow
            If drFatt Is Nothing Then Return False

            'Controllo Il documento sia valorizzato altrimenti La fattura non risulta ancora archiviata
            If CLN__STD.NTSCStr(drFatt("xx_stato")).ToLower() = "IMP".ToLower() Then
                oApp.MsgBoxInfo("Non è possibile aggiungere notifiche manuali in quanto la fattura non è stata ancora archiviata in BusinessFile")
                Return False
            End If

            ' A blank hh_num_fatt_manuale means the invoice was not archived manually. The user
            ' may still continue, and the default answer is Yes.
            If CLN__STD.NTSCStr(drFatt("hh_num_fatt_manuale")).Trim() = "" Then
                If oApp.MsgBoxInfoYesNo_DefYes("La fattura non è stata archiviata in modo manuale, si desidera lo stesso procedere?") = DialogResult.No Then
                    Return False
                End If
            End If

            dlg.Title = "Scegli notifica fattura elettronica"
            dlg.Filter = "Notifica fattura elettronica|*.xml"
            dlg.oMenu = oMenu
            If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            FileName = dlg.FileName
            Cursor = Cursors.WaitCursor

            If Not oCleCofe.AggiuntaManualeNotifica(FileName, drFatt) Then Return False

            ApriConsole()
            oApp.MsgBoxInfo("Operazione completata")
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dlg?.Dispose()
            dlg = Nothing
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Runs the alignment without the options dialog. The date bounds stay Nothing, so
    ''' AllineamentoRecordDocEasy receives no range.
    ''' </summary>
    Public Overridable Function AggiornamentoMassivoStatiDocEasy() As Boolean
        Return AggiornamentoMassivoStatiDocEasy(False)
    End Function

    ''' <summary>
    ''' With bShowOption, the modal FRMAGGSTATIDOCEASY fills drPar. bPar1 tells whether the user
    ''' confirmed, bPar2 selects all dates, and strPar1/strPar2 are the from and to dates. On
    ''' failure the message is written with ScriviLog rather than shown, and Finally clears the
    ''' status label.
    ''' </summary>
    Public Overridable Function AggiornamentoMassivoStatiDocEasy(ByVal bShowOption As Boolean) As Boolean
        Dim dsDocumento As DataSet = New DataSet
        Dim strMessaggio As String = ""

        Try

            Dim DataDocOk? As DateTime = Nothing
            Dim DataDocKo? As DateTime = Nothing
            Dim dtStart = NTSCDate("01/01/1900")
            Dim dtEnd = NTSCDate("31/12/2099")

            If bShowOption Then
                Dim drPar As New CLE__CLDP
                drPar.strPar1 = "" ' Dal
                drPar.strPar2 = "" ' Al
                drPar.bPar2 = False
                drPar.bPar1 = False

                With DirectCast(NTSNewFormModal("FRMAGGSTATIDOCEASY"), FRMAGGSTATIDOCEASY)
                    .InitEntity(oCleCofe)
                    .Init(oMenu, drPar, Me.DittaCorrente, Nothing)

                    .ShowDialog()
                End With
                ' Declining the dialog or the duration warning returns True, so a cancel is not
                ' reported as a failure.
                If Not drPar.bPar1 Then Return True
                If oApp.MsgBoxInfoYesNo_DefYes("Attenzione! La durata di questa operazione dipende dal numero di fatture da elaborare. Potrebbe richiedere da alcuni minuti a qualche ora, procedere?") = DialogResult.No Then Return True

                ' Choosing all dates resets the bounds to Nothing, which matches the call without
                ' options.
                If drPar.bPar2 Then
                    DataDocOk = Nothing
                    DataDocKo = Nothing
                    dtStart = NTSCDate("01/01/1900")
                    dtEnd = NTSCDate("31/12/2099")
                Else
                    DataDocOk = NTSCDate(drPar.strPar1) ' Dal
                    DataDocKo = NTSCDate(drPar.strPar2) ' Al
                    dtStart = NTSCDate(drPar.strPar1) ' Dal
                    dtEnd = NTSCDate(drPar.strPar2) ' Al
                End If
            End If
            Me.Cursor = Cursors.WaitCursor

            lblStatoAzione.Text = "Aggiornamento massivo stati DocEasy in corso ..."

            strMessaggio = ""
            If Not oCleCofe.AllineamentoRecordDocEasy(DataDocOk, DataDocKo, strMessaggio) Then
                oCleCofe.ScriviLog("BNQQCOFE_AllineamentoDocEasy", "AllineamentoIdRecordDocEasy", strMessaggio)
                Return False
            End If
            oApp.MsgBoxInfo("Operazione completata")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            lblStatoAzione.Text = ""
            Me.Cursor = Cursors.Default
        End Try

    End Function


    ''' <summary>
    ''' Sets a new DocEasy state, chosen in FRMMODIFSTATODOCEASY and returned in drPar.strPar1, on
    ''' the selected invoices. The invoices must be archived, carry an eligible provider state, and
    ''' have a document date inside a range. The range starts from fixed defaults and is then asked
    ''' of GetParametro_RangeDateModMassStatiDoceasy. If that call fails, the failure is only logged
    ''' and processing continues with the dates it leaves.
    ''' </summary>
    Public Overridable Function ModificaMassivaStatiDocEasy() As Boolean
        Dim drList As System.Data.DataRow() = Nothing
        Dim dsDocumento As DataSet = New DataSet
        Dim strMessaggio As String = ""
        Dim dFatturaDal As Date = NTSCDate("26/02/2021")
        Dim dFatturaAl As Date = NTSCDate("15/03/2021")
        Try
            If Not ValidazioniPreAzioni() Then Return False

            Dim drPar As New CLE__CLDP
            drPar.strPar1 = "" ' Nuovo stato Doc Easy
            drPar.bPar1 = False

            With DirectCast(NTSNewFormModal("FRMMODIFSTATODOCEASY"), FRMMODIFSTATODOCEASY)
                .InitEntity(oCleCofe)
                .Init(oMenu, drPar, Me.DittaCorrente, Nothing)

                .ShowDialog()
            End With
            If Not drPar.bPar1 Then Return True

            If Not oCleCofe.GetParametro_RangeDateModMassStatiDoceasy(dFatturaDal, dFatturaAl, strMessaggio) Then
                oCleCofe.ScriviLog("BNQQCOFE_ModificaMassivaStatiDocEasy", "RangeDateModMassStatiDoceasy", strMessaggio)
            End If
            ' The filter keeps selected rows with xx_stato ARC whose xx_stato_doceasy is empty,
            ' null, InviatoSdI, Archivio, DaInviare or ScartoSdI, and whose hh_xxdatdoc lies
            ' within the range, both ends included. CDataSQL formats the dates for the DataTable
            ' expression.
            drList = dsCofe.Tables(TESTA).Select("xx_selezionato='S'" _
                                                 & " AND xx_stato='" & "ARC" _
                                                 & "' AND (xx_stato_doceasy='' OR isnull(xx_stato_doceasy,'')='' OR xx_stato_doceasy='" & "InviatoSdI" & "' OR xx_stato_doceasy='" & "Archivio" & "' OR xx_stato_doceasy='" & "DaInviare" & "' OR xx_stato_doceasy='" & "ScartoSdI" & "')" _
                                                 & " AND hh_xxdatdoc >= " & CDataSQL(dFatturaDal) _
                                                 & " AND hh_xxdatdoc <= " & CDataSQL(dFatturaAl))

            ' When no row qualifies, the message lists the accepted states and the range actually
            ' used, and the method returns False.
            If drList.Length = 0 Then
                oApp.MsgBoxInfo("Attenzione! Nessuna fattura verrà elaborata. " _
                                & "Le fatture selezionate devono avere lo stato provider uguale a 'vuoto', 'Inviato a Sdi', 'Inviato a DocEasy', 'Scartato Sdi' o 'Archiviato'. " _
                                & String.Format("La Data documento deve essere compresa tra {0} e {1}", CStr(dFatturaDal), CStr(dFatturaAl)))
                Return False
            End If
            ' Answering No returns True, the same way as cancelling the state dialog.
            If oApp.MsgBoxInfoYesNo_DefYes(String.Format("Verranno elaborata/e {0} fattura/e. La durata di questa operazione dipende dal numero di documenti selezionati. Potrebbe richiedere da alcuni minuti a qualche ora, procedere?", drList.Length)) = DialogResult.No Then Return True
            Me.Cursor = Cursors.WaitCursor

            lblStatoAzione.Text = "Modifica massiva degli stati DocEasy In corso ..."

            strMessaggio = ""
            If Not oCleCofe.ModificaStatoDocEasyFattureElettr(drList, drPar.strPar1, strMessaggio) Then
                oCleCofe.ScriviLog("BNQQCOFE_ModificaMassivaStatiDocEasy", "ModificaStatoDocEasyFattureElettr", strMessaggio)
                Return False
            End If
            oApp.MsgBoxInfo("Operazione completata")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            lblStatoAzione.Text = ""
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Sends selected invoices in state ARC or FIR with an empty DocEasy state to
    ''' oCleCofe.ArchiviazioneFattureDocEasy. If none qualify, it looks for a reason to tell the
    ''' user: first rows already in DaInviare, otherwise rows already in Archivio. It returns False
    ''' in either case.
    ''' </summary>
    Public Overridable Function ArchiviazioneFattureDocEasy() As Boolean
        Dim drList As System.Data.DataRow() = Nothing

        Dim nArchiviati As Integer = 0

        Try
            If Not ValidazioniPreAzioni() Then Return False

            'ArchiviazioneDocEasy
            Cursor = Cursors.WaitCursor

            ' The wait cursor is already set here, and Finally restores it on this early return
            ' too.
            If dsCofe Is Nothing Then Return False

            drList = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND (
                                                                                (xx_stato = " & CStrSQL("ARC") & " And isnull(xx_stato_doceasy,'') = '') 
                                                                             Or (xx_stato = " & CStrSQL("FIR") & " And isnull(xx_stato_doceasy,'') = '') 
)")
            If drList.Length = 0 Then

                'Controllo che l'errore non sia sullo stato di archiviazione 

                drList = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND ( 
                                                                                    (xx_stato=" & CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = 'DaInviare') 
                                                                                 OR (xx_stato=" & CStrSQL("FIR") & " AND isnull(xx_stato_doceasy,'') = 'DaInviare') 
                                                                                 )")

                ' The Archivio check runs only when no DaInviare row is found, so at most one
                ' warning is shown.
                If drList.Length > 0 Then
                    oApp.MsgBoxInfo("Attenzione! Alcune delle fatture selezionate sono state già acquisite da DocEasy e in attesa di essere inviate a SDI")
                ElseIf drList.Length = 0 Then
                    drList = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND ( 
                                                                                        (xx_stato=" & CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = 'Archivio') 
                                                                                     OR (xx_stato=" & CStrSQL("FIR") & " AND isnull(xx_stato_doceasy,'') = 'Archivio') 
                                                                                     )")
                    If drList.Length > 0 Then
                        oApp.MsgBoxInfo("Attenzione! Alcune delle fatture selezionate risultano già Archiviate in DocEasy")
                    End If
                End If

                Return False
            End If

            Dim bErr As Boolean = False
            ' bErr is read after CheckDocumenti. When it is True, the user must confirm the send,
            ' with No as the default.
            CheckDocumenti("INV", bErr)

            If bErr Then
                If oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie nelle fatture selezionate per l'invio." & vbCrLf & "Confermi l'invio delle fatture?") = System.Windows.Forms.DialogResult.No Then
                    oApp.MsgBoxInfo("Azione interrotta dall'operatore")
                    Return True
                End If
            End If

            ' A second confirmation shows how many invoices will be sent. Declining either prompt
            ' returns True after an "interrupted by the operator" message.
            If oApp.MsgBoxInfoYesNo_DefNo(String.Format("Le fatture selezionate {0} verranno inviate a DocEasy per la Conservazione. Nessuna fattura con stato Archiviato verrà inviata allo SDI.", drList.Length) & vbCrLf & "Confermi l'invio delle fatture?") = System.Windows.Forms.DialogResult.No Then
                oApp.MsgBoxInfo("Azione interrotta dall'operatore")
                Return True
            End If

            ' nArchiviati is filled by the entity and shown in the final message. The call's own
            ' result is not checked.
            oCleCofe.ArchiviazioneFattureDocEasy(drList, nArchiviati)
            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & nArchiviati & " fatture")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Function

    Public Overridable Sub tlbInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick
        Try
            ViewInfo()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' GetDbVer fills the database version and patch, which start at "0" and so show as zero when
    ''' nothing is assigned. The program version comes from the form's ProductVersion.
    ''' </summary>
    Public Overridable Sub ViewInfo()
        Dim VersioneDbCorrente As String = "0"
        Dim Patch As String = "0"

        Try
            oCleCofe.GetDbVer(VersioneDbCorrente, Patch)
            oApp.MsgBoxInfo("Versione Programma: " & MyBase.ProductVersion.ToString() & vbCrLf &
                            "Versione Database: " & VersioneDbCorrente.ToString().Trim() & " / " & Patch.ToString() & vbCrLf)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbFattCollegate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbFattCollegate.ItemClick
        Try

            ApriFattureCollegate()

        Catch ex As Exception
            ' This handler reports through GestError with the error log file, unlike the GestErr
            ' calls used elsewhere in the form.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMDATFTCL for the single selected document, and only when its state is IMP. The
    ''' entity's idBusRifPerInsCig is set from hh_Id_DatiGenerali before the form is built, so the
    ''' form is created with the entity already pointing at this invoice. Afterwards drPar.strPar1
    ''' gives the linked-invoice row count and strPar2 an adjustment date, both written back to the
    ''' row.
    ''' </summary>
    Public Overridable Sub ApriFattureCollegate()
        Dim drEdit As DataRow = Nothing
        Dim drPar As New CLE__CLDP
        Dim frmFatture As FRMDATFTCL = Nothing
        Try

            If Not ValidazioniOperazioniSingoloDocumento(drEdit) Then Return

            If NTSCStr(drEdit("xx_stato")) <> "IMP" Then
                oApp.MsgBoxErr("Lo stato del documento non consente la modifica dati")
                Return
            End If

            oCleCofe.idBusRifPerInsCig = NTSCInt(drEdit("hh_Id_DatiGenerali"))

            frmFatture = NTSNewFormModal("FRMDATFTCL")
            frmFatture.Init(oMenu, drPar, DittaCorrente, Nothing)
            frmFatture.InitEntity(oCleCofe)
            frmFatture.ShowDialog()

            drEdit("xx_Righe_FattCollegate") = NTSCInt(drPar.strPar1)
            If drPar.strPar2 <> "" Then
                drEdit("xx_Data_Rettifiche") = NTSCDate(drPar.strPar2)
            End If
            ' The clear runs after the date assignment, so a zero count leaves the date DBNull
            ' even when strPar2 was filled.
            If NTSCInt(drPar.strPar1) = 0 Then
                drEdit("xx_Data_rettifiche") = System.DBNull.Value
            End If
            ' AcceptChanges marks every row of the TESTA table as unchanged, so these edits no
            ' longer count as pending row changes.
            dsCofe.Tables(TESTA).AcceptChanges()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' DisposeFormSecondaria runs in Finally, so the secondary form is released even when
            ' an exception occurs. It is still Nothing if the method left before the form was
            ' created.
            DisposeFormSecondaria(frmFatture)
        End Try
    End Sub


#End Region

End Class
