' Lets the user pick a DocEasy delivery state from a combo box and returns the choice to the
' caller through the shared parameter object. Init stores the menu, application, company and
' parameter object and builds the components. InitEntity attaches the entity and subscribes to its
' remote events, and FormClosed unsubscribes them. On Load, InitControls fills the combo from the
' entity's DocEasy states and then the rules are applied. InitEntity must run before Load, because
' InitControls and ViewInfo both use oCleCofe.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils

Public Class FRMMODIFSTATODOCEASY
    Inherits FRM__CHIL

#Region "Variabili"

    ''' <summary>
    ''' Carries the result back to the caller: bPar1 says whether the user confirmed and strPar1
    ''' holds the chosen state code.
    ''' </summary>
    Public oPar As CLE__CLDP
    Public oCleCofe As CLEQQCOFE = Nothing

#End Region
    
    ''' <summary>
    ''' Returns True on success. If an exception occurs, GestErr reports it and the function falls
    ''' through to the Boolean default of False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", _
        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try

            Me.oMenu = Menu
            Me.oApp = oMenu.App

            ' An empty company code falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()
            ' Set after InitializeComponent, so the designed size becomes the smallest size the
            ' window can be resized to.
            Me.MinimumSize = Me.Size

            'PASSAGGIO PARAMETRI
            oPar = Param

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Function

    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        oCleCofe = cleCofa
        ' The matching RemoveHandler in FormClosed keeps the entity from calling into a closed
        ' form.
        AddHandler oCleCofe.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Private Sub FRMMODIFSTATODOCEASY_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The null guard covers a form that was closed without InitEntity ever being called.
        If oCleCofe IsNot Nothing Then RemoveHandler oCleCofe.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

#Region "Commento Funzione"
        '******************************************************
        ' Commento: Inizializza tutti i controlli e variabili globali
        ' Parametri: Nessuno
        ' Ritorna: Nulla
        '******************************************************
#End Region

        Try

            ' This inner Try discards image load errors, so missing icon files do not stop the
            ' combo from being filled.
            Try
                Me.Cursor = Cursors.WaitCursor
                tlbInfo.Glyph = Image.FromFile(Me.oApp.ChildImageDir + "\Info_icon.png")
                tlbGuida.Glyph = Image.FromFile(Me.oApp.ChildImageDir + "\help.png")
                tlbEsci.Glyph = Image.FromFile(Me.oApp.ChildImageDir + "\exit.png")
            Catch ex As Exception
            End Try

            'inizializzo cb stato doceasy
            Dim dtStatiDe As New DataTable
            Dim dtStatiDis As New DataTable

            ' Fills dtStatiDe with the states for the DocEasy provider. The hh_ columns used below
            ' are expected to be in that table.
            oCleCofe.GetStatiInvioProvider(CLEQQCOFE.EnumProviderInvio.DocEasy, dtStatiDe)

            'inserisco riga vuota a inizio datatable
            dtStatiDis = New DataTable
            dtStatiDis.Columns.Add("cod", GetType(String))
            dtStatiDis.Columns.Add("val", GetType(String))

            ' If no states table comes back, the combo is bound to the empty two-column table and
            ' offers no choices.
            If Not dtStatiDe Is Nothing Then
                Dim newRow As DataRow

                ' The added row has the code "", which matches the '' in the filter below, so
                ' "(vuoto)" becomes a selectable option that stands for no state.
                newRow = dtStatiDe.NewRow
                newRow("hh_ordine") = 0
                newRow("hh_codicestato") = ""
                newRow("hh_descrizione") = "(vuoto)"
                newRow("hh_provider") = "DOCEASY"
                dtStatiDe.Rows.Add(newRow)

                'creo dt per combo
                Dim arrRows() As DataRow = dtStatiDe.Select("hh_codicestato in ('', 'ConsegnatoDestinatario', 'ImpossibileRecapitare', 'AccettataCommittente', 'DecorrenzaTermini', 'MancataConsegna', 'RifiutataCommittente')")
                ' Only rows whose code is in the seven-value filter list, including the blank one,
                ' are copied into the combo table as code/description strings.
                For Each nRow As DataRow In arrRows
                    dtStatiDis.Rows.Add(CLN__STD.NTSCStr(nRow("hh_codicestato")), CLN__STD.NTSCStr(nRow("hh_descrizione")))
                Next
            End If
            dtStatiDis.AcceptChanges()

            ' Because ValueMember is "cod", SelectedValue gives the state code that cmdEsegui
            ' writes into strPar1.
            cbStatiDoceasy.DataSource = dtStatiDis
            cbStatiDoceasy.ValueMember = "cod"
            cbStatiDoceasy.DisplayMember = "val"
            cbStatiDoceasy.NTSSetParam("Stato DOCEASY")

            ' The script hook runs after the standard setup, so a script can change the filled
            ' combo.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
#Region "Commento"
        'Gestione degli eventi lanciati dall'entityClass
#End Region
        Try
            Select Case e.TipoEvento

                ' This event opens the file named in the message. Every other event type goes to
                ' the base handler.
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)

                Case Else
                    MyBase.GestisciEventiEntity(sender, e)

            End Select

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

#Region "Eventi Form"

    Public Overridable Sub FRMMODIFSTATODOCEASY_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The controls are filled before GctlSetRoules applies the rules to them.
            InitControls()
            GctlSetRoules()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FRMMODIFSTATODOCEASY_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "Funzioni e Sub"

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

#Region "Commento"
        'Funzione che, quando viene cliccato il pulsante Annulla, chiude la finestra e ritorna false come parametro
#End Region

        Try

            ' A False value in bPar1 tells the caller the user cancelled.
            oPar.bPar1 = False

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub cmdEsegui_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsegui.Click

#Region "Commento"
        'Funzione che, quando viene cliccato il pulsante Esegui, chiude la finestra e ritorna true come parametro
#End Region

        Try
            oPar.bPar1 = True
            ' Choosing "(vuoto)" gives an empty string here.
            oPar.strPar1 = cbStatiDoceasy.SelectedValue

            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub tlbInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick
        Try

            Me.ViewInfo()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ViewInfo()
        ' If GetDbVer does not overwrite them, the message shows "0" for both versions.
        Dim sVerProg As String = "0"
        Dim sVerDbFis As String = "0"
        Try
            oCleCofe.GetDbVer(sVerProg, sVerDbFis)

            oApp.MsgBoxInfo("Versione Programma: " & Me.ProductVersion.ToString() & vbNewLine & _
                "Versione Database: " & sVerProg.ToString.Trim & " / " & sVerDbFis.ToString & vbNewLine)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Sends an F1 keystroke so the form's normal help handling opens the guide.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            ' Closing from here leaves oPar unchanged, so bPar1 keeps whatever value it had
            ' before.
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

#End Region

End Class
