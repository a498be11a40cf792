' Shows a read-only grid of folder settings and reports the user's choice back through bPar1 on
' the parameter object passed to Init. The caller runs Init first, then InitEntity, before the
' form loads. Load then sets up the controls, applies rules and defaults, and calls LeggiDati.
' LeggiDati copies the list returned by oCleCnso into a DataTable and binds it through dcCnso to
' the grid and the detail fields. The Elabora toolbar item closes with bPar1 True and Esci closes
' with bPar1 False. Ctrl+Alt+F5 or the tlbCreaBub item writes a one-line file into AscDir.
Imports System.IO
Imports SytaVan.CLN__STD

Public Class FRMIMPCARTELLE
    Inherits SytaVan.FRM__CHIL

#Region " Code "

    ''' <summary>
    ''' Init assigns the same Param object to both oCallParams and oPar, and the toolbar handlers
    ''' set bPar1 on it through oPar.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP

    ''' <summary>
    ''' Set only by InitEntity. LeggiDati reads the folder list through it, so InitEntity must run
    ''' before the form loads or the read fails inside GestErr.
    ''' </summary>
    Public oCleCnso As CLEQQCNSO

    Public dsCnso As System.Data.DataSet
    ''' <summary>
    ''' The grid and the detail fields share this binding source, so they show the same current row.
    ''' LeggiDati replaces its DataSource on each read.
    ''' </summary>
    Public dcCnso As New BindingSource()

    ''' <summary>
    ''' Returns True only when every step completes. After an exception GestErr runs and the result
    ''' stays False. An empty Ditta falls back to the application's company. InitializeComponent
    ''' runs here, so the controls exist only after Init.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                                                          ByRef Param As CLE__CLDP, _
                                                          Optional ByVal Ditta As String = "", _
                                                          Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            Me.oMenu = Menu
            Me.oApp = oMenu.App
            Me.oCallParams = Param

            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = Me.oApp.Ditta
            End If
            Me.GctlTipoDoc = ""

            InitializeComponent()

            ' Uses the designer size as the floor, so the form can grow but never shrink below its
            ' layout.
            Me.MinimumSize = Me.Size

            oPar = Param

            Init = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Each call adds another handler, so calling it twice delivers every remote event twice.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleCnso As CLEQQCNSO)
        Me.oCleCnso = oCleCnso
        AddHandler oCleCnso.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        Try
            ' The inner Try lets a missing or unreadable image leave its glyph empty instead of
            ' aborting the rest of the setup.
            Try
                Me.Cursor = Cursors.WaitCursor
                tlbElabora.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\elabora.png")
                tlbStrumenti.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\options.png")
                tlbGuida.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            NtsBar1.NTSSetToolTip()

            grvCartelle.NTSSetParam(Me.oMenu, "Griglia Cartelle")

            ' These detail controls carry the same names as the DataTable columns built in
            ' LeggiDati.
            dittazalvenix.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273158150, "Ditta Impronta Informatica"), 0, True)
            descrizionepathcartella.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273168327, "Descrizione"), 0, True)

            pathcartella_in.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273178097, "Cartella sorgente"), 0, True)
            pathcartella_out.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273188070, "Cartella destinazione"), 0, True)
            pathcartella_out_err.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273198045, "Cartella scartati"), 0, True)
            pathcartella_out_log.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 132702152273198045, "Cartella log"), 0, True)

            ' The grid only displays the list, so inserting, updating and deleting are all off.
            grvCartelle.NTSAllowDelete = False
            grvCartelle.NTSAllowInsert = False
            grvCartelle.NTSAllowUpdate = False

            NTSScriptExec("InitControls", Me, Nothing)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try

        ' Runs after the Try block, so it happens even when setup failed.
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)

        Try

            ' Only this event type is handled here; every other type goes to the base form.
            Select Case e.TipoEvento

                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc((e.Message))


                Case Else
                    MyBase.GestisciEventiEntity(sender, e)

            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

    Public Overridable Sub FRMIMPCARTELLE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            InitControls()
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            LeggiDati()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMIMPCARTELLE_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fires on Ctrl+Alt+F5 only when Shift is not held, and marks the key as handled so it
            ' goes no further.
            If (e.KeyCode = Keys.F5 And e.Control And e.Alt And Not e.Shift) Then
                CreaBub()
                e.Handled = True
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub LeggiDati()

        Dim lstCartelle As List(Of NSO_Cartelle)
        Dim sErr As String
        Dim oTable As DataTable

        Try

            ValidaLastControl()

            lstCartelle = New List(Of NSO_Cartelle)
            sErr = ""

            ' On failure, a message appears only when sErr is non-empty, and the grid keeps its
            ' previous source.
            If (Not oCleCnso.LeggiParametriNsoCartelle(lstCartelle, sErr)) Then
                If sErr <> "" Then oApp.MsgBoxInfo(sErr)
                Exit Sub

            End If

            ' Six string columns, in the same order as the values passed to Rows.Add below. Each
            ' list item becomes one row, so a list of two folders gives two rows.
            oTable = New DataTable
            oTable.Columns.Add(New DataColumn("dittazalvenix", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("descrizionepathcartella", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("pathcartella_in", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("pathcartella_out", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("pathcartella_out_err", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("pathcartella_out_log", System.Type.GetType("System.String")))

            For Each ocartella As NSO_Cartelle In lstCartelle
                oTable.Rows.Add(ocartella.DittaZalveNix, ocartella.DescrizionePathCartella, ocartella.PathCartella_In, ocartella.PathCartella_Out, ocartella.PathCartella_Out_Err, ocartella.PathCartella_Out_Log)
            Next
            ' Marks the freshly added rows as unchanged, so the table starts with no pending
            ' changes.
            oTable.AcceptChanges()

            dcCnso.DataSource = oTable
            gvCartelle.DataSource = dcCnso

            Me.Bindcontrols()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub Bindcontrols()
        Try
            ' LeggiDati calls this after every read, so the bindings always follow the newly
            ' assigned table.
            NTSFormClearDataBinding(Me)
            NTSFormAddDataBinding(Me.dcCnso, Me)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs)
        Try

            ' False tells the caller that nothing should be processed.
            oPar.bPar1 = False
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs)
        Try

            ' Closes without touching bPar1, so the caller sees whatever value it already held.
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub tlbCreaBub_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaBub.ItemClick
        CreaBub()
    End Sub

    Public Overridable Sub CreaBub()
        Try
            ' When the file already exists the user is asked first, with No as the default;
            ' answering No leaves the file untouched.
            If (File.Exists(oApp.AscDir & "\BNQQCNSO_IMPORT_CARTELLE.BUB")) Then
                If (oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & oApp.AscDir & "\BNQQCNSO_IMPORT_CARTELLE.BUB|: sovrascriverlo?")) = Windows.Forms.DialogResult.No) Then
                    Exit Sub
                End If
            End If

            ' False means overwrite rather than append, so the file ends up holding only this
            ' single line.
            Using swBub As New StreamWriter(oApp.AscDir & "\BNQQCNSO_IMPORT_CARTELLE.BUB", False)
            swBub.WriteLine("TIPO_SCHEDULAZIONE=1")
            swBub.Flush()
            swBub.Close()
            End Using

            oApp.MsgBoxInfo(oApp.Tr(Me, 128744371685129000, "Creato file |" & oApp.AscDir & "\BNQQCNSO_IMPORT_CARTELLE.BUB| correttamente"))
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by simulating an F1 key press on the form.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        oPar.bPar1 = False
        Me.Close()
    End Sub

    Private Sub tlbElabora_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Try
            ' True tells the caller to go ahead with processing once the form closes.
            oPar.bPar1 = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
