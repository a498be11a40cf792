' Sets up a child form that shows a fixed set of read-only text fields with matching check labels,
' and creates the entity object behind it. Init must run before the form is shown: it stores the
' menu, application and call parameters, picks the current company code, builds the designer
' controls, then loads the entity from an external library and hooks its RemoteEvent. On Load,
' InitControls gives each field its caption and read-only state and then the rules are applied. On
' first activation the tags are prepared, controls are cleared, tooltips and graphics are set, and
' the LostFocus and Click handlers are attached; the label click and LostFocus handlers act only
' while bElabON is False.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQCKIN
    Inherits FRM__CHIL

#Region "Init"
    ''' <summary>
    ''' Returns True only when the entity is created and its own Init succeeds. A creation failure
    ''' shows a translated error and returns False. An exception goes to GestErr and the function
    ''' ends with its default value, False. Menu must not be Nothing, because oApp is read from it
    ''' first; a null Menu ends up on the exception path.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                                     ByRef Param As CLE__CLDP, _
                            Optional ByVal Ditta As String = "", _
                            Optional ByRef SharedControls As CLE__EVNT = Nothing _
                                     ) As Boolean
        ' Every step after this point depends on the ones before it, so an exception at any step
        ' leaves the form partly set up and Init returning False.
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App
            Me.oCallParams = Param


            ' A non-empty Ditta overrides the application's company; omitting it or passing ""
            ' falls back to oApp.Ditta. For example, Init(menu, param) uses oApp.Ditta.
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If

            ' The designer controls are built here rather than in a constructor, so the fields
            ' used by InitControls and the handlers exist only after Init has run this far.
            Call Me.InitializeComponent()

            ' Taking MinimumSize from the designed size means the user can enlarge the form but
            ' never shrink it below its layout.
            Me.MinimumSize = Me.Size

            ' oPar and oCallParams both end up holding the same Param reference.
            Me.oPar = Param

            '************************************
            '*ISTANZIAZIONE DELLA ENTITY
            '************************************
            Dim strMsgErr As String = ""
            Dim objTmpt As Object = Nothing

            ' SOLNONEXIstanziaDll looks up the named libraries using the server and network
            ' directories. It returns the instance through objTmpt and any error text through
            ' strMsgErr. On False the error text is shown between pipes and Init stops before any
            ' handler is attached.
            If CLN__STD.SOLNONEXIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQCKIN", "BEQQCKIN", objTmpt, strMsgErr, False, "", "") = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128696805805312500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsgErr & "|"))
                Return (False)
            End If

            ' If the created object is not a CLEQQCKIN, the cast throws, and Init returns False
            ' through the Catch block.
            Me.oCleCkin = CType(objTmpt, CLEQQCKIN)

            ' The handler is attached before the entity's Init is called, so events the entity
            ' raises while initialising already reach GestisciEventiEntity.
            AddHandler Me.oCleCkin.RemoteEvent, AddressOf GestisciEventiEntity

            ' If the entity's Init fails, Init returns False but leaves the RemoteEvent handler
            ' attached.
            If Me.oCleCkin.Init(Me.oApp, Me.oScript, Me.oMenu.oCleComm, "", False, "", "") = False Then Return (False)

            Return (True)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Each field gets the same three settings: parameters with a translated caption,
    ''' SOLNONEXForzaVisZoom and ReadOnly. A new field needs all three, plus its LostFocus and label
    ''' Click wiring below.
    ''' </summary>
    Public Overridable Sub InitControls()       'HANDLE BASE

        Dim dtTable As New DataTable

        ' The outer Try guarantees that the Finally block restores the cursor, whatever happens
        ' during field setup.
        Try

            ' The inner Try swallows image loading errors. A missing png in ChildImageDir leaves
            ' that glyph unset and does not stop the field configuration that follows.
            Try
                Me.Cursor = Cursors.WaitCursor

                Me.tlbElabora.Glyph = Image.FromFile(oApp.ChildImageDir & "\Elabora.png")
                Me.tlbReset.Glyph = Image.FromFile(oApp.ChildImageDir & "\Restore.png")
                Me.tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\Zoom.png")
                Me.tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            '/// Setto i tollbar con le immagini ed i tooptip
            Me.tlbMain.SOLNONEXSetToolTip()

            '/// Testo i Toolbar
            Me.edLnkBus_BFWKeyByTxt.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Chiave di registro Windows letta da [BF_Key_LanveRen.txt]"), 0, True)
            Me.edLnkBus_BFWKeyByTxt.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_BFWKeyByTxt.ReadOnly = True

            Me.edLnkBus_BFWKey.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Chiave di registro Windows per collegamento a Business File"), 0, True)
            Me.edLnkBus_BFWKey.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_BFWKey.ReadOnly = True

            Me.edLnkBus_BFWKey_PathInst.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Valore chiave: [PathInstallazione]"), 0, True)
            Me.edLnkBus_BFWKey_PathInst.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_BFWKey_PathInst.ReadOnly = True

            Me.edLnkBus_BFWKey_BFAttivo.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Valore chiave: [BusinessFileAttivo]"), 0, True)
            Me.edLnkBus_BFWKey_BFAttivo.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_BFWKey_BFAttivo.ReadOnly = True

            Me.edLnkBus_PathRpt.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Path cartella report"), 0, True)
            Me.edLnkBus_PathRpt.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_PathRpt.ReadOnly = True

            Me.edLnkBus_PathAgg.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Path cartella aggiornamenti"), 0, True)
            Me.edLnkBus_PathAgg.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_PathAgg.ReadOnly = True

            Me.edLnkBus_ObjBusf.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Oggetto Busf"), 0, True)
            Me.edLnkBus_ObjBusf.SOLNONEXForzaVisZoom = True
            Me.edLnkBus_ObjBusf.ReadOnly = True

            Me.edLnkBF_AccDbIni.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "File con parametri connessione Db Business File"), 0, True)
            Me.edLnkBF_AccDbIni.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_AccDbIni.ReadOnly = True

            Me.edLnkBF_Sql.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Istanza Sql Db Business File"), 0, True)
            Me.edLnkBF_Sql.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_Sql.ReadOnly = True

            Me.edLnkBF_DbName.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Nome Db Business File"), 0, True)
            Me.edLnkBF_DbName.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_DbName.ReadOnly = True

            Me.edLnkBF_BusConn.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Tabella Connessioni Business"), 0, True)
            Me.edLnkBF_BusConn.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_BusConn.ReadOnly = True

            Me.edLnkBF_PathRpt.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Path cartella report Business"), 0, True)
            Me.edLnkBF_PathRpt.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_PathRpt.ReadOnly = True

            Me.edLnkBF_PathAgg.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Path cartella aggiornamenti Business"), 0, True)
            Me.edLnkBF_PathAgg.SOLNONEXForzaVisZoom = True
            Me.edLnkBF_PathAgg.ReadOnly = True

            Me.edDbBus_Arcproc.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Db Arcproc corrente"), 0, True)
            Me.edDbBus_Arcproc.SOLNONEXForzaVisZoom = True
            Me.edDbBus_Arcproc.ReadOnly = True

            Me.edDbBus_Azienda.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Db Azienda corrente"), 0, True)
            Me.edDbBus_Azienda.SOLNONEXForzaVisZoom = True
            Me.edDbBus_Azienda.ReadOnly = True

            Me.edDbBus_Ditta.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Ditta Business corrente"), 0, True)
            Me.edDbBus_Ditta.SOLNONEXForzaVisZoom = True
            Me.edDbBus_Ditta.ReadOnly = True

            Me.edDbBus_Utente.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Utente Business corrente"), 0, True)
            Me.edDbBus_Utente.SOLNONEXForzaVisZoom = True
            Me.edDbBus_Utente.ReadOnly = True

            Me.edDbBusBF_Arcproc.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Db Arcproc collegato"), 0, True)
            Me.edDbBusBF_Arcproc.SOLNONEXForzaVisZoom = True
            Me.edDbBusBF_Arcproc.ReadOnly = True

            Me.edDbBusBF_Azienda.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Db Azienda collegato"), 0, True)
            Me.edDbBusBF_Azienda.SOLNONEXForzaVisZoom = True
            Me.edDbBusBF_Azienda.ReadOnly = True

            Me.edDbBusBF_Ditta.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Ditta BF collegata"), 0, True)
            Me.edDbBusBF_Ditta.SOLNONEXForzaVisZoom = True
            Me.edDbBusBF_Ditta.ReadOnly = True

            Me.edDbBusBF_Utente.SOLNONEXSetParam(Me.oMenu, Me.oApp.Tr(Me, 0, "Utente BF collegato"), 0, True)
            Me.edDbBusBF_Utente.SOLNONEXForzaVisZoom = True
            Me.edDbBusBF_Utente.ReadOnly = True

            ' The script hook runs last, after every field has its caption and read-only state, so
            ' a script named InitControls sees the finished configuration and can change it.
            Me.SOLNONEXScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' The cursor set to WaitCursor above is reset here on both the normal and the error
            ' path.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' InitControls runs before GctlSetRoules, so the rules are applied to fields that already have
    ''' their parameters and read-only flags. An error in either call is reported once through
    ''' GestErr and stops the rest of Load.
    ''' </summary>
    Public Overridable Sub FRMQQCKIN_Load _
        (ByVal sender As Object, _
         ByVal e As System.EventArgs _
        ) Handles MyBase.Load
        '------------------------------------
        'Sub Form_Load SOLNONEXLib
        '------------------------------------

        Try

            '/// Inizializzo contreolli sulla V.S.
            Me.InitControls()

            ' '/// Inposto le regole di ogni oggetto Vsual
            Me.GctlSetRoules()


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs once, on first activation, after Load. Tag initialisation comes before CtrlMyTag_SetDoc
    ''' and before ClearControl. The three handler-wiring calls come last, after the controls have
    ''' been cleared and their graphics set.
    ''' </summary>
    Public Overridable Sub FRMQQCKIN_ActivatedFirst _
      (ByVal sender As Object, _
       ByVal e As System.EventArgs _
      ) Handles Me.ActivatedFirst
        '--------------------------------------------
        'evento che scatta all'Activation della form
        '--------------------------------------------

        Try

            Me.CtrlMyTag_Ini()

            Me.CtrlMyTag_SetDoc()

            '*** Azzero i Controlli
            Me.ClearControl()

            '*** Carico i ToolTips
            Me.LoadToolTips()

            '*** Setta le Label e le Immagini
            Me.SetControlGraphics()

            ' The three wiring methods can be called again, because each one removes a handler
            ' before adding it.
            Call Me.fm_Set_MouseClick_Handler()

            Call Me.edTxt_Set_LostFocus_Handler()

            Call Me.lbCheck_Set_Click_Handler()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Recentres the panels on every size change, including changes made by InitializeComponent and
    ''' by the MinimumSize setting.
    ''' </summary>
    Public Overridable Sub FRMQQCKIN_Resize _
      (ByVal sender As Object, _
       ByVal e As System.EventArgs _
      ) Handles Me.Resize

        CentraPannelli()

    End Sub

    ''' <summary>
    ''' Shows the stored result for the field that has focus. The message is CkEsito, a line holding
    ''' a single space, then CkDoc. If no control has focus and oCtrl is Nothing, GetType throws and
    ''' GestErr reports the error.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick _
      (ByVal sender As System.Object, _
       ByVal e As DevExpress.XtraBars.ItemClickEventArgs _
      ) Handles tlbZoom.ItemClick

        Dim varZoomDescr As String = ""
        ' This new instance is discarded and replaced by the Tag value when a message is shown.
        Dim varCKIN_TAG As New CKIN_TAG

        Dim oCtrl As System.Windows.Forms.Control = Nothing

        Try

            oCtrl = Me.SOLNONEXFindControlFocused(Me)

            ' Is compares exact types, so a control derived from SOLNONEXTextBoxStr does not get the
            ' zoom.
            If oCtrl.GetType Is GetType(NTSTextBoxStr) Then

                ' The Tag is first checked for Nothing, then checked through NTSCStr for non-blank
                ' text. It is cast to CKIN_TAG only after both checks pass, so an empty or blank
                ' Tag shows nothing.
                If Not oCtrl.Tag Is Nothing Then

                    If NTSCStr(oCtrl.Tag).Trim <> "" Then

                        varCKIN_TAG = CType(oCtrl.Tag, CKIN_TAG)

                        varZoomDescr = varCKIN_TAG.CkEsito & vbCrLf & " " & vbCrLf & varCKIN_TAG.CkDoc

                        oApp.MsgBoxInfo(varZoomDescr)

                    End If
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Removing each handler before adding it keeps exactly one Click handler per label, however
    ''' many times this is called. A RemoveHandler for a handler that is not attached does nothing,
    ''' so the first call also works. The labels mirror the text fields set up in InitControls, so a
    ''' new field needs a line pair here too.
    ''' </summary>
    Public Overridable Sub lbCheck_Set_Click_Handler()    'HANDLE BASE

        Try

            RemoveHandler lbCheck_LnkBus_BFWKeyByTxt.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_BFWKeyByTxt.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_BFWKey.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_BFWKey.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_BFWKey_PathInst.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_BFWKey_PathInst.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_BFWKey_BFAttivo.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_BFWKey_BFAttivo.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_PathRpt.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_PathRpt.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_PathAgg.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_PathAgg.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBus_ObjBusf.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBus_ObjBusf.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_AccDbIni.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_AccDbIni.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_Sql.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_Sql.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_DbName.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_DbName.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_BusConn.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_BusConn.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_PathRpt.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_PathRpt.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_LnkBF_PathAgg.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_LnkBF_PathAgg.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBus_Arcproc.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBus_Arcproc.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBus_Azienda.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBus_Azienda.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBus_Ditta.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBus_Ditta.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBus_Utente.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBus_Utente.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBusBF_Arcproc.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBusBF_Arcproc.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBusBF_Azienda.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBusBF_Azienda.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBusBF_Ditta.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBusBF_Ditta.Click, AddressOf lbCheck_Click_Handler

            RemoveHandler lbCheck_DbBusBF_Utente.Click, AddressOf lbCheck_Click_Handler
            AddHandler lbCheck_DbBusBF_Utente.Click, AddressOf lbCheck_Click_Handler

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the clicked label's Tag text in an information box. Nothing is shown while bElabON is
    ''' True or when the Tag text is empty. The sender must be a SOLNONEXLabel; a Tag of Nothing
    ''' makes ToString throw, and GestErr handles that.
    ''' </summary>
    Public Overridable Sub lbCheck_Click_Handler _
    (ByVal sender As System.Object, _
     ByVal e As System.EventArgs)   'HANDLE BASE

        Try

            If bElabON = False Then

                If CType(sender, SOLNONEXLabel).Tag.ToString <> "" Then

                    Me.oApp.MsgBoxInfo(CType(sender, SOLNONEXLabel).Tag.ToString)

                End If

            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same remove-then-add pattern as the label wiring, so repeated calls leave one
    ''' LostFocus handler per field. It covers the same fields configured in InitControls, and a
    ''' field added there needs a line pair here.
    ''' </summary>
    Public Overridable Sub edTxt_Set_LostFocus_Handler()    'HANDLE BASE

        Try

            RemoveHandler edLnkBus_BFWKeyByTxt.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_BFWKeyByTxt.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_BFWKey.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_BFWKey.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_BFWKey_PathInst.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_BFWKey_PathInst.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_BFWKey_BFAttivo.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_BFWKey_BFAttivo.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_PathRpt.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_PathRpt.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_PathAgg.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_PathAgg.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBus_ObjBusf.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBus_ObjBusf.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_AccDbIni.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_AccDbIni.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_Sql.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_Sql.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_DbName.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_DbName.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_BusConn.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_BusConn.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_PathRpt.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_PathRpt.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edLnkBF_PathAgg.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edLnkBF_PathAgg.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBus_Arcproc.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBus_Arcproc.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBus_Azienda.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBus_Azienda.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBus_Ditta.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBus_Ditta.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBus_Utente.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBus_Utente.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBusBF_Arcproc.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBusBF_Arcproc.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBusBF_Azienda.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBusBF_Azienda.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBusBF_Ditta.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBusBF_Ditta.LostFocus, AddressOf edTxt_LostFocus_Handler

            RemoveHandler edDbBusBF_Utente.LostFocus, AddressOf edTxt_LostFocus_Handler
            AddHandler edDbBusBF_Utente.LostFocus, AddressOf edTxt_LostFocus_Handler

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Handles LostFocus for every wired field. The sender is cast to NTSTextBoxStr, so wiring this
    ''' handler to any other control type raises an InvalidCastException that GestErr reports.
    ''' </summary>
    Public Overridable Sub edTxt_LostFocus_Handler _
    (ByVal sender As System.Object, _
     ByVal e As System.EventArgs _
    )   'HANDLE BASE

        Try

            If bElabON = False Then

                ' Puts back SOLNONEXOldValue whenever a field loses focus while bElabON is False, so
                ' any typed text is discarded; while bElabON is True the text is left as it is.
                CType(sender, NTSTextBoxStr).Text = CType(sender, NTSTextBoxStr).SOLNONEXOldValue

            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

#End Region

End Class
