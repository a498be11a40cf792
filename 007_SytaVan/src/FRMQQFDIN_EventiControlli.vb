' Event handlers that keep the document-entry form in step with the loaded document and the
' oCleFdin business object. Check boxes decide which castelletti grids, total fields and
' registration fields can be edited. Tab changes check and save the edited castelletti before the
' user may leave that page. Date and series changes recompute the document number, and the
' payment-type combos write into row 0 of the TESTMAG table. Focusing a row in the DDT grid opens
' that document in the child form hosted by pnVeboll, guarded by the shared flags bInApriDoc,
' bSospendi_grvDDT_NTSFocusedRowChanged and NTSActiveFirstOccured.
Imports BN__STD
Imports BNVEFDIN
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

	'' Variabili di accesso ai dati/dialoghi

    Public Overridable Sub ckTm_flscdb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckTm_flscdb.CheckedChanged
        Try

            'tm_valuta = 1 abilita a vedere la valuta e CauCast, solo valuta pu essere documento bloccato
            If ckTm_flscdb.Checked Then
                GctlSetEnable(Me.grvControp)
                GctlSetEnable(Me.grvIva)
                If NTSCInt(dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_valuta")) = 0 Then
                    xx_imponibv.Enabled = False
                    xx_impostav.Enabled = False
                    xx_impcontv.Enabled = False
                    GctlSetEnable(Me.edTm_totomag)
                    GctlSetEnable(Me.edTm_speinc)
                    GctlSetEnable(Me.edTm_bolli)
                    edTm_totomagv.Enabled = False
                    edTm_speincv.Enabled = False
                    edTm_bolliv.Enabled = False
                Else
                    GctlSetEnable(Me.xx_imponibv)
                    GctlSetEnable(Me.xx_impostav)
                    GctlSetEnable(Me.xx_impcontv)
                    GctlSetEnable(Me.edTm_totomagv)
                    GctlSetEnable(Me.edTm_speincv)
                    GctlSetEnable(Me.edTm_bolliv)
                    edTm_totomag.Enabled = False
                    edTm_speinc.Enabled = False
                    edTm_bolli.Enabled = False
                End If
            Else ' no flag scrittura diretta castelletti
                ' Unchecked, every grid and total field is disabled, whatever tm_valuta holds.
                grvControp.Enabled = False
                grvIva.Enabled = False
                xx_imponibv.Enabled = False
                xx_impostav.Enabled = False
                xx_impcontv.Enabled = False
                edTm_totomagv.Enabled = False
                edTm_speincv.Enabled = False
                edTm_bolliv.Enabled = False
                edTm_totomag.Enabled = False
                edTm_speinc.Enabled = False
                edTm_bolli.Enabled = False
                ' A call with a Nothing sender only applies the disabled state; a real sender also
                ' reloads castelletti and deadlines from the document.
                If Not sender Is Nothing Then
                    CaricaCastellettiScadenze()
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ckSbloccaScadenze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSbloccaScadenze.CheckedChanged
        Try
            ' bModifCastScad is read by the tab handler, which then requires
            ' VerificaScadenzeCorrette to pass before the DDT page can be shown.
            If ckSbloccaScadenze.Checked Then
                GctlSetEnable(Me.pnScadenze)
                oCleFdin.bModifCastScad = True
            Else
                ' Turning manual editing off recomputes the totals and rebuilds the memo text, so
                ' the deadlines panel again reflects calculated values.
                pnScadenze.Enabled = False
                oCleFdin.bModifCastScad = False
                oCleFdin.CalcolaTotali(True)
                oCleFdin.GeneraTestoMemoCastelletti()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tsFdin_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsFdin.SelectedPageChanged
        Try
            ' Page changes raised before the form's first activation are ignored.
            If Not NTSActiveFirstOccured Then Exit Sub

            Dim strPagina As String
            strPagina = tsFdin.SelectedTabPage.Name

            ' The event fires after the page has already switched, so each branch checks the page
            ' just entered; setting SelectedTabPage again raises this event for the forced page.
            Select Case strPagina
                Case tpDDT.Name
                    ' su secondo cambio di pagina a DDT, verifico ricalcolo castelletti (solo se tm_flscdb flaggato)
                    If oCleFdin.bModifCastScad AndAlso Not oCleFdin.VerificaScadenzeCorrette Then
                        Me.tsFdin.SelectedTabPage = Me.tpCastelletti
                        ' torno sempre su pagina Castelletti (e verifica modifiche manuali)
                        Exit Sub
                    End If


                    If ckTm_flscdb.Checked Then
                        ' OrElse skips CastSalvaControp when CastSalvaIva fails; either failure
                        ' returns to castelletti. Only after both succeed are the grid tables
                        ' pushed into the object and the totals recomputed.
                        If Not oCleFdin.CastSalvaIva(False) OrElse Not oCleFdin.CastSalvaControp(False) Then
                            Me.tsFdin.SelectedTabPage = Me.tpCastelletti
                            Exit Sub
                        End If
                        oCleFdin.AggiornaCastelletti(DirectCast(dcIva.DataSource, System.Data.DataTable), DirectCast(dcControp.DataSource, System.Data.DataTable))
                        ' ricalcola totali anche se non ho modificato castelletti
                        oCleFdin.CalcolaTotali(True)
                    End If
                    ' attenzione: va rifatto sempre in uscita DDT - x sicurezza
                    oCleFdin.GeneraTestoMemoCastelletti()

                Case tpCastelletti.Name

                    ' The castelletti page needs at least one row in ELENCODDT. Otherwise an error
                    ' message is shown and the DDT page is restored.
                    If oCleFdin.dsShared.Tables("ELENCODDT").Rows.Count = 0 Then
						oApp.MsgBoxErr(oApp.Tr(Me, 131811468731993952, "Selezionare almeno un DDT."))
                        Me.tsFdin.SelectedTabPage = Me.tpDDT
                        Exit Sub
                    End If


                    ' Each entry reloads castelletti and deadlines, then runs the same castelletti
                    ' checks used before saving.
                    CaricaCastellettiScadenze()

                    oCleFdin.TestPreSalva_ControllaCastelletti()
            End Select

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ckContabilizza_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckContabilizza.CheckedChanged
        Try
            ' Checked shows and enables the registration date, IVA competence date and escomp
            ' fields, and sets strCallPnfa to "S" for the business object.
            If ckContabilizza.Checked Then
                GctlSetVisible(lbDatReg)
                GctlSetVisible(lbDatCompIva)
                GctlSetVisible(lbEscomp)
                GctlSetVisible(edDatreg)
                GctlSetVisible(edDatCompIva)
                GctlSetVisible(edEscomp)
                GctlSetEnable(edDatreg)
                GctlSetEnable(edDatCompIva)
                GctlSetEnable(edEscomp)
                oCleFdin.strCallPnfa = "S"
            Else
                ' Unchecked, the fields are disabled and strCallPnfa becomes "N". Each field and
                ' its label stay visible only when its TABELLE option is not "1", e.g.
                ' op_fl_data_reg = "1" hides edDatreg and lbDatReg.
                edDatreg.Enabled = False
                edDatCompIva.Enabled = False
                edEscomp.Enabled = False
                oCleFdin.strCallPnfa = "N"
                edDatreg.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_data_reg") <> "1", Boolean)
                edDatCompIva.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_data_cpiv") <> "1", Boolean)
                edEscomp.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_escompt") <> "1", Boolean)
                lbDatReg.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_data_reg") <> "1", Boolean)
                lbDatCompIva.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_data_cpiv") <> "1", Boolean)
                lbEscomp.Visible = DirectCast(oCleFdin.dsShared.Tables("TABELLE").Rows(0)("op_fl_escompt") <> "1", Boolean)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edDatDoc_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edDatDoc.ValidatedAndChanged
        Try
            ' The number is read again from LegNuma with "K", the series text and the year of the
            ' document date. The registration date is then copied from the document date.
            edNumero.TextInt = oCleFdin.LegNuma("K", edSerieDoc.Text, DirectCast(edDatDoc.TextData, System.DateTime).Year)
            edDatreg.TextData = edDatDoc.TextData
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub edSerieDoc_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edSerieDoc.ValidatedAndChanged
        Try
            ' Same numbering as the date handler, using the current document date. A TextData that
            ' is not a DateTime makes the cast throw, and GestErr handles it.
            edNumero.TextInt = oCleFdin.LegNuma("K", edSerieDoc.Text, DirectCast(edDatDoc.TextData, System.DateTime).Year)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edDatreg_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edDatreg.ValidatedAndChanged
        Try

            ' The IVA competence date follows every validated change of the registration date.
            edDatCompIva.TextData = edDatreg.TextData

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_1.SelectedValueChanged
        Try
            ' Changes raised before the form's first activation are not written to the row.
            If Not NTSActiveFirstOccured Then Exit Sub

            ' Each of the eight combos writes its selected value into its own tm_tippaga_N column
            ' of TESTMAG row 0, then refreshes the deadlines interface.
            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_1") = cbTm_tippaga_1.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_2.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_2") = cbTm_tippaga_2.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_3.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_3") = cbTm_tippaga_3.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_4.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_4") = cbTm_tippaga_4.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_5.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_5") = cbTm_tippaga_5.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_6_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_6.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_6") = cbTm_tippaga_6.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbTm_tippaga_7_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_7.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_7") = cbTm_tippaga_7.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other combos, for column tm_tippaga_8.
    ''' </summary>
    Public Overridable Sub cbTm_tippaga_8_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTm_tippaga_8.SelectedValueChanged
        Try
            If Not NTSActiveFirstOccured Then Exit Sub

            dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_tippaga_8") = cbTm_tippaga_8.SelectedValue
            AggiornaInterfacciaScadenze()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub grvDDT_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvDDT.NTSFocusedRowChanged
        Try
            ' The Finally clause clears bInApriDoc even when opening the document throws.
            grvDDTFocusedRowChanged()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            bInApriDoc = False
        End Try
    End Sub

    Public Overridable Sub grvDDTFocusedRowChanged()

        ' Code that moves grid focus can set this flag so no document is opened during the move.
        If bSospendi_grvDDT_NTSFocusedRowChanged Then Exit Sub
        Try
            ' The DDT preview is only loaded while tlbBottom is down. With no current row, the
            ' panel is hidden.
            If tlbBottom.Down Then
                If grvDDT.NTSGetCurrentDataRow Is Nothing Then
                    pnVeboll.Visible = False
                    Exit Sub
                End If
                Dim r As DataRow
                r = grvDDT.NTSGetCurrentDataRow
                ' If the hosted child form has never been activated, the panel is shown and hidden
                ' with DoEvents in between, so the child completes its first activation before it
                ' receives requests.
                If Not DirectCast(pnVeboll.Controls(0), FRM__CHIL).NTSActiveFirstOccured Then
                    GctlSetVisible(pnVeboll)
                    Application.DoEvents()
                    pnVeboll.Visible = False
                    Application.DoEvents()
                End If
                ' 1. carichiamo il suo XML di programmazione
                Dim ss As String
                ' The key passed to ApriDoc joins codditt, tm_tipork, tm_anno, tm_serie and
                ' tm_numdoc with semicolons, in that order.
                ss = NTSCStr(r.Item("codditt")) & ";" & NTSCStr(r.Item("tm_tipork")) & ";" & NTSCInt(r.Item("tm_anno")) & ";" & NTSCStr(r.Item("tm_serie")) & ";" & NTSCInt(r.Item("tm_numdoc"))
                ' riempie l'oggetto
                bInApriDoc = True
                ' SetCallFromFdin must answer "OK" before ApriDoc is sent; any other reply to
                ' either request hides the panel and stops.
                If DirectCast(pnVeboll.Controls(0), FRM__CHIL).ChiediAChild("SetCallFromFdin", "-1") <> "OK" Then
                    pnVeboll.Visible = False
                    Exit Sub
                End If
                If DirectCast(pnVeboll.Controls(0), FRM__CHIL).ChiediAChild("ApriDoc", ss) <> "OK" Then
                    pnVeboll.Visible = False
                    Exit Sub
                End If
                GctlSetVisible(pnVeboll)
                ' richiama una procedura che riempia il tutto
                Dim fVeb As New FRMVEBOLL
                ' fVeb refers to the hosted child form; the cast throws if that child is not an
                ' FRMVEBOLL.
                fVeb = DirectCast(pnVeboll.Controls(0), FRMVEBOLL)
                ' controlli sui totali neutralizzati
                Dim oTlbZoomFattElettrPass As Object
                ' The button is searched by name inside the child and hidden only when found.
                oTlbZoomFattElettrPass = NTSFindControlByName(fVeb, "tlbZoomFattElettrPass")
                If Not oTlbZoomFattElettrPass Is Nothing Then
                    DirectCast(oTlbZoomFattElettrPass, NTSBarButtonItem).Visible = False
                End If
                ' AddBtnChek runs only after the document opened successfully and the panel is
                ' visible.
                AddBtnChek()

                r = Nothing

            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            bInApriDoc = False
        End Try


    End Sub


End Class
