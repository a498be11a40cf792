' Lets the user maintain several mapping tables, one per tab page of this form, through toolbar
' and grid events. Restore sends the focused row of the active tab to oCleMapt, reloads every grid
' through loadGrid and puts the cursor back where it was. Zoom opens a lookup dialog for certain
' columns, chosen by tab index and focused column, and writes the picked code into the grid.
' Changing tab turns the two import/creation buttons on or off. Before a row is committed in any
' grid, Salva runs and can veto the commit. Every handler reports exceptions through GestErr
' instead of letting them escape.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQMAPT
    Inherits FRM__CHIL

    ''' <summary>
    ''' The branch is picked by the Tag string of the selected tab page, not by its index, so moving
    ''' pages keeps this handler working as long as the Tags stay. A Tag that matches no branch does
    ''' nothing. A page with no Tag makes ToString throw, and the Catch below reports it.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim nPosition As Integer = 0

        Try
            If Me.tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamento" Then                    'Tipo Pagamento
                ' Each branch follows the same order. The Before call may refuse, for example when
                ' the user declines, and then nothing is restored. RipristinaByTabName receives
                ' the binding position and filter so it can find the row. After runs only once the
                ' entity has acted.
                If Not Me.grvTipPag.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_TipPag, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_TipPag.Position, Me.dcMapt_TipPag.Filter, "ModalitaPagamento")
                Me.grvTipPag.NTSRipristinaRigaCorrenteAfter()
                ' The position is read after the restore because loadGrid rebinds the data and
                ' would otherwise leave the cursor on a different row. It is reassigned right
                ' after reloading.
                nPosition = Me.dcMapt_TipPag.Position
                loadGrid()
                Me.dcMapt_TipPag.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamentoFP" Then
                If Not Me.grvModPag.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_ModPag, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_ModPag.Position, Me.dcMapt_ModPag.Filter, "ModalitaPagamentoFP")
                Me.grvModPag.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_ModPag.Position
                loadGrid()
                Me.dcMapt_ModPag.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "Natura" Then
                If Not Me.grvCodIva.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_CodIva, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_CodIva.Position, Me.dcMapt_CodIva.Filter, "Natura")
                Me.grvCodIva.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_CodIva.Position
                loadGrid()
                Me.dcMapt_CodIva.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "CausalePagamento" Then
                If Not Me.grvCausPag.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_CausPag, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_CausPag.Position, Me.dcMapt_CausPag.Filter, "CausalePagamento")
                Me.grvCausPag.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_CausPag.Position
                loadGrid()
                Me.dcMapt_CausPag.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "CondizionePagamento" Then
                If Not Me.grvCondPag.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_CondPag, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_CondPag.Position, Me.dcMapt_CondPag.Filter, "CondizionePagamento")
                Me.grvCondPag.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_CondPag.Position
                loadGrid()
                Me.dcMapt_CondPag.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "TipoCassa" Then
                If Not Me.grvTipCass.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_TipCass, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_TipCass.Position, Me.dcMapt_TipCass.Filter, "TipoCassa")
                Me.grvTipCass.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_TipCass.Position
                loadGrid()
                Me.dcMapt_TipCass.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "TipoRitenuta" Then
                If Not Me.grvTipRit.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_TipRit, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_TipRit.Position, Me.dcMapt_TipRit.Filter, "TipoRitenuta")
                Me.grvTipRit.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_TipRit.Position
                loadGrid()
                Me.dcMapt_TipRit.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "TipoDocumento" Then
                ' The restore on the document-type page follows the same pattern as the pages
                ' above.
                If Not Me.grvTipDoc.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_TipDoc, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_TipDoc.Position, Me.dcMapt_TipDoc.Filter, "TipoDocumento")
                Me.grvTipDoc.NTSRipristinaRigaCorrenteAfter()

                nPosition = Me.dcMapt_TipDoc.Position
                loadGrid()
                Me.dcMapt_TipDoc.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "Carattere" Then
                If Not Me.grvCarSpec.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_CarSpec, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_CarSpec.Position, Me.dcMapt_CarSpec.Filter, "Carattere")
                Me.grvCarSpec.NTSRipristinaRigaCorrenteAfter()

                nPosition = Me.dcMapt_CarSpec.Position
                loadGrid()
                Me.dcMapt_CarSpec.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "TipiDocumentoPrimaNota" Then
                ' Here the grid name (grvGtdfe) differs from the data controller and Tag names.
                ' This pairs grvGtdfe with the TipiDocumentoPrimaNota page.
                If Not Me.grvGtdfe.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_TipiDocPrimaNota, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_TipiDocPrimaNota.Position, Me.dcMapt_TipiDocPrimaNota.Filter, "TipiDocumentoPrimaNota")

                Me.grvGtdfe.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_TipiDocPrimaNota.Position
                loadGrid()
                Me.dcMapt_TipiDocPrimaNota.Position = nPosition
            ElseIf Me.tbMap.SelectedTabPage.Tag.ToString = "ContatoriPrimaNota" Then
                ' grvNumeratorePN is the grid of the ContatoriPrimaNota page.
                If Not Me.grvNumeratorePN.NTSRipristinaRigaCorrenteBefore(Me.dcMapt_ContatoriPrimaNota, True) Then Exit Sub
                oCleMapt.RipristinaByTabName(Me.dcMapt_ContatoriPrimaNota.Position, Me.dcMapt_ContatoriPrimaNota.Filter, "ContatoriPrimaNota")
                Me.grvNumeratorePN.NTSRipristinaRigaCorrenteAfter()
                nPosition = Me.dcMapt_ContatoriPrimaNota.Position
                loadGrid()
                Me.dcMapt_ContatoriPrimaNota.Position = nPosition
            End If

        Catch excErr As System.Exception
            ' Errors are only reported. The grid may be left between the Before and After calls if
            ' RipristinaByTabName throws.
            GestErr(excErr, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike restore, this handler tells pages apart by SelectedTabPageIndex (0, 2, 7, 8, 10), so
    ''' reordering tabs changes which lookup opens. It also checks the focused column name. Any
    ''' other tab or column falls through to the standard zoom at the end.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oZm As New CLE__CLDP
        Dim cSql As String
        Dim nCodPaga As Short = 0
        Dim cWhere As String = ""
        Dim frmZoom As New FRMQQZOOM(), aValori() As String = Nothing

        Try
            If Me.tbMap.SelectedTabPageIndex = 0 AndAlso Me.grvTipPag.FocusedColumn.Name = "id_codicepagamento" Then
                cSql = "select tb_codpaga as codiceNts, tb_despaga as descrizioneNts from tabpaga"
                ' The payment type in the same row narrows the list. When it converts to 0 there
                ' is no filter. When it is 3, for example, cWhere becomes " where tb_tippaga = 3".
                nCodPaga = NTSCShort(Me.grvTipPag.GetRowCellValue(grvTipPag.FocusedRowHandle, Me.id_tipopagamento))
                If nCodPaga = 0 Then
                    cWhere = ""
                Else
                    cWhere = " where tb_tippaga = " & CStr(nCodPaga)
                End If
                frmZoom.Init(oMenu, "ZOOMTABPAGA", oZm, cSql, cWhere, "Codice pagamento", "Descrizione", "tb_despaga", "Zoom pagamenti", Me.DittaCorrente, Nothing, False)

                CType(frmZoom, FRM__CHIL).ShowDialog()
                ' The dialog returns its choice in oZm.strOut as pipe-separated text. "A1|Cash"
                ' splits into two parts, and only "A1" goes into the focused cell. A result
                ' without a pipe yields one part and is ignored, as is an empty result from a
                ' cancelled dialog.
                If oZm.strOut <> "" Then
                    aValori = Split(oZm.strOut, "|")
                    If aValori.Length > 1 Then
                        Me.grvTipPag.SetFocusedValue(aValori(0))
                    End If
                End If
            ElseIf Me.tbMap.SelectedTabPageIndex = 2 AndAlso Me.grvCodIva.FocusedColumn.Name = "id_codiceiva" Then
                cSql = "select tb_codciva as codiceNts, tb_desciva as descrizioneNts from tabciva"
                ' Only VAT codes with a zero rate are offered, which matches the dialog title.
                cWhere = " where tb_aliq = 0"
                frmZoom.Init(oMenu, "ZOOMTABCIVA", oZm, cSql, cWhere, "Codice Iva", "Descrizione", "tb_desciva", "Zoom codici iva (aliquota zero)", Me.DittaCorrente, Nothing, False)
                CType(frmZoom, FRM__CHIL).ShowDialog()
                If oZm.strOut <> "" Then
                    aValori = Split(oZm.strOut, "|")
                    If aValori.Length > 1 Then
                        Me.grvCodIva.SetFocusedValue(aValori(0))
                    End If
                End If

            ElseIf Me.tbMap.SelectedTabPageIndex = 7 AndAlso Me.grvTipDoc.FocusedColumn.Name = "hh_tipobf" Then
                ' Page 7 uses the fast zoom of NTSZOOM instead of FRMQQZOOM, starting from the
                ' value being edited. The cell is overwritten only when the zoom changed strIn, so
                ' closing it without a choice leaves the edit untouched.
                Dim cValue As String = NTSCStr(Me.grvTipDoc.EditingValue)
                SetFastZoom(cValue, oZm)
                Me.NTSZOOM.strIn = NTSCStr(Me.grvTipDoc.EditingValue)
                Me.NTSZOOM.ZoomStrIn("ZOOMTABTPBF", Me.DittaCorrente, oZm)
                If Me.NTSZOOM.strIn <> NTSCStr(Me.grvTipDoc.EditingValue) Then
                    Me.grvTipDoc.SetFocusedValue(Me.NTSZOOM.strIn)
                End If
            ElseIf Me.tbMap.SelectedTabPageIndex = 8 AndAlso Me.grvGtdfe.FocusedColumn.Name = "TipoDocumento" Then
                ' On page 8 both the code and its description are written back: part 0 to the
                ' focused column and part 1 to xx_descrtipodoc. The lookup is limited to five
                ' fixed document types.
                cSql = "SELECT TipoDocumento AS codiceNts,Descrizione AS descrizioneNts FROM LANBERIA_FE_Map_D_TipiDocumento "
                cWhere = "WHERE TipoDocumento IN ('TD16' ,'TD17','TD18','TD19','TD08')"
                frmZoom.Init(oMenu, "ZOOMTABTIPODOCFE", oZm, cSql, cWhere, "Tipo Documento", "Descr. Tipo Documento", "Descrizione", "Zoom", Me.DittaCorrente, Nothing, False)
                CType(frmZoom, FRM__CHIL).ShowDialog()
                If oZm.strOut <> "" Then
                    aValori = Split(oZm.strOut, "|")
                    If aValori.Length > 1 Then
                        Me.grvGtdfe.SetFocusedValue(aValori(0))
                        Me.grvGtdfe.SetFocusedRowCellValue(Me.xx_descrtipodoc, aValori(1))
                    End If
                End If
            ElseIf Me.tbMap.SelectedTabPageIndex = 10 AndAlso Me.grvNumeratorePN.FocusedColumn.Name = "TipoDocumento2" Then
                ' Page 10 works like page 8 but offers only four types, TD08 excluded, and fills
                ' xx_descrtipodoc2.
                cSql = "SELECT TipoDocumento AS codiceNts,Descrizione AS descrizioneNts FROM LANBERIA_FE_Map_D_TipiDocumento "
                cWhere = "WHERE TipoDocumento IN ('TD16' ,'TD17','TD18','TD19')"
                frmZoom.Init(oMenu, "ZOOMTABTIPODOCFE2", oZm, cSql, cWhere, "Tipo Documento", "Descr. Tipo Documento", "Descrizione", "Zoom", Me.DittaCorrente, Nothing, False)
                CType(frmZoom, FRM__CHIL).ShowDialog()
                If oZm.strOut <> "" Then
                    aValori = Split(oZm.strOut, "|")
                    If aValori.Length > 1 Then
                        Me.grvNumeratorePN.SetFocusedValue(aValori(0))
                        Me.grvNumeratorePN.SetFocusedRowCellValue(Me.xx_descrtipodoc2, aValori(1))
                    End If
                End If
            Else
                ' Any other tab or column gets the standard zoom of the base form.
                Me.NTSCallStandardZoom()
            End If
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        Finally
            ' frmZoom is created before any branch, so it is disposed here even when the fast zoom
            ' or the standard zoom was used.
            If Not frmZoom Is Nothing Then frmZoom.Dispose()
            frmZoom = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Both buttons are disabled first, then at most one is re-enabled. Page 7 enables the import
    ''' from warehouse documents, page 8 enables the creation of prima nota mappings, and every
    ''' other page leaves both off. The Finally always resets the cursor.
    ''' </summary>
    Public Overridable Sub tbMap_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbMap.SelectedPageChanged
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.tlbImportTipiDocDaDocMag.Enabled = False
            Me.tlbCreaMapTipDocPrimaNota.Enabled = False

            If e.Page.Equals(Me.tbMap.TabPages(7)) Then
                Me.tlbImportTipiDocDaDocMag.Enabled = True
            ElseIf e.Page.Equals(Me.tbMap.TabPages(8)) Then
                Me.tlbCreaMapTipDocPrimaNota.Enabled = True
            End If

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' This handler serves two toolbar items. The import is refused while oCleMapt has unsaved
    ''' changes, so that loadGrid at the end cannot discard pending edits.
    ''' </summary>
    Public Overridable Sub tlbImportaTipiDocDaDocMag_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportTipiDocDaDocMag.ItemClick, tlbImporta.ItemClick
        Dim aribTipiDoc As New DataTable
        Dim frmImpo As FRMQQIMPO = Nothing
        Try
            If Me.oCleMapt.bHasChanges Then
                oApp.MsgBoxErr("Salvare le modifiche prima di procedere con l'import")
                Exit Sub
            End If

            ' The modal form is created by name through NTSNewFormModal and cast to FRMQQIMPO.
            frmImpo = Me.NTSNewFormModal("FRMQQIMPO")

            frmImpo.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            ' The dialog subscribes to the entity's RemoteEvent before being shown, so messages
            ' raised by oCleMapt reach it while it is open. It also shares the same oCleMapt
            ' instance.
            AddHandler oCleMapt.RemoteEvent, AddressOf frmImpo.GestisciEventiEntity
            frmImpo.oCleMapt = Me.oCleMapt
            frmImpo.Text = "Import configurazione tipi documento"

            frmImpo.ShowDialog()

            ' The subscription is dropped as soon as the dialog closes, before the form is
            ' disposed in Finally.
            RemoveHandler oCleMapt.RemoteEvent, AddressOf frmImpo.GestisciEventiEntity

            ' The import starts only if the user confirmed the dialog. The two date edits are
            ' passed as text, unparsed.
            If Not frmImpo.bOk Then Exit Sub

            ' If ImportTipiDoc returns False, the grids are not reloaded.
            If Not oCleMapt.ImportTipiDoc(frmImpo.edDataIni.Text, frmImpo.edDataFine.Text) Then Exit Sub

            loadGrid()
            Me.Cursor = Cursors.WaitCursor

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        Finally
            If Not frmImpo Is Nothing Then frmImpo.Dispose()
            frmImpo = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbCreaMapTipDocPrimaNota_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaMapTipDocPrimaNota.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sErrMess As String = ""

            ' ValidaLastControl runs first so that a value still being typed in the focused
            ' control is committed before the mapping is created.
            Me.ValidaLastControl()

            ' On failure, the text left in sErrMess is the message shown to the user.
            If CreaMappaturaTipiDocPrimaNota(sErrMess) Then
                oApp.MsgBoxInfo("La mappatura del tipo documento collegato alla Prima Nota è stato creato con successo.")
            Else
                oApp.MsgBoxErr(sErrMess)
            End If

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help sends an F1 key press to the form, so the same help path as pressing F1 is used.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every grid's before-row-update handler runs Salva. If it returns False, e.Allow is set to
    ''' False and the row stays in edit instead of being committed. If Salva throws, the error is
    ''' only reported and e.Allow is left as it was.
    ''' </summary>
    Public Overridable Sub grvTipPag_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTipPag.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvCodIva_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCodIva.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvCausPag_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCausPag.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvCondPag_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCondPag.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvTipCass_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTipCass.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvTipDoc_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTipDoc.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvTipRit_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvTipRit.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvCarSpec_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCarSpec.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvModPag_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvModPag.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False

        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Salva runs here as in the other grids, so a save failure on the prima nota document-type
    ''' page also blocks leaving the row.
    ''' </summary>
    Public Overridable Sub grvGtdfe_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvGtdfe.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The counters grid follows the same rule, and its failure reasons come from Salva.
    ''' </summary>
    Public Overridable Sub grvNumeratorePN_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvNumeratorePN.NTSBeforeRowUpdate
        Try
            If Not Salva() Then e.Allow = False
        Catch excErr As System.Exception
            GestErr(excErr, Me, "")
        End Try
    End Sub
End Class
