Imports SytaVan.CLN__STD

''' <summary>
''' Range of receipt dates and sources read by the import of received invoices (FRMQQFAEP.Importa).
''' In: strPar1/strPar2 the proposed dates. Out: bPar1 True when confirmed, strPar1/strPar2 the dates,
''' bPar2 reading of the PEC mailbox, bPar3 SDI gateway arrived documents, bPar4 SDI gateway rejections.
''' </summary>
Public Class FRMDATERANGE
    Inherits FRM__CHIL

    ''' <summary>
    ''' The caller's parameter object, kept here so the results written by cmdConferma_Click or
    ''' cmdEsci_Click reach the caller through the same instance after the form closes.
    ''' </summary>
    Public oPar As CLE__CLDP
    Public oCleFaep As CLEQQFAEP

    Public WithEvents lbDaData As NTSLabel
    Public WithEvents edDaData As NTSTextBoxData
    Public WithEvents lbAData As NTSLabel
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents ckPosizioneFeMail As NTSCheckBox
    Public WithEvents ckSdiGatewayArrivodoc As NTSCheckBox
    Public WithEvents ckSdiGatewayScartifatt As NTSCheckBox
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdEsci As NTSButton

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            DittaCorrente = IIf(Ditta <> "", Ditta, oApp.Ditta).ToString
            oPar = Param
            ' bPar1 is reset before the controls are built, so closing the window any way other
            ' than Conferma leaves it False. oPar is assigned before InitializeComponent because
            ' that method reads strPar1 and strPar2.
            oPar.bPar1 = False
            InitializeComponent()
            Return True
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)
        Me.oCleFaep = oCleFaep
    End Sub

    Public Overridable Sub InitializeComponent()
        lbDaData = New NTSLabel With {.Text = "Da data ricezione", .Location = New Point(12, 15), .Size = New Size(110, 13)}
        edDaData = New NTSTextBoxData With {.Name = "edDaData", .Location = New Point(130, 12), .Size = New Size(90, 20)}
        lbAData = New NTSLabel With {.Text = "A data ricezione", .Location = New Point(12, 41), .Size = New Size(110, 13)}
        edAData = New NTSTextBoxData With {.Name = "edAData", .Location = New Point(130, 38), .Size = New Size(90, 20)}
        ckPosizioneFeMail = New NTSCheckBox With {.Name = "ckPosizioneFeMail", .Text = "Lettura casella PEC fatture elettroniche", .Location = New Point(12, 70), .Size = New Size(300, 19), .Checked = True}
        ckSdiGatewayArrivodoc = New NTSCheckBox With {.Name = "ckSdiGatewayArrivodoc", .Text = "Lettura documenti arrivati da SDI gateway", .Location = New Point(12, 93), .Size = New Size(300, 19), .Checked = True}
        ckSdiGatewayScartifatt = New NTSCheckBox With {.Name = "ckSdiGatewayScartifatt", .Text = "Lettura scarti fatture da SDI gateway", .Location = New Point(12, 116), .Size = New Size(300, 19), .Checked = True}
        cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "Conferma", .Location = New Point(120, 148), .Size = New Size(95, 26)}
        cmdEsci = New NTSButton With {.Name = "cmdEsci", .Text = "Esci", .Location = New Point(222, 148), .Size = New Size(95, 26)}
        Me.Controls.AddRange(New Control() {lbDaData, edDaData, lbAData, edAData, ckPosizioneFeMail, ckSdiGatewayArrivodoc, ckSdiGatewayScartifatt, cmdConferma, cmdEsci})
        Me.ClientSize = New Size(330, 186)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRMDATERANGE"
        Me.Text = "IMPORTAZIONE FATTURE PASSIVE"
        edDaData.NTSSetParam(oMenu, "Da data ricezione", False)
        edAData.NTSSetParam(oMenu, "A data ricezione", False)
        edDaData.Text = NTSCDate(oPar.strPar1).ToShortDateString
        edAData.Text = NTSCDate(oPar.strPar2).ToShortDateString
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
        Try
            ' Equal dates pass. A start of 10/03 with an end of 05/03 is rejected, and the form
            ' stays open with nothing written to oPar.
            If NTSCDate(edDaData.Text) > NTSCDate(edAData.Text) Then
                oApp.MsgBoxErr("La data iniziale non può essere successiva alla data finale")
                Exit Sub
            End If
            ' The dates go back as NTSCDate(...).ToString, a full date-time string in the current
            ' culture, not the short text shown in the boxes.
            oPar.strPar1 = NTSCDate(edDaData.Text).ToString
            oPar.strPar2 = NTSCDate(edAData.Text).ToString
            oPar.bPar2 = ckPosizioneFeMail.Checked
            oPar.bPar3 = ckSdiGatewayArrivodoc.Checked
            oPar.bPar4 = ckSdiGatewayScartifatt.Checked
            ' bPar1 is set only after every other output, so an exception caught before this line
            ' leaves it False.
            oPar.bPar1 = True
            Me.Close()
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEsci.Click
        oPar.bPar1 = False
        Me.Close()
    End Sub

End Class
