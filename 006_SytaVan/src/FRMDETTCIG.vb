' 006 FRMDETTCIG: "DETTAGLIO DATI ORDINE" (CIG/CUP of the purchase orders of a received invoice), opened by
' FRMQQCOFE.ApriDatiOrdine on the invoice in oCleCofe.idBusRifPerInsCig; the rows are the entity's
' dsDatiOrdine (LANBERIA_FE_DatiOrdineAcq), written from its callers like FRMDATFTCL.
Partial Public Class FRMDETTCIG
    Inherits FRM__CHIL

    Public oCleCofe As CLEQQCOFE
    Public oCallParams As CLE__CLDP 'Per il passaggio dei parametri al chiamante
    ''' <summary>
    ''' This binds the entity's order table to grRighe. Ripristina passes its Position and Filter so
    ''' the entity can find the row to restore.
    ''' </summary>
    Public dcDatiOrdine As New BindingSource
    ''' <summary>
    ''' This name must match the table the entity keeps in dsDatiOrdine.
    ''' </summary>
    Public Const TABELLA_DATI_ORDINE As String = "LANBERIA_FE_DatiOrdineAcq"

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents id_datigenerali As SytaVan.NTSGridColumn
    Public WithEvents id_datiordineacquisto As SytaVan.NTSGridColumn
    Public WithEvents iddocumento As SytaVan.NTSGridColumn
    Public WithEvents data As SytaVan.NTSGridColumn
    Public WithEvents numitem As SytaVan.NTSGridColumn
    Public WithEvents codicecommessaconvenzione As SytaVan.NTSGridColumn
    Public WithEvents codicecup As SytaVan.NTSGridColumn
    Public WithEvents codicecig As SytaVan.NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem() With {.Caption = "Nuovo", .Name = "tlbNuovo", .Visible = True}
        Me.tlbSalva = New SytaVan.NTSBarButtonItem() With {.Caption = "Salva", .Name = "tlbSalva", .Visible = True}
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem() With {.Caption = "Ripristina", .Name = "tlbRipristina", .Visible = True}
        Me.tlbCancella = New SytaVan.NTSBarButtonItem() With {.Caption = "Cancella", .Name = "tlbCancella", .Visible = True}
        Me.tlbEsci = New SytaVan.NTSBarButtonItem() With {.Caption = "Esci", .Name = "tlbEsci", .Visible = True}
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl() With {.Dock = DockStyle.Top}
        Me.grRighe = New SytaVan.NTSGrid()
        Me.grvRighe = New SytaVan.NTSGridView()
        Me.id_datigenerali = New SytaVan.NTSGridColumn() With {.Caption = "id_datigenerali", .FieldName = "id_datigenerali", .Name = "id_datigenerali"}
        Me.id_datiordineacquisto = New SytaVan.NTSGridColumn() With {.Caption = "Id", .FieldName = "id_datiordineacquisto", .Name = "id_datiordineacquisto", .Visible = True, .VisibleIndex = 0}
        Me.iddocumento = New SytaVan.NTSGridColumn() With {.Caption = "Nr.Ordine", .FieldName = "iddocumento", .Name = "iddocumento", .Visible = True, .VisibleIndex = 1}
        Me.data = New SytaVan.NTSGridColumn() With {.Caption = "Data ordine", .FieldName = "data", .Name = "data", .Visible = True, .VisibleIndex = 2}
        Me.numitem = New SytaVan.NTSGridColumn() With {.Caption = "Num. item", .FieldName = "numitem", .Name = "numitem", .Visible = True, .VisibleIndex = 3}
        Me.codicecommessaconvenzione = New SytaVan.NTSGridColumn() With {.Caption = "Cod. commessa/convenzione", .FieldName = "codicecommessaconvenzione", .Name = "codicecommessaconvenzione", .Visible = True, .VisibleIndex = 4}
        Me.codicecup = New SytaVan.NTSGridColumn() With {.Caption = "Cup", .FieldName = "codicecup", .Name = "codicecup", .Visible = True, .VisibleIndex = 5}
        Me.codicecig = New SytaVan.NTSGridColumn() With {.Caption = "Cig", .FieldName = "codicecig", .Name = "codicecig", .Visible = True, .VisibleIndex = 6}
        Me.SuspendLayout()
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbEsci})
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.grRighe.Dock = DockStyle.Fill
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_datigenerali, Me.id_datiordineacquisto, Me.iddocumento, Me.data, Me.numitem, Me.codicecommessaconvenzione, Me.codicecup, Me.codicecig})
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.Name = "grvRighe"
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.grRighe)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMDETTCIG"
        Me.Text = "DETTAGLIO DATI ORDINE"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' An empty Ditta falls back to the application's company. An exception leaves the result at
    ''' False.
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
    ''' Call this before the form loads, because Load opens the order data through oCleCofe.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        Me.oCleCofe = oCleCofe
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Private Sub FRMDETTCIG_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' id_datigenerali is configured but never made visible, so it stays hidden. The numeric ids
    ''' are limited to 9 digits (0..999999999), and the text columns to 20, 100 and 15 characters.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try
            tlbMain.NTSSetToolTip()
            grvRighe.NTSSetParam(oMenu, "Dettaglio CIG")
            id_datigenerali.NTSSetParamNUM(oMenu, "Dati generali", "0", 9, 0D, 999999999D)
            id_datiordineacquisto.NTSSetParamNUM(oMenu, "Id", "0", 9, 0D, 999999999D)
            iddocumento.NTSSetParamSTR(oMenu, "Nr.Ordine", 20)
            data.NTSSetParamDATA(oMenu, "Data ordine", True)
            numitem.NTSSetParamSTR(oMenu, "Num. item", 20, True)
            codicecommessaconvenzione.NTSSetParamSTR(oMenu, "Cod. commessa/convenzione", 100, True)
            codicecup.NTSSetParamSTR(oMenu, "Codice Cup", 15, True)
            codicecig.NTSSetParamSTR(oMenu, "Codice Cig", 15, True)
            ' The script hook runs after every column is set, so scripts see the final setup.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMDETTCIG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            GctlSetRoules()
            ' If the data cannot be opened, the form closes before any binding, and the grid stays
            ' unbound.
            If oCleCofe.DatiOrdineAcq_Apri() = False Then
                Me.Close()
                Exit Sub
            End If
            dcDatiOrdine.DataSource = oCleCofe.dsDatiOrdine.Tables(TABELLA_DATI_ORDINE)
            grRighe.DataSource = dcDatiOrdine
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Closing first saves the rows. A failed save cancels the close, so unsaved rows are not
    ''' dropped silently.
    ''' </summary>
    Public Overridable Sub FRMDETTCIG_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Salva() = False Then
                e.Cancel = True
                Exit Sub
            End If
            ' The caller reads strPar1 as the number of order rows left after the save.
            oCallParams.strPar1 = oCleCofe.dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Rows.Count.ToString
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            grvRighe.NTSNuovo("")
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        ' NTSDeleteRigaCorrente fills oDRC with the removed row, which the entity then deletes.
        ' Each step stops the chain when it returns False.
        Dim oDRC As DataRow = Nothing
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If grvRighe.NTSDeleteRigaCorrente(dcDatiOrdine, True, oDRC) = False Then Exit Sub
            If oCleCofe.DatiOrdineAcq_RecordCancella(oDRC) = False Then Exit Sub
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The entity's restore runs between the grid's Before and After calls. The After step
            ' is skipped if the Before step refuses or the restore throws.
            If grvRighe.NTSRipristinaRigaCorrenteBefore(dcDatiOrdine, True) = False Then Exit Sub
            oCleCofe.DatiOrdineAcq_Ripristina(dcDatiOrdine.Position, dcDatiOrdine.Filter)
            grvRighe.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving an edited row triggers a save. If it fails, e.Allow = False keeps the user on that
    ''' row.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            If Salva() = False Then e.Allow = False
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl runs first so the value still in the active editor is included in the
    ''' save. An exception returns the default False, which also blocks closing and leaving the row.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ValidaLastControl()
            Return oCleCofe.DatiOrdineAcq_RecordSalva()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

End Class
