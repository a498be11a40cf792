' Toolbar and confirm handlers for a grid of passive electronic invoices (grvFatt). Most handlers
' read the current row's ie_nome_fattura and ie_id_sdi and pass them to oCleFaep or its ocleBusf
' object to archive, view, render, download attachments or show notifications. Conferma checks the
' selected row and, for three kinds of caller, hands the row back through oCallParams and closes
' the form. The two import handlers share a CLE__CLDP with FRMIMPORTDOC to get the chosen files
' and a minimum date, run oCleFaep.EsecuzioneManuale, write any log to a text file and reload the
' grid with Apri.
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

    ''' <summary>
    ''' The row is handed back only when oCallParams exists and its strParam matches one of three
    ''' enum names; for any other caller a valid selection does nothing and the form stays open.
    ''' </summary>
    Public Overridable Sub Conferma()
        Try
            ' Unlike the toolbar handlers, which exit silently, a missing selection here shows a
            ' message.
            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxInfo("Non è stata selezionata nessuna fattura")
                Exit Sub
            End If

            '@@@ Qui faccio solo una piccolissima verifica dei dati della riga, poi demando al form chiamante la validazione più approfondita (vedi esempio, il controllo dell'IVA va fatto in sede di registrazione)
            If Not oCleFaep.ValidazioneRiga(Me.grvFatt.NTSGetCurrentDataRow, "selezionare") Then
                Exit Sub
            End If

            ' Zero means no accounting causal code was set, so the coherence check against the
            ' row's trimmed ie_tipoDocBus is skipped.
            If codCausaleContab <> 0 Then
                ' A False result leaves the form open; any message to the user is up to
                ' IsCausaleContabCoerente.
                If Not oCleFaep.IsCausaleContabCoerente(codCausaleContab, CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_tipoDocBus")).Trim()) Then
                    Exit Sub
                End If
            End If

            If oCallParams IsNot Nothing Then
                ' The comparison is against the enum member names as text, so strParam must hold
                ' exactly a name such as "OrdFrn".
                If oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.OrdFrn.ToString() Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.CarCF.ToString() Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.IdcCF.ToString() Then
                    ' bPar1 marks a confirmed choice and ctlPar1 carries the DataRow itself; the
                    ' caller reads both after Close.
                    oCallParams.bPar1 = True
                    oCallParams.ctlPar1 = Me.grvFatt.NTSGetCurrentDataRow
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbArchivia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbArchivia.ItemClick
        Try

            ' No selected row means nothing to act on, so the click is ignored without a message.
            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The wait cursor is reset in Finally, so it is restored even when the call throws.
            Me.Cursor = Cursors.WaitCursor

            ' Archiving is the only call here, besides viewing, that also passes the current
            ' company code; NTSCStr turns the column values into strings.
            oCleFaep.ocleBusf.FattElettrPassive_ArchiviazioneDaToolbar(oCleFaep.strDittaCorrente, CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbVisualizza_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizza.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Same three arguments as archiving: company, invoice file name and SDI id.
            oCleFaep.ocleBusf.FattElettrPassive_VisualizzazioneDaToolbar(oCleFaep.strDittaCorrente, CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewVeloce_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewVeloce.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Quick rendering needs only the file name and SDI id; the third argument is passed as
            ' False.
            oCleFaep.ocleBusf.FattElettrPassive_Renderizzazione(CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")), False)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewVeloce2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewVeloce2.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Second quick-view button, calling the XSLT2 rendering with the same name and id
            ' pair.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneXslt2(CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewXML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewXML.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Shows the invoice as XML, keyed by the same name and id pair.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneXML(CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewAllegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewAllegati.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Renders the invoice's attachments for the selected row.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneAllegati(CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbDownloadAllegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDownloadAllegati.ItemClick
        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Downloads the attachments for the same pair, with an empty string and True as the
            ' last two arguments.
            oCleFaep.ocleBusf.FattElettrPassive_ScaricaAllegati(CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")), "", True)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewNotifiche_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewNotifiche.ItemClick

        ' An empty parameter object is created only so FRMNOTIP.Init has one to receive.
        Dim oParams As New CLE__CLDP
        Dim Titolo As String = ""

        Try

            If Me.grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' For file "IT01_A.xml" and id "123" the title becomes "Fattura: IT01_A.xml - id SDI:
            ' 123".
            Titolo = "Fattura: " & CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")) & " - id SDI: " & CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi"))

            Dim f As New FRMNOTIP
            f.Init(oMenu, oParams, MyBase.DittaCorrente, Nothing)
            f.InitExt(oCleFaep, Titolo, CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_nome_fattura")), CLN__STD.NTSCStr(Me.grvFatt.NTSGetCurrentDataRow.Item("ie_id_sdi")))
            ' Shown modally, so this handler returns only after the notifications form is closed.
            f.ShowDialog()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of the button's checked state, on or off, clears the filters through
    ''' AnnullaFiltri.
    ''' </summary>
    Public Overridable Sub tlbAnnullaFiltri_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAnnullaFiltri.CheckedChanged

        Try

            AnnullaFiltri()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    'Importa fatture passive da file system
    Public Overridable Sub tlbImportaFatturePassiveFsPath_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaFatturePassiveFsPath.ItemClick
        ' Apart from setting bPar1 to True before opening FRMIMPORTDOC, this flow matches the
        ' handler below, which sets it to False.
        Try

            Dim strFileNames() As String
            Dim strMessaggio As String = ""
            Dim strErr As String = ""
            Dim strOutFile As String = ""
            Dim oParams As New CLE__CLDP
            Dim MinDate As DateTime = Nothing

            ' While oCleFaep reports an import in progress, a second one is not started.
            If oCleFaep.bInElaborazione Then Exit Sub

            'lancio la maschera per la ricerca del percorso
            Dim f As New FRMIMPORTDOC
            ' bPar1 is both an input for the dialog and the confirm flag read back once the dialog
            ' closes.
            oParams.bPar1 = True
            f.Init(oMenu, oParams, MyBase.DittaCorrente, Nothing)
            f.InitEntity(oCleFaep)
            f.ShowDialog()

            'se il form e' uscito premendo su Conferma allora posso lavorare, altrimenti esco.
            If oParams.ctlPar2 IsNot Nothing AndAlso oParams.bPar1 = True Then
                strFileNames = CType(oParams.ctlPar2, String())
            Else
                Exit Sub
            End If

            ' An empty file list ends the import without any message.
            If strFileNames.Length = 0 Then Exit Sub

            ' ctlPar1 holds the minimum date chosen in the dialog; it is passed on to
            ' EsecuzioneManuale.
            MinDate = CDate(oParams.ctlPar1)

            'chiedo conferma all'utente
            Me.Cursor = Cursors.WaitCursor
            ' The default button is No; answering No exits, and Finally still resets the cursor
            ' and status label.
            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & strFileNames.Length.ToString & " file da importare. Procedere?") = DialogResult.No Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' The status text is cleared in Finally whatever the outcome.
            lblStato.Text = "Importazione in corso"

            'imposto che l'importazione è manuale, in modo da sbloccare eventuali blocchi generati in precedenza dalla stessa e generare log diverso
            oCleFaep.EsecuzioneManuale(strFileNames, MinDate, strMessaggio, strErr)

            ' strErr and strMessaggio are read back after the import; errors are shown instead of
            ' the completion message.
            If strErr.Trim() <> "" Then
                'In caso di errori faccio vedere a video anche quello
                oApp.MsgBoxErr(strErr)
            Else
                oApp.MsgBoxInfo("Procedura terminata")
            End If

            ' The log is written only when non-blank, always to the same file name in oApp.AscDir,
            ' so each run replaces the previous log.
            If strMessaggio.Trim() <> "" Then
                'Visualizza log
                strOutFile = System.IO.Path.Combine(oApp.AscDir, "ImportFattElettrManuale.txt")
                File.WriteAllText(strOutFile, strMessaggio)

                '@@@ devo sempre aprire il file in quanto non ho i diritti sui batch (con libro non escono)
                If oCleFaep.IsSbc Then
                    ' On Sbc the file is shown through IS_ShowFileOnSbc; otherwise the shell opens
                    ' it with the program associated with .txt.
                    Me.IS_ShowFileOnSbc(strOutFile)
                Else
                    Process.Start(strOutFile)
                End If
            End If

            ' The grid is reloaded even when strErr reported errors, but not when an exception
            ' jumps to Catch.
            Apri()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            lblStato.Text = ""
            ' DoEvents lets the cleared label repaint before the cursor goes back to normal.
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'Importa fatture passive da file system
    Public Overridable Sub tlbImportaFatturePassiveFs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaFatturePassiveFs.ItemClick
        ' Same import flow as the path variant; only bPar1 starts as False for the dialog.
        Try

            Dim strFileNames() As String = Nothing
            Dim strMessaggio As String = ""
            Dim strErr As String = ""
            Dim strOutFile As String = ""
            Dim oParams As New CLE__CLDP
            Dim MinDate As DateTime = Nothing

            ' Same guard against starting an import while oCleFaep is already processing.
            If oCleFaep.bInElaborazione Then Exit Sub

            'lancio la maschera per la ricerca del percorso
            Dim f As New FRMIMPORTDOC
            oParams.bPar1 = False
            f.Init(oMenu, oParams, MyBase.DittaCorrente, Nothing)
            f.InitEntity(oCleFaep)
            f.ShowDialog()

            'se il form e' uscito premendo su Conferma allora posso lavorare, altrimenti esco.
            If oParams.ctlPar2 IsNot Nothing AndAlso oParams.bPar1 = True Then
                strFileNames = CType(oParams.ctlPar2, String())
            Else
                Exit Sub
            End If

            ' No files chosen means a silent exit, as in the path variant.
            If strFileNames.Length = 0 Then Exit Sub

            MinDate = CDate(oParams.ctlPar1)

            'chiedo conferma all'utente
            Me.Cursor = Cursors.WaitCursor
            ' Answering No stops here; the label and cursor are reset by Finally.
            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & strFileNames.Length.ToString & " file da importare. Procedere?") = DialogResult.No Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            lblStato.Text = "Importazione in corso"

            'imposto che l'importazione è manuale, in modo da sbloccare eventuali blocchi generati in precedenza dalla stessa e generare log diverso
            oCleFaep.EsecuzioneManuale(strFileNames, MinDate, strMessaggio, strErr)

            If strErr.Trim() <> "" Then
                'In caso di errori faccio vedere a video anche quello
                oApp.MsgBoxErr(strErr)
            Else
                oApp.MsgBoxInfo("Procedura terminata")
            End If

            ' The log goes to the same ImportFattElettrManuale.txt as the path variant, so either
            ' import overwrites the other's log.
            If strMessaggio.Trim() <> "" Then
                'Visualizza log
                strOutFile = System.IO.Path.Combine(oApp.AscDir, "ImportFattElettrManuale.txt")
                File.WriteAllText(strOutFile, strMessaggio)

                '@@@ devo sempre aprire il file in quanto non ho i diritti sui batch (con libro non escono)
                If oCleFaep.IsSbc Then
                    Me.IS_ShowFileOnSbc(strOutFile)
                Else
                    Process.Start(strOutFile)
                End If
            End If

            ' Reloads the grid so newly imported invoices appear.
            Apri()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            lblStato.Text = ""
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
