Imports BusinessFile.Type
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities.Utility
Imports System.IO

Partial Public Class CLEHHBUSF
	Inherits CLE__BASN

#Region "Nuovo Standard Ordini - Archiviazione"
	''' <summary>
	''' Nel caso in cui è abilitato BN esegue archiviazione automatica di un NSO e i suoi allegati
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="idSBD"></param>
	''' <param name="idNSO"></param>
	''' <param name="or_id"></param>
	''' <param name="or_issue_date"></param>
	''' <param name="or_buyer_customer_party_endpoint_id"></param>
	''' <param name="or_conto_bus_cliente"></param>
	''' <param name="or_conto_bus_Intestatario_fattura"></param>
	''' <param name="nomeFile"></param>
	''' <param name="strErrore"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function NSO_ArchiviazioneAutomatica(codditt As String, idSBD As Integer, idNSO As Integer, or_id As String, or_issue_date As Date, or_buyer_customer_party_endpoint_id As String, or_conto_bus_cliente As Integer, or_conto_bus_Intestatario_fattura As Integer, nomeFile As String, ByRef strErrore As String) As Boolean
		Dim infoSalvataggio As ClsBusSalvataggio
		Dim arrayPDF As String()
		Dim estratto As Integer
		Dim NTSidx As Integer
		Dim idAllegato As Integer
		Dim dr_nomeFile As String
		Dim dr_Allegato As Byte()
		Dim dt_allegati As DataTable
		Try
			' Every later step needs archiving to be available; a False here leaves strErrore
			' unchanged.
			If Not Test_BusinessFile() Then Return False

			' The check also fills estratto, which every later archiving call in this method
			' receives.
			If Not ArchiviazioneAutomaticaPossibile("NSO", "", "*", "*", estratto, False) Then
				strErrore = MSG_NOARCHIAUTO_DOC_ELAB
				Return False
			End If

			'SALVATAGGIO SDK FILE NSO PRINCIPALE---------------------------------------------------------
			infoSalvataggio = New ClsBusSalvataggio
			' The keys are built before the file is checked. A failure returns False without a
			' message in strErrore.
			If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, or_conto_bus_cliente, or_conto_bus_Intestatario_fattura, Nothing, infoSalvataggio.ListaInfoSalvataggio) Then Return False
			'TEST PER VERIFICARE CHE IL FILE DA INSERIRE SIA PRESENTE----------------------------------
			If Not File.Exists(nomeFile) Then
				strErrore = "File " & nomeFile & " non esistente/raggiungibile"
				Return False
			End If
			' ReDim with upper bound 1 makes two elements. Only index 0 is filled, and index 1
			' stays Nothing.
			ReDim arrayPDF(1)
			arrayPDF(0) = nomeFile
			If Not EseguiArchiviazioneAutomatica("NSO", "", "*", "*", infoSalvataggio, estratto, arrayPDF, False, False, strErrore) Then Return False
			'SALVATAGGIO SDK ALLEGATI--------------------------------------------------------------
			If ocldHhBusF.NSO_GetListaAllegati(codditt, idSBD, idNSO, dt_allegati) Then
				Dim messaggio As String = ""
				If Not dt_allegati Is Nothing Then
					For Each rigaAllegato As DataRow In dt_allegati.Rows
						' GetFileName drops any directory part of the stored name, so the write
						' below stays inside oApp.AscDir.
						dr_nomeFile = Path.GetFileName(NTSCStr(rigaAllegato("dr_nomeFile")))
						' A name with no extension is archived as PDF, e.g. "ordine" becomes
						' "ordine.pdf".
						If Path.GetExtension(dr_nomeFile).Length = 0 Then
							dr_nomeFile += ".pdf"
						End If
						idAllegato = NTSCInt(rigaAllegato("dr_id_adr"))
						dr_Allegato = DirectCast(rigaAllegato("dr_attachment"), Byte())

						' Each attachment gets a fresh ClsBusSalvataggio so keys from the previous
						' attachment are not carried over.
						infoSalvataggio = New ClsBusSalvataggio
						If Not CLEHHCRAR.NSO_ALLEGATI_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, idAllegato, or_conto_bus_cliente, or_conto_bus_Intestatario_fattura, infoSalvataggio.ListaInfoSalvataggio) Then
							strErrore = strErrore & Environment.NewLine & "Attenzione errore nella creazione della struttura CreazioneChiaviSalvataggio. File allegato non inserito: '" & dr_nomeFile & "'"
							Continue For
						End If

						' The nomeFile parameter is reused from here on. Two attachments with the
						' same name write to the same path, and the later one replaces the
						' earlier.
						nomeFile = Path.Combine(oApp.AscDir, dr_nomeFile)
						File.WriteAllBytes(nomeFile, dr_Allegato)

						If Not File.Exists(nomeFile) Then
							strErrore = strErrore & Environment.NewLine & "Attenzione errore nel salvataggio allegati. File allegato " & nomeFile & " non esistente/raggiungibile"
							Continue For
						End If
						ReDim arrayPDF(1)
						arrayPDF(0) = nomeFile
						' This call reports its error in messaggio, not strErrore, so the warnings
						' already gathered in strErrore are kept.
						If Not EseguiArchiviazioneAutomatica("NSO_ALLEGATI", "", "*", "*", infoSalvataggio, estratto, arrayPDF, False, messaggio) Then
							strErrore = strErrore & Environment.NewLine & "Attenzione errore nell'archiviazione allegati. File allegato " & nomeFile & " " & messaggio
							Continue For
						End If
					Next
				End If
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

#End Region

#Region "Nuovo Standard Ordini - Renderizzazione"

	''' <summary>
	''' Questa funzione ha lo scopo di restituire la stringa contenente il file XML di order e il file XML di SBD strutturati nella codifica NSO Italia, Unicode esadecimale è il seguente: <?xml version="1.0" encoding="UTF-8"?>, che va rimossa dalla stringa prima di qualsiasi utilizzo del file.
	''' </summary>
	''' <param name="pathFileP7m"></param> contiene l'abosluto della cartella dove è depositato il P7m
	''' <param name="docSBD"></param> output che contiene la strutturadocSBD ;
	''' <param name="docOrdine"></param> output che contiene la struttura docOrder;
	''' <param name="streamXml"></param> output che contiene lo XML NSo;
	''' <param name="msgErrore"></param>
	''' <returns>il metodo ritorna true o false nel caso sia andato in errore</returns>
	''' <remarks></remarks>
	Public Function NSO_GetFromP7m(pathFileP7m As String, ByRef docSBD As UBL_SBD.StandardBusinessDocument, ByRef docOrdine As UBL_Ordine.OrderType, ByRef streamXml As Byte(), ByRef msgErrore As String) As Boolean
		Dim nomeFileDest As String = ""
		Dim pathCartella As String = ""
		Try
			pathCartella = Path.Combine(oApp.AscDir, "AppNSO")
			' The AppNSO folder under AscDir must exist before the signed file is extracted.
			If (Not Directory.Exists(pathCartella)) Then
				Directory.CreateDirectory(pathCartella)
				If (Not Directory.Exists(pathCartella)) Then
					msgErrore = "Non è stato possibile creare la cartella " & pathCartella
					Return False
				End If
			End If
			If (Not EstraiFileOriginarioDaFileFirmato(pathFileP7m, nomeFileDest, msgErrore)) Then Return False
			' The extracted file is read as text and re-encoded as UTF-8 bytes. These bytes are
			' what callers receive in streamXml.
			streamXml = GetUTF8ByteArray(File.ReadAllText(nomeFileDest))
			If Not NSO_GetObjDocumentAndOrder(streamXml, docSBD, docOrdine, msgErrore) Then Return False
			'''Cancella il file originario
			CancellazioneFile(nomeFileDest)

			Return True
		Catch ex As Exception
			msgErrore = ex.ToString
			Return False
		End Try
	End Function
	''' <summary>
	''' Verifica se il NSO è archiviato e lo rende
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="or_id"></param>
	''' <param name="or_issue_date"></param>
	''' <param name="or_buyer_customer_party_endpoint_id"></param>
	''' <param name="docSBD"></param>
	''' <param name="docOrdine"></param>
	''' <param name="streamXml"></param>
	''' <param name="strErrore"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function NSO_GetArchiviato(codditt As String, or_id As String, or_issue_date As Date, or_buyer_customer_party_endpoint_id As String, ByRef docSBD As UBL_SBD.StandardBusinessDocument, ByRef docOrdine As UBL_Ordine.OrderType, ByRef streamXml As Byte(), ByRef strErrore As String) As Boolean
		Dim informazioniSalvataggio As ClsBusSalvataggio
		Dim pathTemp As String = ""
		Dim filenames As List(Of String) = Nothing
		Dim pathFile As String = ""
		Dim estensione As String = ""
		Try
			informazioniSalvataggio = New ClsBusSalvataggio
			If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggioNoAllegati(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

			' Matching archived files are copied under pathTemp. The Finally block removes that
			' folder on every exit path.
			If Not GetFileCollegati("NSO", "", "*", "*", True, True, False, informazioniSalvataggio, pathTemp, filenames) Then Return False
			' Exactly one archived file must match the keys. Zero means it is absent or the user
			' lacks rights, and more than one makes the choice ambiguous.
			If filenames Is Nothing OrElse filenames.Count = 0 Then
				strErrore = "NSO da renderizzare: " & or_id & " non è stato trovato tra i file di BusinessFile archiviati in modalità automatica oppure l'utente corrente non ha i diritti per visualizzare i file della categoria associata agli NSO"
				Return False
			End If
			If filenames.Count > 1 Then
				strErrore = "Per NSO da renderizzare " & or_id & " è stato trovato più di un file archiviato in BusinessFile in modalità automatica"
				Return False
			End If
			pathFile = filenames.Item(0)

			estensione = Path.GetExtension(pathFile)
			' The comparison is case-insensitive, so ".P7M" and ".XML" are accepted too.
			If estensione.ToLower = ".p7m" Then
				If Not NSO_GetFromP7m(pathFile, docSBD, docOrdine, streamXml, strErrore) Then Return False
			ElseIf estensione.ToLower = ".xml" Then
				streamXml = GetUTF8ByteArray(File.ReadAllText(pathFile))
				If Not NSO_GetObjDocumentAndOrder(streamXml, docSBD, docOrdine, strErrore) Then Return False
			Else
				strErrore = "Estensione " & estensione & " non valida"
				Return False
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		Finally
			CancellazioneCartella(pathTemp)
		End Try
	End Function

	''' <summary>
	''' Funzione che carica l'NSO e chiama la funzione di renderizzazione
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="or_id"></param>
	''' <param name="or_issue_date"></param>
	''' <param name="or_buyer_customer_party_endpoint_id"></param>
	''' <param name="conAllegati"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function NSO_Renderizzazione(codditt As String, or_id As String, or_issue_date As Date, or_buyer_customer_party_endpoint_id As String, conAllegati As Boolean) As Boolean
		Dim strErrore As String = ""
		Dim docSBD As New UBL_SBD.StandardBusinessDocument
		Dim docOrdine As New UBL_Ordine.OrderType
		Dim streamXml As Byte() = Nothing

		Try
			If Not NSO_GetArchiviato(codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, docSBD, docOrdine, streamXml, strErrore) Then
				GestMessaggi("", True, strErrore)
				Return False
			End If
			If Not NSO_RenderizzaFoglioStile(or_id, docSBD, docOrdine, streamXml, conAllegati, strErrore) Then
				GestMessaggi("", True, strErrore)
				Return False
			End If

			Return True
		Catch ex As Exception
			GestException(ex)
			Return False
		End Try
	End Function

	''' <summary>
	''' prende lo stream dell'xml dell'NSO e invoca il foglio di stile per e le dovute trasformazioni
	''' </summary>
	''' <param name="streamNSOXml"></param>
	''' <param name="oWebBrowser"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function NSO_Renderizza(streamNSOXml As Byte(), newLayout As Boolean, ByRef oWebBrowser As NTSWebBrowser) As Boolean
		Dim oXslt As New Xml.Xsl.XslCompiledTransform
		Dim strOutput As New System.Text.StringBuilder
		Dim strPathXSLT As String
		Dim strOutputPdf As String
		Dim pathFileXmlTmp As String = ""
		Try
			'''Necessaria la modifica per evitare che il file HTML sia salvato nella cartella felpdm//, che può creare problemi per il DMS 
			pathFileXmlTmp = Path.Combine(oApp.AscDir, DateTime.Now.ToString("ddMMyyhhmmss") & ".xml")
			File.WriteAllBytes(pathFileXmlTmp, streamNSOXml)
			strPathXSLT = ClsIntegrazioneSdk.GetPathXsltNSO
			oXslt.Load(strPathXSLT)
			Try
				' The fixed name FileNSO.html is tried first. If that transform throws for any
				' reason, the fallback writes a timestamped file instead, using the 24-hour HH.
				strOutputPdf = Path.GetTempPath & "FileNSO.html"
				'''Effettua la trasformazione salvando il file html su disco
				oXslt.Transform(pathFileXmlTmp, strOutputPdf)
			Catch ex As Exception
				strOutputPdf = Path.GetTempPath & "FileNSO_" & DateTime.Now.ToString("ddMMyyHHmmss") & ".html"
				oXslt.Transform(pathFileXmlTmp, strOutputPdf)
			End Try
			'Verifica se il visualizzatore è un web browser e visualizza il html sul web Browser
			If Not oWebBrowser Is Nothing Then
				oWebBrowser.Navigate(strOutputPdf)
			ElseIf IsSBC() Then
				VisualizzaFileSuSbc(strOutputPdf)
			Else
				Process.Start(strOutputPdf)
			End If
			Return True
		Catch ex As Exception
			GestException(ex)
			Return False
		Finally
			' Only the temporary XML is deleted. The HTML stays on disk because the viewer opens
			' it after this method returns.
			CancellazioneFile(pathFileXmlTmp)
		End Try
	End Function


	''' <summary>
	''' carica le informazioni presenti nel NSO, chiarne la renderizzazione e se prevista anche quella degli allegati.
	''' </summary>
	''' <param name="nomeNSO"></param>
	''' <param name="docSBD"></param>
	''' <param name="docOrdine"></param>
	''' <param name="streamXml"></param>
	''' <param name="conAllegati"></param>
	''' <param name="strErrore"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function NSO_RenderizzaFoglioStile(nomeNSO As String, ByRef docSBD As UBL_SBD.StandardBusinessDocument, ByRef docOrdine As UBL_Ordine.OrderType, ByVal streamXml As Byte(), ByVal conAllegati As Boolean, ByRef strErrore As String) As Boolean
		Dim estraiAllegati As Boolean = False
		Dim cartellaDestinazione2 As String = ""
		' The prefix keeps names distinct. Two attachments both named "doc.pdf" are saved as
		' "_1_doc.pdf" and "_2_doc.pdf". Only references that carry binary content increase the
		' counter.
		Dim i_allegati As Integer = 0	'(si utilizza solo per formare il nome univocamente, non è il reale i-esimo allegato)
		Dim allegatiPresenti As Boolean = False
		Try
			'''Segnala all'utente la presenza di allegati impostando la ricerca di un percorso di sistema in cui andranno copiati gli allegati
			If conAllegati AndAlso docOrdine.AdditionalDocumentReference IsNot Nothing Then
				For i = 0 To docOrdine.AdditionalDocumentReference.Length - 1
					If (docOrdine.AdditionalDocumentReference(i).Attachment IsNot Nothing AndAlso docOrdine.AdditionalDocumentReference(i).Attachment.EmbeddedDocumentBinaryObject IsNot Nothing) Then
						allegatiPresenti = True
					End If
				Next
				If allegatiPresenti Then
					If Not IsSBC() Then
						' The user is asked before rendering, but the folder is chosen only after
						' the order has been shown.
						If GestMessaggi("MSG_YESNO", False, "NSO contiene allegati, si desidera salvarli in una cartella locale?").RetValue = "YES" Then
							estraiAllegati = True
						End If
					Else
						GestMessaggi("MSG_INFO", False, "NSO contiene allegati ma non è possibile estrarli quando si usa un client SBC")
					End If
				End If
			End If

			' NSO_Renderizza reports its own exceptions, so strErrore is not set when it returns
			' False.
			If Not NSO_Renderizza(streamXml, False, Nothing) Then Return False

			If (estraiAllegati And Not IsSBC) Then
				cartellaDestinazione2 = BrowseForFolder("Scegli cartella dove copiare gli allegati della fattura")
				' A blank folder name means the folder choice was cancelled; nothing is written.
				If cartellaDestinazione2.Trim <> "" Then
					For i = 0 To docOrdine.AdditionalDocumentReference.Length - 1
						'''controllo che i AdditionalDocumentReference non abbiano gia' Binary allegati come blocco
						If (docOrdine.AdditionalDocumentReference(i).Attachment IsNot Nothing AndAlso docOrdine.AdditionalDocumentReference(i).Attachment.EmbeddedDocumentBinaryObject IsNot Nothing) Then
							'''costruisco il path della cartella di destinazione degli allegati uno per volta
							'''ad ogni giro nel ciclo aggiorno il contatore degli allegati. 
							'''alcuni allegati potrebbero essere presenti nel NSO nel blocco del biding nella BinaryObject_Type  
							'((object)(BinaryObjectType-> embeddeddocumentBinariObject)) di Attachment 
							i_allegati = i_allegati + 1
							'''costruisco il nome dell'allegato sotto forma di UBL_Utility.BinaryObjectType.filename + i_allegati 
							allegatiPresenti = True
							' GetFileName keeps the embedded file name from placing the attachment
							' outside the chosen folder.
							Dim nomeAllegato As String = "_" & i_allegati & "_" & Path.GetFileName(CType(docOrdine.AdditionalDocumentReference(i).Attachment.EmbeddedDocumentBinaryObject, UBL_Ordine.BinaryObjectType).filename)
							File.WriteAllBytes(Path.Combine(cartellaDestinazione2, nomeAllegato), CType(docOrdine.AdditionalDocumentReference(i).Attachment.EmbeddedDocumentBinaryObject, UBL_Ordine.BinaryObjectType).Value)
						End If
					Next
					' The folder is opened only when the user picked one, even if no file was
					' written into it.
					Process.Start(cartellaDestinazione2)
				End If
			End If
			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Questa funzione ha lo scopo di restituire la stringa contenente il file XML di order e il file XML di SBD strutturati nella codifica NSO Italia, Unicode esadecimale è il seguente: <?xml version="1.0" encoding="UTF-8"?>, che va rimossa dalla stringa prima di qualsiasi utilizzo del file.
	''' </summary>
	''' <param name="streamXml"></param>
	''' <param name="docSBD"></param>
	''' <param name="docOrdine"></param>
	''' <param name="msgErrore"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function NSO_GetObjDocumentAndOrder(ByRef streamXml As Byte(), ByRef docSBD As UBL_SBD.StandardBusinessDocument, ByRef docOrdine As UBL_Ordine.OrderType, ByRef msgErrore As String) As Boolean
		Dim msgErroreLettura As String = ""
		Dim msgErroreSbd As String = ""
		Dim streamNSO As Byte()
		Try
			'''Caso 1 XML è conforme a standard
			Try
				' The stream is first read as an SBD envelope. If that throws, the whole stream is
				' read as a bare order and docSBD is left empty.
				docSBD = CType(ByteArrayToObject(GetType(UBL_SBD.StandardBusinessDocument), streamXml, msgErroreLettura), UBL_SBD.StandardBusinessDocument)
			Catch ex As Exception
				'''In questo caso c'è stato un problema nel caricare la prima parte SBD.
				msgErroreSbd = ex.ToString
				docSBD = New UBL_SBD.StandardBusinessDocument
				'''Caso 2 in cui il problema nel caricare il primo pezzo potrebbe essere causato dalla mancanza del pezzo, (alcuni NSO potranno non averlo)
				docOrdine = CType(ByteArrayToObject(GetType(UBL_Ordine.OrderType), streamXml, msgErroreLettura), UBL_Ordine.OrderType)
				' If the bare-order read also throws, the outer Catch returns False and includes
				' the SBD error in the message.
				Return True
			End Try
			'''il file non ha errori di lettura sulla parte SBD
			'''portare lo stream della parte order 
			'''Caso 3 dopo aver superato eventuali problemi su XML cerca di caricare la parte Ordine.
			streamNSO = GetUTF8ByteArray(docSBD.Any.OuterXml)
			docOrdine = CType(ByteArrayToObject(GetType(UBL_Ordine.OrderType), streamNSO, msgErroreLettura), UBL_Ordine.OrderType)
			Return True
		Catch ex As Exception
			' The message joins the SBD error (empty when the envelope was read) with the error
			' that ended the read.
			msgErrore = "Formato file non valido. " & Environment.NewLine & msgErroreSbd & Environment.NewLine & ex.ToString & Environment.NewLine
			Return False
		End Try
	End Function
#End Region

	''' <summary>
	''' Mi restituisce la data di ultima modifica dei file in archivio di una particolare categoria
	''' </summary>
	''' <param name="dittaBus"></param>
	''' <param name="nCategoria"></param>
	''' <param name="listaFiltri"></param>
	''' <param name="strErrori"></param>
	''' <param name="datUltMod"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function getDataUltMod(dittaBus As String, nCategoria As Integer, listaFiltri As Dictionary(Of Integer, String), ByRef strErrori As String, ByRef datUltMod As Date) As Boolean
		Try
			If Not IstanziaOggettoSdk() Then
				Return False
			Else
				' The result is True whenever the SDK object exists; problems reported through
				' strErrori do not change it.
				datUltMod = ClsIntegrazioneSdk.GetDataUltMod(oApp.Db.Nome, dittaBus, oApp.Db.Nome, nCategoria, listaFiltri, strErrori)
				Return True
			End If

		Catch ex As Exception
			strErrori = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Mi salva i file in archivio in base alla categoria in una particolare cartella nel client in esecuzione
	''' </summary>
	''' <param name="dittaBus"></param>
	''' <param name="nCategoria"></param>
	''' <param name="listaFiltri"></param>
	''' <param name="strPath"></param>
	''' <param name="strErrori"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function setFilePath(dittaBus As String, nCategoria As Integer, listaFiltri As Dictionary(Of Integer, String), ByVal strPath As String, ByRef strErrori As String) As Boolean
		Try
			If Not IstanziaOggettoSdk() Then Return False

			Dim strpathtrovato As String

			' True is returned whatever the call writes into strErrori, so callers must check that
			' string themselves.
			strpathtrovato = ClsIntegrazioneSdk.setDowloadByCategoria(oApp.User.Nome, dittaBus, oApp.Db.Nome, nCategoria, listaFiltri, strPath, strErrori)

			Return True
		Catch ex As Exception
			strErrori = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Mi restituisce uno zip dei file in archivio che rispondono ai filtri passati come parametro, in base alla categoria
	''' </summary>
	''' <param name="dittaBus"></param>
	''' <param name="nCategoria"></param>
	''' <param name="listaFiltri"></param>
	''' <param name="strPathZip"></param>
	''' <param name="strErrori"></param>
	''' <param name="strOutFileZip"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function setFileZip(dittaBus As String, nCategoria As Integer, listaFiltri As Dictionary(Of Integer, String), ByVal strPathZip As String, ByRef strErrori As String, ByRef strOutFileZip As String) As Boolean
		Try
			If Not IstanziaOggettoSdk() Then Return False

			' The zip file path comes back in strOutFileZip. Success does not depend on strErrori
			' being empty.
			strOutFileZip = ClsIntegrazioneSdk.setZipByCategoria(oApp.User.Nome, dittaBus, oApp.Db.Nome, nCategoria, listaFiltri, strPathZip, strErrori)

			Return True
		Catch ex As Exception
			strErrori = ex.ToString
			Return False
		End Try
	End Function

#Region "Collaudi"

	Public Overridable Sub Collaudi_ArchiviazioneDaToolbar(ByVal drCollaudo As DataRow)
		Dim infoSalvataggio As ClsBusSalvataggio
		Dim codditt As String
		Dim ce_annocoll As Integer
		Dim ce_progrcoll As Integer

		Try
			With DirectCast(Entity, CLESQCOLL)
				' Or evaluates both operands. Either one being False ends the method silently.
				If Not Me("Collaudi_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Return
				If Not Collaudi_TestEventiBusinessFilePossibili() Then Return

				If drCollaudo Is Nothing Then Return
				codditt = NTSCStr(drCollaudo("codditt"))
				' NTSCStr returns a String that is converted to Integer on assignment. A
				' non-numeric value throws and reaches GestException.
				ce_annocoll = NTSCStr(drCollaudo("ce_annocoll"))
				ce_progrcoll = NTSCStr(drCollaudo("ce_progrcoll"))

				If Not Collaudi_CreaArrayValoriChiavi(codditt, ce_annocoll, ce_progrcoll, False, infoSalvataggio) Then Return
				InserimentoDaSdk("COLLAUDO", Chr(3), "*", "*", infoSalvataggio)
			End With
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub

	Public Overridable Sub Collaudi_VisualizzazioneDaToolbar(ByVal drCollaudo As DataRow)
		Dim infoSalvataggio As ClsBusSalvataggio
		Dim codditt As String
		Dim ce_annocoll As Integer
		Dim ce_progrcoll As Integer

		Try
			With DirectCast(Entity, CLESQCOLL)
				If Not Me("Collaudi_VisualizzazioneDaToolbar") Then Return
				If Not Collaudi_TestEventiBusinessFilePossibili() Then Return

				If drCollaudo Is Nothing Then Return
				codditt = NTSCStr(drCollaudo("codditt"))
				ce_annocoll = NTSCStr(drCollaudo("ce_annocoll"))
				ce_progrcoll = NTSCStr(drCollaudo("ce_progrcoll"))

				If Not Collaudi_CreaArrayValoriChiavi(codditt, ce_annocoll, ce_progrcoll, False, infoSalvataggio) Then Return
				VisualizzazioneDaSdk("COLLAUDO", Chr(3), "*", "*", infoSalvataggio)
			End With
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub

	Public Overridable Sub Collaudi_Cancellazione(codditt As String, annoColl As Integer, numColl As Integer)
		Dim infoSalvataggio As ClsBusSalvataggio

		Try
			With DirectCast(Entity, CLESQCOLL)
				' This check returns before any keys are built, so nothing is deleted when the
				' module is off for non-interactive operations.
				If Not Me("Collaudi_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return

				If Not Collaudi_CreaArrayValoriChiavi(codditt, annoColl, numColl, False, infoSalvataggio) Then Return
				CancellaDati("COLLAUDO", infoSalvataggio)
			End With
		Catch ex As Exception
			GestException(ex)
		End Try
	End Sub

	Public Overridable Function Collaudi_Salvataggio(ByVal drCollaudo As DataRow) As Boolean
		Dim strErrore As String = ""
		Dim infoSalvataggio As ClsBusSalvataggio
		Dim codditt As String
		Dim ce_annocoll As Integer
		Dim ce_progrcoll As Integer
		Dim infoProtocollo As ClsBusSalvataggio

		Try
			If Not Me("Collaudi_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False
			Dim coll As CLESQCOLL = Entity
			If drCollaudo Is Nothing Then Return False
			codditt = NTSCStr(drCollaudo("codditt"))
			ce_annocoll = NTSCStr(drCollaudo("ce_annocoll"))
			ce_progrcoll = NTSCStr(drCollaudo("ce_progrcoll"))

			If Not Collaudi_CreaArrayValoriChiavi(codditt, ce_annocoll, ce_progrcoll, False, infoSalvataggio) Then Return False
			' Order: key data is updated first, then the report is archived automatically, then it
			' is filed. The results of the last two are ignored, so True only means no exception
			' was thrown.
			AggiornaDati("COLLAUDO", infoSalvataggio)
			Collaudi_ArchiviazioneAutomatica(drCollaudo, infoSalvataggio, strErrore)
			Collaudo_FascicolazioneAutomatica(drCollaudo, False, infoProtocollo, False)
			Return True
		Catch ex As Exception
			GestException(ex)
			Return False
		Finally
			' The Finally block always sets document and folder checks on objSdk back to enabled,
			' even after an exception.
			If Not objSdk Is Nothing Then
				objSdk.SetDisabilitaControlliDocFascicoli(False)
			End If
		End Try
	End Function

	Public Overridable Function Collaudi_TestEventiBusinessFilePossibili() As Boolean
		Dim coll As CLESQCOLL
		Try

			If Not Test_BusinessFile() Then Return False
			' Assigning Entity to a CLESQCOLL throws if Entity is another type. That exception
			' turns into a False result.
			coll = Entity
			Return True
		Catch ex As Exception
			GestException(ex)
			Return False
		End Try
	End Function

	Public Overridable Function Collaudi_ArchiviazioneAutomatica(ByVal drCollaudo As DataRow, ByVal informazioniSalvataggio As ClsBusSalvataggio, ByRef strErrore As String) As Boolean
		Dim estratto As Integer
		Dim arrayPDF() As String
		Try
			If Not Test_BusinessFile() Then Return False

			With DirectCast(Entity, CLESQCOLL)
				If Not ArchiviazioneAutomaticaPossibile("COLLAUDO", Chr(3), "*", "*", estratto) Then
					strErrore = MSG_NOARCHIAUTO_DOC_ELAB
					Return False
				End If
				' The PDF is generated only after automatic archiving for COLLAUDO has been
				' confirmed.
				If Not Collaudi_GeneraPDF(drCollaudo, arrayPDF) Then Return False
				If Not EseguiArchiviazioneAutomatica("COLLAUDO", Chr(3), "*", "*", informazioniSalvataggio, estratto, arrayPDF, False, strErrore) Then Return False
				
				Return True
			End With
		Catch ex As Exception
			GestException(ex)
			Return False
		End Try
	End Function

#End Region

End Class
