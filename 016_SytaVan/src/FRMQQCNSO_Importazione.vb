' Loads orders into the FRMQQCNSO grid from the filter controls, runs the order imports (manual
' file list, folders, and the ImportaNsoPec and ImportaNsoDocEasy sources) and handles toolbar
' actions on the current grid row. All data work is passed to the oCleCnso entity, which fills
' dsNso and holds the bInElaborazione flag. ImportaNsoDocEasy, ImportaNsoPec, ImportaNsoCartelle
' and form closing all refuse to proceed while that flag is set. Salva runs before imports, state
' changes and row moves so that pending grid edits are committed first. In batch mode (oApp.Batch)
' the scheduled imports skip their dialogs, log start and end with ScriviFileSchedulazioni and
' close the form when they finish.
Option Strict Off
Imports System.IO

Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views
Imports System.Diagnostics

Partial Public Class FRMQQCNSO
  Inherits FRM__CHIL

#Region " Componenti Designer NTS "
#End Region

#Region "Lettura Ordini"
  ''' <summary>
  ''' Reloads the grid from the current filter values, returning False when ApriOrdiniNSO fails. If
  ''' an exception occurs, GestErr reports it and the function falls through to the Boolean default,
  ''' False.
  ''' </summary>
  Public Overridable Function LeggiOrdiniNSO() As Boolean
    Try
      Dim lCliDa As Integer
      Dim lCliA As Integer
      Dim lCliEmittenteDa As Integer
      Dim lCliEmittenteA As Integer
      Dim dDaDataDoc As Date = New Date
      Dim dADataDoc As Date = New Date
      Dim dDaDataRicezione As Date = New Date
      Dim dADataRicezione As Date = New Date
      Dim nAnno As Integer
      Dim strCodiceCig As String
      Dim strIdDocumento As String
      Dim strIdOrdine As String = ""
      Dim strProvider As String = ""
      Dim nStato As Integer = 0
      Dim strUserInserimento As String = ""
      Dim strUserAssegnato As String = ""
      Dim dDaDataAssegnazione As Date = New Date
      Dim dADataAssegnazione As Date = New Date
      Dim strTipoReferenze As String = ""
      'carico dati selezione
      lCliDa = NTSCInt(ed_clienteDa.Text)
      lCliA = NTSCInt(ed_ClienteFinoA.Text)
      lCliEmittenteDa = NTSCInt(ed_clienteEmittenteDa.Text)
      lCliEmittenteA = NTSCInt(ed_ClienteEmittenteFinoA.Text)
      dDaDataDoc = NTSCDate(edDaDataDoc.Text)
      dADataDoc = NTSCDate(edADataDoc.Text)
      dDaDataRicezione = NTSCDate(edDaDataRicezione.Text)
      dADataRicezione = NTSCDate(edADataRicezione.Text)
      nAnno = NTSCInt(edAnno1.Text)
      strCodiceCig = edCodiceCig.Text.Trim
      strIdDocumento = edIdEmitente.Text.Trim
      strIdOrdine = edIdOrdine.Text.Trim
      strProvider = NTSCStr(cmbProvider.SelectedValue)
      nStato = NTSCInt(cmbStato.SelectedValue)
      strUserInserimento = NTSCStr(cmbUserInserimento.SelectedValue)
      strUserAssegnato = NTSCStr(cmbUserAssegnato.SelectedValue)
      dDaDataAssegnazione = NTSCDate(edDaDataAssegnazione.Text)
      dADataAssegnazione = NTSCDate(edADataAssegnazione.Text)
      strTipoReferenze = NTSCStr(cmbTipoReferenze.SelectedValue)
      'passo dati
      If oCleCnso.ApriOrdiniNSO(lCliDa, lCliA, lCliEmittenteDa, lCliEmittenteA, dDaDataDoc, dADataDoc, dDaDataRicezione, dADataRicezione, nAnno, strCodiceCig, strIdDocumento, strIdOrdine, strProvider, nStato, strUserInserimento, strUserAssegnato, dDaDataAssegnazione, dADataAssegnazione, strTipoReferenze, dsNso) Then
        ' Binds the grid through dcNso to the orders table inside dsNso, using the table name the
        ' entity exposes, so it always shows the table ApriOrdiniNSO just filled.
        dcNso.DataSource = dsNso.Tables(oCleCnso.NOME_TAB_ORDINI)
        ' Marks the freshly loaded rows as unchanged, so only later edits in the grid count as
        ' pending changes for Salva.
        dsNso.AcceptChanges()
        grNso.DataSource = dcNso
        'Importante perchè se no il datasource è sbagliato
        Bindcontrols()
      Else
        Return False
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
#End Region

#Region "Importazione"
  ''' <summary>
  ''' Imports the given files as one batch. Results come back through the ByRef parameters: bEsito,
  ''' the error text in msgErrore and the log path in strFileLog. Nothing runs unless Salva succeeds
  ''' first, and the grid is reloaded at the end so new orders appear.
  ''' </summary>
  Public Overridable Sub ElaborazioneFileManuale(ByVal strFileNames() As String, ByRef msgErrore As String, ByRef strFileLog As String, ByRef bEsito As Boolean, ByVal dtDataRicezione As Date)
    Me.Cursor = Cursors.WaitCursor
    If Salva() Then
      lblStato.Text = "Importazione in corso"
      ' Lets the status label repaint before the import blocks the UI thread.
      Application.DoEvents()
      Dim lImportati As Integer = 0
      Dim lNonImportati As Integer = 0
      ' Both counters are filled by EsecuzioneManuale through their references, and the summary
      ' text below is built from them, for example "Nso importati: '3'" and "Nso non importati:
      ' '1'".
      bEsito = oCleCnso.EsecuzioneManuale(strFileNames, False, "", dtDataRicezione, "", "", strFileLog, lImportati, lNonImportati, msgErrore)
      Dim messaggio As String = Environment.NewLine & "Nso importati: '" & lImportati.ToString & "'" & _
                                Environment.NewLine & " Nso non importati: '" & lNonImportati.ToString & "'"
      If msgErrore.Trim <> "" Then
        oApp.MsgBoxErr(msgErrore & messaggio)
      Else
        oApp.MsgBoxInfo("Procedura terminata" & messaggio)
      End If
      ' The log is shown with IS_ShowFileOnSbc when the entity reports IsSbc. Otherwise
      ' Process.Start opens it with the program associated with its file type.
      If oCleCnso.IsSbc Then
          IS_ShowFileOnSbc(strFileLog)
      Else
          Process.Start(strFileLog)
      End If
      LeggiOrdiniNSO()
    End If
    Me.Cursor = Cursors.Default
  End Sub
#End Region

  Private Sub NtsBarHelp_ItemClick(sender As Object, e As ItemClickEventArgs)
    ' Simulates an F1 key press so the focused form's usual help handling runs.
    SendKeys.Send("{F1}")
  End Sub

#Region " Private Methods "

  ''' <summary>
  ''' Imports orders through the entity's EsecuzioneNsoDocEasy. Interactively, the options come from
  ''' the FRMIMPNSODOCEASY dialog. In batch mode the import type is "STANDARD" and both IDs stay 0.
  ''' The entity fields strImportType, lAcqStartID and lAcqSingoloIdDoc must be set before
  ''' EsecuzioneNsoDocEasy is called.
  ''' </summary>
  Public Overridable Sub ImportaNsoDocEasy()
    Dim msgErrore As String = ""
    Dim strReport As String
    Dim strNomeFileReport As String
    Dim fNso As FRMIMPNSODOCEASY = Nothing
    Dim clePar As New CLE__CLDP
    Dim strImportType As String = ""
    Dim nAcqStartID As Integer = 0
    Dim lAcqSingoloIdDoc As Integer = 0

    Try
      If oCleCnso.bInElaborazione Then Exit Sub
      If Not oApp.Batch Then
        If Not Salva() Then Exit Sub
        fNso = New FRMIMPNSODOCEASY
        fNso.Init(oMenu, clePar, Me.DittaCorrente, Nothing)
        fNso.InitEntity(oCleCnso)
        fNso.ShowDialog()
        ' clePar is shared with the dialog. The import continues only when bPar1 comes back True,
        ' and strPar1 to strPar3 then carry the import type, the start ID and the single document
        ' ID.
        If Not clePar.bPar1 Then Exit Sub
        strImportType = clePar.strPar1
        nAcqStartID = NTSCInt(clePar.strPar2)
        lAcqSingoloIdDoc = NTSCInt(clePar.strPar3)
      Else
        strImportType = "STANDARD"
        ScriviFileSchedulazioni("Inizio sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
      End If
      If Not oApp.Batch Then Cursor = Cursors.WaitCursor
      oCleCnso.strImportType = strImportType
      oCleCnso.lAcqStartID = nAcqStartID
      oCleCnso.lAcqSingoloIdDoc = lAcqSingoloIdDoc

      ' The report header is built here and handed to EsecuzioneNsoDocEasy, which receives it
      ' together with the error text.
      strReport = "Acquisizione Ordini NSO da DocEasy"

      strReport &= vbCrLf & "Ditta : " & DittaCorrente
      strReport &= vbCrLf & "Data elaborazione : " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

      oCleCnso.EsecuzioneNsoDocEasy(oApp.Batch, strReport, msgErrore)

      If Not oApp.Batch Then
        If msgErrore.Trim <> "" Then
          oApp.MsgBoxErr(msgErrore)
          ' When there is an error, it is appended below a separator line so that the saved report
          ' shows it as well.
          strReport &= vbCrLf & "==================================" & vbCrLf & msgErrore
        Else
          oApp.MsgBoxInfo("Procedura terminata")
        End If

        If strReport.Trim <> "" Then
          strNomeFileReport = System.IO.Path.Combine(oApp.AscDir, "ImportOrdiniNsoDocEasy.txt")
          ' WriteAllText replaces the file, so ImportOrdiniNsoDocEasy.txt in oApp.AscDir holds
          ' only the latest interactive run.
          File.WriteAllText(strNomeFileReport, strReport)
          If oCleCnso.IsSbc Then
            IS_ShowFileOnSbc(strNomeFileReport)
          Else
            Process.Start(strNomeFileReport)
          End If
        End If
      End If

      If oApp.Batch Then
        ScriviFileSchedulazioni("Fine sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
        ' In batch mode the form closes itself. FormClosing still rejects the close while
        ' bInElaborazione is set, but in batch mode it skips Salva.
        Me.Close()
      End If

    Catch ex As Exception
      GestErr(ex, Me)

    Finally
      ' The dialog is released here, whether the run ended early, completed or raised an
      ' exception.
      If Not fNso Is Nothing Then fNso.Dispose()
      If Not oApp.Batch Then
        lblStato.Text = ""
        Application.DoEvents()
        Cursor = Cursors.Default
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Imports orders through EsecuzioneNsoPec for a date range. The default range runs from today
  ''' minus lGiorniLettura days to today. Interactively, the FRMIMPDATERANGE dialog can change that
  ''' range, while batch mode uses the default as is.
  ''' </summary>
  Public Overridable Sub ImportaNsoPec()
    Dim msgErrore As String = ""
    Dim strReport As String = ""
    Dim strNomeFileReport As String
    Dim fNso As FRMIMPDATERANGE = Nothing
    Dim dataDa As Date = New Date(1900, 1, 1)
    Dim dataA As Date = New Date(2099, 12, 31)
    Dim clePar As New CLE__CLDP
    Try
      If oCleCnso.bInElaborazione Then Exit Sub

      'il valore di default della data da deve essere oggi meno i giorni di tolleranza
      dataDa = Date.Today.AddDays(oCleCnso.lGiorniLettura * -1)
      dataA = Date.Today

      If Not oApp.Batch Then
        If Not Salva() Then Exit Sub

        ' The dates go to the dialog as strings through clePar and are parsed back with NTSCDate
        ' once the dialog is confirmed.
        clePar.strPar1 = dataDa.ToString
        clePar.strPar2 = dataA.ToString
        fNso = New FRMIMPDATERANGE
        fNso.Init(oMenu, clePar, Me.DittaCorrente, Nothing)
        fNso.InitEntity(oCleCnso)

        fNso.ShowDialog()
        If Not clePar.bPar1 Then Exit Sub

        dataDa = NTSCDate(clePar.strPar1)
        dataA = NTSCDate(clePar.strPar2)
      Else
        ScriviFileSchedulazioni("Inizio sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
      End If

      If Not oApp.Batch Then Cursor = Cursors.WaitCursor

      ' Unlike ImportaNsoDocEasy, this sets the status label in batch mode as well.
      lblStato.Text = "Importazione in corso"
      Application.DoEvents()

      oCleCnso.EsecuzioneNsoPec(oApp.Batch, dataDa, dataA, strReport, msgErrore)

      If Not oApp.Batch Then
        If msgErrore.Trim <> "" Then
          oApp.MsgBoxErr(msgErrore)
          strReport &= vbCrLf & "==================================" & vbCrLf & msgErrore
        Else
          oApp.MsgBoxInfo("Procedura terminata")
        End If

        ' strReport starts empty in this method, so the file is written only if EsecuzioneNsoPec
        ' or an error message put text into it.
        If strReport.Trim <> "" Then
          strNomeFileReport = System.IO.Path.Combine(oApp.AscDir, "ImportOrdiniNsoPEC.txt")
          File.WriteAllText(strNomeFileReport, strReport)
          If oCleCnso.IsSbc Then
            IS_ShowFileOnSbc(strNomeFileReport)
          Else
            Process.Start(strNomeFileReport)
          End If
        End If
      End If
      If oApp.Batch Then
        ScriviFileSchedulazioni("Fine sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
        Me.Close()
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      If Not fNso Is Nothing Then fNso.Dispose()
      If Not oApp.Batch Then
        lblStato.Text = ""
        Application.DoEvents()
        Cursor = Cursors.Default
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Imports orders through EsecuzioneDaCartelle after the FRMIMPCARTELLE dialog is confirmed, or
  ''' straight away in batch mode. Interactively it reports the imported and rejected counts and
  ''' opens each file path left in listaFiles.
  ''' </summary>
  Public Overridable Sub ImportaNsoCartelle()
    Dim strReport As String
    Dim msgErrore As String = ""
    Dim numOrdiniImportati As Integer = 0
    Dim numOrdiniNonImportati As Integer = 0
    Dim errore As String = ""
    Dim listaFiles As New List(Of String)
    Dim clePar As New CLE__CLDP
    ' These guards come before the Try, so an exception raised by Salva or the dialog is not
    ' handled by this method's GestErr.
    If oCleCnso.bInElaborazione Then Exit Sub

    If Not oApp.Batch Then
      If Not Salva() Then Exit Sub
      Dim fImpCartelle As New FRMIMPCARTELLE
      fImpCartelle.Init(oMenu, clePar, Me.DittaCorrente, Nothing)
      fImpCartelle.InitEntity(oCleCnso)
      fImpCartelle.ShowDialog()
      If Not clePar.bPar1 Then Exit Sub
    Else
      ScriviFileSchedulazioni("Inizio sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
    End If
    If Not oApp.Batch Then Cursor = Cursors.WaitCursor
    Try

    strReport = "Acquisizione Ordini NSO da Cartelle"

    strReport &= vbCrLf & "Ditta : " & DittaCorrente
    strReport &= vbCrLf & "Data elaborazione : " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

    ' listaFiles and both counters are passed to EsecuzioneDaCartelle, which can fill them. The
    ' paths in listaFiles are the ones opened below.
    oCleCnso.EsecuzioneDaCartelle(False, listaFiles, numOrdiniImportati, numOrdiniNonImportati, msgErrore)

    If Not oApp.Batch Then
      Dim messaggio As String = Environment.NewLine & "(NSO) Ordini importati: '" & numOrdiniImportati.ToString & "'" & _
                                Environment.NewLine & " (NSO) Ordini non importati: '" & numOrdiniNonImportati.ToString & "'"
      If msgErrore.Trim <> "" Then
        oApp.MsgBoxErr(msgErrore & messaggio)
        strReport &= vbCrLf & "==================================" & vbCrLf & msgErrore
      Else
        oApp.MsgBoxInfo("Procedura terminata" & messaggio)
      End If

      If oCleCnso.IsSbc Then
        For Each blogfile As String In listaFiles
          ' A path is opened only when the file exists on disk, so entries with no file behind
          ' them are skipped without error.
          If System.IO.File.Exists(blogfile) Then
            IS_ShowFileOnSbc(blogfile)
          End If
        Next
      Else
        For Each blogfile As String In listaFiles
          If System.IO.File.Exists(blogfile) Then
            Process.Start(blogfile)
          End If
        Next
      End If
    End If

    If oApp.Batch Then
      ScriviFileSchedulazioni("Fine sched. import ordini NSO - ora: " & Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
      Me.Close()
    End If

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      If Not oApp.Batch Then Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Reads the scheduling type from the parameter file named by oApp.AvvioProgrammaParametri, which
  ''' holds KEY=VALUE lines. The key match ignores case, and the last TIPO_SCHEDULAZIONE line wins.
  ''' If the key is missing, 0 is converted. If reading the file fails, GestErr reports it and the
  ''' enum default is returned.
  ''' </summary>
  Public Overridable Function GetTipoSchedulazione() As TipoSchedulazione
    Dim nTipoSchedulazione As Integer = 0
    Dim tipoImport As TipoSchedulazione = TipoSchedulazione.IMPORT_DA_PEC
    Try
      Using sr As New StreamReader(oApp.AvvioProgrammaParametri)
        Do While Not sr.EndOfStream
          Dim row As String = sr.ReadLine
          ' The line is split on every '=', so rowParts(1) is the text between the first and
          ' second '='. For "TIPO_SCHEDULAZIONE=2" it is "2".
          Dim rowParts() As String = row.Split("="c)
          Select Case rowParts(0).ToUpper
            Case "TIPO_SCHEDULAZIONE"
              nTipoSchedulazione = NTSCInt(rowParts(1))

          End Select
        Loop
      End Using

      Try
        tipoImport = CType(nTipoSchedulazione, TipoSchedulazione)
      Catch ex As Exception
        tipoImport = TipoSchedulazione.IMPORT_DA_PEC
      End Try

      Return tipoImport
    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Function

#Region "Salvataggio"
  ''' <summary>
  ''' Commits pending edits and saves the current row through oCleCnso.Save. Imports, state changes,
  ''' row moves and form closing all go through this method before they proceed.
  ''' </summary>
  Public Overridable Function Salva() As Boolean
    Try
      ' Pushes the focused editor's value into its binding before the grid cell is closed. Without
      ' this, a value still being typed would not be saved.
      ValidaLastControl()
      'chiudo la cella corrente
      grvNso.NTSSalvaCella()
      ' With no current row there is nothing to save, and the method counts that as success.
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Return True
      If Not oCleCnso.Save() Then Return False
      Return True
    Catch ex As Exception
      ' After an exception the cursor is reset here, because callers that set WaitCursor may not
      ' reach their own reset. The function then returns its default, False.
      Me.Cursor = Cursors.Default
      GestErr(ex, Me)
    End Try
  End Function

  Private Sub tlbSalvaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaRiga.ItemClick
    Salva()
  End Sub

  ''' <summary>
  ''' A failed save cancels the row update, so the user stays on the row that could not be saved.
  ''' </summary>
  Public Overridable Sub grvNso_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvNso.NTSBeforeRowUpdate
    Try
      If Not Salva() Then
        e.Allow = False
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  Private Sub FRMQQCNSO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Closing is refused while an import is running, so the entity is not disposed in the middle
    ' of a run.
    If oCleCnso.bInElaborazione Then
      oApp.MsgBoxErr(oApp.Tr(Me, 128744093853082000, "Attendere il termine dell'elaborazione prima di chiudere il programma"))
      e.Cancel = True
      Exit Sub
    End If
    ' Batch runs close the form themselves after importing, so no save is attempted here.
    If oApp.Batch Then
      Exit Sub
    End If
    If Not Salva() Then
      e.Cancel = True
    End If
  End Sub
#End Region

#End Region

#Region "New"

  Private Sub tlbRipristinaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristinaRiga.ItemClick
    Try
      ' The last argument tells NTSRipristinaRigaCorrenteBefore whether a sender was supplied. The
      ' entity then restores the row at the binding source's current position, using its current
      ' filter.
      If grvNso.NTSRipristinaRigaCorrenteBefore(dcNso, IIf(sender Is Nothing, False, True)) Then
        oCleCnso.Ripristina(dcNso.Position, dcNso.Filter)
        grvNso.NTSRipristinaRigaCorrenteAfter()
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Runs only when there is a current row and only after a successful save, so unsaved edits are
  ''' committed before SetChiudi_A_Saldo acts on that row.
  ''' </summary>
  Private Sub tlbViewSetStatoSaldo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewSetStatoSaldo.ItemClick
    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Return
      If Not Salva() Then Return
      oCleCnso.SetChiudi_A_Saldo(grvNso.NTSGetCurrentDataRow)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same guard as the saldo action: there must be a current row and Salva must succeed
  ''' before RipristinaStatoOrdine runs.
  ''' </summary>
  Public Overridable Sub tlbViewRipristinaStato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewRipristinaStato.ItemClick
    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      If Not Salva() Then Exit Sub
      oCleCnso.RipristinaStatoOrdine(grvNso.NTSGetCurrentDataRow)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  Private Sub tlbDownloadAllegati_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbDownloadAllegati.ItemClick

    Dim msgErrore As String = ""

    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      Me.Cursor = Cursors.WaitCursor

      ' A message appears only when ScaricaAllegati returns False. It starts with "Procedura
      ' terminata" followed by the error text.
      If Not oCleCnso.ScaricaAllegati(grvNso.NTSGetCurrentDataRow(), msgErrore) Then
        oApp.MsgBoxInfo("Procedura terminata " & msgErrore)
      End If

    Catch ex As Exception
      GestErr(ex, Me)

    Finally
      Me.Cursor = Cursors.Default

    End Try

  End Sub

  Private Sub tlbDownloadAllegati_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tlbDownloadAllegati.CheckedChanged

  End Sub

  ''' <summary>
  ''' Only checks for a current row and switches the cursor, with no other action.
  ''' </summary>
  Private Sub tlbViewXML_ItemClick(sender As Object, e As ItemClickEventArgs)

    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      Me.Cursor = Cursors.WaitCursor

    Catch ex As Exception
      GestErr(ex, Me)

    Finally
      Me.Cursor = Cursors.Default

    End Try

  End Sub
#End Region

#Region "tlbApriImpegnoCliente"
  Private Sub tlbApriImpegnoCliente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriImpegnoCliente.ItemClick
    ApriImpegno()
  End Sub
#End Region

#Region "tlbApriCliente"
  Private Sub ApriCliente()
    Dim strComando As String = ""
    Dim idCliente As Integer = 0

    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      ' A value of 0 in or_conto_bus_Intestatario_fattura is treated as "no customer", and nothing
      ' is opened.
      idCliente = NTSCInt(grvNso.NTSGetCurrentDataRow()("or_conto_bus_Intestatario_fattura"))

      If idCliente = 0 Then
        Exit Sub
      End If

      ' Example: customer 1234 gives the command "APRI;C;1234", which is passed to the FRM__CLIE
      ' child form started through oMenu.RunChild.
      strComando = "APRI;C;" & idCliente.ToString

      oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, _
                     strComando, False, True)

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  Private Sub tlbapricliente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbapricliente.ItemClick
    ApriCliente()
  End Sub
#End Region

#Region "tlbViewVeloce"
  Private Sub tlbViewVeloce_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbViewVeloce.ItemClick
    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      Cursor = Cursors.WaitCursor
      ' Renders the current order from four of its columns: codditt, or_id, or_issue_date and
      ' or_buyer_customer_party_endpoint_id.
      oCleCnso.ocleBusf.NSO_Renderizzazione(NTSCStr(grvNso.NTSGetCurrentDataRow().Item("codditt")), NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_id")), NTSCDate(grvNso.NTSGetCurrentDataRow().Item("or_issue_date")), NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_buyer_customer_party_endpoint_id")), False)
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub
#End Region

#Region "tlbApriOrdineCollegato"
  Private Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick
    Try
      If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      Dim arr() As String
      Cursor = Cursors.WaitCursor
      ' xx_reference is read as '#'-separated parts, and at least four are required. Example:
      ' "A#B#C#D" puts A in the order ID field, C in the issuer ID field and B as both date
      ' bounds, so the filter covers that single day. Part D is not used.
      arr = NTSCStr(grvNso.NTSGetCurrentDataRow().Item("xx_reference")).Split("#"c)
      If arr.Length > 3 Then
        ' Only the filter fields are filled here. The grid changes once LeggiOrdiniNSO runs with
        ' these values.
        edIdOrdine.Text = arr(0)
        edIdEmitente.Text = arr(2)
        edDaDataDoc.Text = NTSCDate(arr(1)).ToShortDateString()
        edADataDoc.Text = NTSCDate(arr(1)).ToShortDateString()
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub tlbApriOrdineCollegato_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tlbApriOrdineCollegato.CheckedChanged

  End Sub
#End Region

#Region "Item &Bindcontrols, Apri Impegno/Crea Impegno/Crea Template"

  ''' <summary>
  ''' Renders the current order the same way as tlbViewVeloce and then calls CreaImpegno. All
  ''' exceptions from either step are reported through GestErr.
  ''' </summary>
  Private Sub tlbViewApriCreaImpegno_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbViewApriCreaImpegno.ItemClick
    Try

      Cursor = Cursors.WaitCursor

      oCleCnso.ocleBusf.NSO_Renderizzazione(NTSCStr(grvNso.NTSGetCurrentDataRow().Item("codditt")), NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_id")), NTSCDate(grvNso.NTSGetCurrentDataRow().Item("or_issue_date")), NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_buyer_customer_party_endpoint_id")), False)
      CreaImpegno()

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

#End Region

End Class
