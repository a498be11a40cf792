Imports SytaVan.CLN__STD

''' <summary>
''' Notices of one received invoice (LANBERIA_FEPA_Notifiche, read through CLEQQFAEP.GetNotificheFattura);
''' the XML of the chosen notice is shown below the list (CLEQQFAEP.GetXmlNotifica).
''' Opened by FRMQQFAEP (tlbViewNotifiche).
''' </summary>
Public Class FRMNOTIP
    Inherits FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleFaep As CLEQQFAEP
    ''' <summary>
    ''' The notices table bound to the grid. It stays Nothing until InitExt runs, and
    ''' grNotifiche_SelectionChanged does nothing while it is Nothing.
    ''' </summary>
    Public dttNotifiche As DataTable

    Public WithEvents grNotifiche As DataGridView
    Public WithEvents edXml As TextBox
    Public WithEvents cmdChiudi As NTSButton

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            DittaCorrente = IIf(Ditta <> "", Ditta, oApp.Ditta).ToString
            ' Only stores the context and builds the controls. InitExt must be called afterwards,
            ' because it binds data to grNotifiche, which InitializeComponent creates.
            oPar = Param
            InitializeComponent()
            Return True
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Function

    Public Overridable Sub InitializeComponent()
        grNotifiche = New DataGridView With {.Name = "grNotifiche", .Dock = DockStyle.Top, .Height = 220, .ReadOnly = True, .AllowUserToAddRows = False,
                                             .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        edXml = New TextBox With {.Name = "edXml", .Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        cmdChiudi = New NTSButton With {.Name = "cmdChiudi", .Text = "Chiudi", .Dock = DockStyle.Bottom, .Height = 26}
        Me.Controls.Add(edXml)
        Me.Controls.Add(grNotifiche)
        Me.Controls.Add(cmdChiudi)
        Me.ClientSize = New Size(760, 480)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRMNOTIP"
        Me.Text = "NOTIFICHE FATTURA PASSIVA"
    End Sub

    ''' <summary>Reads the notices of the invoice (name and SDI id) through the console's entity.</summary>
    Public Overridable Sub InitExt(ByVal oCleFaep As CLEQQFAEP, ByVal strTitolo As String, ByVal strNomeFattura As String, ByVal strIdSdi As String)
        Try
            Me.oCleFaep = oCleFaep
            Me.Text = "NOTIFICHE - " & strTitolo
            ' The field is cleared before the read, so a table from an earlier call is not rebound
            ' if GetNotificheFattura does not supply a new one.
            dttNotifiche = Nothing
            oCleFaep.GetNotificheFattura(strNomeFattura, strIdSdi, dttNotifiche)
            grNotifiche.DataSource = dttNotifiche
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub grNotifiche_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grNotifiche.SelectionChanged
        Dim strXml As String = ""
        Try
            ' The box is cleared first, so a row whose XML cannot be read shows nothing instead of
            ' the previous notice.
            edXml.Text = ""
            If grNotifiche.CurrentRow Is Nothing OrElse dttNotifiche Is Nothing Then Exit Sub
            ' When the grid is bound to a DataTable, each row's DataBoundItem is a DataRowView.
            ' TryCast returns Nothing for any other item, and the handler then exits.
            Dim drv As DataRowView = TryCast(grNotifiche.CurrentRow.DataBoundItem, DataRowView)
            If drv Is Nothing Then Exit Sub
            ' The fnp_idNotifica value of the chosen row identifies the notice. The XML is shown
            ' only when GetXmlNotifica returns True.
            If oCleFaep.GetXmlNotifica(NTSCInt(drv("fnp_idNotifica")), strXml) Then edXml.Text = strXml
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub cmdChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChiudi.Click
        Me.Close()
    End Sub

End Class
