' Connects several kinds of records to document archiving: prima nota registrations whose date or
' number change, Agenti records, RDA documents, and console-only provider operations for incoming
' and outgoing electronic invoices. Almost every public method is gated by Me.Item, keyed by its
' own name, and most also check a module-enabled flag before doing anything. Each archiving action
' first builds a Utility.ClsBusSalvataggio key set, through Agenti_CreaArrayValoriChiavi,
' RDA_CreaArrayValoriChiavi or the prima nota key builders. It then hands that key set to a shared
' base routine such as InserimentoDaSdk, VisualizzazioneDaSdk, CancellaDati, AggiornaDati or the
' automatic filing helpers. Exceptions go to GestException, and Boolean functions that catch one
' fall through to End Function and so return False.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STR
Imports System.IO
Imports Lanveren.BusinessFile.GestoreBF
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities
Imports SytaVan.CLA__DBAS

Partial Public Class CLEHHBUSF
	Inherits CLE__BASN

	Public Overridable Function CambiamentoDataRegistrazionePrimaNota(ByVal codditt As String, ByVal oldDataRegPN As Date, ByVal newDataRegPN As Date, ByVal oldNumRegPN As Integer, ByVal newNumRegPN As Integer) As Boolean
		Try
			' Or is not short-circuiting, so both the Me.Item gate and the module flag are
			' evaluated; the method fails if either is False.
			If Not Me.Item("CambiamentoDataRegistrazionePrimaNota") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
				Return False
			End If
			Dim objOutBusF As New Utility.ClsBusSalvataggio()
			' The first key set pairs the old date and number with the new ones, so
			' CambiaChiaviAssociazione can re-point existing associations from the old
			' registration key to the new one.
			If Not Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(objOutBusF.ListaInfoSalvataggio, codditt, newDataRegPN, newNumRegPN, oldNumRegPN, oldDataRegPN) Then
				Return False
			End If
			If Not CambiaChiaviAssociazione("PRIMA_NOTA", objOutBusF) Then
				Return False
			End If
			' The rest runs only when the registration can be read under its new key; if nothing
			' is found, the key change alone counts as success.
			Dim dsPN As DataTable = ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, newDataRegPN, newNumRegPN)
			If dsPN IsNot Nothing AndAlso dsPN.Rows.Count > 0 Then
				' The defaults "0" and " " stay in effect only if PrimaNota_CercaInfoRegistro
				' leaves the ByRef arguments unchanged.
				Dim TipoCausale As String = "0"
				Dim DescrCausale As String = " "
				If Not PrimaNota_CercaInfoRegistro(codditt, newDataRegPN, newNumRegPN, TipoCausale, DescrCausale) Then
					Return False
				End If
				' A fresh key set is created because the previous list holds old-to-new pairs,
				' while the category update below needs only the new date and number.
				objOutBusF = New Utility.ClsBusSalvataggio()
				If Not Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(objOutBusF.ListaInfoSalvataggio, codditt, newDataRegPN, newNumRegPN) Then
					Return False
				End If
				Dim KeyCheckAttribRegPN As String = ""
				' Passes both the old and new date and number so the link to the incoming
				' electronic invoice follows the registration to its new key.
				ocldHhBusF.PrimaNota_AggiornaLegameConFatturaElettrPassiva(codditt, oldDataRegPN, oldNumRegPN, newDataRegPN, newNumRegPN, KeyCheckAttribRegPN)
				' The causale code comes from the first row of the registration read at the new
				' key, and is combined with the register description and type found above.
				AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", objOutBusF, NTSCStr(dsPN.Rows(0)("pn_causale")), DescrCausale, TipoCausale)
			End If
			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
	
	Public Overridable Sub Agenti_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
		Try
			' Exits silently when the method is gated off, the archive button is not shown, or the
			' current row fails the precondition checks.
			If Not Me.Item("Agenti_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
			If Not Agenti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
			Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
			If Not Agenti_CreaArrayValoriChiavi(objOutBusF, False, "", 0, drCorrente) Then Exit Sub
			' The key set built from the current row is passed as the last argument; "*" is passed
			' for both of the two preceding parameters.
			InserimentoDaSdk("AGENTI", "", "*", "*", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Sub Agenti_Salvataggio(ByVal drCorrente As DataRow, ByVal bDelete As Boolean)
		Try
			If Not Me.Item("Agenti_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
			' Deletion is not handled on save; Agenti_Cancellazione removes archive data using
			' explicit keys.
			If bDelete Then Exit Sub
			If Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
				Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
				' The filled key set and the Boolean result are discarded, because saving needs
				' only the side effect of automatic filing.
				Agenti_FascicolazioneAutomatica(drCorrente, False, objOutBusF, False)
			End If
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	'Funzioni usate solamente da console

	Public Overridable Function EsecuzioneProvider(ByVal bBatch As Boolean, ByRef strWarning As String, ByVal folder As String, ByVal folderBackUp As String, ByVal sDateRaggruppamento As String, ByRef ElencoCartelle As List(Of String), ByRef msgErrore As String) As Boolean
		' The checks run in order and stop at the first failure. Only the gate failure shows a
		' message; the folder problems are returned through msgErrore so the console caller
		' decides how to report them.
		If Not Me.Item("EsecuzioneProvider") Then
			GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
			Return False
		ElseIf folder.Trim = "" Then
			msgErrore = ("Chiave registro LANBERIA_FE_PASS_CartellaDaImportare non impostata.")
			Return False
		ElseIf Not Directory.Exists(folder) Then
			msgErrore = ("Cartella import impostata in: LANBERIA_FE_PASS_CartellaDaImportare non esistente o non raggiungibile.")
			Return False
		ElseIf folderBackUp.Trim = "" Then
			msgErrore = ("Chiave registro LANBERIA_FE_PASS_CartellaBackUp non impostata.")
			Return False
		ElseIf Not Directory.Exists(folderBackUp) Then
			msgErrore = ("Cartella import impostata in: LANBERIA_FE_PASS_CartellaBackUp non esistente o non raggiungibile.")
			Return False
		Else
			' ElencoCartelle is replaced before the call, so the caller never gets back a list
			' left over from an earlier run.
			ElencoCartelle = New List(Of String)
			Try
				' The database name, current company and user name are passed on every call, along
				' with the import and backup folders and the grouping date string.
				Return objSdk.SDK_FE_EsecuzioneProviderScaricoFE_Passive(CType(oApp.Db, CLA__DBAS).Nome, strDittaCorrente, oApp.User.Nome, folder, folderBackUp, sDateRaggruppamento, ElencoCartelle, strWarning, msgErrore)
			Catch ex As Exception
				' An exception is shown as a message, and control then reaches the final Return
				' False.
				GestMessaggi("", True, ex.ToString)
			End Try
		End If
		Return False
	End Function

	Public Overridable Function Provider_LetturaElencoFile(ByVal sDateRaggruppamento As String, ByRef ElencoFile As List(Of String), ByRef msgErrore As String) As Boolean
		' Same pattern as EsecuzioneProvider without folder checks: gate, delegate to objSdk with
		' database, company and user, and return False after a gate failure or an exception.
		If Not Me.Item("Provider_LetturaElencoFile") Then
			GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
			Return False
		Else
			Try
				Return objSdk.SDK_FE_Provider_LetturaElencoFile(CType(oApp.Db, CLA__DBAS).Nome, strDittaCorrente, oApp.User.Nome, sDateRaggruppamento, ElencoFile, msgErrore)
			Catch ex As Exception
				GestMessaggi("", True, ex.ToString)
			End Try
		End If
		Return False
	End Function

	Public Overridable Function Provider_LetturaElencoParametri(ByVal sDateRaggruppamento As String, ByRef urlWs As String, ByRef backupFolder As String, ByRef elaboratiFolder As String, ByRef scartoFolder As String, ByRef downloadFolder As String, ByRef msgErrore As String) As Boolean
		If Not Me.Item("Provider_LetturaElencoParametri") Then
			GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
			Return False
		Else
			Try
				Return objSdk.SDK_FE_Provider_LetturaElencoParametri(CType(oApp.Db, CLA__DBAS).Nome, strDittaCorrente, oApp.User.Nome, sDateRaggruppamento, urlWs, backupFolder, elaboratiFolder, scartoFolder, downloadFolder, msgErrore)
			Catch ex As Exception
				GestMessaggi("", True, ex.ToString)
			End Try
		End If
		Return False
	End Function

	Public Overridable Function Provider_EliminaFile(ByVal nomeFile As String, ByVal sDateRaggruppamento As String, ByRef msgErrore As String) As Boolean
		If Not Me.Item("Provider_EliminaFile") Then
			GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
			Return False
		Else
			Try
				Return objSdk.SDK_FE_Provider_EliminaFile(CType(oApp.Db, CLA__DBAS).Nome, strDittaCorrente, oApp.User.Nome, sDateRaggruppamento, nomeFile, msgErrore)
			Catch ex As Exception
				GestMessaggi("", True, ex.ToString)
			End Try
		End If
		Return False
	End Function

	Public Overridable Function Provider_IsArchivaProviderAbilitato(ByRef msgErrore As String) As Boolean
		If Not Me.Item("Provider_IsArchivaProviderAbilitato") Then
			GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
			Return False
		Else
			Try
				Return objSdk.SDK_FE_Provider_IsArchivaProviderAbilitato(CType(oApp.Db, CLA__DBAS).Nome, strDittaCorrente, oApp.User.Nome, msgErrore)
			Catch ex As Exception
				GestMessaggi("", True, ex.ToString)
			End Try
		End If
		Return False
	End Function
	
	'fine funzioni usate solamente da console
	
	
	Public Overridable Function Agenti_FascicolazioneAutomatica(ByVal drCorrente As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
		Try
			' The caller's reference is set at once, so it holds a key set even when a later step
			' fails; Agenti_CreaArrayValoriChiavi then replaces it with its own new instance.
			informazioniFascicolazione = New Utility.ClsBusSalvataggio
			If Not Agenti_CreaArrayValoriChiavi(informazioniFascicolazione, False, "", 0, drCorrente) Then Return False
			' The three steps must run in this order: build keys, check that filing is allowed,
			' then file. Any False stops the chain and returns False.
			If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "AGENTI", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then Return False
			If Not EseguiFascicolazioneAutomatica("AGENTI", "", bTemporaneo, informazioniFascicolazione) Then Return False
			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
	
	Public Overridable Sub Agenti_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
		Try
			If Not Me.Item("Agenti_VisualizzaFascicoloAutomaticoDaToolbar") Then Exit Sub
			If Not Agenti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
			Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
			' Passing True as the last argument lets the user see why filing is not allowed; the
			' fascicle is shown only when filing succeeded.
			If Not Agenti_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then Exit Sub
			Call VisualizzaFascicoloAutomatico("AGENTI", informazioniFascicolazione)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Sub Agenti_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
		Try
			If Not Me.Item("Agenti_VisualizzazioneDaToolbar") Then Exit Sub
			If Not Agenti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
			Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
			If Not Agenti_CreaArrayValoriChiavi(objOutBusF, False, "", 0, drCorrente) Then Exit Sub
			VisualizzazioneDaSdk("AGENTI", "", "*", "*", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Sub Agenti_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
		Dim strInfoBarcode As String = ""
		Dim sTitolo As String = ""
		Dim sErrore As String = ""
		Try
			If Not Me.Item("Agenti_StampaBarcodeDaToolbar") Then Exit Sub
			If Not Agenti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
			' A null description yields just the prefix, e.g. "Agente: "; otherwise the
			' description is appended, e.g. "Agente: " & "North" gives "Agente: North".
			sTitolo = "Agente: " & NTSCStr(IIf(drCorrente.IsNull("tb_descage"), "", drCorrente("tb_descage")))
			If Not Agenti_IntegraStringaBarcode(drCorrente, sTitolo) Then Exit Sub
			' The barcode content is built from tb_codcage converted to an integer; if building
			' fails, the error text is shown and nothing is printed.
			If Not objSdk.CosruisciStringaPerBarcode_Agenti(NTSCInt(drCorrente("tb_codcage")), strInfoBarcode, sErrore) Then GestMessaggi("", True, sErrore) : Exit Sub
			StampaBarcode(False, strInfoBarcode, "", sTitolo)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Function Agenti_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
		Try
			' Returns True and leaves the title unchanged. Because it is Overridable, a derived
			' class can add to the title before it is printed.
			Agenti_IntegraStringaBarcode = True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
	
	Public Overridable Sub Agenti_Cancellazione(ByVal codditt As String, ByVal codAgente As Integer)
		Try
			If Not Me.Item("Agenti_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
			Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
			' Uses explicit keys instead of a row, because at deletion time the caller supplies
			' the company and code directly.
			If Not Agenti_CreaArrayValoriChiavi(objOutBusF, True, codditt, codAgente, Nothing) Then Exit Sub
			CancellaDati("AGENTI", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Function Agenti_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
		Dim oAppartEntity As CLEPRCAGE
		Try
			' Starts as False, so every early Exit Function and any caught exception report that
			' the action is not possible.
			Agenti_TestEventiBusinessFilePossibili = False
			If Not Test_BusinessFile() Then Return False
			oAppartEntity = CType(Entity, CLEPRCAGE)
			' OrElse guarantees that Tables("TABCAGE") is looked up only when the set exists and
			' has at least one table.
			If oAppartEntity.dsShared Is Nothing OrElse oAppartEntity.dsShared.Tables.Count = 0 OrElse oAppartEntity.dsShared.Tables("TABCAGE").Rows.Count = 0 Then
				GestMessaggi("", False, "Occorre selezionare una agente")
				Exit Function
			End If
			' A row in the Added state has not been saved yet, so it has no stored key to archive
			' under.
			If drCorrente.RowState = DataRowState.Added Then
				GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'agente")
				Exit Function
			End If
			Agenti_TestEventiBusinessFilePossibili = True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	Public Overridable Function FattElettr_Console_InvioProvider(ByVal strDittaBus As String, ByVal listaIdBusinessFile As List(Of Integer), ByVal byBatch As Boolean, ByRef strErrori As String, ByRef numFattureInviate As Integer) As Boolean
		Try
			'Apertura di Bus---------------------------------------------------------------------------
			If Not Test_BusinessFile() Then
				' When Test_BusinessFile fails, the method returns True without sending anything
				' and without touching numFattureInviate or strErrori.
				Return True
			Else
				If Not IstanziaOggettoSdk() Then Return False
			End If
			
			If Not Me.Item("FattElettr_Console_InvioProvider") Or Not IsModuloFatturazioneElettronicaAbilitato Then
				GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
				Return False
			End If
			
			' On failure the errors come back in strErrori. They are shown here only in batch
			' mode; otherwise the caller shows them.
			If Not objSdk.SDK_FE_InvioFattureProvider(CType(oApp.Db, CLA__DBAS).Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strErrori) Then
				If byBatch Then GestMessaggi("", True, strErrori)
				Return False
			End If
			' In batch mode a completion message is shown after a successful send.
			If byBatch Then GestMessaggi("MSG_INFO", True, "Elaborazione terminata")
			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
	
	Public Overridable Function Agenti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bValoriPassatiDaFuori As Boolean, ByVal codditt As String, ByVal codAgente As Integer, Optional ByVal drCorrente As DataRow = Nothing) As Boolean
		Try
			If Not Test_BusinessFile() Then Return False
			' In row mode a row is required; in explicit mode codditt and codAgente come from the
			' arguments and drCorrente is ignored.
			If Not bValoriPassatiDaFuori AndAlso drCorrente Is Nothing Then Return False
			If Not bValoriPassatiDaFuori Then
				codditt = NTSCStr(drCorrente("codditt"))
				codAgente = NTSCStr(drCorrente("tb_codcage"))
			End If
			' A new key set is always created here, replacing whatever the caller passed ByRef,
			' and its list is filled by CLEHHCRAR for the current database.
			informazioniSalvataggio = New Utility.ClsBusSalvataggio
			If Not CLEHHCRAR.Agenti_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, codAgente, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function
	
	Public Overridable Sub RDA_ArchiviazioneDaToolbar()
		Dim oAppartEntity As CLERAGRDA
		Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
		Try
			oAppartEntity = CType(Entity, CLERAGRDA)
			If Not Me.Item("RDA_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
			If Not RDA_CreaArrayValoriChiavi(objOutBusF) Then Exit Sub
			' The type and series come from the first TESTRDA row, so the shared data set must
			' already hold the current document.
			InserimentoDaSdk("RDA", NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")), "*", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Sub RDA_VisualizzazioneDaToolbar()
		Dim oAppartEntity As CLERAGRDA
		Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
		Try
			oAppartEntity = CType(Entity, CLERAGRDA)
			If Not Me.Item("RDA_VisualizzazioneDaToolbar") Then Exit Sub
			If Not RDA_CreaArrayValoriChiavi(objOutBusF) Then Exit Sub
			VisualizzazioneDaSdk("RDA", NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")), "*", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Sub RDA_Cancellazione()
		Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
		Dim strDatiCancellati As String
		Try
			If Not Me.Item("RDA_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
				' When deletion archiving is off but the read-only visualisation module is on, the
				' blocked delete is only logged, and only if a TESTRDA row exists.
				If IsModuloVisualizzazioneAbilitato Then
					Dim oAppartEntity As CLERAGRDA = CType(Entity, CLERAGRDA)
					If (oAppartEntity.dsShared Is Nothing OrElse oAppartEntity.dsShared.Tables.Count = 0 OrElse oAppartEntity.dsShared.Tables("TESTRDA").Rows.Count = 0) Then Exit Sub
					Dim errore As String = MSG_BF00_READONLY
					Dim tipork As String = NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork"))
					Dim anno As Short = NTSCInt(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_anno"))
					Dim serie As String = NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie"))
					Dim numero As Integer = NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_numrda"))
					' For example: type "A", year 2020, series "B", number 5 gives "errore:
					' <quoted msg> td_tipork: 'A' td_anno: 2020 td_serie: 'B' td_numrda: 5", with
					' the string fields wrapped by CStrSQL.
					strDatiCancellati = String.Format("errore: {0} td_tipork: {1} td_anno: {2} td_serie: {3} td_numrda: {4}", CStrSQL(NTSCStr(errore)), CStrSQL(tipork), anno, CStrSQL(serie), numero)
					ScriviLog_Modulo_BF00("RDA_Cancellazione", enumLogModuloOperazType.DELETE, strDatiCancellati)
				End If
				Exit Sub
			End If
			If Not RDA_CreaArrayValoriChiavi(objOutBusF) Then Exit Sub
			CancellaDati("RDA", objOutBusF)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub
	
	Public Overridable Function RDA_Salvataggio(ByVal bNew As Boolean, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
		Dim objOutBusF As Utility.ClsBusSalvataggio = Nothing
		Dim oAppartEntity As CLERAGRDA
		Dim bArchiviaAutomaticoKO As Boolean
		Dim bEsecArchiviazioneAutomatica As Boolean = True
		
		Try
			' Set for the whole save and reset in Finally, so code called during the save can tell
			' it is running from here.
			BusFCalledBySalva = True
			
			If Not IsModuloIntegrazioneAbilitatoArchivAutomatica Then
				strErrore = "Modulo integrazione con Business non attivo"
				Return False
			End If
			
			'Impostata dal primo arg della delibera 146
			bEsecArchiviazioneAutomatica = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive
			
			' Document and fascicle checks in objSdk are disabled for the whole save; Finally
			' re-enables them whenever objSdk is not Nothing.
			objSdk.SetDisabilitaControlliDocFascicoli(True)
			oAppartEntity = CType(Entity, CLERAGRDA)
			
			'creo l'array di valori che identifica la chiave del salvataggio
			If Not RDA_CreaArrayValoriChiavi(objOutBusF) Then Return False
			
			' With the read-only module on, the save is logged as INSERT when bNew is True and as
			' UPDATE otherwise, then returns False with MSG_BF00_READONLY in strErrore.
			If IsModuloVisualizzazioneAbilitato Then
				strErrore = MSG_BF00_READONLY
				Dim tipork As String = NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork"))
				Dim serie As String = NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie"))
				Dim strDatiCancellati As String = String.Format("errore: {0} td_tipork: {1} td_serie: {2}", CStrSQL(NTSCStr(strErrore)), CStrSQL(tipork), CStrSQL(serie))
				Dim tipoOperaz As enumLogModuloOperazType = CType(IIf(bNew, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE), enumLogModuloOperazType)
				ScriviLog_Modulo_BF00("RDA_Salvataggio", tipoOperaz, strDatiCancellati)
				Return False
			End If
			
			'archiviazione automatica se configurata e se non sono in visualizzazione da BF00 o archiviazione nuovi world (se arch manuale su world KO, vale il ritorno da li)
			If bEsecArchiviazioneAutomatica AndAlso Not bNew Then
				AggiornaDati("RDA", objOutBusF)
			End If
			
			' The bundle forces automatic archiving on only after the update step, so it affects
			' just the RDA_ArchiviazioneAutomatica call.
			If IsModuloBF_94_96_Abilitato Then
				bEsecArchiviazioneAutomatica = True
				'Impostiamo la variabile per non visualizzare il messaggio perchè non ci sono altri messaggi che visualizzano le stesse info (IVA e documento generato)
				NoMessLicenzaArchAutomBundle_94_96(True)
			End If
			
			bArchiviaAutomaticoKO = False
			
			Dim ret As enumArchAutoResultType = enumArchAutoResultType.NoArchAuto
			Dim bArchiviazioneAutomaticaOk As Boolean = RDA_ArchiviazioneAutomatica(objOutBusF, bArchiviazioneMassiva, strErrore, bEsecArchiviazioneAutomatica, ret)
			' With ret = NoArchAuto, a single save sets the flag and goes on to the manual-archive
			' prompt, while a mass save returns False at once. With ret = NoArchAutoLicenzaUtente,
			' the message is shown only for a single save, and the method returns False in both
			' cases.
			If Not bArchiviazioneAutomaticaOk AndAlso ret = enumArchAutoResultType.NoArchAuto Then
				'Per quest'errore visualizzo un messaggio solo in caso di archiviazione massiva
				If Not bArchiviazioneMassiva Then
					bArchiviaAutomaticoKO = True
				Else 'ABBIAMO avuto già normalmente un messaggio se abbiamo o meno l'archiviazione automatica
					Return False
				End If
			ElseIf Not bArchiviazioneAutomaticaOk AndAlso ret = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
				'Il messaggio va visualizzato ma non interrompo il salvataggio
				If Not bArchiviazioneMassiva Then GestMessaggi("MSG_EXCLAMATION", False, strErrore)
				Return False
			End If
			
			'archiviazione manuale inserimento di un nuovo elemento.
			If bNew AndAlso VisualizzaMsgArchManualeDopoNuovo("BSRAGRDA", NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork"))) Then
				If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
					If Not InserimentoDaSdk("RDA", NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(oAppartEntity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")), "*", objOutBusF) Then Return False
				End If
			End If
			
			Return True
		Catch ex As Exception
			GestException(ex)
		Finally
			If objSdk IsNot Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
			BusFCalledBySalva = False
			' Resetting here clears the bundle message suppression even when the bundle module was
			' not enabled, so no suppression outlasts the save.
			NoMessLicenzaArchAutomBundle_94_96(False)
		End Try
	End Function
	
	'condicion4 senza passargli il cursore perchè andrebbe ancora passato a tutti per tenerne il conto.. è più lavoro
	Public Overridable Function RDA_Esistenza(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef bEsistente As Boolean) As Boolean
		' The return value reports whether the lookup ran, and the existence result comes back
		' through bEsistente.
		RDA_Esistenza = ocldHhBusF.RDA_Esistenza(codditt, tipork, anno, serie, numero, bEsistente)
	End Function
	
End Class
