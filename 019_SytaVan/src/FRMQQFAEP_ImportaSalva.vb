' Handles the part of the passive electronic invoice console that imports invoices from DocEasy,
' runs lookup zooms, saves, restores and deletes grid rows, enables or disables controls as the
' focused row changes, and resets the search filters. Row data and the import and delete logic sit
' in oCleFaep: the form copies the user's choices onto it, calls its methods, and reloads the grid
' with Apri afterwards. ImportaDocEasy runs either interactively or in batch (oApp.Batch), and in
' batch mode it records start and end lines through ScriviFileSchedulazioni. Toolbar and grid
' handlers wrap each call so that exceptions reach GestErr.
Imports BNHHBUSF
Imports BNHHNTSP
Imports BNLBMENU
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "Import"
    ''' <summary>
    ''' In interactive mode the options come from the FRMIMPDOCEASY dialog, which writes them back
    ''' into oPar; bPar1 False means the dialog was not confirmed and nothing is imported. In batch
    ''' mode no dialog is shown, so the defaults declared above apply: all three flags True, an
    ''' empty import type and zero IDs.
    ''' </summary>
    Public Overridable Sub ImportaDocEasy()
        Dim strErr As String = ""
        Dim strLog As String = ""
        Dim strSavePath As String = ""
        Dim FRM As FRMIMPDOCEASY = Nothing
        Dim oPar As New CLE__CLDP

        Dim bRicFatt As Boolean = True
        Dim bRicNArchiviate As Boolean = True
        Dim bRicNConsegnate As Boolean = True
        Dim strImportType As String = ""
        Dim intAcqStartID As Integer = 0
        Dim intAcqSingoloIdDoc As Integer = 0

        Try
            ' Returns at once while oCleFaep reports that processing is already running, so two
            ' imports never overlap.
            If oCleFaep.bInElaborazione Then Exit Sub
            If Not oApp.Batch Then
                ' The current grid row is saved first; if that save fails, the import stops before
                ' any state is changed.
                If Save() = False Then Exit Sub

                FRM = New FRMIMPDOCEASY
                FRM.Init(oMenu, oPar, DittaCorrente, Nothing)
                FRM.InitEntity(oCleFaep)
                FRM.ShowDialog()
                ' The parameter object carries results by position: bPar2 to bPar4 are the three
                ' search flags, and strPar1 to strPar3 are the import type, start ID and single
                ' document ID. The last two are text and are converted with NTSCInt.
                If oPar.bPar1 = False Then Exit Sub
                bRicFatt = oPar.bPar2
                bRicNArchiviate = oPar.bPar3
                bRicNConsegnate = oPar.bPar4
                strImportType = oPar.strPar1
                intAcqStartID = NTSCInt(oPar.strPar2)
                intAcqSingoloIdDoc = NTSCInt(oPar.strPar3)
            Else
                ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
            End If

            If Not oApp.Batch Then Me.Cursor = Cursors.WaitCursor
            lblStato.Text = "Importazione in corso"
            ' These three values are set on oCleFaep as state rather than passed as arguments, so
            ' they must be assigned before EsecuzioneDocEasy runs.
            oCleFaep.strImportType = strImportType
            oCleFaep.intAcqStartID = intAcqStartID
            oCleFaep.intAcqSingoloIdDoc = intAcqSingoloIdDoc

            ' The log header is built here, and strLog and strErr are then handed to
            ' EsecuzioneDocEasy; afterwards a non-blank strErr is treated as a failed run.
            strLog += "Acquisizione Fatture Elettroniche Ricevute da DocEasy"
            strLog += vbCrLf & "Ditta : " & DittaCorrente
            strLog += vbCrLf & "Data elaborazione : " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

            oCleFaep.EsecuzioneDocEasy(oApp.Batch, bRicFatt, bRicNArchiviate, bRicNConsegnate, strLog, strErr)

            If Not oApp.Batch Then
                ' On error the message is shown and also appended after a separator line, so the
                ' saved log holds both the progress text and the error.
                If strErr.Trim <> "" Then
                    oApp.MsgBoxErr(strErr)
                    strLog += vbCrLf & "==================================" & vbCrLf & strErr
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If
                If strLog.Trim <> "" Then
                    ' The log is rewritten on every run as ImportFattElettrDocEasy.txt in AscDir,
                    ' then opened with IS_ShowFileOnSbc when IsSbc is set, or otherwise with the
                    ' application associated with .txt files.
                    strSavePath = IO.Path.Combine(oApp.AscDir, "ImportFattElettrDocEasy.txt")
                    File.WriteAllText(strSavePath, strLog)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(strSavePath)
                    Else
                        Process.Start(strSavePath)
                    End If
                End If
                Apri()
            End If

            ' A batch run records its end line and closes the form itself, because no user is
            ' there to close it.
            If oApp.Batch Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                Close()
            End If


        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The dialog exists only in interactive mode, hence the Nothing check; the status
            ' label and cursor are reset only when a UI is present.
            If FRM IsNot Nothing Then FRM.Dispose()
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()
                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the default schedule log SchedBF.txt in AscDir.
    ''' </summary>
    Public Overridable Sub ScriviFileSchedulazioni(text As String)
        ScriviFileSchedulazioni(text, "SchedBF.txt")
    End Sub
    ''' <summary>
    ''' Appends the text on a new line unless the file is missing or already has more than
    ''' MAX_LINEE_FILE_SCHED lines. In either of those cases the file is replaced by this single
    ''' text, which keeps its size bounded. For example, with a limit of 500, a file of 501 lines is
    ''' rewritten with one line. Any exception is caught and discarded.
    ''' </summary>
    Public Overridable Sub ScriviFileSchedulazioni(text As String, NomeFile As String)

        Dim strPathFilSched As String = ""
        Dim bFileOK As Boolean = True

        Try
            strPathFilSched = Path.Combine(oApp.AscDir, NomeFile)
            If File.Exists(strPathFilSched) Then
                ' The whole file is read just to count its lines before each write.
                If File.ReadAllLines(strPathFilSched).Length > MAX_LINEE_FILE_SCHED Then bFileOK = False
            Else
                bFileOK = False
            End If
            If bFileOK Then
                File.AppendAllText(strPathFilSched, vbCrLf & text)
            Else
                File.WriteAllText(strPathFilSched, text)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Overridable Sub tlbImporta_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbImporta.ItemClick
        Try
            Importa()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbImportaDocEasy_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbImportaDocEasy.ItemClick
        Try
            ImportaDocEasy()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbImportaProvider_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbImportaProvider.ItemClick
        Try
            ImportaProvider()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Zoom"
    ''' <summary>
    ''' Picks the zoom by focus. The default accounting model field gets a model lookup. A grid cell
    ''' gets either a supplier lookup or a model lookup filtered by that row's supplier and document
    ''' type. Any other control falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim AppoCtrl As Control = Nothing
        Dim oPar As New CLE__CLDP
        Dim FRMZOOM As New FRMQQZOOM
        Dim oParz As New CLE__CLDP
        Dim DT_Zoom As New DataTable
        Dim strSQLZoom As String = ""
        Dim strWHERE As String = ""
        Dim arrTemp() As String

        Try
            If ed_ModelloContabileDef.Focused Then
                strSQLZoom = oCleFaep.GetModelliSQLZoom_select()
                strWHERE = oCleFaep.GetModelliSQLZoom_Where(DittaCorrente)
                FRMZOOM.b_MultiSelezione = False
                FRMZOOM.NomeDLL = "BNQQMRFP"
                FRMZOOM.arrDescrizioniColonnePersonalizzate = New String() {"codicents|Codice", "tb_descrmodello|Descrizione", "tb_causale|Causale", "tb_tipodocumento|Tipo Doc.", "tb_regauto|Reg.Automatica", "mf_codconto|Conto", "mf_default|Default"}
                FRMZOOM.Init(oMenu, "ZOOMMODELLI", oPar, strSQLZoom, strWHERE, "Codice", "Descrizione", "tb_descrmodello", "Zoom ", DittaCorrente, Nothing, False)
                FRMZOOM.ShowDialog()
                ' strOut is pipe-separated: field 0 is the model code, 1 its description and 4 the
                ' automatic-registration value, whose first character is stored in Tag. An empty
                ' result clears the field and sets Tag to "N". bIsSetByZoom is True only while
                ' these fields are being assigned.
                If oPar.strOut <> "" Then
                    bIsSetByZoom = True
                    arrTemp = Split(oPar.strOut, "|")
                    ed_ModelloContabileDef.Text = arrTemp(0)
                    lbDescrModello.Text = arrTemp(1)
                    ed_ModelloContabileDef.Tag = arrTemp(4).Substring(0, 1)
                Else
                    ed_ModelloContabileDef.Text = ""
                    lbDescrModello.Text = ""
                    ed_ModelloContabileDef.Tag = "N"
                End If
                bIsSetByZoom = False
            Else
                AppoCtrl = NTSFindControlForZoom()
                If AppoCtrl Is Nothing Then Exit Sub
                ' The control type is recognised by its type name containing NTSGrid.
                If AppoCtrl.GetType().ToString.IndexOf("NTSGrid") > -1 Then
                    SetFastZoom(NTSCStr(grvFatt.EditingValue), oPar)
                    If grvFatt.FocusedColumn.Equals(ie_contoBus) Then
                        NTSZOOM.strIn = NTSCStr(grvFatt.EditingValue)
                        oPar.bVisGriglia = True
                        oPar.bTipoProposto = True
                        oPar.strTipo = "F"
                        ' ZOOMANAGRAF is opened on suppliers (strTipo "F") with the current cell
                        ' text, and the cell is written back only if the returned code differs.
                        NTSZOOM.ZoomStrIn("ZOOMANAGRAF", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvFatt.EditingValue) Then
                            grvFatt.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvFatt.FocusedColumn.Equals(ie_codmodellocontabile) Then
                        ' The model list depends on both ie_contobus and ie_tipodocbus, so the
                        ' zoom refuses to open when either is zero or blank.
                        If NTSCInt(grvFatt.NTSGetCurrentDataRow.Item("ie_contobus")) = 0 Or NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_tipodocbus")).Trim() = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 131937409662861805, "Per poter selezionare il modello contabile è necessario aver prima selezionato un fornitore e TipoDoc Business"))
                            Exit Sub
                        End If
                        strSQLZoom = oCleFaep.GetModelliSQL(DittaCorrente, NTSCInt(grvFatt.NTSGetCurrentDataRow.Item("ie_contobus")), NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_tipodocbus")))
                        ' The SQL from GetModelliSQL is rewritten in two ways. tb_codmodello gets
                        ' the alias codicents to match the key column given to Init. tb_regauto
                        ' becomes "Sì" or "No", so taking its first character below gives "S" or
                        ' "N" again (for example, 'S' becomes 'Sì', which becomes "S"). Both
                        ' replacements match only the exact texts "tb_codmodello," and "
                        ' tb_regauto,".
                        strSQLZoom = strSQLZoom.Replace("tb_codmodello,", "tb_codmodello AS codicents,").Replace(" tb_regauto,", " CASE WHEN tb_regauto='S' THEN 'Sì' ELSE 'No' END AS tb_regauto, ")
                        FRMZOOM.b_MultiSelezione = False
                        FRMZOOM.NomeDLL = "BNQQMRFP"
                        FRMZOOM.arrDescrizioniColonnePersonalizzate = New String() {"codicents|Cod.Modello", "tb_descrmodello|Descrizione", "tb_causale|Causale", "tb_tipodocumento|Tipo Doc.", "tb_regauto|Reg.Automatica"}
                        FRMZOOM.Init(oMenu, " ", oPar, strSQLZoom, "", "codicents", "", "", "ZOOM", "", Nothing, False)
                        FRMZOOM.ShowDialog()
                        If oPar.strOut <> "" Then
                            arrTemp = Split(oPar.strOut, "|")
                            ' The row is changed only when a different model is picked: the code
                            ' goes into the cell, the S/N flag goes into xx_regauto, and
                            ' ie_modelloautomatico is set to "N".
                            If arrTemp(0) <> NTSCStr(grvFatt.EditingValue) Then
                                grvFatt.SetFocusedValue(arrTemp(0))
                                grvFatt.NTSGetCurrentDataRow.Item("xx_regauto") = arrTemp(4).Substring(0, 1)
                                grvFatt.NTSGetCurrentDataRow.Item("ie_modelloautomatico") = "N"
                            End If
                        End If
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If FRMZOOM IsNot Nothing Then FRMZOOM.Dispose()
        End Try
    End Sub
#End Region

#Region "Salva"
    ''' <summary>
    ''' Leaving a modified row is cancelled when Save returns False, so the focus stays on the row
    ''' that failed.
    ''' </summary>
    Public Overridable Sub grvFatt_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvFatt.NTSBeforeRowUpdate
        Try
            If Not Save() Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' With no current row there is nothing to save, which counts as success; otherwise the result
    ''' of oCleFaep.Save is returned.
    ''' </summary>
    Public Overridable Function Save() As Boolean
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Return True
            If Not oCleFaep.Save Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub tlbSalvaRiga_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbSalvaRiga.ItemClick
        Try
            Save()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Ripristina"
    Public Overridable Sub tlbRipristinaRiga_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRipristinaRiga.ItemClick
        Try
            ' The pre-check gets sender IsNot Nothing, so a direct call with no sender is told it
            ' did not come from the toolbar. oCleFaep then restores the record at the binding
            ' position under the current filter.
            If grvFatt.NTSRipristinaRigaCorrenteBefore(dcFaep, sender IsNot Nothing) Then
                oCleFaep.Ripristina(dcFaep.Position, dcFaep.Filter)
                grvFatt.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Elimina"
    Public Overridable Sub tlbElimina_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbElimina.ItemClick
        EliminaDocManuale(sender, e)
    End Sub
    ''' <summary>
    ''' bOK chains the steps: a current row must exist, and its ie_id_provider must be "MAN".
    ''' Documents imported through any other provider are refused with a message that names that
    ''' provider.
    ''' </summary>
    Public Overridable Sub EliminaDocManuale(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim strErr As String = ""
        Dim strINum As String = ""
        Dim strLotto As String = ""
        Dim strNumero As String = ""
        Dim strIdSdi As String = ""
        Dim strProvider As String = ""
        Dim b_AnnullaOp As Boolean = False
        Dim strErrCanc As String = ""
        Dim strOperazione As String = ""
        Dim strMsgFinale As String = ""
        Dim bOK As Boolean = True

        Try
            Me.Cursor = Cursors.WaitCursor
            AggiornaBarraStato("Eliminazione del documento selezionato in corso ...")

            If bOK Then
                If grvFatt.NTSGetCurrentDataRow() Is Nothing Then bOK = False
            End If
            If bOK Then
                strINum = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura"))
                strLotto = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_nome_lotto_rif"))
                strNumero = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_numdoc"))
                strIdSdi = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi"))
                strProvider = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_id_provider"))

                strMsgFinale = "Documento: " & strINum & " - N°: " & strNumero
                ' The batch line is added only when the row has a non-blank batch name.
                If strLotto.Trim <> "" Then strMsgFinale += vbCrLf + "Lotto: " & strLotto
                strMsgFinale += vbCrLf
                If strProvider <> "MAN" Then
                    strMsgFinale += "Il documento è stato importato nella consolle tramite : " & strProvider & vbCrLf
                    strMsgFinale += "Possono essere eliminati solo i documenti importati manualmente nella consolle"
                    oApp.MsgBoxInfo(strMsgFinale)
                    bOK = False
                End If
            End If
            If bOK Then
                ' There are four outcomes. A False result with a non-blank strErr shows an error.
                ' A False result with a blank strErr shows nothing. A True result with b_AnnullaOp
                ' shows "abortita". Otherwise the message depends on whether strErrCanc holds
                ' partial errors.
                If Not oCleFaep.CancellazioneFatturaManualeNonCollegata(grvFatt.NTSGetCurrentDataRow(), b_AnnullaOp, strOperazione, strErrCanc, strErr) Then
                    If strErr.Trim <> "" Then
                        strMsgFinale += strErr & vbCrLf & "Eliminazione non eseguita"
                        oApp.MsgBoxErr(strMsgFinale)
                    End If
                Else
                    If b_AnnullaOp Then
                        strMsgFinale = "Eliminazione " & strOperazione & " abortita"
                    Else
                        If strErrCanc <> "" Then
                            strMsgFinale = "Eliminazione " & strOperazione & " eseguita con errori: " & vbCrLf & strErrCanc
                        Else
                            strMsgFinale = "Eliminazione " & strOperazione & " eseguita"
                        End If
                    End If
                    oApp.MsgBoxInfo(strMsgFinale)
                End If
                ' The grid is reloaded once deletion was attempted, whatever the outcome.
                Apri()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            AggiornaBarraStato("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Cursore"
    Public Overridable Sub grvFatt_DoubleClick(sender As Object, e As EventArgs) Handles grvFatt.DoubleClick
        Try
            Conferma()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' A row already accepted by SDI, or whose notification was sent (flag "S" in any case), gets
    ''' both status and reason locked. Otherwise the status follows getStatoModificabile. Exceptions
    ''' here are silently ignored.
    ''' </summary>
    Public Overridable Sub grvFatt_NTSRowColChange(sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvFatt.NTSRowColChange
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_accettatoDaSdi")).ToUpper() = "S" Or NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_notificaInviata")).ToUpper = "S" Then
                ie_stato.Enabled = False
                ie_motivo_rif.Enabled = False
            Else
                If Not getStatoModificabile(NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)), NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato))) Then
                    ie_stato.Enabled = False
                Else
                    GctlSetVisEnab(ie_stato, False)
                End If
                GctlSetVisEnab(ie_motivo_rif, False)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' All toolbar buttons are enabled first and then switched off according to the new row, so
    ''' nothing carries over from the previous row. With no current row they stay enabled.
    ''' </summary>
    Public Overridable Sub grvFatt_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvFatt.NTSFocusedRowChanged
        Dim strTempIdDoc As String = ""
        Try
            tlbApriBNQQFEIM.Enabled = True
            tlbApriBNQQFDIN.Enabled = True
            tlbApriDocMag.Enabled = True
            tlbApriPrimaNota.Enabled = True
            tlbSganciaPrimaNota.Enabled = True
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not getStatoModificabile(NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)), NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato))) Then
                ie_stato.Enabled = False
            Else
                GctlSetVisEnab(ie_stato, False)
            End If
            ' Deleting, deleting via Fs, and editing the download date are allowed only for
            ' manually imported rows (provider "MAN").
            If NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_id_provider")) = "MAN" Then
                tlbElimina.Enabled = True
                tlbEliminaFatturePassiveFs.Enabled = True
                ie_dataScarico.Enabled = True
            Else
                tlbElimina.Enabled = False
                tlbEliminaFatturePassiveFs.Enabled = False
                ie_dataScarico.Enabled = False
            End If
            ' The hand-link flag is editable only while the document has no registration number
            ' (ie_numreg = 0). For the same reason, unlinking from the journal is disabled below
            ' when ie_numreg is 0.
            ie_legataMano.Enabled = (NTSCInt(grvFatt.GetFocusedRowCellValue(ie_numreg)) = 0)

            ' The document preview is refreshed only while the viewer is visible.
            If wbDoc.Visible Then
                ShowFT()
            End If


            If NTSCInt(grvFatt.NTSGetCurrentDataRow.Item("ie_numreg")) = 0 Then
                tlbSganciaPrimaNota.Enabled = False
            End If

            ' When the company option is set, integration self-invoices cannot open the related
            ' documents or the journal entry, so those four buttons are disabled.
            If oCleFaep.bBloccaPrimaNotaAutoIntegra Then
                strTempIdDoc = NTSCStr(grvFatt.NTSGetCurrentDataRow.Item("ie_tipoDoc"))
                If oCleFaep.IsFE_AutofatturaIntegrazione(strTempIdDoc) Then
                    tlbApriBNQQFEIM.Enabled = False
                    tlbApriBNQQFDIN.Enabled = False
                    tlbApriDocMag.Enabled = False
                    tlbApriPrimaNota.Enabled = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns False, meaning the status cannot be edited, only when the company is not PA, the
    ''' focused row has a non-zero business account and its status is "A".
    ''' </summary>
    Public Overridable Function getStatoModificabile(conto As Integer, stato As String) As Boolean
        Try
            If Not oCleFaep.bDittaCorrentePA AndAlso NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)) <> 0 AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato).ToString()) = "A" Then
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function
#End Region

#Region "Conferma"
    Public Overridable Sub cmdRicerca_Click(sender As Object, e As EventArgs) Handles cmdRicerca.Click
        Try
            ' The ID list is replaced with an empty one before Apri(True) reloads the grid.
            oCleFaep.l_idDatiGenerali = New List(Of Integer)
            Apri(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the filters to their widest values: accounts 0 to 999999999, and dates 01/01/1900 to
    ''' 31/12/2099. The year is the current one, unless the DataDocumentoDefaultFePassive parameter
    ''' is read and is not "S", in which case it is 0 (no year filter).
    ''' </summary>
    Public Overridable Sub AnnullaFiltri()
        Try
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            ckEscludiLegateAMano.Checked = True
            edDaRicez.Text = "01/01/1900"
            edARicez.Text = "31/12/2099"
            edDaDataDoc.Text = "01/01/1900"
            edADataDoc.Text = "31/12/2099"
            cmbFiltroStatoContabile.SelectedIndex = 0
            edAnno.Text = Now.Year.ToString
            Dim strPost As String = ""
            Dim strPre As String = ""
            Dim strAdd As String = ""

            If oCleFaep.GetParamFE(DittaCorrente, 0, "DataDocumentoDefaultFePassive", strPost, strPre, strAdd) Then
                If strPost.Trim.ToUpper <> "S" Then edAnno.Text = "0"
            End If


            ' Without call parameters, or with any origin other than DaNonPN, both combos go to
            ' their first entry. With DaNonPN the ElseIf condition is true, so the status is set
            ' to "A" and journal registration to "N".
            If oCallParams Is Nothing OrElse oCallParams.strParam <> CLEHHBUSF.enumFattElettrPassZoomFrom.DaNonPN.ToString Then
                cmbStato.SelectedIndex = 0
                cmbRegPN.SelectedIndex = 0
            ElseIf Not ((oCallParams IsNot Nothing AndAlso oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.DaPN.ToString) Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.DaContabOndemand.ToString) Then
                cmbStato.SelectedValue = "A"
                cmbRegPN.SelectedValue = "N"
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' The Confirm button and a double click on the grid both run Conferma.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            Conferma()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


#End Region
End Class
