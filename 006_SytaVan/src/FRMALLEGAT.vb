' Shows the attachment rows of a CLEQQCOFE entity in a grid and lets the user add, save, delete
' and restore them. Init must run first to store the menu, the application, the company and the
' caller's parameters, and InitEntity must run before the form loads, because every data step goes
' through oCleCofe. On Load, the controls are set up and the entity's attachment table is bound to
' the grid through dcFeAllegati. New files are read into byte arrays and handed to the entity,
' after which the table is bound again. On closing, the final row count is written back into
' oCallParams.
Imports System.IO
Imports SytaVan.CLN__STD
Partial Public Class FRMALLEGAT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set by InitEntity; LoadDati, Salva and every toolbar action use it without a null check, so
    ''' it must be assigned before the form is shown.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE
    ''' <summary>
    ''' The caller's parameter object; FormClosing writes the attachment row count into it, so the
    ''' caller can read the result after the form closes.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Sits between the entity's table and grrRighe; its Position and Filter are passed to the
    ''' entity when a row is restored.
    ''' </summary>
    Public dcFeAllegati As New BindingSource
    ''' <summary>
    ''' Name of the table inside oCleCofe.dsDatiAllegati that holds the attachment rows.
    ''' </summary>
    Public Const TABELLA_DATI_ALLEGATI = "LANBERIA_FE_Allegati"

    '-----------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '-------------------------------------------------------------------------------------------------
        Try

            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta argument falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()
            ' The minimum size is fixed at the designer size, so the user can enlarge the form but
            ' not shrink it below its layout.
            Me.MinimumSize = Me.Size

            oCallParams = Param
            Return True
        Catch ex As Exception
            ' On an exception the error is reported and the function returns its default value,
            ' False.
            GestErr(ex, Me, "")
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        '-------------------------------------------------------------------------------------------------
        Me.oCleCofe = oCleCofe
        ' The handler is removed again in FormClosed, so entity events stop reaching this form
        ' once it is closed.
        AddHandler CType(Me.oCleCofe, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Private Sub FRMALLEGAT_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler CType(Me.oCleCofe, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Sub InitControls()
        '-------------------------------------------------------------------------------------------------
        Dim err As Exception
        Try
            ' Image loading has its own Try: the first missing icon skips the remaining icons but
            ' not the rest of the setup.
            Try
                'BARRA MENU
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")

            Catch ex As Exception
                err = ex
            End Try

            tlbMain.NTSSetToolTip()


            ' Sets the captions of the grid and its two columns, with maximum lengths of 100 and
            ' 20 characters.
            grvRighe.NTSSetParam(oMenu, "Dettaglio Allegati")
            nomeattachment.NTSSetParamSTR(oMenu, "Nome attachment", 100, True)
            id_allegati.NTSSetParamSTR(oMenu, "Num. item", 20, True)

            ' Lets external scripts adjust the controls after the standard setup.
            Call NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        '--------------------------------------------------------------------------------------------
        Try
            ' Only this event type is handled here, by showing the file named in e.Message; every
            ' other event goes to the base form.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMALLEGAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '---------------------------------------------------------------------------------------------
        Try
            ' The controls are configured before any data is bound; LoadDati may close the form if
            ' the entity cannot open its attachments.
            Call InitControls()
            Call GctlSetRoules()

            Me.Text = "DETTAGLIO ALLEGATI "

            Call LoadDati()

            nomeattachment.Visible = True
            id_allegati.Visible = True


        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable Sub LoadDati()
        '---------------------------------------------------------------------------------------------
        If Not oCleCofe.DatiAllegati_Apri Then
            ' If the entity cannot open its attachment data, the form closes without binding
            ' anything.
            Me.Close()
            Exit Sub
        End If

        ' Binding is repeated on every call, so calling LoadDati again after adding files
        ' refreshes the grid with the entity's current table.
        dcFeAllegati.DataSource = oCleCofe.dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI)
        Me.grRighe.DataSource = dcFeAllegati

    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMALLEGAT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '---------------------------------------------------------------------------------------------
        Try
            ' The count goes back to the caller as text; for example, three rows give strPar1 =
            ' "3".
            oCallParams.strPar1 = oCleCofe.dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Rows.Count.ToString
            oCallParams.strPar2 = ""

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        '------------------------------------------------------------------------------------------
        Try

            Call AggiuntaManualeDocumento()

            Exit Sub
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable Function GetStreamFile(ByVal pathFile As String, ByRef stream() As Byte, ByRef msgErrore As String) As Boolean
        '-------------------------------------------------------------------------------------------------------
        Dim strFile As FileStream = Nothing

        Try
            strFile = New FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The upper bound is Length - 1, so the array holds exactly the file's bytes: a
            ' 1024-byte file gives indices 0 to 1023, and an empty file gives an empty array.
            ReDim stream((CLN__STD.NTSCInt(strFile.Length - 1)))

            strFile.Read(stream, 0, CLN__STD.NTSCInt(strFile.Length))
            strFile.Close()
            strFile.Dispose()

            Return True
        Catch ex As Exception
            ' On failure the error is shown, the stream is released and the function returns its
            ' default value, False.
            GestErr(ex, Me, "")
            If strFile IsNot Nothing Then strFile.Dispose()
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------
    Public Overridable Function AggiuntaManualeDocumento() As Boolean
        '-------------------------------------------------------------------------------------------------
        Dim openFile As SytaVan.NTSOpenFileDialog = New SytaVan.NTSOpenFileDialog
        Dim msgErroreGetPdf As String = ""

        Dim stream() As Byte = Nothing
        Try

            openFile.Title = "Scegli allegato alla fe elettronica"
            ' The second pattern lets any file be chosen, not only PDFs, and several files can be
            ' picked at once.
            openFile.Filter = "Allegato |*.pdf;*.*"
            openFile.Multiselect = True
            openFile.oMenu = oMenu

            ' Cancelling the dialog returns False and leaves the grid untouched.
            If openFile.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            Dim lista As String()

            lista = openFile.FileNames
            If lista IsNot Nothing Then
                ' Each file is read and added in turn. ReDim in GetStreamFile creates a fresh
                ' array for every file, so each call to DatiAllegati_AddNewFile receives its own
                ' bytes. If a read fails, the method returns at once: files already added stay in
                ' the entity, but the grid is not bound again.
                For Each fileAllegato As String In lista

                    If Not GetStreamFile(fileAllegato, stream, msgErroreGetPdf) Then
                        Return False
                    End If

                    oCleCofe.DatiAllegati_AddNewFile(fileAllegato, stream)

                Next
            End If

            ' Binds again so the rows just added appear in the grid.
            Call LoadDati()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If openFile IsNot Nothing Then
                openFile.Dispose()
            End If
            openFile = Nothing
            ' Runs on every exit path, including the early returns above.
            Cursor = Windows.Forms.Cursors.Default
        End Try
    End Function


    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        '------------------------------------------------------------------------------------------
        Try

            Salva()
            Exit Sub
        Catch ex As Exception
            GestErr(ex, Me, "")

        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        '-------------------------------------------------------------------------------------------------------
        Dim dr As DataRow = Nothing

        Try
            ' Each step must succeed before the next one runs: a current row must exist, the
            ' entity must allow the deletion, the grid removes the row and returns it in dr, and
            ' the entity deletes the record. Only then are the dataset changes accepted.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not oCleCofe.DatiAllegati_TestPreCancella(grvRighe.NTSGetCurrentDataRow) Then Exit Sub
            If Not grvRighe.NTSDeleteRigaCorrente(dcFeAllegati, True, dr) Then Exit Sub

            If Not oCleCofe.DatiAllegati_RecordCancella(dr) Then Exit Sub

            oCleCofe.dsDatiAllegati.AcceptChanges()

            ' For this kind of invoice, insertion is allowed only while the table is empty, so
            ' there is at most one attachment; Salva applies the same rule.
            If oCleCofe.bFatturaFSM10 Then
                If oCleCofe.dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Rows.Count > 0 Then
                    grvRighe.NTSAllowInsert = False
                Else
                    grvRighe.NTSAllowInsert = True
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        '----------------------------------------------------------------------------------------------
        Try
            ' Restoring is bracketed by the grid's before and after calls, with the entity
            ' restoring the row at the BindingSource's current position and filter.
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcFeAllegati, True) Then Exit Sub

            oCleCofe.DatiAllegati_Ripristina(Me.dcFeAllegati.Position, Me.dcFeAllegati.Filter)

            grvRighe.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '------------------------------------------------------------------------------------------
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub


    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        '---------------------------------------------------------------------------------------------
        Try
            Cursor = Windows.Forms.Cursors.WaitCursor

            ' Leaving an edited row saves it; if the save fails, e.Allow is set to False, which
            ' cancels the row update and keeps the user on that row.
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        '------------------------------------------------------------------------------------------
        Try
            ' Called only for its effect on the grid; the returned row is discarded.
            Call grvRighe.NTSGetCurrentDataRow()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function Salva() As Boolean
        '------------------------------------------------------------------------------------------
        Try

            ' Runs before the entity's save so that the value in the control being edited is
            ' handled first.
            ValidaLastControl()

            ' When the entity refuses the save, False is returned without changing whether the
            ' grid allows inserts.
            If Not oCleCofe.DatiAllegati_RecordSalva Then
                Return False
            End If

            If oCleCofe.bFatturaFSM10 Then
                If oCleCofe.dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Rows.Count > 0 Then
                    grvRighe.NTSAllowInsert = False  ' NON PERMETTE L'INSERIMENTO PER DUE ALLEGATI 
                Else
                    grvRighe.NTSAllowInsert = True
                End If
            End If


            Return True
        Catch ex As Exception
            ' After an exception is reported, the function returns its default value, False, so a
            ' grid row update is cancelled as well.
            GestErr(ex, Me, "")
        End Try

    End Function


End Class
