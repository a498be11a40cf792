''' <summary>
''' Shows one message's details (date and time, user, reference, operation, type and text) in a
''' child form whose fields end up read-only. Init stores the menu, application, company and
''' parameters and builds the controls. The Load event then sets up the fields, rules and defaults,
''' and the first activation locks the fields and focuses the message text. InitEntity links the
''' form to an entity so that its RemoteEvent is handled by GestisciEventiEntity.
''' </summary>
Public Class FRMSHOWMSG
    Inherits SytaVan.FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleRemf As CLEQQREMF
    Public bEventActive As Boolean = False

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Const NTSPrg As String = "Init"
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App
            ' A non-empty Ditta overrides the company; an empty string falls back to the
            ' application's current company.
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If
            InitializeComponent()

            ' The designer size becomes the smallest size the user can shrink the form to, so this
            ' must come after InitializeComponent.
            Me.MinimumSize = Me.Size

            oPar = Param
            ' If an exception occurs before this line, Init returns its default False after
            ' GestErr has reported the error.
            Init = True

        Catch ex As Exception
            GestErr(ex, Me, NTSPrg)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleRemf As CLEQQREMF)
        Me.oCleRemf = oCleRemf
        ' Each call adds another handler, so calling this twice for the same entity would run
        ' GestisciEventiEntity twice per event.
        AddHandler oCleRemf.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Const NTSPrg As String = "InitControls"
        Try
            ' A missing or unreadable image file is ignored, and the button keeps its existing
            ' glyph.
            Try
                Me.tlbEsci.Glyph = System.Drawing.Image.FromFile(System.IO.Path.Combine(Me.oApp.ChildImageDir, "exit.png"))
            Catch ex As Exception
            End Try
            Me.tlbMain.NTSSetToolTip()
            'INIZIO PROPIETA' CONTROLLI
            Me.edDataOra.NTSSetParam(Me.oMenu, "Data:Ora", , True)
            Me.edUtente.NTSSetParam(Me.oMenu, "Utente", , True)
            Me.edRiferimento.NTSSetParam(Me.oMenu, "Riferimento", , True)
            Me.edOperazione.NTSSetParam(Me.oMenu, "Operazione", , True)
            Me.edTipo.NTSSetParam(Me.oMenu, "Tipo", , True)
            Me.edMsg.NTSSetParam(Me.oMenu, "Messaggio", , True)
            'FINE PROPIETA' CONTROLLI
            NTSScriptExec("InitControls", Me, Nothing)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, NTSPrg)
        End Try
    End Sub

    Public Overridable Sub FRMSHOWMSG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Controls are configured before rules and default values are applied to them.
            InitControls()
            GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
            Me.NTSDisableEnterComeTab()
            Me.NTSCorreggiTabIndex(Me)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Sub FRMSHOWMSG_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            Me.edDataOra.ReadOnly = True
            Me.edUtente.ReadOnly = True
            Me.edRiferimento.ReadOnly = True
            Me.edOperazione.ReadOnly = True
            Me.edTipo.ReadOnly = True
            Me.edMsg.TabStop = False
            ' The selection is cleared before focusing, so the message text does not open
            ' highlighted.
            Me.edMsg.SelectionStart = 0
            Me.edMsg.SelectionLength = 0
            Me.edMsg.ReadOnly = True
            Me.edMsg.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
