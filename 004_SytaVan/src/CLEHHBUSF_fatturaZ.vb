' These methods connect the application to an electronic-invoicing SDK held in objSdk. Most of
' them follow one pattern. They first pass a check through this object's default indexer, keyed by
' the method's own name, and also require IsModuloFatturazioneElettronicaAbilitato. They then call
' an objSdk method with the database name from oApp.Db.Nome, the company code and the user name
' from oApp.User.Nome. An SDK failure message comes back in a ByRef string and is shown through
' GestMessaggi, and exceptions go to GestException. Some Catch blocks have no Return, so after an
' exception those functions reach End Function and return the Boolean default, False.
Imports Sytavan.CLN__STD
Imports Sytavan.CLE__APP

Imports Lanveren.Sdk.IntegrazioneSdk
Imports System.Windows.Forms

Partial Public Class CLEHHBUSF
	Inherits CLE__BASN


#Region "Funzioni integrazione con Business"

    ''' <summary>
    ''' Fetches the raw bytes of a received invoice, then shows them in the chosen format. Nothing
    ''' from FattElettrPassive_GetXML ends the method with False. A format value that matches no
    ''' Case skips the Select and still returns True.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaDocumento(nomefattura As String, idSdi As String, pFormato As enumFattElettFormatoVisualizzazione, ByRef oWebBrowser As NTSWebBrowser) As Boolean
        Try
            'Mi prendo il file RAW originale scaricato da FE
            Dim binariFE As Byte() = FattElettrPassive_GetXML(nomefattura, idSdi)
            ' A missing file is reported only through the False result. No message is shown here.
            If binariFE Is Nothing Then
                Return False
            End If

            ' The two rendered formats differ only in the Boolean passed to
            ' FattElettr_RenderizzaFatturaElettronica. Ministeriale passes False and XSLTFormato2
            ' passes True. Both send output to oWebBrowser, which may be Nothing.
            Select Case pFormato
                Case enumFattElettFormatoVisualizzazione.FEFV_Ministeriale
                    'Richiamo il metodo che mi renderizza il file preso da business file
                    FattElettr_RenderizzaFatturaElettronica(binariFE, False, oWebBrowser)
                Case enumFattElettFormatoVisualizzazione.FEFV_XSLTFormato2
                    FattElettr_RenderizzaFatturaElettronica(binariFE, True, oWebBrowser)
                ' The XML format does not render anything. It writes the bytes unchanged to a file
                ' so a browser or external program can open them.
                Case enumFattElettFormatoVisualizzazione.FEFV_XML
                    ' The file goes in oApp.AscDir and is named from the current time to the
                    ' second, plus ".xml". File.WriteAllBytes creates the file, or replaces it if
                    ' that name already exists.
                    Dim destFilePath As String = System.IO.Path.Combine(oApp.AscDir, DateTime.Now.ToString("ddMMyyhhmmss") & ".xml")
                    System.IO.File.WriteAllBytes(destFilePath, binariFE)
                    ' The output target is chosen in order: the supplied browser first, then the
                    ' SBC viewer, then the program the shell associates with .xml files.
                    If oWebBrowser IsNot Nothing Then
                        oWebBrowser.Navigate(destFilePath)
                    Else
                        If IsSBC() Then
                            VisualizzaFileSuSbc(destFilePath)
                        Else
                            ' Process.Start with a bare file path opens the file in the associated
                            ' program. If no program is registered for .xml, an exception is
                            ' thrown and handled by the Catch below.
                            Process.Start(destFilePath)
                        End If
                    End If
            End Select
            Return True
        Catch ex As Exception
            ' Any failure in reading, writing or opening ends in GestException and a False result.
            GestException(ex)
            Return False
        End Try
    End Function

    'Apertura del frame per la gestione delle fatture semplificate integrate tramite business / form
    Public Overridable Function FattElettr_ApriConsolleSemplificata(dictionaryDocContabilizzati As Dictionary(Of Integer, String()), nAnnoDoc As Integer, codditt As String, bBatch As Boolean) As Boolean
        Dim oMenu As CLE__MENU = Nothing
        Dim FormSemplificata As Boolean = False
        Dim docFind As Boolean = False
        Dim listaTipiDocFE As String = ""
        Dim listaTipiDoc As New List(Of String)
        Dim risP As CLE__CLDP

        Try
            ' oApp.oMenu is cast to CLE__MENU. The cast is needed both to read the setting and to
            ' launch the child form later.
            oMenu = CType(oApp.oMenu, CLE__MENU)
            ''''Opzione che gestiva la consolle semplificata per la fatturazione elettronica
            FormSemplificata = CBool(IIf(NTSCStr(oMenu.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "TNET_AbilitaFormSemplificata", "0", " ", "N")).ToUpper = "S", True, False))
            If FormSemplificata Then
                ' An empty dictionary skips everything, so the method returns True without opening
                ' anything.
                If dictionaryDocContabilizzati.Count > 0 Then
                    ' The SDK returns the accepted document types as one comma-separated string.
                    ' For example, "A,B" becomes the list {"A","B"}. Split does not trim, so "A,
                    ' B" would yield " B" with a leading space.
                    listaTipiDocFE = ClsIntegrazioneSdk.TipiDocPerConsoleFattElettrSemplificata()
                    If Not String.IsNullOrEmpty(listaTipiDocFE) Then
                        listaTipiDoc.AddRange(listaTipiDocFE.Split(","c))
                    End If
                    ' Only element 0 of each value array is tested, so every value array needs at
                    ' least one element. The loop stops at the first match.
                    For Each kvp As KeyValuePair(Of Integer, String()) In dictionaryDocContabilizzati
                        ' stringToFind is a field, not a local. It is assigned before each Exists
                        ' call that uses ValoreStringExists as its predicate, so this assignment
                        ' must stay ahead of that call.
                        stringToFind = kvp.Value(0)
                        If listaTipiDoc.Exists(AddressOf ValoreStringExists) Then
                            docFind = True
                            Exit For
                        End If
                    Next
                    If docFind Then
                        If FormSemplificata AndAlso dictionaryDocContabilizzati.Count > 0 Then
                            'Posso pubblicare o meno (a seconda del mio controllo, ed aprire il pannello per editare il mio xml.) 
                            If (ocldHhBusF.ControlloAperturaFattureSemplificata(strDittaCorrente, dictionaryDocContabilizzati)) Then
                                ' The child form receives its input through a CLE__CLDP object.
                                ' ctlPar1 carries the posted-documents dictionary, ctlPar2 the
                                ' document year, and bPar1 the batch flag. The permission check
                                ' above uses strDittaCorrente, while the form is opened with the
                                ' codditt argument.
                                risP = New CLE__CLDP
                                risP.ctlPar1 = dictionaryDocContabilizzati
                                risP.ctlPar2 = nAnnoDoc
                                risP.bPar1 = bBatch
                                oMenu.RunChild("SytaVan",
                                               "FRMQQCOFE",
                                               "",
                                               codditt,
                                               "",
                                               "BNQQCOFE",
                                               risP,
                                               "",
                                               True,
                                               True)
                            End If
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This overload does not take a batch flag and always passes bBatch as False.
    ''' </summary>
    Public Overridable Function FattElettr_ApriConsolleSemplificata(dictionaryDocContabilizzati As Dictionary(Of Integer, String()), nAnnoDoc As Integer, codditt As String) As Boolean
        Return FattElettr_ApriConsolleSemplificata(dictionaryDocContabilizzati, nAnnoDoc, codditt, False)
    End Function


    ''' <summary>
    ''' Restituisce il valore posteriore rispetto al valore di partenza per la costruzione del codProgressivoFatturaElettronica
    ''' </summary>
    ''' <param name="valorePartenza">Valore di partenza da cui calcolare il nuovo valore di codProgressivoFatturaElettronica</param>
    ''' <param name="valoreFinale">Nuovo valore di codProgressivoFatturaElettronica calcolato a partire dal valorePartenza</param>
    ''' <param name="strErrore">Eventuale messaggio di errore </param>
    ''' <returns>True se ricalcula correttamente il valore, false altrimenti</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetProgressivoFatturaElettronica(valorePartenza As String, ByRef valoreFinale As String, ByRef strErrore As String) As Boolean
        ' There is no license or module check here. The only precondition is that the SDK object
        ' can be created.
        Try
            ' IstanziaOggettoSdk must succeed before objSdk is used. If it fails, the method
            ' returns False, and valoreFinale and strErrore are left as the caller passed them.
            If Not IstanziaOggettoSdk() Then
                Return False
            End If
            ' The SDK fills valoreFinale and strErrore through ByRef. This method shows no
            ' message, so the caller must read strErrore itself.
            If Not objSdk.GetProgressivoFatturaElettronica(valorePartenza, valoreFinale, strErrore) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload uses the message-box form, so a disabled module is reported on screen and not
    ''' through strMsg.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Utilizzabile() As Boolean
        Return FattElettr_Console_Utilizzabile("", True)
    End Function
    ''' <summary>
    ''' Checks whether the console may be used. With mostraMessaggio True, the reason is shown and
    ''' strMsg is left unchanged. With False, the reason is written to strMsg and nothing is shown.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Utilizzabile(ByRef strMsg As String, mostraMessaggio As Boolean) As Boolean
        Try
            ' Or is not short-circuiting, so IsModuloFatturazioneElettronicaAbilitato is evaluated
            ' even when the indexer check already failed. The same applies to every gate of this
            ' form below.
            If Not Me("FattElettr_Console_Utilizzabile") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                If mostraMessaggio Then
                    GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Else
                    strMsg = "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File"
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This calls objSdk directly, without IstanziaOggettoSdk or the license gate, so objSdk must
    ''' already exist. If it is Nothing, the exception is caught and the function returns the
    ''' default False.
    ''' </summary>
    Public Overridable Function bFattElettr_Rinomina() As Boolean
        Try
            Return objSdk.bRinominaFEImport()
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads console rows into dtDati, which the SDK fills through ByRef. listaId is passed through
    ''' unchanged to select the records.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetDatiConsoleBF(strDittaBus As String, listaId As System.Collections.Generic.List(Of Integer), ByRef dtDati As DataTable) As Boolean
        Dim strMsg As String
        Try
            strMsg = ""
            ' When the gate fails, a message is shown and dtDati is not touched.
            If Not Me("FattElettr_Console_GetDatiConsoleBF") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_GetConsolleBF(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaId, dtDati, strMsg) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other console methods, a failed gate here returns False without any message. Only
    ''' SDK errors are shown.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetStati(strDittaBus As String, ByRef dtStati As DataTable) As Boolean
        Dim strMsg As String
        Try
            strMsg = ""
            If Not Me("FattElettr_Console_GetStati") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                Return False
            End If
            If Not objSdk.SDK_FE_Stati_GetAllCollectionDataTable(oApp.Db.Nome, strDittaBus, oApp.User.Nome, dtStati, strMsg) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK to sign the listed records. The outcome is known only from the SDK's Boolean
    ''' and its message.
    ''' </summary>
    Public Overridable Function FattElettr_Console_FirmaDocumenti(strDittaBus As String, listaIdBusinessFile As System.Collections.Generic.List(Of Integer)) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_FirmaDocumenti") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_Firma_ElencoFile(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload passes numreg 0 and Nothing for dataReg. In VB, Nothing assigned to a DateTime
    ''' is DateTime.MinValue, not a null value.
    ''' </summary>
    Public Overridable Function FattElettr_Console_UpdateCampiBf(strDittaBus As String, idBusinessFile As Integer, note As String) As Boolean
        Return FattElettr_Console_UpdateCampiBf(strDittaBus, idBusinessFile, note, 0, Nothing)
    End Function

    ''' <summary>
    ''' Saves the console note and the registration number and date for one record.
    ''' </summary>
    Public Overridable Function FattElettr_Console_UpdateCampiBf(strDittaBus As String, idBusinessFile As Integer, note As String, numreg As Integer, dataReg As System.DateTime) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_UpdateCampiBf") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_Update_Dati_Consolle(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, note, numreg, dataReg, strMessaggio) Then
                ' An SDK failure with an empty message is still reported as False, but silently.
                If Not String.IsNullOrEmpty(strMessaggio) Then
                    GestMessaggi("", True, strMessaggio)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload uses the old layout by passing newLayout as False.
    ''' </summary>
    Public Overridable Function FattElettr_Console_VisualizzaConXslt(strDittaBus As String, idBusinessFile As Integer, ByRef strFile As String) As Boolean
        Return FattElettr_Console_VisualizzaConXslt(strDittaBus, idBusinessFile, strFile, False)
    End Function

    ''' <summary>
    ''' Produces a PDF of the record's XML through the SDK. strFile is passed ByRef so the SDK can
    ''' return the file path to the caller.
    ''' </summary>
    Public Overridable Function FattElettr_Console_VisualizzaConXslt(strDittaBus As String, idBusinessFile As Integer, ByRef strFile As String, newLayout As Boolean) As Boolean
        Dim strMessaggio As String

        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_VisualizzaConXslt") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_StampaPdfDaFEXML(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, strFile, strMessaggio, newLayout) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows the listed records through the SDK viewer. Outside SBC, the SDK is asked to display
    ''' them itself through the Not IsSBC argument. On SBC, it returns the files in dictFiles, which
    ''' AperturaVisualizzatoreSbc then opens.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Visualizzatore(dittaBus As String, listaIdBusinessFile As List(Of Integer)) As Boolean
        Dim strMessaggio As String
        ' dictFiles starts as Nothing and is filled only by the SDK call. It is read only in the
        ' SBC branch.
        Dim dictFiles As Dictionary(Of Integer, System.Collections.Generic.List(Of Integer)) = Nothing
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_Visualizzatore") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If

            If Not objSdk.SDK_FE_Visualizza(oApp.Db.Nome, dittaBus, oApp.User.Nome, listaIdBusinessFile, dictFiles, Not IsSBC, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If

            If IsSBC AndAlso Not AperturaVisualizzatoreSbc(dittaBus, dictFiles) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends the listed records to SdI. numFattureInviate receives the count from the SDK.
    ''' </summary>
    Public Overridable Function FattElettr_Console_InvioASdi(strDittaBus As String, listaIdBusinessFile As System.Collections.Generic.List(Of Integer), ByRef numFattureInviate As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_InvioASdi") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            ' The SDK's return value is ignored. Failure is detected only by a non-blank
            ' strMessaggio, so any text the SDK leaves there, even on partial success, makes the
            ' method return False.
            objSdk.SDK_FE_InvioSDI(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strMessaggio)
            If strMessaggio.Trim <> "" Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Marks one console record as sent to SdI. An empty string is passed as the fifth SDK
    ''' argument.
    ''' </summary>
    Public Overridable Function FattElettr_Console_SetInviatoASdi(strDittaBus As String, IdConsolleBusinessFile As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_SetInviatoASdi") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            ' As with sending, success is judged by the message text and not by a return value.
            objSdk.SDK_FE_SetStatoInciatoSDI(oApp.Db.Nome, strDittaBus, oApp.User.Nome, IdConsolleBusinessFile, "", strMessaggio)
            If strMessaggio.Trim <> "" Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads, through numGiorniRecupero, the number of days the SDK uses for email retrieval.
    ''' </summary>
    Public Overridable Function FattElettr_Console_NumeroGiorniRecuperoEmail(strDittaBus As String, ByRef numGiorniRecupero As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_NumeroGiorniRecuperoEmail") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            ' The result is meaningful only when strMessaggio comes back blank. Otherwise the
            ' method returns False after showing the message.
            objSdk.SDK_FE_GetNumeroGiorniRecuperoEmail(oApp.Db.Nome, strDittaBus, oApp.User.Nome, numGiorniRecupero, strMessaggio)
            If strMessaggio.Trim <> "" Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves SdI notifications starting from dataInizioRecupero. bMantieniNotifiche is passed
    ''' to the SDK as given.
    ''' </summary>
    Public Overridable Function FattElettr_Console_LetturaNotificheSdi(strDittaBus As String, dataInizioRecupero As Date, bMantieniNotifiche As Boolean) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_LetturaNotificheSdi") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_RecuperoNotifiche(oApp.Db.Nome, strDittaBus, oApp.User.Nome, dataInizioRecupero, bMantieniNotifiche, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' This overload takes an explicit end date. It calls the SDK overload with both start and end
    ''' dates.
    ''' </summary>
    Public Overridable Function FattElettr_Console_LetturaNotificheSdi(strDittaBus As String, dataInizioRecupero As Date, dataFineRecupero As Date, bMantieniNotifiche As Boolean) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_LetturaNotificheSdi") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_RecuperoNotifiche(oApp.Db.Nome, strDittaBus, oApp.User.Nome, dataInizioRecupero, dataFineRecupero, bMantieniNotifiche, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads into dttNotifiche the notifications linked to one invoice record. The SDK is called
    ''' with True as its fifth argument.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetNotificheSdiFattura(strDittaBus As String, idFattura As Integer, ByRef dttNotifiche As DataTable) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_GetNotificheSdiFattura") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_GetNotificheByIdRecord(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idFattura, True, dttNotifiche, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shows one notification through the SDK on the local machine.
    ''' </summary>
    Public Overridable Function FattElettr_Console_VisualizzaNotifica(strDittaBus As String, idNotifica As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            ' The SBC check comes before the license gate. On SBC the method stops with its own
            ' message, with False as the second GestMessaggi argument where the other messages
            ' here use True.
            If IsSBC() Then
                GestMessaggi("", False, "Funzionalità non disponibile su SBC")
                Return False
            End If
            If Not Me("FattElettr_Console_VisualizzaNotifica") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_ViewNotifica(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idNotifica, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one notification by its id through the SDK. The result follows the SDK's Boolean.
    ''' </summary>
    Public Overridable Function FattElettr_Console_CancellaNotifica(strDittaBus As String, idNotifica As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_CancellaNotifica") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_DeleteNotifica(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idNotifica, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends the listed records through the DocEasy channel. numFattureInviate receives the count.
    ''' Unlike InvioASdi, failure here follows the SDK's Boolean, not the message text.
    ''' </summary>
    Public Overridable Function FattElettr_Console_InvioDocEasy(strDittaBus As String, listaIdBusinessFile As System.Collections.Generic.List(Of Integer), ByRef numFattureInviate As Integer) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_InvioDocEasy") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_InvioFattureDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK to check the DocEasy status of the listed records. Nothing is returned to the
    ''' caller except the Boolean.
    ''' </summary>
    Public Overridable Function FattElettr_Console_StatoDocEasy(strDittaBus As String, listaIdBusinessFile As System.Collections.Generic.List(Of Integer)) As Boolean
        Dim strMessaggio As String
        Try
            strMessaggio = ""
            If Not Me("FattElettr_Console_StatoDocEasy") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                Return False
            End If
            If Not objSdk.SDK_FE_ControlloStatoDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload always shows errors by passing bVisualizzaErrori as True. The warning and
    ''' error texts are discarded, and the result is assigned through the function name.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeDocumento(strDittaBus As String, pathFile As String, bMantieniFileOriginale As Boolean, ByRef idBusinessFile As Integer,
                                                                            ByRef tipoDoc As String, ByRef dataFattura As Date, ByRef codFiscale As String, ByRef partitaIva As String,
                                                                            ByRef numFattElettr As String, ByRef ragSociale As String, ByRef serie As String, ByRef numDoc As Integer) As Boolean
        Dim strErrori As String = ""
        Dim strWarning As String = ""
        FattElettr_Console_AggiuntaManualeDocumento = FattElettr_Console_AggiuntaManualeDocumento(strDittaBus, pathFile, bMantieniFileOriginale, idBusinessFile, tipoDoc,
                                                                                                  dataFattura, codFiscale, partitaIva,
                                                                                                  numFattElettr, ragSociale, serie, numDoc, True, strWarning, strErrori)

    End Function

    ''' <summary>
    ''' Imports an invoice file by hand in three steps, each of which can stop the process:
    ''' deserialize the XML, validate the data, then import through the SDK. The ByRef header fields
    ''' are filled by the import. Errors are always written to strErrori, and bVisualizzaErrori
    ''' decides whether they are also shown.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeDocumento(strDittaBus As String, pathFile As String, bMantieniFileOriginale As Boolean, ByRef idBusinessFile As Integer,
                                                                            ByRef tipoDoc As String, ByRef dataFattura As Date, ByRef codFiscale As String, ByRef partitaIva As String,
                                                                            ByRef numFattElettr As String, ByRef ragSociale As String, ByRef serie As String, ByRef numDoc As Integer,
                                                                            bVisualizzaErrori As Boolean, ByRef strWarning As String, ByRef strErrori As String) As Boolean
        Dim oFatturaDeserializzata As Object = Nothing
        Dim versioneFE As Utility.ClsVersione.VersioneFatturaElettronica
        Try
            ' When the gate fails, strErrori is always set, but the message is shown only if
            ' bVisualizzaErrori is True.
            If Not Me("FattElettr_Console_AggiuntaManualeDocumento") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File"
                If bVisualizzaErrori Then
                    GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File")
                End If
                Return False
            End If
            ' Deserialization returns the version and the object used by the validity check. Its
            ' errors go only into strErrori and are not shown, even when bVisualizzaErrori is
            ' True.
            If Not objSdk.SDK_FE_GetXMLDeserialized(pathFile, versioneFE, oFatturaDeserializzata, strErrori, False) Then
                Return False
            End If
            ' FattElettr_Console_ControlloValiditaDati runs before anything is written. A False
            ' result stops the import, with its reasons left in strWarning and strErrori and
            ' nothing displayed here.
            If Not FattElettr_Console_ControlloValiditaDati(versioneFE, oFatturaDeserializzata, strWarning, strErrori) Then
                Return False
            End If
            ' Only here are idBusinessFile and the header fields such as date, tax codes, number,
            ' name, type, series and document number filled. They should be read only after a True
            ' result.
            If Not objSdk.SDK_FE_ImportManuale(oApp.Db.Nome, strDittaBus, oApp.User.Nome, pathFile, bMantieniFileOriginale, idBusinessFile, dataFattura, codFiscale, partitaIva,
                                               numFattElettr, ragSociale, tipoDoc, serie, numDoc, strErrori, True) Then
                If bVisualizzaErrori Then
                    GestMessaggi("", True, strErrori)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            ' The exception text is stored in strErrori first, so a caller that does not show
            ' errors still receives the reason.
            strErrori = ex.Message
            If bVisualizzaErrori Then
                GestException(ex)
            End If
            Return False
        End Try
    End Function

#End Region

End Class
