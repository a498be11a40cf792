' Manages the invoice-entry form's grids and toolbar. It adds a "check row" button to the toolbar
' of the embedded delivery-note form when the focused DDT row matches the focused XML DDT row by
' date and number. It also colors DDT rows by match level, keeps selection flags and totals in
' step, and recomputes the VAT and counter-entry summaries before a row is committed. The new,
' restore and save handlers move the form between states through SetStatoBus, SetStatoMix and
' SetStatoXML. A new document sets state 1; a restore, or a successful save outside the console
' call, returns to 0.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid

Imports SytaVan.CLN__STD

Partial Public Class FRMQQFDIN
	Inherits FRM__CHIL

	''' <summary>
	''' Created afresh by AddBtnChek each time the match holds; its toolbar link is kept in
	''' linkChekDDTRiga so the previous link can be removed before another is added.
	''' </summary>
	Public WithEvents tlbChekDDTRiga As NTSBarButtonItem

	''' <summary>
	''' Exits quietly unless the delivery-note panel exists and is visible, both grids have a
	''' focused row and the company parameter reads "S"; bInApriDoc is cleared in Finally even on
	''' these early exits.
	''' </summary>
	Private Sub AddBtnChek()
		Try
			Dim strutturaImpegni As String = ""
			Dim anascad As String = ""
			Dim numdoc As String = ""

			If pnVeboll Is Nothing Then Exit Sub
			If pnVeboll.Visible = False Then Exit Sub

			If grvDDT.NTSGetCurrentDataRow Is Nothing Then Exit Sub
			If grvXmlDDT_Elenco.NTSGetCurrentDataRow Is Nothing Then Exit Sub


			' GetParamFE fills strutturaImpegni by reference; a False return ends the method
			' before anything is changed.
			If Not oCleFdin.ocleBusf.GetParamFE(DittaCorrente, 0, "ckBNQQFDIN", strutturaImpegni, anascad, numdoc) Then Exit Sub

			If NTSCStr(strutturaImpegni) <> "S" Then Exit Sub

			Dim form As New FRMVEBOLL
			' The hosted delivery-note form is the first control of the panel; its dataset,
			' business object and toolbar are what the rest of the method works on.
			form = pnVeboll.Controls(0)
			' Captured before the status columns are blanked, so the end of the method knows
			' whether unsaved edits already existed.
			Dim bModificheAperte As Boolean = form.dsBoll.HasChanges() OrElse form.oCleBoll.bHasChangesET

			Dim datadoc As Date = NTSCDate(grvDDT.NTSGetCurrentDataRow.Item("tm_datdoc"))
			Dim datapar As Date = NTSCDate(grvDDT.NTSGetCurrentDataRow.Item("tm_datpar"))
			Dim numatbf As String = grvDDT.NTSGetCurrentDataRow.Item("tm_numdoc").ToString
			' Trimmed so it compares with the trimmed XML number below.
			Dim numex As String = grvDDT.NTSGetCurrentDataRow.Item("tm_numdocex").Trim

			Dim tot As Decimal = NTSCDec(grvDDT.NTSGetCurrentDataRow.Item("xx_TotImponibileDdt"))

			Dim datadocXml As Date = NTSCDate(grvXmlDDT_Elenco.NTSGetCurrentDataRow.Item("XmlDdtElenco_DatDoc"))
			Dim numdocxml As String = grvXmlDDT_Elenco.NTSGetCurrentDataRow.Item("XmlDdtElenco_NumDoc").ToString.Trim

			Dim totxml As Decimal = NTSCDec(grvXmlDDT_Elenco.NTSGetCurrentDataRow.Item("XmlDdtElenco_TotDoc"))


			' The old link is removed only when both a stored link and the existing button are
			' found, so the toolbar does not collect duplicate buttons.
			Dim oldChekDDtRiga = NTSFindControlByName(form, "tlbChekDDTRiga") 'verifico se c'è già nella toolbar
			If linkChekDDTRiga IsNot Nothing And oldChekDDtRiga IsNot Nothing Then
				form.tlbMain.RemoveLink(linkChekDDTRiga) 'elimino dalla toolbar precedente

			End If


			Dim bCondizione As Boolean = False
			' And binds tighter than Or, so each test is (date A and number) or (date B and
			' number); dates are compared as dd/MM/yyyy strings, so time parts are ignored.
			' Example: tm_datpar 05/03/2024 10:00 with number "123" against XML 05/03/2024 and
			' "123" gives True.
			If datadoc.ToString("dd/MM/yyyy") = datadocXml.ToString("dd/MM/yyyy") And numatbf.ToString = numdocxml _
						Or datapar.ToString("dd/MM/yyyy") = datadocXml.ToString("dd/MM/yyyy") And numatbf.ToString = numdocxml Then
				bCondizione = True
			End If
			' The same test with the external number, so a match on either the internal or the
			' external number enables the button.
			If datadoc.ToString("dd/MM/yyyy") = datadocXml.ToString("dd/MM/yyyy") And numex = numdocxml _
						Or datapar.ToString("dd/MM/yyyy") = datadocXml.ToString("dd/MM/yyyy") And numex = numdocxml Then
				bCondizione = True
			End If

			If bCondizione = True Then
				' Given Id 7 and the Shift+F12 shortcut.
				tlbChekDDTRiga = New NTSBarButtonItem
				tlbChekDDTRiga.Caption = "Controlla riga"
				tlbChekDDTRiga.Hint = "Controlla riga"
				tlbChekDDTRiga.Id = 7
				tlbChekDDTRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
				tlbChekDDTRiga.Name = "tlbChekDDTRiga"
				tlbChekDDTRiga.Enabled = True
				tlbChekDDTRiga.GlyphPath = oApp.ChildImageDir & "\NTSP_ControllaRiga.png"

				tlbChekDDTRiga.Visible = True

				linkChekDDTRiga = form.tlbMain.AddItem(tlbChekDDTRiga)

			End If


			' Blanking the check-status columns on both the XML rows and the delivery-note body
			' clears earlier check results; Contains skips tables without the column.
			If oCleFdin.dttXml_DDT_R.Columns.Contains("xx_xml_stato_controllo_bf") Then
				For i As Integer = 0 To oCleFdin.dttXml_DDT_R.Rows.Count - 1
					oCleFdin.dttXml_DDT_R.Rows(i)("xx_xml_stato_controllo_bf") = ""
				Next
			End If

			If form.dsBoll.Tables("CORPO").Columns.Contains("xx_stato_controllo_bf") Then
				For i = 0 To form.dsBoll.Tables("CORPO").Rows.Count - 1
					form.dsBoll.Tables("CORPO").Rows(i).Item("xx_stato_controllo_bf") = ""
				Next
			End If

			' When there were no edits before the reset, accepting the changes and resetting
			' bHasChangesET keeps this status reset from marking the delivery note as modified.
			If Not bModificheAperte Then
				form.dsBoll.AcceptChanges()
				form.oCleBoll.bHasChangesET = False
			End If

		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		Finally
			bInApriDoc = False
		End Try

	End Sub

	Public Overridable Sub grvDDT_RowCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvDDT.RowCellStyle
		' Negative handles are not data rows and keep their default look.
		If e.RowHandle < 0 Then Exit Sub
		' Levels 1 and 2 are shown yellow and bold, level 3 light green and bold; any other level
		' gets the stored default colors and font style.
		Dim idlevel As Integer = Convert.ToInt32(grvDDT.GetRowCellValue(e.RowHandle, xx_XmlJoinLevel))
		Select Case idlevel
			Case 1, 2
				e.Appearance.BackColor = Color.FromArgb(255, 255, 128)
				e.Appearance.BackColor2 = Color.FromArgb(255, 255, 128)
				e.Appearance.FontStyleDelta = FontStyle.Bold
			Case 3
				e.Appearance.BackColor = Color.LightGreen
				e.Appearance.BackColor2 = Color.LightGreen
				e.Appearance.FontStyleDelta = FontStyle.Bold
			Case Else
				e.Appearance.BackColor = grvDdt_DefaultRowBackColor1
				e.Appearance.BackColor2 = grvDdt_DefaultRowBackColor2
				e.Appearance.FontStyleDelta = grvDdt_DefaultRowFontStyle
		End Select
	End Sub

	Public Overridable Sub grvDDT_CellValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvDDT.CellValueChanging
		Try
			' Any value other than "S" is stored as "N", so the flag holds only these two values;
			' totals are refreshed unless bSospendiAggTotBus is set.
			If e.Column.Name = xx_sel.Name Then
				If grvDDT.NTSGetCurrentDataRow Is Nothing Then Exit Sub
				If NTSCStr(e.Value) = "S" Then
					grvDDT.SetRowCellValue(grvDDT.FocusedRowHandle, "xx_sel", "S")
				Else
					grvDDT.SetRowCellValue(grvDDT.FocusedRowHandle, "xx_sel", "N")
				End If
				If bSospendiAggTotBus = False Then AggiornaTotaliBus(False)
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		Finally
			Cursor = Cursors.Default
		End Try
	End Sub

	Public Overridable Sub grvControp_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvControp.NTSBeforeRowUpdate
		Try
			' Runs only when tm_flscdb of the first TESTMAG row is "S". If saving the
			' counter-entry summary fails, e.Allow False keeps the row from being committed.
			' Otherwise the result text is cleared, the summaries are checked, refreshed from both
			' grid tables and the totals recomputed.
			If NTSCStr(dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_flscdb")) = "S" Then
				If Not oCleFdin.CastSalvaControp(False) Then
					e.Allow = False
					Exit Sub
				End If
				edEsito.Text = ""
				oCleFdin.CastControllaCastelletti()
				oCleFdin.AggiornaCastelletti(CType(dcIva.DataSource, DataTable), CType(dcControp.DataSource, DataTable))
				oCleFdin.CalcolaTotali(True)
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub grvIva_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvIva.NTSBeforeRowUpdate
		Try

			' Same sequence as the counter-entry grid, but the VAT summary is what gets saved.
			If NTSCStr(dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_flscdb")) = "S" Then
				If Not oCleFdin.CastSalvaIva(False) Then
					e.Allow = False
					Exit Sub
				End If
				edEsito.Text = ""
				oCleFdin.CastControllaCastelletti()
				oCleFdin.AggiornaCastelletti(CType(dcIva.DataSource, DataTable), CType(dcControp.DataSource, DataTable))
				oCleFdin.CalcolaTotali(True)
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbBottom_DownChanged(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBottom.DownChanged
		Try
			Dim bDown As Boolean = tlbBottom.Down
			' Panel visibility is recomputed from the toggle's current state.
			AggiornaVisibilitaPannelli()
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbZoom_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
		Try
			NTSCallStandardZoom()
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbNuovo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
		Try
			ExecNuovoDoc()
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub
	Public Overridable Sub ExecNuovoDoc()
		Try

			ValidaLastControl()

			' With document models enabled, the model code is read by reflection from
			' strModelloCodice of ceModd; a missing property is reported through ModDocError, and
			' an empty code stops the new document.
			If bModelliDocAbilitati = True Then
				ref_PropertyName = "strModelloCodice"
				ref_PropertyValue = ""
				ref_PropertyInfo = ceModd.GetType.GetProperty(ref_PropertyName)
				If ref_PropertyInfo IsNot Nothing Then
					ref_PropertyValue = NTSCStr(ref_PropertyInfo.GetValue(ceModd, System.Reflection.BindingFlags.GetProperty, Nothing, Nothing, Nothing))
				Else
					ModDocError("ExecNuovoDoc")
				End If
				If CStr(ref_PropertyValue) = "" Then
					oApp.MsgBoxErr(oApp.Tr(Me, 131977470309891093, "Selezionare il modello"))
					Exit Sub
				End If
			End If

			oCleFdin.QQContabilizza = ckContabilizza.Checked

			' Reflection on CLEVEFDIN decides whether the five-parameter overload, which also
			' takes the document series, exists; if not, the four-parameter overload is called.
			Dim prototype As Type = GetType(CLEVEFDIN)
			Dim paramTypes As New List(Of Type)

			paramTypes.Add(GetType(Integer))
			paramTypes.Add(GetType(DateTime))
			paramTypes.Add(GetType(Integer))
			paramTypes.Add(GetType(Integer))
			paramTypes.Add(GetType(String))

			If prototype.GetMethod("ControlloFiltriIniziali", paramTypes.ToArray) IsNot Nothing Then

				If Not oCleFdin.ControlloFiltriIniziali(edEscomp.TextInt, edDatreg.TextData, edForn.TextInt, edNumero.TextInt, edSerieDoc.Text) Then
					Exit Sub
				End If

			Else

				If Not oCleFdin.ControlloFiltriIniziali(edEscomp.TextInt, edDatreg.TextData, edForn.TextInt, edNumero.TextInt) Then
					Exit Sub
				End If

			End If

			' Reached only when the initial filters pass.
			SetStatoBus(1)
			SetStatoMix(False)

			If bModelliDocAbilitati = True Then
				Dim tm_tipobf As Integer = 0
				' The B/F type comes from the first row of dttET; its description is looked up in
				' TABTPBF for the label.
				tm_tipobf = NTSCInt(oCleFdin.dttET.Rows(0)("tm_tipobf"))
				Dim strDescr As String = ""
				oMenu.ValCodiceDb(NTSCStr(tm_tipobf), DittaCorrente, "TABTPBF", "N", strDescr, Nothing, "", "", "")
				lbModello_tbf.Text = "Tipo B/F: " & NTSCStr(tm_tipobf) & " - " & strDescr
			End If

		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbRipristina_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
		Try
			' The question defaults to No; only Yes returns the form to state 0.
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 131593589016520297, "Ripristinare la fattura?")) = DialogResult.No Then Exit Sub
			SetStatoBus(0)
			SetStatoMix(False)
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub tlbSalva_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
		Try
			Dim intret As Integer = 0
			' Salva reports its outcome in intret; 0 stops here and 1 means success.
			Salva(intret)
			If intret = 0 Then Exit Sub
			' When called from the console, success returns the registration date and number of
			' the first row through oCallParams, with bPar1 True only when that number is above
			' zero, then closes the form; other nonzero results reset these values and leave the
			' form open.
			If bCalledFromConsFE = True Then
				If intret = 1 Then
					Dim dtb As DataTable = oCleFdin.RiferimentiPrimaNotaFattura
					If dtb.Rows.Count > 0 Then
						If NTSCInt(dtb.Rows(0).Item("tm_numregef")) > 0 Then
							oCallParams.strDatreg = NTSCStr(dtb.Rows(0).Item("tm_datregef"))
							oCallParams.lNumreg = NTSCInt(dtb.Rows(0).Item("tm_numregef"))
							oCallParams.bPar1 = True
						End If
					End If
					Me.Close()

				Else
					oCallParams.strDatreg = NTSCStr(CLN__STD.NTSCDate("0"))
					oCallParams.lNumreg = NTSCInt(0)
					oCallParams.bPar1 = False
				End If
			Else
				' Outside the console call, a successful save returns the business and XML states
				' to 0.
				If intret = 1 Then
					SetStatoBus(0)
					SetStatoXML(0)
					SetStatoMix(False)
				End If
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub


End Class
