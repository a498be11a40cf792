' Builds the key sets (ClsBusSalvataggio) that link an email or a technical drawing to archived
' documents, and drives the archiving and SDK viewing calls that use them. For a sent email,
' ConsoleEmail_Invio reads the email data and attachments and gets the keys from
' ConsoleEmail_Invio_CreaArrayValoriChiavi. It then checks the archiving phase, builds the Outlook
' interface object and opens the archiving mask with it. The key sets come from
' ConsoleEmail_EseguiGetInformazioniSalvataggio, which merges the email's own keys, the
' opportunity keys and the keys of the business object picked by em_tipork into one set. The
' drawing methods build keys from drawing fields and either archive a file in batch under
' "CE_DISEGNI" or show the archived documents. Every method sets its result to False first, so an
' early Exit Function or an exception passed to GestException yields False.
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports ZalvoLia
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Lanveren.BusinessObject.GestoreFramework
Imports SytaVan.CLEHHCRAR
Imports System.IO
Imports Lanveren.Sdk.IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Funzioni legate alla console email"
	''' <summary>
	''' Fills three separate key sets: the email's own keys (secondary), the linked business
	''' object's keys (master) and the opportunity keys. It also picks the main object code returned
	''' in oggettoPrincipaleBus. When em_tipork is "@", it returns True at once, with
	''' oggettoPrincipaleBus empty and informazioniSalvataggioFinale left as the caller passed it.
	''' bPerVisualizzazione is only passed on to the order, warehouse-document, deferred-invoice and
	''' offer key builders.
	''' </summary>
	Public Overridable Function ConsoleEmail_EseguiGetInformazioniSalvataggio(ByVal r As DataRow, ByVal bPerVisualizzazione As Boolean, ByRef oggettoPrincipaleBus As String, ByRef informazioniSalvataggioFinale As ClsBusSalvataggio) As Boolean
		Try
			Dim informazioniSalvataggioMaster As ClsBusSalvataggio
			Dim informazioniSalvataggioSecondarie As ClsBusSalvataggio
			Dim informazioniSalvataggioPerOppo As New ClsBusSalvataggio

			oggettoPrincipaleBus = ""
			informazioniSalvataggioMaster = New ClsBusSalvataggio
			informazioniSalvataggioSecondarie = New ClsBusSalvataggio
			ConsoleEmail_EseguiGetInformazioniSalvataggio = False

			' The email keys are built first, from company and message id, and any failure ends
			' the whole call. The ByRef call replaces the instance created just above.
			If Not ConsoleEmail_CreaArrayValoriChiavi(informazioniSalvataggioSecondarie, NTSCStr(r("codditt")), NTSCStr(r("em_idmsgest"))) Then Exit Function

			' A blank em_tipork skips the linked-object lookup, so the result can only contain
			' email and opportunity keys, with main object "CRM_OPPORT" or "EMAILS".
			If NTSCStr(r("em_tipork")).Trim <> "" Then
				Select Case NTSCStr(r("em_tipork")).ToUpper
					Case "@"
						Return True
					' Contracts ("§") and calls ("*") add master keys when their record is found
					' but leave the main object empty, so it is set later to "CRM_OPPORT" or
					' "EMAILS".
					Case "§"
						oggettoPrincipaleBus = ""
						Dim dtContratto As DataTable = ocldHhBusF.CS_Contratto(NTSCStr(r("codditt")), NTSCInt(r("em_numcontr")))
						Dim dtRigheContratto As DataTable = ocldHhBusF.CS_Righe_Contratto(NTSCStr(r("codditt")), NTSCInt(r("em_numcontr")))
						If dtContratto IsNot Nothing AndAlso dtContratto.Rows.Count > 0 Then
							If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggioMaster, dtContratto.Rows(0), dtRigheContratto) Then Exit Function
						End If
					Case "*"
						oggettoPrincipaleBus = ""
						Dim dtChiamata As DataTable = ocldHhBusF.CS_Chiamata(NTSCStr(r("codditt")), NTSCInt(r("em_codchia")))
						If dtChiamata IsNot Nothing AndAlso dtChiamata.Rows.Count > 0 Then
							If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggioMaster, dtChiamata.Rows(0)) Then Exit Function
						End If
					Case Else
						Dim bIsOrdine As Boolean = False
						Dim bIsDocMag As Boolean = False
						Dim bIsOfferta As Boolean = False
						Dim listaOggetti As ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing

						' The SDK maps the type code to internal object codes. The loop stops at
						' the first entry that is ORDINI, DOC_MAG or CRM_OFFERTE. If none matches,
						' no master keys are built and the main object stays empty.
						If Not objSdk.TrovaCodInternaOggettoByTipologiaOggetto(NTSCStr(r("em_tipork")).ToUpper, listaOggetti) Then
							Return False
						End If
						For iPos As Integer = 0 To listaOggetti.Count - 1
							If listaOggetti(iPos).CodOggetto.ToUpper = "ORDINI" Then
								bIsOrdine = True
								Exit For
							ElseIf listaOggetti(iPos).CodOggetto.ToUpper = "DOC_MAG" Then
								bIsDocMag = True
								Exit For
							ElseIf listaOggetti(iPos).CodOggetto.ToUpper = "CRM_OFFERTE" Then
								bIsOfferta = True
								Exit For
							End If
						Next
						Dim dtCorpoOrd As DataTable = Nothing
						Dim dtTestaOrd As DataTable = Nothing

						If bIsOrdine Then
							oggettoPrincipaleBus = "ORDINI"

							dtTestaOrd = Me.ocldHhBusF.Ordini_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))
							dtCorpoOrd = Me.ocldHhBusF.Ordini_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

							' Renames the table-specific prefixes to the shared et_ (header) and
							' ec_ (lines) prefixes, turning for example td_numord into et_numord.
							' The number column is then renamed to the generic
							' et_numdoc/ec_numdoc.
							If Not CambiaPrefissoCampiDatatable(dtTestaOrd, "TESTORD", "TESTA", "td_", "et_") Then Return False
							If Not CambiaPrefissoCampiDatatable(dtCorpoOrd, "MOVORD", "CORPO", "mo_", "ec_") Then Return False

							dtTestaOrd.Columns("et_numord").ColumnName = "et_numdoc"
							dtCorpoOrd.Columns("ec_numord").ColumnName = "ec_numdoc"

							If Not Ordini_CreaArrayValoriChiavi(bPerVisualizzazione, dtTestaOrd, dtCorpoOrd, informazioniSalvataggioMaster) Then Exit Function
						ElseIf bIsDocMag Then
							oggettoPrincipaleBus = "DOC_MAG"

							Dim bIsFattDifferita As Boolean = False
							' These type codes are treated as deferred invoices. For them only the
							' header is read, and its keys come from
							' FattDifferita_CreaArrayValoriChiavi instead of the header-plus-lines
							' builder.
							Select Case NTSCStr(r("em_tipork"))
								Case "(", "£", "D", "K", "P"
									bIsFattDifferita = True
							End Select
							If Not bIsFattDifferita Then
								Dim dtCorpoDocMag As DataTable = Nothing
								Dim dtTestaDocMag As DataTable = Nothing

								dtTestaDocMag = Me.ocldHhBusF.DocMag_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))
								dtCorpoDocMag = Me.ocldHhBusF.DocMag_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

								If Not CambiaPrefissoCampiDatatable(dtTestaDocMag, "TESTMAG", "TESTA", "tm_", "et_") Then Return False
								If Not CambiaPrefissoCampiDatatable(dtCorpoDocMag, "MOVMAG", "CORPO", "mm_", "ec_") Then Return False

								If Not DocMag_CreaArrayValoriChiavi(bPerVisualizzazione, dtTestaDocMag, dtCorpoDocMag, informazioniSalvataggioMaster) Then Exit Function
							Else
								Dim dtTestaDocMag As DataTable = Nothing

								dtTestaDocMag = Me.ocldHhBusF.DocMag_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

								' Reads the first header row directly, so an empty result raises
								' an exception, which the Catch turns into a False result.
								If Not FattDifferita_CreaArrayValoriChiavi(bPerVisualizzazione, informazioniSalvataggioMaster, dtTestaDocMag.Rows(0)) Then Exit Function
							End If
						ElseIf bIsOfferta Then
							oggettoPrincipaleBus = "CRM_OFFERTE"

							' Offers are also selected by version (em_vers). They use the same
							' td_/mo_ source prefixes as orders but are read from TESTOFF/MOVOFF.
							dtTestaOrd = Me.ocldHhBusF.CRM_Offerte_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")), NTSCInt(r("em_vers")))
							dtCorpoOrd = Me.ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")), NTSCInt(r("em_vers")))

							If Not CambiaPrefissoCampiDatatable(dtTestaOrd, "TESTOFF", "TESTA", "td_", "et_") Then Return False
							If Not CambiaPrefissoCampiDatatable(dtCorpoOrd, "MOVOFF", "CORPO", "mo_", "ec_") Then Return False

							dtTestaOrd.Columns("et_numord").ColumnName = "et_numdoc"
							dtCorpoOrd.Columns("ec_numord").ColumnName = "ec_numdoc"

							If Not CRM_Offerte_CreaArrayValoriChiavi(bPerVisualizzazione, dtTestaOrd, dtCorpoOrd, informazioniSalvataggioMaster) Then Exit Function

						End If
				End Select
			End If

			' A linked opportunity adds its keys whatever em_tipork was. "CRM_OPPORT" becomes the
			' main object only when no business object has set one.
			If NTSCInt(r("em_codoppo")) <> 0 Then
				Dim dtOppo As DataTable = Me.ocldHhBusF.CRM_Opportunita(NTSCStr(r("codditt")), NTSCInt(r("em_codoppo")))

				If dtOppo IsNot Nothing AndAlso dtOppo.Rows.Count > 0 Then
					If oggettoPrincipaleBus.Trim = "" Then oggettoPrincipaleBus = "CRM_OPPORT"

					If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggioPerOppo, True, NTSCStr(dtOppo.Rows(0)("codditt")), NTSCInt(dtOppo.Rows(0)("op_codoppo")), NTSCInt(dtOppo.Rows(0)("op_codlead")), NTSCStr(dtOppo.Rows(0)("op_codart")), Nothing) Then
						Return False
					End If
				End If
			End If

			If oggettoPrincipaleBus.Trim = "" Then oggettoPrincipaleBus = "EMAILS"

			' Merge chain: the email keys are merged into the opportunity set when it has a list,
			' and the current result is then merged into the master set when it has a list. The
			' final set is the most specific one that was filled. Example: an order email with an
			' opportunity gives secondary → opportunity → master, returned with main object
			' "ORDINI". With no master and no opportunity, the email set itself is returned.
			Dim informazioniSalvataggioTemp As ClsBusSalvataggio = informazioniSalvataggioSecondarie
			If informazioniSalvataggioPerOppo.ListaInfoSalvataggio IsNot Nothing Then
				ClsBusSalvataggio.MergeBusSalvataggio(informazioniSalvataggioPerOppo, informazioniSalvataggioSecondarie, True)

				informazioniSalvataggioTemp = informazioniSalvataggioPerOppo
			End If
			If informazioniSalvataggioMaster.ListaInfoSalvataggio IsNot Nothing Then
				ClsBusSalvataggio.MergeBusSalvataggio(informazioniSalvataggioMaster, informazioniSalvataggioTemp, True)

				informazioniSalvataggioTemp = informazioniSalvataggioMaster
			End If
			informazioniSalvataggioFinale = informazioniSalvataggioTemp

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Needs Test_BusinessFile to pass. Always returns a new instance, whose key list is filled by
	''' CLEHHCRAR from the current database name, the company and the message id.
	''' </summary>
	Public Overridable Function ConsoleEmail_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, ByVal messageId As String) As Boolean
		Try
			ConsoleEmail_CreaArrayValoriChiavi = False

			If Not Test_BusinessFile() Then Exit Function

			informazioniSalvataggio = New ClsBusSalvataggio

			With informazioniSalvataggio
				If Not CLEHHCRAR.ConsoleEmail_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, messageId, .ListaInfoSalvataggio) Then Exit Function
			End With

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Needs the entity's shared dataset to hold an EMAILS or EMAILSI table. Otherwise it asks the
	''' user to select an email and returns False.
	''' </summary>
	Public Overridable Function ConsoleEmail_TestEventiBusinessFilePossibili() As Boolean
		Dim _entity As CLEXXCMAI = Nothing
		Try
			ConsoleEmail_TestEventiBusinessFilePossibili = False

			If Not Test_BusinessFile() Then Exit Function

			_entity = CType(Entity, CLEXXCMAI)
			If _entity.dsShared Is Nothing OrElse (_entity.dsShared.Tables("EMAILS") Is Nothing And _entity.dsShared.Tables("EMAILSI") Is Nothing) Then
				GestMessaggi("", False, "Occorre posizionarsi sopra una email")
				Exit Function
			End If

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Archiving path for a sent email, each step gated on the previous one: read the email data,
	''' collect the files, build the keys, check the archiving phase, build the Outlook object, then
	''' open the mask.
	''' </summary>
	Public Overridable Function ConsoleEmail_Invio(ByVal strHtml As String, ByVal arAllegati As ArrayList) As Boolean
		Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
		Dim _entity As CLEXXWMAI = Nothing
		Dim arAllegatiFinale As List(Of String) = Nothing
		Dim pathMsg As String = ""
		Dim strDmsNoteRTF As String = ""
		Dim strDmsSuggestOggFILE As String = ""
		Dim arAllegatiDms As List(Of String) = Nothing
		Dim dtOraTrasm As New DateTime(1900, 1, 1)
		Dim strMsgId As String = ""
		Dim bEscludiAutoArchiviazione As Boolean = False
		Dim strSicFiltMitt As String = ""
		Dim strSicFiltSogg As String = ""
		Dim codExtSicar As String = ""
		Dim objOutlook As UtilityOutlook.OutlookIntegrazione = Nothing
		Dim codditt As String = ""
		Dim iStato_Richiesta_Archiviazione_Automatica As Integer = 0

		Try
			ConsoleEmail_Invio = False

			' When archiving of sent mail is disabled, it reports success without doing anything,
			' so callers do not treat it as an error.
			If bDisabilitaArchMailInviate Then Return True

			_entity = CType(Entity, CLEXXWMAI)

			' Because Or does not short-circuit, all three conditions are evaluated. Any one of
			' them being false stops the method with False.
			If Me("ConsoleEmail_Invio") = False Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Or Not IsModuloArchiviazioneEmailAbilitato Then Exit Function

			If Not ConsoleEmail_GetDati(
					_entity.dsShared.Tables("EMAILS"),
					_entity.dsShared.Tables("EMAILDES"),
					strDmsSuggestOggFILE,
					arAllegatiDms,
					dtOraTrasm,
					strMsgId,
					iStato_Richiesta_Archiviazione_Automatica,
					bEscludiAutoArchiviazione,
					strSicFiltMitt,
					strSicFiltSogg
				) Then
				Return False
			End If
			' The company is taken from the first EMAILS row, matching the one-email-per-table
			' rule stated on ConsoleEmail_Invio_CreaArrayValoriChiavi.
			codditt = NTSCStr(_entity.dsShared.Tables("EMAILS").Rows(0)("codditt"))

			' Copies the ArrayList into a typed list. A non-string item makes CType throw, which
			' ends in the Catch with False.
			Dim arAllegatiOrigine As New List(Of String)
			For iPos As Integer = 0 To arAllegati.Count - 1
				arAllegatiOrigine.Add(CType(arAllegati(iPos), String))
			Next

			' Outputs pathMsg, the RTF notes and the final attachment list, which the XML step
			' below uses.
			If Not ConsoleEmail_EseguiGetFiles(
					strDmsSuggestOggFILE,
					arAllegatiDms,
					strSicFiltMitt,
					dtOraTrasm,
					arAllegatiOrigine,
					strHtml,
					strDmsNoteRTF,
					arAllegatiFinale,
					pathMsg
				) Then
				Return False
			End If

			' codExtSicar receives the main object code here (for example "ORDINI" or "EMAILS")
			' and is then handed to the XML builder.
			If Not ConsoleEmail_Invio_CreaArrayValoriChiavi(_entity.dsShared.Tables("EMAILS"), codExtSicar, informazioniSalvataggio) Then
				Return False
			End If

			Dim _faseArchiviazione As Integer = 0
			' Only the success of this check is used here. The phase value it returns is not
			' passed on.
			If Not ArchiviazioneAutomaticaPossibile("EMAILS", "", "*", "*", _faseArchiviazione) Then
				Return False
			End If

			If Not Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook(
					codditt,
					strDmsNoteRTF,
					pathMsg,
					strDmsSuggestOggFILE,
					arAllegatiDms,
					dtOraTrasm,
					strMsgId,
					bEscludiAutoArchiviazione,
					strSicFiltMitt,
					strSicFiltSogg,
					informazioniSalvataggio,
					codExtSicar,
					objOutlook
				) Then
				Return False
			End If

			' Uses the Outlook object built by the previous step, so the two calls must keep this
			' order.
			If Not Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(
					objOutlook,
					iStato_Richiesta_Archiviazione_Automatica
				) Then
				Return False
			End If
			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	'ATTENZIONE le righe del datatable devono contenere nr 1 solo email, quindi occorre filtrare prima di invocare tale funzione
	Public Overridable Function ConsoleEmail_Invio_CreaArrayValoriChiavi(ByVal dtMail As DataTable, ByRef oggettoPrincipaleBus As String, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
		Try
			ConsoleEmail_Invio_CreaArrayValoriChiavi = False

			If dtMail Is Nothing OrElse dtMail.Rows.Count = 0 Then
				GestMessaggi("", False, "Il datatable delle informazioni dell'email inviata risulta essere vuoto")
				Exit Function
			End If

			' Keeps only rows with a non-empty message id and uses the first of them. Without a
			' message id the email keys cannot be built.
			Dim arRighe() As DataRow = dtMail.Select("em_idmsgest<>''")

			If arRighe Is Nothing OrElse arRighe.Length = 0 Then
				GestMessaggi("", False, "Il datatable delle informazioni dell'email inviata non contiene il message-id")
				Exit Function
			End If

			If Not ConsoleEmail_EseguiGetInformazioniSalvataggio(arRighe(0), False, oggettoPrincipaleBus, informazioniSalvataggio) Then Exit Function

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Archives an existing file for the drawing in drCorrente. On success, idDocumentoArchiviato
	''' holds the id returned by ArchiviazioneBatch.
	''' </summary>
	Public Overridable Function CE_Disegno_Archiviazione(ByVal drCorrente As DataRow, ByVal pathFileDaArchiviare As String, ByRef idDocumentoArchiviato As Integer) As Boolean
		Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
		Dim strMessaggioDiErrore As String = ""

		Try
			CE_Disegno_Archiviazione = False

			' Requires both the Me("CE_Disegno_Archiviazione") check and the archive-button flag.
			' Or evaluates both conditions.
			If Me("CE_Disegno_Archiviazione") = False Or Not bVisualizzaTastoArchiviazione Then Exit Function

			If Not CE_Disegno_TestEventiBusinessFilePossibili(drCorrente) Then Exit Function

			If Not File.Exists(pathFileDaArchiviare) Then
				GestMessaggi("", False, "File " & pathFileDaArchiviare & " non esistente/raggiungibile")
				Exit Function
			End If

			' The keys come from the drawing row fields. The same cect_cod_categoria_bf value is
			' also passed below as the archive category.
			If Not CE_Disegno_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("cect_cod_disegno")), NTSCStr(drCorrente("cect_part_number")), NTSCInt(drCorrente("cect_cod_cliente")), NTSCInt(drCorrente("cect_cod_tipologia")), NTSCInt(drCorrente("cect_cod_nr_disegno")), NTSCStr(drCorrente("cect_cod_revisione")), NTSCInt(drCorrente("cect_cod_categoria_bf"))) Then Exit Function

			If Not ArchiviazioneBatch(
						objSdk,
						"CE_DISEGNI",
						"",
						"*",
						"*",
						pathFileDaArchiviare,
						NTSCInt(drCorrente("cect_cod_categoria_bf")),
						True,
						informazioniSalvataggio,
						idDocumentoArchiviato,
						strMessaggioDiErrore
							) Then
				' A batch failure shows the returned error text, followed by the notice that
				' nothing was archived.
				GestMessaggi("", True, strMessaggioDiErrore & vbCrLf & "Archiviazione NON effettuata" & vbCrLf)
				Exit Function
			End If

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Row-plus-values overload: validates drCorrente and then uses the explicit values, not the
	''' row fields.
	''' </summary>
	Public Overridable Function CE_Disegno_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow, ByVal codditt As String, ByVal codDisegno As String, ByVal partNumber As String, ByVal codCliente As Integer, ByVal codTipologia As Integer,
		ByVal codNumero As Integer, ByVal codRevisione As String, ByVal codCategoria As Integer) As Boolean
		Return CE_Disegno_VisualizzazioneDaToolbar(drCorrente, True, codditt, codDisegno, partNumber, codCliente, codTipologia, codNumero, codRevisione, codCategoria)
	End Function

	''' <summary>
	''' Takes every key value from the row's cect_ fields and goes through the overload that also
	''' validates the row.
	''' </summary>
	Public Overridable Function CE_Disegno_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow) As Boolean
		Try
			If Not CE_Disegno_VisualizzazioneDaToolbar(drCorrente, NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("cect_cod_disegno")), NTSCStr(drCorrente("cect_part_number")), NTSCInt(drCorrente("cect_cod_cliente")), NTSCInt(drCorrente("cect_cod_tipologia")), NTSCInt(drCorrente("cect_cod_nr_disegno")), NTSCStr(drCorrente("cect_cod_revisione")), NTSCInt(drCorrente("cect_cod_categoria_bf"))) Then Exit Function

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Without a row, the row check is skipped (bTestaDrCorrente False), so only the passed values
	''' matter.
	''' </summary>
	Public Overridable Function CE_Disegno_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal codDisegno As String, ByVal partNumber As String, ByVal codCliente As Integer, ByVal codTipologia As Integer,
			ByVal codNumero As Integer, ByVal codRevisione As String, ByVal codCategoria As Integer) As Boolean
		Return CE_Disegno_VisualizzazioneDaToolbar(Nothing, False, codditt, codDisegno, partNumber, codCliente, codTipologia, codNumero, codRevisione, codCategoria)
	End Function

	''' <summary>
	''' Common path for all the toolbar overloads. It builds the same drawing keys used for
	''' archiving and asks the SDK to show the "CE_DISEGNI" documents that match them.
	''' </summary>
	Public Overridable Function CE_Disegno_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow, ByVal bTestaDrCorrente As Boolean, ByVal codditt As String, ByVal codDisegno As String, ByVal partNumber As String, ByVal codCliente As Integer, ByVal codTipologia As Integer,
		ByVal codNumero As Integer, ByVal codRevisione As String, ByVal codCategoria As Integer) As Boolean
		Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

		Try
			CE_Disegno_VisualizzazioneDaToolbar = False

			If Me("CE_Disegno_VisualizzazioneDaToolbar") = False Then Exit Function

			If bTestaDrCorrente Then
				If Not CE_Disegno_TestEventiBusinessFilePossibili(drCorrente) Then Exit Function
			End If

			If Not CE_Disegno_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codDisegno, partNumber, codCliente, codTipologia, codNumero, codRevisione, codCategoria) Then Exit Function

			If Not VisualizzazioneDaSdk("CE_DISEGNI", "", "*", "*", informazioniSalvataggio) Then Exit Function

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
#End Region

End Class
