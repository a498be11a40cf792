Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLDQQCNSO
Imports SytaVan.CLE__BASE
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Net
Imports UBL_Fattura
Imports UBL_SBD
Imports BEQQFAEP
Imports BEHHBUSF
Imports System.IO.Compression
Imports SytaVan.CLEHHBUSF
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Xml
Imports System.Text

Public Class CLEQQCNSO
	Inherits CLE__BASE

	Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"


	''' <summary>
	''' Provider codes: DOC and MAN equal ProviderImport.DOC.ToString and
	''' ProviderImport.MAN.ToString, and SDI holds the same text as ProviderImport.PEC.ToString,
	''' which is the provider text ImportNSO stores with each order.
	''' </summary>
	Public Structure FornitoreServizio
		Public Const DOCEASY As String = "DOC"
		Public Const SDI As String = "PEC"
		Public Const MANUALE As String = "MAN"
	End Structure

	''' <summary>
	''' Values of strImportType that EsecuzioneNsoDocEasy switches on to decide where reading
	''' starts; any other value leads to no request and zero orders.
	''' </summary>
	Public Structure ImportType
		Public Const STANDARD As String = "STANDARD"
		Public Const START_ID As String = "START_ID"
		Public Const SINGOLO_ID As String = "SINGOLO_ID"
	End Structure
	''' <summary>
	''' Reading methods for the remote API: ELENCO asks for a list of orders from a start ID,
	''' SINGOLO_ID for one order by its ID.
	''' </summary>
	Public Structure MetodoDocEasy
		Public Const ELENCO As String = "ELENCO"
		Public Const SINGOLO_ID As String = "SINGOLO_ID"
	End Structure

	''' <summary>
	''' Credentials and base URL of the remote order API, filled by LeggiParametriNsoDocEasy and
	''' sent as request headers and URL prefix on every call.
	''' </summary>
	Private _strApiKey As String = ""
	Public Property ApiKey() As String
		Get
			Return _strApiKey
		End Get
		Set(ByVal Value As String)
			_strApiKey = Value
		End Set
	End Property

	Private _strApiSecret As String = ""
	Public Property ApiSecret() As String
		Get
			Return _strApiSecret
		End Get
		Set(ByVal Value As String)
			_strApiSecret = Value
		End Set
	End Property

	Private _strApiUrl As String = ""
	Public Property ApiUrl() As String
		Get
			Return _strApiUrl
		End Get
		Set(ByVal Value As String)
			_strApiUrl = Value
		End Set
	End Property


	''' <summary>
	''' Sent as the CodiceCliente request header; it reads and writes the company VAT number field
	''' that LeggiParametri loads, so the header is empty until that has run.
	''' </summary>
	Public Property CodiceCliente As String
		Get
			Return strCessionarioCommittentePIVA
		End Get
		Set(ByVal Value As String)
			strCessionarioCommittentePIVA = Value
		End Set
	End Property

	''' <summary>
	''' Order data layer; Init sets it from ocldBase, so it is Nothing before Init.
	''' </summary>
	Public oCldCNSO As CLDQQCNSO
	''' <summary>
	''' Parameter names read through GetParamFE; when the extended-provider parameter holds S, a
	''' START_ID import saves its start ID under the start-ID parameter.
	''' </summary>
	Public ReadOnly PARAMETRO_GESTIONE_NSO_DOCEASY_ESTESA As String = "NsoProviderDoceasyEstesa"
	Public ReadOnly PARAMETRO_GESTIONE_NSO_DOCEASY_START_ID As String = "NsoStartIdDoceasyAllineamento"
	Public ReadOnly PARAMETRO_GESTIONE_DATAIMPEGNO As String = "NSO_DataImpegnocliente"
	Public ReadOnly PARAMETRO_GESTIONE_TIPO_BF_ANAGRA As String = "NSO_TipoBF_Priorita"
	Public ReadOnly PARAMETRO_GESTIONE_TIPO_BF_DEAFULT As String = "NSO_TipoBF"
	''' <summary>
	''' Import choices set by the caller before EsecuzioneNsoDocEasy: strImportType picks the mode,
	''' lAcqStartID and lAcqSingoloIdDoc supply the ID for START_ID and SINGOLO_ID.
	''' </summary>
	Public strImportType As String = ""
	Public lAcqStartID As Integer = 0
	Public lAcqSingoloIdDoc As Integer = 0
	Public lGiorniLettura As Integer = 0
	''' <summary>
	''' True while an import run is active; each Esecuzione method sets it on entry and clears it in
	''' Finally.
	''' </summary>
	Public bInElaborazione As Boolean = False
	'----------------------
	' CLE Business File
	'----------------------
	Public ocleBusf As CLEHHBUSF = Nothing
	''' <summary>
	''' Returns False both when the business file is not up to date and, through the function's
	''' default value, after an exception handled by GestErr.
	''' </summary>
	Public Overridable Function Init_BusinessFile() As Boolean
		Try
			If Not ocleBusf.IsBusinessFileAggiornato Then
				Return False
			End If
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function
	''' <summary>
	''' Reserves license modules under the caller form's caption; Release_ModuliLicenza frees them
	''' under the same caption, so the two calls must be paired and the caption must not change in
	''' between.
	''' </summary>
	Public Overridable Function Init_ModuliLicenza() As Boolean
		Try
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
	''' <summary>
	''' Thin pass-throughs to ocleBusf; unlike the methods above they let exceptions reach the
	''' caller.
	''' </summary>
	Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
		Return ocleBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
	End Function

	Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
		Return ocleBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
	End Function


	''' <summary>
	''' Process identifier written with every database log row by ScriviLog; EsecuzioneManuale
	''' resets it to zero.
	''' </summary>
	Private idprocesso As Integer = 0
	Public dtrTmp As DataRow() = Nothing
	''' <summary>
	''' Name of the orders table inside dsShared; the column handlers, Save and both load methods
	''' look the table up by this name.
	''' </summary>
	Public NOME_TAB_ORDINI As String = "LANBERIA_NSO_Order"

	'Ricevimento ordini
	Public Overridable Function EsecuzioneNsoDocEasy(ByVal bBatch As Boolean, ByRef strWarning As String, ByRef strMsgErrore As String) As Boolean
		' Runs one import from the remote order API. It checks the company VAT number, loads the
		' API credentials, picks the start ID, fetches the order list, downloads each file into a
		' work folder, imports the files and appends a summary to strWarning. Each step reports
		' failure both through its Boolean and through an error string, so both are tested. The
		' first failing step returns False with strMsgErrore set; per-order rejections only go
		' into strWarning.
		Dim dirPath As String = ""
		Dim FolderCopiaFileNotifiche As String = ""
		Dim ordiniNso As List(Of OrdineNSOApiModel) = Nothing
		Dim ok As Boolean
		Dim strErrori2 As String
		Dim strTipoAcquisizione As String = ""
		Dim lStartID As Integer = 0

		Dim lNumOrdiniNsoImportati As Integer = 0
		Dim strMsgDocumentiImportati As String = ""
		Dim lNumOrdiniNsoScartati As Integer = 0


		Dim strValore As String = ""
		Dim strDescrizione As String = ""
		Dim strGruppo As String = ""

		Try
			strMsgErrore = ""
			strErrori2 = ""
			bInElaborazione = True


			'CONTROLLO PARTITA IVA E CODICE FISCALE DITTA DI BUSINESS FILE
			ok = CheckPartitaIvaCodiceFiscale(True, strErrori2)

			' The VAT number is required because it becomes the CodiceCliente header of every API
			' request; without it the header would be empty.
			If Not ok Or strErrori2.Trim <> "" Then
				strMsgErrore = "Errore su Controllo Partita IVA Ditta Business [" & strDittaCorrente & "] : " & vbNewLine & vbNewLine & strErrori2
				Return False
			End If

			strErrori2 = ""
			ok = LeggiParametriNsoDocEasy(strErrori2)

			If Not ok Or strErrori2.Trim <> "" Then
				strMsgErrore = "Errore su Lettura parametri NSO DocEasy : " & vbNewLine & strErrori2
				Return False
			End If

			' Leggi metodo acquisizione
			strErrori2 = ""

			' STANDARD resumes from the provider document ID stored for the company, START_ID
			' restarts from a caller-given ID, and SINGOLO_ID fetches one order. For any other
			' mode strTipoAcquisizione stays empty, LeggiElencoOrdiniNsoDocEasy builds no URL and
			' returns True with no orders, and the run ends reporting zero imported.
			Select Case strImportType

				Case CLEQQCNSO.ImportType.STANDARD
					strTipoAcquisizione = CLEQQCNSO.MetodoDocEasy.ELENCO
					' Reads into lStartID the ID to resume from, stored per company and provider
					' code.
					oCldCNSO.LeggiNuovoNsoIdDocProvider(strDittaCorrente, CLEQQCNSO.FornitoreServizio.DOCEASY, lStartID)
					strWarning = strWarning & vbNewLine & "Importazione da ID : " & lStartID.ToString

				Case CLEQQCNSO.ImportType.START_ID
					strTipoAcquisizione = CLEQQCNSO.MetodoDocEasy.ELENCO
					lStartID = lAcqStartID
					strWarning = strWarning & vbNewLine & "Recupero da ID : " & lStartID.ToString

					' Salva lo StartID come ultimo recuperato.
					If GetParamFE(strDittaCorrente, 0, PARAMETRO_GESTIONE_NSO_DOCEASY_ESTESA, strValore, strDescrizione, strGruppo) Then
						If strValore.Trim.ToUpper = "S" Then
							SetParamFE(strDittaCorrente, PARAMETRO_GESTIONE_NSO_DOCEASY_START_ID, lStartID.ToString)
						End If
					End If

				Case CLEQQCNSO.ImportType.SINGOLO_ID

					strTipoAcquisizione = MetodoDocEasy.SINGOLO_ID
					lStartID = lAcqSingoloIdDoc
					strWarning = strWarning & vbNewLine & "Recupero singolo ID : " & lStartID.ToString
			End Select

			' Recupera da DocEasy gli ordini Nso
			If strTipoAcquisizione = CLEQQCNSO.MetodoDocEasy.ELENCO Then
				ok = LeggiElencoOrdiniNsoDocEasyFix(ordiniNso, strTipoAcquisizione, lStartID, strErrori2)
			Else
				ok = LeggiElencoOrdiniNsoDocEasy(ordiniNso, strTipoAcquisizione, lStartID, strErrori2)
			End If

			If Not ok Or strErrori2.Trim <> "" Then
				strMsgErrore = "Errore su Recupero elenco ordini NSO da DocEasy : " & vbNewLine & strErrori2
				Return False
			End If

			' An empty or missing list skips download and import and reports zero imported.
			If ordiniNso IsNot Nothing AndAlso ordiniNso.Count > 0 Then

				' Scarica e copia i file degli ordini letti nella cartella di lavoro temporanea
				strErrori2 = ""
				' Fills dirPath with the work folder, which Finally deletes even on failure, and
				' sets PathFile on each downloaded order.
				ok = LeggiOrdiniNsoDocEasy(dirPath, FolderCopiaFileNotifiche, ordiniNso, strErrori2)

				If Not ok Or strErrori2.Trim <> "" Then
					strMsgErrore = "Errore su trasferimento Ordini NSO da DocEasy a cartella di appoggio del Pc : " & vbNewLine & strErrori2
					Return False
				End If

				strWarning = strWarning & vbNewLine & "=================================="
				strWarning = strWarning & vbNewLine & "N° ORDINI DA IMPORTARE : " & ordiniNso.Count.ToString
				strWarning = strWarning & vbNewLine

				strErrori2 = ""
				' Rejections come back in strErrori2 and imported orders in
				' strMsgDocumentiImportati; both are reported before ok is tested, so a failing
				' run still shows its partial results.
				ok = ImportaOrdiniNsoDocEasy(bBatch, ordiniNso, lNumOrdiniNsoImportati, strMsgDocumentiImportati, lNumOrdiniNsoScartati, strErrori2, strMsgErrore)
				' RIPORTO NEL WARNING ANCHE I DOCUMENTI SCARTATI
				If strErrori2.Trim <> "" Then
					strWarning = strWarning & vbNewLine & "=================================="
					strWarning = strWarning & vbNewLine & "ORDINI NSO SCARTATI:"
					strWarning = strWarning & vbNewLine & strErrori2
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine & "N° TOTALE DOCUMENTI SCARTATI:" & lNumOrdiniNsoScartati.ToString
					strWarning = strWarning & vbNewLine
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
				End If
				If strMsgDocumentiImportati.Trim <> "" Then
					strWarning = strWarning & vbNewLine & "=================================="
					strWarning = strWarning & vbNewLine & "ORDINI NSO CORRETTAMENTE IMPORTATI:"
					strWarning = strWarning & vbNewLine & strMsgDocumentiImportati
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine & "N° TOTALE ORDINI NSO IMPORTATI:" & lNumOrdiniNsoImportati.ToString
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
				End If


				' False here means an exception stopped the import loop; its text is already in
				' strMsgErrore.
				If Not ok Then
					Return False
				End If

			Else
				strWarning = strWarning & vbNewLine & "=================================="
				strWarning = strWarning & vbNewLine & "N° TOTALE ORDINI NSO IMPORTATI:" & lNumOrdiniNsoImportati.ToString
				strWarning = strWarning & vbNewLine & "=================================="
			End If

			Return True

		Catch ex As Exception
			' The function then returns its default False.
			strMsgErrore = ex.ToString
		Finally
			bInElaborazione = False

			' Rimuove la cartella di lavoro se esiste
			Try
				' When nothing was downloaded, dirPath is empty and Delete throws; the empty Catch
				' absorbs that as well as a folder still in use.
				Directory.Delete(dirPath, True)
			Catch ex As Exception
			End Try

		End Try

	End Function

	''' <summary>
	''' Downloads the file of each listed order from /api/ordinenso/{ID}/file into a new timestamped
	''' folder under AscDir and records on each order where its file was written. It returns True
	''' even when a handler has filled msgErrore, so callers must test msgErrore as well. The first
	''' exception ends the loop, and later orders keep no PathFile.
	''' </summary>
	Public Overridable Function LeggiOrdiniNsoDocEasy(ByRef cartellaLavoro As String, ByRef cartellaCopiaFileNotifiche As String, ByRef ordiniNso As List(Of OrdineNSOApiModel), ByRef msgErrore As String) As Boolean

		' Nome cartella di lavoro
		Dim nomeCartella As String = ""
		Dim descrizioneAvanzamento As String = ""

		Try

			' The timestamp has second resolution, so two runs started in the same second share
			' one folder.
			nomeCartella = "OrdiniNso_DocEasy_" & DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")

			cartellaLavoro = Path.Combine(oApp.AscDir, nomeCartella)

			If Not Directory.Exists(cartellaLavoro) Then Directory.CreateDirectory(cartellaLavoro)

			cartellaCopiaFileNotifiche = System.IO.Path.Combine(cartellaLavoro, "OrdiniNsoRicevuti")

			If Not Directory.Exists(cartellaCopiaFileNotifiche) Then Directory.CreateDirectory(cartellaCopiaFileNotifiche)


			For i As Integer = 0 To ordiniNso.Count - 1

				Dim ordineNso As OrdineNSOApiModel = ordiniNso(i)

				' The order ID is joined into the path as text: ID 1520 gives
				' /api/ordinenso/1520/file after ApiUrl.
				Dim uriDoc As Uri = New Uri(ApiUrl & "/api/ordinenso/" & ordineNso.ID & "/file")

				Dim fileByte As Byte() = Nothing
				' A new WebClient per order; the headers carry the credentials and the company VAT
				' number as CodiceCliente.
				Using client = New WebClient()

					client.Headers(HttpRequestHeader.ContentType) = "application/json"
					client.Headers.Add("APIKey", ApiKey)
					client.Headers.Add("APISecret", ApiSecret)
					client.Headers.Add("CodiceCliente", CodiceCliente)

					Try
						fileByte = client.DownloadData(uriDoc)
					Catch ex As Exception
						' A failed download ends the reading; the handlers below report its
						' cause.
						Throw
					End Try

				End Using

				' Orders with no file name or an empty body are not written and keep PathFile
				' unset, so ImportaOrdiniNsoDocEasy later rejects them at the name-restoring step.
				If ordineNso.NomeFile IsNot Nothing AndAlso ordineNso.NomeFile.Length > 0 AndAlso fileByte IsNot Nothing AndAlso fileByte.Length > 0 Then

					' Prefixes the loop index padded to seven digits, so index 3 with order.xml
					' gives 0000003_order.xml and orders sharing a file name get distinct files;
					' UnmaskedNomeFile strips this prefix again before import.
					Dim nomeFile As String = String.Format("{0:0000000}_{1}", i, Path.GetFileName(ordineNso.NomeFile))

					File.WriteAllBytes(cartellaCopiaFileNotifiche & "\" & nomeFile, fileByte)

					' PathFile is built with a backslash like the folder; NomeFile then loses its
					' extension and is used as display name in progress and log text.
					ordineNso.PathFile = cartellaCopiaFileNotifiche & "\" & nomeFile
					'ricavo dal nome file il file senza estensione
					ordineNso.NomeFile = Path.GetFileNameWithoutExtension(ordineNso.NomeFile)

					descrizioneAvanzamento = "Lettura ordine NSO in corso : " & (i + 1).ToString & " di " & ordiniNso.Count.ToString
					descrizioneAvanzamento = descrizioneAvanzamento & " - Nome file: " & ordineNso.NomeFile
					descrizioneAvanzamento = descrizioneAvanzamento & " - IdDocEasy: " & ordineNso.ID.ToString

					' AGGLBLS events carry progress text to the listening form.
					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", descrizioneAvanzamento))

				Else

					descrizioneAvanzamento = "Lettura ordine NSO in corso : " & (i + 1).ToString & " di " & ordiniNso.Count.ToString
					descrizioneAvanzamento = descrizioneAvanzamento & " - Nome file: NON IDENTIFICATO"
					descrizioneAvanzamento = descrizioneAvanzamento & " - IdDocEasy: " & ordineNso.ID.ToString

					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", descrizioneAvanzamento))

				End If

				' Aggiorna l'elenco degli ordini con il percorso del file scaricato
				ordiniNso(i) = ordineNso

			Next

		Catch wex As WebException

			' ricavo il nome del documento letto e aggiungo alla descrizione di errore
			If wex.Response Is Nothing Then
				' No response object means no HTTP answer was received, so there is no status or
				' body to report.
				msgErrore = vbNewLine & "Errore generico in fase di lettura documenti DocEasy"
			Else
				Using sr = New StreamReader(wex.Response.GetResponseStream())

					' The status is read only when the response is HTTP; 401 and 404 get fixed
					' texts, and any other code is shown as a number.
					Dim statusErrore As Net.HttpStatusCode? = TryCast(wex.Response, HttpWebResponse)?.StatusCode

					If statusErrore IsNot Nothing Then

						Select Case Convert.ToInt32(statusErrore.Value)

							Case 401 'Unauthorized	Richiesta non autorizzata.
								msgErrore = "Richiesta non autorizzata."
							Case 404 'NotFound		Documento non trovato.
								msgErrore = "Documento non trovato."
							Case Else
								msgErrore = String.Format("Errore generico Code ({0}) in /api/ordinenso/(id)/file", Convert.ToInt32(statusErrore.Value))

						End Select

					End If

					' The body is read as the API's JSON error object and its Messaggio is
					' appended; a body that does not parse throws out of this method to its
					' caller.
					Dim errore As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(sr.ReadToEnd())
					msgErrore &= vbNewLine & "Messaggio originale: " & errore.Messaggio

				End Using
			End If

		Catch ex As Exception
			' ritorniamo l'errore e blocchiamo la procedura

			msgErrore = ex.ToString

		End Try

		Return True

	End Function

	''' <summary>
	''' Loads ApiKey, ApiSecret and ApiUrl for the current company through ocleBusf; all three must
	''' be non-empty, otherwise msgErrore explains which setting to check. A False from the loader
	''' itself leaves msgErrore empty, which is why callers also test the Boolean.
	''' </summary>
	Public Overridable Function LeggiParametriNsoDocEasy(ByRef msgErrore As String) As Boolean

		Try
			If Not ocleBusf.NSO_GetParametriDoceasy(strDittaCorrente, ApiKey, ApiSecret, ApiUrl) Then
				Return False
			Else

				If ApiKey = "" Or ApiSecret = "" Or ApiUrl = "" Then

					msgErrore = "Controllare ApiKey e/o ApiSecret e Url nella Ditta Alfa Sistemi di Business File alla voce configurazione DocEasy"
					Return False

				End If

				Return True
			End If
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False

	End Function

	''' <summary>
	''' Paged list read, started with no local page buffer.
	''' </summary>
	Public Overridable Function LeggiElencoOrdiniNsoDocEasyFix(ByRef ordiniNso As List(Of OrdineNSOApiModel), ByVal strImportMethod As String, intImportId As Integer, ByRef msgErrore As String) As Boolean

		Return LeggiOrdiniNsoDocEasyFix(ordiniNso, Nothing, strImportMethod, intImportId, msgErrore)

	End Function

	''' <summary>
	''' Reads orders page by page. Each call fetches one page from intImportId; a page of exactly
	''' 2000 orders is appended to ordiniNso and followed by a recursive call that starts from the
	''' ID of that page's last order. A shorter page is appended and ends the recursion. Example:
	''' pages of 2000, 2000 and 500 take three requests and stop after the third.
	''' </summary>
	Public Overridable Function LeggiOrdiniNsoDocEasyFix(ByRef ordiniNso As List(Of OrdineNSOApiModel), ByRef ordiniNsoLocal As List(Of OrdineNSOApiModel), ByVal strImportMethod As String, intImportId As Integer, ByRef msgErrore As String) As Boolean

		' Hack provvisorio in quanto la procedura ImportaOrdiniNsoDocEasy va in errore se vengono passati più di 2000 record
		' Viene quindi gestita la richiesta senza effettuare un limite massimo al ricevimento degli ordini

		Try

			' When a page read fails, nothing more is appended and True is still returned; the
			' failure shows only in msgErrore.
			If LeggiElencoOrdiniNsoDocEasy(ordiniNsoLocal, strImportMethod, intImportId, msgErrore) Then

				' A page of exactly 2000 is taken as full, so more may follow; if the next page is
				' empty, the extra request adds nothing.
				If ordiniNsoLocal.Count = 2000 Then

					' Possibili ulteriori documenti, continua con il fix a cascata
					Dim ultimoOrdine As New OrdineNSOApiModel
					' ordiniNsoLocal is ByRef and is replaced by the next page inside the
					' recursive call.
					intImportId = ordiniNsoLocal(ordiniNsoLocal.Count - 1).ID

					If ordiniNso Is Nothing Then ordiniNso = New List(Of OrdineNSOApiModel)
					ordiniNso.AddRange(ordiniNsoLocal)

					LeggiOrdiniNsoDocEasyFix(ordiniNso, ordiniNsoLocal, strImportMethod, intImportId, msgErrore)

				Else

					' Ultimo giro di recupero/aggiunta documenti
					If ordiniNsoLocal.Count > 0 Then

						If ordiniNso Is Nothing Then ordiniNso = New List(Of OrdineNSOApiModel)
						ordiniNso.AddRange(ordiniNsoLocal)

					End If

				End If

			End If


			Return True

		Catch ex As Exception
			' Exceptions other than WebException end up here, and the function then returns its
			' default False.
			msgErrore = msgErrore & ex.ToString & vbNewLine
		End Try

	End Function

	''' <summary>
	''' Builds /api/ordinenso/elenco/{id} for a list or /api/ordinenso/{id} for one order, sends the
	''' credential headers and deserializes the UTF-8 JSON reply. A list read replaces ordiniNso,
	''' while a single read appends to it and creates it when needed. An unknown method builds no
	''' URL and returns True with ordiniNso untouched. Only WebException is handled here: it sets
	''' msgErrore and returns False; other exceptions reach the caller.
	''' </summary>
	Public Overridable Function LeggiElencoOrdiniNsoDocEasy(ByRef ordiniNso As List(Of OrdineNSOApiModel), ByVal strImportMethod As String, intImportId As Integer, ByRef msgErrore As String) As Boolean

		Try

			Dim uriElenco As Uri = Nothing

			If strImportMethod = CLEQQCNSO.MetodoDocEasy.ELENCO Then
				uriElenco = New Uri(ApiUrl & "/api/ordinenso/elenco/" & intImportId)
			End If
			If strImportMethod = CLEQQCNSO.MetodoDocEasy.SINGOLO_ID Then
				uriElenco = New Uri(ApiUrl & "/api/ordinenso/" & intImportId)
			End If

			If uriElenco IsNot Nothing Then

				Using client = New WebClient()
					client.Headers(HttpRequestHeader.ContentType) = "application/json"
					client.Headers.Add("APIKey", ApiKey)
					client.Headers.Add("APISecret", ApiSecret)
					client.Headers.Add("CodiceCliente", CodiceCliente)

					Dim response As Byte() = client.DownloadData(uriElenco)
					Dim responseString As String = Encoding.UTF8.GetString(response)

					If strImportMethod = CLEQQCNSO.MetodoDocEasy.ELENCO Then
						' Replaces any list the caller passed in.
						ordiniNso = JsonConvert.DeserializeObject(Of List(Of OrdineNSOApiModel))(responseString)
					End If

					If strImportMethod = CLEQQCNSO.MetodoDocEasy.SINGOLO_ID Then
						Dim ordine As New OrdineNSOApiModel
						If ordiniNso Is Nothing Then ordiniNso = New List(Of OrdineNSOApiModel)
						ordine = JsonConvert.DeserializeObject(Of OrdineNSOApiModel)(responseString)
						ordiniNso.Add(ordine)
					End If

				End Using

			End If

			Return True

		Catch wex As WebException

			' Without a response there is no body to parse, so only the exception message is kept.
			If wex.Response Is Nothing Then
				msgErrore = "Errore generico in fase di lettura elenco ordini DocEasy" & vbNewLine & wex.Message
			Else
			Using sr = New StreamReader(wex.Response.GetResponseStream())

				Dim statusErrore As Net.HttpStatusCode? = TryCast(wex.Response, HttpWebResponse)?.StatusCode
				' The server-name header, when present, labels the reply text added by
				' TryCatchApiErroreDoceasy.
				Dim serverName As String = TryCast(wex.Response, HttpWebResponse)?.Headers("X-Talia-Server-Name")

				If statusErrore IsNot Nothing Then
					Select Case Convert.ToInt32(statusErrore.Value)
						Case 401 'Unauthorized	Richiesta non autorizzata.
							msgErrore = "Richiesta non autorizzata."
						Case 404 'NotFound		Documento non trovato.
							msgErrore = "Documento non trovato."
						Case 422
							msgErrore = "Client Error."
					End Select
				End If

				' 422 gets a fixed text too; for codes not listed msgErrore keeps whatever it
				' held, and the server's reply is appended in every case.
				TryCatchApiErroreDoceasy(Convert.ToInt32(statusErrore.Value), sr.ReadToEnd(), serverName, msgErrore)

			End Using
			End If

		End Try

	End Function

	''' <summary>
	''' Appends the server's error text to err, prefixed with the current time and the server name.
	''' When the body parses as the JSON error object, its Messaggio is used; otherwise the raw body
	''' is appended, so unreadable replies are still reported.
	''' </summary>
	Public Overridable Sub TryCatchApiErroreDoceasy(ByVal code As Integer, ByVal response As String, ByVal serverNameProvider As String, ByRef err As String)
		Try
			Dim errObj As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(response)
			err &= Environment.NewLine & String.Format("{1:yyyyMMdd HH:mm:ss} ({0}) server response: ", serverNameProvider, DateTime.Now) & errObj.Messaggio
		Catch ex As Exception
			err &= Environment.NewLine & String.Format("{1:yyyyMMdd HH:mm:ss} ({0}) server response: ", serverNameProvider, DateTime.Now) & response
		End Try
	End Sub
	''' <summary>
	''' Renames a file within its own folder, deleting any file that already has the new name so
	''' Move cannot fail on the clash; on failure it returns False with the exception text.
	''' </summary>
	Public Overridable Function RinominaFile(ByVal filePathName As String, ByVal newFileName As String, ByRef strMsgErrore As String) As Boolean

		Dim newPathName As String = Nothing

		Try

			newPathName = IO.Path.Combine(IO.Path.GetDirectoryName(filePathName), newFileName)

			If IO.File.Exists(newPathName) Then IO.File.Delete(newPathName)

			IO.File.Move(filePathName, newPathName)

			Return True

		Catch ex As Exception
			strMsgErrore = ex.ToString
		End Try

		Return False

	End Function
	''' <summary>
	''' Cuts everything up to and including the first underscore of the file name:
	''' 0000003_order_a.xml gives order_a.xml. A name without an underscore is returned whole,
	''' because IndexOf gives -1 and Substring(0) keeps everything. A Nothing path makes GetFileName
	''' return Nothing, the Substring call throws, and the method returns False.
	''' </summary>
	Public Overridable Function UnmaskedNomeFile(ByVal maskedFileName As String, ByRef unmaskedFileName As String, ByRef strMsgErrore As String) As Boolean

		unmaskedFileName = Nothing

		Try

			unmaskedFileName = System.IO.Path.GetFileName(maskedFileName).Substring(System.IO.Path.GetFileName(maskedFileName).IndexOf("_") + 1)
			Return True

		Catch ex As Exception
			strMsgErrore = ex.ToString
		End Try

		Return False

	End Function

	''' <summary>
	''' Imports the downloaded orders one by one: restores the provider's file name, checks that the
	''' file exists, fills a missing reception date, calls ImportNSO and deletes the file on
	''' success. Each rejected order adds its log block to strWarning and raises
	''' intNumOrdiniNsoScartati; each imported order adds a line to strMsgOrdiniNsoImportati. An
	''' exception stops the loop and returns False with its text in strErrore.
	''' </summary>
	Public Overridable Function ImportaOrdiniNsoDocEasy(ByVal bBatch As Boolean, ByVal ordiniNso As List(Of OrdineNSOApiModel), ByRef intNumOrdiniNsoImportati As Integer, ByRef strMsgOrdiniNsoImportati As String, ByRef intNumOrdiniNsoScartati As Integer, ByRef strWarning As String, ByRef strErrore As String) As Boolean

		Dim msgAvanzamento As String = ""
		Dim LogElaborazione As String
		Dim strMsgErroriEsterni As String
		Dim NomeFileLog As String
		' Starts at 1 and advances only after a successful import, so Finally derives the imported
		' count as i - 1, and the progress text shows the next success number rather than the loop
		' position.
		Dim i As Integer = 1
		Dim nSbd As Integer = 0
		Dim nNso As Integer = 0
		Dim strNomeFile As String

		Try

			intNumOrdiniNsoScartati = 0
			strMsgOrdiniNsoImportati = ""
			intNumOrdiniNsoImportati = 0

			For Each ordine In ordiniNso

				msgAvanzamento = "Importazione in corso : " & i.ToString & " di " & ordiniNso.Count.ToString
				msgAvanzamento = msgAvanzamento & " - IdDocEasy: " & ordine.ID.ToString
				ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Importazione in corso : " & i.ToString & " di " & ordiniNso.Count.ToString))

				LogElaborazione = "--------------------------------------------------------------------------------" & vbNewLine & "Ordine NSO [" & ordine.NomeFile & "]" & vbNewLine & " - IdDocEasy [" & ordine.ID.ToString & "] " & vbNewLine

				strMsgErroriEsterni = ""
				NomeFileLog = ""
				strNomeFile = ordine.NomeFile
				Dim unmaskedFileName As String = Nothing

				'RECUPERO IL NOME DEL FILE RIMUOVENDO IL PREFISSO CREATO
				If UnmaskedNomeFile(ordine.PathFile, unmaskedFileName, strMsgErroriEsterni) Then

					' Renaming removes the numeric prefix added at download, so ImportNSO and its
					' log see the provider's file name.
					If RinominaFile(ordine.PathFile, unmaskedFileName, strMsgErroriEsterni) Then
						ordine.PathFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(ordine.PathFile), unmaskedFileName)
					Else
						strWarning = strWarning & vbNewLine & LogElaborazione & strMsgErroriEsterni
						intNumOrdiniNsoScartati = intNumOrdiniNsoScartati + 1
						Continue For
					End If
				Else
					strWarning = strWarning & vbNewLine & LogElaborazione & strMsgErroriEsterni
					intNumOrdiniNsoScartati = intNumOrdiniNsoScartati + 1
					Continue For
				End If

				' strNomeFile holds NomeFile as set at download; Nothing there, or a missing file,
				' rejects the order with its number, date and amount when they are known.
				If strNomeFile Is Nothing OrElse Not System.IO.File.Exists(ordine.PathFile) Then

					strWarning = strWarning & vbNewLine & LogElaborazione & "ERROR : Formato file non valido o non raggiungibile : "

					If ordine.Numero IsNot Nothing Then
						strWarning = strWarning & "Numero=" & ordine.Numero & ", "
						strWarning = strWarning & "Data=" & ordine.Data.ToString & ", "
					End If
					strWarning = strWarning & "Importo=" & ordine.Importo.ToString
					intNumOrdiniNsoScartati = intNumOrdiniNsoScartati + 1
					Continue For

				Else

					nSbd = 0
					nNso = 0

					' Year 1 is the DateTime default, meaning the API sent no reception date; the
					' order date is used instead.
					If ordine.DataRicezione.Year = 1 Then
						ordine.DataRicezione = ordine.Data
					End If

					' Provider DOC with the API order ID as provider ID; the empty log path means
					' ImportNSO writes only the database log.
					If Not ImportNSO(ordine.PathFile, ProviderImport.DOC, ordine.ID, ordine.DataRicezione, "", nSbd, nNso, strMsgErroriEsterni) Then
						strWarning = strWarning & vbNewLine & LogElaborazione & strMsgErroriEsterni
						intNumOrdiniNsoScartati = intNumOrdiniNsoScartati + 1
						Continue For
					Else

						strMsgOrdiniNsoImportati = strMsgOrdiniNsoImportati & vbNewLine & LogElaborazione & "Ordine NSO [" & strNomeFile & "] - IdDocEasy [" & ordine.ID.ToString & "] correttamente importata"
						i = i + 1

						' Only imported files are deleted; rejected files stay in the work folder
						' until the caller deletes the whole folder.
						CancellazioneFile(ordine.PathFile)

					End If

				End If

			Next

			Return True

		Catch ex As Exception
			strErrore = ex.ToString
		Finally
			' Runs even after an exception, so the count covers the orders imported before it.
			intNumOrdiniNsoImportati = i - 1
		End Try

	End Function

	''' <summary>
	''' Read and write company-level parameters through oCldCNSO; this class passes year 0 on every
	''' read.
	''' </summary>
	Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
		Return oCldCNSO.GetParamFE(strDitta, intAnno, strCodice, strValore, strDescrizione, strGruppo)
	End Function

	Public Overridable Function SetParamFE(ByVal strDitta As String, ByVal strCodice As String, ByRef strValore As String) As Boolean
		Return oCldCNSO.SetParamFE(strDitta, strCodice, strValore)
	End Function

	''' <summary>
	''' Deletes a file and ignores any failure, so a locked or missing file never stops an import
	''' loop.
	''' </summary>
	Public Overridable Sub CancellazioneFile(pathFile As String)
		Try
			File.Delete(pathFile)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' With soloPI the VAT number is required; otherwise either the VAT number or the tax code is
	''' enough. Both come from LeggiParametri, so an empty value can also mean it has not run.
	''' Failure or an exception returns False with strMsg set.
	''' </summary>
	Public Overridable Function CheckPartitaIvaCodiceFiscale(ByVal soloPI As Boolean, ByRef strMsg As String) As Boolean
		strMsg = ""
		Try
			If soloPI Then
				If String.IsNullOrEmpty(strCessionarioCommittentePIVA) OrElse strCessionarioCommittentePIVA.Trim = "" Then
					strMsg = "Non è possibile procedere senza impostare la partita iva nell'anagrafica della ditta corrente!"
					Return False
				End If
			Else
				If (String.IsNullOrEmpty(strCessionarioCommittentePIVA) OrElse strCessionarioCommittentePIVA.Trim = "") And (String.IsNullOrEmpty(strCessionarioCommittenteCF) OrElse strCessionarioCommittenteCF.Trim = "") Then
					strMsg = "Non è possibile procedere senza impostare la partita iva o il codice fiscale nell'anagrafica della ditta corrente!"
					Return False
				End If
			End If

			Return True

		Catch ex As Exception
			strMsg = ex.Message
			Return False
		End Try

	End Function
	'Ricevimento ordini PEC
	Public Overridable Function EsecuzioneNsoPec(ByVal bBatch As Boolean, ByVal daData As DateTime, ByVal aData As DateTime, ByRef strWarning As String, ByRef strMsgErrore As String) As Boolean

		' Imports orders received by certified mail. It loads the company data and the configured
		' mailboxes and checks the VAT number. Then, for each mailbox, it reads messages in the
		' date range into a work folder, keeps the type 11 notifications as orders and imports
		' them. A failed mailbox read returns False at once; otherwise the result reflects the
		' import of the last mailbox, and each mailbox's summary is appended to strWarning.
		Dim dirPath As String = ""
		Dim FolderCopiaFileNotifiche As String = ""
		Dim DatiNotificheAlreadyLoaded As ZalvoLia.DatiNotifiche = Nothing
		Dim strMailNonTrattate As String = ""
		Dim ok As Boolean
		Dim strErrori2 As String
		Dim nNumFatELPECImp As Integer

		Dim notifichePec As New List(Of ZalvoLia.DatiNotificheSdi)
		Dim notificheNso As New List(Of ZalvoLia.DatiNotificheSdi)

		Dim lNumErroriImp As Integer = 0
		Dim lNumNotificheFatture As Integer = 0
		Dim strMsgErroriImp As String = ""
		Dim listMailPec As New List(Of NSO_Mail)

		Try
			strMsgErrore = ""
			strErrori2 = ""
			nNumFatELPECImp = 0

			bInElaborazione = True

			'LEGGI PARAMETRI IN BUSINESS FILE
			If Not LeggiParametri() Then
				Return False
			End If
			' Company data are reloaded first so the VAT check below sees current values; the
			' mailbox list must hold at least one entry.
			If Not LeggiParametriNsoPec(listMailPec, strMsgErrore) Then
				Return False
			End If

			'CONTROLLO PARTITA IVA E CODICE FISCALE DITTA DI BUSINESS FILE
			ok = CheckPartitaIvaCodiceFiscale(True, strErrori2)

			If Not ok Or strErrori2.Trim <> "" Then
				strMsgErrore = "Errore su Controllo Partita IVA Ditta Business [" & strDittaCorrente & "] : " & vbNewLine & vbNewLine & strErrori2
				Return False
			End If


			For Each paramPEC As NSO_Mail In listMailPec
				' In batch runs the start date is recomputed for each mailbox from its own day
				' count, so 7 gives today minus 7; the end date stays as the caller gave it.
				If bBatch Then
					daData = Date.Today.AddDays(paramPEC.NumGiorniRecMail * (-1))
				End If

				strWarning = strWarning & "Acquisizione Ordini NSO da PEC"
				strWarning = strWarning & vbNewLine & "Ditta : " & strDittaCorrente
				strWarning = strWarning & vbNewLine & "PEC : " & paramPEC.IndirizzoPec
				strWarning = strWarning & vbNewLine & "Data elaborazione : " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

				' dirPath is overwritten with each mailbox's work folder, which is deleted at the
				' end of that mailbox's pass.
				ok = LetturaNotificheDaSdiTramitePec(paramPEC, daData, aData, dirPath, FolderCopiaFileNotifiche, DatiNotificheAlreadyLoaded, strMailNonTrattate, strMsgErrore)

				If strMailNonTrattate.Trim <> "" Then
					strWarning = strWarning & vbNewLine & "MAIL NON CORRETTAMENTE TRATTATE: " & vbNewLine & strMailNonTrattate
				End If

				If Not ok Then
					Return False
				End If

				' Type 11 notifications carry orders and are the only ones imported; the others
				' are collected in notifichePec.
				notificheNso.Clear()
				If DatiNotificheAlreadyLoaded IsNot Nothing AndAlso DatiNotificheAlreadyLoaded.notificheSdi IsNot Nothing Then
					For Each sdiNoti In DatiNotificheAlreadyLoaded.notificheSdi
						If sdiNoti.tipo = 11 Then
							notificheNso.Add(sdiNoti)
						Else
							notifichePec.Add(sdiNoti)
						End If
					Next
				End If

				' ImportaOrdiniNsoPec resets its counts and texts, so each mailbox reports its own
				' totals.
				ok = ImportaOrdiniNsoPec(bBatch, notificheNso, lNumNotificheFatture, strMsgErroriImp, lNumErroriImp, strWarning, strMsgErrore)

				strWarning = strWarning & vbNewLine & vbNewLine & "IMPORTATI " & lNumNotificheFatture & " DOCUMENTI"

				If strErrori2.Trim <> "" Then
					strWarning = strWarning & vbNewLine & "=================================="
					strWarning = strWarning & vbNewLine & "ORDINI NSO SCARTATI:"
					strWarning = strWarning & vbNewLine & strErrori2
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine & "N° TOTALE DOCUMENTI SCARTATI:" & lNumErroriImp.ToString
					strWarning = strWarning & vbNewLine
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine
				End If
				If strMsgErroriImp.Trim <> "" Then
					strWarning = strWarning & vbNewLine & "=================================="
					strWarning = strWarning & vbNewLine & "ORDINI NSO CORRETTAMENTE IMPORTATI:"
					strWarning = strWarning & vbNewLine & strMsgErroriImp
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine & "N° TOTALE ORDINI NSO IMPORTATI:" & lNumNotificheFatture.ToString
					strWarning = strWarning & vbNewLine & "-------------------------------------------------------------------------------------------"
					strWarning = strWarning & vbNewLine
				End If
				' Deleted for each mailbox so earlier folders do not pile up; Finally repeats the
				' delete for the last folder or after an exception.
				Try
					Directory.Delete(dirPath, True)
				Catch exDir As Exception
				End Try
			Next

			If Not ok Then
				Return False
			End If

			Return True

		Catch ex As Exception
			strMsgErrore = ex.ToString
		Finally
			bInElaborazione = False
			' Rimuove la cartella di lavoro se esiste
			Try
				Directory.Delete(dirPath, True)
			Catch ex As Exception
			End Try

		End Try

	End Function
	''' <summary>
	''' Creates a work folder named after the mailbox address and the time, with a Notifiche
	''' subfolder. ZalvoLia.GestorePEC then reads the mailbox over IMAP into them and returns the
	''' parsed notifications plus the text of messages it could not handle. The end date is passed
	''' as aData plus one day, so if aData is a date at midnight, messages from that whole day fall
	''' inside the range.
	''' </summary>
	Public Overridable Function LetturaNotificheDaSdiTramitePec(
			mailPec As NSO_Mail, ByVal daData As DateTime, ByVal aData As DateTime, ByRef cartellaLavoro As String, ByRef cartellaCopiaNotifiche As String,
			ByRef notifiche As ZalvoLia.DatiNotifiche, ByRef mailNonCorrettamenteTrattate As String, ByRef msgErrore As String) As Boolean

		Dim nomeCartella As String = ""
		Dim cartellaNotifiche As String = ""
		Dim ok As Boolean

		Try

			' Definizione cartelle di lavoro
			' Crea cartella di processo in AscDir e salvataggio notifiche
			nomeCartella = String.Format("NSO_Ordini_{0}_{1}", mailPec.IndirizzoPec, DateTime.Now.ToString("dd_MM_yy_HH_mm_ss"))

			cartellaLavoro = Path.Combine(oApp.AscDir, nomeCartella)

			If Not Directory.Exists(cartellaLavoro) Then Directory.CreateDirectory(cartellaLavoro)

			cartellaNotifiche = System.IO.Path.Combine(cartellaLavoro, "Notifiche")

			If Not Directory.Exists(cartellaNotifiche) Then Directory.CreateDirectory(cartellaNotifiche)

			Dim gestorePEC As New ZalvoLia.GestorePEC
			' The mail reader is given the component path held by ocleBusf.
			gestorePEC.PathChilkatAssembly = ocleBusf.PathChilkatBF

			Dim archiveFileCancel As Boolean = False
			Dim serverImap As String = mailPec.IndirizzoImap
			Dim portImap As Integer = mailPec.PortaImap
			Dim userName As String = mailPec.Username
			Dim password As String = mailPec.Password
			Dim mailboxUrl As String = mailPec.Mailbox
			Dim pecNotificheGetFile As String = mailPec.NomeFileNotificaXml
			Dim pecNSOGetFile As String = mailPec.IndirizzoPecSdi

			Dim pecToArchiveDest As String = ""
			Dim pecToArchiveCC As String = ""
			Dim archivaAutomatica As Boolean = False

			If Not gestorePEC.LetturaNotifiche(archiveFileCancel, serverImap, portImap, userName, password, mailboxUrl, daData, aData.AddDays(1), "", pecNotificheGetFile, pecNSOGetFile,
				cartellaLavoro, cartellaNotifiche, pecToArchiveDest, pecToArchiveCC, archivaAutomatica,
				notifiche, mailNonCorrettamenteTrattate, msgErrore) Then
				Return False
			End If

			Return True

		Catch ex As Exception
			msgErrore = "Errore in fase di lettura notifiche SDI tramite PEC" & vbNewLine & "Dettaglio errore:" & vbNewLine & ex.ToString
		End Try

		Return False

	End Function

	''' <summary>
	''' Fills mailPec with the company's configured mailboxes; an empty list is an error with
	''' msgErrore set, while a failed read returns False with msgErrore empty.
	''' </summary>
	Public Overridable Function LeggiParametriNsoPec(ByRef mailPec As List(Of NSO_Mail), ByRef msgErrore As String) As Boolean

		Try
			If Not ocleBusf.NSO_GetParametriPec(strDittaCorrente, mailPec) Then
				Return False
			Else

				If mailPec.Count = 0 Then
					msgErrore = "Controllare le caselle PEC nella Ditta Alfa Sistemi di Business File alla voce NSO configurazione PEC"
					Return False
				End If

				Return True
			End If
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False

	End Function
	''' <summary>
	''' Imports the orders carried by mail notifications, using idSdi as the provider ID and the
	''' mail arrival time as the reception date. Counting works as in ImportaOrdiniNsoDocEasy: i
	''' starts at 1, advances on success, and Finally sets the imported count to i - 1.
	''' </summary>
	Public Overridable Function ImportaOrdiniNsoPec(ByVal bBatch As Boolean, ByVal notificheFatture As List(Of ZalvoLia.DatiNotificheSdi), ByRef lNumOrdiniNsoImportati As Integer, ByRef strMsgOrdiniNsoImportati As String, ByRef lNumOrdiniNsoScartati As Integer, ByRef strWarning As String, ByRef strErrore As String) As Boolean

		Dim LogElaborazione As String
		Dim NomeFileLog As String
		Dim i As Integer
		Dim IDSbd As Integer = 0
		Dim IDNso As Integer = 0
		Dim strMsgErroriEsterni As String = ""

		Try

			strMsgOrdiniNsoImportati = ""

			i = 1
			lNumOrdiniNsoScartati = 0
			lNumOrdiniNsoImportati = 0

			For Each notify In notificheFatture
				' Notifications without an order are not imported, but they still reach the file
				' deletion at the end of the loop.
				If notify.ordineNso IsNot Nothing Then
					Dim ordineNso As ZalvoLia.OrdineNso = notify.ordineNso

					Dim nomeFileFattura As String = ordineNso.nomeFileNoExt
					Dim dataRicezione As DateTime = notify.dataArrivoMail
					' Convert.ToInt32 throws on an identifier that is not a whole number within
					' Int32 range, which ends the whole loop through the outer Catch.
					IDNso = Convert.ToInt32(notify.idSdi)
					Dim avanzamento As String = "Importazione in corso : " & i.ToString & " di " & notificheFatture.Count.ToString
					avanzamento = avanzamento & " - Identificativo: " & notify.idSdi.ToString

					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Importazione in corso : " & i.ToString & " di " & notificheFatture.Count.ToString))

					LogElaborazione = "--------------------------------------------------------------------------------" & vbNewLine & "Ordine NSO [" & notify.nomeFileFattura & "]" & vbNewLine & " - Identificativo [" & notify.idSdi.ToString & "] " & vbNewLine
					NomeFileLog = ""

					' A rejected order leaves through Continue For, which skips the deletion at
					' the loop end, so its mail files stay in the work folder.
					If notify Is Nothing OrElse Not System.IO.File.Exists(ordineNso.pathFile) Then

						strWarning = strWarning & vbNewLine & LogElaborazione & "ERROR : Formato file non valido o non raggiungibile : "
						If notify.numeroRiferimFattura IsNot Nothing Then
							strWarning = strWarning & "Numero=" & notify.numeroRiferimFattura & ", "
							strWarning = strWarning & "Data=" & notify.dataArrivoMail.ToString & ", "
						End If

						lNumOrdiniNsoScartati = lNumOrdiniNsoScartati + 1

						Continue For

					Else

						Dim nSbd As Integer = 0
						Dim nNso As Integer = 0


						' strMsgErroriEsterni is shared across iterations; ImportNSO clears it at
						' its start.
						If Not ImportNSO(ordineNso.pathFile, ProviderImport.PEC, IDNso, dataRicezione, "", nSbd, nNso, strMsgErroriEsterni) Then
							strWarning = strWarning & vbNewLine & LogElaborazione & strMsgErroriEsterni
							lNumOrdiniNsoScartati = lNumOrdiniNsoScartati + 1
							Continue For
						Else

							strMsgOrdiniNsoImportati = strMsgOrdiniNsoImportati & vbNewLine & LogElaborazione & "Ordine NSO [" & ordineNso.nomeFileNoExt & "] importata correttamente" & vbNewLine

							i = i + 1

						End If

					End If
				End If

				' Reached only for imported orders and for notifications without an order.
				CancellazioneFile(notify.pathFileXml)
				CancellazioneFile(notify.pathFileEml)

			Next

			Return True

		Catch ex As Exception
			strErrore = ex.ToString
		Finally
			lNumOrdiniNsoImportati = i - 1
		End Try

	End Function


	''' <summary>
	''' Same pattern as LeggiParametriNsoPec, applied to the folder configurations.
	''' </summary>
	Public Overridable Function LeggiParametriNsoCartelle(ByRef nsoCartelle As List(Of NSO_Cartelle), ByRef msgErrore As String) As Boolean

		Try
			If Not ocleBusf.NSO_GetParametriCartelle(strDittaCorrente, nsoCartelle) Then
				Return False
			Else

				If nsoCartelle.Count = 0 Then
					msgErrore = "Controllare le caselle PEC nella Ditta Alfa Sistemi di Business File alla voce NSO configurazione Cartelle"
					Return False
				End If

				Return True
			End If
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return False

	End Function

	''' <summary>
	''' Returns the shared IsSBC flag of CLEHHBUSF, or False when reading it throws.
	''' </summary>
	Public Overridable Function IsSbc() As Boolean
		Dim mybool As Boolean

		Try
			mybool = CLEHHBUSF.IsSBC

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return mybool

	End Function

#Region " Gestione BF "

	''' <summary>
	''' Handles events raised by ocleBusf. Yes/no questions are answered through a message box
	''' defaulting to Yes, and YES or NO is written to e.RetValue for the raiser to read. The
	''' IstanziaIntegrBF| event is ignored. Every other event is forwarded to this entity's own
	''' listeners.
	''' </summary>
	Public Overridable Sub GestioneEccezioniBF(ByVal sender As System.Object, ByRef e As NTSEventArgs)

		Select Case e.TipoEvento
			Case "MSG_NOYES", "MSG_YESNO"
				If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = System.Windows.Forms.DialogResult.Yes Then
					e.RetValue = "YES"
				Else
					e.RetValue = "NO"
				End If
				Return

			Case "IstanziaIntegrBF|"

			Case Else
				ThrowRemoteEvent(e)

		End Select

	End Sub

	''' <summary>
	''' Reads a number through the base data layer for the current company; returns 0 when that call
	''' throws.
	''' </summary>
	Public Overridable Function LeggiNumeri(ByVal strTipo As String, ByVal strSerie As String, ByVal lCodl As Integer) As Integer
		Dim mynum = 0
		Try
			mynum = ocldBase.LegNuma(strDittaCorrente, strTipo, strSerie, lCodl, False)
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
		Return mynum
	End Function


	''' <summary>
	''' Loads ocleBusf from its DLL by name, wires its events and initialises it with this entity's
	''' application objects. The AssemblyResolve handler is added before loading so dependent
	''' assemblies can be found. Removing the handler before adding it keeps GestioneEccezioniBF
	''' from being attached twice. Entity is set last so ocleBusf can call back into this object.
	''' </summary>
	Public Overridable Function IstanziaEntityBusf(ByRef ocleBusf As CLEHHBUSF) As Boolean
		Dim strErrore As String = ""
		Dim oObjTemp As Object = Nothing
		Try
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
			"BEQQFAEP", _
			"BEHHBUSF", _
			oObjTemp, strErrore, False, "", "") Then
				' Raised as an event because a load failure produces no exception here for
				' GestErr.
				ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity busf:" & vbNewLine & "|" & strErrore & "|"))
				Return False
			End If

			ocleBusf = CType(oObjTemp, CLEHHBUSF)
			RemoveHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			AddHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			If Not ocleBusf.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then Return False
			ocleBusf.Entity = Me
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function
#End Region

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Overrides Function Init(ByRef App As CLE__APP, _
	ByRef oScriptEngine As INT__SCRIPT, _
	ByRef oCleLbmenu As Object, _
	ByVal strTabella As String, _
	ByVal bFiller1 As Boolean, _
	ByVal strFiller1 As String, _
	ByVal strFiller2 As String) As Boolean

		' strNomeDal is switched from BD__BASE before MyBase.Init, and oCldCNSO is taken from
		' ocldBase only after it. IstanziaEntityBusf and LeggiParametri then run, so every later
		' import finds both objects and the company data set.
		Try
			If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQCNSO"

			MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")

			' An implicit cast; it throws if ocldBase is not a CLDQQCNSO.
			oCldCNSO = ocldBase
			oCldCNSO.Init(oApp)

			' Istanzia entity busf
			If Not IstanziaEntityBusf(ocleBusf) Then
				Return False
			End If

			' Its result is not checked; if it fails, the VAT number and tax code stay empty and
			' the later checks report them as missing.
			LeggiParametri()

			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function


	''' <summary>
	''' Customer master used to narrow the customer lookups in DeterminaDatiBusiness.
	''' </summary>
	Public codMastroFiltro As Integer = 0
	''' <summary>
	''' Company tax code and VAT number loaded by LeggiParametri; the VAT number also backs
	''' CodiceCliente.
	''' </summary>
	Public strCessionarioCommittenteCF As String = ""
	Public strCessionarioCommittentePIVA As String = ""
	''' <summary>
	''' Loads the current company's row and copies its VAT number and tax code, trimmed. Only a
	''' single-row result is used, so with no row the previous values remain, and a null column
	''' leaves its field unchanged.
	''' </summary>
	Public Overridable Function LeggiParametri() As Boolean
		Try
			Dim dttTemp As New DataTable
			oCldCNSO.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dttTemp, "", "", "")

			If dttTemp.Rows.Count = 1 Then
				If dttTemp.Rows(0)("tb_azpiva") IsNot DBNull.Value Then
					strCessionarioCommittentePIVA = NTSCStr(dttTemp.Rows(0)("tb_azpiva")).Trim
				End If
				If dttTemp.Rows(0)("tb_azcodf") IsNot DBNull.Value Then
					strCessionarioCommittenteCF = NTSCStr(dttTemp.Rows(0)("tb_azcodf")).Trim
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Returns an empty table instead of Nothing when the read throws, so callers can bind the
	''' result directly.
	''' </summary>
	Public Overridable Function GetTipoBF_fromcliente(ByVal nConto As Integer) As DataTable
		Dim dttTipoBF As DataTable

		Try

			dttTipoBF = oCldCNSO.GetTipoBF_fromcliente(strDittaCorrente, nConto)

		Catch ex As Exception
			GestErr(ex, Me)
			dttTipoBF = New DataTable
		End Try
		Return dttTipoBF
	End Function

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'evento locale alla classe
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private Sub GestioneEccezioni(ByVal sender As System.Object, ByRef e As NTSEventArgs)
		ThrowRemoteEvent(e)
	End Sub

	''' <summary>
	''' Handles ColumnChanging of the orders table. An unchanged value marks its column in
	''' strPrevCelValue as NAME; so that AfterColUpdate skips it. A changed value is checked by
	''' CheckCellaShort and then passed to the method named BeforeColUpdate_ plus the lower-case
	''' column name, if one exists; for or_conto_bus_cliente that is
	''' BeforeColUpdate_or_conto_bus_cliente. Validators reject a value by setting e.ProposedValue
	''' back to the current one.
	''' </summary>
	Public Overrides Sub BeforeColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

		Dim strErrore As String = ""

		Try
			If ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString()) Then
				strPrevCelValue = e.Column.ColumnName.ToUpper() & ";"
				Exit Sub
			End If

			If Not CLN__STD.CheckCellaShort(e, strErrore) Then
				Throw New NTSException(strErrore)
			End If
			Dim sNomeMetodo As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

			' GetMethod with only a name finds public methods, so per-column validators must be
			' Public to be called.
			Dim mi As MethodInfo = Me.GetType.GetMethod(sNomeMetodo)
			If mi IsNot Nothing Then
				mi.Invoke(Me, New Object() {sender, e})
			End If

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Sub

	''' <summary>
	''' Handles ColumnChanged. A column marked by BeforeColUpdate has its NAME; token removed and
	''' nothing else happens: OR_NOTE; is cut out of OR_STATO;OR_NOTE;. Any other change sets
	''' bHasChanges, ends the row edit and dispatches to AfterColUpdate_ plus the lower-case column
	''' name when that method exists.
	''' </summary>
	Public Overrides Sub AfterColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			bHasChanges = True
			e.Row.EndEdit()
			e.Row.EndEdit()

			Dim sNomeMetodo As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower

			Dim mi As MethodInfo = Me.GetType.GetMethod(sNomeMetodo)
			If mi IsNot Nothing Then mi.Invoke(Me, New Object() {sender, e})
		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'gestione  per campo
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Public Overridable Function BeforeColUpdate_or_conto_bus_cliente(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

		' Validates a new customer account for the order. Zero clears the shown name and is
		' accepted; otherwise the account must exist and be of type C. The buyer tax ID is
		' compared case-insensitively with the customer's VAT number and tax code, both as given
		' and with its first two characters cut, so IT01234567890 matches a stored 01234567890. An
		' empty buyer ID passes. On a mismatch the user may still accept; NO, an unknown account
		' or a non-customer account restores the old value.
		Dim strDesCliente As String = ""
		Dim strPivaCliente As String = ""
		Dim strNSO_CodiceFiscale As String = ""
		Dim bControlloOK As Boolean = False
		Dim dttCliente As New DataTable

		Try

			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_cliente") = ""
				Return True
			End If

			'Controllo se ho un cliente valido
			If Not oCldCNSO.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", strDesCliente, dttCliente, "", "", "") Then
				' visualizzo messaggio con evento e chiudo
				ThrowRemoteEvent(New NTSEventArgs("", "Codice non trovato in anagrafica "))
				e.ProposedValue = e.Row(e.Column.ColumnName)
				Return False
			Else

				If dttCliente.Rows.Count > 0 AndAlso NTSCStr(dttCliente.Rows(0).Item("an_tipo")).Trim.ToUpper = "C" Then

					' controllo se il codice fiscale o partita iva dell'ordine nso coincide con quello del cliente collegato

					strPivaCliente = NTSCStr(e.Row.Item("or_buyer_customer_party_tax_schema_company_id"))

					If strPivaCliente.Trim <> "" Then

						If strPivaCliente.Length > 2 Then
							strNSO_CodiceFiscale = strPivaCliente.Substring(2, strPivaCliente.Length - 2)
						End If

						If strPivaCliente.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_pariva")).Trim.ToLower Or strNSO_CodiceFiscale.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_pariva")).Trim.ToLower Then
							bControlloOK = True
						End If
						If strPivaCliente.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_codfis")).Trim.ToLower Or strNSO_CodiceFiscale.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_codfis")).Trim.ToLower Then
							bControlloOK = True
						End If
					Else
						bControlloOK = True
					End If

					If Not bControlloOK Then
						' The question travels as a MSG_YESNO event; the handling form sets
						' RetValue, which is read back right after the raise.
						Dim evntArgs As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791956594531250, "Il conto  scelto (" & e.ProposedValue.ToString & ") non è coerente con la partita iva NSO :" & strPivaCliente & Environment.NewLine & "Si vuole continuare?"))
						ThrowRemoteEvent(evntArgs)
						If evntArgs.RetValue = "NO" Then
							e.ProposedValue = e.Row(e.Column.ColumnName)
							Return False
						End If
					End If

					e.Row.Item("xx_cliente") = strDesCliente

					Return True
				Else
					' visualizzo messaggio con evento e chiudo
					ThrowRemoteEvent(New NTSEventArgs("", "Codice  in anagrafica non di tipo cliente"))
					e.ProposedValue = e.Row(e.Column.ColumnName)
					Return False
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Same check as for the customer account, applied to the invoice-holder account against the
	''' accounting party's tax ID; on success it fills xx_intestatario.
	''' </summary>
	Public Overridable Function BeforeColUpdate_or_conto_bus_intestatario_fattura(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

		Dim strDesCliente As String = ""
		Dim strPivaCliente As String = ""
		Dim strNSO_CodiceFiscale As String = ""
		Dim dttCliente As New DataTable
		Dim bControlloOK As Boolean = False

		Try

			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row.Item("xx_intestatario") = ""
				Return True
			End If

			'Controllo se ho un cliente valido
			If Not oCldCNSO.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", strDesCliente, dttCliente, "", "", "") Then
				' visualizzo messaggio con evento e chiudo
				ThrowRemoteEvent(New NTSEventArgs("", "Codice non trovato in anagrafica "))
				e.ProposedValue = e.Row("or_conto_bus_intestatario_fattura")
				Return False
			Else

				If dttCliente.Rows.Count > 0 AndAlso NTSCStr(dttCliente.Rows(0).Item("an_tipo")).Trim.ToUpper = "C" Then


					' controllo se il codice fiscale o partita iva dell'ordine nso coincide con quello del cliente collegato

					strPivaCliente = NTSCStr(e.Row.Item("or_accounting_customer_party_tax_schema_company_id"))

					If strPivaCliente.Trim <> "" Then

						If strPivaCliente.Length > 2 Then
							strNSO_CodiceFiscale = strPivaCliente.Substring(2, strPivaCliente.Length - 2)
						End If

						If strPivaCliente.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_pariva")).Trim.ToLower Or strNSO_CodiceFiscale.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_pariva")).Trim.ToLower Then
							bControlloOK = True
						End If
						If strPivaCliente.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_codfis")).Trim.ToLower Or strNSO_CodiceFiscale.Trim.ToLower = NTSCStr(dttCliente.Rows(0).Item("an_codfis")).Trim.ToLower Then
							bControlloOK = True
						End If
					Else
						bControlloOK = True
					End If

					If Not bControlloOK Then
						Dim evntArgs As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127791956594531250, "Il conto  scelto (" & e.ProposedValue.ToString & ") non è coerente con la partita iva NSO :" & strPivaCliente & Environment.NewLine & "Si vuole continuare?"))
						ThrowRemoteEvent(evntArgs)
						If evntArgs.RetValue = "NO" Then
							e.ProposedValue = e.Row("or_conto_bus_intestatario_fattura")
							Return False
						End If
					End If

					e.Row.Item("xx_intestatario") = strDesCliente
				Else
					' visualizzo messaggio con evento e chiudo
					ThrowRemoteEvent(New NTSEventArgs("", "Codice  in anagrafica non di tipo cliente"))
					e.ProposedValue = e.Row(e.Column.ColumnName)
					Return False
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function
	''' <summary>
	''' Accepts only an operator code that exists with Opinuso equal to S; otherwise the old value
	''' is restored.
	''' </summary>
	Public Overridable Function BeforeColUpdate_or_utente_assegnazione(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

		Dim v As New DataTable

		Try

			'Controllo se l'utente esiste ed è in uso
			If Not oCldCNSO.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "OPERAT", "A", "Opnome", Nothing, "Opinuso='S'", "", "") Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131926273198673535, "Utente non esistente")))
				e.ProposedValue = e.Row.Item("or_utente_assegnazione")
				Return False
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Funzioni Varie
	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Overridable Function ScaricaAllegati(ByVal drRow As DataRow, ByRef sErrore As String) As Boolean

		' Passes the row's SBD and NSO IDs to ocleBusf; on False, sErrore holds the reason from
		' that call.
		Try

			If Not ocleBusf.NSO_ScaricaAllegati(strDittaCorrente, NTSCInt(drRow.Item("or_id_sbd")), NTSCInt(drRow.Item("or_id_nso")), sErrore) Then
				Return False
			Else
				Return True
			End If

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function

	''' <summary>
	''' Closes the order in the database, then copies the new state and its description into the
	''' row; AcceptChanges marks the row unchanged so Save does not write the state again.
	''' </summary>
	Public Overridable Function SetChiudi_A_Saldo(ByVal drRow As DataRow) As Boolean
		Try
			If Not oCldCNSO.SetChiudi_A_Saldo(drRow) Then
				Return False
			End If

			drRow.Item("or_id_stato") = CLDHHBUSF.StatoNSO.CHIUSO_A_SALDO
			drRow.Item("xx_descrizione_stato") = oCldCNSO.DecodificaStato(NTSCInt(drRow.Item("or_id_stato")))

			drRow.AcceptChanges()

			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' The database call receives the row itself; the description is decoded from whatever state
	''' the row holds afterwards, and the row is then accepted as saved.
	''' </summary>
	Public Overridable Function RipristinaStatoOrdine(ByVal drRow As DataRow) As Boolean
		Try
			If Not oCldCNSO.RipristinaStatoOrdine(drRow) Then
				Return False
			End If

			drRow.Item("xx_descrizione_stato") = oCldCNSO.DecodificaStato(NTSCInt(drRow.Item("or_id_stato")))
			drRow.AcceptChanges()

			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Writes each added or modified order row through oCldCNSO.UpdateRiga. Select returns an
	''' array, so accepting rows inside the loop does not disturb it. When UpdateRiga sets
	''' bAggiornaAnagrafica, NSO_AssociaTardiva also receives the company, order ID, issue date and
	''' buyer endpoint. The first failing row returns False; rows before it are already written and
	''' accepted.
	''' </summary>
	Public Overridable Function Save() As Boolean
		Dim bAggiornaAnagrafica As Boolean = False

		Try
			For Each dr As DataRow In dsShared.Tables(NOME_TAB_ORDINI).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

				bAggiornaAnagrafica = False
				If Not oCldCNSO.UpdateRiga(dr, bAggiornaAnagrafica) Then
					Return False
				End If

				If bAggiornaAnagrafica Then
					ocleBusf.NSO_AssociaTardiva(NTSCStr(dr.Item("codditt")), NTSCStr(dr.Item("or_id")), NTSCDate(dr.Item("or_issue_date")), NTSCStr(dr.Item("or_buyer_customer_party_endpoint_id")))
				End If

				dr.AcceptChanges()
			Next
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Funzioni Varie
	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Overridable Function getDesFornitore(ByRef Fornitore As String, ByRef strDecodifica As String) As Boolean
		' Looks up an account's name. Zero yields a single-space description and True; an unknown
		' code raises a message, resets Fornitore to 0 and returns False.
		Dim ok As Boolean
		Dim v As New DataTable

		Try

			If NTSCInt(Fornitore) = 0 Then
				strDecodifica = " "
				Return True
			End If

			If Not ocldBase.ValCodiceDb(NTSCStr(Fornitore), strDittaCorrente, "ANAGRA", "N", strDecodifica, v, "", "", "") Then
				' visualizzo messaggio con evento e chiudo
				ThrowRemoteEvent(New NTSEventArgs("", "Codice Fornitore inesistente"))

				Fornitore = "0"
				strDecodifica = " "
				Return False
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try

	End Function

	''' <summary>
	''' Left empty; both load methods call it on each loaded DataSet, so overrides can add default
	''' values there.
	''' </summary>
	Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)


	End Sub


	''' <summary>
	''' Loads the order states for a filter combo and inserts an all entry with code 0 at the top;
	''' the three user and provider combos below use an empty code for the same entry. If loading
	''' throws, dtRet may still be Nothing and is returned as it is.
	''' </summary>
	Public Overridable Function CaricaStatoOrdineCombo() As DataTable
		Dim dtRet As DataTable = Nothing
		Try
			oCldCNSO.CaricaStatoOrdineCombo(dtRet)

			dtRet.Rows.InsertAt(dtRet.NewRow, 0)
			dtRet.Rows(0).Item("cod") = "0"
			dtRet.Rows(0).Item("val") = oApp.Tr(Me, 130465410388541661, " - Tutti - ")
			dtRet.AcceptChanges()

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return dtRet

	End Function
	Public Overridable Function CaricaUtentiAssegnatiOrdineCombo() As DataTable
		Dim dtRet As DataTable = Nothing
		Try
			oCldCNSO.CaricaUtentiAssegnatiOrdineCombo(dtRet)

			dtRet.Rows.InsertAt(dtRet.NewRow, 0)
			dtRet.Rows(0).Item("cod") = ""
			dtRet.Rows(0).Item("val") = oApp.Tr(Me, 130465410388541661, " - Tutti - ")
			dtRet.AcceptChanges()

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return dtRet

	End Function

	Public Overridable Function CaricaUtentiOrdineCombo() As DataTable
		Dim dtRet As DataTable = Nothing
		Try
			oCldCNSO.CaricaUtentiOrdineCombo(dtRet)

			dtRet.Rows.InsertAt(dtRet.NewRow, 0)
			dtRet.Rows(0).Item("cod") = ""
			dtRet.Rows(0).Item("val") = oApp.Tr(Me, 130465410388541661, " - Tutti - ")
			dtRet.AcceptChanges()

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return dtRet

	End Function

	Public Overridable Function CaricaProviderOrdineCombo() As DataTable
		Dim dtRet As DataTable = Nothing
		Try
			oCldCNSO.CaricaProviderOrdineCombo(dtRet)

			dtRet.Rows.InsertAt(dtRet.NewRow, 0)
			dtRet.Rows(0).Item("cod") = ""
			dtRet.Rows(0).Item("val") = oApp.Tr(Me, 130465410388541661, " - Tutti - ")
			dtRet.AcceptChanges()

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

		Return dtRet

	End Function

	''' <summary>
	''' Deletes an order that is not linked to any commitment, but only when both modules are
	''' enabled; otherwise it does nothing and returns True. The link check comes first, and the
	''' archive data are read before anything is removed. The archived document is deleted through
	''' ocleBusf next and the order records last, so a failed archive delete leaves the order in
	''' place. strMsg carries the reason of the failing step.
	''' </summary>
	Public Overridable Function CancellazioneNSO_NonCollegato(ByVal _or_id_nso As Integer, ByVal _or_id_sbd As Integer, ByRef strMsg As String) As Boolean

		Try

			Dim strClassificazioneBF As String = ""
			Dim dtData As New DateTime
			Dim strCodDoc As String = ""
			Dim nNumRegDoc As Integer = 0
			Dim nChiaveRecord As Integer = 0
			If ocleBusf.IsModuloArchiAbilitato AndAlso ocleBusf.IsModuloIntegrazioneAbilitato("CancellazioneNSO_NonCollegato") Then

				If Not oCldCNSO.chekDelete(strDittaCorrente, _or_id_sbd, _or_id_nso, strMsg) Then
					strMsg = "Non si può cancellare un ordine associato alle righe di un impegno." & Environment.NewLine & strMsg
					Return False
				End If

				If Not oCldCNSO.GetNsoInfo(strDittaCorrente, _or_id_sbd, _or_id_nso, strClassificazioneBF, _
					dtData, strCodDoc, nNumRegDoc, nChiaveRecord, strMsg) Then
					strMsg = "Errore nella lettura dei dati." & Environment.NewLine & strMsg
					Return False
				End If

				If Not ocleBusf.NSO_Cancella(strDittaCorrente, strClassificazioneBF, _
					 dtData, strCodDoc, strMsg) Then
					strMsg = "Errore nella cancellazione del documento in Business File." & Environment.NewLine & strMsg
					Return False
				End If

				If Not oCldCNSO.CallSpDelete(strDittaCorrente, _or_id_sbd, _or_id_nso, strMsg) Then
					Return False
				End If
			End If
			Return True

		Catch ex As Exception
			strMsg = ex.Message.ToString
			Return False
		End Try

	End Function

	''' <summary>
	''' For each configured folder set, it creates timestamped subfolders of the output and error
	''' folders, names a log file in the log folder, and collects the .xml and then the .p7m files
	''' of the input folder. It runs EsecuzioneManuale on them and adds its counts and errors to the
	''' totals. Log paths are added to strFileLogNSO, which the caller must pass as an existing
	''' list. An exception returns False with the totals gathered so far.
	''' </summary>
	Public Overridable Function EsecuzioneDaCartelle(ByVal bSchedulata As Boolean, ByRef strFileLogNSO As List(Of String), _
		ByRef numImportateTot As Integer, ByRef numErroreTot As Integer, ByRef msgErroreTot As String) As Boolean

		Dim NomeCartellaOutput As String = ""
		Dim cartellaScartati As String = ""
		Dim sDataRoot As String
		Dim sFileNome As String
		Dim numFile As Integer = 0
		Dim nPos As Integer = 0
		Dim strErrore As String = ""
		Dim numImportate As Integer = 0
		Dim numErrore As Integer = 0
		Dim msgErrore As String = ""

		numImportateTot = 0
		numErroreTot = 0
		msgErroreTot = ""

		'LEGGI PARAMETRI IN BUSINESS FILE
		Dim ListNsoCartelle As New List(Of NSO_Cartelle)

		Try
			' Its result is not checked; with no configuration the list stays empty and True is
			' returned.
			ocleBusf.NSO_GetParametriCartelle(strDittaCorrente, ListNsoCartelle)

			For Each paramCartella As NSO_Cartelle In ListNsoCartelle

				sDataRoot = DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")

				' Log importazione manuale
				sFileNome = System.IO.Path.Combine(paramCartella.PathCartella_Out_Log, "ImportNsoManuale_" & DateTime.Now.ToString("dd_MM_yy_HH_mm_ss") & ".txt")

				strFileLogNSO.Add(sFileNome)

				If Not Directory.Exists(paramCartella.PathCartella_Out) Then Directory.CreateDirectory(paramCartella.PathCartella_Out)
				NomeCartellaOutput = System.IO.Path.Combine(paramCartella.PathCartella_Out, sDataRoot)
				If Not Directory.Exists(NomeCartellaOutput) Then Directory.CreateDirectory(NomeCartellaOutput)

				If Not Directory.Exists(paramCartella.PathCartella_Out_Err) Then Directory.CreateDirectory(paramCartella.PathCartella_Out_Err)
				cartellaScartati = System.IO.Path.Combine(paramCartella.PathCartella_Out_Err, sDataRoot)
				If Not Directory.Exists(cartellaScartati) Then Directory.CreateDirectory(cartellaScartati)

				Dim Listfile As List(Of String) = Directory.GetFiles(paramCartella.PathCartella_In, "*.xml").ToList
				For Each s As String In Directory.GetFiles(paramCartella.PathCartella_In, "*.p7m")
					Listfile.Add(s)
				Next

				numImportate = 0
				numErrore = 0
				msgErrore = ""
				EsecuzioneManuale(Listfile.ToArray(), bSchedulata, sDataRoot, DateTime.Now, NomeCartellaOutput, cartellaScartati, sFileNome, numImportate, numErrore, msgErrore)

				numImportateTot = numImportateTot + numImportate
				numErroreTot = numErroreTot + numErrore
				msgErroreTot = msgErroreTot & Environment.NewLine & msgErrore

			Next

			Return True

		Catch ex As Exception
			msgErroreTot = "Errore in fase di lettura notifiche tramite importazione manuale" & vbNewLine & "Dettaglio errore:" & vbNewLine & ex.ToString

		End Try

	End Function

	'Import Manuale 
	Public Overridable Function EsecuzioneManuale(ByVal files() As String, ByVal bShedulata As Boolean, ByVal sDate As String, _
			 ByVal dataRicezione As DateTime, _
				ByVal CartellaElaborati As String, ByVal CartellaScartati As String, _
				ByRef strFileLog As String, ByRef numImportate As Integer, ByRef numErrore As Integer, ByRef msgErrore As String) As Boolean

		' Imports a list of order files. Each existing file is copied into a temporary folder, and
		' the copy is imported with provider MAN, provider ID 0 and the given reception date,
		' logging to strFileLog. The original then moves to CartellaElaborati on success or
		' CartellaScartati on failure; an empty folder name leaves it where it is. Missing files
		' are skipped without being counted, although the progress total uses the full list
		' length.
		Dim sTempDir As String = ""
		Dim sSubDir As String = ""
		Dim sCopyDir As String = ""
		Dim sCopyFile As String = ""
		Dim sFileLog As String = ""
		Dim nPosFatSDI As Integer = 0
		Dim i As Integer = 0
		Dim idSbd As Integer = 0
		Dim idNso As Integer = 0

		Try

			bInElaborazione = True

			' Reset so the log rows of this run carry process 0.
			idprocesso = 0
			numImportate = 0
			numErrore = 0

			' Callers may pass an empty sDate; the current time then names the temporary folder.
			If sDate = "" Then sDate = DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")

			' Defaults to ImportNsoManuale.txt in AscDir; the next step deletes any existing log
			' there, so the file holds only this run.
			If strFileLog = "" Then strFileLog = System.IO.Path.Combine(oApp.AscDir, "ImportNsoManuale.txt")

			'Cancello eventuale LOG pregresso

			If System.IO.File.Exists(strFileLog) Then System.IO.File.Delete(strFileLog)

			'TEMPDIR
			sSubDir = "NSO_Manuale_" & sDate
			sTempDir = System.IO.Path.Combine(oApp.AscDir, sSubDir)
			If Not Directory.Exists(sTempDir) Then Directory.CreateDirectory(sTempDir)

			'CAMBIO FOLDER
			sCopyDir = System.IO.Path.Combine(sTempDir, "DocumentiNSOImportati")
			If Not Directory.Exists(sCopyDir) Then Directory.CreateDirectory(sCopyDir)

			For Each sFile As String In files
				If System.IO.File.Exists(sFile) Then
					i = i + 1
					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Importazione in corso : " & i.ToString & " di " & files.Length.ToString))

					' The original stays untouched until the import result decides which folder it
					' moves to.
					sCopyFile = sCopyDir & "\" & System.IO.Path.GetFileName(sFile)
					' COPIA IL FILE SENZA SPOSTARLO NELLA CARTELLA xml Importate
					System.IO.File.Copy(sFile, sCopyFile)

					Dim strDesErrore As String = ""

					' IMPORTA L'ORDINE NSO
					idSbd = 0
					idNso = 0
					If ImportNSO(sCopyFile, ProviderImport.MAN, 0, _
						dataRicezione, strFileLog, idSbd, idNso, strDesErrore) Then

						' A file with the same name already in the target folder is replaced.
						If CartellaElaborati <> "" Then
							sCopyFile = CartellaElaborati & "\" & System.IO.Path.GetFileName(sFile)
							If System.IO.File.Exists(sCopyFile) Then System.IO.File.Delete(sCopyFile)
							System.IO.File.Move(sFile, sCopyFile)
						End If

						numImportate = numImportate + 1
					Else
						numErrore = numErrore + 1
						If CartellaScartati <> "" Then
							sCopyFile = CartellaScartati & "\" & System.IO.Path.GetFileName(sFile)
							If System.IO.File.Exists(sCopyFile) Then System.IO.File.Delete(sCopyFile)
							System.IO.File.Move(sFile, sCopyFile)
						End If
					End If
				End If
			Next

			Return True

		Catch ex As Exception
			msgErrore = "Errore in fase di lettura notifiche tramite importazione manuale" & vbNewLine & "Dettaglio errore:" & vbNewLine & ex.ToString
		Finally
			bInElaborazione = False
			' Rimuove la cartella di lavoro se esiste
			Try
				Directory.Delete(sTempDir, True)
			Catch ex As Exception
			End Try
		End Try
	End Function

	'Cartella unificata "MAGAZZINO/ANAGRAFICHE/ORDINI DI ACQUISTO DELLA PA"
	Public Overridable Function ApriOrdiniNSO(ByVal daConto As Integer, ByVal finoAConto As Integer, ByVal daContoEmi As Integer, ByVal finoAContoEmi As Integer,
										 ByVal daDataEmissione As DateTime, ByVal aDataEmissione As DateTime, ByVal daDataRicezione As DateTime, ByVal aDataRicezione As DateTime, ByVal anno As Integer,
										 ByVal CIG As String, ByVal IdentificativoEmittente As String, ByVal IdentificativoOrdine As String, ByVal provider As String,
										 ByVal stato As Integer, ByVal opImportazione As String, ByVal opAssegnazione As String,
										 ByVal daDataAssegnazione As DateTime, ByVal aDataAssegnazione As DateTime, ByVal TipoReferenze As String, ByRef dsOut As DataSet) As Boolean

		' Loads the orders matching the filters into dsOut and makes it the shared DataSet. A zero
		' upper account bound becomes 999999999, which removes the upper limit. The column
		' handlers are attached so edits run the per-column checks, and AcceptChanges marks every
		' loaded row unchanged so Save sees only later edits. Returns False whenever the data
		' layer call returns False.
		Try

			If finoAConto = 0 Then finoAConto = 999999999
			If finoAContoEmi = 0 Then finoAContoEmi = 999999999

			If oCldCNSO.ApriOrdiniNSO(strDittaCorrente, strNomeTabella, daConto, finoAConto, daContoEmi, finoAContoEmi,
																daDataEmissione, aDataEmissione, daDataRicezione, aDataRicezione, anno,
																CIG, IdentificativoEmittente, IdentificativoOrdine, provider, stato,
																opImportazione, opAssegnazione, daDataAssegnazione, aDataAssegnazione, TipoReferenze, dsOut) Then

				SetDefaultValue(dsOut)
				dsShared = dsOut

				' Removing BeforeColUpdate before adding it keeps it from running twice when the
				' same DataSet is passed in again.
				If dsShared IsNot Nothing Then RemoveHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanging, AddressOf BeforeColUpdate
				AddHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanging, AddressOf BeforeColUpdate
				AddHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanged, AddressOf AfterColUpdate

				dtt = dsShared.Tables(NOME_TAB_ORDINI)
				bHasChanges = False
				dsOut.AcceptChanges()
				Return True

			End If

			Return False

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function

	''' <summary>
	''' Orders table of dsShared, set by the load methods.
	''' </summary>
	Public dtt As New DataTable

	''' <summary>
	''' Narrower variant of ApriOrdiniNSO, filtering only by account range and year, with the same
	''' shared-DataSet setup.
	''' </summary>
	Public Overridable Function LeggiOrdiniNSO(ByVal daConto As Integer, ByVal finoAConto As Integer, ByVal anno As Integer, ByRef dsOut As DataSet) As Boolean
		Dim ok As Boolean

		Try

			If finoAConto = 0 Then finoAConto = 999999999

			If oCldCNSO.LeggiOrdiniNSO(strDittaCorrente, strNomeTabella, daConto, finoAConto, anno, dsOut) Then
				SetDefaultValue(dsOut)
				dsShared = dsOut

				If dsShared IsNot Nothing Then RemoveHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanging, AddressOf BeforeColUpdate
				AddHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanging, AddressOf BeforeColUpdate
				AddHandler dsShared.Tables(NOME_TAB_ORDINI).ColumnChanged, AddressOf AfterColUpdate

				dtt = dsShared.Tables(NOME_TAB_ORDINI)
				bHasChanges = False
				dsOut.AcceptChanges()
				Return True

			End If

			Return False

		Catch ex As Exception
			GestErr(ex, Me)
		End Try
	End Function


	'Gestione Ordine NSO importati 
	Public Overridable Function ImportNSO(ByVal pathFile As String, ByVal _provider As ProviderImport, _
			ByVal id_provider As Integer, ByVal DataRicezione As DateTime, _
			ByVal sPathLog As String, ByRef idSBD As Integer, ByRef idNSO As Integer, ByRef strErrore As String) As Boolean

		' Imports one order file. It reads the content, extracting it first when the file is a
		' signed .p7m, and parses it into the envelope and order objects. It then finds or creates
		' the customers for the buyer and the accounting party and checks that the supplier
		' endpoint belongs to the current company. Finally it inserts the order, archives the file
		' through ocleBusf and runs the post-insert procedure. Failures write an ERRORE log row
		' and return False; an archive failure also deletes the just-inserted records.
		Dim strEstensione As String = ""
		Dim byteNSO() As Byte = Nothing
		Dim docSBD As UBL_SBD.StandardBusinessDocument = Nothing
		Dim docOrdine As UBL_Ordine.OrderType = Nothing
		Dim contoBus As Integer = 0                 'Codice Cliente in Business
		Dim contoBusIntestatario As Integer = 0     'Codice Cliente in Business Intestatario della fattura
		Dim partIva As String = ""                  'Partita Iva Cessionario Committente (che è il cliente)
		Dim partiva_senzaIT As String = ""
		Dim Log As String = ""
		Dim codFiscale As String = ""               'Codice Fiscale Cessionario Committente (che è il cliente)

		Try
			' Cleared so text from an earlier call does not carry over when callers reuse the
			' variable.
			strErrore = ""

			If Not File.Exists(pathFile) Then
				'Il file non esiste o cmq non è raggiungibile 
				strErrore = strErrore & "File non trovato/raggiungibile"
				ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
				Return False
			End If

			strEstensione = Path.GetExtension(pathFile)

			' Ricavo il contenuto del file
			If strEstensione.ToLower = ".p7m" Then
				' Estrazione del contenuto dal file firmato digitalmente

				Dim fileTmp As String = System.IO.Path.Combine(oApp.AscDir, System.IO.Path.GetFileNameWithoutExtension(pathFile))

				' The extracted XML goes to AscDir under the signed name without .p7m, with .xml
				' appended when missing: order.xml.p7m gives order.xml and order.p7m gives
				' order.xml. An older file at that path is removed first.
				If System.IO.File.Exists(fileTmp) Then System.IO.File.Delete(fileTmp)

				If Path.GetExtension(fileTmp).ToLower <> ".xml" Then fileTmp = fileTmp & ".xml"

				If Not ocleBusf.EstraiFileOriginarioDaFileFirmato(pathFile, fileTmp, strErrore) Then
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
					Return False
				End If

				' The text is re-encoded as UTF-8 bytes before parsing.
				byteNSO = ocleBusf.GetUTF8ByteArray(File.ReadAllText(fileTmp))

				If Not ocleBusf.NSO_GetObjDocumentAndOrder(byteNSO, docSBD, docOrdine, strErrore) Then
					strErrore = strErrore & " File non importato"
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
					Return False
				End If

			ElseIf strEstensione.ToLower = ".xml" Then
				'qui ho l'xml
				byteNSO = ocleBusf.GetUTF8ByteArray(File.ReadAllText(pathFile))

				'serializzo esito in un oggetto
				If Not ocleBusf.NSO_GetObjDocumentAndOrder(byteNSO, docSBD, docOrdine, strErrore) Then
					strErrore = strErrore & "File non importato"
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
					Return False
				End If

			Else
				' Segnalo che il file non è in formato accettabile
				strErrore = strErrore & "Estensione " & strEstensione & " non valida"
				ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
				Return False
			End If

			Dim nomeFile As String = Path.GetFileNameWithoutExtension(pathFile)

			' The buyer's first tax-scheme CompanyID feeds both the VAT and the tax-code argument;
			' DeterminaDatiBusiness decides from its form which lookup applies.
			If docOrdine.BuyerCustomerParty.Party.PartyTaxScheme IsNot Nothing AndAlso _
				docOrdine.BuyerCustomerParty.Party.PartyTaxScheme.Length > 0 AndAlso _
				docOrdine.BuyerCustomerParty.Party.PartyTaxScheme(0).CompanyID IsNot Nothing Then
				partIva = docOrdine.BuyerCustomerParty.Party.PartyTaxScheme(0).CompanyID.Value
				codFiscale = docOrdine.BuyerCustomerParty.Party.PartyTaxScheme(0).CompanyID.Value
			End If

			Log = ""
			If codFiscale <> "" Or partIva <> "" Then
				' contoBus stays 0 when no customer is found or created; the order is then still
				' imported with account 0.
				DeterminaDatiBusiness(partIva, codFiscale, contoBus, docOrdine.BuyerCustomerParty, strErrore, Log)
				If Log <> "" Then
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.InsertCliente, CLEQQCNSO.EsitoOperazione.CORRETTO, Log, idSBD, idNSO, 0, _provider.ToString(), sPathLog)
				End If
			End If


			' Reset so the accounting party is not looked up with the buyer's tax ID.
			partIva = ""
			codFiscale = ""
			If docOrdine.AccountingCustomerParty.Party.PartyTaxScheme IsNot Nothing AndAlso _
				docOrdine.AccountingCustomerParty.Party.PartyTaxScheme.Length > 0 AndAlso _
				docOrdine.AccountingCustomerParty.Party.PartyTaxScheme(0).CompanyID IsNot Nothing Then
				partIva = docOrdine.AccountingCustomerParty.Party.PartyTaxScheme(0).CompanyID.Value
				codFiscale = docOrdine.AccountingCustomerParty.Party.PartyTaxScheme(0).CompanyID.Value
			End If

			If (codFiscale <> "" Or partIva <> "") Then
				' DeterminaDatiBusiness clears Log on entry, so a customer creation is logged once
				' for each party.
				DeterminaDatiBusiness(partIva, codFiscale, contoBusIntestatario, docOrdine.AccountingCustomerParty, strErrore, Log)
				If Log <> "" Then
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.InsertCliente, CLEQQCNSO.EsitoOperazione.CORRETTO, Log, idSBD, idNSO, 0, _provider.ToString(), sPathLog)
				End If
			Else
				' se non trova piva e cod fiscale come accounting customer cerca endpointID
				If docOrdine.AccountingCustomerParty IsNot Nothing AndAlso
					docOrdine.AccountingCustomerParty.Party IsNot Nothing AndAlso
					docOrdine.AccountingCustomerParty.Party.EndpointID IsNot Nothing AndAlso
					docOrdine.AccountingCustomerParty.Party.EndpointID.Value = docOrdine.BuyerCustomerParty.Party.EndpointID.Value Then
					' Without a tax ID, an accounting party with the same endpoint as the buyer
					' gets the buyer's account.
					contoBusIntestatario = contoBus
				End If
			End If


			' Controllo dell'EndPointID del fornitore correttamente compilato
			Dim strMsgValiditaDatiFornitoreOrdine As String = ""

			' A missing seller endpoint skips this check; only a present endpoint that matches
			' neither the company's VAT number nor its tax code rejects the file.
			If docOrdine.SellerSupplierParty IsNot Nothing AndAlso _
					docOrdine.SellerSupplierParty.Party IsNot Nothing AndAlso _
					docOrdine.SellerSupplierParty.Party.EndpointID IsNot Nothing AndAlso _
					Not NSO_ControlloValiditaDatiFornitore(docOrdine.SellerSupplierParty.Party.EndpointID.Value, strMsgValiditaDatiFornitoreOrdine) Then
				strErrore = strErrore & "File non importato " & strMsgValiditaDatiFornitoreOrdine
				ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, 0, 0, 0, _provider.ToString(), sPathLog)
				Return False
			End If

			' The logged-in user's name is stored as the importing operator; idSBD and idNSO
			' receive the new record IDs.
			If Not InsertXML_NSO(docSBD, docOrdine, nomeFile, _provider.ToString(), id_provider, oApp.User.Nome, DataRicezione, contoBus, contoBusIntestatario, idSBD, idNSO, strErrore) Then
				strErrore = strErrore & " File non importato"
				ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, idSBD, idNSO, 0, _provider.ToString(), sPathLog)
				Return False
			Else
				Try
					'inserimento in BF

					' COPIA IL FILE NELLA CARTELLA DI LAVORO
					Dim fileTmp As String = System.IO.Path.Combine(oApp.AscDir, System.IO.Path.GetFileName(pathFile))

					' Archiving works on its own copy in AscDir, which is deleted after a
					' successful archive.
					If System.IO.File.Exists(fileTmp) Then System.IO.File.Delete(fileTmp)

					IO.File.Copy(pathFile, fileTmp)

					If Not ArchiviaAutomaticamenteInBF(idSBD, idNSO, fileTmp, strErrore) Then
						' scrivi log Nso non archiviati in BF
						ScriviLog(pathFile, DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore, idSBD, idNSO, 0, _provider.ToString(), sPathLog)
						' Archiving failed, so the records just inserted are deleted and the order
						' is not left in the database without its archived file.
						oCldCNSO.CallSpDelete(strDittaCorrente, idSBD, idNSO, strErrore)

						Return False
					End If

					If System.IO.File.Exists(fileTmp) Then System.IO.File.Delete(fileTmp)

					' A failure here returns False without a log row; strErrore holds the
					' procedure's message.
					If Not oCldCNSO.CallSpPer(strDittaCorrente, idSBD, idNSO, strErrore) Then Return False

					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.CORRETTO, "", idSBD, idNSO, 0, _provider.ToString(), sPathLog)

				Catch ex As Exception
					ScriviLog(pathFile, CLEQQCNSO.DescrizioneOperazione.ImportNSO, CLEQQCNSO.EsitoOperazione.ERRORE, strErrore & ex.ToString, idSBD, idNSO, 0, _provider.ToString(), sPathLog)
					' When the rollback itself fails, the method returns before GestErr reports
					' the exception.
					If Not oCldCNSO.CallSpDelete(strDittaCorrente, idSBD, idNSO, strErrore) Then Return False
					GestErr(ex, Me)
					Return False
				End Try
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try

	End Function

	' Controlla se l'EndPointID del fornitore è coerente con i dati PIVA/CF della ditta corrente
	Public Overridable Function NSO_ControlloValiditaDatiFornitore(ByVal SellerSupplierParty_endPoint As String, ByRef strErrori As String) As Boolean

		' Checks that the order's supplier endpoint names the current company. It compares
		' case-insensitively with the company VAT number and then with its tax code, first as
		' given and then with a leading IT cut off. As a last try it removes IT:VAT or IT:CF from
		' the endpoint and compares again. For company VAT number 01234567890, the endpoints
		' 01234567890, IT01234567890 and IT:VAT01234567890 all pass. On failure strErrori shows
		' the endpoint and both company values.
		Dim NSO_PartitaIva As String = ""
		Dim NSO_CodiceFiscale As String = ""
		Dim strEndPoint As String = ""
		Dim dttAzienda As New DataTable
		Dim bControlloOK As Boolean

		Try

			' Reads the company row through ocleBusf's data layer; without a single row both
			' values stay empty.
			ocleBusf.ocldHhBusF.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dttAzienda, "", "", "")

			If dttAzienda.Rows.Count = 1 Then
				If dttAzienda.Rows(0).Item("tb_azpiva") IsNot DBNull.Value Then
					NSO_PartitaIva = NTSCStr(dttAzienda.Rows(0).Item("tb_azpiva"))
				End If

				If dttAzienda.Rows(0).Item("tb_azcodf") IsNot DBNull.Value Then
					NSO_CodiceFiscale = NTSCStr(dttAzienda.Rows(0).Item("tb_azcodf"))
				End If
			End If

			' CONFRONTA LA PARTITA IVA DELLA DITTA CON L'ENDPOINT DEL FORNITORE NELL'ORDINE NSO
			bControlloOK = False

			If Not bControlloOK And NSO_PartitaIva IsNot Nothing Then

				If NSO_PartitaIva.Trim.ToLower = SellerSupplierParty_endPoint.Trim.ToLower Then 'CONFRONTO CON PIVA SENZA IT
					bControlloOK = True
				End If

				If Not bControlloOK And SellerSupplierParty_endPoint.Length > 2 AndAlso SellerSupplierParty_endPoint.Length > 2 AndAlso SellerSupplierParty_endPoint.Substring(0, 2).ToLower = "IT".ToLower AndAlso _
						 NSO_PartitaIva.Trim.ToLower = SellerSupplierParty_endPoint.Trim.ToLower.Substring(2) Then  'CONFRONTO CON ISO + PIVA
					bControlloOK = True
				End If

			End If

			' CONFRONTA IL CODICE FISCALE DELLA DITTA CON L'ENDPOINT DEL FORNITORE NELL'ORDINE NSO
			If Not bControlloOK And NSO_CodiceFiscale IsNot Nothing Then

				If NSO_CodiceFiscale.Trim.ToLower = SellerSupplierParty_endPoint.Trim.ToLower Then 'CONFRONTO CON CF SENZA IT
					bControlloOK = True
				End If

				If Not bControlloOK And SellerSupplierParty_endPoint.Length > 2 AndAlso SellerSupplierParty_endPoint.Length > 2 AndAlso SellerSupplierParty_endPoint.Substring(0, 2).ToLower = "IT".ToLower AndAlso _
						 NSO_CodiceFiscale.Trim.ToLower = SellerSupplierParty_endPoint.Trim.ToLower.Substring(2) Then  'CONFRONTO CON ISO + CF
					bControlloOK = True
				End If
			End If

			' CONFRONTO SEMPLIFICATO TRA L'ENDPOINT SENZA PREFISSO E LA PIVA/CF DELLA DITTA
			' senza rispettare lo standard della rappresentazione dei dati
			If Not bControlloOK Then
				Dim SellerSupplierParty_endPoint_Senza_Prefisso As String

				' Replace is case-sensitive, so only the upper-case prefixes are removed.
				SellerSupplierParty_endPoint_Senza_Prefisso = SellerSupplierParty_endPoint.Replace("IT:VAT", "")
				If NSO_PartitaIva.Trim.ToLower = SellerSupplierParty_endPoint_Senza_Prefisso.Trim.ToLower Then
					bControlloOK = True
				End If

				SellerSupplierParty_endPoint_Senza_Prefisso = SellerSupplierParty_endPoint.Replace("IT:CF", "")
				If NSO_CodiceFiscale.Trim.ToLower = SellerSupplierParty_endPoint_Senza_Prefisso.Trim.ToLower Then
					bControlloOK = True
				End If
			End If

			If Not bControlloOK Then
				strErrori = "Non è possibile importare il documento in quanto la partita iva e\o il codice fiscale del fornitore inserito nell'endPoint " &
						 " (EndPointID: " & SellerSupplierParty_endPoint & " ) è diversa da quella della ditta corrente (P.IVA:" & NSO_PartitaIva & " - C.F.: " & NSO_CodiceFiscale & ")."
				Return False
			Else
				Return True
			End If

		Catch ex As Exception
			strErrori = ex.Message
			Return False
		End Try

	End Function

	''' <summary>
	''' An exception returns False with its text in msgError.
	''' </summary>
	Public Overridable Function InsertXML_NSO(ByVal docSBD As UBL_SBD.StandardBusinessDocument, ByVal docOrdine As UBL_Ordine.OrderType, ByVal nomeFile As String, ByVal Provider As String, ByVal id_provider As Integer, ByVal login As String, ByVal DataRicezione As DateTime, ByVal contoBus As Integer, ByVal contoBusIntestatario As Integer, _
		ByRef idSBD As Integer, ByRef idNSO As Integer, ByRef msgError As String) As Boolean

		Dim nErrore As String = ""

		Try

			' The data layer fills idSBD and idNSO and its own message; a line break is appended
			' to that message on failure.
			If Not oCldCNSO.Insert_NSO_XML(docSBD, docOrdine, strDittaCorrente, Provider, id_provider, login, DataRicezione, nomeFile, contoBus, contoBusIntestatario, idSBD, idNSO, msgError) Then
				msgError = msgError & nErrore & vbNewLine
				Return False
			End If

			Return True

		Catch ex As Exception
			msgError = msgError & ex.ToString & vbNewLine
			Return False
		End Try

	End Function

	''' <summary>
	''' Finds the customer account for a party and, when none exists and the parameters allow it,
	''' creates one. A tax ID starting with IT is looked up as a VAT number without the prefix. Any
	''' other value is looked up as a tax code with its first two characters cut, but only while
	''' contoBus is still 0. If nothing is found, codFiscale is tried whole. Lookups are narrowed by
	''' codMastroFiltro, and a value shorter than two characters throws into the Catch, returning
	''' False.
	''' </summary>
	Public Overridable Function DeterminaDatiBusiness(ByVal partIva As String, ByVal codFiscale As String, ByRef contoBus As Integer, ByVal _party As UBL_Ordine.CustomerPartyType, ByRef strErrore As String, ByRef Log As String) As Boolean

		Dim partiva_senzaIT As String = ""
		Dim strDesCliente As String = ""

		Log = ""

		Try

			If partIva.Trim <> "" Then

				' IT01234567890 gives 01234567890 for the VAT lookup.
				If partIva.Substring(0, 2).ToUpper = "IT" Then         'Se la partiva inizia con IT significa che ho l'id fiscale + il codice fiscale --> cerco in anagrafica la partiva
					partiva_senzaIT = partIva.Substring(2, partIva.Length - 2)   'ritorno solo il codice fiscale - tolgo il it
					oCldCNSO.GetClienteByPartitaIva(strDittaCorrente, partiva_senzaIT, codMastroFiltro, contoBus, strDesCliente)
				Else
					If contoBus = 0 Then
						oCldCNSO.GetClienteByCodFiscale(strDittaCorrente, partIva.Substring(2, partIva.Length - 2), codMastroFiltro, contoBus, strDesCliente)
					End If

				End If       'Se invece c'è solo il codice fiscale, cerco quello in anagrafica (senza codici iso)
			End If

			If contoBus = 0 And codFiscale.Trim <> "" Then        'Se non ho trovato conto business con codice fiscale o partita iva cerco in anagrafica solo il codice fiscale
				oCldCNSO.GetClienteByCodFiscale(strDittaCorrente, codFiscale, codMastroFiltro, contoBus, strDesCliente)
			End If

			' INSERISCO I CLIENTI PRESENTI NELL'ORDINE NSO IN ANAGRAFICA
			' PER PARAMETRO NEL CONFIGURATORE SCELGO SE INSERIRE I CLIENTI IN ANAGRAFICA IN AUTOMATICO O NO

			' CONTROLLO SE NON HO TROVATO IL CLIENTE IN ANAGRAFICA E SE HO IL PARAMETRO CHE MI ABILITA L'INSERIMENTO AUTOMATICO CREACLIENTENSO=S

			If contoBus = 0 And (partiva_senzaIT.Trim <> "" Or codFiscale <> "") Then

				' Creation needs all of these: no account found, an IT VAT number or a tax code,
				' CreaClienteNSO equal to S, a positive master in MastroCliente and a party name.
				Dim strValore As String = ""
				Dim strDescrizioneParam As String = ""
				Dim strGruppo As String = ""

				GetParamFE(strDittaCorrente, 0, "CreaClienteNSO", strValore, strDescrizioneParam, strGruppo)

				If strValore.Trim.ToUpper = "S".ToUpper Then

					Dim nIntMastro As Integer = 0

					GetParamFE(strDittaCorrente, 0, "MastroCliente", strValore, strDescrizioneParam, strGruppo)

					nIntMastro = NTSCInt(strValore)

					If nIntMastro > 0 Then

						Dim strProgressivoPaese As String = ""
						' REPERISCO LA DESCRIZIONE DEL CLIENTE
						Dim strDesCodiceFiscale As String = ""

						If _party.Party.PartyName IsNot Nothing AndAlso _party.Party.PartyName.Length > 0 Then
							strDesCodiceFiscale = _party.Party.PartyName(0).Name.Value
						End If

						' A party without a name is never created. For an IT VAT number, both the
						' VAT and the tax-code arguments receive the stripped number; otherwise
						' the VAT argument is empty and the tax code goes in the second argument.
						If strDesCodiceFiscale <> "" Then

							Dim sErrore As String = ""

							' SCRIVO CLIENTE IN ANAGRAFICA
							ocleBusf.CreaClienteFornitore(partiva_senzaIT, If(partiva_senzaIT.Trim <> "", partiva_senzaIT, codFiscale), "IT", contoBus, "C", strDesCodiceFiscale, nIntMastro, Nothing, sErrore)

							' contoBus above zero is the only sign of success here; sErrore is not
							' returned, so a failed creation leaves account 0 and no Log.
							If contoBus > 0 Then
								Log = "Creato cliente:" & strDesCodiceFiscale & " Conto: " & contoBus
							End If

						End If
					End If
				End If

			End If

			Return True

		Catch ex As Exception
			strErrore = ex.ToString
		End Try

	End Function
	''' <summary>
	''' Archives an imported order file through ocleBusf in checked steps. It reads the order's
	''' archive data and refuses if the document already shows as archived. It then archives the
	''' file and checks again that it is archived. nErrore returns the archive record key from each
	''' check and appears in the messages. Any False or exception returns False with msgErrore set,
	''' and ImportNSO then deletes the inserted order.
	''' </summary>
	Public Overridable Function ArchiviaAutomaticamenteInBF(ByVal idSBD As Integer, ByVal idNSO As Integer, ByVal pathFile As String, ByRef msgErrore As String) As Boolean

		Dim nErrore As Integer = -1
		Dim sMsgErrore As String = ""
		Dim sErrore As String = ""

		Dim bNsoArchiviata As Boolean = False

		Dim strClassificazioneBF As String = ""
		Dim dtData As New DateTime
		Dim strCodDoc As String = ""
		Dim nNumRegDoc As Integer = 0
		Dim nChiaveRecord As Integer = 0

		Try

			' Determino i dati per la CreaIstanzaDocumenti
			If Not oCldCNSO.GetNsoInfo(strDittaCorrente, idSBD, idNSO, strClassificazioneBF, _
				dtData, strCodDoc, nNumRegDoc, nChiaveRecord, msgErrore) Then
				Return False
			End If

			' Verifico che non sia già archiviata in BF
			If Not ocleBusf.nso_VerificaArchiviata(strDittaCorrente, strClassificazioneBF, dtData, strCodDoc, bNsoArchiviata, nErrore, msgErrore) Then
				Return False
			End If

			' A document already archived although its order was just inserted means the two
			' stores disagree, so it is not archived a second time.
			If bNsoArchiviata Then
				msgErrore = "ANOMALIA : NSO non è presente in consolle ma risulta già archiviata in BF con chiave record categoria: " & nErrore
				Return False
			End If

			' Archivio in BF e recupero la chiave record categoria
			If Not ocleBusf.NSO_ArchiviazioneAutomatica(strDittaCorrente, idSBD, idNSO, strClassificazioneBF,
																								dtData, strCodDoc, nNumRegDoc, nChiaveRecord, pathFile, msgErrore) Then
				Return False
			End If

			' Verifica nuovamente se il documento è stato archiviato correttamente in BF
			If Not ocleBusf.nso_VerificaArchiviata(strDittaCorrente, strClassificazioneBF, dtData, strCodDoc, bNsoArchiviata, nErrore, msgErrore) Then
				Return False
			End If

			If bNsoArchiviata Then
				sMsgErrore = "NSO risulta correttamente archiviata in BF con chiave record categoria: " & nErrore
			Else
				If sErrore.Trim = "" Then
					sMsgErrore = "NSO non è stata correttamente archiviata in BF per cause sconosciute"
				Else
					sMsgErrore = sErrore
				End If
			End If

			If Not bNsoArchiviata Then
				If sMsgErrore.Trim = "" Then
					msgErrore = "Errore generico in archiviazione in BusinessFile"
				Else
					msgErrore = sMsgErrore
				End If
				Return False
			End If

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function

	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Funzioni di gestione del log
	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Enum EsitoOperazione
		''' <summary>
		''' Outcome, operation and provider names are written by ScriviLog through ToString, so
		''' renaming a member changes the stored text.
		''' </summary>
		ERRORE
		ANOMALIA
		CORRETTO
	End Enum

	Public Enum DescrizioneOperazione
		ImportNSO
		CancellazioneNSO
		InsertCliente
	End Enum

	Public Enum ProviderImport
		''' <summary>
		''' The names MAN, DOC and PEC become the provider text of each imported order and log row.
		''' </summary>
		MAN     'manuale
		DOC     'docEasy
		PEC     'PEC
	End Enum


	''' <summary>
	''' Writes one log entry. When sPathLog is given, a text line with file name, operation, outcome
	''' and description is appended there, creating the file if needed. A database row is then
	''' written with user, company, database, record IDs and the current idprocesso. Returns the
	''' result of the database call; an exception goes to GestErr and returns False.
	''' </summary>
	Public Overridable Function ScriviLog(ByVal nomefile As String, _
	 ByVal descrizione_operazione As DescrizioneOperazione, ByVal EsitoElaborazione As EsitoOperazione, _
	 ByVal descrizione As String, _
	 ByVal id_sbd As Integer, ByVal id_nso As Integer, ByVal id_adr As Integer, ByVal provider As String, ByVal sPathLog As String) As Boolean


		Dim nErr As Integer
		Dim sMsgErrore As String = ""
		Dim sDesUtente_PreAutenticazione As String = ""

		Dim sMsg_LogTxt As String

		sMsg_LogTxt = Path.GetFileName(nomefile) & " " &
				descrizione_operazione.ToString & "  " &
				EsitoElaborazione.ToString & " " &
				descrizione


		Try
			If sPathLog <> "" Then
				If IO.File.Exists(sPathLog) Then
					System.IO.File.AppendAllText(sPathLog, sMsg_LogTxt & System.Environment.NewLine)
				Else
					System.IO.File.WriteAllText(sPathLog, sMsg_LogTxt & System.Environment.NewLine)
				End If
			End If

			Return oCldCNSO.ScriviLog(Path.GetFileName(nomefile),
													descrizione_operazione.ToString,
													EsitoElaborazione.ToString,
													descrizione,
													provider,
													oApp.User.Nome,
													strDittaCorrente,
													oApp.Db.Nome,
													id_sbd,
													id_nso,
													id_adr,
													idprocesso,
													sMsgErrore)

		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>
	''' Thin wrappers passing the current company to oCldCNSO; after an exception handled by GestErr
	''' they return the default False.
	''' </summary>
	Public Overridable Function GetDataConsegnaOrdineNSO(ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByRef dttOut As DataTable) As Boolean
		Try
			Return oCldCNSO.GetDataConsegnaOrdineNSO(strDittaCorrente, nIdNso, nIdSbd, dttOut)

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function

	Public Overridable Function GetInfoOrdineNSO(ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByRef dtrOut As DataRow) As Boolean
		Try
			Return oCldCNSO.GetInfoOrdineNSO(strDittaCorrente, nIdNso, nIdSbd, dtrOut)

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function

	Public Overridable Function GetInfoLineeOrdineNSO(ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByVal conto As Integer, ByRef dtOut As DataTable, ByRef strError As String) As Boolean
		Try
			Return oCldCNSO.GetInfoLineeOrdineNSO(strDittaCorrente, nIdNso, nIdSbd, conto, dtOut, strError)

		Catch ex As Exception
			GestErr(ex, Me)
		End Try

	End Function

End Class
