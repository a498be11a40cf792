' Collects a reception date and a list of order files to import, and hands them back to the caller
' through the shared CLE__CLDP object held in oPar. Init must run first so that oPar is set before
' the Load handler reads it. On entry, oPar.bPar1 chooses folder mode or file mode. The form then
' clears bPar1 and sets it back to True only on Conferma. When it is True, ctlPar1 holds the
' parsed date and ctlPar2 holds the string array of chosen paths.
Imports System.IO
Imports DevExpress.Utils.Serializing
Imports Newtonsoft.Json
Imports SytaVan.CLN__STD

Public Class FRMIMPORTDOC
    Inherits FRM__CHIL

#Region " Codice generato da Progetto "

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Parameter object shared with the caller and used for both input and output, so the caller
    ''' reads the results from it after the form closes.
    ''' </summary>
    Public oPar As CLE__CLDP
    Public oCleCnso As CLEQQCNSO
    ''' <summary>
    ''' True when whole folders are imported rather than picked files; copied from oPar.bPar1 when
    ''' the form loads.
    ''' </summary>
    Public bImportPath As Boolean = False

#End Region

#Region " Funzioni Generate da Progetto "

    ''' <summary>
    ''' Uses the application's company when Ditta is empty; on any exception the error is reported
    ''' and the function falls through to its default value, False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU,
                         ByRef Param As CLE__CLDP,
                         Optional ByVal Ditta As String = "",
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App

            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If

            InitializeComponent()
            ' Set after InitializeComponent, so the designed size becomes the smallest size the
            ' form can take.
            Me.MinimumSize = Me.Size

            oPar = Param

            Return True

        Catch ex As Exception

            GestErr(ex, Me)

        End Try

    End Function

    Public Overridable Sub InitEntity(ByRef oCleCnso As CLEQQCNSO)
        Me.oCleCnso = oCleCnso
        ' Each call attaches one more handler to the entity's RemoteEvent.
        AddHandler oCleCnso.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim myDataTable As New DataTable
        Try

            edDataRicezione.NTSSetParam(oMenu, "Data ricezione", False)
            edPath.NTSSetParam(oMenu, "Percorso", 0, True)

            ' Default i valori
            'Eventuale setup iniziale campi
            edDataRicezione.Text = Today.ToShortDateString

        Catch ex As System.Exception

            Me.Cursor = System.Windows.Forms.Cursors.Default
            GestErr(ex, Me)

        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)

        Try

            ' Only this event type is handled here, by passing the event message on; every other
            ' event goes to the base form.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                'Decodificare l'id relativo al file da aprire e richiamare il metodo IS_ShowFileOnSbc
                IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If

        Catch ex As Exception

            GestErr(ex, Me)

        End Try

    End Sub

#End Region

#Region " Gestione "

    Public Overridable Sub FRMIMPORTDOC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()

            If Not oPar Is Nothing Then bImportPath = oPar.bPar1
            ' bPar1 is cleared right after it is read, so closing the form any way other than
            ' Conferma reports that nothing was confirmed.
            If Not oPar Is Nothing Then oPar.bPar1 = False

            If bImportPath Then
                Me.lbPath.Text = "Percorso cartella"
                Me.lbDataRicezione.Text = "Data ricezione (*)"
                Me.Text = "IMPORTAZIONE DOCUMENTI DA CARTELLA"
                Me.lbNota.Visible = True
            Else
                Me.lbPath.Text = "Percorso file"
                Me.Text = "IMPORTAZIONE DOCUMENTO SINGOLO"
                Me.lbDataRicezione.Text = "Data ricezione"
                Me.lbNota.Visible = False
            End If
            ' Drops any paths left in ctlPar2 by an earlier use of the same parameter object.
            oPar.ctlPar2 = Nothing

            Me.NTSCorreggiTabIndex(Me)

            Me.GctlSetRoules()

        Catch ex As Exception

            GestErr(ex, Me)

        End Try
    End Sub

#Region " ControlBox personalizzati "
#End Region

#End Region

#Region " Codice aggiunto manualmente "

#End Region

#Region " Azioni Custom "

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            ' A parsed year of 1900 is treated as a missing or invalid date.
            If CLN__STD.NTSCDate(edDataRicezione.Text).Year = 1900 Then
                Me.oApp.MsgBoxInfo("Inserire una data di ricezione valida")
                Return
            ElseIf String.IsNullOrEmpty(Me.edPath.Text.Trim) Then
                If bImportPath Then
                    Me.oApp.MsgBoxInfo("Selezionare il percorso di importazione")
                Else
                    Me.oApp.MsgBoxInfo("Selezionare almeno un file da importare")
                End If
                Return
            End If

            ' The results are stored before Close, and bPar1 = True tells the caller to read
            ' ctlPar1 and ctlPar2.
            oPar.ctlPar1 = CLN__STD.NTSCDate(edDataRicezione.Text)
            oPar.bPar1 = True
            Me.Close()

        Catch ex As System.Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Private Sub cmdSelectPath_Click(sender As Object, e As EventArgs) Handles cmdSelectPath.Click
        Try
            Me.edPath.Text = ""
            ' Clears the previous selection first, so cancelling a dialog leaves no stale paths
            ' behind.
            oPar.ctlPar2 = Nothing
            Dim myListaFile As List(Of String)

            ' Scelta singolo file
            If Not bImportPath Then
                fsOpenFile = New OpenFileDialog
                ' Several files may be chosen even in single mode. For example, picking a.xml and
                ' b.p7m stores a two-element array and shows each path on its own line.
                fsOpenFile.Multiselect = True
                fsOpenFile.Filter = "Ordini Nso|*.xml;*.p7m"
                fsOpenFile.ShowDialog()
                ' A cancelled dialog returns an empty FileNames, so nothing is stored.
                If fsOpenFile.FileNames.Length > 0 Then
                    oPar.ctlPar2 = fsOpenFile.FileNames
                    For i = 0 To fsOpenFile.FileNames.Length - 1
                        Me.edPath.Text &= fsOpenFile.FileNames(i) & vbCrLf
                    Next
                End If
            Else
                ' Scelta cartella
                Dim fbdOpenFolder As New FolderBrowserDialog
                Try
                    fbdOpenFolder.ShowNewFolderButton = True
                    fbdOpenFolder.Description = ""
                    fbdOpenFolder.ShowDialog()
                    Dim myPath = fbdOpenFolder.SelectedPath.Trim
                    ' Recupero la lista dei file xml o p7m nell'cartella indicata
                    myListaFile = Directory.GetFiles(myPath, "*.xml").ToList
                    ' The search is not recursive, and .xml files come before .p7m files. A folder
                    ' holding b.p7m and a.xml gives {a.xml, b.p7m}.
                    For Each myFile As String In Directory.GetFiles(myPath, "*.p7m")
                        myListaFile.Add(myFile)
                    Next
                    oPar.ctlPar2 = myListaFile.ToArray
                    For Each myFilePath In myListaFile
                        Me.edPath.Text &= myFilePath & vbCrLf
                    Next
                Catch exd As Exception
                    ' Cancelling leaves SelectedPath empty, and Directory.GetFiles then throws;
                    ' the error is shown only when a folder was actually chosen.
                    If fbdOpenFolder.SelectedPath.Trim <> "" Then GestErr(exd, Me)
                    Exit Sub
                End Try
            End If
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try
            ' Makes sure the caller sees an unconfirmed result.
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
