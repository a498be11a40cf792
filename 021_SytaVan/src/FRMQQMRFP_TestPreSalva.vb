' Handles the toolbar commands and grid row events of the model form, and validates its header and
' its VAT, counter-account and supplier grids. Each grid's row-update event calls that grid's
' TestPre* check and sets e.Allow = False when the check fails. The row-save functions at the end
' run the same check before handing off to oCleMrfp. TestPreSalva validates the whole model and
' also calls CheckContropartite and TestPreSalvaCausale. Errors go to GestErr, and a Boolean
' function then returns its default False, so any exception also counts as a failed check.
Imports BNQQZOOM

Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' oCleZoom carries the zoom's parameters in and its result out through strOut.
        Dim oCleZoom As New CLE__CLDP, dtb As New DataTable
        Dim oJoin As NTSTextBoxNum = Nothing
        Dim oZoom As New FRMQQZOOM, sSql As String = ""
        Try
            Dim arrRes() As String
            If oJoin IsNot Nothing Then
                SetFastZoom(oJoin.Text, oCleZoom)
                oCleZoom.bVisGriglia = True
                oCleZoom.bTipoProposto = False
                NTSZOOM.strIn = oJoin.Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRAF", DittaCorrente, oCleZoom)
                If NTSZOOM.strIn <> oJoin.Text Then oJoin.NTSTextDB = NTSZOOM.strIn
            End If
            ' The custom zoom applies only when the VAT grid has focus. In that grid, only the
            ' mi_natura and mi_codiva columns react; any other focused column opens nothing.
            If grIva.Focused Then
                Select Case DirectCast(grvIva, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn.Name.ToString
                    Case "mi_natura"
                        ' The query aliases Natura as codicents so that this column name matches
                        ' the key column passed to Init and the caption mapping below.
                        sSql = "SELECT  Natura  codicents ,Descrizione FROM [LANBERIA_FE_Map_D_Natura]"
                        oZoom.b_MultiSelezione = False

                        oZoom.arrDescrizioniColonnePersonalizzate = New String() { _
                          "codicents|Natura", _
                          "Descrizione|Descrizione" _
                          }
                        oZoom.Init(oMenu, " ", oCleZoom, sSql, "", "codicents", "", "", "ZOOM", "", Nothing, False)
                        DirectCast(oZoom, FRM__CHIL).ShowDialog()
                        ' An empty strOut means nothing was chosen, so the row is left as it was.
                        If oCleZoom.strOut = "" Then Exit Try
                        ' strOut is pipe-separated in the query's column order: the natura code
                        ' first, then its description. Both parts are written to the VAT row that
                        ' is current in the binding context.
                        arrRes = Split(oCleZoom.strOut, "|")
                        dsMrfp.Tables(oCleMrfp.strTabIva).Rows(dcIva.Position).Item("mi_natura") = arrRes(0)
                        dsMrfp.Tables(oCleMrfp.strTabIva).Rows(dcIva.Position).Item("xx_natura") = arrRes(1)
                        Exit Try
                    Case "mi_codiva" : NTSCallStandardZoom()
                End Select
            Else
                ' Outside the VAT grid, the standard zoom for the focused control is used.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The zoom form is disposed here even when it was never shown.
            oZoom.Dispose()
        End Try
    End Sub

   Public Overridable Sub tlbRecAggiorna_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecAggiorna.ItemClick
      Try

         ' The row of the focused grid is saved through SalvaRiga, and any exception is reported.
         SalvaRiga(True)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub tlbRecRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecRipristina.ItemClick
      Try
         ' Grid edits are restored through RipristinaGriglie, and any exception is reported.
         RipristinaGriglie(True)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

      ' Raises help by sending an F1 keystroke to the active control.
      SendKeys.Send("{F1}")
   End Sub


   Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
      Try
         ' The form closes only when Salva(False) returns True. If it returns False, the form
         ' stays open.
         If Salva(False) = False Then Exit Try
         Me.Close()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
      Try
         ' Pending changes are saved first. Duplication goes ahead only if that save succeeds, at
         ' least one model is loaded, and the user answers Yes to a prompt that defaults to No.
         If Salva(True) = False Then Exit Try
         If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count > 0 Then
            If oApp.MsgBoxInfoYesNo_DefNo("Duplicare il modello corrente ?") = DialogResult.No Then Exit Try
            ' Before duplicating, the user is warned that supplier defaults are not copied.
            oApp.MsgBoxInfo("Attenzione ! Eventuali default sui fornitori non verranno replicati per evitare incompatibilità di dati")
            DuplicaModello()
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Deletes the current row of whichever grid has focus: VAT, counter-accounts or suppliers. The
   ''' change flag is set only after a delete succeeds. If none of these grids has focus, nothing
   ''' happens.
   ''' </summary>
   Public Overridable Sub tlbVisiteCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaRiga.ItemClick
      Try
         If grIva.IsFocused Then
            If grvIva.NTSGetCurrentDataRow Is Nothing Then Exit Try
            If grvIva.NTSDeleteRigaCorrente(dcIva, True, Nothing) = False Then Exit Try
            oCleMrfp.bHasChanges = True
         ElseIf grContro.IsFocused Then
            If grvContro.NTSGetCurrentDataRow Is Nothing Then Exit Try
            If grvContro.NTSDeleteRigaCorrente(dcControp, True, Nothing) = False Then Exit Try
            oCleMrfp.bHasChanges = True
         ElseIf grFornitori.IsFocused Then
            If grvFornitori.NTSGetCurrentDataRow Is Nothing Then Exit Try
            If grvFornitori.NTSDeleteRigaCorrente(dcFornitori, True, Nothing) = False Then Exit Try
            oCleMrfp.bHasChanges = True
         End If

      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub grvIva_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvIva.NTSBeforeRowUpdate
      Try
         If TestPreSalvaIva() = False Then
            ' Refusing the update keeps the user on the invalid row until it is fixed.
            e.Allow = False
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub grvFornitori_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvFornitori.NTSBeforeRowUpdate
      Try
         If TestPreSalvaFornitori() = False Then
            e.Allow = False
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try

   End Sub

   Public Overridable Sub grvContro_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvContro.NTSBeforeRowUpdate
      Try
         If TestPreControPartite() = False Then
            e.Allow = False
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub grvLista_NTSRowColChange(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvLista.NTSRowColChange
      Try
         ' While a delete is running, the detail grids are not reloaded.
         If bDelete Then Exit Try
         ' Moving to another model in the list reloads the detail grids for that model.
         CaricaGriglie()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   Public Overridable Sub grvLista_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLista.NTSBeforeRowUpdate
      Try
         ' Leaving a list row is checked only when the model record has unsaved changes.
         If Not oCleMrfp.RecordIsChanged Then Exit Try
         ' The result of CheckModificheModelli is kept in bEdit, and a True result also blocks
         ' leaving the row.
         bEdit = CheckModificheModelli()
         If bEdit Then e.Allow = False
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Checks run in a fixed order, and the first failure shows its message and returns False.
   ''' Causale, document type and counter-account type must be set. At least one VAT row is
   ''' required. Automatic registration adds its own checks. Counter-accounts are checked next, then
   ''' the validity dates.
   ''' </summary>
   Public Overridable Function TestPreSalva() As Boolean
      Try
         'Test correttezza dati inseriti
         If NTSCInt(edtb_causale.Text) = 0 Then
            oApp.MsgBoxInfo("Attenzione! Causale non valorizzata " & vbCrLf & "Impossibile Salvare")
            Return False
         End If
         If (NTSCStr(edtb_tipodocbus.SelectedValue)).Trim = "" Then
            oApp.MsgBoxInfo("Attenzione! Tipo doc non valorizzato" & vbCrLf & "Impossibile Salvare")
            Return False
         End If
         If NTSCInt(edtb_tipocontrop.SelectedValue) = 0 Then
            oApp.MsgBoxInfo("Tipo Contropartita non valorizzato" & vbCrLf & "Impossibile Salvare")
            Return False
         End If

         'Test attributi
         If dsMrfp.Tables(oCleMrfp.strTabIva).Select("").Length = 0 Then
            oApp.MsgBoxInfo("Attenzione! E' obbligatorio almeno un codice iva" & vbCrLf & "Impossibile Salvare")
            Return False
         End If
         ' The extra checks below apply only when automatic registration is ticked.
         If edtb_regauto.Checked Then
            ' A VAT row whose mi_flcee is blank or a single space has no operation nature, and
            ' that blocks the save.
            If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_flcee=' ' OR mi_flcee='' ", "").Length > 0 Then
               oApp.MsgBoxInfo("Attenzione! Nel caso di registrazione automatica è obbligatoria la natura operazione" & vbCrLf & "Impossibile Salvare")
               Return False
            End If
            If TestPreSalvaCausale() = False Then Return False
            ' With automatic registration, any VAT row whose natura is N6 blocks the save.
            If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_natura='N6'").Length > 0 Then
               oApp.MsgBoxInfo("Attenzione! Con la registrazione automatica non è possibile avere righe con natura N6" & vbCrLf & "Impossibile Salvare")
               Return False
            End If
         End If

         'Test correttezza Contropartite
         If CheckContropartite() = False Then Return False

         'Test date validita
         If NTSCDate(edtb_dtinival) > NTSCDate(edtb_dtfinval) Then
            oApp.MsgBoxInfo("Attenzione! Date Validità non corrette" & vbCrLf & "Impossibile Salvare")
            Return False
         End If

         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   ''' <summary>
   ''' Types 2 and 3 need at least one counter-account row, whether or not automatic registration is
   ''' on. With automatic registration, the percentages must total exactly 100. Type 2 allows only
   ''' one row with a positive percentage. Each positive row's account must also pass
   ''' CheckContropartitaNonValida.
   ''' </summary>
   Public Overridable Function CheckContropartite() As Boolean
      Dim arrDR() As DataRow
      Dim iNumRighe As Integer = 0
      Dim oGroupCont As New CLEGROUPBY
      Try
         Select Case NTSCInt(edtb_tipocontrop.SelectedValue)
            Case 2, 3
               arrDR = dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("")
               If arrDR.Length = 0 Then
                  oApp.MsgBoxInfo("Attenzione! E' obbligatorio inserire almeno una contropartita di default" & vbCrLf & "Impossibile Salvare")
                  Return False
               End If
         End Select

         If edtb_regauto.Checked Then
            Select Case NTSCInt(edtb_tipocontrop.SelectedValue)
               ' Type 1 has no extra requirements here.
               Case 1
               Case 2, 3
                  arrDR = dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("mc_percentuale>0")
                  iNumRighe = arrDR.Length
                  ' The sum covers every row, including rows at zero. For example, 60 + 40 passes,
                  ' but 60 + 30 is rejected.
                  If NTSCDec(dsMrfp.Tables(oCleMrfp.strTabContropartite).Compute("Sum(mc_percentuale) ", "")) <> 100 Then
                     oApp.MsgBoxErr("Attenzione! La somma delle percentuali delle contropartite deve essere 100%" & vbCrLf & "Impossibile Salvare")
                     Return False
                  End If

                  ' For type 2, only rows above zero are counted. So a row at 100 plus a row at 0
                  ' passes, while 50 + 50 is rejected.
                  If NTSCInt(edtb_tipocontrop.SelectedValue) = 2 And iNumRighe > 1 Then
                     oApp.MsgBoxErr("Attenzione! E' possibile avere solo una contropartita impostando la tipologia corrente di contropartita" & vbCrLf & "Impossibile Salvare")
                     Return False
                  End If
                  ' Only rows with a positive percentage have their account checked; rows at zero
                  ' are skipped.
                  For Each rowCont As DataRow In arrDR
                     If oCleMrfp.CheckContropartitaNonValida(NTSCInt(rowCont.Item("mc_codcontocontr"))) Then
                        oApp.MsgBoxErr("Attenzione! Con la registrazione automatica attiva non è consentito avere il conto: " & NTSCInt(rowCont.Item("mc_codcontocontr")).ToString & vbCrLf & "Impossibile Salvare")
                        Return False
                     End If
                  Next
            End Select
         End If
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function TestPreSalvaIva() As Boolean

      Try

         ' An empty grid, or no current row, counts as valid, so a save with nothing to check is
         ' not blocked.
         If grvIva.RowCount = 0 Then Return True
         If grvIva.NTSGetCurrentDataRow() Is Nothing Then Return True
         ' A VAT code of zero fails. The duplicate check below therefore runs only for rows that
         ' have a code.
         If NTSCInt(grvIva.NTSGetCurrentDataRow.Item("mi_codiva")) = 0 Then
            oApp.MsgBoxInfo("Iva non valorizzata")
            Return False
         End If
         If NTSCInt(grvIva.NTSGetCurrentDataRow.Item("mi_codiva")) <> 0 Then 'controllo doppio iva
            ' Looks for rows in the same model with the same rate, natura and regulatory
            ' reference. The current row is itself in the table, so one match is normal and more
            ' than one is a duplicate. The VAT code is not part of the filter.
            If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_codmodello=" & NTSCInt(grvIva.NTSGetCurrentDataRow.Item("mi_codmodello")) & " AND mi_aliqiva=" & CDblSQL(NTSCDec(grvIva.NTSGetCurrentDataRow.Item("mi_aliqiva"))) & " AND mi_natura=" & CStrSQL(grvIva.NTSGetCurrentDataRow.Item("mi_natura")) & " AND mi_rifnormativo=" & CStrSQL(grvIva.NTSGetCurrentDataRow.Item("mi_rifnormativo"))).Length > 1 Then
               oApp.MsgBoxErr("Attenzione Esiste già un record con lo stesso Codice iva/Natura/Riferimento Normativo" & vbCrLf & "Impossibile Salvare")
               Return False
            End If
         End If
         If NTSCStr(grvIva.NTSGetCurrentDataRow.Item("mi_flcee")) = "" Then
            oApp.MsgBoxInfo("Attenzione è obbligatorio impostare una natura operazione " & vbCrLf & "Impossibile Salvare")
            Return False
         End If
         ' A row at 0% must have a natura. A row at, say, 22% with a blank natura passes this
         ' test.
         If NTSCDec(grvIva.NTSGetCurrentDataRow.Item("mi_aliqiva")) = 0 And NTSCStr(grvIva.NTSGetCurrentDataRow.Item("mi_natura")).Trim = "" Then
            oApp.MsgBoxInfo("Con aliquota a 0 è necessario indicare una natura")
            Return False
         End If
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function TestPreControPartite() As Boolean

      Try
         ' An empty grid, or no current row, counts as valid.
         If grvContro.RowCount = 0 Then Return True
         If grvContro.NTSGetCurrentDataRow Is Nothing Then Return True


         ' A zero account is allowed only when the counter-account type is 1.
         If NTSCInt(grvContro.NTSGetCurrentDataRow.Item("mc_codcontocontr")) = 0 And NTSCInt(edtb_tipocontrop.SelectedValue) <> 1 Then
            oApp.MsgBoxInfo("Contropartita non valida")
            Return False
         End If
         ' The current row counts itself, so more than one match means the same account is already
         ' in this model.
         If dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("mc_codmodello=" & NTSCInt(grvContro.NTSGetCurrentDataRow.Item("mc_codmodello")) & " AND mc_codcontocontr=" & NTSCInt(grvContro.NTSGetCurrentDataRow.Item("mc_codcontocontr"))).Length > 1 Then
            oApp.MsgBoxErr("Attenzione Esiste già un record con stesso  codice conto" & vbCrLf & "Impossibile Salvare")
            Return False
         End If

         ' A counter-account row edit re-runs the whole-table checks once the percentages total
         ' 100, so a split can be entered over several rows; the save checks the table again.
         If NTSCDec(dsMrfp.Tables(oCleMrfp.strTabContropartite).Compute("Sum(mc_percentuale) ", "")) = 100 AndAlso CheckContropartite() = False Then Return False

         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function TestPreSalvaFornitori() As Boolean
      Dim iFornDef As Integer = 0
      Try
         ' An empty grid, or no current row, counts as valid.
         If grvFornitori.RowCount = 0 Then Return True
         If grvFornitori.NTSGetCurrentDataRow Is Nothing Then Return True
         If NTSCInt(grvFornitori.NTSGetCurrentDataRow.Item("mf_codconto")) = 0 Then
            oApp.MsgBoxInfo("Fornitore non valido")
            Return False
         End If
         ' The supplier's start date must lie within the model's own validity range. For example,
         ' if the model runs from day 10 to day 20, a start on day 5 or day 25 is rejected.
         If NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtinival")) > NTSCDate(edtb_dtfinval.Text) Or NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtinival")) < NTSCDate(edtb_dtinival.Text) Then
            oApp.MsgBoxInfo("Le date di validità devono essere comprese nell'intervallo di validità del modello")
            Return False
         End If

         ' The supplier's end date is checked against the same model range.
         If NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtfinval")) > NTSCDate(edtb_dtfinval.Text) Or NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtfinval")) < NTSCDate(edtb_dtinival.Text) Then
            oApp.MsgBoxInfo("Le date di validità devono essere comprese nell'intervallo di validità del modello")
            Return False
         End If

         ' Start and end may be equal; only a start after the end is rejected.
         If NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtinival")) > NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtfinval")) Then
            oApp.MsgBoxInfo("La data di inizio deve essere precedente alla data di fine")
            Return False
         End If

         ' The current row counts itself, so more than one match means this supplier is already in
         ' the model.
         If dsMrfp.Tables(oCleMrfp.strTabFornitori).Select("mf_codmodello=" & NTSCInt(grvFornitori.NTSGetCurrentDataRow.Item("mf_codmodello")) & " AND mf_codconto=" & NTSCInt(grvFornitori.NTSGetCurrentDataRow.Item("mf_codconto"))).Length > 1 Then
            oApp.MsgBoxErr("Attenzione Esiste già un record con stesso  codice fornitore" & vbCrLf & "Impossibile Salvare")
            Return False
         End If

         ' The default flag is matched as "S" in either case. Only rows marked as default are
         ' checked for a clash in CheckFornitoreDefaultPresente. That check uses the supplier, its
         ' date range and the model's document type.
         If NTSCStr(grvFornitori.NTSGetCurrentDataRow.Item("mf_default")).ToUpper = "S" Then
            ' iFornDef starts as the current model code and is the model code shown in the error
            ' message.
            iFornDef = NTSCInt(grvFornitori.NTSGetCurrentDataRow.Item("mf_codmodello"))
            If oCleMrfp.CheckFornitoreDefaultPresente(NTSCInt(grvFornitori.NTSGetCurrentDataRow.Item("mf_codconto")), iFornDef, NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtinival")), NTSCDate(grvFornitori.NTSGetCurrentDataRow.Item("mf_dtfinval")), NTSCStr(edtb_tipodocbus.SelectedValue)) Then
               oApp.MsgBoxErr("Impossibile impostare questo fornitore col check di default perchè ha già un default sul modello : " & iFornDef & vbCrLf & "Impossibile Salvare")
               Return False
            End If
         End If

         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function TestPreSalvaCausale() As Boolean

      Try
         ' Both checks read the first row of the causale table cached in oCleMrfp.
         If NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_flriten")).ToUpper = "S" Then
            oApp.MsgBoxInfo("Attenzione! Attivando la registrazione automatica non è possibile utilizzare le causali con attivo flag 'Entra nelle ritenute'")
            Return False
         End If
         ' A causale whose movement type is "E" is rejected when automatic registration is on.
         If NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_tipmov")).ToUpper = "E" Then 'Reverse rottami
            oApp.MsgBoxInfo("Attenzione! Attivando la registrazione automatica non è possibile utilizzare le causali di questo tipo (Reverse/Rottami)")
            Return False
         End If
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

#Region "Salvataggi"
   Public Overridable Function SalvaFornitori() As Boolean
      Try
         ' Each save runs ValidaLastControl first, then the matching row check. oCleMrfp is
         ' reached only if that check passes.
         ValidaLastControl()
         If TestPreSalvaFornitori() = False Then Return False
         ' If the supplier check passes, persistence is delegated to oCleMrfp, and its result
         ' becomes this function's result.
         If oCleMrfp.SalvaFornitori = False Then Return False
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function SalvaIva() As Boolean
      Try
         ValidaLastControl()

         ' A failed VAT row check stops the save before oCleMrfp.SalvaIva is called.
         If TestPreSalvaIva() = False Then Return False
         If oCleMrfp.SalvaIva = False Then Return False
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

   Public Overridable Function SalvaContropartite() As Boolean
      Try
         ValidaLastControl()
         ' The counter-account row check runs first. When the percentages total 100, it also
         ' reruns the whole-table counter-account checks.
         If TestPreControPartite() = False Then Return False
         If oCleMrfp.SalvaContropartite = False Then Return False
         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Function

#End Region

End Class
