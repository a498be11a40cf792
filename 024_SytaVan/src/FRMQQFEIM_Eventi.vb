' Drives the event side of a supplier-invoice screen that works from supplier orders. It binds
' header edit controls to TESTMAG/TESTMAGC columns, validates supplier and fiscal-year codes
' against database tables, and keeps the document number and dates in step as the user edits. The
' supplier code flows into oCleVeboll.lContoCF and into the order filter built by tlbNuovo. That
' filter feeds oCleFEIM.GetCorpoOrdForn and then GetTestateOrdForn; their datasets are bound to
' the grHlmo and grTesta grids and the order is tied to the XML document in XML_IdDg. Saving
' always goes through Salva, either from the toolbar or before a grHlmo row update.
' InizializzaGestioneDocumenti hosts an FRMVEBOLL child inside pnVeboll.
Imports SytaVan.CLN__STD
Imports SytaVan.CLEVEBOLL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports System.Windows.Forms

Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL

    ''' <summary>
    ''' Clears every existing binding on the form first, so each call starts from an unbound form,
    ''' then maps each header editor to its column: all of them map to TESTMAG except edTm_numdocex,
    ''' which maps to TESTMAGC. Errors are reported through GestErr and not rethrown.
    ''' </summary>
    Public Overridable Sub BindingSource()
        Try
            NTSFormClearDataBinding(Me)

            edTm_numprot.NTSDbField = "TESTMAG.tm_numprot"
            edTm_alfpro.NTSDbField = "TESTMAG.tm_alfpro"
            edTm_nregiva.NTSDbField = "TESTMAG.tm_nregiva"
            edTm_datpar.NTSDbField = "TESTMAG.tm_datpar"
            edTm_alfpar.NTSDbField = "TESTMAG.tm_alfpar"
            edTm_numpar.NTSDbField = "TESTMAG.tm_numpar"
            edTm_numdocex.NTSDbField = "TESTMAGC.tm_numdocex"

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' TipoEvento is tested whole (trimmed, upper-cased) for SELRIGHE and SELTUTTO, and it is also
    ''' split on ":" so that the Select below can dispatch on the prefix alone.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Dim aParams() As String = e.TipoEvento.Split(":")
            Dim a2() As String

            If e.TipoEvento.Trim.ToUpper = "SELRIGHE" Then
                FiltraRigheOrdForn()
                ' After the rows are re-filtered, the select-all control is enabled only when the
                ' current header row has xx_selez = "S".
                If NTSCStr(grvTesta.NTSGetCurrentDataRow("xx_selez")) = "S" Then
                    GctlSetEnable(xx_seltutto)
                Else
                    xx_seltutto.Enabled = False
                End If
            ElseIf e.TipoEvento.Trim.ToUpper = "SELTUTTO" Then
                ' A message of "S" selects every row; any other message deselects them.
                SelezionaRigheOrdForn(IIf(e.Message = "S", True, False))
            End If
            ' The two branches above do not skip this Select. For example, "SELRIGHE" gives
            ' aParams(0) = "SELRIGHE", which reaches Case Else, so the base handler runs as well.
            Select Case aParams(0)
                Case "ApriDocum."
                    ' The text after the colon holds four values separated by "§". For example,
                    ' "ApriDocum.:A§12§B§3" gives {"A","12","B","3"}, passed to ApriDoc as string,
                    ' integer, string, integer. With no colon or fewer than four parts, an index
                    ' exception is raised and reported by GestErr.
                    a2 = aParams(1).Split("§")
                    ApriDoc(a2(0), NTSCInt(a2(1)), a2(2), NTSCInt(a2(3)))

                Case Else
                    MyBase.GestisciEventiEntity(sender, e)

            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for every request and ignores both arguments.
    ''' </summary>
    Public Overrides Function ChiediAChild(strAsk As String, strParams As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' Zero means no fiscal year was entered, so no lookup is made. Otherwise the code must exist
    ''' in TABESCO for the current company; if it does not, the user is warned and the field is
    ''' reset to 0.
    ''' </summary>
    Public Overridable Sub edEscomp_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edEscomp.ValidatedAndChanged
        Dim strDes As String = ""
        Dim tbDb As DataTable

        Try
            If edEscomp.TextInt = 0 Then
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edEscomp.Text, DittaCorrente, "TABESCO", "N", strDes, tbDb, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131593596958839209, "Esercizio non valido."))
                edEscomp.TextInt = 0
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Zero clears the supplier description and exits early, before lContoCF is touched. Otherwise
    ''' the code is looked up in ANAGRA, and the found record comes back in tbDb together with its
    ''' description in strDes.
    ''' </summary>
    Public Overridable Sub edForn_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edForn.ValidatedAndChanged
        Dim strDes As String = ""
        Dim tbDb As New DataTable

        Try
            If edForn.TextInt = 0 Then
                lbDesForn.Text = ""
                Exit Sub
            End If
            If oMenu.ValCodiceDb(edForn.Text, DittaCorrente, "ANAGRA", "N", strDes, tbDb, "", "", "") Then
                ' An account whose an_tipo is "S" is refused even though it exists, and is treated
                ' like an unknown code.
                If NTSCStr(tbDb.Rows(0)("an_tipo")) = "S" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131593593332825596, "Non è possibile selezionare un sottoconto."))
                    edForn.TextInt = 0
                    lbDesForn.Text = ""
                Else
                    lbDesForn.Text = strDes
                End If
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 131593593385825596, "Fornitore non valido."))
                edForn.TextInt = 0
                lbDesForn.Text = ""
            End If
            ' Reached after a valid code and after both rejection paths, so a refused code writes
            ' 0 here. An empty field leaves the previous value of lContoCF in place.
            oCleVeboll.lContoCF = edForn.TextInt
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checked shows and enables the registration date, VAT date, fiscal year and open-journal
    ''' controls and sets strCallPnfa to "S". Unchecked hides them and sets strCallPnfa to "N".
    ''' </summary>
    Public Overridable Sub ckContabilizza_CheckedChanged(sender As Object, e As EventArgs) Handles ckContabilizza.CheckedChanged
        Try

            If ckContabilizza.Checked Then
                GctlSetVisible(lbDatReg)
                GctlSetVisible(lbDatCompIva)
                GctlSetVisible(edDatreg)
                GctlSetVisible(edDatCompIva)
                GctlSetVisible(ckApriPrimaNota)
                GctlSetVisible(edEscomp)
                GctlSetVisible(lbEscomp)

                GctlSetEnable(edDatreg)
                GctlSetEnable(edDatCompIva)
                GctlSetEnable(edEscomp)
                GctlSetEnable(ckApriPrimaNota)
                oCleVeboll.strCallPnfa = "S"
            Else
                ' Only these three editors are disabled. ckApriPrimaNota is just hidden, so the
                ' line after the If clears it to keep a hidden option from staying checked.
                edDatreg.Enabled = False
                edDatCompIva.Enabled = False
                edEscomp.Enabled = False

                oCleVeboll.strCallPnfa = "N"
                edDatreg.Visible = False
                edDatCompIva.Visible = False
                edEscomp.Visible = False
                lbDatReg.Visible = False
                lbDatCompIva.Visible = False
                lbEscomp.Visible = False
                ckApriPrimaNota.Visible = False
            End If

            If Not ckContabilizza.Checked Then ckApriPrimaNota.Checked = False

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' A new document date fetches the number for the current series and the new year through
    ''' LegNuma with "L". The registration date is then copied from the document date.
    ''' </summary>
    Public Overridable Sub edDatDoc_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edDatDoc.ValidatedAndChanged
        Try
            edNumero.TextInt = oCleVeboll.LegNuma("L", edSerieDoc.Text, edDatDoc.TextData.Year)
            edDatreg.TextData = edDatDoc.TextData
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The series change uses the same numbering call, with the year taken from the current
    ''' document date.
    ''' </summary>
    Public Overridable Sub edSerieDoc_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edSerieDoc.ValidatedAndChanged
        Try
            edNumero.TextInt = oCleVeboll.LegNuma("L", edSerieDoc.Text, edDatDoc.TextData.Year)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The VAT competence date always follows the registration date whenever the registration date
    ''' changes.
    ''' </summary>
    Public Overridable Sub edDatreg_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edDatreg.ValidatedAndChanged
        Try
            edDatCompIva.TextData = edDatreg.TextData
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The Finally resets bInApriDoc even when the inner handler throws or exits early.
    ''' </summary>
    Public Overridable Sub grvDDT_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
        Try
            grvDDTFocusedRowChanged()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            bInApriDoc = False
        End Try
    End Sub

    Public Overridable Sub grvDDTFocusedRowChanged()
        ' When bSospendi_grvDDT_NTSFocusedRowChanged is set, this exits before its own Finally.
        ' The wrapper above still clears bInApriDoc in that case.
        If bSospendi_grvDDT_NTSFocusedRowChanged Then Exit Sub
        Try
        Finally
            bInApriDoc = False
        End Try
    End Sub

    Public Overridable Sub grvDDT_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
    End Sub

    ''' <summary>
    ''' Whatever happens in the handler, the cursor is always restored to the default.
    ''' </summary>
    Public Overridable Sub grvDDT_CellValueChanging(sender As Object, e As CellValueChangedEventArgs)
        Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbBottom_DownChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBottom.DownChanged
        Try
            Dim bDown As Boolean = tlbBottom.Down
            ' Panel visibility is recomputed from scratch by AggiornaVisibilitaPannelli each time
            ' the toggle's down state changes.
            AggiornaVisibilitaPannelli()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            NTSCallStandardZoom()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the supplier's open order lines and order headers for a new document, binds them to
    ''' the grids, resets the screen state and links the order to the current XML document.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim strTipoOrdine As String
        Dim bOrd As Boolean
        Dim nNumOrd As Integer
        Dim nAnnOrd As Integer
        Dim bOrdIns As Boolean
        Dim strCriterio As String
        Dim strWhere As String
        Dim nNumRegEvaso As Integer
        Dim bBloccaRecord As Boolean
        Try
            ' Lines from any earlier load are removed before GetCorpoOrdForn fills the dataset
            ' again.
            dsHlmo.Clear()
            strTipoOrdine = "L"
            bOrd = False
            nNumOrd = 0
            nAnnOrd = 0
            bOrdIns = False
            ' Selects type 'O' or '#' rows for the chosen supplier where neither the header flag
            ' td_flevas nor the line flag mo_flevas is 'S'. For example, supplier 1500 gives
            ' "td_conto = 1500". With an empty supplier field the filter is "td_conto = 0".
            strCriterio = " (td_tipork = 'O' OR td_tipork = '#') AND td_conto = " & edForn.TextInt.ToString & " AND  td_flevas <> 'S' AND mo_flevas <> 'S'  "
            strWhere = ""
            nNumRegEvaso = 0
            bBloccaRecord = False
            ' If either load fails, the whole form is closed instead of showing partial data.
            If Not oCleFEIM.GetCorpoOrdForn(strTipoOrdine, bOrd, nNumOrd, nAnnOrd, bOrdIns, strCriterio, strWhere, nNumRegEvaso, dsHlmo, bBloccaRecord) Then
                Me.Close()
                Exit Sub
            End If
            ' The grid is detached before the binding source changes. AcceptChanges marks the
            ' loaded rows as unchanged, so only edits made afterwards count as changes.
            grHlmo.DataSource = Nothing
            dcHlmo.DataSource = dsHlmo.Tables("MOVORD")
            dsHlmo.AcceptChanges()
            grHlmo.DataSource = dcHlmo

            If Not oCleFEIM.GetTestateOrdForn(dsTesta) Then
                Me.Close()
                Exit Sub
            End If
            dsTesta.AcceptChanges()
            dcTesta.DataSource = dsTesta.Tables("TESTORD")
            grTesta.DataSource = dcTesta

            ' Focus moves to the lines grid only when it has at least one row.
            If grvHlmo.RowCount > 0 Then grHlmo.Focus()

            ' The focused-row handler is called by hand with Nothing arguments so that the totals
            ' reflect the newly loaded data.
            grvHlmo_NTSFocusedRowChanged(grvHlmo, Nothing)
            SetStatoBus(1)
            SetStatoMix(False)

            ' Totals are refreshed again after the order is linked to the XML document identified
            ' by XML_IdDg.
            oCleFEIM.AssociaOrdineAXml(XML_IdDg)
            AggiornaTotaliBus(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Commits the pending edit of the last control, runs GctlControllaOutNotEqual, then calls
    ''' SalvaOrdForn. It returns False at the first failing step, and also returns False after an
    ''' exception, because the function's default value is returned.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ValidaLastControl()
            If Not GctlControllaOutNotEqual() Then Return False
            If Not oCleFEIM.SalvaOrdForn() Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub grvHlmo_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvHlmo.NTSBeforeRowUpdate
        Try
            ' A failed save cancels the row update, so the grid keeps the row in edit.
            If Not Salva() Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvHlmo_NTSFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles grvHlmo.NTSFocusedRowChanged
        Dim tbDb As New DataTable
        Dim i As Integer = 0
        Dim bOldTagl As Boolean
        Dim strOldDes As String

        Try
            ' With no current row there is nothing to configure, and the totals are not refreshed.
            If grvHlmo.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            bOldTagl = False
            If bOldTagl Then
                If NTSCInt(grvHlmo.NTSGetCurrentDataRow("xx_codtagl")) <> 0 Then
                    xx_quadaeva.Enabled = False

                    If bOldTagl Then
                        strOldDes = ""
                        oMenu.ValCodiceDb(NTSCInt(grvHlmo.NTSGetCurrentDataRow("xx_codtagl")).ToString, DittaCorrente, "TABTAGL", "N", strOldDes, tbDb, "", "", "")
                        ' The 24 size columns are addressed by a two-digit suffix; for example, i
                        ' = 3 gives "mo_quant03". An empty tb_destNN hides that size's quantity
                        ' columns. Otherwise the columns are shown and captioned with the
                        ' translated prefix plus that description.
                        For i = 1 To 24
                            If NTSCStr(tbDb.Rows(0).Item("tb_dest" & i.ToString.PadLeft(2, "0"))).Trim = "" Then
                                CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Enabled = False
                                CType(grvHlmo.Columns("mo_quant" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("mo_quaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("mo_quapre" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = False
                                CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = False
                            Else
                                GctlSetVisEnab(CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn), False)
                                CType(grvHlmo.Columns("mo_quant" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = True
                                CType(grvHlmo.Columns("mo_quaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = True
                                CType(grvHlmo.Columns("mo_quapre" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = True
                                CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Visible = True
                                CType(grvHlmo.Columns("mo_quant" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Caption = oApp.Tr(Me, 129548495409541016, "Q.O. ") & tbDb.Rows(0).Item("tb_dest" & i.ToString.PadLeft(2, "0")).ToString
                                CType(grvHlmo.Columns("mo_quaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Caption = oApp.Tr(Me, 129548495428251954, "Q.E. ") & tbDb.Rows(0).Item("tb_dest" & i.ToString.PadLeft(2, "0")).ToString
                                CType(grvHlmo.Columns("mo_quapre" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Caption = oApp.Tr(Me, 129548495441289063, "Q.P. ") & tbDb.Rows(0).Item("tb_dest" & i.ToString.PadLeft(2, "0")).ToString
                                CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Caption = oApp.Tr(Me, 129548495464814454, "Q.D. ") & tbDb.Rows(0).Item("tb_dest" & i.ToString.PadLeft(2, "0")).ToString
                            End If
                        Next
                        tbDb.Clear()
                    End If
                Else
                    GctlSetVisEnab(xx_quadaeva, False)
                    For i = 1 To 24
                        CType(grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")), NTSGridColumn).Enabled = False
                        grvHlmo.Columns("mo_quant" & i.ToString.PadLeft(2, "0")).Visible = False
                        grvHlmo.Columns("mo_quaeva" & i.ToString.PadLeft(2, "0")).Visible = False
                        grvHlmo.Columns("mo_quapre" & i.ToString.PadLeft(2, "0")).Visible = False
                        grvHlmo.Columns("xx_quadaeva" & i.ToString.PadLeft(2, "0")).Visible = False
                    Next
                End If
            End If

            ' Totals are recalculated for every focused row, whichever branch ran above.
            AggiornaTotaliBus(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Commits the last control's pending edit before the screen state is reset.
    ''' </summary>
    Public Overridable Sub ExecNuovoDoc()
        Try
            ValidaLastControl()

            SetStatoBus(1)
            SetStatoMix(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The confirmation defaults to No, and answering No leaves the screen untouched.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 131593589016520297, "Ripristinare la fattura?")) = DialogResult.No Then Exit Sub
            SetStatoBus(0)
            SetStatoMix(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' An nRet of 0 ends the handler with no change.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim nRet As Integer = 0
        Try
            Salva(nRet)
            If nRet = 0 Then Exit Sub

            ' When the form was opened from the ConsFE caller, nRet = 1 closes it. Any other
            ' non-zero value resets the call parameters: the date becomes the string form of
            ' NTSCDate("0"), lNumreg becomes 0 and bPar1 becomes False.
            If bCalledFromConsFE Then
                If nRet = 1 Then
                    Me.Close()
                Else
                    oCallParams.strDatreg = NTSCStr(NTSCDate("0"))
                    oCallParams.lNumreg = NTSCInt(0)
                    oCallParams.bPar1 = False
                End If
            Else
                ' When the form was opened stand-alone, only nRet = 1 resets the screen, XML and
                ' mixed states. Other non-zero values leave the screen as it is.
                If nRet = 1 Then
                    SetStatoBus(0)
                    SetStatoXML(0)
                    SetStatoMix(False)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbOggettiAssociati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
        Dim strMess As String
        Dim oCldp As New CLE__CLDP
        Try
            strMess = ""
            ' dsFdi2 reaches the BS__AOLE child through ctlPar2 of the call parameters.
            oCldp.ctlPar2 = dsFdi2

            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", oCldp, strMess, True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help is opened by sending an F1 keystroke and waiting until it has been processed.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public WithEvents tlbChekDDTRiga As NTSBarButtonItem
    ''' <summary>
    ''' Creates a fill-docked panel and runs FRMVEBOLL with bFlag1 set, hosted inside that panel.
    ''' The first control in the panel is then taken as the child form. Returns True on success and
    ''' False after an exception.
    ''' </summary>
    Public Overridable Function InizializzaGestioneDocumenti() As Boolean
        Dim oCldp As New CLE__CLDP
        Dim intPosi As Integer = 0          ' Var. serve al metodo RunChild()
        Dim frmVeboll As FRMVEBOLL
        Dim oTmp As Object
        Try
            pnVeboll = New NTSPanel
            pnVeboll.Name = "pnVeboll"
            pnVeboll.Dock = DockStyle.Fill
            oCldp.bFlag1 = True
            oMenu.RunChild("SytaVan", "FRMVEBOLL", "", DittaCorrente, "", "BNVEBOLL", oCldp, "", True, True, intPosi, pnVeboll)
            Dim MyChild As FRM__CHIL = CType(pnVeboll.Controls.Item(0), FRM__CHIL)
            MyChild.FormBorderStyle = FormBorderStyle.Sizable
            ' The final style is None, so the embedded form shows no border inside the panel.
            MyChild.FormBorderStyle = FormBorderStyle.None
            pnVeboll.Visible = True

            frmVeboll = New FRMVEBOLL
            frmVeboll = CType(pnVeboll.Controls.Item(0), FRMVEBOLL)
            ' The zoom button is hidden only if a control with that name exists in the hosted
            ' form. Otherwise nothing happens.
            oTmp = NTSFindControlByName(frmVeboll, "tlbZoomFattElettrPass")
            If Not oTmp Is Nothing Then
                DirectCast(oTmp, NTSBarButtonItem).Visible = False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
