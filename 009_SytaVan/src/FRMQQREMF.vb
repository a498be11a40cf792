' Runs a child form that hands a table of documents to a CLEQQREMF entity for processing and shows
' the entity's import/export log. Init creates the entity by name, subscribes to its events and
' initializes it. Load then sets up the controls and an empty log grid. On first activation the
' form either processes the documents passed in the call parameters or, if entity initialization
' failed, just loads the stored log. While processing runs, entity events move the progress bar
' and the log cursor, and errors go to the entity log in batch mode or to message boxes otherwise.
Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class FRMQQREMF
    Inherits FRM__CHIL

    ''' <summary>
    ''' These values are fixed here, never reassigned in this class, and only exposed through the
    ''' matching read-only properties below.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = &H0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleRemf As CLEQQREMF
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Shared by the grid binding and GestisciEventiEntity, which moves it to the last row whenever
    ''' a log event arrives.
    ''' </summary>
    Public dcLog As New BindingSource
    ''' <summary>
    ''' Filled by the entity through ByRef calls in ResetLogGrid and RefreshLogGrid; each call
    ''' replaces the whole table.
    ''' </summary>
    Private dttLogTable As DataTable
    Private dttDocs As DataTable
    ''' <summary>
    ''' Set only when the entity's Init returns True; it decides whether first activation processes
    ''' documents or only loads the log.
    ''' </summary>
    Private strTipoExec As String = String.Empty

    Public bElabEnabled As Boolean = False
    ''' <summary>
    ''' Set when the form object is constructed; InitControls uses it as the default start of the
    ''' log filter.
    ''' </summary>
    Public ElabStartTime As DateTime = Now

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Must run before the form loads, because it builds the designer controls and creates
    ''' oCleRemf, which Load uses. Returns False only when the entity cannot be created. If entity
    ''' Init fails, it still returns True but leaves bElabEnabled False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim strMsg As String = ""

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty company argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""
        Call InitializeComponent()
        ' Taken right after InitializeComponent, so the designer size becomes the smallest size
        ' the form allows.
        MinimumSize = Size
        Dim oEntRemf As Object = Nothing
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQREMF", "BEQQREMF", oEntRemf, strMsg, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128490899411166000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsg & "|"))
            Return False
        End If
        oCleRemf = CType(oEntRemf, CLEQQREMF)
        ' Removing before adding keeps the handler subscribed once on this entity.
        RemoveHandler oCleRemf.RemoteEvent, AddressOf GestisciEventiEntity
        AddHandler oCleRemf.RemoteEvent, AddressOf GestisciEventiEntity
        If oCleRemf.Init(oApp, oScript, oMenu.oCleComm, "TABPAGA", False, "", "") Then
            bElabEnabled = True
        End If
        Return True
    End Function

    Public Overridable Sub InitControls()
        Dim dtCausali As DataTable = Nothing

        Try

            Try
                ' Failures loading these icons are ignored, so a missing image file does not stop
                ' the rest of the setup.
                tlbEsci.Glyph = Image.FromFile(Path.Combine(oApp.ChildImageDir, "exit.png"))
                tlbStrumenti.Glyph = Image.FromFile(Path.Combine(oApp.ChildImageDir, "options.png"))
            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            edDaData.NTSSetParam(oMenu, "Da Data", False)
            edDaData.Text = Date.Today.ToString("dd/MM/yyyy")
            edDaOra.NTSSetParam(oMenu, "Da Ora", 8, False)
            edDaOra.Text = "00:00:00"
            edAData.NTSSetParam(oMenu, "Da Data", False)
            edAData.Text = Date.Today.ToString("dd/MM/yyyy")
            edAOra.NTSSetParam(oMenu, "Da Ora", 8, False)
            edAOra.Text = "24:00:00"
            edRiferimenti.NTSSetParam(oMenu, "Riferimenti", 50, True)

            ' Overrides the start date set above, so the default filter runs from when the form
            ' was created to the end of today ("24:00:00").
            edDaData.Text = Me.ElabStartTime.ToString("dd/MM/yyyy")
            edDaOra.Text = Me.ElabStartTime.ToString("HH:mm:ss")

            ' The entity fills dtCausali by reference. When it has rows, the first user is
            ' preselected; with zero rows nothing is selected.
            oCleRemf.GetBusinessUsers(dtCausali)

            With cbUser
                .NTSSetParam("Utente")
                .DataSource = dtCausali
                .DisplayMember = "OpDescr"
                .ValueMember = "OpNome"
                If dtCausali.Rows.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With

            grvLog.NTSSetParam(oMenu, "Log import/export")
            grvLog.NTSAllowDelete = False
            grvLog.NTSAllowInsert = False
            grvLog.NTSAllowUpdate = False
            ' The log grid is read-only and disabled; rows are viewed only through ShowMsg.
            grvLog.Enabled = False
            grvLog.NTSMenuContext = tlbMenuRiga
            lg_data.NTSSetParamDATA(oMenu, "Data", False)
            lg_ora.NTSSetParamSTR(oMenu, "Ora", 8)
            lg_record.NTSSetParamSTR(oMenu, "Record", 20)
            lg_utente.NTSSetParamSTR(oMenu, "Utente", 20)

            lg_operazione.NTSSetParamSTR(oMenu, "Operazione", 20)

            tlbClearLog.NTSIsCheckBox = False

            tlbShowMsg.Glyph = Image.FromFile(oApp.ChildImageDir & "\Prnscreen.png")

            Dim strRoutineName As String = "InitControls"
            Dim args() As Object = Nothing
            ' Runs the script hook last, so customizations see the controls already configured.
            NTSScriptExec(strRoutineName, Me, args)
        Catch ex As Exception
            ViewOrLogError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Runs once, after the first activation. DoEvents lets the form paint before the possibly long
    ''' processing starts. If there are no call parameters, or ctlPar1 holds no table, nothing is
    ''' processed.
    ''' </summary>
    Public Overridable Sub FRMQQREMF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            Application.DoEvents()

            If Not bElabEnabled Then
                Call CaricaLog()
                Exit Sub
            End If

            If oCallParams IsNot Nothing Then
                dttDocs = oCallParams.ctlPar1
                If dttDocs IsNot Nothing Then
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    oCleRemf.Elabora(dttDocs)
                    Me.Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            ' Restored here too, because an exception from Elabora skips the normal reset.
            Me.Cursor = Cursors.Default
            ViewOrLogError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: controls exist before the rules and default values are applied, and the grid
    ''' is bound to an empty log table last.
    ''' </summary>
    Public Overridable Sub FRMQQREMF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            InitControls()
            GctlSetRoules()

            GctlApplicaDefaultValue(False)

            'Grid log import
            Dim DebugMode As Boolean = oCleRemf.Debug
            ResetLogGrid()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ViewOrLogError(ex)
        End Try

    End Sub

    Public Overridable Sub FRMQQREMF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Public Overridable Sub FRMQQREMF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If oCallParams IsNot Nothing Then
                ' Written into the caller's parameter object, so the caller can read it after the
                ' form closes; any error is swallowed.
                oCallParams.strPar1 = "Valore di uscita"
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' TipoEvento can carry several events separated by "|", and each is matched on its first 10
    ''' characters. For example, "PROGRE_MIN|PROGRE_MAX" gives two entries, and both take their
    ''' number from the same e.Message. The length check covers only the whole string, so a piece
    ''' shorter than 10 characters makes Substring throw, which GestErr reports.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        End If
        MyBase.GestisciEventiEntity(sender, e)
        Try
            If e.TipoEvento.Length < 10 Then
                Exit Sub
            End If

            Dim arrEventi() As String = e.TipoEvento.Split("|"c)

            For i As Integer = 0 To arrEventi.Length - 1
                Select Case arrEventi(i).Substring(0, 10)

                    Case "STATUSBAR:"
                    ' Log events only move the binding to the last row, so the newest entry the
                    ' entity appended becomes current.
                    Case "LOGMSG_ERR"
                        Me.dcLog.MoveLast()
                    Case "LOGMSG_WAR"
                        Me.dcLog.MoveLast()
                    Case "LOGMSG_INF"
                        Me.dcLog.MoveLast()

                    Case "PROGRE_VAL"
                        ' The progress value, minimum and maximum all come from e.Message
                        ' converted with NTSCInt.
                        Me.prgBar.EditValue = NTSCInt(e.Message)
                    Case "PROGRE_MIN"
                        Me.prgBar.Properties.Minimum = NTSCInt(e.Message)
                    Case "PROGRE_MAX"
                        Me.prgBar.Properties.Maximum = NTSCInt(e.Message)
                End Select

                ' Pumps the message loop after each event, so the form repaints during long
                ' processing.
                Application.DoEvents()
            Next

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    Public Overridable Sub cmdCaricaLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaricaLog.Click
        Try
            Call CaricaLog()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the from and to date and time, the selected user value, the reference text and the
    ''' ckOttimistico flag to the entity. The entity loads the stored history, and RefreshLogGrid
    ''' then pulls the resulting table into the grid.
    ''' </summary>
    Public Overridable Sub CaricaLog()
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            oCleRemf.CaricaStoricoLog(NTSCDate(edDaData.Text), edDaOra.Text, NTSCDate(edAData.Text), edAOra.Text, cbUser.SelectedValue, edRiferimenti.Text, ckOttimistico.Checked)
            RefreshLogGrid()
            Cursor = Cursors.Default
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdShowMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowMsg.Click
        Try
            Call ShowMsg()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Needs a current grid row. Its columns are copied into a modal viewer that shares this form's
    ''' entity, with date and time joined from the separate lg_data and lg_ora columns.
    ''' </summary>
    Public Overridable Sub ShowMsg()
        Dim oParams As New CLE__CLDP
        Try

            If grvLog.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxInfo("Non è stato selezionato nessun messaggio")
                Exit Sub
            End If

            Dim frmData As FRMSHOWMSG = CType(NTSNewFormModal("FRMSHOWMSG"), FRMSHOWMSG)
            frmData.Init(oMenu, oParams, DittaCorrente, Nothing)
            frmData.InitEntity(oCleRemf)
            frmData.edDataOra.Text = NTSCDate(grvLog.NTSGetCurrentDataRow()("lg_data")).ToString("dd/MM/yyyy") & " " & NTSCDate(grvLog.NTSGetCurrentDataRow()("lg_ora")).ToString("HH:mm:ss")
            frmData.edUtente.Text = NTSCStr(grvLog.NTSGetCurrentDataRow()("lg_utente"))
            frmData.edRiferimento.Text = NTSCStr(grvLog.NTSGetCurrentDataRow()("lg_record"))
            frmData.edOperazione.Text = NTSCStr(grvLog.NTSGetCurrentDataRow()("lg_operazione"))
            frmData.edTipo.Text = NTSCStr(grvLog.NTSGetCurrentDataRow()("lg_tipo"))
            frmData.edMsg.Text = NTSCStr(grvLog.NTSGetCurrentDataRow()("lg_descrizione"))

            frmData.ShowDialog()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Close()
    End Sub

    ''' <summary>
    ''' Checking the item turns on debug in the entity, and unchecking it turns debug off.
    ''' </summary>
    Public Overridable Sub tlbAbilitaDebug_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAbilitaDebug.CheckedChanged

        Try
            If CType(sender, DevExpress.XtraBars.BarCheckItem).Checked Then
                oCleRemf.AbilitaDebug()
                Dim cTest As Color = Color.Orange

            Else
                oCleRemf.DisabilitaDebug()
                Dim cTest As Color = Color.Transparent

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Opens a modal dialog that works on the same entity. The grid is not reloaded afterwards, so
    ''' loading the log again shows the result.
    ''' </summary>
    Private Sub tlbClearLog_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbClearLog.ItemClick
        Dim oParams As New CLE__CLDP
        Try

            Dim frmData As FRMCLEARLOG = CType(NTSNewFormModal("FRMCLEARLOG"), FRMCLEARLOG)
            frmData.Init(oMenu, oParams, DittaCorrente, Nothing)
            frmData.InitEntity(oCleRemf)
            frmData.ShowDialog()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbShowMsg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbShowMsg.ItemClick
        Try
            Call ShowMsg()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gets a reset log table from the entity. Clearing DataSource before rebinding makes the grid
    ''' rebuild from the new table rather than keep the old binding.
    ''' </summary>
    Public Overridable Sub ResetLogGrid()
        Try
            oCleRemf.ResetLogTable(dttLogTable)
            grLog.DataSource = Nothing
            dcLog.DataSource = dttLogTable
            grLog.DataSource = dcLog

        Catch ex As Exception
            ViewOrLogError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same rebinding as ResetLogGrid, but with the entity's current log table.
    ''' </summary>
    Public Overridable Sub RefreshLogGrid()
        Try
            oCleRemf.GetLogTable(dttLogTable)
            grLog.DataSource = Nothing
            dcLog.DataSource = dttLogTable
            grLog.DataSource = dcLog

        Catch ex As Exception
            ViewOrLogError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In batch mode there is no UI, so errors go to the entity log at level "ERR". They are
    ''' dropped if the entity does not exist yet. Any exception raised while reporting is swallowed,
    ''' so reporting never throws.
    ''' </summary>
    Public Overridable Sub ViewOrLogError(ByVal ex As Exception)
        Try
            If oApp.Batch Then
                If oCleRemf IsNot Nothing Then
                    oCleRemf.PutLog("ERR", ex.Message)
                End If
            Else
                GestErr(ex, Me, "")
            End If
        Catch exx As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same routing as ViewOrLogError, with level "INF" or an information box.
    ''' </summary>
    Public Overridable Sub ViewOrLogMsg(ByVal msg As String)
        Try
            If oApp.Batch Then
                If oCleRemf IsNot Nothing Then
                    oCleRemf.PutLog("INF", msg)
                End If
            Else
                oApp.MsgBoxInfo(msg)
            End If
        Catch exx As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Logged at level "WAR" in batch mode; in interactive mode it is shown with the error message
    ''' box.
    ''' </summary>
    Public Overridable Sub ViewOrLogWarning(ByVal msg As String)
        Try
            If oApp.Batch Then
                If oCleRemf IsNot Nothing Then
                    oCleRemf.PutLog("WAR", msg)
                End If
            Else
                oApp.MsgBoxErr(msg)
            End If
        Catch exx As Exception
        End Try
    End Sub

End Class
