' 006 FRMCHECKFE: "CONTROLLO FATTURE ELETTRONICHE", opened by FRMQQCOFE.CheckDocumenti: with "CHK" it looks for
' warehouse documents of the console's filter missing from the console, with "INV" it checks the selected
' invoices (ctlPar1) before a send; the anomalies come from CLEQQCOFE.UpdTabCheckConsolle (table CHECK_FE).
' With "INV" the caller reads bPar1 (anomalies found) and ctlPar2 (List(Of Integer) of their hh_Id_DatiGenerali).
' Written from its caller.
Partial Public Class FRMCHECKFE
    Inherits FRM__CHIL

    ''' <summary>The console's filter as its controls show it (texts).</summary>
    Public Class FiltroCheck
        ''' <summary>
        ''' Each field holds a control's text as the caller shows it. Controlla converts Anno,
        ''' DaNumero/ANumero and DaConto/AConto with NTSCInt and the dates with NTSCDate. TipoDoc,
        ''' Stato and TipoCliente go through the Codice* functions, while the series and
        ''' StatoDocEasy are passed unchanged.
        ''' </summary>
        Public TipoDoc As String = ""
        Public DaSerie As String = ""
        Public ASerie As String = ""
        Public SerieMaxLen As Integer = 0
        Public DaConto As String = ""
        Public AConto As String = ""
        Public Stato As String = ""
        Public StatoDocEasy As String = ""
        Public Anno As String = ""
        Public DaNumero As String = ""
        Public ANumero As String = ""
        Public DaData As String = ""
        Public AData As String = ""
        Public TipoCliente As String = ""
    End Class

    Public oCleCofe As CLEQQCOFE
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Fill this before the form loads: Load builds lbFiltro from it, and Controlla reads it for
    ''' every run, including a run started on load.
    ''' </summary>
    Public FiltroCorrente As New FiltroCheck
    ''' <summary>
    ''' When True, Load calls Controlla directly, so that first run has no wait cursor, unlike a run
    ''' started from the toolbar.
    ''' </summary>
    Public bStartCheckOnLoad As Boolean = False
    ''' <summary>
    ''' UpdTabCheckConsolle fills table CLDQQCOFE.DT_CHECK_FE of this DataSet, and dcCheckFe then
    ''' binds that table to grCheck.
    ''' </summary>
    Public dsCheckFe As New DataSet
    Public dcCheckFe As New BindingSource

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbControlla As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents lbFiltro As SytaVan.NTSLabel
    Public WithEvents grCheck As SytaVan.NTSGrid
    Public WithEvents grvCheck As SytaVan.NTSGridView
    Public WithEvents cc_anomalia As SytaVan.NTSGridColumn
    Public WithEvents xx_tipork As SytaVan.NTSGridColumn
    Public WithEvents hh_anno As SytaVan.NTSGridColumn
    Public WithEvents hh_serie As SytaVan.NTSGridColumn
    Public WithEvents hh_numdoc As SytaVan.NTSGridColumn
    Public WithEvents xx_datdoc As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto_des As SytaVan.NTSGridColumn
    Public WithEvents xx_stato As SytaVan.NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbControlla = New SytaVan.NTSBarButtonItem() With {.Caption = "Controlla", .Name = "tlbControlla", .Visible = True}
        Me.tlbEsci = New SytaVan.NTSBarButtonItem() With {.Caption = "Esci", .Name = "tlbEsci", .Visible = True}
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl() With {.Dock = DockStyle.Top}
        Me.lbFiltro = New SytaVan.NTSLabel() With {.Name = "lbFiltro", .Dock = DockStyle.Top, .Height = 36}
        Me.grCheck = New SytaVan.NTSGrid()
        Me.grvCheck = New SytaVan.NTSGridView()
        Me.cc_anomalia = New SytaVan.NTSGridColumn() With {.Caption = "Anomalia", .FieldName = "cc_anomalia", .Name = "cc_anomalia", .Visible = True, .VisibleIndex = 0}
        Me.xx_tipork = New SytaVan.NTSGridColumn() With {.Caption = "Tipo doc.", .FieldName = "xx_tipork", .Name = "xx_tipork", .Visible = True, .VisibleIndex = 1}
        Me.hh_anno = New SytaVan.NTSGridColumn() With {.Caption = "Anno", .FieldName = "hh_anno", .Name = "hh_anno", .Visible = True, .VisibleIndex = 2}
        Me.hh_serie = New SytaVan.NTSGridColumn() With {.Caption = "Serie", .FieldName = "hh_serie", .Name = "hh_serie", .Visible = True, .VisibleIndex = 3}
        Me.hh_numdoc = New SytaVan.NTSGridColumn() With {.Caption = "Numero", .FieldName = "hh_numdoc", .Name = "hh_numdoc", .Visible = True, .VisibleIndex = 4}
        Me.xx_datdoc = New SytaVan.NTSGridColumn() With {.Caption = "Data", .FieldName = "xx_datdoc", .Name = "xx_datdoc", .Visible = True, .VisibleIndex = 5}
        Me.hh_xxconto = New SytaVan.NTSGridColumn() With {.Caption = "Conto", .FieldName = "hh_xxconto", .Name = "hh_xxconto", .Visible = True, .VisibleIndex = 6}
        Me.hh_xxconto_des = New SytaVan.NTSGridColumn() With {.Caption = "Descrizione conto", .FieldName = "hh_xxconto_des", .Name = "hh_xxconto_des", .Visible = True, .VisibleIndex = 7}
        Me.xx_stato = New SytaVan.NTSGridColumn() With {.Caption = "Stato", .FieldName = "xx_stato", .Name = "xx_stato", .Visible = True, .VisibleIndex = 8}
        Me.SuspendLayout()
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbControlla, Me.tlbEsci})
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbControlla), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.grCheck.Dock = DockStyle.Fill
        Me.grCheck.MainView = Me.grvCheck
        Me.grCheck.Name = "grCheck"
        Me.grCheck.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCheck})
        Me.grvCheck.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cc_anomalia, Me.xx_tipork, Me.hh_anno, Me.hh_serie, Me.hh_numdoc, Me.xx_datdoc, Me.hh_xxconto, Me.hh_xxconto_des, Me.xx_stato})
        Me.grvCheck.GridControl = Me.grCheck
        Me.grvCheck.Name = "grvCheck"
        Me.ClientSize = New System.Drawing.Size(800, 400)
        Me.Controls.Add(Me.grCheck)
        Me.Controls.Add(Me.lbFiltro)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCHECKFE"
        Me.Text = "CONTROLLO FATTURE ELETTRONICHE"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' An empty Ditta falls back to the application's company. MinimumSize is taken after
    ''' InitializeComponent, so the designed size is the smallest allowed. An exception leaves the
    ''' result at its default False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            Me.MinimumSize = Me.Size
            oCallParams = Param
            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Call this before the form loads, because Load may run Controlla and every check goes through
    ''' oCleCofe.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        Me.oCleCofe = oCleCofe
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Detaching here stops the entity from raising events into a closed form.
    ''' </summary>
    Private Sub FRMCHECKFE_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMCHECKFE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tlbMain.NTSSetToolTip()
            grvCheck.NTSSetParam(oMenu, "Controllo fatture elettroniche")
            ' The grid only shows the anomalies, so it is disabled and rows are not edited.
            grvCheck.Enabled = False
            GctlSetRoules()
            With FiltroCorrente
                ' With "INV" the label is fixed text. Otherwise it joins the filter texts as
                ' ranges "from/to", for example " - numero 1/50".
                lbFiltro.Text = If(CLN__STD.NTSCStr(oCallParams.strPar1) = "INV", "Documenti selezionati per l'invio", "Anno " & .Anno & " - " & .TipoDoc & " - serie " & .DaSerie & "/" & .ASerie &
                                   " - numero " & .DaNumero & "/" & .ANumero & " - conto " & .DaConto & "/" & .AConto & " - data " & .DaData & "/" & .AData & " - " & .TipoCliente)
            End With
            If bStartCheckOnLoad Then Controlla()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbControlla_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbControlla.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Controlla()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the check on the caller's rows ("INV") or on the filter ("CHK") and shows the anomalies; the
    ''' run's rows in LANBERIA_FE_CheckConsolle are removed once read.
    ''' </summary>
    Public Overridable Function Controlla() As Boolean
        ' If ctlPar1 is not a DataTable, TryCast yields Nothing and an empty table is passed
        ' instead. This is the case for a "CHK" run without selected rows.
        Dim dtFeConsolle As DataTable = TryCast(oCallParams.ctlPar1, DataTable)
        ' instid carries the run's id from UpdTabCheckConsolle to CancellaCheckFe.
        Dim instid As Integer = 0
        Dim strErr As String = ""
        Try
            If dtFeConsolle Is Nothing Then dtFeConsolle = New DataTable
            With FiltroCorrente
                ' If the check fails, the message shows only when strErr was set. The method then
                ' returns False without binding the grid or touching bPar1/ctlPar2, so the caller
                ' keeps whatever values it had.
                If Not oCleCofe.UpdTabCheckConsolle(CLN__STD.NTSCStr(oCallParams.strPar1), dtFeConsolle, CLN__STD.NTSCInt(.Anno), CodiceTipoDoc(.TipoDoc),
                                                    .DaSerie, .ASerie, CLN__STD.NTSCInt(.DaNumero), CLN__STD.NTSCInt(.ANumero), CLN__STD.NTSCInt(.DaConto), CLN__STD.NTSCInt(.AConto),
                                                    CLN__STD.NTSCDate(.DaData), CLN__STD.NTSCDate(.AData), CodiceStato(.Stato), .StatoDocEasy, CodiceTipoCliente(.TipoCliente),
                                                    instid, dsCheckFe, strErr) Then
                    If strErr <> "" Then oApp.MsgBoxErr(strErr)
                    Return False
                End If
            End With
            ' The rows are deleted from the table before binding. This works because dsCheckFe
            ' already holds them in memory.
            oCleCofe.CancellaCheckFe(instid)

            dcCheckFe.DataSource = dsCheckFe.Tables(CLDQQCOFE.DT_CHECK_FE)
            grCheck.DataSource = dcCheckFe

            ' For example, 3 anomaly rows give bPar1 True and ctlPar2 holding those 3 ids in row
            ' order, with repeated ids kept. No rows give False and an empty list.
            If CLN__STD.NTSCStr(oCallParams.strPar1) = "INV" Then
                Dim lId As New List(Of Integer)
                For Each dr As DataRow In dsCheckFe.Tables(CLDQQCOFE.DT_CHECK_FE).Rows
                    lId.Add(CLN__STD.NTSCInt(dr("hh_id_datigenerali")))
                Next
                oCallParams.bPar1 = lId.Count > 0
                oCallParams.ctlPar2 = lId
            End If
            ' With no anomalies the grid is still bound, empty. An exception returns the default
            ' False.
            If dsCheckFe.Tables(CLDQQCOFE.DT_CHECK_FE).Rows.Count = 0 Then oApp.MsgBoxInfo("Nessuna anomalia rilevata")
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ' The caller hands the combos' texts: the codes are found as its combos hold them.
    Public Overridable Function CodiceTipoDoc(ByVal strTesto As String) As String
        ' The table is read again on every call, and the description must match the text exactly.
        ' An unmatched text, such as an empty one, gives "%".
        Dim dtt As DataTable = oCleCofe.ocldBase.OpenRecordset("SELECT * FROM LANBERIA_FE_TabTipork", CLE__APP.DBTIPO.DBAZI, Nothing)
        For Each dr As DataRow In dtt.Rows
            If CLN__STD.NTSCStr(dr("hh_descr")) = strTesto Then Return CLN__STD.NTSCStr(dr("hh_tipork"))
        Next
        Return "%"
    End Function

    Public Overridable Function CodiceStato(ByVal strTesto As String) As String
        ' "Importato" is mapped before dttStati is consulted. An unmatched text, or dttStati being
        ' Nothing, gives "$$$".
        If strTesto = "Importato" Then Return "IMP"
        If oCleCofe.dttStati IsNot Nothing Then
            For Each dr As DataRow In oCleCofe.dttStati.Rows
                If CLN__STD.NTSCStr(dr("descr")) = strTesto Then Return CLN__STD.NTSCStr(dr("codice"))
            Next
        End If
        Return "$$$"
    End Function

    Public Overridable Function CodiceTipoCliente(ByVal strTesto As String) As String
        ' Any other text, such as an empty combo, gives the code for all customer types.
        Select Case strTesto
            Case CLEQQCOFE.TIPOLOGIA_CLIENTE_PUBBLICO_DESCR : Return CLEQQCOFE.TIPOLOGIA_CLIENTE_PUBBLICO_COD
            Case CLEQQCOFE.TIPOLOGIA_CLIENTE_PRIVATO_DESCR : Return CLEQQCOFE.TIPOLOGIA_CLIENTE_PRIVATO_COD
            Case Else : Return CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD
        End Select
    End Function

End Class
