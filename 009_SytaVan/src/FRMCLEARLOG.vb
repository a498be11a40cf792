' Form for deleting log records up to a chosen date, showing the current record count, the log's
' date range and how many records the deletion would remove. Init stores the menu, application and
' company and builds the form. InitEntity must then supply the entity before the form is shown,
' because CheckClear and the OK button call its oCldRemf queries. Load sets up the controls.
' ActivatedFirst sets bEventActive, so edits to the cutoff date are ignored until then. After
' that, each cutoff change and each OK click runs CheckClear to refresh the figures.
#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.XtraEditors

#End Region

Public Class FRMCLEARLOG
#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleRemf As CLEQQREMF

    ''' <summary>
    ''' Stays False until the first activation, so the cutoff-date handler skips CheckClear while
    ''' the form is still being set up.
    ''' </summary>
    Public bEventActive As Boolean = False

#End Region

#Region "Init"
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                                   Optional ByVal Ditta As String = "", _
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            oMenu = Menu
            oApp = oMenu.App
            ' A company passed by the caller takes priority over the application's current
            ' company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            '
            Me.InitializeComponent()
            ' Taken after InitializeComponent, so the user can't shrink the form below its
            ' designed size.
            Me.MinimumSize = Me.Size
            '
            oPar = Param
            Init = True
        Catch ex As Exception

            GestErr(ex, Me)
        End Try

    End Function
    Public Overridable Sub InitEntity(ByRef oCleRemf As CLEQQREMF)
        Me.oCleRemf = oCleRemf
        ' Sends the entity's RemoteEvent to GestisciEventiEntity for the life of the form.
        AddHandler oCleRemf.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub
    Public Overridable Sub InitControls()

        Dim Script As String
        Dim ex As Exception
        Dim Param As Object

        Try

            ' A missing or unreadable exit.png is ignored, so the form still loads without the
            ' icon.
            Try
                'Caricamento dinamico immagine dei pulsanti
                Me.tlbEsci.Glyph = Image.FromFile(Path.Combine(Me.oApp.ChildImageDir, "exit.png"))

            Catch ex

            End Try

            tlbMain.NTSSetToolTip()

            edNumRecNow.NTSSetParam(oMenu, "A numero", "0", 9, 0, 999999999)
            edLogDataIni.NTSSetParam(oMenu, "Dalla data", 10)
            edLogDataFin.NTSSetParam(oMenu, "Alla data", 10)

            edCancFinoAl.NTSSetParam(oMenu, "Elimina Log fino alla data (compresa)", True)
            edRecDelNum.NTSSetParam(oMenu, "Num.Record che verranno eliminati", "0", 9, 0, 999999999)
            edRecDelPerc.NTSSetParam(oMenu, "% Record eliminati", oApp.FormatSconti)

            Script = "InitControls"
            Param = Nothing
            Me.NTSScriptExec(Script, Me, Param)

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex
            Me.Cursor = System.Windows.Forms.Cursors.Default
            GestErr(ex, Me)
        End Try

    End Sub
#End Region

#Region "Load"
    Public Overridable Sub FRMCLEARLOG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            InitControls()

            GctlSetRoules()

            GctlApplicaDefaultValue(False)

            NTSDisableEnterComeTab()

            NTSCorreggiTabIndex(Me)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try


    End Sub

    Public Overridable Sub FRMCLEARLOG_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Try
            ' The flag is set before the cutoff text is assigned, so that assignment can run
            ' CheckClear if the editor raises EditValueChanged.
            bEventActive = True
            edNumRecNow.ReadOnly = True
            edLogDataIni.ReadOnly = True
            edLogDataFin.ReadOnly = True
            edRecDelNum.ReadOnly = True
            edRecDelPerc.ReadOnly = True
            ' The cutoff defaults to now, so the first preview counts every record up to the
            ' present.
            edCancFinoAl.Text = NTSCStr(Now)

            cmdOk.Focus()    'riposiziona il focus

        Catch ex As Exception

            GestErr(ex, Me)
        End Try
    End Sub
#End Region

#Region "Eventi del Controller"
    Private Sub edCancFinoAl_EditValueChanged(sender As Object, e As EventArgs) Handles edCancFinoAl.EditValueChanged

        Try
            If bEventActive = False Then
                Exit Sub
            End If
            Call CheckClear()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try


    End Sub

    Public Overridable Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim Msg As String = ""

        Try
            'Elimina Log fino alla data
            Msg = "Confermi l'eliminazione dei Log fino al " & Me.edCancFinoAl.Text & " ?"
            ' The dialog defaults to No, so pressing Enter does not delete anything.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, Msg)) = DialogResult.Yes Then
                If oCleRemf.oCldRemf.LogTabDelToDate(Me.DittaCorrente, NTSCDate(Me.edCancFinoAl.TextData)) = True Then
                    oApp.MsgBoxInfo("Procedura completata correttamente")
                Else
                    oApp.MsgBoxErr("Procedura non completata")
                End If
            End If

            ' Runs whether or not the user confirmed, so the displayed counts always match the
            ' table after the dialog closes.
            Call Me.CheckClear()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "GestEventi"

    Private Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Call Me.Close()
    End Sub
#End Region

#Region "Routines"
    Public Overridable Sub CheckClear()
        Dim iNumRecNow As Integer = 0
        Dim iNumRecDel As Integer = 0
        Dim decRecDelPerc As Decimal = 0
        Dim CancFinoAl As Date
        Dim dataIni As DateTime
        Dim dataFin As DateTime

        Try

            'Verifico e propongo i valori da elaborare prima 

            CancFinoAl = edCancFinoAl.TextData

            ' Counting up to today gives the total used as the denominator of the percentage
            ' below.
            Call oCleRemf.oCldRemf.LogTabGetNumRecAl(Me.DittaCorrente, NTSCDate(Now), iNumRecNow)

            edNumRecNow.Text = NTSCStr(iNumRecNow)

            'Campo tslog_datamin campo tslog_datamax
            ' Dal - Al
            Call oCleRemf.oCldRemf.LogTabGetIntDate(Me.DittaCorrente, dataIni, dataFin)

            edLogDataIni.Text = NTSCStr(NTSCDate(dataIni))
            edLogDataFin.Text = NTSCStr(NTSCDate(dataFin))

            ' Counts only the records up to the chosen cutoff, which are the ones LogTabDelToDate
            ' would remove.
            Call oCleRemf.oCldRemf.LogTabGetNumRecAl(Me.DittaCorrente, CancFinoAl, iNumRecDel)

            edRecDelNum.Text = NTSCStr(iNumRecDel)

            ' The integer division in VB yields a Double, so fractions are kept. For example, 250
            ' of 1000 records gives 25.
            decRecDelPerc = NTSCDec((iNumRecDel / iNumRecNow) * 100)

            edRecDelPerc.Text = NTSCStr(decRecDelPerc)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

End Class
