' 006 FRMRIELAB: "RIELABORAZIONE DATI FATTURE", opened by FRMQQCOFE.AggiornamentoDati; the caller reads
' bPar1 (rework the CIG data), bPar2 (rework the stamp duty) and bPar5 (confirmed), then runs
' CLEQQCOFE.AggiornaDatiFatture on the selected invoices. Written from its caller.
Partial Public Class FRMRIELAB
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set only by InitEntity, so it stays Nothing until then, and the close handler checks for
    ''' that before unhooking.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE
    ''' <summary>
    ''' This is the caller's own parameter object, so the flags written into it here are what the
    ''' caller reads after the dialog closes.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    Public WithEvents ckRielabDatiCig As SytaVan.NTSCheckBox
    Public WithEvents ckRielabDatiBollo As SytaVan.NTSCheckBox
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton

    Public Overridable Sub InitializeComponent()
        Me.ckRielabDatiCig = New SytaVan.NTSCheckBox() With {.Name = "ckRielabDatiCig", .Text = "Rielabora dati ordine/CIG", .Location = New Point(8, 8), .Size = New Size(280, 20)}
        Me.ckRielabDatiBollo = New SytaVan.NTSCheckBox() With {.Name = "ckRielabDatiBollo", .Text = "Rielabora dati bollo", .Location = New Point(8, 32), .Size = New Size(280, 20)}
        Me.cmdConferma = New SytaVan.NTSButton() With {.Name = "cmdConferma", .Text = "&Conferma", .Location = New Point(112, 64), .Size = New Size(84, 24)}
        Me.cmdAnnulla = New SytaVan.NTSButton() With {.Name = "cmdAnnulla", .Text = "&Annulla", .Location = New Point(204, 64), .Size = New Size(84, 24)}
        Me.SuspendLayout()
        Me.ClientSize = New Size(296, 96)
        Me.Controls.AddRange(New Control() {Me.ckRielabDatiCig, Me.ckRielabDatiBollo, Me.cmdConferma, Me.cmdAnnulla})
        Me.Name = "FRMRIELAB"
        Me.Text = "RIELABORAZIONE DATI FATTURE"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Init is set to True only as the last step, so any exception before it makes the function
    ''' return False. An empty Ditta falls back to the application's company.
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
            ' Taken after InitializeComponent, so the form cannot shrink below its designed size.
            Me.MinimumSize = Me.Size
            oCallParams = Param
            Init = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        Me.oCleCofe = oCleCofe
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Unhooking here keeps entity events raised after the close from reaching this form.
    ''' </summary>
    Private Sub FRMRIELAB_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMRIELAB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ckRielabDatiCig.NTSSetParam(oMenu, "Rielabora dati ordine/CIG", "S", "N")
            ckRielabDatiBollo.NTSSetParam(oMenu, "Rielabora dati bollo", "S", "N")
            ckRielabDatiCig.Checked = True
            ckRielabDatiBollo.Checked = True
            ' Resetting bPar5 on load means any close other than Conferma, including the window's
            ' close box, reports no confirmation.
            oCallParams.bPar5 = False
            GctlSetRoules()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' With both boxes cleared the dialog stays open and bPar5 stays False, so the caller
            ' never gets an empty choice.
            If Not ckRielabDatiCig.Checked AndAlso Not ckRielabDatiBollo.Checked Then
                oApp.MsgBoxErr("Selezionare almeno un dato da rielaborare")
                Exit Sub
            End If
            oCallParams.bPar1 = ckRielabDatiCig.Checked
            oCallParams.bPar2 = ckRielabDatiBollo.Checked
            oCallParams.bPar5 = True
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            oCallParams.bPar5 = False
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

End Class
