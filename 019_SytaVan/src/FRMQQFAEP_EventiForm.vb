' Handles the life cycle and toolbar actions of a grid that lists incoming electronic invoices:
' gating and setting up the form, loading the list with its filters, and starting the various
' imports. Form events hand the work to oCleFaep, which returns results through ByRef strings; the
' form turns them into message boxes or text files under oApp.AscDir. When oApp.Batch is set with
' startup parameters, ActivatedFirst hides the form, reads a scheduling type from the parameter
' file and runs one import path. The presence of oCallParams switches the form into a lookup mode
' with a reduced toolbar and fixed filters. The shared flag oCleFaep.bInElaborazione stops a
' second import from starting and stops the form from closing while one is running.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP.APP_ERR_LEVEL
Imports SytaVan.CLN__STD.TASTI_FUNZIONE
Imports DevExpress.XtraGrid.View
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__FUNZ
Imports SytaVan.CLS__ASPT
Imports SytaVan.CLS__GPGE
Imports System.IO
Imports DevExpress.XtraEditors
Imports SytaVan.NTSPreview
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLEHHBUSF
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports Newtonsoft.Json
Imports SytaVan.CLS_FATTELETT_MOD


Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL
    ''' <summary>
    ''' Routes entity notifications by TipoEvento. "hhntsp_apri_file_sbc" shows the file named in
    ''' e.Message through IS_ShowFileOnSbc, "AGGLBLS" writes the message into the status bar, and
    ''' any other type goes to the base form handler. Exceptions are reported with GestErr instead
    ''' of being passed back to the entity.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            ElseIf e.TipoEvento = "AGGLBLS" Then
                AggiornaBarraStato(NTSCStr(e.Message))

            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl+Alt+F5, with Shift not held, creates BNQQFAEP.BUB in oApp.AscDir as an empty file. If
    ''' the file already exists the user is asked first, and answering No leaves it untouched.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F5 And e.Control = True And e.Alt = True And e.Shift = False Then
                If File.Exists(oApp.AscDir & "\BNQQFAEP.BUB") Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & oApp.AscDir & "\BNQQFAEP.BUB|: sovrascriverlo?")) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
                Dim writer As StreamWriter
                ' Opening with append set to False truncates an existing file to zero length, and
                ' flushing and closing at once leaves it empty.
                writer = New StreamWriter(oApp.AscDir & "\BNQQFAEP.BUB", False)
                writer.Flush()
                writer.Close()
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744371685129000, "Creato file |" & oApp.AscDir & "\BNQQFAEP.BUB| correttamente"))
                ' Marking the key as handled keeps it from being processed further.
                e.Handled = True
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Controls are initialised and role settings applied before the module and licence checks.
    ''' Each check that fails closes the form and is followed by Exit Sub, so no further setup runs
    ''' on a form that is closing.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.InitControls()

            Me.NTSCorreggiTabIndex(Me)

            Me.GctlSetRoules()

            ' Opened on its own (no call parameters), the form needs the electronic-invoicing
            ' module. When another program opens it, this check is skipped.
            If oCallParams Is Nothing AndAlso Not oCleFaep.ocleBusf.IsModuloFatturazioneElettronicaAbilitato Then
                oApp.MsgBoxErr("Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Me.Close()
                Exit Sub
            End If

            ' Lookup mode: the state filter is fixed to "A", the editing, import, delete and tool
            ' buttons are hidden, and cmdConferma is shown.
            If Not (oCallParams Is Nothing) Then
                cmbStato.SelectedValue = "A"
                cmbStato.Enabled = False

                tlbSalvaRiga.Visible = False
                tlbImporta.Visible = False
                tlbImportaDocEasy.Visible = False
                tlbElimina.Visible = False
                tlbEliminaFatturePassiveFs.Visible = False
                tlbRipristinaRiga.Visible = False
                tlbViewNotifiche.Visible = False
                tlbStrumenti.Visible = False
                Me.cmdConferma.Visible = True

                ' ctlPar2 sets both ends of the account range, so a value such as 123 limits the
                ' list to account 123 alone. Zero leaves both range fields as they are.
                Dim nCodCau As Integer = NTSCInt(oCallParams.ctlPar2)
                If nCodCau <> 0 Then
                    Me.edDaConto.Text = nCodCau.ToString()
                    Me.edAConto.Text = nCodCau.ToString()
                End If

                ' strParam names the caller. For manually linked documents, the causale is stored
                ' in codCausaleContab and both the exclude-linked and registration filters are
                ' locked. For FromApriPn and FromNuovoPn the same filters are set but remain
                ' editable, and bEscludiDocumentiCollegati is raised; Apri later passes that flag
                ' to ApriElencoFattElettr.
                If oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.FromDocumentiCollegatiManualmente.ToString Then
                    codCausaleContab = NTSCInt(oCallParams.dPar1)
                    Me.ckEscludiLegateAMano.Checked = True
                    Me.ckEscludiLegateAMano.Enabled = False
                    Me.cmbRegPN.SelectedValue = "N"
                    Me.cmbRegPN.Enabled = False

                ElseIf oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.FromApriPn.ToString Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.FromNuovoPn.ToString Then
                    Me.cmbRegPN.SelectedValue = "N"
                    Me.ckEscludiLegateAMano.Checked = True
                    bEscludiDocumentiCollegati = True
                End If
            Else

                Me.cmdConferma.Visible = False
                Me.ckEscludiLegateAMano.Checked = False

            End If

            ' The view button depends on the integration module. The archive button additionally
            ' needs the archive module.
            If oCleFaep.ocleBusf.IsModuloIntegrazioneAbilitato("FRMQQFAEP_Load") Then
                If oCleFaep.ocleBusf.IsModuloArchiAbilitato() Then
                    Me.GctlSetVisEnab(Me.tlbArchivia, True)
                Else
                    Me.tlbArchivia.Visible = False
                End If
                Me.GctlSetVisEnab(Me.tlbVisualizza, True)
            Else
                Me.tlbArchivia.Visible = False
                Me.tlbVisualizza.Visible = False
            End If

            ' Both delete buttons start disabled in every mode.
            Me.tlbElimina.Enabled = False
            Me.tlbEliminaFatturePassiveFs.Enabled = False
            Me.tlbApriBNQQFEIM.Visible = False

            ' tlbApriBNQQFEIM stays hidden unless GetBusVer succeeds and reports 22012 or more. A
            ' failed lookup leaves nBusVer at 0, so the button stays hidden.
            Dim nBusVer As Integer = 0
            If oCleFaep.ocleBusf.GetBusVer(nBusVer) Then
                If nBusVer >= 22012 Then
                    Me.tlbApriBNQQFEIM.Visible = True
                End If
            End If

            ' Three initialisation gates run in sequence, and the first False result closes the
            ' form. VerificaComponentiBf also updates the database and the FE parameters as a side
            ' effect.
            If oCleFaep.Init_BusinessFile = False Then
                Me.Close()
                Exit Sub
            End If

            If VerificaComponentiBf() = False Then
                Me.Close()
                Exit Sub
            End If

            If oCleFaep.Init_ModuliLicenza() = False Then
                Me.Close()
                Exit Sub
            End If


            ' The first call passes "(qualsiasi)" and binds its table to the filter combo. The
            ' second passes an empty string and binds to the edit combo and to the
            ' ie_statocontabile column editor. Apri reads the filter combo's SelectedValue with
            ' CInt, so the cod values of that table must convert to integers.
            Dim nomeTab As String = ""
            Dim dt As DataTable = Nothing
            GetDataTableStatiContabili("(qualsiasi)", nomeTab, dt)
            Me.cmbFiltroStatoContabile.DataSource = dt
            Me.cmbFiltroStatoContabile.ValueMember = "cod"
            Me.cmbFiltroStatoContabile.DisplayMember = "val"

            GetDataTableStatiContabili("", nomeTab, dt)
            Me.cmbStatoContabile.DataSource = dt
            Me.cmbStatoContabile.DisplayMember = "val"
            Me.cmbStatoContabile.ValueMember = "cod"
            Me.ie_statocontabile.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131921938674606966, "Stati Contabili"), dt, "val", "cod")

            Dim bEsito As Boolean = Nothing
            Dim strMex As String = Nothing
            ' A False result here only shows strMex as information, and the form stays open.
            If oCleFaep.VerificaFEPassive(bEsito, strMex) = False Then
                oApp.MsgBoxInfo(strMex)
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs the database and FE-parameter updates first, then checks the version, using this
    ''' assembly's name and version. It returns False, which makes Load close the form, only when
    ''' VerificaVersioneDll returns True and also sets bEsito. A failed check, or bEsito left False,
    ''' returns True.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean

        Dim lProgRelease As Integer = 0
        Dim lProgReleaseDll As Integer = 0

        Dim sNomeDll As String = GetType(FRMQQFAEP).Assembly.GetName.Name
        Dim sVerDll As String = GetType(FRMQQFAEP).Assembly.GetName.Version.ToString
        Dim sMessaggio As String = ""

        oCleFaep.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
        oCleFaep.AggiornaParametriFe()
        Dim bEsito As Boolean = Nothing
        If oCleFaep.VerificaVersioneDll(sNomeDll, sVerDll, sMessaggio, bEsito) AndAlso bEsito Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Runs the folder-based scheduled import and then closes the form. Exceptions are caught
    ''' silently, so in batch mode no error dialog appears, and the Close call is skipped when the
    ''' import throws.
    ''' </summary>
    Public Overridable Sub EsecuzioneSchedulataBatch()
        Try
            oCleFaep.EsecuzioneSchedulata()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once if an import is already running or the program is not in batch mode. The log
    ''' name gets the suffix yyyy_MM_dd_HH_mm_ss plus .txt, so each run writes its own file. The log
    ''' holds a start line, the error and output text of the run, and an end line.
    ''' </summary>
    Public Overridable Sub EsecuzioneSchedulataBatchDocEasy()
        Dim strErr As String = ""
        Dim outMsg As String = ""
        Dim sFileDaScrivere As String = "Schedulazione_BF_Doceasy"
        Try

            If oCleFaep.bInElaborazione Then
                Exit Sub
            End If
            If oApp.Batch = False Then
                Exit Sub
            End If

            sFileDaScrivere = sFileDaScrivere & DateTime.Now.ToString("yyyy_MM_dd_HH_mm_ss") + ".txt"

            ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive  tramite doceasy - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), sFileDaScrivere)

            ' The import type is set on the entity before the run starts.
            oCleFaep.strImportType = "STANDARD"
            oCleFaep.EsecuzioneDocEasy(oApp.Batch, True, True, True, strErr, outMsg)

            ScriviFileSchedulazioni(strErr + Environment.NewLine + outMsg, sFileDaScrivere)

            ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive  tramite doceasy - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), sFileDaScrivere)

            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The SFTP selector and the escomp fields are reset at every first activation, before the mode
    ''' is chosen.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Dim result As Integer = 0
        Try
            'NASCONDO IE_SELEZIONASFTP
            Me.ie_selezionasftp.Visible = False

            edEscomp.Text = ""
            lbEscompDesc.Text = ""

            ' In batch mode with startup parameters, the form is made invisible and moved to
            ' -10000,-10000 so nothing appears on screen. Any scheduling type not listed closes
            ' the form straight away.
            If oApp.Batch And oApp.AvvioProgrammaParametri.Trim() <> "" Then
                Me.Visible = False 'Apro una form bianca su cui non visualizzo niente
                Me.Top = -10000
                Me.Left = -10000
                result = GetTipoSchedulazione()
                If result = TipoSchedulazione.IMPORT_DA_PEC Then
                    Me.Importa()
                ElseIf result = TipoSchedulazione.IMPORT_DA_CARTELLA Then
                    EsecuzioneSchedulataBatch()
                ElseIf result = TipoSchedulazione.IMPORT_DA_PROVIDER Then
                    EsecuzioneSchedulataBatchFE_PassiveProvider()
                ElseIf result = TipoSchedulazione.IMPORT_DA_DOCEASY Then
                    EsecuzioneSchedulataBatchDocEasy()
                Else
                    Me.Close()
                End If
            Else
                ' In lookup mode the list opens at once, with strPar1 and strPar2 passed as the
                ' specific invoice name and SDI id.
                If oCallParams IsNot Nothing Then
                    Apri(oCallParams.strPar1, oCallParams.strPar2, False)
                Else
                    ' bGestioneProviderDocEasy swaps tlbImporta for tlbImportaDocEasy, and
                    ' bGestioneProvider then overrides both. For example, with both flags True,
                    ' only tlbImportaProvider stays visible.
                    Me.tlbImporta.Visible = IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProviderDocEasy, False, True)
                    Me.tlbImportaDocEasy.Visible = IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProviderDocEasy, True, False)
                    Me.tlbImportaProvider.Visible = IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProvider, True, False)
                    If Me.tlbImportaProvider.Visible Then
                        Me.tlbImportaDocEasy.Visible = False
                        Me.tlbImporta.Visible = False
                    End If


                    ' The SFTP selector, hidden at the start of this handler, comes back only when
                    ' bGestioneSFTP is set.
                    If IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneSFTP, True, False) Then
                        Me.ie_selezionasftp.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the file named by AvvioProgrammaParametri as key=value lines, matching the key without
    ''' regard to case. For example, "tipo_schedulazione=2" yields 2. If the key appears more than
    ''' once, the last value wins. If it is missing, result stays 0. Text after a second "=" on a
    ''' line is ignored.
    ''' </summary>
    Public Overridable Function GetTipoSchedulazione() As TipoSchedulazione
        Dim result As Integer = 0
        Dim tipo As TipoSchedulazione = TipoSchedulazione.IMPORT_DA_PEC
        Dim element As String() = Nothing
        Try
            Using sr As New StreamReader(oApp.AvvioProgrammaParametri)
                While Not sr.EndOfStream
                    element = sr.ReadLine.Split("="c)
                    Select Case element(0).ToUpper
                        Case "TIPO_SCHEDULAZIONE"
                            result = NTSCInt(element(1))
                    End Select
                End While
            End Using

            Try
                ' Converting the integer to the enum does not check the range, so an undefined
                ' number passes through unchanged, and ActivatedFirst's final Else then closes the
                ' form.
                tipo = result
            Catch ex As Exception
                tipo = TipoSchedulazione.IMPORT_DA_PEC
            End Try
            Return tipo
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Closing is refused while an import is running. In interactive mode, Save must also succeed
    ''' or the close is cancelled. Batch runs skip the save.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If oCleFaep.bInElaborazione Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128744093853082000, "Attendere il termine dell'elaborazione prima di chiudere il programma"))
                e.Cancel = True
                Exit Sub
            End If

            If Not oApp.Batch Then
                If Not Me.Save Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    ''' <summary>
    ''' Releases the licence modules and notifies the entity that the form is closing. Errors are
    ''' ignored so the close always completes.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            oCleFaep.Release_ModuliLicenza()
            oCleFaep.ocleBusf.ChiusuraForm()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Help is opened by sending an F1 keystroke to the focused window.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the full list with no specific invoice and without resetting l_idDatiGenerali.
    ''' </summary>
    Public Overridable Sub Apri()
        Try

            Apri("", "", False)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the parameterless overload, except that a True argument clears l_idDatiGenerali
    ''' after loading.
    ''' </summary>
    Public Overridable Sub Apri(daFiltra As Boolean)
        Try
            Apri("", "", daFiltra)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl commits any pending edit before Save. If Save fails, the list is not
    ''' reloaded. All filter fields go to ApriElencoFattElettr, which fills dsFaep; the grid is
    ''' bound through dcFaep only when that call succeeds.
    ''' </summary>
    Public Overridable Sub Apri(nomeFattSpecifica As String, idSdiFattSpecifica As String, daFiltra As Boolean)
        Try

            ValidaLastControl()

            If Not Save() Then Exit Sub



            If Not oCleFaep.ApriElencoFattElettr(
                     NTSCInt(edDaConto.Text),
                     NTSCInt(edAConto.Text),
                     cmbStato.SelectedValue, cmbRegPN.SelectedValue,
                    ckEscludiLegateAMano.Checked, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati,
                    CInt(cmbFiltroStatoContabile.SelectedValue.ToString()),
                   dsFaep, NTSCDate(edDaRicez.Text), NTSCDate(edARicez.Text), NTSCDate(edDaDataDoc.Text), NTSCDate(edADataDoc.Text),
                   NTSCInt(edAnno.Text)) Then
                Exit Sub
            End If

            ' The preview type goes back to the first entry on every reload.
            Me.cmbTipoAnteprima.SelectedIndex = 0

            dcFaep.DataSource = dsFaep.Tables(NOME_TAB)
            grFatt.DataSource = dcFaep

            ' The first row gets focus only when the list is not empty.
            If dsFaep.Tables(NOME_TAB).Rows.Count > 0 Then
                grvFatt.NTSMoveFirstRowColunn() ' MoveFirst
                grvFatt.Focus()
            End If

            Me.SetNumRigheTrovate()

            If daFiltra Then
                ' When daFiltra is set, l_idDatiGenerali gets a new empty list after the reload.
                oCleFaep.l_idDatiGenerali = New List(Of Integer)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a single invoice into dsFaep. Unlike Apri, it does not call Save and applies no
    ''' filters.
    ''' </summary>
    Public Overridable Sub ApriSingolaFattElettr(nomeFattSpecifica As String, idSdiFattSpecifica As String)
        Try
            If Not oCleFaep.ApriSingolaFattElettr(nomeFattSpecifica, idSdiFattSpecifica, dsFaep) Then
                Exit Sub
            End If

            dcFaep.DataSource = dsFaep.Tables(NOME_TAB)
            grFatt.DataSource = dcFaep

            If dsFaep.Tables(NOME_TAB).Rows.Count > 0 Then
                grvFatt.NTSMoveFirstRowColunn() ' MoveFirst
                grvFatt.Focus()
            End If

            Me.SetNumRigheTrovate()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The start line is written in interactive mode too. There is no Catch, so exceptions reach
    ''' the caller after Finally has reset the label and cursor.
    ''' </summary>
    Public Overridable Sub ImportaFEPassive_Manuale()

        Dim msgFinale As String = ""
        Dim outMsg As String = ""
        Dim existFile As String = ""

        ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))

        Try
            If Not oApp.Batch Then
                Me.Cursor = Cursors.WaitCursor
            End If

            lblStato.Text = "Importazione in corso"
            ' DoEvents lets the label repaint before the long call blocks the UI thread.
            Application.DoEvents()

            oCleFaep.EsecuzioneImportFE_PassiveManuale(True, msgFinale)

            If Not oApp.Batch Then
                If msgFinale.Trim() <> "" Then
                    oApp.MsgBoxErr(msgFinale)
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If

                ' A non-empty msgFinale is also saved to ImportFattElettrMassiva.txt and opened,
                ' through IS_ShowFileOnSbc when IsSbc is set, otherwise with the default
                ' application.
                If msgFinale.Trim <> "" Then
                    existFile = Path.Combine(oApp.AscDir, "ImportFattElettrMassiva.txt")
                    File.WriteAllText(existFile, msgFinale)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(existFile)
                    Else
                        Process.Start(existFile)
                    End If
                End If

                Apri()
            End If


            If oApp.Batch Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                Me.Close()
            End If

            ' Exit Sub inside Try still runs the Finally block.
            Exit Sub
        Finally
            If Not oApp.Batch Then
                lblStato.Text = ""
                Me.Cursor = Cursors.Default
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Imports by date range and source. In batch mode it uses the default range and all three
    ''' sources. In interactive mode it first calls Save, then lets FRMDATERANGE edit the range and
    ''' the three source flags.
    ''' </summary>
    Public Overridable Sub Importa()
        Dim msgFinale As String = ""
        Dim outMsg As String = ""
        Dim existFile As String = ""
        ' These initial values are overwritten before they are used.
        Dim daData As DateTime = New DateTime(1900, 1, 1)
        Dim aData As DateTime = New DateTime(2099, 12, 31)
        Dim oDpMsg As New CLE__CLDP

        ''LETTURA DA MAIL BOX FE
        Dim bLetturaDaPosizioneFeMail As Boolean = True
        Dim bLetturaDaSdiGatewayArrivodoc As Boolean = True
        Dim bLetturaDaSdiGatewayScartifatt As Boolean = True

        Try

            If oCleFaep.bInElaborazione Then Exit Sub

            ' Default range: giorniLettura days back up to today. For example, with 30 the range
            ' runs from today minus 30 days to today.
            daData = DateTime.Today.AddDays(oCleFaep.giorniLettura * -1)
            aData = DateTime.Today

            If Not oApp.Batch Then
                If Not Save() Then Exit Sub

                oDpMsg.strPar1 = daData.ToString()
                oDpMsg.strPar2 = aData.ToString()

                Dim oForm As New FRMDATERANGE()
                oForm.Init(oMenu, oDpMsg, MyBase.DittaCorrente)
                oForm.InitEntity(oCleFaep)
                oForm.ShowDialog()
                ' The dialog reports back through oDpMsg. bPar1 False means it was cancelled,
                ' while strPar1/strPar2 return the dates and bPar2 to bPar4 the three sources.
                If Not oDpMsg.bPar1 Then Exit Sub    'premuto annulla

                daData = NTSCDate(oDpMsg.strPar1)
                aData = NTSCDate(oDpMsg.strPar2)
                bLetturaDaPosizioneFeMail = oDpMsg.bPar2
                bLetturaDaSdiGatewayArrivodoc = oDpMsg.bPar3
                bLetturaDaSdiGatewayScartifatt = oDpMsg.bPar4

            Else
                ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
            End If

            If Not oApp.Batch Then
                Me.Cursor = Cursors.WaitCursor
            End If

            lblStato.Text = "Importazione in corso"
            Application.DoEvents()
            oCleFaep.Esecuzione(oApp.Batch, bLetturaDaPosizioneFeMail, bLetturaDaSdiGatewayArrivodoc, bLetturaDaSdiGatewayScartifatt, daData, aData, outMsg, msgFinale)

            ' A non-empty msgFinale is shown as an error; otherwise a completion message appears.
            ' outMsg is handled separately: when non-empty it is written to ImportFattElettr.txt
            ' and opened.
            If Not oApp.Batch Then
                If msgFinale.Trim() <> "" Then
                    oApp.MsgBoxErr(msgFinale)
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If

                If outMsg.Trim() <> "" Then
                    existFile = Path.Combine(oApp.AscDir, "ImportFattElettr.txt")
                    File.WriteAllText(existFile, outMsg)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(existFile)
                    Else
                        Process.Start(existFile)
                    End If
                End If

                ' The list is reloaded so that newly imported invoices appear.
                Apri()
            End If

            ' Batch runs write the end line and close the form, which is how a scheduled run ends.
            If oApp.Batch Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                Me.Close()
            End If

            Exit Sub

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()

                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Takes one of two routes depending on IsArchivaProviderAbilitato. The archiving route is
    ''' handled entirely by EsecuzioneProviderArchiva. The other route gets a list of directories
    ''' from EsecuzioneProvider, imports each directory's non-.txt files with EsecuzioneManuale, and
    ''' then removes the directories left empty.
    ''' </summary>
    Public Overridable Sub ImportaProvider()
        Dim msgFinale As String = ""
        Dim strQueryResult As String = ""
        Dim outMsg As String = ""
        Dim selectedPath As String = ""
        Dim currentDayFile As String = ""

#Region "Aggiornamento 20201202"
        Dim sFileToProcess As String = ""
        Dim lstDir As List(Of String) = Nothing
        Dim arrFiles() As String = Nothing
        Dim lstSubFiles As List(Of String)
        Dim directoryToProcess As String = ""
        Dim errorMessage As String = ""
        Dim strQueryResultProvider As String = ""
        Dim outMsgProvider As String = ""
#End Region

        Try
            If oCleFaep.bInElaborazione Then Exit Sub
            If Not oApp.Batch Then
                If Not Save() Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
            End If

            lstDir = Nothing
            ' One timestamp, in the form yyyyMMdd_HH_mm_ss, is shared by the entity calls, the
            ' report file name and the batch log names of this run.
            Dim dataOraEsecuzione As String = DateTime.Now.ToString("yyyyMMdd_HH_mm_ss")
            Dim bArchiviaProvider As Boolean = oCleFaep.IsArchivaProviderAbilitato(strQueryResult)
            If bArchiviaProvider Then
                oCleFaep.EsecuzioneProviderArchiva(oApp.Batch, dataOraEsecuzione, strQueryResultProvider, strQueryResult)
            Else
                oCleFaep.EsecuzioneProvider(oApp.Batch, dataOraEsecuzione, lstDir, strQueryResultProvider, strQueryResult)
                If lstDir IsNot Nothing AndAlso lstDir.Count > 0 Then
                    For Each item As String In lstDir
                        directoryToProcess = item
                        lstSubFiles = Directory.GetFiles(directoryToProcess).ToList
                        If lstSubFiles.Count > 0 Then
                            ' The loop runs backwards so that RemoveAt does not shift entries
                            ' still to be checked.
                            For count As Integer = lstSubFiles.Count - 1 To 0 Step -1
                                ' The extension is compared in lower case, so ".TXT" files are
                                ' dropped as well.
                                If Path.GetExtension(lstSubFiles(count)).Trim.ToLower = ".txt".Trim.ToLower Then
                                    lstSubFiles.RemoveAt(count)
                                End If
                            Next
                            arrFiles = lstSubFiles.ToArray
                            If arrFiles.Length > 0 Then
                                oCleFaep.EsecuzioneManuale(arrFiles, sFileToProcess, True, True, dataOraEsecuzione, errorMessage)
                                ' Each directory's results are appended under its path. The two
                                ' outputs are then cleared so the next directory does not repeat
                                ' them.
                                strQueryResultProvider = strQueryResultProvider & Environment.NewLine & directoryToProcess & Environment.NewLine & sFileToProcess
                                strQueryResult = strQueryResult & Environment.NewLine & directoryToProcess & Environment.NewLine & errorMessage
                                sFileToProcess = ""
                                errorMessage = ""
                            End If
                        End If
                    Next

                End If

                ' The second pass deletes only directories that are now empty. Any directory still
                ' holding a file, such as the skipped .txt files, is kept.
                If lstDir IsNot Nothing AndAlso lstDir.Count > 0 Then
                    For Each item As String In lstDir
                        Dim directoryDaCancellare As String = item
                        arrFiles = Directory.GetFiles(directoryDaCancellare)
                        If arrFiles.Length = 0 Then
                            Directory.Delete(directoryDaCancellare)
                        End If
                    Next
                End If

            End If


            If Not oApp.Batch Then

                If strQueryResultProvider.Trim() <> "" Or strQueryResult.Trim() <> "" Then
                    ' The report is named with the run timestamp followed by
                    ' _ImportFattElettrProvider.txt. On the archiving route a fixed name is used
                    ' instead and overwritten on each run. The file holds the provider text
                    ' followed directly by the query text.
                    selectedPath = Path.Combine(oApp.AscDir, dataOraEsecuzione & "_ImportFattElettrProvider.txt")
                    If bArchiviaProvider Then
                        selectedPath = Path.Combine(oApp.AscDir, "ImportFattElettrProvider.txt")
                    End If
                    File.WriteAllText(selectedPath, strQueryResultProvider & strQueryResult)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(selectedPath)
                    Else
                        Process.Start(selectedPath)
                    End If
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If
                Apri()
            Else
                ' In batch mode, the provider text goes to a warning log and the query text to a
                ' separate error log. Each log is started and stopped on its own and is written
                ' even when its text is empty.
                oCleFaep.LogStart(dataOraEsecuzione & "_Warning_Esecuzione Batch", "Esecuzione Batch Warning " & dataOraEsecuzione)
                oCleFaep.LogWrite(strQueryResultProvider)
                oCleFaep.LogStop()
                oCleFaep.LogStart(dataOraEsecuzione & "_Errore_Esecuzione Batch", "Esecuzione Batch Errore" & dataOraEsecuzione)
                oCleFaep.LogWrite(strQueryResult)
                oCleFaep.LogStop()
            End If



            Exit Sub
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()
                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

End Class
