' Sets up the FRMQQCNSO orders console. Init stores the menu, application and call parameters and
' picks the working company. It then builds the form, creates the CLEQQCNSO entity from a library
' loaded by name, and wires the entity's RemoteEvent to GestisciEventiEntity. InitControls applies
' toolbar images and configures the filter fields, grid and zoom lookups with permissive defaults.
' CaricaCombo fills the status, provider, user and reference combos from tables supplied by the
' entity. Both of these rely on the objects Init sets, so Init must succeed first.
Imports Newtonsoft.Json
Imports BNHHNTSP
Imports BNHHBUSF
Imports ZalvoLia

Partial Public Class FRMQQCNSO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Grid columns, panels and labels are declared WithEvents so handlers elsewhere in the partial
    ''' class can attach to their events through Handles clauses.
    ''' </summary>
    Public WithEvents tb_notedist As NTSGridColumn
    Public WithEvents NtsGridColumn1 As NTSGridColumn
    Public WithEvents NtsGridColumn2 As NTSGridColumn
    Public WithEvents GridColumn14 As NTSGridColumn
    Public WithEvents GridColumn11 As NTSGridColumn
    Public WithEvents tb_codhhdi As NTSGridColumn
    Public WithEvents tb_codhhco As NTSGridColumn
    Public WithEvents tb_codhhag As NTSGridColumn
    Public WithEvents tb_codstat As NTSGridColumn
    Public WithEvents tb_codregi As NTSGridColumn
    Public WithEvents tb_codprov As NTSGridColumn
    Public WithEvents tb_codhhcp As NTSGridColumn
    Public WithEvents codditt As NTSGridColumn
    Public WithEvents pnlFiltri As NTSPanel
    Public WithEvents pnlGriglia As NTSPanel
    Public WithEvents tb_codcomu As NTSGridColumn
    Public WithEvents xx_desEnte As NTSGridColumn
    Public WithEvents tb_tipoente As NTSGridColumn
    Public WithEvents tb_distanza As NTSGridColumn
    Public WithEvents NtsLabel3 As NTSLabel
    Public WithEvents NtsLabel2 As NTSLabel


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Returns True only when the entity is created, its own Init succeeds, and its business file
    ''' object has been initialized; every other path returns False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean


        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta means the caller chose no company, so the application's current company
        ' is used.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        ' Credo la form
        '-----------------------------
        Me.InitializeComponent()


        ' This is taken after InitializeComponent, so the designed size becomes the smallest size
        ' the user can shrink the window to.
        MinimumSize = Size


        Dim ErrStr As String
        Dim OBJ As Object

        ErrStr = ""
        OBJ = Nothing

        ' Loads BNQQCNSO and instantiates BEQQCNSO by name; on failure ErrStr carries the reason
        ' shown in the error box.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQCNSO", "BEQQCNSO", OBJ, ErrStr) Then

            oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrStr & "|"))
            Init = False
        Else
            oCleCnso = CType(OBJ, CLEQQCNSO)
            ' The handler is attached before the entity's Init, so events it raises while
            ' initializing already reach the form.
            AddHandler oCleCnso.RemoteEvent, AddressOf GestisciEventiEntity
            If oCleCnso.Init(oApp, NTSScript, oMenu.oCleComm, oCleCnso.NOME_TAB_ORDINI, False, "", "") = False Then
                ' A missing business file object is the only failure explained to the user here;
                ' other Init failures return False without a message from this method.
                If oCleCnso.ocleBusf Is Nothing Then
                    oApp.MsgBoxInfo("BusinessFile non trovato, non è possibile aprire la console")
                End If
                Return (False)
            End If
            ' FormChiamante is assigned first so that it is already in place when Inizializzazione
            ' runs.
            oCleCnso.ocleBusf.FormChiamante = Me
            oCleCnso.ocleBusf.Inizializzazione()
            Init = True
        End If

    End Function

    Public Overridable Sub InitControls()
        Try
            ' The inner Try isolates image loading. If any file is missing or unreadable,
            ' Image.FromFile throws, the remaining glyphs in the block are skipped, and setup
            ' continues with the tooltips.
            Try
                Me.tlbSalvaRiga.Glyph = Image.FromFile(oApp.ChildImageDir & "\recagg.png")
                Me.tlbRipristinaRiga.Glyph = Image.FromFile(oApp.ChildImageDir & "\recrestore.png")
                Me.tlbStampa.Glyph = Image.FromFile(oApp.ChildImageDir & "\print.png")
                Me.tlbStampaVideo.Glyph = Image.FromFile(oApp.ChildImageDir & "\prnscreen.png")
                Me.tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")
                Me.tlbArchivia.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_Archivia.png")
                Me.tlbVisualizza.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_View.png")
                Me.tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                Me.tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                Me.tlbToExcel.Glyph = Image.FromFile(oApp.ChildImageDir & "\excel.png")


                Me.tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch exim1 As Exception

            End Try
            Me.NtsBar2.NTSSetToolTip()
            ' Binds the grid to the menu under its caption and uses the tlbDocumento toolbar as
            ' its context menu.
            Me.grvNso.NTSSetParam(oMenu, "Ordini NSO")
            Me.grvNso.NTSMenuContext = Me.tlbDocumento


            Me.ed_clienteDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 132701123840674865, "Da conto"), 4)
            Me.ed_ClienteFinoA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 132701123840674865, "A conto"), 4)

            Me.ed_clienteEmittenteDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 132701123840674865, "Da conto emittente"), 4)
            Me.ed_ClienteEmittenteFinoA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 132701123840674865, "A contoemittente"), 4)

            ' The year accepts 0 to 9999 with at most 4 digits and starts at the current year.
            Me.edAnno1.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)
            Me.edAnno1.Text = Now.Year.ToString

            Me.edDaDataDoc.NTSSetParam(oMenu, "Da data")
            Me.edADataDoc.NTSSetParam(oMenu, "A data")

            Me.edDaDataRicezione.NTSSetParam(oMenu, "Da data Ricezione")
            Me.edADataRicezione.NTSSetParam(oMenu, "A data Ricezione")

            Me.edDaDataAssegnazione.NTSSetParam(oMenu, "Da data Assegnazione")
            Me.edADataAssegnazione.NTSSetParam(oMenu, "A data Assegnazione")

            Me.edADataDoc.NTSSetParam(oMenu, "A data ordine")
            Me.edDaDataDoc.NTSSetParam(oMenu, "Da data ordine")

            ' Both business account fields take whole numbers from 0 to 999999999 (9 digits, no
            ' decimals) and are looked up through ZOOMANAGRAC.
            Me.or_conto_bus_Intestatario_fattura.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289763322, "Conto business"), "0", 9, 0, 999999999)
            Me.or_conto_bus_Intestatario_fattura.NTSSetParamZoom("ZOOMANAGRAC")
            Me.or_conto_bus_Intestatario_fattura.NTSForzaVisZoom = True

            Me.or_conto_bus_cliente.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289763322, "Conto business"), "0", 9, 0, 999999999)
            Me.or_conto_bus_cliente.NTSSetParamZoom("ZOOMANAGRAC")
            Me.or_conto_bus_cliente.NTSForzaVisZoom = True

            ' The assigned user is a string of up to 40 characters, picked through the ZOOMOPERAT
            ' lookup.
            Me.or_utente_assegnazione.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023368876862, "Utente assegnato"), 40)
            Me.or_utente_assegnazione.NTSSetParamZoom("ZOOMOPERAT")
            Me.or_utente_assegnazione.NTSForzaVisZoom = True


            ' The defaults span the full 0 to 999999999 range, so an untouched account or issuer
            ' filter excludes nothing.
            Me.ed_clienteDa.Text = "0"
            Me.ed_ClienteFinoA.Text = "999999999"
            Me.ed_clienteEmittenteDa.Text = "0"
            Me.ed_ClienteEmittenteFinoA.Text = "999999999"

            ' Each date pair defaults to very wide bounds, so unless the user narrows it, no order
            ' is excluded by document, assignment or reception date.
            Me.edDaDataDoc.Text = "01/01/1900"
            Me.edADataDoc.Text = "31/12/2099"

            Me.edDaDataAssegnazione.Text = "01/01/1900"
            Me.edADataAssegnazione.Text = "31/12/2099"

            Me.edDaDataRicezione.Text = "01/01/1900"
            Me.edADataRicezione.Text = "31/12/2099"
            ' The detail button is hidden first and shown only when oApp.BUSNET_VERSION is 23 or
            ' higher.
            Me.tlbImpegnoclienteDettaglio.Visible = False
            If oApp.BUSNET_VERSION >= 23 Then
                Me.tlbImpegnoclienteDettaglio.Visible = True
            End If

            ' Runs any script hooked to InitControls last, so the script sees every control
            ' already configured.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Any error from the setup above goes to CLN__STD.GestErr instead of propagating to
            ' the caller.
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Every combo is bound the same way: "cod" is the value stored and filtered on, and "val" is
    ''' the text shown. The first four tables come from oCleCnso, so Init must have succeeded
    ''' beforehand.
    ''' </summary>
    Private Sub CaricaCombo()
        'Carico la combo dello stato       
        Dim dTablestato As New DataTable
        ' The New DataTable created above is replaced at once by the table the entity returns.
        dTablestato = oCleCnso.CaricaStatoOrdineCombo
        Me.cmbStato.NTSSetParam("Stato ordine")
        With Me.cmbStato
            .DataSource = dTablestato
            .DisplayMember = "val"
            .ValueMember = "cod"
        End With
        Dim dTableProvider As New DataTable
        dTableProvider = oCleCnso.CaricaProviderOrdineCombo

        Me.cmbProvider.NTSSetParam("Provider ordine")
        With Me.cmbProvider
            .DataSource = dTableProvider
            .DisplayMember = "val"
            .ValueMember = "cod"
        End With
        Dim dTableUtentiInserimenti As New DataTable
        dTableUtentiInserimenti = oCleCnso.CaricaUtentiOrdineCombo
        Me.cmbUserInserimento.NTSSetParam("Utente import ordine")
        With Me.cmbUserInserimento
            .DataSource = dTableUtentiInserimenti
            .DisplayMember = "val"
            .ValueMember = "cod"
        End With

        Dim dTableUtentiAssegnati As New DataTable
        dTableUtentiAssegnati = oCleCnso.CaricaUtentiAssegnatiOrdineCombo
        Me.cmbUserAssegnato.NTSSetParam("Utente assegnato ordine")
        With Me.cmbUserAssegnato
            .DataSource = dTableUtentiAssegnati
            .DisplayMember = "val"
            .ValueMember = "cod"
        End With

        ' The reference filter has fixed choices: an empty code for all orders, the "-" code
        ' labelled as no reference, and the CANCELLED and REVISED codes.
        Dim dTableRef As DataTable = New DataTable()
        dTableRef.Columns.Add("cod", GetType(String))
        dTableRef.Columns.Add("val", GetType(String))
        dTableRef.Rows.Add("", oApp.Tr(Me, 131921940575292480, "- Tutti - "))
        dTableRef.Rows.Add("-", oApp.Tr(Me, 131921940814888976, "NESSUNA REF"))
        dTableRef.Rows.Add("CANCELLED", oApp.Tr(Me, 131921940960642055, "CANCELLED"))
        dTableRef.Rows.Add("REVISED", oApp.Tr(Me, 131921941181006281, "REVISED"))
        ' AcceptChanges marks the added rows as unchanged, so the table carries no pending
        ' additions once bound.
        dTableRef.AcceptChanges()

        Me.cmbTipoReferenze.NTSSetParam(oApp.Tr(Me, 131921941679844143, "Tipo Referenze"))
        With Me.cmbTipoReferenze
            .DataSource = dTableRef
            .DisplayMember = "val"
            .ValueMember = "cod"
        End With
    End Sub
#End Region


End Class
