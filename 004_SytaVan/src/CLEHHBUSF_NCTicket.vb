' Links records of this application to the external document archive reached through the SDK, for
' four record kinds: certificates, supplier evaluations, non-conformity reports (`RAPP_NC`) and
' ticket messages. Every action follows the same path. First come a gate check through the
' `Me(name)` indexer and the module flags. Then a `ClsBusSalvataggio` is built, holding one
' principal `ClsInfoSalvataggio` that names the table and its key field values. That object goes
' to an inherited view, insert, delete or automatic-archiving call. Automatic archiving of a
' non-conformity first renders the report to PDF files, and SDK folder checks stay disabled only
' while a save runs. Exceptions go to `GestException`.
Imports SytaVan.CLN__STD
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk
Imports System.Windows.Forms
Imports Lanveren.Sdk.IntegrazioneSdk.FunzioniIntegrazioneSdk
Imports System.IO
Imports Lanveren.BusinessObject.Gestore
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.IntegrazioneApplicativiGestionale


Partial Public Class CLEHHBUSF
	Inherits CLE__BASN

 ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'	Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf &
'																	   "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'																	   "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'																	   "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"

#Region "Metodi di Integrazione su Certificazione"


	''' <summary>
	''' Opens the archived document of a certificate. The archive key is built from the database
	''' name, the company, the year of `datval`, the supplier, the code and the start date.
	''' </summary>
	Overridable Sub Certificazione_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date)
		Try
			If Not Me("Certificazione_VisualizzazioneDaToolbar") Then Exit Sub
			
			' Stops when the certificate preconditions fail, before any key is built.
			If Not Certificazione_TestEventiBusinessFilePossibili(codditt, datval, fornitore, codhhct, datda) Then Exit Sub

			'Creazione Chiavi 
			Dim intAnno As Integer
			' Only the year of the validity date goes into the key, so any two dates in the same
			' year give the same key.
			intAnno = datval.Year

			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			' `CLEHHCRAR` fills `ListaInfoSalvataggio`; a False result ends the action without
			' opening a viewer.
			If Not CLEHHCRAR.Certificazione_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, intAnno, fornitore, codhhct, datda, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			'visualizzazione documento
			VisualizzazioneDaSdk("CERTIFICAZIONE", "", "*", "*", infoSalvataggio)
		Catch Ex As Exception
			GestException(Ex)
		End Try
	End Sub

	Overridable Sub Certificazione_Cancellazione(ByVal codditt As String, ByVal RigaRec As Integer)
	End Sub

#End Region

#Region "Metodi di Integrazione su Valutazione Fornitore"

	''' <summary>
	''' Delegates to `ocldHhBusF`, which sets `bEsistente` by reference; the return value only
	''' reports whether the check itself ran.
	''' </summary>
	Overridable Function ValutazioneFornitore_Esistenza(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer, ByRef bEsistente As Boolean) As Boolean
		Return ocldHhBusF.ValutazioneFornitore_Esistenza(codditt, dat, conto, bEsistente)
	End Function

	''' <summary>
	''' Archives a document for a supplier evaluation from the toolbar. It is allowed only when the
	''' gate passes, the archive button is enabled and the evaluation is already saved.
	''' </summary>
	Overridable Sub ValutazioneFornitore_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)
		Try
			Dim entita As CLESQVAFO = Entity
			Dim intAnno As Integer

			' `Or` evaluates both sides; either failing condition exits silently.
			If Not Me("ValutazioneFornitore_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
			If Not ValutazioneFornitore_TestEventiBusinessFilePossibili(codditt, dat, conto) Then Exit Sub

			'Creazione Chiavi 
			intAnno = dat.Year
			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			' The key uses the year of `dat` plus the supplier account, so evaluations of one
			' supplier in the same year share one archive key.
			If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, intAnno, conto, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			InserimentoDaSdk("VALUTAZIONE_FORN", "", "*", "*", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub


	''' <summary>
	''' Precondition shared by the archive and view actions: the integration must be available and
	''' the evaluation header must already exist in the database.
	''' </summary>
	Overridable Function ValutazioneFornitore_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer) As Boolean
		Dim bEsistente As Boolean
		Try
			If Not Test_BusinessFile() Then Return False		'verifico i presupposti

			'TIC 21873 is stata salvata la testata?
			Dim entita As CLESQVAFO = Entity
			' A failing existence check returns False with no message; only a record that is
			' confirmed missing shows the save prompt.
			If Not ValutazioneFornitore_Esistenza(codditt, dat, conto, bEsistente) Then Return False
			If Not bEsistente Then
				GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
				Return False
			End If
			Return True

		Catch e As Exception
			' After an exception the function reaches its end without a `Return`, so the caller
			' gets `False`.
			GestException(e)
		End Try
	End Function

	''' <summary>
	''' Same key construction as the archive action, but it opens the viewer instead of inserting.
	''' </summary>
	Overridable Sub ValutazioneFornitore_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)
		Try
			If Not Me("ValutazioneFornitore_VisualizzazioneDaToolbar") Then Exit Sub
			If Not ValutazioneFornitore_TestEventiBusinessFilePossibili(codditt, dat, conto) Then Exit Sub

			'Creazione Chiavi 
			Dim intAnno As Integer = dat.Year
			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, intAnno, conto, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub

			'visualizzazione documento
			VisualizzazioneDaSdk("VALUTAZIONE_FORN", "", "*", "*", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub

	''' <summary>
	''' Deletes the linked archive data when an evaluation is removed. It runs only when archiving
	''' is enabled for non-interactive operations, so no user prompt is involved.
	''' </summary>
	Sub ValutazioneFornitore_Cancellazione(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)
		Try
			If Not Me("ValutazioneFornitore_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

			'Creazione Chiavi 
			Dim intAnno As Integer
			intAnno = dat.Year

			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, intAnno, conto, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			CancellaDati("VALUTAZIONE_FORN", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub


#End Region

#Region "Metodi di integrazione NC"

	''' <summary>
	''' Saves a non-conformity row into the archive through automatic archiving. Company, year and
	''' progressive number are read from `dtrRappnc`. On success, `listapdfgen` receives the
	''' generated PDF paths.
	''' </summary>
	Overridable Function NC_Salvataggio(ByVal dtrRappnc As DataRow, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String, ByRef listapdfgen() As String) As Boolean
		Dim infoSalvataggio As ClsBusSalvataggio = Nothing
		Dim bArchiviazionedaEseguire As Boolean = True

		Try
			' Without the automatic-archiving integration, the function fails with a message in
			' `strErrore`. Otherwise the non-interactive archiving flag becomes the licence
			' authorisation later passed as `bUtenteLicAutoriz`.
			If Not IsModuloIntegrazioneAbilitatoArchivAutomatica Then
				strErrore = "Modulo integrazione con Business non attivo"
				Return False
			Else
				bArchiviazionedaEseguire = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive
			End If


			' Document/folder checks are disabled for the whole save; the `Finally` block turns
			' them back on whatever the outcome.
			objSdk.SetDisabilitaControlliDocFascicoli(True)

			infoSalvataggio = New ClsBusSalvataggio

			Dim strCodditt As String = CLN__STD.NTSCStr(dtrRappnc("codditt"))
			Dim intAnnonc As Integer = CLN__STD.NTSCInt(dtrRappnc("nc_anno"))
			Dim intProgr As Integer = CLN__STD.NTSCInt(dtrRappnc("nc_progr"))
			'costruisco ArrayValoriPerSalavataggio
			If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, strCodditt, intAnnonc, intProgr, infoSalvataggio.ListaInfoSalvataggio) Then Return False


			' In view-only mode nothing is archived. The read-only message is logged as an INSERT
			' attempt, with year and progressive number, and the result is False.
			If IsModuloVisualizzazioneAbilitato Then
				strErrore = MSG_BF00_READONLY
				Dim log As String = $"errore: {CStrSQL(NTSCStr(strErrore))} nc_anno: {intAnnonc} nc_progr: {intProgr}"
				ScriviLog_Modulo_BF00("NC_Salvataggio", enumLogModuloOperazType.INSERT, log)
				Return False
			End If

			' When the bundle module is active, the licence authorisation is forced to True and
			' its licence message is suppressed; the `Finally` block always clears that
			' suppression.
			If IsModuloBF_94_96_Abilitato Then
				bArchiviazionedaEseguire = True
				NoMessLicenzaArchAutomBundle_94_96(True)
			End If

			'effettuo l'archiviazione automatica
			Dim enumResultType As enumArchAutoResultType = enumArchAutoResultType.NoArchAuto
			' `enumResultType` starts as `NoArchAuto` and only the two early checks inside the
			' call change it. Every other failure therefore keeps `NoArchAuto`. Interactive saves
			' treat that as success and return True; mass archiving returns False.
			If Not NC_ArchiviazioneAutomatica(infoSalvataggio, bArchiviazioneMassiva, strErrore, strCodditt, intAnnonc, intProgr, listapdfgen, bArchiviazionedaEseguire, enumResultType) Then
				' Example: an interactive save whose archive category is not enabled ends with
				' True, so the report save itself is not blocked.
				If enumResultType = enumArchAutoResultType.NoArchAuto Then
					If bArchiviazioneMassiva Then Return False
				ElseIf enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
					If Not bArchiviazioneMassiva Then GestMessaggi("MSG_EXCLAMATION", False, strErrore)
					Return False
				End If
			End If

			Return True
		Catch Ex As Exception
			GestException(Ex)
			Return False
		Finally
			' `objSdk` is tested here because the `Finally` block also runs when an exception was
			' raised before the SDK object was used.
			If Not objSdk Is Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)

			NoMessLicenzaArchAutomBundle_94_96(False)
		End Try
	End Function

	''' <summary>
	''' Checks whether the `RAPP_NC` type may be archived automatically and whether the user is
	''' licensed. It then renders the report to PDF and passes the files to the automatic archiver,
	''' which fills `categoriaArchiviazione` on the way.
	''' </summary>
	Overridable Function NC_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String, ByVal codditt As String, ByVal annonc As Integer, ByVal numnc As Integer, ByRef listapdfgen() As String, ByVal bUtenteLicAutoriz As Boolean, ByRef enumResultType As enumArchAutoResultType) As Boolean
		Dim categoriaArchiviazione As Integer = 0
		Dim listaPDF() As String = Nothing

		Try

			'test testi eventi possibile (assenza di licenza)
			If Not Test_BusinessFile() Then Return False

			'mi posizione sul doc nell'entità di riferimento, e solo se  è abilitata l' archiviazione proseguo nel controllo di tutti gli utenti....
			If Not ArchiviazioneAutomaticaPossibile("RAPP_NC", "", "*", "*", categoriaArchiviazione, bArchiviazioneMassiva) Then
				' Category not enabled for automatic archiving: `NC_Salvataggio` tolerates this
				' case for interactive saves.
				strErrore = MSG_NOARCHIAUTO_DOC_ELAB
				enumResultType = enumArchAutoResultType.NoArchAuto
				Return False
			End If

			'verifico se ci sono utenti con archiviazione automatica abilitata (bloccanti)
			'TIC 313922 aggiunto bUtenteLicAutoriz
			If Not bUtenteLicAutoriz Then
				' Licence case: `NC_Salvataggio` shows this message interactively and always
				' fails.
				strErrore = MSG_LICENZE_ESAURITE
				enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
				Return False
			End If

			' PDF generation happens only after both checks pass, so no files are produced when
			' archiving is refused.
			If Not NC_GeneraPDF(listaPDF, codditt, annonc, numnc) Then Return False

			'passo il pdf al meccanismo automatico dell'archiviazione e ne mando in esecuzione la copia
			If Not EseguiArchiviazioneAutomatica("RAPP_NC", "", "*", "*", informazioniSalvataggio, categoriaArchiviazione, listaPDF, bArchiviazioneMassiva, strErrore) Then
				Return False
			End If
			' The caller sees the PDF list only when archiving succeeded; on any failure
			' `listapdfgen` keeps its previous value.
			listapdfgen = listaPDF

			Return True
		Catch e As Exception
			GestException(e)
		End Try
	End Function

	''' <summary>
	''' Renders the report `PCOM_M11r00.rpt` for one non-conformity into PDF files under
	''' `oApp.AscDir` and collects their paths in `listaPDF`.
	''' </summary>
	Overridable Function NC_GeneraPDF(ByRef listaPDF() As String, ByVal codditt As String, ByVal annonc As Integer, ByVal numnc As Integer) As Boolean
		Dim strPathEntry As String = ""
		Dim strSelFormula As String = ""
		Dim objCrystalRep
		Dim nPrint As Integer
		Dim sPdfFilename As String = ""
		Dim cmdNomeStampa As String = "PCOM_M11r00.rpt"
		Dim entita As CLESQRAPP = Nothing
		Dim entitaAppoggio As CLE__MENU = Nothing
		Dim sNomeEntita As String = "BSSQRAPP"
		Dim bForceNoViewFormMultireport As Boolean = False
		Try
			' Starts with one empty slot; each PDF found grows the array by one and fills the slot
			' before the new last one. After two PDFs the array has three elements, and the last
			' one is empty.
			ReDim listaPDF(0)
			entita = Entity
			entitaAppoggio = oApp.oMenu

			strPathEntry = "Reports20"
			' The selection formula uses the current company of the entity, not the `codditt`
			' parameter, together with the given year and progressive number.
			strSelFormula = "{rappnc.codditt} = " & CStrSQL(entita.strDittaCorrente) & " " & vbCrLf &
				"                        And {rappnc.nc_anno} = " & NTSCInt(annonc) & " " & vbCrLf &
				"                        And {rappnc.nc_progr} = " & NTSCInt(numnc)
			' `bForceNoViewFormMultireport` is False, so True is set here to keep the multireport
			' form from appearing. The default is restored right after init and again in
			' `Finally`.
			entitaAppoggio.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bForceNoViewFormMultireport
			objCrystalRep = entitaAppoggio.ReportPEInit(entita.strDittaCorrente, FormChiamante, sNomeEntita, strPathEntry, "", 0, 0, cmdNomeStampa, False, "Autorizzazione Reso", False)
			RestoreDefaultForceNoViewFormMultireport()
			' A Nothing result from the report init means no report was opened; the function
			' returns False and no PDFs exist.
			If objCrystalRep Is Nothing Then Return False

			' Column 0 of each report slot from 1 up to the upper bound of the second dimension
			' holds a report handle.
			For nPrint = 1 To UBound(objCrystalRep, 2)
				entitaAppoggio.PESetSelectionFormula(NTSCInt(CType(objCrystalRep, Array).GetValue(0, nPrint)), strSelFormula)
				' A zero handle means no report in that slot, so nothing is exported for it.
				If NTSCInt(CType(objCrystalRep, Array).GetValue(0, nPrint)) <> 0 Then
					sPdfFilename = System.IO.Path.Combine(oApp.AscDir, "BNSQRAPP_" & nPrint & ".pdf")
					entitaAppoggio.ReportbPDF = True
					entitaAppoggio.ReportPDF(NTSCInt(CType(objCrystalRep, Array).GetValue(0, nPrint)), sPdfFilename)
					entitaAppoggio.ReportPEVaiPDF(NTSCInt(CType(objCrystalRep, Array).GetValue(0, nPrint)))
					entitaAppoggio.ReportPEClosePDF(NTSCInt(CType(objCrystalRep, Array).GetValue(0, nPrint)))
					entitaAppoggio.ReportbPDF = False
					' A path enters the list only if the export actually produced the file.
					If My.Computer.FileSystem.FileExists(sPdfFilename) = True Then
						ReDim Preserve listaPDF(UBound(listaPDF) + 1)
						listaPDF(UBound(listaPDF) - 1) = sPdfFilename
						' Also copies the PDF into a subfolder named after the current user; this
						' copy is not added to the list.
						System.IO.File.Copy(sPdfFilename, oApp.AscDir & "\" & oApp.User.Nome & "\" & System.IO.Path.GetFileName(sPdfFilename))
					End If
				End If
			Next nPrint
			Return True
		Catch e As Exception
			GestException(e)
		Finally
			RestoreDefaultForceNoViewFormMultireport()
		End Try
	End Function

	''' <summary>
	''' Builds the archive key for one non-conformity: a single principal entry on table `rappnc`
	''' with the database name, company, year and progressive number. It replaces whatever list the
	''' caller passed and always returns True.
	''' </summary>
	Shared Function NC_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, anno As Integer, prog As Integer, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
		listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)

		Dim infoRappnc As ClsInfoSalvataggio
		infoRappnc = New ClsInfoSalvataggio
		infoRappnc.bPrincipale = True
		infoRappnc.TabellaGestionale = "rappnc"
		infoRappnc.ListCampiValore = New Dictionary(Of String, String)
		infoRappnc.ListCampiValore.Add("AziendaBusiness", codAzienda)
		infoRappnc.ListCampiValore.Add("codditt", codditt)
		' The integer key values are converted implicitly to text, so for example a progressive
		' number 15 is stored as "15".
		infoRappnc.ListCampiValore.Add("nc_anno", anno)
		infoRappnc.ListCampiValore.Add("nc_progr", prog)
		infoRappnc.ListCampiValore.Add("Principale", "S")
		listaInformazioniSalvataggio.Add(infoRappnc)
		Return True
	End Function

	''' <summary>
	''' Inserts a document for a non-conformity from the toolbar. It requires the gate and an
	''' enabled archive button, and it does not check that the record exists.
	''' </summary>
	Overridable Sub NC_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)
		Try
			Dim entita As CLESQRAPP = Entity
			If Not Me("NC_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			'costruisco ArrayValoriPerSalavataggio
			If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			InserimentoDaSdk("RAPP_NC", "", "*", "*", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub

	''' <summary>
	''' Opens the archived documents linked to a non-conformity; only the gate is checked before
	''' building the key.
	''' </summary>
	Overridable Sub NC_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)
		Try
			If Not Me("NC_VisualizzazioneDaToolbar") Then Exit Sub
			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			'costruisco ArrayValoriPerSalavataggio
			If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			'visualizzazione documento
			VisualizzazioneDaSdk("RAPP_NC", "", "*", "*", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub


	''' <summary>
	''' Removes the archive data linked to a deleted non-conformity. When deletion is not permitted
	''' but view-only mode is active, the refused deletion is logged as a DELETE attempt.
	''' </summary>
	Overridable Sub NC_Cancellazione(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)
		Try
			If Not Me("NC_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
				If IsModuloVisualizzazioneAbilitato Then
					Dim strMessaggio As String = MSG_BF00_READONLY
					Dim log As String = $"errore: {CStrSQL(NTSCStr(strMessaggio))} nc_anno: {anno} nc_progr: {prog}"
					ScriviLog_Modulo_BF00("NC_Cancellazione", enumLogModuloOperazType.DELETE, log)
				End If
				Exit Sub
			End If
			'costruisco ArrayValoriPerSalvataggio
			Dim infoSalvataggio As ClsBusSalvataggio = Nothing
			infoSalvataggio = New ClsBusSalvataggio()
			'costruisco ArrayValoriPerSalavataggio
			If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, infoSalvataggio.ListaInfoSalvataggio) Then Exit Sub
			'cancello il documento collegato
			CancellaDati("RAPP_NC", infoSalvataggio)
		Catch e As Exception
			GestException(e)
		End Try
	End Sub
#End Region

#Region "Metodi di Integrazione TICKET_MSG"

	''' <summary>
	''' Opens the documents archived for a ticket message. The company comes from `oApp.Ditta`; the
	''' key builder also runs the integration test, so a False result exits quietly.
	''' </summary>
	Overridable Sub TICKET_MSG_VisualizzazioneDaToolbar(ByVal IdMsg As Integer)
		Dim infoSalvataggio As ClsBusSalvataggio = Nothing
		Dim strCodditt As String = ""
		Dim strAziendabus As String = ""
		Try
			If Not Me("TICKET_MSG_VisualizzazioneDaToolbar") Then Exit Sub
			strCodditt = oApp.Ditta
			strAziendabus = oApp.Db.Nome
			'costruisco ArrayValoriPerSalavataggio
			If Not TICKET_MSG_CreaArrayValoriChiavi(strCodditt, IdMsg, infoSalvataggio) Then Exit Sub
			'visualizzazione documento
			VisualizzazioneDaSdk("TICKET_MSG", " ", "*", "*", infoSalvataggio)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub

	''' <summary>
	''' Creates a new `ClsBusSalvataggio` by reference holding one principal entry on the ticket
	''' message table. The key is the database name, the company and the message id as text. Unlike
	''' the non-conformity key, it has no `Principale` field.
	''' </summary>
	Overridable Function TICKET_MSG_CreaArrayValoriChiavi(ByVal codditt As String, ByVal id_Msg As Integer, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
		Dim infoTicketMsg As ClsInfoSalvataggio = Nothing
		Try
			' The integration test comes first, so on failure `informazioniSalvataggio` stays as
			' the caller passed it.
			If Not Test_BusinessFile() Then Return False
			informazioniSalvataggio = New ClsBusSalvataggio()
			informazioniSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)
			infoTicketMsg = New ClsInfoSalvataggio
			infoTicketMsg.bPrincipale = True
			infoTicketMsg.TabellaGestionale = "LANBERIA_GOW_tk_DocMsg"
			infoTicketMsg.ListCampiValore = New Dictionary(Of String, String)
			infoTicketMsg.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
			infoTicketMsg.ListCampiValore.Add("codditt", codditt)
			infoTicketMsg.ListCampiValore.Add("idmsg", id_Msg.ToString)
			informazioniSalvataggio.ListaInfoSalvataggio.Add(infoTicketMsg)

			Return True

		Catch e As Exception
			GestException(e)
		End Try
	End Function

	Overridable Function TICKET_MSG_ChiamaVisualizzazioneAllegati(ByVal categoria As Integer, ByVal idmsg As List(Of Integer), ByVal utenteBus As String, ByVal dittabus As String, ByVal aziendabus As String, ByRef dtRef As DataTable, ByRef dtElencoAll As DataTable, ByRef Errore As String) As Boolean
		Try
			' Asks the SDK for the attachments of the given message ids in a category; the SDK
			' call fills `dtElencoAll` and `Errore`.
			objSdk.SDK_Gestione_GetTicket_MSG_BY_BUS(utenteBus, dittabus, aziendabus, categoria, idmsg, dtElencoAll, Errore)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	Overridable Function TICKET_MSG_ChiamaAperturaAllegatiMessaggio(ByVal categoria As Integer, ByVal idcampo As Integer, ByVal utenteBus As String, ByVal dittabus As String, ByVal aziendabus As String, ByRef contenutofile() As Byte, ByRef Errore As String) As Boolean
		Try
			' Reads the content of one stored file, identified by `idcampo`, into `contenutofile`;
			' any error text comes back in `Errore`.
			objSdk.SDK_Gestione_GetFile(utenteBus, dittabus, aziendabus, categoria, NTSCInt(idcampo), contenutofile, Errore)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Automatic archiving of a ticket message. The caller supplies the files in `listaPDF`, and
	''' the category is filled during the archiving call. Folder checks stay disabled for the
	''' duration and are restored in `Finally`.
	''' </summary>
	Overridable Function TICKET_MSG_Salvataggio(ByRef IdMsg As Integer, ByVal bArchiviazioneMassiva As Boolean, ByRef listaPDF() As String, ByRef categoriaArchiviazione As Integer, ByRef strErrore As String) As Boolean
		Dim infoSalvataggio As ClsBusSalvataggio = Nothing

		Try
			' Both the gate and the non-interactive archiving flag must hold; otherwise it fails
			' with a message in `strErrore`.
			If Not Me("TICKET_MSG_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
				strErrore = "Modulo integrazione con Business non attivo"
				Return False
			End If
			objSdk.SetDisabilitaControlliDocFascicoli(True)
			'costruisco ArrayValoriPerSalavataggio
			If Not TICKET_MSG_CreaArrayValoriChiavi(oApp.Ditta, IdMsg, infoSalvataggio) Then Return False
			'effettuo l'archiviazione automatica
			If Not TICKET_MSG__ArchiviazioneAutomatica(infoSalvataggio, bArchiviazioneMassiva, listaPDF, categoriaArchiviazione, strErrore) Then Return False
			Return True
		Catch Ex As Exception
			GestException(Ex)
		Finally
			If Not objSdk Is Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
		End Try
	End Function

	''' <summary>
	''' Same two-step flow as non-conformity archiving, but with `*` as the second type code and no
	''' licence check. The `categoriaArchiviazione` set by the possibility check is passed on to the
	''' execution call.
	''' </summary>
	Overridable Function TICKET_MSG__ArchiviazioneAutomatica(ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef listaPDF() As String, ByRef categoriaArchiviazione As Integer, ByRef strErrore As String) As Boolean
		Try
			'test testi eventi possibile (assenza di licenza)
			If Not Test_BusinessFile() Then Return False

			'mi posizione sul doc nell'entità di riferimento, e solo se  è abilitata l' archiviazione proseguo nel controllo di tutti gli utenti....
			If Not ArchiviazioneAutomaticaPossibile("TICKET_MSG", "*", "*", "*", categoriaArchiviazione, bArchiviazioneMassiva) Then
				' No result type is reported here, so callers only see False and the message text.
				strErrore = MSG_NOARCHIAUTO_DOC_ELAB
				Return False
			End If

			'passo il pdf al meccanismo automatico dell'archiviazione e ne mando in esecuzione la copia
			If Not EseguiArchiviazioneAutomatica("TICKET_MSG", "*", "*", "*", informazioniSalvataggio, categoriaArchiviazione, listaPDF, bArchiviazioneMassiva, strErrore) Then Return False

			Return True
		Catch e As Exception
			GestException(e)
		End Try
	End Function

	Overridable Function TICKET_MSG_ArchiviaMessaggio(ByVal categoria As Integer, ByVal idcampo As Integer, ByVal utenteBus As String, ByVal dittabus As String, ByVal aziendabus As String, ByRef contenutofile As Byte(), ByRef Errore As String) As Boolean

	End Function

#End Region

End Class
