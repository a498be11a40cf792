' 006 FRMLSTNOTIFICHE: "NOTIFICHE FATTURA", the SDI notifications of one archived invoice, opened by
' FRMQQCOFE.VisualizzaNotificheFatture (InitEsteso with the entity and the invoice's Business File id);
' view or delete a notification through CLEQQCOFE. Written from its caller.
Partial Public Class FRMLSTNOTIFICHE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set by InitEsteso. CaricaNotifiche, the view and delete buttons and the RemoteEvent
    ''' subscription all go through this entity, so InitEsteso must run before the form loads.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Stays 0 until InitEsteso sets it. It is the invoice id that CaricaNotifiche passes to
    ''' GetNotificheSdiFattura.
    ''' </summary>
    Public nIdFattura As Integer = 0
    ''' <summary>
    ''' Starts as Nothing. CaricaNotifiche passes it to GetNotificheSdiFattura and then reads the
    ''' notifications table from it.
    ''' </summary>
    Public dsNotifiche As DataSet = Nothing
    ''' <summary>
    ''' Sits between the notifications table and the grid, so a reload only swaps its DataSource.
    ''' </summary>
    Public dcNotifiche As New BindingSource

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbVisualizza As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents grNotifiche As SytaVan.NTSGrid
    Public WithEvents grvNotifiche As SytaVan.NTSGridView
    Public WithEvents id_notifica As SytaVan.NTSGridColumn
    Public WithEvents tipo As SytaVan.NTSGridColumn
    Public WithEvents dataarrivomail As SytaVan.NTSGridColumn
    Public WithEvents oggetto As SytaVan.NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbVisualizza = New SytaVan.NTSBarButtonItem() With {.Caption = "Visualizza", .Name = "tlbVisualizza", .Visible = True}
        Me.tlbCancella = New SytaVan.NTSBarButtonItem() With {.Caption = "Cancella", .Name = "tlbCancella", .Visible = True}
        Me.tlbEsci = New SytaVan.NTSBarButtonItem() With {.Caption = "Esci", .Name = "tlbEsci", .Visible = True}
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl() With {.Dock = DockStyle.Top}
        Me.grNotifiche = New SytaVan.NTSGrid()
        Me.grvNotifiche = New SytaVan.NTSGridView()
        Me.id_notifica = New SytaVan.NTSGridColumn() With {.Caption = "Id", .FieldName = "id_notifica", .Name = "id_notifica", .Visible = True, .VisibleIndex = 0}
        Me.tipo = New SytaVan.NTSGridColumn() With {.Caption = "Tipo", .FieldName = "tipo", .Name = "tipo", .Visible = True, .VisibleIndex = 1}
        Me.dataarrivomail = New SytaVan.NTSGridColumn() With {.Caption = "Data arrivo", .FieldName = "dataarrivomail", .Name = "dataarrivomail", .Visible = True, .VisibleIndex = 2}
        Me.oggetto = New SytaVan.NTSGridColumn() With {.Caption = "Oggetto", .FieldName = "oggetto", .Name = "oggetto", .Visible = True, .VisibleIndex = 3}
        Me.SuspendLayout()
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbVisualizza, Me.tlbCancella, Me.tlbEsci})
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualizza), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.grNotifiche.Dock = DockStyle.Fill
        Me.grNotifiche.MainView = Me.grvNotifiche
        Me.grNotifiche.Name = "grNotifiche"
        Me.grNotifiche.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvNotifiche})
        Me.grvNotifiche.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_notifica, Me.tipo, Me.dataarrivomail, Me.oggetto})
        Me.grvNotifiche.GridControl = Me.grNotifiche
        Me.grvNotifiche.Name = "grvNotifiche"
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.grNotifiche)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMLSTNOTIFICHE"
        Me.Text = "NOTIFICHE FATTURA"
        Me.ResumeLayout(False)
    End Sub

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
            ' Taken after InitializeComponent, so the window cannot shrink below the size the
            ' layout has just set.
            Me.MinimumSize = Me.Size
            oCallParams = Param
            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub InitEsteso(ByRef oCleCofe As CLEQQCOFE, ByVal idFattura As Integer)
        Me.oCleCofe = oCleCofe
        Me.nIdFattura = idFattura
        ' Paired with the RemoveHandler in FormClosed, so a closed form no longer receives the
        ' entity's events.
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Private Sub FRMLSTNOTIFICHE_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMLSTNOTIFICHE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tlbMain.NTSSetToolTip()
            grvNotifiche.NTSSetParam(oMenu, "Notifiche fattura")
            grvNotifiche.Enabled = False
            GctlSetRoules()
            ' CaricaNotifiche also returns False when it catches an exception, because the
            ' function's default value is False. In both cases the form closes instead of showing
            ' an empty grid.
            If Not CaricaNotifiche() Then Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function CaricaNotifiche() As Boolean
        Try
            ' On failure, False is returned and the grid keeps its previous binding.
            If Not oCleCofe.GetNotificheSdiFattura(nIdFattura, dsNotifiche) Then Return False
            dcNotifiche.DataSource = dsNotifiche.Tables(CLEQQCOFE.TABELLA_DATI_NOTIFICHE)
            grNotifiche.DataSource = dcNotifiche
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub tlbVisualizza_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizza.ItemClick
        Try
            If grvNotifiche.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' The id_notifica of the focused row is converted with NTSCInt. With no focused row
            ' the click does nothing.
            oCleCofe.VisualizzaNotifica(CLN__STD.NTSCInt(grvNotifiche.NTSGetCurrentDataRow()("id_notifica")))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            If grvNotifiche.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If oApp.MsgBoxInfoYesNo_DefNo("Confermi la cancellazione della notifica selezionata?") = DialogResult.No Then Exit Sub
            ' The list is reloaded only when the deletion reports success, so the grid drops the
            ' deleted row. After a failure the grid stays as it was.
            If oCleCofe.CancellaNotifica(CLN__STD.NTSCInt(grvNotifiche.NTSGetCurrentDataRow()("id_notifica"))) Then CaricaNotifiche()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

End Class
