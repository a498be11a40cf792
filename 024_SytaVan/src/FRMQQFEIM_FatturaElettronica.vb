' Drives the electronic invoice (XML) half of a form that sets a received invoice beside business
' purchase documents. The zoom toolbar button lets the user pick an invoice through
' oCleFEIM.ocleBusF. ChekSelectedFatt then vets the pick, and LoadFattElettrPass fills the
' oCleFEIM tables and the XML grids. SetStatoXML, SetStatoMix and CentraPannelli then redraw
' panels and header fields from the shared flags bDocLoad_Xml, bDocLoad_Bus, bBusFileOk and
' bCalledFromConsFE. The selected invoice is tracked in XML_nomeFattura, XML_idSdi and XML_IdDg,
' and later steps such as the join and the viewer read it back.
#Region "Imports"

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab

Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLN__STD

#End Region

Partial Public Class FRMQQFEIM
	Inherits FRM__CHIL

	''' <summary>
	''' Returns True unless an exception is raised, in which case GestErr reports it and the default
	''' False is returned.
	''' </summary>
	Public Overridable Function ApriDoc(strTipoDoc As String, nAnno As Integer, strSerie As String, lNumdoc As Integer) As Boolean

		Dim bRet As Boolean

		Try

			Dim strRetPrg As String

			strRetPrg = "APRI;" + strTipoDoc + ";" + nAnno.ToString.PadLeft(4, "0"c) +
							";" + strSerie +
							";" + lNumdoc.ToString.PadLeft(9, "0"c) + ";"

			bRet = True

		Catch Err As Exception

			GestErr(Err, Me)

		End Try

		Return bRet

	End Function


	Public Overridable Function SetStatoXML(ByVal lStatus As Integer) As Boolean

		Dim bRet As Boolean

		Try

			' Without a valid business file the method reports success and leaves every panel and
			' flag as it was.
			If Not bBusFileOk Then
				bRet = True
				Exit Try
			End If

			' Opened from the consolle (bCalledFromConsFE), the user cannot pick a different
			' invoice, so the zoom and delete buttons stay hidden.
			If Not bCalledFromConsFE Then
				GctlSetVisible(tlbXmlZoomFattElettrPass)
			Else
				tlbXmlZoomFattElettrPass.Visible = False
			End If

			' Status 0 hides and clears the XML side. Any other value shows it, selects the
			' order-rows tab and reloads the header values from the oCleFEIM tables.
			If lStatus = 0 Then

				'Gestione Pannelli
				pnXML.Visible = False
				gbXmlDocRic.Visible = False
				tlbXmlDelFattElettrPass.Visible = False
				tlbXmlViewFattElettrPass.Visible = False
				tlbApriVisBF.Visible = False

				'Lettura e Dataload
				AzzeroValoriXml()
				bDocLoad_Xml = False

			Else

				'Gestione Pannelli
				GctlSetVisible(pnXML)
				GctlSetVisible(gbXmlDocRic)
				GctlSetVisible(tlbXmlViewFattElettrPass)
				If Not bCalledFromConsFE Then
					GctlSetVisible(tlbXmlDelFattElettrPass)
				Else
					tlbXmlDelFattElettrPass.Visible = False
				End If
				GctlSetVisible(tlbApriVisBF)

				tsXml.BringToFront()
				tsXml.SelectedTabPage = tpXmlTabelle
				tsXmlTabelle.SelectedTabPage = tpXmlOrdini
				tsXmlDDT_Singolo.SelectedTabPage = tpXmlOrdini_Righe

				'Lettura e Dataload
				AggiornoValoriXml()
				bDocLoad_Xml = True

			End If

			'Ricentra i pannelli
			CentraPannelli(False)

			' When neither side is loaded the bottom toolbar is simply disabled; otherwise it goes
			' through GctlSetVisEnab.
			If bDocLoad_Xml Or bDocLoad_Bus Then
				GctlSetVisEnab(tlbBottom, False)
			Else
				tlbBottom.Enabled = False
			End If

			bRet = True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return bRet

	End Function

	''' <summary>
	''' The work only runs when a business file is available, the same guard as SetStatoXML, so the
	''' two can be called as a pair.
	''' </summary>
	Public Overridable Function SetStatoMix(ByVal bSelAutomDdt As Boolean) As Boolean

		Dim bRet As Boolean

		Try

			If Not bBusFileOk Then
				bRet = True
				Exit Try
			End If

			AggiornoValoriMix()

			bRet = True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return bRet

	End Function

	Public Overridable Sub tlbInfo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick

		Try

			ViewInfo()

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	Public Overridable Sub ViewInfo()

		Dim sVerProgr As String = "0"
		Dim sVerDatab As String = "0"

		Try

			oApp.MsgBoxInfo("Versione Programma: " + Me.ProductVersion.ToString() + vbCrLf +
							"Versione Database: " + sVerProgr.ToString().Trim() + " / " + sVerDatab.ToString() + vbCrLf)

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	''' <summary>
	''' Follows the toggle state of tlbBottom. Document handling is created lazily the first time
	''' the detail panel is shown, and the focused-row handler is then called with Nothing arguments
	''' to refill it.
	''' </summary>
	Public Overridable Sub AggiornaVisibilitaPannelli()

		If tlbBottom.Down Then
			If pnVeboll Is Nothing Then
				InizializzaGestioneDocumenti()
			End If
			GctlSetVisible(pnXmlDDT_Singolo)
			GctlSetVisible(spXmlDDT_Splitter)
			Me.grvDDT_NTSFocusedRowChanged(Nothing, Nothing)
		Else
			pnXmlDDT_Singolo.Visible = False
			spXmlDDT_Splitter.Visible = False
		End If

	End Sub

	Public Overridable Sub tlbCentraPannelli_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	  Handles tlbCentraPannelli.ItemClick

		' A manual re-center also resets the grid row heights, which the call from SetStatoXML
		' (False) leaves alone.
		CentraPannelli(True)

	End Sub

	''' <summary>
	''' Splits pnMain between the business and XML panels from the two load flags: both loaded gives
	''' half each, one loaded gives it the full width and the other 0, none gives 0 to both. The
	''' halving is converted to an integer with banker's rounding, so a width of 1001 gives 500 and
	''' a width of 1003 gives 502.
	''' </summary>
	Public Overridable Sub CentraPannelli(bResetGrvRowHeight As Boolean)

		'Sezione Orizzontale
		pnBUS.Width = pnMain.Width / 2
		If bDocLoad_Bus Then
			If bDocLoad_Xml Then
				pnBUS.Width = pnMain.Width / 2
			Else
				pnXML.Width = 0
				pnBUS.Width = pnMain.Width
			End If
		Else
			If bDocLoad_Xml Then
				pnXML.Width = pnMain.Width
				pnBUS.Width = 0
			Else
				pnXML.Width = 0
				pnBUS.Width = 0
			End If
		End If

		'Sezione Verticaler
		pnXmlDDT_Singolo.Height = pnXML.Height / 2
		pnGridCorpoOrd.Height = pnBUS.Height / 2

		If bDocLoad_Xml Or bDocLoad_Bus Then
			GctlSetVisEnab(tlbBottom, False)
		Else
			tlbBottom.Enabled = False
		End If

		'Righe della griglie
		If bResetGrvRowHeight Then
			grvXmlOrdini_Elenco.RowHeight = 24
			grvXmlFattCastIva.RowHeight = 24
			grvXmlFattScaden.RowHeight = 24
			grvXmlDDT_Righe.RowHeight = 24
		End If

	End Sub

	Public Overridable Sub tlbRileggiChiaviRegistro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	  Handles tlbRileggiChiaviRegistro.ItemClick
	End Sub

	Public Overridable Sub tlbXmlZoomFattElettrPass_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	 Handles tlbXmlZoomFattElettrPass.ItemClick

		Dim strErrore As String = ""
		Dim New_XML_nomeFattura As String = ""
		Dim New_XML_idSdi As String = ""
		Dim New_XML_conto As Integer = 0

		' The current supplier in edForn is passed as the starting account for the picker.
		' Choosing the invoice that is already loaded changes nothing.
		If ZoomFattElettrPass(NTSCInt(edForn.Text), New_XML_nomeFattura, New_XML_idSdi, New_XML_conto, strErrore) Then

			'Pulizia dati Xml se presenti e cambia Selezione da caricare
			If New_XML_nomeFattura <> XML_nomeFattura Then

				'Controllo Selezione Nuova Fattura Elettronica / Vecchio Agggancio Manuale oridini gestionale
				If ChekSelectedFatt(New_XML_nomeFattura, New_XML_idSdi, NTSCInt(edForn.Text), New_XML_conto, strErrore) Then

					' The new name and SDI id are stored before loading, so they remain set even
					' if LoadFattElettrPass then fails. A failure with an empty message is silent.
					XML_nomeFattura = New_XML_nomeFattura
					XML_idSdi = New_XML_idSdi

					If Not LoadFattElettrPass(New_XML_nomeFattura, New_XML_idSdi, strErrore) Then
						If strErrore <> "" Then
							oApp.MsgBoxInfo(strErrore)
							Exit Sub
						End If
					End If

				Else

					If strErrore <> "" Then
						oApp.MsgBoxInfo(strErrore)
						Exit Sub
					End If

				End If

			End If

		Else

			If strErrore <> "" Then
				oApp.MsgBoxInfo(strErrore)
			End If

		End If

	End Sub

	Public Overridable Sub tlbXmlViewFattElettrPass_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	 Handles tlbXmlViewFattElettrPass.ItemClick

		ViewFatturaElettronica(False)

	End Sub

	Public Overridable Sub tlbXmlDelFattElettrPass_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	 Handles tlbXmlDelFattElettrPass.ItemClick

		' Clears and hides the XML side first, so that SetStatoMix re-evaluates the header fields
		' with bDocLoad_Xml already False.
		SetStatoXML(0)
		SetStatoMix(False)

	End Sub

	Public Overridable Sub tlbXmlExecJoin_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
	  Handles tlbXmlExecJoin.ItemClick

		Dim strMsg As String = ""

		Try

			strMsg = "La riassociazione dell'Xml con gli ordini Business comporterà" + vbCrLf +
					 "la perdita dell'attuale selezione dei documenti Business." + vbCrLf +
					 "Confermi la riassociazione ?"

			' The confirmation defaults to No because re-associating discards the current
			' selection of business documents.
			If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMsg)) = DialogResult.Yes Then

				SetStatoMix(True)

				'Esegue ulteriore associazione di fatture con Ordini dopo eliminazione precedente associazione
				oCleFEIM.AssociaOrdineAXml(XML_IdDg)

				'Aggiorna Colonne DeltaXml
				AggiornaTotaliBus(False)

			End If

		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			Cursor = Cursors.Default
		End Try

	End Sub

	Public Overridable Sub tlbApriVisBF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
   Handles tlbApriVisBF.ItemClick

		Try

			If XML_nomeFattura.Trim = "" Or XML_idSdi.Trim = "" Then
				Exit Try
			End If

			Cursor = Cursors.WaitCursor

		Catch ex As Exception
			GestErr(ex, Me)
		Finally
			Cursor = Cursors.Default
		End Try

	End Sub

	Public Overridable Function ZoomFattElettrPass(ByVal intOldConto As Integer,
												   ByRef New_XML_nomeFattura As String,
												   ByRef New_XML_idSdi As String,
												   ByRef New_XML_Conto As Integer,
												   ByRef strErrore As String) As Boolean

		Dim bRet As Boolean

		Dim strCodFisc As String = ""
		Dim dtDat As Date
		Dim nNumdoc As Integer = 0
		Dim strNumdocEx As String = ""
		Dim nFornitore As Integer = 0
		Dim strNomeFattura As String = ""
		Dim strIdSdi As String = ""

		Try

			' The calling form is set on ocleBusF before the picker opens. Of everything the
			' picker returns, only the invoice name, SDI id and supplier account are passed back.
			oCleFEIM.ocleBusF.FormChiamante = Me

			If Not oCleFEIM.ocleBusF.FattDiffInterattiva_ZoomFattElettrPass(intOldConto,
																strNomeFattura, strIdSdi, dtDat, strNumdocEx,
																strCodFisc, nNumdoc, nFornitore,
																strErrore) Then

				bRet = False
				Exit Try

			End If


			New_XML_nomeFattura = strNomeFattura
			New_XML_idSdi = strIdSdi
			New_XML_Conto = nFornitore

			bRet = True

		Catch ex As Exception
			' The exception text goes both to strErrore and to GestErr, so the zoom handler shows
			' it a second time.
			strErrore = ex.Message
			GestErr(ex, Me)
		End Try

		Return bRet

	End Function

	Public Overridable Function ChekSelectedFatt(ByVal XMLFattName As String, ByVal XMLFattIdSdi As String,
												 ByVal intContoForm As Integer, ByVal intContoXml As Integer,
												 ByRef strErrore As String) As Boolean

		Dim bRet As Boolean

		Dim strMsg As String = ""
		Dim intNumOrd As Integer = 0

		strErrore = ""

		Try

			' An empty name or id returns False with an empty strErrore, so the caller shows no
			' message.
			If XMLFattName = "" OrElse XMLFattIdSdi = "" Then
				bRet = False
				Exit Try
			End If

			'Controllo conto
			If bDocLoad_Bus Then
				If intContoForm <> intContoXml Then
					oApp.MsgBoxInfo(oApp.Tr(Me, 0, "E' possibile selezionare solo Fatture con conto associato = " + intContoForm.ToString + " - " + lbDesForn.Text))
					bRet = False
					Exit Try
				End If
			End If

			intNumOrd = 0

			If Not oCleFEIM.GetXmlIfo_Ordini_NumOrdiniFatt(XMLFattName, XMLFattIdSdi, intNumOrd, strErrore) Then
				bRet = False
				Exit Try
			End If

			' An invoice that references no supplier orders needs explicit confirmation, and the
			' default answer is No.
			If intNumOrd = 0 Then
				strMsg = "La fattura elettronica [" + XMLFattName + "] non ha riferimenti a ordini fornitori." + vbCrLf +
						 "Confermi la selezione ?"
				If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMsg)) = DialogResult.No Then
					bRet = False
					Exit Try
				End If
			End If

			bRet = True

		Catch ex As Exception
			' Unlike the other methods, an exception here only fills strErrore and is not passed
			' to GestErr.
			strErrore = ex.Message
			Exit Try
		End Try

		Return bRet

	End Function

	Public Overridable Function LoadFattElettrPass(ByVal XMLFattName As String, ByVal XMLFattIdSdi As String, ByRef strErrore As String) As Boolean

		Dim bRet As Boolean = False
		Dim strChiaveXml As String = ""

		strErrore = ""

		Try

			If XMLFattName = "" OrElse XMLFattIdSdi = "" Then
				bRet = False
				Exit Try
			End If


			'Azzera eventuali dati letti e XmlTab/Tab
			SetStatoXML(0)
			SetStatoMix(False)

			' LoadXmlInfo_Fatt fills XML_IdDg and the key text, and it loads the oCleFEIM tables
			' read by the grid loaders and by AggiornoValoriXml.
			XML_IdDg = 0

			If Not oCleFEIM.LoadXmlInfo_Fatt(XMLFattName, XMLFattIdSdi, XML_IdDg, strChiaveXml, strErrore) Then
				bRet = False
				Exit Try
			End If

			If Not CaricaXmlCastIvaFatt(oCleFEIM.dttXml_CastIvaFatt, strErrore) Then
				bRet = False
				Exit Try
			End If

			If Not CaricaXmlScaden(oCleFEIM.dttXml_Scaden, strErrore) Then
				bRet = False
				Exit Try
			End If

			' The order grid is built only when the invoice has order references; otherwise it
			' keeps the empty state from the reset.
			If oCleFEIM.dttXml_Ordini_T.Rows.Count > 0 Then
				If Not CaricaXmlOrdini_T(strErrore) Then
					bRet = False
					Exit Try
				End If
			End If

			' ViewFatturaElettronica later identifies the invoice by these oCleFEIM properties
			' rather than by the form fields.
			oCleFEIM.NomeFattElettrPassiva_qq = XMLFattName
			oCleFEIM.IdSdiFattElettrPassiva_qq = XMLFattIdSdi
			oCleFEIM.strNumdocex = strChiaveXml

			'Attiva sezione XmlTab/Tab
			SetStatoXML(1)
			SetStatoMix(False)

			bRet = True

		Catch ex As Exception
			strErrore = ex.Message
		End Try

		Return bRet

	End Function

	Public Overridable Function XmlReset_Fatt() As Boolean

		Dim bRet As Boolean

		Try

			cmbXmlAnteSel.SelectedIndex = 0
			' Resets the preview combo to its first entry and blanks the embedded browser.
			wbXmlAnte.Navigate("about:blank")

			edXmlDocRic_NomeXml.Text = ""
			edXmlDocRic_TipoDoc.Text = ""
			edXmlDocRic_DesForn.Text = ""
			lblDescSchema.Text = ""

			' Each table is cleared only when it already exists. Rows.Clear keeps the columns, so
			' the bound grids stay valid for the next load.
			If oCleFEIM.dttXml_Ordini_T IsNot Nothing Then
				oCleFEIM.dttXml_Ordini_T.Rows.Clear()
			End If
			If oCleFEIM.dttXml_CastIvaFatt IsNot Nothing Then
				oCleFEIM.dttXml_CastIvaFatt.Rows.Clear()
			End If
			If oCleFEIM.dttXml_Scaden IsNot Nothing Then
				oCleFEIM.dttXml_Scaden.Rows.Clear()
			End If

			If oCleFEIM.dttXml_DatiConsolle IsNot Nothing Then
				oCleFEIM.dttXml_DatiConsolle.Rows.Clear()
			End If
			If oCleFEIM.dttXml_Header IsNot Nothing Then
				oCleFEIM.dttXml_Header.Rows.Clear()
			End If
			If oCleFEIM.dttXml_DatiDoc IsNot Nothing Then
				oCleFEIM.dttXml_DatiDoc.Rows.Clear()
			End If
			If oCleFEIM.dttXml_TotIvaFatt IsNot Nothing Then
				oCleFEIM.dttXml_TotIvaFatt.Rows.Clear()
			End If

			edXmlFattBollo.Text = "0"
			edXmlBottom_TotImpo.Text = ""
			edXmlBottom_TotIva.Text = ""
			edXmlBottom_TotDoc.Text = ""

			' The numeric document total is zeroed together with its text field.
			dXmlTotFat_TotDoc = 0

			bRet = True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return bRet

	End Function

	Public Overridable Sub AzzeroValoriXml()

		Try

			XmlReset_Fatt()
			XmlReset_ORDINI()
		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	Public Overridable Sub AggiornoValoriXml()

		' Each block reads row 0 of its table. When a table has no rows, its fields keep the
		' values set by XmlReset_Fatt.
		Dim dDat As Date = NTSCDate("")

		'Aggiorna dati padre
		Try

			edXmlDocRic_NomeXml.Text = "[" + XML_nomeFattura + "]"

			If oCleFEIM.dttXml_DatiConsolle.Rows.Count > 0 Then
				edXmlDocRic_TipoDoc.Text = oCleFEIM.dttXml_DatiConsolle.Rows(0)("XmlFattTipoDoc").ToString()
				lblDescSchema.Text = oCleFEIM.dttXml_DatiConsolle.Rows(0)("schemadesc").ToString()
			End If

			If oCleFEIM.dttXml_DatiDoc.Rows.Count > 0 Then
				edXmlFattBollo.Text = oCleFEIM.dttXml_DatiDoc.Rows(0)("ImportoBollo").ToString()
				edXmlBottom_TotDoc.Text = oCleFEIM.dttXml_DatiDoc.Rows(0)("ImportoTotaleDocumento").ToString()
				' The document total is also kept as a number besides the displayed text.
				dXmlTotFat_TotDoc = NTSCDec(oCleFEIM.dttXml_DatiDoc.Rows(0)("ImportoTotaleDocumento"))
			End If
			If oCleFEIM.dttXml_TotIvaFatt.Rows.Count > 0 Then
				edXmlBottom_TotImpo.Text = oCleFEIM.dttXml_TotIvaFatt.Rows(0)("XmlFattTotIvaImponibile").ToString()
				edXmlBottom_TotIva.Text = oCleFEIM.dttXml_TotIvaFatt.Rows(0)("XmlFattTotIvaImposta").ToString()
			End If
		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	Public Overridable Sub AggiornoValoriMix()

		Dim nFornitore As Integer = 0
		Dim dDatDoc As Date = NTSCDate("")
		Dim strAlfpar As String = ""
		Dim lNumpar As Integer = 0
		Dim strNumdocex_local As String = ""

		Dim datReg As Date = NTSCDate("")
		Dim datCompIva As Date = NTSCDate("")
		Dim datCompetenza As Date = NTSCDate("")
		Dim nEsComp As Integer = 0
		Dim nEsCompAllBus As Integer = 0

		Try

			' The supplier field is enabled first and then locked again below as soon as either
			' document is loaded. The business header fields are editable only when a business
			' document is present.
			GctlSetEnable(edForn)

			If bDocLoad_Bus Then
				GctlSetEnable(edTm_alfpar)
				GctlSetEnable(edTm_numpar)
				GctlSetEnable(edTm_datpar)
				GctlSetEnable(edTm_numdocex)
			Else
				edTm_alfpar.Enabled = False
				edTm_datpar.Enabled = False
				edTm_numpar.Enabled = False
				edTm_numdocex.Enabled = False
			End If

			If Not bDocLoad_Xml And Not bDocLoad_Bus Then Exit Try


			'Spark x lettura documenti
			If bDocLoad_Xml And bDocLoad_Bus Then
				GctlSetVisible(tlbXmlExecJoin)
				GctlSetVisible(lbBusBottom_TotDoc_DeltaXml)
				GctlSetVisible(edBusBottom_TotDoc_DeltaXml)
			Else
				tlbXmlExecJoin.Visible = False
				lbBusBottom_TotDoc_DeltaXml.Visible = False
				edBusBottom_TotDoc_DeltaXml.Visible = False
			End If

			'Carica Dati BUS
			If bDocLoad_Bus Then
				AggiornaTotaliBus(False)
				edForn.Enabled = False
			End If

			If Not bDocLoad_Xml Then Exit Try

			'Blocca edit se XML carciato (salvo tasto rilegggi)
			edForn.Enabled = False
			edTm_datpar.Enabled = False
			edTm_numdocex.Enabled = False

			'Inizializza testata SE dataconsolle ci sono dati letti da Xml DI FATTURE ELETTRONICHE PASSIVE
			If oCleFEIM.dttXml_DatiConsolle IsNot Nothing AndAlso oCleFEIM.dttXml_DatiConsolle.Rows.Count > 0 Then

				'Fornitore
				nFornitore = NTSCInt(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_contoBus"))
				edForn.Text = NTSCStr(nFornitore)

				'DtDocumento / DtRegistrazione
				If IsDate(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_dataDoc")) Then
					dDatDoc = NTSCDate(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_dataDoc"))
					datReg = NTSCDate(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_datReg"))

					edTm_datpar.Text = NTSCStr(dDatDoc.ToShortDateString)

					' Without a business document, the document and registration dates are also
					' proposed. The document date is skipped when the company parameter
					' DataDocumentoBNQQFDIN returns "S"; S1 defaults to "N", so the date is
					' written unless the parameter sets it.
					If Not bDocLoad_Bus Then


						Dim S1 As String = "N"
						Dim S2 As String = ""
						Dim S3 As String = ""
						oCleFEIM.ocleBusF.GetParamFE(DittaCorrente, 0, "DataDocumentoBNQQFDIN", S1, S2, S3)

						If NTSCStr(S1) <> "S" Then
							edDatDoc.Text = NTSCStr(dDatDoc.ToShortDateString)
						End If

						' A registration date whose culture-formatted short date text equals
						' "01/01/1900" is treated as empty and not copied.
						If datReg.ToShortDateString <> "01/01/1900" Then
							edDatreg.Text = NTSCStr(datReg.ToShortDateString)
						End If

					End If
				Else
					If bDocLoad_Bus Then
						GctlSetEnable(edTm_datpar)
					Else
						edTm_datpar.Enabled = False
					End If
				End If

				'Alfpar
				strAlfpar = NTSCStr(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_SerieBus")).Trim
				' A series given by the consolle is written and locked. With no series, the field
				' is editable only when a business document is loaded, and the same rule applies
				' to the number below.
				If strAlfpar.Trim <> "" Then
					edTm_alfpar.Enabled = False
					edTm_alfpar.Text = strAlfpar
				Else
					If bDocLoad_Bus Then
						GctlSetEnable(edTm_alfpar)
					Else
						edTm_alfpar.Enabled = False
					End If
				End If

				'Numpar
				lNumpar = NTSCInt(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_NumDocBus"))
				If lNumpar <> 0 Then
					edTm_numpar.Enabled = False
					edTm_numpar.Text = NTSCStr(lNumpar)
				Else
					If bDocLoad_Bus Then
						GctlSetEnable(edTm_numpar)
					Else
						edTm_numpar.Enabled = False
					End If
				End If

				'NumpdocEx
				strNumdocex_local = NTSCStr(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_numdoc")).Trim
				edTm_numdocex.Text = strNumdocex_local

				'DtCompIva
				If IsDate(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_dtcomiva")) Then
					datCompIva = NTSCDate(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_dtcomiva"))
					If datCompIva.ToShortDateString <> "01/01/1900" Then
						' The previous IVA competence date is kept so the user is warned, when
						' accounting is checked, that the consolle value replaced a different one.
						Dim dDatCompEx As Date = NTSCDate(edDatCompIva.Text)
						edDatCompIva.Text = NTSCStr(datCompIva.ToShortDateString)
						If ckContabilizza.Checked Then
							If dDatCompEx <> datCompIva Then
								oApp.MsgBoxInfo(oApp.Tr(Me, 0, "La data competenza IVA è stata reimpostata con il valore presente in consolle !"))
							End If
						End If
					End If
				End If

				'EsComp
				If NTSCInt(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_escomp")) > 0 Then
					nEsComp = NTSCInt(oCleFEIM.dttXml_DatiConsolle.Rows(0)("ie_escomp"))
					nEsCompAllBus = edEscomp.TextInt
					Dim strDescr As String = ""
					Dim dttEsComp As DataTable = Nothing
					If oMenu.ValCodiceDb(NTSCStr(nEsComp), DittaCorrente, "TABESCO", "N", strDescr, dttEsComp, "", "", "") Then
						edEscomp.TextInt = nEsComp
						If ckContabilizza.Checked Then
							If nEsCompAllBus <> nEsComp Then
								oApp.MsgBoxInfo(oApp.Tr(Me, 0, "L'esercizio di competenza è stato reimpostato con il valore presente in consolle !"))
							End If
						End If
					End If
				End If

			End If

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	Public Overridable Sub ViewFatturaElettronica(newLayojut As Boolean)

		' Account, type, series and number stay zero or empty, so the viewer finds the invoice
		' only by the name and SDI id stored by LoadFattElettrPass. True selects the XSLT2 viewer,
		' and the toolbar button passes False.
		Dim nConto As Short = 0
		Dim strTipoDoc As String = ""
		Dim strSerie As String = ""
		Dim lNumdoc As Integer = 0

		Try

			If newLayojut Then

				If Not oCleFEIM.ocleBusF.DocMag_VisualizzaFattElettrPassXslt2(DittaCorrente, nConto, strTipoDoc, strSerie, lNumdoc,
																oCleFEIM.NomeFattElettrPassiva_qq, oCleFEIM.IdSdiFattElettrPassiva_qq) Then
					oApp.MsgBoxInfo(oApp.Tr(Me, 0, "Non è stato possibile aprire il documento richiesto"))
					Exit Try
				End If

			Else

				If Not oCleFEIM.ocleBusF.DocMag_VisualizzaFattElettrPass(DittaCorrente, nConto, strTipoDoc, strSerie, lNumdoc,
																oCleFEIM.NomeFattElettrPassiva_qq, oCleFEIM.IdSdiFattElettrPassiva_qq) Then
					oApp.MsgBoxInfo(oApp.Tr(Me, 0, "Non è stato possibile aprire il documento richiesto"))
					Exit Try
				End If

			End If

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub


End Class
