' Turns the selected rows of an incoming document table into accounting registrations. For each
' row it builds a registration model through the CLEHHBUSF entity, opens a new registration in the
' CLECGPRIN entity and fills the shared DataSet tables (PRINOT, MOVIVA, PRIANA or PRIANA2, SCADEN,
' PNNOTE) before saving. Init must run first: it loads the data layer, creates both entities and
' the LogHandler, reads settings and reads which cost-accounting module is active, which later
' decides how analytic rows are written. Elabora hands the table to CreaRegContab, which calls the
' BE_ helpers in a fixed order: prepare, new registration, add rows, save. Most errors go to the
' log tagged with the current document number, so many per-document failures skip only that
' document.
Imports System
Imports System.Data
Imports System.Reflection

Public Class CLEQQREMF
	Inherits CLE__BASE

#Region "Dichiarazioni"
	''' <summary>
	''' Data layer used by this class, obtained in Init by casting the base data object; the log
	''' handler is also bound to it.
	''' </summary>
	Public oCldRemf As CLDQQREMF
	''' <summary>
	''' Registration entity that owns the registration state (header fields, protocol numbers, sign
	''' of the customer/supplier account) which the BE_ methods drive through its validation calls.
	''' </summary>
	Public oClePrin As CLECGPRIN
	''' <summary>
	''' Entity that compiles registration models from document rows, supplies registration dates and
	''' checks the cost-accounting module; it receives a back-reference to this class in
	''' IstanziaEntityBusf.
	''' </summary>
	Public oCleBusf As CLEHHBUSF
	''' <summary>
	''' Log writer used by nearly every method; it is Nothing until InitExt creates it, so the error
	''' handlers that test it fall back to the standard error handler.
	''' </summary>
	Public oLog As LogHandler
	Private bDebug As Boolean
	Private nTipoOperazioneAlert As Integer
	Private nEventoAlert As Integer
	Private nCodiceAlert As Integer
	Private strTipoMsgAlert As String
	Private bUsaTransazioni As Boolean
	Private bSuspendColUpdate_Forza As Boolean
	Private bInPreviewElabora As Boolean
	''' <summary>
	''' Number of the document being processed, taken from ie_numDoc in CreaRegContab and attached
	''' to log entries as their reference.
	''' </summary>
	Private _currentDoc As String
	''' <summary>
	''' Read in LeggiRegistro; together with bRegistrazIva it decides whether AggiungiRigaIvaInded
	''' proposes a non-deductible IVA row.
	''' </summary>
	Private bProponiIvaInded As Boolean = False

	''' <summary>
	''' Only one operation exists; its name text is the operation label written with log entries and
	''' the key passed to UnlockExec.
	''' </summary>
	Public Enum TipoOperazioneEnum As Integer
		REGISTRAZIONE = 0
	End Enum

	''' <summary>
	''' Receives the module code during Init; CreaRegContab compares it with "CA" and "CADC" to
	''' choose the analytic rows for each document.
	''' </summary>
	Public strModuloCA_Attivo As String = ""
	''' <summary>
	''' Per-document copy of the active module: "CA" follows the module directly, while "CADC" is
	''' set only when that module's year is active for the registration date.
	''' </summary>
	Public strDocCA_Attivo As String = ""

	''' <summary>
	''' Working DataSet of the registration in progress; BE_PreparaAmbiente replaces it with a new
	''' one for every document and the registration entity's Apri fills it.
	''' </summary>
	Public dsSharedPrin As DataSet = Nothing

	''' <summary>
	''' Payment and bank codes reset in BE_NuovaRegistrazione before each registration and passed to
	''' edConto_Validated when the customer/supplier account is set.
	''' </summary>
	Public nCodPagaFrom As Integer = 0
	Public nCodBancFrom As Integer = 0
	''' <summary>
	''' Both flags are reset to False at the start of every new registration.
	''' </summary>
	Public bRegistrazioneCollegataAPagcomp As Boolean = False
	Public bRegistrazioneCollegataAPrincpag As Boolean = False

	Public ReadOnly Property Debug As Boolean
		Get
			Return bDebug
		End Get
	End Property

	''' <summary>
	''' Returns False if the base data layer cannot be set up through InitExt or if the
	''' cost-accounting check fails; the caller should not process documents after a False.
	''' </summary>
	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
		' Swapping the default data layer name before MyBase.Init makes the base build the data
		' object that is cast to CLDQQREMF just below; without it the cast would fail.
		If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQREMF"
		MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
		oCldRemf = CType(ocldBase, CLDQQREMF)
		oCldRemf.Init(oApp)
		Me.InitExt(oCleLbmenu)


		' Settings are read after InitExt because LeggiRegistro uses the data layer.
		Call LeggiRegistro()

		'controllo se è attivo il modulo CADC
		Dim Errore As String = ""
		' The check must succeed for Init to succeed; an error text, when given, is logged before
		' returning False.
		If Not oCleBusf.FaepCADC_LeggiAbilitazioneCA(strModuloCA_Attivo, Errore) Then

			If Errore <> "" Then
				oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, Errore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString)
			End If

			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Creates the registration entity, the log handler and the CLEHHBUSF entity in that order; any
	''' False stops the chain. If an exception occurs, the method returns the Boolean default,
	''' False, after logging.
	''' </summary>
	Public Overridable Function InitExt(ByRef oCleLbmenu As Object, Optional ByVal bFiller1 As Boolean = False, Optional ByVal strFiller1 As String = "", Optional ByVal strFiller2 As String = "") As Boolean

		Dim strErrore As String = ""

		Try

			Dim oEntity As Object = Nothing
			If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQREMF", "BECGPRIN", oEntity, strErrore) Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128490899411166067, "ERRORE in fase di creazione Entity:" & vbLf & "|" & strErrore & "|"))
				Return False
			End If
			oClePrin = oEntity
			' Removing the handler before adding it keeps a repeated InitExt from subscribing
			' twice, which would log every entity event twice.
			RemoveHandler oClePrin.RemoteEvent, AddressOf GestisciEventiEntityPrin
			AddHandler oClePrin.RemoteEvent, AddressOf GestisciEventiEntityPrin
			If Not oClePrin.Init(oApp, oScript, oCleLbmenu, "TABPAGA") Then Return False

			'istanzio la classe dle log
			oLog = New LogHandler
			If Not oLog.Init(oApp, oScript, oCleLbmenu, "TABPAGA") Then Return False
			oLog.InitExt(oCldRemf)

			' The log table name comes from the settings, with LANBERIA_FEPA_RegLog as the default.
			oLog.LogTableName = ocldBase.GetSettingBus("BNQQREMF", "Opzioni", ".", "LogTableName", "LANBERIA_FEPA_RegLog", " ", "LANBERIA_FEPA_RegLog")

			If Not IstanziaEntityBusf(oCleBusf) Then Return False

			Return True

		Catch ex As Exception
			If oLog IsNot Nothing Then
				'Gestione dell'errore non standard
				Dim st As New StackTrace(ex, True)
				' The location is built from the type name, the method name and the last seven
				' characters of the stack trace text with line breaks removed.
				strErrore &= "Modulo:" & Me.GetType.ToString & " - Metodo:" & MethodBase.GetCurrentMethod.Name & " - Linea:" & Microsoft.VisualBasic.Right(st.ToString, 7).Replace(Chr(13) & Chr(10), "") & " - Error:" & ex.Message & vbCrLf

				oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString)
			Else
				'Gestione degli errori standard
				CLN__STD.GestErr(ex, Me, strErrore)
			End If
		End Try

	End Function

	''' <summary>
	''' Loads the business-function entity dynamically and returns it through the ByRef parameter;
	''' on any failure the method returns False.
	''' </summary>
	Public Overridable Function IstanziaEntityBusf(ByRef oCleBusf As CLEHHBUSF) As Boolean

		Dim strErrore As String = ""

		Try
			Dim oEntity As Object = Nothing

			' The assembly-resolve handler is registered before the DLL is loaded so that
			' dependencies of the entity can be found; remove-then-add avoids a duplicate
			' subscription.
			RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

			If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFAEP", "BEHHBUSF", oEntity, strErrore) Then

				ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity busf:" & vbLf &
																  "|" & strErrore & "|"))
				Return False
			End If

			oCleBusf = oEntity

			RemoveHandler oCleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			AddHandler oCleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			If Not oCleBusf.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then Return False
			' Gives the entity a back-reference to this class.
			oCleBusf.Entity = Me
			Return True

		Catch ex As Exception

			'Gestione degli errori standard
			CLN__STD.GestErr(ex, Me, strErrore)

		End Try

	End Function

	''' <summary>
	''' Handles events raised by the CLEHHBUSF entity: yes/no questions are shown with Yes as
	''' default and answered through e.RetValue, while "MSG_NOYES" and "IstanziaIntegrBF|" are
	''' consumed without action. Any other event is forwarded to this class's own listeners.
	''' </summary>
	Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
		Select Case e.TipoEvento
			Case "MSG_NOYES"
			Case "MSG_YESNO"
				If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = System.Windows.Forms.DialogResult.Yes Then
					e.RetValue = "YES"
				Else
					e.RetValue = "NO"
				End If
			Case "IstanziaIntegrBF|"
			Case Else
				ThrowRemoteEvent(e)
		End Select
	End Sub

	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Legge i valori dal registro e li inizializza.
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub LeggiRegistro()

		Try

			' The stored text must convert to Boolean; the default "0" means off. A value that
			' fails conversion is reported by GestErr and leaves bDebug unchanged.
			bDebug = CType(ocldBase.GetSettingBus("BNQQREMF", "Opzioni", ".", "Debug", "0", " ", "0"), Boolean)

			' Any non-zero integer in the setting turns the proposal on.
			bProponiIvaInded = CLN__STD.NTSCInt(ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "ProponiIvaInded", "0", " ", "0")) <> 0

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub

	Public Overridable Sub ScriviRegistro()

	End Sub

	''' <summary>
	''' Converts registration-entity events into log entries for the current document: an empty
	''' event type is an error, MSG_INFO is a warning, and other types with a message are warnings.
	''' Line breaks are removed so each message fits one log row. Among message-less events only
	''' "CALC_SCAD:" is logged, as a missing-due-dates error; the rest are dropped.
	''' </summary>
	Public Overridable Sub GestisciEventiEntityPrin(ByVal sender As Object, ByRef e As NTSEventArgs)
		Try
			Select Case e.TipoEvento
				Case ""
					If e.Message <> "" Then
						oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, e.Message.Replace(Chr(13) & Chr(10), ""), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					End If
				Case "MSG_INFO"
					If e.Message <> "" Then
						oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, e.Message.Replace(Chr(13) & Chr(10), ""), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					End If
				Case Else
					If e.Message <> "" Then
						oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, e.Message.Replace(Chr(13) & Chr(10), ""), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					Else
						Select Case e.TipoEvento
							Case "CALC_SCAD:"
								oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, String.Format("Nessuna scadenza impostata, necessario ricalcolo scadenze - Tipo evento: {0}.", e.TipoEvento), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
								Exit Sub
						End Select
					End If
			End Select
		Catch ex As Exception
			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, CLN__STD.GestError(ex, Me, , oApp.InfoError, , False), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Legge il valore del campo "an_blocco" di un cliente
	''' </summary>
	''' 
	''' <param name="nConto">Codice Conto </param>
	''' <returns>Valore di AN_BLOCCO</returns>
	''' -----------------------------------------------------------------------------
	Public Overridable Function GetBloccoCliente(ByVal nConto As Integer, Optional ByVal dbConn As System.Data.Common.DbConnection = Nothing) As String

		Dim dttAnagra As New DataTable
		Dim StrBlocco As String = "N"

		Try
			'Controllo di esistenza del codice	
			ocldBase.ValCodiceDb(nConto.ToString, oApp.Ditta, "ANAGRA", "N", "", dttAnagra, , , , dbConn)

			If dttAnagra.Rows.Count > 0 Then
				StrBlocco = dttAnagra.Rows(0).Item("an_blocco").ToString
			End If

		Catch ex As Exception
			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, CLN__STD.GestError(ex, Me, , oApp.InfoError, , False), CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
		End Try

		Return StrBlocco
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Legge la descrizione da una tabella passata
	''' </summary>
	'''  
	''' <param name="Codice">codice del valore cercato</param>
	''' <param name="TipoCod">tipo Codice da leggere</param>
	''' <param name="NomeTab">tabella da leggere</param>
	''' <param name="Filter1">eventuali filtri aggiuntivi</param>
	''' -----------------------------------------------------------------------------
	Public Overridable Function ValCodiceDB(ByVal Codice As String, ByVal TipoCod As String, ByVal NomeTab As String, Optional ByVal Filter1 As String = "") As String
		ValCodiceDB = String.Empty
		Try
			'chiamo la funzione per controllare la ValCodice
			If Not ocldBase.ValCodiceDb(Codice, strDittaCorrente, NomeTab, TipoCod, ValCodiceDB, Nothing, Filter1, "", "") Then

				'Preparo il messaggio di errore:
				ThrowRemoteEvent(New NTSEventArgs("", "Codice inesistente!"))

			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me)
		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Abilita Debug
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub AbilitaDebug()

		Try

			bDebug = True

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Disattiva Debug
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub DisabilitaDebug()

		Try

			bDebug = False

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub

#Region " Log System "

	''' <summary>
	''' Releases the execution lock held under the operation name; nothing happens if the log
	''' handler was never created.
	''' </summary>
	Public Sub UnlockProcedure(ByVal TipoProcedura As TipoOperazioneEnum)

		Try

			If Not oLog Is Nothing Then
				oLog.UnlockExec(Nothing, TipoProcedura.ToString, True)
			End If

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	Public Overridable Sub GetBusinessUsers(ByRef dttUsers As DataTable)

		Try
			oCldRemf.GetBusinessUsers(dttUsers)

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Inserisce un messaggio di log
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub PutLog(ByVal strTipo As String, ByVal strMessaggio As String)

		Try

			If Not oLog Is Nothing Then
				Select Case strTipo
					Case "INF" : oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_INF, strMessaggio, "", _currentDoc)
					Case "ERR" : oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strMessaggio, "", _currentDoc)
					Case "WAR" : oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, strMessaggio, "", _currentDoc)
				End Select
			End If

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Carica lo storico dei messaggi di log
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub GetLogTable(ByRef dttLogTable As DataTable)

		Try

			' Without a log handler the caller's table is left as it was.
			If oLog Is Nothing Then Exit Sub
			dttLogTable = oLog.LogTable

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Resetta la tabella del log
	''' </summary>
	''' 
	''' -----------------------------------------------------------------------------
	Public Overridable Sub ResetLogTable(ByRef dttLogTable As DataTable)

		Try

			If oLog Is Nothing Then Exit Sub
			' The table is cleared first and then handed back, so the caller gets the emptied
			' table.
			oLog.ResetLogTable()
			dttLogTable = oLog.LogTable

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
	''' <summary>
	''' Passes the date/time range and optional filters straight to the log handler, which loads the
	''' stored log history.
	''' </summary>
	Public Overridable Sub CaricaStoricoLog(ByVal dtDaData As DateTime, ByVal strDaOra As String, ByVal dtAData As DateTime, ByVal strAOra As String, Optional ByVal strUtente As String = "", Optional ByVal strRiferimenti As String = "", Optional ByVal bOptimisticSearch As Boolean = False)

		Try

			oLog.CaricaStoricoLog(dtDaData, strDaOra, dtAData, strAOra, strUtente, strRiferimenti, bOptimisticSearch)

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub
#End Region


#Region "Funzioni e Sub sviluppate dai clienti"

#End Region

#End Region

#Region "Funzioni e Sub di Elabora"

	''' <summary>
	''' Processes the given documents for the current company and returns the result of
	''' CreaRegContab.
	''' </summary>
	Public Overridable Function Elabora(dttDocs As DataTable) As Boolean

		Dim Ok As Boolean = True

		Try

			Ok = Me.CreaRegContab(strDittaCorrente, dttDocs)

		Catch ex As Exception
			'Gestione dell'errore non standard
			Dim st As New StackTrace(ex, True)
			Dim strErrore As String = "Modulo:" & Me.GetType.ToString & " - Metodo:" & MethodBase.GetCurrentMethod.Name & " - Linea:" & Microsoft.VisualBasic.Right(st.ToString, 7).Replace(Chr(13) & Chr(10), "") & " - Error:" & ex.Message & vbCrLf

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString)
		End Try

		Return Ok

	End Function

	''' <summary>
	''' Main loop: for each row whose xx_sel is 'S' it checks the document, compiles a registration
	''' model, opens a registration, adds IVA, non-deductible IVA, offset-account, analytic and
	''' due-date rows, sets the external document number and saves. Per-document problems are logged
	''' and the document is skipped; a failure to prepare or open a registration, or any exception,
	''' returns False and stops the remaining documents. True means the loop finished, even if
	''' single documents failed.
	''' </summary>
	Public Overridable Function CreaRegContab(ByVal strDitta As String, ByVal dttDocs As DataTable) As Boolean

		Dim strDatreg As String = "01/01/1900"
		Dim DataReg As Date
		Dim strDatComIva As String = "01/01/1900"
		Dim DataComIva As Date
		Dim Dtb_Giri() As DataRow = Nothing

		Dim nCausale As Integer = 0
		Dim nCodCF As Integer = 0
		Dim nCodEsercizio As Integer = 0
		Dim strSerieDocumento As String = ""
		Dim nNumeroDocumentoPartita As Integer = 0

		Dim nNumeroRegistrazione As Integer = 0
		Dim dtDataDocumento As DateTime
		Dim nRigaReg As Integer = 0
		Dim strErrore As String = ""

		Dim strDescrAggRigoRegistr As String = ""

		Try

			'query per recuperare le tipologie dei documenti
			Dtb_Giri = dttDocs.Select("xx_sel = 'S'")

			Dim dttDitta As New DataTable
			' The company row is needed later to read tb_escomp; without it nothing is registered.
			If Not ocldBase.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttDitta) Then
				strErrore = Me.GetType().ToString & ":" & MethodBase.GetCurrentMethod.Name & ":" & "ERRORE in fase di lettura dati ditta:" & strDitta
				oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString)
				oClePrin = Nothing
				Return False
			End If

			For Each dtrEstrProgg As DataRow In Dtb_Giri

				' Set first so that every log entry for this document, including the skip messages
				' below, carries its number.
				_currentDoc = dtrEstrProgg("ie_numDoc").ToString()
				'se è già stato registrato
				If dtrEstrProgg("xx_registrata").ToString = "S" Then
					oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, "Documento non registrabile in quanto già registrato in contabilità.", CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					Continue For
				End If

				'se non è associato ad un modello di registr automatica
				If dtrEstrProgg("xx_regauto").ToString = "N" Then
					oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, "Documento non registrabile in quanto non associato ad un modello di registrazione automatica.", CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					Continue For
				End If

				Dim dImponibile As Decimal = 0
				Dim dImposta As Decimal = 0

				Dim objPrinotaModel As FAEP_ModelloRegistrazionePrimaNota = Nothing
				Dim tipoDoc As String = String.Empty

				' Sign multiplier for the analytic amounts; it becomes -1 once the document type
				' is "N" and is reset for each document.
				Dim y As Integer = 1

				strErrore = String.Empty

				'in base al modello di registraz contabile determino se
				'la causale che m'interessa è di IVA

				DataReg = oCleBusf.PrimaNota_GetDataReg(dtrEstrProgg("ie_datreg").ToString, dtrEstrProgg("ie_codModelloContabile"), strErrore)

				If Not String.IsNullOrEmpty(strErrore) Then

					oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
					Continue For

				End If

				'"N"=FATTELETTR/2017-08-02/non gestiamo nota accredito verso fornitore

				If strModuloCA_Attivo = "CA" Then strDocCA_Attivo = strModuloCA_Attivo

				' With CADC the analytic rows are written only if that module's year is active for
				' the registration date. If the check fails with an error text the document is
				' skipped; without one it is registered without analytic data.
				If strModuloCA_Attivo = "CADC" Then

					strDocCA_Attivo = ""
					If oCleBusf.FaepCADC_IsModuloCADC_Escomp_Attivo(strDittaCorrente, DataReg, strErrore) Then
						strDocCA_Attivo = "CADC"
					Else
						'Se non c'è l'esercizio attivo non registro
						If strErrore <> "" Then
							oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
							Continue For
						End If
					End If
				End If

				'chiamo la business per la creazione della Registrazione Contabile

				DataComIva = CLN__STD.NTSCDate(dtrEstrProgg("ie_dtcomiva"))
				strDatComIva = DataComIva.ToString("dd/MM/yyyy")

				nNumeroRegistrazione = CLN__STD.NTSCInt(dtrEstrProgg("ie_numreg"))
				strDatreg = DataReg.ToString("dd/MM/yyyy")

				' Read for each document and passed to the model compilation.
				Dim bPartitaFattureDaDatdoc As Boolean = CLN__STD.NTSCInt(ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "PartitaFattureDaDatdoc", "0", " ", "0")) <> 0

				strErrore = ""
				Dim bCompil As Boolean = False
				' Compiles the registration model from the document row; the model carries the
				' account, document and partita data, IVA codes, offset accounts and due dates
				' used below.
				bCompil = oCleBusf.PrimaNota_CompilaModelloRegistrazione(CLN__STD.NTSCInt(dtrEstrProgg("ie_codModelloContabile")), DataReg, bPartitaFattureDaDatdoc, dtrEstrProgg, objPrinotaModel, strDocCA_Attivo, strErrore)

				' Errors or warnings on the model stop this document; the error text is logged, or
				' the warning text when there is no error text.
				If objPrinotaModel.HasErrors Or objPrinotaModel.HasWarnings Then
					Dim strErr As String = objPrinotaModel.ErrorString

					If strErr.Trim = "" Then
						strErr &= objPrinotaModel.WarningString
					End If

					oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErr, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
				Else

					' A compile that fails without recorded errors or warnings skips the document
					' silently.
					If Not bCompil Then
						Continue For
					Else
						nCodCF = objPrinotaModel.Conto
						strSerieDocumento = objPrinotaModel.SerieDocumento
						nNumeroDocumentoPartita = objPrinotaModel.NumeroDocBus

						dtDataDocumento = objPrinotaModel.DataDocumento
						' The year used in the partita duplicate check is the year of the document
						' date, not of the registration date.
						nCodEsercizio = Year(dtDataDocumento)

						nCausale = objPrinotaModel.Causale

						'Controllo che la partita non sia già in BusinessOne
						'fattureleettroniche

						Dim strPartitaEsistente As String = String.Empty

						' A False result means a matching registration or partita already exists;
						' the document is logged as already entered and skipped.
						If Not oCldRemf.ControllaPartitaInBusiness(strDittaCorrente,
																	 nCodCF,
																	 nCodEsercizio,
																	  strSerieDocumento,
																	   nNumeroDocumentoPartita,
																	   nCausale,
																	   nNumeroRegistrazione,
																	   DataReg) Then

							strPartitaEsistente = "ERRORE!Registrazione: n° " & nNumeroRegistrazione & " del " & DataReg.ToString("dd/MM/yyyy") &
										" già inserita. Conto: " & nCodCF &
										" - Partita Serie: '" & strSerieDocumento & "' - Partita numero: " & nNumeroDocumentoPartita

							oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

							Continue For

						End If

						' A new DataSet is created for every document here; a failure aborts the
						' whole batch.
						If Not BE_PreparaAmbiente() Then Return False

						Dim strDescrincausali As String = ""
						Dim nRigadesaut As Integer = 0

						Dim dttcausset As New DataTable

						' nRigadesaut comes from the causal settings row with cs_riga = 2
						' (cs_autdescau) and picks the description style in GetDescrRiga; it stays
						' 0 when the causal is 0, the read fails or no such row exists.
						If objPrinotaModel.Causale > 0 Then

							If oCldRemf.GetCaucSet(strDittaCorrente, objPrinotaModel.Causale, dttcausset) Then
								If dttcausset.Select("cs_riga = 2").Length > 0 Then
									nRigadesaut = CLN__STD.NTSCInt(dttcausset.Select("cs_riga = 2")(0).Item("cs_autdescau"))
								End If
							Else
								nRigadesaut = 0
							End If
						End If

						strDescrAggRigoRegistr = objPrinotaModel.DescrizioneAggiuntivaReg

						' A non-blank ie_pn_descr on the document replaces the model's extra
						' description.
						If dtrEstrProgg("ie_pn_descr").ToString.Trim <> "" Then strDescrAggRigoRegistr = dtrEstrProgg("ie_pn_descr").ToString.Trim

						' The first argument is True when the registration year is below the
						' company's tb_escomp, so the previous year is opened. Because a date for
						' the IVA period is also passed, this call resolves to the
						' twelve-parameter overload.
						If Not BE_NuovaRegistrazione(DataReg.Year < CLN__STD.NTSCInt(dttDitta.Rows(0).Item("tb_escomp")),
																	strDatreg,
																	strDatComIva,
																	False,
																	nCausale,
																	dtDataDocumento.ToString(),
																	strSerieDocumento,
																	nNumeroDocumentoPartita,
																	strDescrAggRigoRegistr,
																	nCodCF,
																	objPrinotaModel.TotaleDocumento,
																	objPrinotaModel.DataPartita) Then

							Return False

						Else
							'reperisco il numero registraz
							nNumeroRegistrazione = oClePrin.lNumeroReg

							'valorizzo il protocollo
							nRigaReg = oClePrin.NUMPRO1_DOCUMENTO

						End If

						For Each objCodiviaModel As FAEP_ModelloIva In objPrinotaModel.CodiciIva.Values

							'recuperando Entrambi i conti i benedetti importi vengono duplicati rispetto all'inserimento manuale
							'allora per test solo CONTO 1 IMPORTO 1

							Dim nCodiva As String = ""
							Dim strTipacq As String = ""
							Dim CicloValido As Boolean = False

							' A code with a non-zero rate needs a non-zero tax amount; a zero-rate
							' code needs a non-zero taxable amount and gets tax 0. For example,
							' rate 0 with taxable 500 gives a row of 500 and 0, while a non-zero
							' rate with tax 0 adds no row.
							If objCodiviaModel.Aliquota <> 0 And objCodiviaModel.Importo <> 0 Then

								nCodiva = objCodiviaModel.Codice.ToString
								dImponibile = objCodiviaModel.Imponibile
								dImposta = objCodiviaModel.Importo
								strTipacq = objCodiviaModel.TipAcq
								CicloValido = True

							ElseIf objCodiviaModel.Aliquota = 0 And objCodiviaModel.Imponibile <> 0 Then

								nCodiva = objCodiviaModel.Codice.ToString
								strTipacq = objCodiviaModel.TipAcq
								dImponibile = objCodiviaModel.Imponibile
								dImposta = 0
								CicloValido = True

							End If

							If CicloValido Then
								'chiamo la funzione per aggiungere le righe di IVA
								If Not BE_AggiungiRigaIva(CLN__STD.NTSCInt(nCodiva),
																		  dImponibile,
																		  dImposta,
																		  objCodiviaModel.FlCee) Then

									strPartitaEsistente = "ERRORE:BE_AggiungiRigaiva: n° " & nNumeroRegistrazione &
																" - Conto: " & nCodCF &
																" - Partita Serie: '" & strSerieDocumento & "' - Partita numero: " & nNumeroDocumentoPartita

									oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

								Else
									'valorizzo l'aliquota
									dsSharedPrin.Tables("MOVIVA").Rows(dsSharedPrin.Tables("MOVIVA").Rows.Count - 1)("mi_tipacq") = strTipacq
									dsSharedPrin.Tables("MOVIVA").AcceptChanges()

								End If

							End If

						Next

						' Value 2 is passed to PrimaNota_IvaIndetr as the relation type; its
						' failure is logged but the registration goes on.
						Dim nTipoRelProtIvaInd1 As Integer = 2
						' Proposes the non-deductible IVA row before the entity's own
						' non-deductible processing.
						AggiungiRigaIvaInded()

						If Not oCleBusf.PrimaNota_IvaIndetr(dsSharedPrin, oClePrin.dIvaNoDetr, objPrinotaModel, oClePrin.bProponiIvaInded, nTipoRelProtIvaInd1) Then

							strPartitaEsistente = "ERRORE:BE_PrimaNota_IvaIndetr: n° " & nNumeroRegistrazione &
																	 " - Conto: " & nCodCF &
																	 " - Partita Serie: '" & strSerieDocumento & "' - Partita numero: " & nNumeroDocumentoPartita

							oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

						End If

						For Each objCodiCtrpModel As FAEP_ModelloContropartita In objPrinotaModel.CodiciControp
							tipoDoc = objPrinotaModel.TipoDocBus

							Dim dImporto As Decimal

							' For documents of type "N" the amounts are negated, e.g. 100 becomes
							' -100, and y turns to -1 so that the analytic amounts below are
							' negated as well.
							If tipoDoc = "N" Then
								dImporto = objCodiCtrpModel.Importo * -1
								y = -1
							Else
								dImporto = objCodiCtrpModel.Importo
							End If

							Dim strSegnoCf_0 As String

							' Analytic rows take the side opposite the customer/supplier account
							' sign, matching the side used by BE_AggiungiRigaControp.
							If oClePrin.strSegnoContoCf = "A" Then
								strSegnoCf_0 = "D"
							Else
								strSegnoCf_0 = "A"
							End If

							'AGGIUNTA RIGA REGISTRAZIONE									   

							GetDescrRiga(nRigadesaut, strDescrincausali)

							If dtrEstrProgg("ie_pn_descr").ToString.Trim <> "" Then strDescrincausali = dtrEstrProgg("ie_pn_descr").ToString.Trim
							'chiamo la funzione per aggiungere le righe di Controp
							If Not BE_AggiungiRigaControp(objCodiCtrpModel.Codice,
											   nCodCF,
											   dImporto,
											   objCodiCtrpModel.Importo,
											   objCodiCtrpModel.InizioPeriodo,
											   objCodiCtrpModel.FinePeriodo,
											   objPrinotaModel.DataPartita.Year,
														objPrinotaModel.SeriePartita,
														objPrinotaModel.NumeroPartita,
														objPrinotaModel.DataDocumento,
														objPrinotaModel.SerieDocumento,
														objPrinotaModel.NumeroDocBus.ToString,
														strDescrincausali) Then

								strPartitaEsistente = "ERRORE:BE_AggiungiRigacontrop: n° " & nNumeroRegistrazione &
															" - Conto: " & nCodCF &
															" - Partita Serie: '" & strSerieDocumento & "' - Partita numero: " & nNumeroDocumentoPartita

								' A failed offset row is logged and the loop moves to the next
								' offset account; the registration is still saved later.
								oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

							Else

								'memorizzo nel campo quick il nome della fattura
								If dsSharedPrin.Tables("PRINOT").Columns.Contains("xx_nomeFattElettrPass") = False Then
									dsSharedPrin.Tables("PRINOT").Columns.Add("xx_nomeFattElettrPass", GetType(String))
									dsSharedPrin.Tables("PRINOT").Columns.Add("xx_idSdiFattElettrPass", GetType(String))
								End If
								dsSharedPrin.Tables("PRINOT").Rows(0).Item("xx_nomeFattElettrPass") = objPrinotaModel.NomeFattura
								dsSharedPrin.Tables("PRINOT").Rows(0).Item("xx_idSdiFattElettrPass") = objPrinotaModel.IDSdI
								dsSharedPrin.Tables("PRINOT").AcceptChanges()

								'Dati nel caso CA attivo e conto CA presente
								If strDocCA_Attivo = "CA" And objCodiCtrpModel.FlagCA = True And dsSharedPrin.Tables.Contains("PRIANA") Then

									'aggiunta di dati nella tab PRIANA
									Dim idx As Integer = -1

									' Every analytic row of this offset account refers to the
									' PRINOT row just appended, i.e. the last one.
									Dim intRigaPNOT As Integer = CInt(dsSharedPrin.Tables("PRINOT").Rows(dsSharedPrin.Tables("PRINOT").Rows.Count - 1).Item("pn_riga"))
									For Each objRigaCA As FAEP_RigaCA In objCodiCtrpModel.RigheCA

										'IMPORTI DA TOTALI
										dsSharedPrin.Tables("PRIANA").Rows.Add(dsSharedPrin.Tables("PRIANA").NewRow)
										With dsSharedPrin.Tables("PRIANA").Rows(dsSharedPrin.Tables("PRIANA").Rows.Count - 1)

											' Progressive numbers come from the entity; idx is
											' passed in at -1 for each offset account.
											.Item("pa_progr") = oCleBusf.PrimaNota_NuovoProgCA(idx)

											.Item("pa_escomp") = DataReg.Year
											.Item("pa_conto") = objRigaCA.ContoCA
											.Item("pa_codcena") = objRigaCA.CodCena
											.Item("pa_commeca") = objRigaCA.Commessa
											.Item("pa_subcommeca") = " "
											.Item("pa_codcfam") = objRigaCA.CodFamiglia
											.Item("pa_darave") = strSegnoCf_0
											' Signed amount, e.g. 100 on an "N" document becomes
											' -100, while pa_importoda keeps the unsigned 100.
											.Item("pa_importo") = objRigaCA.Importo * y
											.Item("pa_importoda") = objRigaCA.Importo
											.Item("pa_origine") = "C"
											.Item("pa_datreg") = DataReg
											.Item("pa_numreg") = nNumeroRegistrazione
											.Item("pa_riga") = intRigaPNOT
											' The first four characters of the analytic account
											' form the mastro; an account text shorter than four
											' characters throws and ends the whole batch through
											' the outer handler.
											.Item("pa_mastro") = objRigaCA.ContoCA.ToString.Substring(0, 4)
											.Item("pa_datini") = objRigaCA.DataInizioPeriodo
											.Item("pa_datfin") = objRigaCA.DataFinePeriodo
											.Item("pa_contocg") = objCodiCtrpModel.Codice
											.Item("pa_controp") = objPrinotaModel.Conto
											.Item("codditt") = strDitta

										End With

									Next

									dsSharedPrin.Tables("PRIANA").AcceptChanges()

								End If

								'Dati nel caso cADC attivo e conto CA presente
								If strDocCA_Attivo = "CADC" And objCodiCtrpModel.FlagCA = True And dsSharedPrin.Tables.Contains("PRIANA2") Then

									strErrore = ""
									' On failure this Continue For moves to the next offset
									' account, not to the next document.
									If Not oCleBusf.FaepCADC_CompilaCgPrinPriana2(strSegnoCf_0, DataReg, nNumeroRegistrazione, dtDataDocumento, nNumeroDocumentoPartita, strSerieDocumento, objCodiCtrpModel, dsSharedPrin, strErrore) Then
										oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
										Continue For
									Else

										dsSharedPrin.Tables("PRIANA2").AcceptChanges()

									End If
								End If

							End If

						Next

						' Instalments are numbered from 1 in the order the model lists its due
						' dates.
						Dim nRigaScadenza As Integer = 1
						'aggiunta delle scadenze

						'IMPORTI DA TOTALI
						'apro la tabella per inserire le rate
						Dim dtbSca As DataTable = dsSharedPrin.Tables("SCADEN")
						Dim dr_Scad As DataRow
						Dim strsegnoSca As String

						For Each objScadenza As FAEP_Scadenza In objPrinotaModel.Scadenze

							'inserisco le nuove Rate
							dr_Scad = dtbSca.NewRow()

							tipoDoc = objPrinotaModel.TipoDocBus		'prendo la tipologia della fattura/monopartita

							' Due dates of "N" documents take side "D"; all other document types
							' take "A".
							If tipoDoc = "N" Then
								strsegnoSca = "D"		'inserisce il valore da aggiungere nella tabella del segno
							Else
								strsegnoSca = "A"		'per tutte le altre tipologia metto la A che viene inserita nel DB
							End If

							dr_Scad("codditt") = strDittaCorrente
							dr_Scad("sc_conto") = objPrinotaModel.Conto
							dr_Scad("sc_datdoc") = objPrinotaModel.DataDocumento
							dr_Scad("sc_alfdoc") = objPrinotaModel.SerieDocumento
							dr_Scad("sc_numdoc") = objPrinotaModel.NumeroDocBus
							dr_Scad("sc_annpar") = objPrinotaModel.DataPartita.Year
							dr_Scad("sc_alfpar") = objPrinotaModel.SeriePartita
							dr_Scad("sc_numpar") = objPrinotaModel.NumeroPartita
							dr_Scad("sc_numprot") = nRigaReg
							dr_Scad("sc_datsca") = objScadenza.Data
							dr_Scad("sc_numRata") = nRigaScadenza
							dr_Scad("sc_causale") = objPrinotaModel.Causale
							dr_Scad("sc_darave") = strsegnoSca
							dr_Scad("sc_importo") = objScadenza.Importo
							dr_Scad("sc_importoda") = objScadenza.Importo
							dr_Scad("sc_impfat") = objPrinotaModel.TotaleDocumento
							' The registration date is stored by parsing back the dd/MM/yyyy text
							' built earlier.
							dr_Scad("sc_datreg") = CLN__STD.NTSCDate(strDatreg)
							dr_Scad("sc_numreg") = nNumeroRegistrazione

							dr_Scad("sc_ultagg") = DateTime.Now
							' The original and forecast dates both start equal to the due date.
							dr_Scad("sc_datscadorig") = objScadenza.Data
							dr_Scad("sc_dtprevip") = objScadenza.Data
							dr_Scad("sc_codpaga") = CLN__STD.NTSCInt(objScadenza.CodicePagamento)
							dr_Scad("sc_tippaga") = CLN__STD.NTSCStr(objScadenza.TipoPagamento)
							dr_Scad("sc_codstpg") = CLN__STD.NTSCInt(objScadenza.SottotipoPagamento)
							dr_Scad("sc_salcon") = " "

							dr_Scad("sc_prefiban") = objScadenza.Iban_Pref
							dr_Scad("sc_cin") = objScadenza.Iban_Cin
							dr_Scad("sc_abi") = objScadenza.Iban_Abi
							dr_Scad("sc_cab") = objScadenza.Iban_Cab
							dr_Scad("sc_numcc") = objScadenza.Iban_Conto

							dr_Scad("sc_banc1") = objScadenza.BancaDescr1
							dr_Scad("sc_banc2") = objScadenza.BancaDescr2
							dr_Scad("sc_codBanc") = objScadenza.Cod_Banc


							dr_Scad("sc_insolu") = "N"
							dr_Scad("sc_flsta") = "N"
							dr_Scad("sc_fldis") = "N"
							dr_Scad("sc_flsaldato") = "N"
							dr_Scad("sc_integr") = "N"


							dr_Scad("sc_iban") = objScadenza.IbanEstero
							If dtbSca.Columns.Contains("py_contoest") Then dr_Scad("py_contoest") = 0
							dtbSca.Rows.Add(dr_Scad)	'Aggiungo la riga
							' AcceptChanges runs on the whole DataSet after each instalment,
							' leaving every added row unmodified.
							dsSharedPrin.AcceptChanges()

							nRigaScadenza += 1 'aumento il numero che fa capire in che rata sono

						Next

						'aggiunta numero doc est in tab note
						If dsSharedPrin.Tables("PNNOTE").Columns.Contains("py_numdocex") Then

							If dsSharedPrin.Tables("PNNOTE").Rows.Count = 0 Then

								'aggiunta della riga
								dsSharedPrin.Tables("PNNOTE").Rows.Add(dsSharedPrin.Tables("PNNOTE").NewRow)

								With dsSharedPrin.Tables("PNNOTE").Rows(0)
									.Item("codditt") = strDittaCorrente
									.Item("py_datreg") = strDatreg
									.Item("py_numreg") = nNumeroRegistrazione
									.Item("py_note_1") = ""
									.Item("py_note_2") = ""
									.Item("py_note_3") = ""
									.Item("py_note_4") = ""
									.Item("py_note_5") = ""
									.Item("py_note_6") = ""
									.Item("py_note_7") = ""
									.Item("py_note_8") = ""
									.Item("py_numdocex") = ""

									If oClePrin.dsShared.Tables("PNNOTE").Columns.Contains("py_contoest") Then dsSharedPrin.Tables("PNNOTE").Rows(0).Item("py_contoest") = 0

								End With

								dsSharedPrin.Tables("PNNOTE").AcceptChanges()

							End If
							oClePrin.dsShared.Tables("PNNOTE").Rows(0).Item("py_numdocex") = objPrinotaModel.NumeroDocEsteso

						End If

						'chiamo la funzione di salva
						If Not BE_SalvaRegistrazione() Then

							strPartitaEsistente = "ERRORE:BE_SalvaRegistrazione: n° " & nNumeroRegistrazione &
														  " - Conto: " & nCodCF &
														  " - Partita Serie: '" & strSerieDocumento & "' - Partita numero: " & nNumeroDocumentoPartita

							oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

						Else
							strPartitaEsistente = "Registrazione effettuata: n° " &
																	nNumeroRegistrazione & " del " & strDatreg & " - Conto: " & nCodCF &
																	" - Partita Serie: '" & strSerieDocumento &
																	"' - Partita numero: " & nNumeroDocumentoPartita

							oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_INF, strPartitaEsistente, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

						End If

					End If


				End If

			Next

			Return True

		Catch ex As Exception
			'Gestione dell'errore non standard
			Dim st As New StackTrace(ex, True)
			' Appended to any text left in strErrore by earlier steps, so the logged message can
			' hold both.
			strErrore &= "Modulo:" & Me.GetType.ToString & " - Metodo:" & MethodBase.GetCurrentMethod.Name & " - Linea:" & Microsoft.VisualBasic.Right(st.ToString, 7).Replace(Chr(13) & Chr(10), "") & " - Error:" & ex.Message

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strErrore, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

			Return False
		End Try

	End Function

	''' <summary>
	''' Builds a row description by style: 0 or unknown styles use the document description, 1 date,
	''' number and "/serie", 2 also the account, 3 only the account. For a non-IVA registration
	''' styles 2 and 3 need more than one PRINOT row with pn_riga &gt; 0 and a non-zero account on
	''' the first one, else the result is blank. The text is cut to 255 characters and trimmed, and
	''' an empty result becomes a single space; any exception returns False.
	''' </summary>
	Public Overridable Function GetDescrRiga(ByVal intAutDesCau As Integer,
							ByRef strDescrRiga As String) As Boolean

		Dim strOutDescrizione As String = ""

		Try
			strDescrRiga = ""

			Select Case intAutDesCau
				Case 0			 'Utilizzo solo la descrizione del documento
					strOutDescrizione = oClePrin.DESCRIZIONE_DOCUMENTO.Trim & " "
				Case 1			 'Utilizzo la descrizione della data e numero del documento
					' NUMERO_DOCUMENTO 0 is left out and the series is added as "/serie" only when
					' not blank, e.g. date, 15 and series A give "date 15 /A".
					strOutDescrizione = oClePrin.DATA_DOCUMENTO & " " & IIf(oClePrin.NUMERO_DOCUMENTO <> 0, oClePrin.NUMERO_DOCUMENTO.ToString, "").ToString & " " & IIf(oClePrin.SERIE_DOCUMENTO.Trim = "", "", "/" & oClePrin.SERIE_DOCUMENTO).ToString
				Case 2			 'Utilizzo la descrizione della data, numero e conto del documento
					If Not oClePrin.bRegistrazIva Then
						If dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0").Length > 1 AndAlso CLN__STD.NTSCInt(dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0")(0).Item("pn_conto")) <> 0 Then
							strOutDescrizione = oClePrin.DATA_DOCUMENTO & " " & IIf(oClePrin.NUMERO_DOCUMENTO <> 0, oClePrin.NUMERO_DOCUMENTO.ToString, "").ToString & " " & IIf(oClePrin.SERIE_DOCUMENTO.Trim = "", "", "/" & oClePrin.SERIE_DOCUMENTO).ToString & " " & dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0")(0).Item("xx_conto").ToString & " "
						End If
					Else
						strOutDescrizione = oClePrin.DATA_DOCUMENTO & " " & IIf(oClePrin.NUMERO_DOCUMENTO <> 0, oClePrin.NUMERO_DOCUMENTO.ToString, "").ToString & " " & IIf(oClePrin.SERIE_DOCUMENTO.Trim = "", "", "/" & oClePrin.SERIE_DOCUMENTO).ToString & " " & oClePrin.strContoCF.Trim
					End If
				Case 3			 'Utilizzo la descrizione del conto
					If oClePrin.bRegistrazIva Then
						strOutDescrizione = oClePrin.strContoCF.Trim & " "
					Else
						If dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0").Length > 1 AndAlso CLN__STD.NTSCInt(dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0")(0).Item("pn_conto")) <> 0 Then
							strOutDescrizione = dsSharedPrin.Tables("PRINOT").Select("pn_riga > 0")(0).Item("xx_conto").ToString & " "
						End If
					End If

				Case Else
					strOutDescrizione = oClePrin.DESCRIZIONE_DOCUMENTO.Trim & " "
			End Select

			If strOutDescrizione.Length > 255 Then
				strOutDescrizione = strOutDescrizione.Substring(0, 255)
			End If

			strOutDescrizione = strOutDescrizione.Trim
			If strOutDescrizione = "" Then strOutDescrizione = " "

			strDescrRiga = strOutDescrizione

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Recomputes the IVA totals and, when the proposal is on and the registration is an IVA one
	''' with non-deductible IVA, inserts one "IVA INDETRAIBILE" row. The entity must exist, must not
	''' be in no-validation or opening state, and the DataSet must hold tables, otherwise nothing
	''' happens.
	''' </summary>
	Public Overridable Sub AggiungiRigaIvaInded()

		Dim nCnt As Integer = 0

		Try
			If oClePrin Is Nothing Then Exit Sub
			If oClePrin.bNonValidare Then Exit Sub
			If oClePrin.bInApri Then Exit Sub
			If dsSharedPrin.Tables.Count = 0 Then Exit Sub

			' Totals are recomputed even when no row is proposed afterwards.
			oClePrin.CalcolaTotGriIVA(dsSharedPrin)

			If Not (bProponiIvaInded And oClePrin.bRegistrazIva) Then Exit Sub

			If oClePrin.dIvaNoDetr = 0 Then Exit Sub

			nCnt = 0
			' The new row is inserted after the rows with pn_csriga below -1; with one such row it
			' lands at index 1.
			nCnt += dsSharedPrin.Tables("PRINOT").Select("pn_csriga < -1").Length

			'Inserisco una nuova riga nella griglia (dopo la riga 0, prima delle righe IVA)
			dsSharedPrin.Tables("PRINOT").Rows.InsertAt(dsSharedPrin.Tables("PRINOT").NewRow, nCnt)

			With dsSharedPrin.Tables("PRINOT").Rows(nCnt)
				.Item("xx_propobb") = "O"
				.Item("pn_conto") = oClePrin.lCurContiva1
				.Item("pn_descr") = "IVA INDETRAIBILE"
				.Item("pn_csriga") = -1
				' The row gets riga 2 only when no row holds it yet; the entity's row counter is
				' then lowered by one to account for the row it now uses.
				If CLN__STD.NTSCInt(dsSharedPrin.Tables("PRINOT").Rows(nCnt).Item("pn_riga")) <> 2 And _
				 dsSharedPrin.Tables("PRINOT").Select("pn_riga = 2").Length = 0 Then
					dsSharedPrin.Tables("PRINOT").Rows(nCnt).Item("pn_riga") = 2
					oClePrin.gnCrighe -= 1
				End If
				' Positive non-deductible IVA goes to the debit side; a negative value goes to
				' credit with its sign flipped, e.g. -15 becomes an avere of 15.
				If oClePrin.dIvaNoDetr > 0 Then
					.Item("pn_dareval") = oClePrin.dIvaNoDetrVal
					.Item("pn_dare") = oClePrin.dIvaNoDetr
				Else
					.Item("pn_avereval") = oClePrin.dIvaNoDetrVal * -1
					.Item("pn_avere") = oClePrin.dIvaNoDetr * -1
				End If

			End With

		Catch ex As Exception

			CLN__STD.GestErr(ex, Me)

		End Try

	End Sub

#End Region

#Region "Business Entity"
	''' <summary>
	''' Starts each registration with a new empty DataSet and reloads company data and two options
	''' into the registration entity. Returns False if the company data cannot be read or an
	''' exception is logged.
	''' </summary>
	Public Overridable Function BE_PreparaAmbiente() As Boolean

		Dim dttTabana As New DataTable

		Try

			dsSharedPrin = New DataSet

			'LEGGO DATI DITTA
			If Not oClePrin.LeggiDatiDitta(strDittaCorrente, dttTabana) Then Return False

			oClePrin.bProponiIvaInded = CLN__STD.NTSCInt(ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "ProponiIvaInded", "0", " ", "0")) <> 0
			' The flag is set when bit 128 of the company's module mask is set.
			oClePrin.bModCI = (Me.ModuliDittaDitt(strDittaCorrente) And 128) <> 0

			Return True

		Catch ex As Exception

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

		End Try
	End Function

	''' <summary>
	''' Overload without the date for the IVA period; it passes an empty date, so the IVA period
	''' date follows the registration date.
	''' </summary>
	Public Overridable Function BE_NuovaRegistrazione(ByVal bEscompPrec As Boolean,
							 ByVal strDatregNew As String,
							 ByVal bIntegrativa As Boolean,
							 ByVal nCausaleNew As Integer,
							 ByVal strDatdocNew As String,
							 ByVal strAlfodcNew As String,
							 ByVal lNumdocNew As Integer,
							 ByVal strDescrSTD As String,
							  ByVal lIVAContoCF As Integer,
							 ByVal dIVATotdoc As Decimal,
							 ByVal dtDataPartita As Date) As Boolean
		Dim strDatComIvaNew As String = ""
		Return BE_NuovaRegistrazione(bEscompPrec, strDatregNew, strDatComIvaNew, bIntegrativa, nCausaleNew, strDatdocNew, strAlfodcNew, lNumdocNew, strDescrSTD, lIVAContoCF, dIVATotdoc, dtDataPartita)
	End Function

	''' <summary>
	''' Opens a new registration in the entity and fills its header as if typed by a user, running
	''' each field's validation in the order the entity expects: dates, causal, IVA registers and
	''' protocols, document series and number, account, total. Returns False on any failed
	''' validation or rule, and after logging an exception, leaving the caller to abandon the batch.
	''' </summary>
	Public Overridable Function BE_NuovaRegistrazione(ByVal bEscompPrec As Boolean,
							 ByVal strDatregNew As String,
							 ByVal strDatComIvaNew As String,
							 ByVal bIntegrativa As Boolean,
							 ByVal nCausaleNew As Integer,
							 ByVal strDatdocNew As String,
							 ByVal strAlfodcNew As String,
							 ByVal lNumdocNew As Integer,
							 ByVal strDescrSTD As String,
							  ByVal lIVAContoCF As Integer,
							 ByVal dIVATotdoc As Decimal,
							 ByVal dtDataPartita As Date) As Boolean

		Dim nEscomp As Integer = 0
		Dim bTest As Boolean = False
		Dim strErrore As String = ""
		Dim nNextProto As Integer = 0
		Dim nCnt As Integer = 0

		Dim bDataRegNonCorretta As Boolean = False
		Dim bPlafond As Boolean = False

		Try

			' A missing registration date or a causal of 0 or below is refused.
			If strDatregNew = "" Or nCausaleNew <= 0 Then Return False

			With oClePrin

				.strPnint = "N"
				If bIntegrativa Then .strPnint = "S"

				nEscomp = CLN__STD.NTSCInt(.dttDitta.Rows(0).Item("tb_escomp"))
				' bEscompPrec switches to the previous-year value in tb_escompp; "P" or "C" is
				' passed to Apri to match.
				If bEscompPrec Then nEscomp = CLN__STD.NTSCInt(.dttDitta.Rows(0).Item("tb_escompp"))

				nCodPagaFrom = 0
				nCodBancFrom = 0

				.ResetVar()

				.SERIE_DOCUMENTO = " "
				.NUMERO_DOCUMENTO = 0
				.DATA_DOCUMENTO = ""
				.DESCRIZIONE_DOCUMENTO = ""
				.VALUTA_DOCUMENTO = 0
				.CAMBIO_DOCUMENTO = 0

				.ANNO_PARTITA_DOCUMENTO = 0

				.CODCCOS_DOCUMENTO = 0
				.SERIE_PARTITA_DOCUMENTO = " "
				.NUMERO_PARTITA_DOCUMENTO = 0

				.CONTOCF_DOCUMENTO = 0
				.TOTALE_DOCUMENTO = 0
				.TOTALE_DOCUMENTO_VAL = 0

				.nMaxRiga = 0

				' With the default setting "D" the plafond date is the document date when one is
				' given; any other setting uses the registration date.
				If ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "DataPlafondProposta", "D", " ", "D") = "D" Then

					If strDatdocNew <> "" Then
						.strDtcomplaf = strDatdocNew
					Else
						.strDtcomplaf = strDatregNew
					End If

				Else
					.strDtcomplaf = strDatregNew
				End If

				.strDtcomiva = strDatregNew
				If strDatComIvaNew <> "" Then .strDtcomiva = strDatComIvaNew

				.lNumeroReg = 0
				bRegistrazioneCollegataAPagcomp = False
				bRegistrazioneCollegataAPrincpag = False

				' Apri receives the shared DataSet and the company module masks; lNumeroReg starts
				' at 0 and is read back by CreaRegContab after this method.
				If Not .Apri(strDatregNew, .lNumeroReg, True, ModuliDittaDitt(strDittaCorrente), ModuliExtDittaDitt(strDittaCorrente), IIf(bEscompPrec, "P", "C").ToString, dsSharedPrin, bPlafond, nEscomp, ModuliSupDittaDitt(strDittaCorrente)) Then Return False
				dsSharedPrin.AcceptChanges()

				.DESCRIZIONE_DOCUMENTO = strDescrSTD

				.edAnnpar_Validated(dtDataPartita.Year)

				' bRegistrazIva is tested only after the causal has been validated.
				If Not .edCausale_Validated(nCausaleNew, strErrore) Then Return False

				If .bRegistrazIva Then
					If lIVAContoCF = 0 Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356524, "Con questa funzione, se si imposta una causale IVA è obbligatorio indicare il cliente/fornitore intestatario del documento")))
						Return False
					End If
				End If

				' Protocol numbers are assigned only when the registration date is not flagged
				' incorrect; the second register is handled only when it is non-zero.
				If Not .edRegiva1_Validated(.REGIVA1_DOCUMENTO, CLN__STD.NTSCDate(strDatregNew).Year, , bDataRegNonCorretta, bPlafond) Then Return False
				.edAlfpro1_Validated(.strSerieProt1)
				If Not bDataRegNonCorretta Then
					nNextProto = .RitornaNumPro(.strTregiva1, .strSerieProt1, .REGIVA1_DOCUMENTO, 1)
					.edNumpro1_Validated(nNextProto)
					.bForzaProt1 = False
				End If

				If Not .edRegiva2_Validated(.REGIVA2_DOCUMENTO, CLN__STD.NTSCDate(strDatregNew).Year, , bDataRegNonCorretta, bPlafond) Then Return False
				.edAlfpro2_Validated(.strSerieProt2)
				If Not bDataRegNonCorretta And .REGIVA2_DOCUMENTO <> 0 Then
					nNextProto = .RitornaNumPro(.strTregiva2, .strSerieProt2, .REGIVA2_DOCUMENTO, 2)
					.edNumpro2_Validated(nNextProto)
					.bForzaProt2 = False
				End If

				' Causals with a compulsory sequence are refused.
				If CLN__STD.NTSCStr(.dttTabcauc.Rows(0).Item("tb_seqobb")) = "S" Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356523, "Con questa funzione è possibile utilizzare solo causali senza spunta su 'Sequenza obbligata'")))
					Return False
				End If

				nCnt = 0
				If .bRegistrazIva Then
					nCnt = 1
				End If

				' Clears cs_riga on the causal preset rows up to row 199, starting at row 1 for
				' IVA causals so the first preset survives; CAUCSET must hold at least 200 rows,
				' otherwise the indexing throws and the method returns False.
				For nCnt = nCnt To 199
					dsSharedPrin.Tables("CAUCSET").Rows(nCnt).Item("cs_riga") = 0
				Next
				dsSharedPrin.Tables("CAUCSET").AcceptChanges()

				If .bRegistrazIva Then
					' For IVA causals the surviving first preset row must be non-zero.
					If CLN__STD.NTSCInt(dsSharedPrin.Tables("CAUCSET").Rows(0).Item("cs_riga")) = 0 Or _
											CLN__STD.NTSCInt(dsSharedPrin.Tables("CAUCSET").Rows(1).Item("cs_riga")) <> 0 Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356522, "Con questa funzione è possibile utilizzare solo causali senza preimpostazioni contropartite, oppure con una sola preimpostazione per i documenti IVA")))
						Return False
					End If
				End If

				' And binds tighter than Or here: the block runs when register 1 is V or C with
				' register 2 blank, or when register 1 is A with register 2 V or C.
				If (.strTregiva1 = "V" Or .strTregiva1 = "C") And .strTregiva2 = " " Or _
					.strTregiva1 = "A" And (.strTregiva2 = "V" Or .strTregiva2 = "C") Then

					Try
						' A missing tb_seriedocem column raises ArgumentException, which is
						' ignored so that the series stays a blank; any other exception is
						' rethrown.
						.SERIE_DOCUMENTO = CLN__STD.NTSCStr(.dttTabcauc.Rows(0).Item("tb_seriedocem")).ToUpper
					Catch ex As ArgumentException
					Catch ex As Exception
						Throw
					End Try

					.edAlfdoc_Validated(.SERIE_DOCUMENTO, True, .NUMPRO1_DOCUMENTO)

					' -1 marks "no number read"; a numbering value is read only when the document
					' number is compulsory, a register is S or V and no document number is set
					' yet.
					nNextProto = -1
					If .strObbndoc = "S" Then
						If (.strTregiva1 = "S" Or .strTregiva1 = "V") And .NUMERO_DOCUMENTO = 0 Then
							nNextProto = ocldBase.LegNuma(strDittaCorrente, "A", .SERIE_DOCUMENTO, CLN__STD.NTSCDate(.strDatreg).Year, True)
						End If
						If (.strTregiva2 = "S" Or .strTregiva2 = "V") And .NUMERO_DOCUMENTO = 0 Then
							If .dTiporelProtNum2 = 1 Then
								nNextProto = ocldBase.LegNuma(strDittaCorrente, "A", .SERIE_DOCUMENTO, CLN__STD.NTSCDate(.strDatreg).Year, True)
							End If
						End If
					End If
					If nNextProto > -1 Then .edNumdoc_Validated(nNextProto, True) : .NUMERO_PARTITA_DOCUMENTO = nNextProto

					If .bRegistrazIva Then
						If .dTiporelProtNum = 1 Then .strSerieProt1 = .SERIE_DOCUMENTO : .edAlfpro1_Validated(.strSerieProt1) : .NUMPRO1_DOCUMENTO = .RitornaNumPro(.strTregiva1, .strSerieProt1, .REGIVA1_DOCUMENTO, 1)
						If .dTiporelProtNum2 = 1 Then .strSerieProt2 = .SERIE_DOCUMENTO : .edAlfpro2_Validated(.strSerieProt2) : .NUMPRO2_DOCUMENTO = .RitornaNumPro(.strTregiva2, .strSerieProt2, .REGIVA2_DOCUMENTO, 2)
					End If

					.SERIE_PARTITA_DOCUMENTO = .SERIE_DOCUMENTO
					.edAlfapar_Validated(.SERIE_PARTITA_DOCUMENTO)

					If .bRegistrazIva Then
						.strDtcomiva = .CalcolaDtcomiva()

						' IVA registrations are refused when a later liquidation already exists or
						' when the registration date is on or before either last liquidation date
						' of the company.
						If CLN__STD.NTSCDate(.strDtLiquidef) > CLN__STD.NTSCDate(strDatregNew) Then
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128267313723292001, "Esiste una liquidazione IVA successiva passata su F24")))
							Return False
						End If

						If CLN__STD.NTSCDate(strDatregNew) <= CLN__STD.NTSCDate(.dttDitta.Rows(0).Item("tb_dtulliq")) Or CLN__STD.NTSCDate(strDatregNew) <= CLN__STD.NTSCDate(.dttDitta.Rows(0).Item("tb_dtulliqtri")) Then
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128267313723292002, "Esiste una liquidazione IVA successiva stampata in definitivo")))
							Return False
						End If
					Else
						' Non-IVA registrations have both registers and protocols cleared.
						.strTregiva1 = " "
						.REGIVA1_DOCUMENTO = 0
						.NUMPRO1_DOCUMENTO = 0
						.strSerieProt1 = " "

						.strTregiva2 = " "
						.REGIVA2_DOCUMENTO = 0
						.NUMPRO2_DOCUMENTO = 0
						.strSerieProt2 = " "

					End If
					' Movement type "E" turns the automatic double IVA off; other types take the
					' entity's default.
					If .dttTabcauc.Rows(0).Item("tb_tipmov").ToString = "E" Then
						.bAutoDoubleIva = False
					Else
						.bAutoDoubleIva = .bAutoDoubleIvaSTD
					End If

					.SERIE_PARTITA_DOCUMENTO = .SERIE_DOCUMENTO
					.NUMERO_DOCUMENTO = lNumdocNew

				End If


				' The given series overrides the one from the causal for both document and
				' partita.
				If strAlfodcNew <> "" Then
					.edAlfdoc_Validated(strAlfodcNew.ToUpper, True, .NUMPRO1_DOCUMENTO)
					.edAlfapar_Validated(strAlfodcNew.ToUpper)
				End If

				If lNumdocNew <> 0 Then

					' A different number replacing an existing document number clears bConfnumdoc
					' before validation.
					If .NUMERO_DOCUMENTO <> 0 And .NUMERO_DOCUMENTO <> lNumdocNew Then
						.bConfnumdoc = False
					End If

					.edNumdoc_Validated(lNumdocNew)
					If .NUMERO_DOCUMENTO <> 0 Then .edNumpar_Validated(lNumdocNew)
					If .dTiporelProtNum = 1 Then .edNumpro1_Validated(.NUMERO_DOCUMENTO, .NUMPRO1_DOCUMENTO)
					If .dTiporelProtNum2 = 1 Then .edNumpro2_Validated(.NUMERO_DOCUMENTO, .NUMPRO1_DOCUMENTO)
				End If

				If strDatdocNew <> "" Then .edDatdoc_Validated(strDatdocNew)

				' Applied again after the document validations so that the given date for the IVA
				' period wins over any value they computed.
				If strDatComIvaNew <> "" Then .strDtcomiva = strDatComIvaNew

				If lIVAContoCF <> 0 Then
					' The payment and bank fields are passed along and reset earlier in this
					' method.
					If Not .edConto_Validated(lIVAContoCF.ToString, strErrore, , nCodPagaFrom, nCodBancFrom) Then
						Return False
					End If
				End If

				If dIVATotdoc <> 0 Then
					If .edTotdoc_Validated(dIVATotdoc) = False Then
						Return False
					End If
				End If

			End With

			Return True

		Catch ex As Exception

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

		End Try
	End Function

	''' <summary>
	''' Appends one MOVIVA row with code, taxable amount, tax and CEE flag; CreaRegContab relies on
	''' it being the last row. Returns False after logging an exception.
	''' </summary>
	Public Overridable Function BE_AggiungiRigaIva(ByVal nCodiva As Integer,
										  ByVal dImponib As Decimal,
								   ByVal dImposta As Decimal,
										   ByVal strFlCee As String) As Boolean

		Try
			dsSharedPrin.Tables("MOVIVA").Rows.Add(dsSharedPrin.Tables("MOVIVA").NewRow)
			With dsSharedPrin.Tables("MOVIVA").Rows(dsSharedPrin.Tables("MOVIVA").Rows.Count - 1)
				.Item("mi_codiva") = nCodiva
				.Item("mi_imponib") = dImponib
				.Item("mi_importo") = dImposta

				.Item("mi_flcee") = strFlCee

			End With

			dsSharedPrin.Tables("MOVIVA").AcceptChanges()

			Return True

		Catch ex As Exception

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

		End Try
	End Function

	''' <summary>
	''' Appends one PRINOT offset row with partita and document references and the period dates. The
	''' amount is dImportoDA, put on the side opposite the customer/supplier account sign: with sign
	''' "A" it becomes dare, otherwise avere. An empty description leaves pn_descr at its default.
	''' </summary>
	Public Overridable Function BE_AggiungiRigaControp(ByVal lConto As Integer,
														ByVal lControp As Integer,
												 ByVal dImporto As Decimal,
												 ByVal dImportoDA As Decimal,
												 ByVal dtInizioPeriodo As DateTime,
												 ByVal dtFinePeriodo As DateTime,
												 ByVal nAnnpar As Integer,
												 ByVal strAlfpar As String,
												 ByVal strNumpar As String,
												 ByVal dtDatdoc As Date,
												 ByVal strAlfdoc As String,
												 ByVal strNumdoc As String,
												 ByVal strDescr As String) As Boolean

		Try

			dsSharedPrin.Tables("PRINOT").Rows.Add(dsSharedPrin.Tables("PRINOT").NewRow)
			With dsSharedPrin.Tables("PRINOT").Rows(dsSharedPrin.Tables("PRINOT").Rows.Count - 1)
				.Item("pn_conto") = lConto
				.Item("pn_controp") = lControp
				.Item("pn_annpar") = nAnnpar
				.Item("pn_alfpar") = strAlfpar
				.Item("pn_numpar") = strNumpar

				.Item("pn_datdoc") = dtDatdoc
				.Item("pn_alfdoc") = strAlfdoc
				.Item("pn_numdoc") = strNumdoc

				If oClePrin.strSegnoContoCf = "A" Then
					.Item("pn_darave") = "D"
					.Item("pn_dare") = dImportoDA
					.Item("pn_avere") = 0
				Else
					.Item("pn_darave") = "A"
					.Item("pn_dare") = 0
					.Item("pn_avere") = dImportoDA
				End If

				If strDescr <> "" Then
					.Item("pn_descr") = strDescr
				End If

				'metto le date inizio e fine periodo
				.Item("pn_datini") = dtInizioPeriodo
				.Item("pn_datfin") = dtFinePeriodo

			End With

			dsSharedPrin.Tables("PRINOT").AcceptChanges()

			Return True

		Catch ex As Exception

			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)

		End Try
	End Function

	''' <summary>
	''' Creates the PNNOTE row with blank notes when none exists and sets the external document
	''' number; without the py_numdocex column nothing changes and True is returned.
	''' </summary>
	Public Overridable Function BE_AggiungiRigaNote(ByVal dtDatReg As Date,
												ByVal lNumReg As Integer,
												ByVal strNumDocExt As String) As Boolean

		Try

			If dsSharedPrin.Tables("PNNOTE").Columns.Contains("py_numdocex") Then

				If dsSharedPrin.Tables("PNNOTE").Rows.Count = 0 Then

					'aggiunta della riga
					dsSharedPrin.Tables("PNNOTE").Rows.Add(dsSharedPrin.Tables("PNNOTE").NewRow)

					With dsSharedPrin.Tables("PNNOTE").Rows(dsSharedPrin.Tables("PNNOTE").Rows.Count - 1)
						.Item("codditt") = strDittaCorrente
						.Item("py_datreg") = dtDatReg
						.Item("py_numreg") = lNumReg
						.Item("py_note_1") = ""
						.Item("py_note_2") = ""
						.Item("py_note_3") = ""
						.Item("py_note_4") = ""
						.Item("py_note_5") = ""
						.Item("py_note_6") = ""
						.Item("py_note_7") = ""
						.Item("py_note_8") = ""
						.Item("py_numdocex") = ""

						If oClePrin.dsShared.Tables("PNNOTE").Columns.Contains("py_contoest") Then dsSharedPrin.Tables("PNNOTE").Rows(0).Item("py_contoest") = 0

					End With


					dsSharedPrin.Tables("PNNOTE").AcceptChanges()

				End If
				oClePrin.dsShared.Tables("PNNOTE").Rows(0).Item("py_numdocex") = strNumDocExt


			End If


			Return True

		Catch ex As Exception
			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
		End Try
	End Function


	''' <summary>
	''' Saves the registration only when the entity reports changes; an unchanged registration
	''' returns True without saving. The pre-save test must pass before Salva runs, and a logged
	''' exception returns False.
	''' </summary>
	Public Overridable Function BE_SalvaRegistrazione() As Boolean

		Try

			' Pending changes on the working tables are accepted before the entity checks whether
			' the registration changed.
			dsSharedPrin.AcceptChanges()

			If Not oClePrin.PrinIsChanged Then
				Return True
			End If

			If Not oClePrin.TestPresalva("N") Then Return False

			If Not oClePrin.Salva("N") Then Return False

			Return True

		Catch ex As Exception
			oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, CLEQQREMF.TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
		End Try
	End Function

#End Region


End Class
