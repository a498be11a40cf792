'fileoverview Entity per la gestione dei dati della tabella FEPA_Fatture.
Imports SytaVan.CLN__STD
Imports SytaVan.CLEQQFAEP
Imports SytaVan.CLDQQFAEP
Imports Newtonsoft.Json.Linq
Imports SytaVan.CLEHHBUSF

''' <summary>
''' Classe logica Entity: Metodi per gestione delle fatture elettroniche.
''' Alcuni di questi metodi vengono richimati per la gestione degli eventi (Entity.BeforeColUpdate) della businessform
''' </summary>
Partial Public Class CLEQQFAEP
	Inherits CLE__BASE

	'''<summary>
	''' Riferimento alla classe logica DataBase CLDQQFAEP.
	'''</summary>
	'''<remarks></remarks>
	Public oCldFaep As CLDQQFAEP = Nothing

	'''<summary>
	''' Rappresenta il nome della tabella su database
	'''</summary>
	'''<remarks></remarks>
	Public Const NOME_TAB As String = "LANBERIA_FEPA_Fatture"

	'''<summary>
	''' Indica se la businessform è in elaborazione (vedi Module_EventiAziende)
	'''</summary>
	'''<remarks></remarks>
	Public bInElaborazione As Boolean = False
	Public bInUnload As Boolean = False

	'''<summary>
	''' Serve ad evitare che alcuni metodi di BeforeColUpd/AfterColUpd possano eseguire alcune loro operazioni 
	''' (normalmente perchè mandate in esecuzione perchè qualche altro codice sta facendo degli update su qualche campo,
	''' e non vogliamo che in quel momento si eseguano quelle operazioni)
	''' se impstata a True i metodi BeforeColUpd/AfterColUpd non verranno eseguiti .
	'''</summary>
	'''<remarks></remarks>
	Public bNonValidare As Boolean = False
	Public bEndEditET As Boolean = True

	''' <summary>
	'''  Interfaccia alle funzionalità di BF da integrare nel prodotto "ElaborazioneFatture Elettroniche Attive"
	''' </summary>
	''' <remarks></remarks>
	Public ocleBusf As CLEHHBUSF = Nothing

	' Descrizione parametri della ditta caricati nel metodo LeggiParametri
	Public serieDocDefault As String = ""
	Public codMastroFiltro As Integer = 0
	Public giorniLettura As Integer = 0
	Public codDest As String = ""
	Public nomeXmlCert As String = ""
	Public imapAddress As String = ""
	Public imapPort As Integer = 0
	Public userPec As String = ""
	Public pwdPec As String = ""
	Public mailbox As String = ""
	Public indirizzoPec As String = ""
	Public indirizzoSdi As String = ""
	Public strPreavvisoNonConsegna As String = ""
	Public maxDimInBytes As Integer = 0
	Public smtpAddress As String = ""
	Public smtpProtocol As ZalvoLia.GestorePEC.enumProtServerSmtp
	Public smtpPort As Integer = 0
	Public bDittaCorrentePA As Boolean = False

	Public l_idDatiGenerali As New List(Of Integer)

	Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

	Public urlApiDocEasy As String = ""
	Public userApiDocEasy As String = ""
	Public pwdApiDocEasy As String = ""
	Public cedenteIdCodice As String = ""
	Public bGestioneProviderDocEasy As Boolean = False
	Public bGestioneProvider As Boolean = False
	Public bGestioneSFTP As Boolean = False
	Public bApriPrimaNotaDopoGenerazFattDiff As Boolean = False
	Public strCessionarioCommittenteCF As String = ""
	Public strCessionarioCommittentePIVA As String = ""
	Public lNumGGRecuperoEmailFePassive As Integer = 0
	Public strImportType As String = ""
	Public intAcqStartID As Integer = 0
	Public intAcqSingoloIdDoc As Integer = 0
	Public dttModelliFornitore As DataTable
	Public dttStatiContabili As DataTable

	Public Const PARAMETRO_GESTIONE_DOCEASY_ESTESA As String = "gestioneproviderdoceasyestesa"
	Public Const PARAMETRO_GESTIONE_DOCEASY_START_ID As String = "startiddoceasyallineamento"
	Public Const PARAMETRO_FILTRO_DATA_DOCUMENTO As String = "DataDocumentoDefaultFePassive"
	Public Const PARAMETRO_PRIMANOTA_AUTOINTEGRA As String = "BloccaPrimaNotaAutoIntegra"
	Public Const PARAMETRO_WORKFLOW_PROCESSO As String = "WF_ProcessoFEPA"

	''' <summary>
	''' Each name is enclosed in commas, e.g. ",ie_stato,", so a search for ",name," matches
	''' whole names only.
	''' </summary>
	Private strElencoColonneNonModificabili As String = ",ie_stato,ie_legataMano,ie_tipodocbus,ie_contoBus,ie_serieBus,ie_numParBus,ie_serieParBus,ie_dataPar,ie_anno_protocollo,ie_progr_protocollo,ie_codmodellocontabile,ie_datreg,ie_numreg,"
	Public bBloccaPrimaNotaAutoIntegra As Boolean = True
	Private bRemotingApp As Boolean
	Public strRemoteServerApp As String
	Public strRemotePortApp As String
	Public iBackcolor As Integer = 0

	Public Overridable Property ElencoColonneNonModificabiliSeRegistrata() As String
		Get
			Return strElencoColonneNonModificabili
		End Get
		Set(ByVal value As String)
			strElencoColonneNonModificabili = value
		End Set
	End Property

#Region "Metodi Public in ordine alfabetico"

	''' <summary>
	''' Apre il dataset per la visualizzazione della zoom di esploaione documenti importati come fatture elettroniche
	''' </summary>
	''' <remarks></remarks>
	<Obsolete>
	Public Overridable Function ApriElencoFattElettr(ByVal daConto As Integer, ByVal aConto As Integer,
			  ByVal stato As String, ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String,
			  ByVal idSdiFattSpecifica As String, ByVal bEscludiDocumentiCollegati As Boolean, ByRef dsFatt As DataSet) As Boolean

		' Forwards with idStatoContabile -1 and the widest DateTime range for both receipt and
		' document dates.
		Return ApriElencoFattElettr(daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica,
									bEscludiDocumentiCollegati, -1, dsFatt, DateTime.MinValue, DateTime.MaxValue, DateTime.MinValue,
									DateTime.MaxValue)

	End Function

	'''<summary>
	''' Apre il dataset per la visualizzazione della zoom di esploaione documenti importati come fatture elettroniche
	'''</summary>
	'''<remarks></remarks>
	<Obsolete>
	Public Overridable Function ApriElencoFattElettr(ByVal daConto As Integer, ByVal aConto As Integer,
			  ByVal stato As String, ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String,
			  ByVal idSdiFattSpecifica As String, ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer,
			  ByRef dsFatt As DataSet, ByVal daDataRicez As Date, ByVal aDataRicez As Date, ByVal daDataDoc As Date,
			  ByVal aDataDoc As Date) As Boolean

		' Forwards with iAnno 0.
		Return ApriElencoFattElettr(daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica,
									bEscludiDocumentiCollegati, idStatoContabile, dsFatt,
									daDataRicez, aDataRicez, daDataDoc, aDataDoc, 0)

	End Function

	Public Overridable Function ApriElencoFattElettr(ByVal daConto As Integer, ByVal aConto As Integer,
			  ByVal stato As String, ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String,
			  ByVal idSdiFattSpecifica As String, ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer,
			  ByRef dsFatt As DataSet, ByVal daDataRicez As Date, ByVal aDataRicez As Date, ByVal daDataDoc As Date,
			  ByVal aDataDoc As Date, ByVal iAnno As Integer) As Boolean

		Dim ds As New DataSet : Dim strErrore As String = ""

		Try
			' Svuoto il DS prima di ricaricarlo
			RimuoviTabelleDaDsShared()

			' On failure the error text goes to the form as a remote event. dsShared is then
			' left without NOME_TAB, because it was removed above.
			If Not oCldFaep.ApriElencoFattElettr(strDittaCorrente, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano,
					nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, idStatoContabile, ds, strErrore, daDataRicez, aDataRicez,
					daDataDoc, aDataDoc, iAnno) Then
				ThrowRemoteEvent(New NTSEventArgs("", strErrore))
				Return False
			End If

			' Handlers are attached only after the dataset is replaced and defaults are set,
			' so loading rows never triggers column validation.
			dsShared = ds
			dsFatt = dsShared
			oCldFaep.SetTableDefaultValueFromDB(NOME_TAB, dsFatt)
			AssociaEventiADsShared()

			bHasChanges = False ' Per evitare il salvataggio della record che mi è appena stato caricato

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	Public Overridable Function ApriSingolaFattElettr(ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, ByRef dsFatt As DataSet) As Boolean

		Dim ds As New DataSet : Dim strErrore As String = ""
		Try
			' Svuoto il DS prima di ricaricarlo
			RimuoviTabelleDaDsShared()
			If Not oCldFaep.ApriSingolaFattElettr(strDittaCorrente, nomeFattSpecifica, idSdiFattSpecifica, ds, strErrore) Then
				ThrowRemoteEvent(New NTSEventArgs("", strErrore))
				Return False
			End If

			dsShared = ds
			dsFatt = dsShared
			oCldFaep.SetTableDefaultValueFromDB(NOME_TAB, dsFatt)
			AssociaEventiADsShared()

			bHasChanges = False ' Per evitare il salvataggio della record che mi è appena stato caricato

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	Public Overridable Sub RimuoviTabelleDaDsShared()

		Try
			' Svuoto il DS prima di ricaricarlo
			If Me.dsShared Is Nothing Then dsShared = New DataSet
			' Looking up a missing table by name returns Nothing, so the first load does not
			' fail here.
			If Me.dsShared.Tables(NOME_TAB) IsNot Nothing Then Me.dsShared.Tables.Remove(NOME_TAB)

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Sub

	Public Overridable Sub AssociaEventiADsShared()
		Try
			' Handlers are removed before being added, so reloading the list never attaches
			' BeforeColUpdate/AfterColUpdate twice. Removing a handler that is not attached
			' does nothing. Tables(NOME_TAB) must exist, otherwise the error goes to GestErr.
			If dsShared IsNot Nothing Then
				RemoveHandler dsShared.Tables(NOME_TAB).ColumnChanging, AddressOf BeforeColUpdate
				RemoveHandler dsShared.Tables(NOME_TAB).ColumnChanged, AddressOf AfterColUpdate
			End If

			AddHandler dsShared.Tables(NOME_TAB).ColumnChanging, AddressOf BeforeColUpdate
			AddHandler dsShared.Tables(NOME_TAB).ColumnChanged, AddressOf AfterColUpdate


		Catch ex As Exception
			GestErr(ex, Me)

		End Try
	End Sub

	'''<summary>
	''' BeforeColUpdate delle colonne.
	'''</summary>
	'''<remarks></remarks>
	Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

		Dim strErr As String = ""

		Try

			' While unloading, or with bNonValidare set, nothing runs: not even the length
			' check or the marker bookkeeping.
			If bInUnload Then Exit Sub

			If bNonValidare Then Exit Sub

			' An unchanged value is not validated. The upper-cased column name plus ";" is
			' added to strPrevCelValue so that the following AfterColUpdate for the same
			' column also skips its work.
			If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
				strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If

			' Controllo la lungheza dei campi in base a quella della colonna
			If Not CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)

			' Per-column handlers are found by reflection on the lower-cased column name.
			' Column "IE_Stato" calls a public method named "BeforeColUpdate_ie_stato" if one
			' exists. GetMethod matches case-sensitively and only public members, so a
			' differently cased or non-public method is silently never called.
			Dim strMethod As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
			Dim m As Reflection.MethodInfo = Me.GetType().GetMethod(strMethod)
			If m IsNot Nothing Then m.Invoke(Me, New Object() {sender, e})

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Sub

	'''<summary>
	''' AfterColUpdate delle colonne.
	'''</summary>
	'''<remarks></remarks>
	Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

		Try

			If bInUnload Then Exit Sub

			If bNonValidare Then Exit Sub

			' Consumes the marker left by BeforeColUpdate when the value did not change. Only
			' the first "NAME;" occurrence is cut, length + 1 for the semicolon: "IE_STATO;"
			' removes 9 characters. One marker is removed per event, so each unchanged edit
			' skips exactly one AfterColUpdate.
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If

			' Every changed column except fd_idfatt raises GRIAGG to the form, with the
			' payload "table§column".
			If e.Column.ColumnName.ToLower <> "fd_idfatt" Then
				ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
			End If

			' Runs before the column-specific AfterColUpdate method, so with bEndEditET True
			' that method sees the row after EndEdit. Set bEndEditET to False to keep the row
			' in edit mode.
			If bEndEditET Then
				e.Row.EndEdit()
				e.Row.EndEdit()
			End If

			' Eseguo eventuali metodi specifici di colonna
			Dim strMethod As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
			Dim m As Reflection.MethodInfo = Me.GetType().GetMethod(strMethod)
			If m IsNot Nothing Then m.Invoke(Me, New Object() {sender, e})

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Sub

#End Region

#Region "Metodi Public per integrazione con PO"

#Region "Metodi per l'Init e Setup della BusinessForm"
	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object,
							   ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean

		Try
			' Passo il nome della classe dell'entity con le System
			If strNomeDal = "BD__BASE" Then
				strNomeDal = "BDQQFAEP"
			End If

			MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")

			' Risolvo il cast degli oggetti DAL
			oCldFaep = CType(ocldBase, CLDQQFAEP)
			oCldFaep.Init(oApp)

			' Fills the ocleBusf field through ByRef. On failure Init returns False and
			' parameters are not read.
			If Not IstanziaEntityBusf(ocleBusf) Then
				' Gestione dell'eccezzione nella funzione IstanziaEntityBusf
				Return False

			End If

			' METODI DI LETTURA DEI PARAMETRI GENERALI
			LeggiParametri()

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try
	End Function

	Public Overridable Function Init_BusinessFile() As Boolean
		Try
			' If the business file is not up to date, the provider parameters are not read.
			If Not ocleBusf.IsBusinessFileAggiornato() Then
				Return False
			End If

			LeggiParametriProvider()

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	Public Overridable Function Init_ModuliLicenza() As Boolean

		Try

			' The caller form's Text is the key for reserving licence modules.
			' Release_ModuliLicenza must use the same text.
			If Not ocleBusf.ImpegnoModuliLicenzaUtente(ocleBusf.FormChiamante.Text) Then
				Return False
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try
	End Function

	Public Overridable Function Release_ModuliLicenza() As Boolean

		Try
			Return ocleBusf.EliminaImpegnoModuliLicenzaUtente(ocleBusf.FormChiamante.Text)

		Catch ex As Exception
			GestErr(ex, Me)

		End Try
	End Function

	Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean

		Return ocleBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)

	End Function

#End Region

#Region "Metodi per la gestione dei parametri generali e della ditta"
	''' <summary>
	''' Verifica che se la release binaria BEXX_ è uguale a strVersioneDll se non è uguale richiede la sua versione nuova e ne controlla
	''' la validià.
	''' </summary>
	''' <param name="strNomeDll">Nome della dll per cui richiedere l'aggiornamento, e.g. BEPJ_FEPA_PROVIDERS, senza estensione.</param>
	''' <param name="strVersioneDll">Versione binaria della dll, e.g. v9.0.0.0</param>
	''' <param name="strNuovaVersioneDll">Parametro valorizzato con la versione nuova in caso la vecchia non sia aggiornata.</param>
	''' <param name="bEseguiRiavvio">
	''' Parametro valorizzato a vero se la versione presente è minore di quella richiesta (quindi è stata scaricata e copiata
	''' in DllDir). Flaggato True se è richiesto il recycling del server e dell'applicativo, e.g. se l'nstallazione della 
	''' dll nuova copiata in DllDir necessita il recycling.
	''' </param>
	''' <returns>TRUE, Versione aggiornata | FALSE, Nessuna Versione aggiornata</returns>
	''' <remarks>
	''' Questo metodo viene utilizzato dalla Util_prg per l'aggiornamento della dll_integr_P_O_FEPA_.
	''' </remarks>
	Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String,
	  ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
		Return ocleBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
	End Function

	''' <summary>
	''' Inserisce i parametri FE per strDittaCorrente.
	''' </summary>
	''' <returns>Restituisce TRUE se è andato a buon fine, FALSE se controlli non superati.</returns>
	''' <remarks></remarks>
	Public Overridable Function AggiornaParametriFe() As Boolean
		Return Me.ocleBusf.AggiornaParametriFe(strDittaCorrente)
	End Function

#End Region

#Region "Metodi per la gestione degli stati della fattura fornitore"

#Region "Metodi per la gestione delle fatture elettroniche passive"
	Public Overridable Function LeggiFeContab(ByVal idDatiGenerali As Integer, ByRef tm_numregef As Integer, ByRef tm_datregef As Date) As Boolean
		Return oCldFaep.LeggiFeContab(idDatiGenerali, tm_numregef, tm_datregef)
	End Function

	Public Overridable Function AggiornaFaepContab(ByVal idDatiGenerali As Integer, ByVal tm_numregef As Integer, ByVal tm_datregef As DateTime) As Boolean
		Return oCldFaep.AggiornaFaepContab(strDittaCorrente, idDatiGenerali, tm_numregef, tm_datregef)
	End Function

	''' <summary>
	''' Instanzia la classe CLEHHBUSF
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function IstanziaEntityBusf(ByRef ocleBusf As CLEHHBUSF) As Boolean
		Dim strErrore As String = "" : Dim oObj As Object = Nothing

		Try
			' Istanzio la classe CLEHHBUSF
			RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

			If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFAEP", "BEHHBUSF", oObj, strErrore) Then
				ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity busf:" & vbCrLf & "|" & strErrore & "|"))
				Return False
			End If
			ocleBusf = CType(oObj, CLEHHBUSF)
			' Remove then Add keeps a single subscription if the same instance is passed
			' again.
			RemoveHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			AddHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF

			If Not ocleBusf.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then
				Return False
			End If

			' Set only after a successful Init, so a failed busf entity never points back to
			' this one.
			ocleBusf.Entity = Me

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
		Select Case e.TipoEvento
			' Both question types use the Yes-default dialog. The answer is returned to the
			' sender in RetValue as "YES" or "NO".
			Case "MSG_NOYES", "MSG_YESNO"
				If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = DialogResult.Yes Then
					e.RetValue = "YES"
				Else
					e.RetValue = "NO"
				End If
			' Deliberately swallowed here; any other event type is forwarded unchanged.
			Case "IstanziaIntegrBF|"
				'Gestito nel metodo Init_businessfile
			Case Else
				' Nel resto dei casi passo in giro l'evento remoto in su senza cambiargli nulla
				ThrowRemoteEvent(e)
		End Select
	End Sub


	Public Overridable Function GetDatiCombo(ByVal codditt As String, ByRef ds As DataSet, ByRef strErrore As String) As Boolean
		' The DAL always receives a dataset instance, even when the caller passes Nothing.
		If ds Is Nothing Then ds = New DataSet

		Return oCldFaep.GetDatiCombo(codditt, ds, strErrore)
	End Function


	Public Overridable Function GetModelliDati(ByVal codditt As String, ByRef ds As DataSet,
											   ByRef strErrore As String, ByRef codconto As Integer, ByVal pTipoDocumentoBus As String) As Boolean
		If ds Is Nothing Then ds = New DataSet

		' dttModelliFornitore is replaced only on success; on failure it keeps the previous
		' table.
		If oCldFaep.GetModelliDati(codditt, ds, strErrore, codconto, pTipoDocumentoBus) Then
			dttModelliFornitore = ds.Tables("MODFORN")
			Return True
		Else
			Return False
		End If

	End Function

	Public Overridable Function GetModelliSQL(ByRef codditt As String, ByRef codconto As Integer, ByVal pTipoDocumentoBus As String) As String
		Return oCldFaep.GetModelliSQL(codditt, codconto, pTipoDocumentoBus)
	End Function

	Public Overridable Function GetModelliSQLZoom_select() As String
		Return oCldFaep.GetModelliSQLZoom_select
	End Function

	Public Overridable Function GetModelliSQLZoom_Where(ByRef codditt As String) As String
		Return oCldFaep.GetModelliSQLZoom_Where(codditt)
	End Function

	Public Overridable Function IsValidModel(ByRef dsModelli As DataSet, ByVal pModelloContabile As Integer, ByVal pConto As Integer, ByVal pTipoDocumentoBus As String) As Boolean
		Try
			' A model matches when it belongs to the account or is generic (mf_codconto=0) and
			' has the requested document type. Example: model 5, account 100, type "A" matches
			' rows with mf_codconto 100 or 0. Any error, including a missing MODFORN table,
			' gives False.
			If dsModelli.Tables("MODFORN").Select(String.Format("tb_codmodello={0} AND (mf_codconto={1} OR mf_codconto=0) AND tb_tipodocumento={2}", pModelloContabile, pConto, CStrSQL(pTipoDocumentoBus))).Length > 0 Then
				Return True
			End If
			Return False
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Overridable Function SetParamFE(ByVal strDitta As String, ByVal strCodice As String, ByRef strValore As String) As Boolean
		Return Me.oCldFaep.SetParamFE(strDitta, strCodice, strValore)
	End Function

	Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
		Return Me.oCldFaep.GetParamFE(strDitta, intAnno, strCodice, strValore, strDescrizione, strGruppo)
	End Function

	''' <summary>
	''' Carica i sttings relativi alla ditta
	''' </summary>
	''' <returns>TRUE, lettura effettuata senza errori. 
	''' FALSE, errore</returns>
	''' <remarks></remarks>
	Public Overridable Function LeggiParametri() As Boolean

		Dim pvlSetting As String = ""

		Try
			' Lettura parametri da settings per gestione fatture elettroniche (Ciclo Passivo)
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "SerieDocDefault", " ", " ", " "))
			' An empty setting becomes a single space, so serieDocDefault is never "".
			serieDocDefault = IIf(pvlSetting = "", " ", pvlSetting).ToString	' Correggo ' se è stringa vuota
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "CodMastroFiltro", "0", " ", "0"))
			codMastroFiltro = NTSCInt(pvlSetting)
			' Lettura parametri da settings per gestione FatturaPA - Cedente
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "GestioneProviderDocEasy", "0", " ", "N"))
			' Only "S", in any case, enables the option; every other value means disabled.
			bGestioneProviderDocEasy = CType(IIf(pvlSetting.ToUpper = "S", True, False), Boolean)
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_GestioneProvider", "0", " ", "N"))
			bGestioneProvider = CType(IIf(pvlSetting.ToUpper = "S", True, False), Boolean)

			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_DittaCorrentePA", "", " ", "N"))
			If Not String.IsNullOrEmpty(pvlSetting) AndAlso pvlSetting.ToUpper = "S" Then
				bDittaCorrentePA = True
			End If

			'-------------------- INIZIO sezione di lettura di parametri che se MANCANO creano problemi --------------------
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_GestioneSFTP", "0", " ", "N"))
			bGestioneSFTP = CType(IIf(pvlSetting.ToUpper = "S", True, False), Boolean)

			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_ApriPrimaNotaDopoGenerazFattDiff", "0", " ", "N"))
			bApriPrimaNotaDopoGenerazFattDiff = CType(IIf(pvlSetting.ToUpper = "S", True, False), Boolean)

			' BEGIN  --- COLORE IN CUI COLORARE LE RIGHE DELL'ELENCO CON STATO "NON ASSEGNATO" ------------------------------------------' 
			pvlSetting = NTSCStr(oCldFaep.GetSettingBus("BSQQFAEP", "VELTADEX_OPZIONI", ".", "ColoreDefaultNonAssegnato", "0", " ", ""))
			' On first use the default colour is written back, so later reads return a stored
			' value.
			If pvlSetting.Trim = "" Then
				pvlSetting = NTSCStr(13369046)
				oCldFaep.SaveSettingBus("BSQQFAEP", "VELTADEX_OPZIONI", ".", "ColoreDefaultNonAssegnato", pvlSetting, " ", False, False, False)
			End If
			iBackcolor = NTSCInt(pvlSetting)
			' FINE   --- COLORE IN CUI COLORARE LE RIGHE DELL'ELENCO CON STATO "NON ASSEGNATO" ------------------------------------------' 


			' Lettura partita iva e codice fiscale del cessionario committente
			Dim dttTabanaz As New DataTable
			oCldFaep.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dttTabanaz)
			' Company VAT number and tax code are taken only when exactly one row comes back;
			' otherwise the previous values stay.
			If dttTabanaz.Rows.Count = 1 Then
				If dttTabanaz.Rows(0).Item("tb_azpiva") IsNot DBNull.Value Then
					strCessionarioCommittentePIVA = NTSCStr(dttTabanaz.Rows(0).Item("tb_azpiva")).Trim()
				End If
				If dttTabanaz.Rows(0).Item("tb_azcodf") IsNot DBNull.Value Then
					strCessionarioCommittenteCF = NTSCStr(dttTabanaz.Rows(0).Item("tb_azcodf")).Trim()
				End If
			End If
			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	'''<summary>
	''' Carica altri parametri da mettere nelle variabili
	'''</summary>
	'''<returns>TRUE, lettura effettuata senza errori. 
	''' FALSE, errore</returns>
	'''<remarks></remarks>
	Public Overridable Function LeggiParametriProvider() As Boolean

		Dim intImapSSL As Integer = 0

		Try
			' Parametri per la ditta nella chiave di registro Se non sono registrati, vengono inizializzati ad un valore di default
			ocleBusf.FattElettrPassive_NumeroGiorniRecuperoEmail(strDittaCorrente, giorniLettura)

			' Valorizzazione dei parametri delle variabili locali
			If Not ocleBusf.FattElettrPassive_GetParametri(strDittaCorrente, codDest, nomeXmlCert, imapAddress, imapPort, userPec, pwdPec, mailbox,
									indirizzoPec, indirizzoSdi, strPreavvisoNonConsegna, maxDimInBytes, smtpAddress, smtpPort, intImapSSL) Then
				Return False
			End If

			' Only 0 means plain SMTP; any other value of the SSL flag selects SMTP over SSL.
			If intImapSSL = 0 Then
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.NESSUNO
			Else
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.SSL
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)

		End Try

	End Function

	Public Overridable Function EsecuzioneImportFE_PassiveManuale(ByVal bBatch As Boolean, ByRef msgErrore As String) As Boolean

		Dim ls As New List(Of String)
		Dim strPathFatture As String = ""

		' The import folder is mandatory, the processed-files folder is optional but must
		' exist when set. Checks stop at the first failure, so msgErrore holds one message.
		strPathFatture = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "PathImportFE_Manuale", "", " ", ""))
		If strPathFatture = "" Then
			ls.Add("Nessun Path per import fatture elettroniche passive  impostato. Controllare la chiave di registro: 'PathImportFE_Manuale'")
			scriviSegnalazioni(msgErrore, ls)
			Return False
		End If
		Dim stampePath As String = ""


		stampePath = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "PathImportFE_Manuale_Elaborati", "", " ", ""))
		If stampePath <> "" AndAlso Not IO.Directory.Exists(stampePath) Then
			ls.Add("Il path impostato per i file elborati nell'import massivo delle fatture elttroniche passive non esiste o non è raggiungibile. " & _
			"PathImportFE_Manuale_Elaborati: '" & stampePath & "'")
			scriviSegnalazioni(msgErrore, ls)
			Return False
		End If


		If Not IO.Directory.Exists(strPathFatture) Then
			ls.Add("Il path impostato per l'import massivo delle fatture elttroniche passive non esiste o non è raggiungibile. (chiave PathImportFE_Manuale) " & _
			 " Path impostato: '" & strPathFatture & "'")
			scriviSegnalazioni(msgErrore, ls)
			Return False
		End If
		Return True
	End Function


#End Region

#End Region

#End Region

	Private Sub scriviSegnalazioni(ByRef msgErrore As String, ByVal sErrori As List(Of String))
		' Messages are joined with the platform newline; an empty list gives "".
		msgErrore = String.Join(Environment.NewLine, sErrori)
	End Sub

End Class
