' Shows a dialog for choosing how orders are imported from DocEasy, and returns that choice to the
' caller through the shared parameter object oPar. Call Init, then InitEntity, before the form
' loads. Load runs InitControls and the start-ID option handler, and both read settings through
' oCleCnso. The option buttons enable and prefill the ID boxes. Elabora then writes the mode and
' the IDs into oPar, while Esci only marks it as cancelled. CreaBub separately writes a small
' scheduling file in the application's ASCII folder.
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_VARS

Partial Public Class FRMIMPNSODOCEASY

#Region "Parametri"

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Holds the result the caller reads after closing: bPar1 says whether to proceed, strPar1
    ''' holds the mode, strPar2 the start ID and strPar3 the single ID.
    ''' </summary>
    Public oPar As CLE__CLDP

    ''' <summary>
    ''' Assigned by InitEntity; it must be set before Load, since InitControls and the start-ID
    ''' handler call GetParamFE on it.
    ''' </summary>
    Public oCleCnso As CLEQQCNSO

#End Region

    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            Me.oMenu = Menu
            Me.oApp = CType(Me.oMenu.App, CLE__APP)

            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If

            Me.InitializeComponent()
            ' Taken right after InitializeComponent, so the form cannot be shrunk below its
            ' designed size.
            Me.MinimumSize = Me.Size

            oPar = Param

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")

        End Try


    End Function

    Public Overridable Sub InitEntity(ByRef oCleCnso As CLEQQCNSO)
        Me.oCleCnso = oCleCnso
        AddHandler Me.oCleCnso.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dt As New DataTable
        Dim sValue$, sDescr$, sLastModUser$

        Try
            ' Icon load failures are swallowed here, so a missing image file does not abort the
            ' rest of the setup.
            Try
                Cursor = Cursors.WaitCursor
                tlbStrumenti.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\options.png")
                tlbGuida.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception

            End Try
            NtsBar1.NTSSetToolTip()

            rbAcqNewDoc.NTSSetParam(Me.oMenu, "Importa i nuovi ordini NSO", "S")
            rbAcqStartID.NTSSetParam(Me.oMenu, "Controllo e allineamento ordini NSO presenti in DocEasy", "S")
            rbAcqSingoloID.NTSSetParam(Me.oMenu, "Recupero singolo ordine NSO con ID", "S")
            ' Start ID accepts 0 to 999999999 (9 digits), while the single ID below starts at 1.
            edAcqStartID.NTSSetParam(Me.oMenu, "Singolo ID DocEasy ", "0", 9, 0, 999999999)
            edAcqSingoloID.NTSSetParam(Me.oMenu, "Singolo ID DocEasy ", "0", 9, 1, 999999999)
            ' The extended controls start hidden and appear only when the extended-management
            ' parameter reads "S" after trimming and upper-casing, so " s " also shows them.
            edAcqStartID.Visible = False
            rbAcqSingoloID.Visible = False
            edAcqSingoloID.Visible = False
            edAcqStartID.Text = ""

            Dim sStr1 = "", sStr2 = "", sStr3 = ""
            If oCleCnso.GetParamFE(Me.DittaCorrente, 0, oCleCnso.PARAMETRO_GESTIONE_NSO_DOCEASY_ESTESA, sStr1, sStr2, sStr3) Then
                If sStr1.Trim.ToUpper = "S" Then
                    edAcqStartID.Visible = True
                    rbAcqSingoloID.Visible = True
                    edAcqSingoloID.Visible = True
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub


#Region "GESTIONE ENTITY"
    ''' <summary>
    ''' The open-file event shows the file named in e.Message, and every other event goes to the
    ''' base handler.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

    Public Overridable Sub FRMIMPNSODOCEASY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()

            NTSCorreggiTabIndex(Me)

            Me.GctlSetRoules()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub tlbCreaBub_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaBub.ItemClick
        CreaBub()
    End Sub

    Public Overridable Sub FRMIMPNSODOCEASY_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Ctrl+Alt+F5 without Shift is the keyboard equivalent of the toolbar button.
            If e.KeyCode = Keys.F5 And e.Control And e.Alt And (e.Shift = False) Then
                CreaBub()
                e.Handled = True
            End If

        Catch ex As Exception
            GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub CreaBub()
        Try
            ' Overwriting needs confirmation, and the dialog defaults to No.
            If IO.File.Exists(Me.oApp.AscDir & "\BNQQCNSO_IMPORT_DOCEASY.BUB") Then
                If Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & Me.oApp.AscDir & "\BNQQCNSO_IMPORT_DOCEASY.BUB|: sovrascriverlo?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' Append is False, so the file always ends up holding exactly the single line below.
            Using sr As New System.IO.StreamWriter(Me.oApp.AscDir & "\BNQQCNSO_IMPORT_DOCEASY.BUB", False)

            sr.WriteLine("TIPO_SCHEDULAZIONE=2")
            sr.Flush()
            sr.Close()
            End Using

            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128744371685129000, "Creato file |" & Me.oApp.AscDir & "\BNQQCNSO_IMPORT_DOCEASY.BUB| correttamente"))

        Catch ex As Exception
            GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help opens by simulating an F1 key press.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' False tells the caller there is nothing to process.
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Try
            oPar.bPar1 = True

            ' If no option is checked, strPar1 keeps whatever value it had before.
            If rbAcqNewDoc.Checked Then
                oPar.strPar1 = "STANDARD"
            ElseIf rbAcqStartID.Checked Then
                oPar.strPar1 = "START_ID"
            ElseIf rbAcqSingoloID.Checked Then
                oPar.strPar1 = "SINGOLO_ID"
            End If

            ' Defaults to "0" and is replaced only when the box is visible, enabled and not empty;
            ' in single-ID mode the box is disabled, so "0" is passed.
            oPar.strPar2 = "0"
            If edAcqStartID.Visible And edAcqStartID.Enabled Then
                If edAcqStartID.Text <> "" Then
                    oPar.strPar2 = edAcqStartID.Text
                End If
            End If

            ' Copied in every mode; after choosing new documents it is empty, because that handler
            ' cleared it.
            oPar.strPar3 = edAcqSingoloID.Text

            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub rbAcqNewDoc_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqNewDoc.CheckedChanged
        If rbAcqNewDoc.Checked Then
            ' Both ID boxes are cleared and disabled, so Elabora sends strPar2 "0" and an empty
            ' strPar3.
            edAcqStartID.Text = ""
            edAcqStartID.Enabled = False
            edAcqSingoloID.Text = ""
            edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqStartID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqStartID.CheckedChanged
        Dim sStr1 = "", sStr2 = "", sStr3 = ""
        If rbAcqStartID.Checked Then
            edAcqStartID.Enabled = True
            ' Prefills "0", then, in extended mode, uses the stored start ID when its integer
            ' value is above 0; for example, a stored "1500" shows 1500, while a stored "0" leaves
            ' "0".
            edAcqStartID.Text = "0"
            If edAcqStartID.Visible Then
                If oCleCnso.GetParamFE(Me.DittaCorrente, 0, oCleCnso.PARAMETRO_GESTIONE_NSO_DOCEASY_START_ID, sStr1, sStr2, sStr3) Then
                    If NTSCInt(sStr1) > 0 Then
                        edAcqStartID.Text = sStr1
                    End If
                End If
            End If
            edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqSingoloID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqSingoloID.CheckedChanged
        If rbAcqSingoloID.Checked Then
            edAcqSingoloID.Enabled = True
            ' Defaults to 1, the lowest value its range allows, and clears and disables the
            ' start-ID box so it cannot feed strPar2.
            edAcqSingoloID.Text = "1"
            edAcqStartID.Text = ""
            edAcqStartID.Enabled = False
        End If
    End Sub


End Class
