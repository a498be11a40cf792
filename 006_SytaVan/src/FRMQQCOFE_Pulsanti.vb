' Toolbar, grid and button handlers of the FRMQQCOFE form that act on the row currently selected
' in grvCofa. They pass the real work to the oCleCofe entity, or to child forms and programs
' opened through oMenu. Most handlers follow one pattern: check that a current row exists, show a
' wait cursor, call the entity, and send any exception to GestErr or GestError while a Finally
' block restores the cursor. The mass-operation buttons reload the console with ApriConsole only
' when dsCofe holds a non-empty TESTA table. Row coloring depends on oCleCofe.l_idDatiGenerali and
' strGrvCofaBackColorType together.
Imports System.Data

Imports BusinessLogic__STD
Imports BusinessLogic_HHBUSF_vb

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    Public dcCofe As New BindingSource

    ''' <summary>
    ''' Chooses the color grvCofa_RowCellStyle gives to rows whose id is in
    ''' oCleCofe.l_idDatiGenerali: "KO" paints them light salmon, "OK" light green, and any other
    ''' value, including the empty default, leaves the grid's normal look.
    ''' </summary>
    Public strGrvCofaBackColorType As String = ""

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose; when disposing is False only the
        ' base class cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer

    Public WithEvents tlbManager As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents lbStato As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents lbTipoDoc As SytaVan.NTSLabel

#End Region

    ''' <summary>
    ''' Visualizza le notifiche associate alla fattura
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks></remarks>
    Public Overridable Sub VisualizzaNotificheFatture(ByVal drRow As DataRow)
        Dim frmSecondario As FRMLSTNOTIFICHE = Nothing
        Dim par As New CLE__CLDP()
        Dim id As Integer = 0

        Try
            If drRow Is Nothing Then Exit Sub
            ' The archive id read here is the key handed to the notifications form.
            id = NTSCInt(drRow("hh_Id_BusinessFile"))

            ' Zero means the invoice has no archive id, so the user is told it cannot have
            ' notifications and no form is opened.
            If id = 0 Then
                oApp.MsgBoxInfo("La fattura non è stata ancora archiviata in BusinessFile, pertanto non può avere notifiche associate")
                Exit Sub
            End If

            ' The modal form gets the usual Init with an empty parameter object, then InitEsteso
            ' with the entity and the id, before it is shown.
            frmSecondario = NTSNewFormModal("FRMLSTNOTIFICHE")
            frmSecondario.Init(oMenu, par, DittaCorrente, Nothing)
            frmSecondario.InitEsteso(oCleCofe, id)
            frmSecondario.ShowDialog()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, where frmSecondario is
            ' still Nothing when it reaches DisposeFormSecondaria.
            DisposeFormSecondaria(frmSecondario)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the account range in step: an empty start account is written back as "0", and numeric
    ''' text is copied into the end account, e.g. typing 1200 also sets edAConto to 1200.
    ''' Non-numeric text leaves edAConto unchanged.
    ''' </summary>
    Private Sub edDaConto_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edDaConto.EditValueChanged
        If edDaConto.Text.Trim() = "" Then
            edDaConto.Text = "0"
        Else
            If IsNumeric(edDaConto.Text) Then
                edAConto.Text = edDaConto.Text
            End If
        End If
    End Sub


#Region " Aggiunta estensioni manuali "

#Region " Toolbar "

    Public Overridable Sub tlbViewXml_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewXml.ItemClick
        Try
            ' The current row goes to VisualizzaXml with no Nothing check in this handler.
            oCleCofe.VisualizzaXml(grvCofa.NTSGetCurrentDataRow)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRileggiChiaviRegistro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRileggiChiaviRegistro.ItemClick
        Try
            ' Rereads the entity's initial settings only; the grid and dsCofe are not reloaded
            ' here.
            oCleCofe.LeggiDatiIniziali()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbAddManualeDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeDoc.ItemClick
        Try
            AggiuntaManualeDocumento()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbAddManualeDocPath_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeDocPath.ItemClick
        Try
            AggiuntaManualeDocumentoPath()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbAddManualeNotifica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeNotifica.ItemClick
        Try
            AggiuntaManualeNotifica()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbAggiornaStatoDocEasy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggiornaStatoDocEasy.ItemClick
        Try
            ' Passes True to the bulk status update. The console is then refreshed with
            ' ApriConsole only if dsCofe exists, contains TESTA and that table has at least one
            ' row; otherwise the grid stays as it was.
            Me.AggiornamentoMassivoStatiDocEasy(True)

            If dsCofe Is Nothing Then
                Exit Sub
            Else
                If dsCofe.Tables.IndexOf(TESTA) < 0 Then Exit Sub
            End If
            If dsCofe.Tables(TESTA).Rows.Count > 0 Then ApriConsole()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbModificaMassStatiDocEasy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModificaMassStatiDocEasy.ItemClick
        Try
            ' Same refresh rule as the bulk status update handler, applied after the mass status
            ' edit.
            ModificaMassivaStatiDocEasy()

            If dsCofe Is Nothing Then
                Exit Sub
            Else
                If dsCofe.Tables.IndexOf(TESTA) < 0 Then Exit Sub
            End If
            If dsCofe.Tables(TESTA).Rows.Count > 0 Then ApriConsole()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbArchiviaFatturaDocEasy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbArchiviaFatturaDocEasy.ItemClick
        Try
            ' Same refresh rule again, applied after archiving.
            ArchiviazioneFattureDocEasy()

            If dsCofe Is Nothing Then
                Exit Sub
            Else
                If dsCofe.Tables.IndexOf(TESTA) < 0 Then Exit Sub
            End If
            If dsCofe.Tables(TESTA).Rows.Count > 0 Then ApriConsole()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region " Griglia test "
    Public Overridable Sub grvCofa_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvCofa.RowCellStyle
        ' Negative row handles are grid rows with no data row behind them, such as group rows, so
        ' they are never colored.
        If e.RowHandle >= 0 Then
            Dim idRow As Integer
            ' The id column is read only when the list has entries, so no per-cell lookup is done
            ' when nothing is highlighted. Convert.ToInt32 needs a numeric value in the cell.
            If oCleCofe.l_idDatiGenerali.Count > 0 Then
                idRow = Convert.ToInt32(grvCofa.GetRowCellValue(e.RowHandle, hh_id_datigenerali))
                If oCleCofe.l_idDatiGenerali.Contains(idRow) Then
                    Select Case strGrvCofaBackColorType
                        Case "KO"
                            e.Appearance.BackColor = System.Drawing.Color.LightSalmon
                            e.Appearance.BackColor2 = System.Drawing.Color.LightSalmon
                            e.Appearance.ForeColor = System.Drawing.Color.Black
                        Case "OK"
                            ' RGB 147, 226, 157 gives a light green; unlike the KO case, the fore
                            ' color is left as it is.
                            e.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(147, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(157, Byte), Integer))
                            e.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(147, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(157, Byte), Integer))
                    End Select
                End If
            End If
        End If
    End Sub

    Public Overridable Sub grvCofa_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvCofa.CellValueChanging
        Dim dr As DataRow = Nothing
        Dim appoOK As Boolean = False
        Try
            dr = grvCofa.NTSGetCurrentDataRow()
            ' Reacts only to edits of the hh_xxbollo column. Because this is the Changing event,
            ' e.Value holds the new amount and dr still holds the old one.
            If e.Column.Name = hh_xxbollo.Name Then
                If grvCofa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                ' An archived document that already has a value in xx_stato_doceasy or
                ' xx_stato_sdi is left alone; the handler exits before reaching the entity.
                If NTSCStr(dr("xx_stato")) = "ARC" AndAlso (NTSCStr(dr("xx_stato_doceasy")).Trim() <> "" Or
                    NTSCStr(dr("xx_stato_sdi")).Trim() <> "") Then

                    Exit Sub
                End If

                ' SetBollo is called only when the amount really changes and the state is ARC or
                ' IMP, e.g. re-entering 2 over 2, or editing a row in any other state, does
                ' nothing.
                If NTSCDec(e.Value) <> NTSCDec(dr("hh_xxbollo")) Then
                    If (NTSCStr(dr("xx_stato")) = "ARC" Or NTSCStr(dr("xx_stato")) = "IMP") Then
                        lblStatoAzione.Text = "Aggiornamento bollo..."
                        ' For IMP the user is asked whether the choice applies to every imported
                        ' document with the 'choose stamp' type, and appoOK passes the answer to
                        ' SetBollo. For ARC appoOK stays False and the label announces
                        ' regeneration.
                        If NTSCStr(dr("xx_stato")) = "IMP" Then
                            Dim Messaggio As String
                            Messaggio = String.Format("Applico la scelta a tutti i documenti con lo stato '{0}' e il tipo bollo 'Scegli bollo'?", "Importato")
                            If oApp.MsgBoxInfoYesNo_DefNo(Messaggio) = Windows.Forms.DialogResult.Yes Then
                                appoOK = True
                            End If
                        Else
                            lblStatoAzione.Text = "Aggiornamento bollo e rigenerazione documenti..."
                        End If
                        oCleCofe.SetBollo(appoOK, NTSCInt(dr("hh_id_datigenerali")), NTSCStr(dr("xx_stato")), NTSCDec(e.Value))
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
            Exit Sub
        Finally
            ' Restores the cursor and clears the status label on every exit, including the exits
            ' taken before the wait cursor was set.
            Me.Cursor = Cursors.Default
            lblStatoAzione.Text = ""
        End Try
    End Sub
#End Region

#Region " Toolbar "
    Public Overridable Sub tlbViewAllegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewAllegati.ItemClick
        Try
            If grvCofa.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            oCleCofe.VisualizzaAllegati(grvCofa.NTSGetCurrentDataRow)
        Catch ex As Exception
            ' These handlers report errors through GestError with the application's error info and
            ' log file, not through GestErr.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbDownloadAllegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDownloadAllegati.ItemClick
        Try
            If grvCofa.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            oCleCofe.ScaricaAllegati(grvCofa.NTSGetCurrentDataRow)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " Pulsante Prima Nota "
    Private Sub btnApriPrimaNota_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnApriPrimaNota.ItemClick
        Dim par As String = ""
        Dim cle As New CLE__CLDP
        Dim numReg As Integer = 0
        Dim datReg As Date = Date.Today
        Dim errore As String = ""
        Dim tipoOrk As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numDoc As Integer = 0

        Try
            If Me.grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' There are two sources for the registration. If the row already stores hh_numregpn
            ' above 0, its number and date are used directly. Otherwise the entity searches by
            ' document type, year, series and number, and numReg and datReg are read afterwards.
            If NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numregpn")) > 0 Then ' Legge su tabella Fatture
                numReg = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numregpn"))
                datReg = NTSCDate(grvCofa.NTSGetCurrentDataRow("hh_datregpn"))
            Else
                tipoOrk = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_tipork"))
                anno = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_anno"))
                serie = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_serie"))
                numDoc = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numdoc"))

                If Not oCleCofe.GetPrimaNotaDaDocumento(DittaCorrente, tipoOrk, anno, serie, numDoc, datReg, numReg, errore) Then
                    ' A failed search only shows a message; the numReg check below still decides
                    ' whether anything opens.
                    oApp.MsgBoxInfo("Attenzione! errore nella ricerca della prima nota associata al documento.  " & errore)
                End If
            End If

            If numReg > 0 Then
                ' Parameter string for the child program, e.g. registration 42 becomes
                ' "APRI;<short date>;000042": the number is padded to six digits and the date uses
                ' the current culture's short format.
                par = "APRI;" & datReg.ToShortDateString & ";" & numReg.ToString("000000")
                oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", "", DittaCorrente, "", "", cle, par, True, True)
            Else
                oApp.MsgBoxInfo("Attenzione!  nessuna registrazione associata al documento.")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region " Apri Fornitore "
    Private Sub btnApriFornitore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnApriFornitore.ItemClick
        Dim par As String = ""
        Dim numeroConto As Integer = 0

        Try
            If Me.grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' A registration number above 0 in hh_numregpn is the condition for opening; the
            ' account actually passed comes from hh_contopn.
            numeroConto = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numregpn"))

            If numeroConto > 0 Then
                numeroConto = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_contopn"))
                ' Builds "APRI;C;<account>", e.g. account 401 gives "APRI;C;401"; the empty string
                ' before "C" adds nothing.
                par = "APRI" & ";" & "" & "C" & ";" & numeroConto.ToString()
                oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, par, False, True)
            Else
                oApp.MsgBoxInfo("Attenzione! nessun conto fornitore associato.")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " Pulsante Allegati sulla console "

    Private Sub btnAllegati_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAllegati.ItemClick
        ' Opens the linked attachments through ApriAllegatiCollegate; this handler does no row
        ' check.
        Me.ApriAllegatiCollegate()
    End Sub

    Private Sub tlbAddManualeDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeDoc.CheckedChanged

    End Sub

#Region " Gestione descrizione NC "
    Private Sub btnDescrizioneNC_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDescrizioneNC.ItemClick
        Dim riga As DataRow = Nothing
        Dim par As New CLE__CLDP
        Dim frmDesc As FRMDESCNC = Nothing

        Try
            ' ValidazioniOperazioniSingoloDocumento supplies the row in riga; when it returns
            ' False nothing else runs.
            If Not ValidazioniOperazioniSingoloDocumento(riga) Then Exit Sub
            par.ctlPar5 = riga
            ' The row's general-data id is set on the entity before the dialog is created and
            ' given the entity through InitEntity.
            oCleCofe.idBusRifPerInsCig = NTSCInt(riga("hh_Id_DatiGenerali"))
            frmDesc = NTSNewFormModal("FRMDESCNC")
            frmDesc.Init(oMenu, par, DittaCorrente, Nothing)
            frmDesc.InitEntity(oCleCofe)
            frmDesc.ShowDialog()

            ' Once the dialog closes, whatever text is left in par.strPar1 is written to
            ' hh_descrizione_nc; the dialog result is not checked.
            riga("hh_descrizione_nc") = NTSCStr(par.strPar1)

            ' AcceptChanges marks the TESTA rows as unchanged, so this description edit does not
            ' remain as a pending modification in dsCofe.
            dsCofe.Tables(TESTA).AcceptChanges()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog on every path, including the early exit, where frmDesc is still
            ' Nothing.
            DisposeFormSecondaria(frmDesc)
        End Try

    End Sub

#End Region
#End Region


#End Region

    Private Sub btnAllegati_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAllegati.CheckedChanged

    End Sub
End Class
