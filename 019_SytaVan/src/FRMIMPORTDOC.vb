' A dialog that takes a receipt date and either several electronic invoice files (.xml or .p7m) or
' a folder whose such files are all taken, and returns the choice to the caller through the shared
' parameter object. Init stores menu, application, company and parameters and builds the form.
' Load reads bPar1 as the mode, clears it and relabels the form. The select button puts the paths
' in ctlPar2 and lists them in edPath. Confirm checks both fields, writes the date to ctlPar1 and
' sets bPar1 True, while Cancel leaves bPar1 False.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLE__CLDP
Imports System.IO
Imports System.Linq

Partial Public Class FRMIMPORTDOC
    Inherits FRM__CHIL

    'Parametri
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Works as input and output: bPar1 is the mode on entry and the confirmation flag on exit,
    ''' ctlPar1 gets the date and ctlPar2 the array of file paths.
    ''' </summary>
    Public oPar As CLE__CLDP

    'entity (se utilizzato)
    Public oCleFaep As CLEQQFAEP

    ''' <summary>
    ''' True means folder mode; it is taken from oPar.bPar1 during Load.
    ''' </summary>
    Public bImportPath As Boolean = False

    ''' <summary>
    ''' Returns True only when every step succeeds; after an error GestErr is called and the result
    ''' stays False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try

            'Setta le proprietà
            oMenu = Menu
            oApp = oMenu.App

            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()

            ' Set after InitializeComponent, so the designed size becomes the smallest size the
            ' user can shrink the form to.
            MyBase.MinimumSize = MyBase.Size

            ' ''INIZIALIZZA VARIABILI LOCALI
            oPar = Param

            Init = True
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Function

    Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)

        Me.oCleFaep = oCleFaep

        ' Remote events from the entity are routed to GestisciEventiEntity below.
        AddHandler oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Overridable Sub InitControls()
        Dim dt As New DataTable
        Try

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' INIZIALIZZA TUTTI I CONTROLLI
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            edDataRicezione.SOLNONEXSetParam(oMenu, "Data ricezione", False)
            edPath.SOLNONEXSetParam(oMenu, "Percorso", 0, True)

            ' Defaults to today, so Confirm passes the date check unless the user changes it.
            edDataRicezione.Text = Today.ToShortDateString

        Catch Err As Exception
            Me.Cursor = Cursors.Default
            GestErr(Err, Me)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the file named in e.Message for "hhntsp_apri_file_sbc" and passes every other event
    ''' type to the base form.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento


                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)

                Case Else
                    'Gestisce eventi entity della MyBase
                    MyBase.GestisciEventiEntity(sender, e)

            End Select

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub FRMIMPORTDOC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()

            If Not oPar Is Nothing Then
                ' The flag is reset right after reading, so the same field can later report
                ' confirmation and stays False unless Confirm sets it.
                bImportPath = oPar.bPar1
                oPar.bPar1 = False
            End If

            'solo caso percorso intero
            If bImportPath Then
                lbPath.Text = "Percorso cartella"
                lbDataRicezione.Text = "Data ricezione (*)"
                Me.Text = "IMPORTAZIONE DOCUMENTI DA CARTELLA"
                lbNota.Visible = True
            Else
                lbPath.Text = "Percorso file"
                Me.Text = "IMPORTAZIONE DOCUMENTO SINGOLO"
                lbDataRicezione.Text = "Data ricezione"
                lbNota.Visible = False
            End If

            ' Clears any earlier list, so the caller receives no old paths if nothing is selected.
            oPar.ctlPar2 = Nothing

            SOLNONEXCorreggiTabIndex(Me)

            GctlSetRoules()
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try

            ' A parsed date in year 1900 is rejected as not valid.
            If NTSCDate(edDataRicezione.Text).Year = 1900 Then
                oApp.MsgBoxInfo("Inserire una data di ricezione valida")
                Exit Sub
            End If

            ' Only the text box is checked; a folder with no .xml or .p7m files leaves it empty
            ' and is refused here.
            If String.IsNullOrEmpty(edPath.Text.Trim) Then
                If bImportPath Then
                    oApp.MsgBoxInfo("Selezionare il percorso di importazione")
                Else
                    oApp.MsgBoxInfo("Selezionare almeno un file da importare")
                End If

                Exit Sub
            End If


            ' ctlPar2 already holds the paths from the last selection; only the date and the
            ' confirmation flag are added here.
            oPar.ctlPar1 = NTSCDate(edDataRicezione.Text)
            oPar.bPar1 = True
            Me.Close()
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Private Sub cmdSelectPath_Click(sender As Object, e As EventArgs) Handles cmdSelectPath.Click
        Try
            ' Each selection replaces the previous one instead of adding to it.
            edPath.Text = ""
            oPar.ctlPar2 = Nothing

            If Not bImportPath Then
                fsOpenFile = New OpenFileDialog
                fsOpenFile.Multiselect = True
                fsOpenFile.Filter = "Fattura elettronica|*.xml;*.p7m"
                fsOpenFile.ShowDialog()

                ' If the dialog is cancelled FileNames is empty, so ctlPar2 stays Nothing.
                If fsOpenFile.FileNames.Length > 0 Then
                    oPar.ctlPar2 = fsOpenFile.FileNames

                    ' One path per line, for example two files give two CR LF ended lines.
                    For i As Integer = 0 To fsOpenFile.FileNames.Length - 1
                        edPath.Text &=
                            fsOpenFile.FileNames(i) & Chr(13) & Chr(10)
                    Next

                End If

            Else

                Dim dlg As New FolderBrowserDialog

                Try
                    dlg.ShowNewFolderButton = True
                    dlg.Description = ""
                    dlg.ShowDialog()

                    Dim path As String = dlg.SelectedPath.Trim

                    ' Only the top folder is searched; .xml files come first and .p7m files are
                    ' appended after them.
                    Dim fileList As List(Of String) = Directory.GetFiles(path, "*.xml").ToList

                    For Each s In Directory.GetFiles(path, "*.p7m")

                        fileList.Add(s)
                    Next

                    oPar.ctlPar2 = fileList.ToArray

                    For Each file In fileList
                        edPath.Text &= file & Chr(13) & Chr(10)
                    Next

                Catch ex As Exception
                    ' Cancelling leaves SelectedPath empty, so GetFiles throws and the error is
                    ' shown only when a folder was actually chosen.
                    If dlg.SelectedPath.Trim <> "" Then
                        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
                    End If
                    Exit Sub
                End Try
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try

            ' Marks the dialog as not confirmed; any exception while closing is ignored.
            oPar.bPar1 = False
            Me.Close()
        Catch Ex As Exception

        End Try
    End Sub
End Class
