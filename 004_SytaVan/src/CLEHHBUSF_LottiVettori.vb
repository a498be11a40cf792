' Links lots, carriers and incoming electronic invoices to the document archive. Each action fills
' a ClsBusSalvataggio with the record's key values through the matching CLEHHCRAR key-building
' routine, then passes it to an inherited insert, view, delete, automatic-archive or
' automatic-folder routine together with an entity tag: "LOTTO", "VETTORI" or "FATT_ELETTR_PASS".
' Many actions first read the class's default indexed property, passing the method's own name, and
' stop when it is False. Toolbar actions also refuse records that are not yet saved. Exceptions
' are caught inside each method, so a Boolean function that hits one returns False. Unused lots
' are handled in two calls that share the dtLottiAllPreElab field: the pre-processing call takes a
' snapshot, and the post-processing call, which must run later, compares against it.
Imports Lanveren.BusinessFile.GestoreBF
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessFile
Imports Lanveren.BusinessFile.UtilityOutlook

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Classi utilizzate"
#End Region

#Region "Variabili"
    '*** Variabili BusinessFile

    '*** Preelaborazioni e Postelaborazioni

#End Region

    'Istanza delle funzionalità SDK nel modulo 

#Region "Lotti Lotti"

    ''' <summary>
    ''' Opens the interactive insert for a lot. It runs only when the toolbar archive button is
    ''' enabled and the lot entity has no unsaved changes. The alphanumeric code is supplied by the
    ''' caller, not looked up.
    ''' </summary>
    Public Overridable Sub LottiArticoli_ArchiviazioneDaToolbar(ByVal codiceDitta As String, ByVal codLotto As Int32, ByVal codArticolo As String, ByVal codAlfanumerico As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            ' Or does not short-circuit, so both the indexed property and the flag are always
            ' evaluated.
            If Not Me("LottiArticoli_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Not LottiArticoli_TestEventiBusinessFilePossibili() Then Exit Sub

            '*** Vede se è possibile chiamare in automatico la Business Integrator per la riproduzione del file associato
            '    Se si apre la Business Integrator, in caso contrario chiede dove derivare il file
            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            ' If key building fails, the method ends without showing a message or starting the
            ' insert.
            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codiceDitta, codArticolo, codLotto, codAlfanumerico, informazioniSalvataggio.ListaInfoSalvataggio) Then Exit Sub

            InserimentoDaSdk("LOTTO", "", "*", "*", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the module name to "BNMGANLO", which only selects where the search option below is
    ''' read from.
    ''' </summary>
    Public Overridable Function LottiArticoli_VisualizzazioneDaToolbar(ByVal codiceDitta As String, ByVal codLotto As Int32, ByVal codArticolo As String, ByRef strErrore As String) As Boolean
        Return Me.LottiArticoli_Visualizzazione("BNMGANLO", codiceDitta, codLotto, codArticolo, strErrore)
    End Function

    ''' <summary>
    ''' Shows the archived documents of a lot. It returns True only after the key is built and the
    ''' SDK view succeeds. On any exception the function ends without a Return and so yields False;
    ''' strErrore is never written here.
    ''' </summary>
    Public Overridable Function LottiArticoli_Visualizzazione(ByVal nomeModulo As String, ByVal codiceDitta As String, ByVal codLotto As Int32, ByVal codArticolo As String, ByRef strErrore As String) As Boolean
        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strAlfanumerico As String = ""
        Dim valComponenteRicercaAlfanum As String = ""
        Dim strLotto As String = ""

        Try
            If Not Me("LottiArticoli_Visualizzazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False
            If Not LottiArticoli_TestEventiBusinessFilePossibili() Then Return False

            ' The lot number is passed on as text so that it can be blanked below. This picks the
            ' string overload of the key builder, which takes an extra False argument.
            strLotto = CStr(codLotto)

            '*** 11/12/2009 Aggiunto per la visualizzazione tramite codice alfanumerico senza ricorrere alla lookup (problema di velocita'). 
            valComponenteRicercaAlfanum = Me.ocldBase.GetSettingBus(nomeModulo, "OPZIONI", ".", "TNET_RicercaLottoAlfanumerico", " ", " ", "")
            ' ToUpper makes the check case-insensitive, so "s" also works. Any other value,
            ' including the blank default, keeps the article and lot keys.
            If valComponenteRicercaAlfanum.ToUpper = "S" Then
                ' With the option on, the key is built from the alphanumeric code alone. For
                ' example, article "A1" and lot 7 become article "", lot "" and the code returned
                ' for that pair.
                strAlfanumerico = ocldHhBusF.Lotto_GetCodiceAlfanumerico(codiceDitta, codArticolo, codLotto)
                codArticolo = ""
                strLotto = ""
            End If

            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codiceDitta, codArticolo, strLotto, strAlfanumerico, infoSalvataggio.ListaInfoSalvataggio, False) Then Return False

            If Not VisualizzazioneDaSdk("LOTTO", "", "*", "*", infoSalvataggio) Then
                Return False
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Shared precondition for the lot toolbar actions: the business file must be available and the
    ''' current entity must hold no pending edits. If Entity is not a CLEMGANLO, the cast throws,
    ''' the error is reported, and the result is False.
    ''' </summary>
    Public Overridable Function LottiArticoli_TestEventiBusinessFilePossibili() As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If CType(Me.Entity, SytaVan.CLEMGANLO).RecordIsChanged Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il lotto")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives a single existing file against a lot with no user interaction. Each failing
    ''' precondition sets its own strErrore text, in the order business file, SDK object, then
    ''' module gate. The key-building failure and exceptions return False without setting strErrore.
    ''' </summary>
    Public Overridable Function LottiArticoli_Salvataggio(ByVal codiceDitta As String, ByVal codLotto As Int32, ByVal codArticolo As String, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim strAlfanumerico As String
        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim arrayFileDaArchiviare() As String = Nothing

        Try
            If Not Test_BusinessFile() Then
                strErrore = "Business File non istanziato."
                Return False
            End If

            If Not IstanziaOggettoSdk() Then
                strErrore = "Oggetto sdk Integrazione non istanziato."
                Return False
            End If

            If Not Me("LottiArticoli_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazione non abilitato."
                Return False
            End If

            '*** Controllo che il file indicato esista e sia raggiungibile
            ReDim arrayFileDaArchiviare(0)
            ' The array starts with upper bound 0 and is grown to upper bound 1, so the file name
            ' goes into index 0. The result is a two-slot array whose second slot stays Nothing.
            If My.Computer.FileSystem.FileExists(nomeFile) Then
                ReDim Preserve arrayFileDaArchiviare(UBound(arrayFileDaArchiviare) + 1)
                arrayFileDaArchiviare(UBound(arrayFileDaArchiviare) - 1) = nomeFile
            Else
                strErrore = "File non esistente o non raggiungibile."
                Return False
            End If

            ' Unlike the toolbar path, the alphanumeric code is always looked up here from firm,
            ' article and lot.
            strAlfanumerico = ocldHhBusF.Lotto_GetCodiceAlfanumerico(codiceDitta, codArticolo, codLotto)


            infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codiceDitta, codArticolo, codLotto, strAlfanumerico, infoSalvataggio.ListaInfoSalvataggio) Then Return False

            If Not EseguiArchiviazioneAutomatica("LOTTO", "", "*", "*", infoSalvataggio, 0, arrayFileDaArchiviare, False, strErrore) Then
                ' Ensures the caller always gets a message when the automatic archive fails
                ' silently.
                If String.IsNullOrEmpty(strErrore) Then strErrore = " File non esistente o non raggiungibile."
                Return False
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the archive data for a lot. An empty alphanumeric code is passed, so the key relies
    ''' on firm, article and lot number only. Nothing is reported back to the caller.
    ''' </summary>
    Public Overridable Sub LottiArticoli_Cancellazione(ByVal codiceDitta As String, ByVal codLotto As Int32, ByVal codArticolo As String)
        Dim elencoInfoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("LottiArticoli_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            elencoInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codiceDitta, codArticolo, codLotto, "", elencoInfoSalvataggio.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            CancellaDati("LOTTO", elencoInfoSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before the matching post-processing call. It stores every lot of the firm in
    ''' dtLottiAllPreElab, the snapshot that the later comparison uses.
    ''' </summary>
    Public Overridable Sub LottiArticoli_CancellazioneLottiInutilizzati_PreElaborazione(ByVal codiceDitta As String)
        Try
            If Not Me("LottiArticoli_CancellazioneLottiInutilizzati_PreElaborazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' Nothing here clears the snapshot again, so each post-processing call reuses whatever
            ' was stored last.
            dtLottiAllPreElab = ocldHhBusF.Lotto_GetAll(codiceDitta)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the lots again after the processing step and compares them with the stored snapshot on
    ''' the "cod" column. Each row the SDK comparison returns is treated as a removed lot and has
    ''' its archive data deleted. If the pre-processing call never stored a snapshot, nothing
    ''' happens.
    ''' </summary>
    Public Overridable Sub LottiArticoli_CancellazioneLottiInutilizzati_PostElaborazione(ByVal codiceDitta As String)
        Dim dtLottiAllPostElab As Data.DataTable = Nothing
        Dim lstRowsCancellazioneLotti As List(Of System.Data.DataRow) = Nothing

        Try
            If Not Me("LottiArticoli_CancellazioneLottiInutilizzati_PostElaborazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not dtLottiAllPreElab Is Nothing Then
                dtLottiAllPostElab = ocldHhBusF.Lotto_GetAll(codiceDitta)
                lstRowsCancellazioneLotti = objSdk.DifferenceBetweenDatatable(dtLottiAllPreElab, dtLottiAllPostElab, "cod")
                If Not lstRowsCancellazioneLotti Is Nothing Then
                    For Each drCanc As System.Data.DataRow In lstRowsCancellazioneLotti
                        ' Each deletion goes through the full LottiArticoli_Cancellazione, so the
                        ' gate is checked again for every row, and a failure on one lot is caught
                        ' there without stopping the loop.
                        LottiArticoli_Cancellazione(codiceDitta, NTSCInt(drCanc("alo_lotto")), NTSCStr(drCanc("alo_codart")))
                    Next
                End If
            End If

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

#End Region

#Region "Lotti Vettori"

    ''' <summary>
    ''' Opens the interactive insert for the carrier in the given grid row. The key uses firm,
    ''' carrier code and supplier code from that row.
    ''' </summary>
    Public Overridable Sub Vettori_ArchiviazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Vettori_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            '*** Vede se è possibile chiamare in automatico la Business Integrator per la riproduzione del file associato
            '    Se si apre la Business Integrator, in caso contrario chiede dove derivare il file
            If Not Vettori_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), NTSCInt(drCorrente("tb_codforn"))) Then Exit Sub


            InserimentoDaSdk("VETTORI", "", "*", "*", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Views the carrier's archived documents. Unlike the insert, this does not check the toolbar
    ''' archive-button flag.
    ''' </summary>
    Public Overridable Sub Vettori_VisualizzazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Vettori_VisualizzazioneDaToolbar") Then Exit Sub

            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not Vettori_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), NTSCInt(drCorrente("tb_codforn"))) Then Exit Sub

            VisualizzazioneDaSdk("VETTORI", "", "*", "*", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a carrier's archive data. The supplier code is passed as 0, so the key is built from
    ''' firm and carrier only.
    ''' </summary>
    Public Overridable Sub Vettori_Cancellazione(ByVal codditt As String, ByVal codVettore As Int32)
        Dim informazioniCancellazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Vettori_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not Vettori_CreaArrayValoriChiavi(informazioniCancellazione, codditt, codVettore, 0) Then Exit Sub
            CancellaDati("VETTORI", informazioniCancellazione)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Files the carrier's data automatically after a save, with the temporary flag and the message
    ''' flag both False. The Boolean result is ignored, so a failure leaves no trace for the caller.
    ''' </summary>
    Public Overridable Sub Vettori_Salvataggio(ByVal codditt As String, ByVal codVettore As Int32)
        Dim elencoDatiSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Vettori_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            Me.Vettori_FascicolazioneAutomatica(False, elencoDatiSalvataggio, codditt, codVettore, False)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the automatic folder for the carrier and then shows it. Unlike the save path, it
    ''' passes True as the message flag to the automatic-folder checks.
    ''' </summary>
    Public Overridable Sub Vettori_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Vettori_VisualizzaFascicoloAutomaticoDaToolbar") Then Exit Sub

            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not Me.Vettori_FascicolazioneAutomatica(False, informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), True) Then Exit Sub
            VisualizzaFascicoloAutomatico("VETTORI", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the save and view-folder paths. It builds the key with supplier 0, checks that
    ''' automatic filing is possible for "VETTORI", and then runs it. The filled ClsBusSalvataggio
    ''' returns to the caller through the ByRef parameter.
    ''' </summary>
    Public Overridable Function Vettori_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codVettore As Int32, ByVal bVisMsgFascicoloNonAutomatico As Boolean) As Boolean
        Try
            'costruisce l'array di chiavi
            informazioniFascicolazione = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            ' Vettori_CreaArrayValoriChiavi replaces the object created just above with its own
            ' new instance through the ByRef parameter.
            If Not Vettori_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codVettore, 0) Then Return False

            '*** Controlli per vedere se il record in oggetto ha un archivio
            '    associato e se lo stesso abbia un fascicolazione automatica
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "VETTORI", "", "*", "", bVisMsgFascicoloNonAutomatico) Then Return False

            '*** Esegue l'archiviazione
            If Not Me.EseguiFascicolazioneAutomatica("VETTORI", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True
        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

#End Region

#Region "Lotti Stampa barcode "
    ''' <summary>
    ''' Prints a barcode label for the carrier, with the description "Vettore: " followed by
    ''' tb_desvett as the note.
    ''' </summary>
    Public Overridable Sub Vettori_StampaBarcodeDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim cStrBarcode As String = ""
        Dim strNotaMaster As String = ""
        Dim strErrori As String = ""

        Try
            If Not Me("Vettori_StampaBarcodeDaToolbar") Then Exit Sub

            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            strNotaMaster = "Vettore: " & NTSCStr(drCorrente("tb_desvett"))

            ' If the barcode string cannot be built, a message is shown only when the SDK returned
            ' error text; otherwise the method stops silently.
            If Not Me.objSdk.CosruisciStringaPerBarcode_Vettori(NTSCInt(drCorrente("tb_codvett")), cStrBarcode, strErrori) Then
                If strErrori.Trim <> "" Then
                    Me.GestMessaggi("", True, strErrori)
                End If
                Exit Sub
            End If
            StampaBarcode(False, cStrBarcode, "", strNotaMaster)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Precondition for the carrier toolbar actions, based on the grid row's own state. Added and
    ''' Modified rows are refused; Unchanged rows pass, and so do Deleted and Detached ones.
    ''' </summary>
    Public Overridable Function Vettori_TestEventiBusinessFilePossibili(ByVal drCorrente As System.Data.DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre posizionarsi in un vettore già esistente")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre salvare il vettore")
                Return False
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Builds the carrier key set and returns it by reference. It fails without a message when the
    ''' business file is unavailable or FormChiamante is Nothing. A supplier code of 0 is passed
    ''' through unchanged to the key builder.
    ''' </summary>
    Public Overridable Function Vettori_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codVettore As Int32, ByVal codFornitore As Int32) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False
            If Me.FormChiamante Is Nothing Then Return False

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            '*** Controllo per tv_codforn
            If Not CLEHHCRAR.Vettori_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codVettore, codFornitore, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False


            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

#End Region

#Region "Fatture Elettroniche Passive"

    ''' <summary>
    ''' Opens the interactive insert for an incoming electronic invoice identified by file name and
    ''' SDI id. When the gate or the archive-button flag is off, the user gets a message instead of
    ''' a silent exit.
    ''' </summary>
    Public Overridable Sub FattElettrPassive_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("FattElettrPassive_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Exit Sub
            End If

            '*** Vede se è possibile chiamare in automatico la Business Integrator per la riproduzione del file associato
            '    Se si apre la Business Integrator, in caso contrario chiede dove derivare il file
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, informazioniSalvataggio) Then Exit Sub

            InserimentoDaSdk("FATT_ELETTR_PASS", "", "*", "*", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Interactive variant of the SFTP send: it shows every error itself. Error text returned
    ''' together with success is still shown, and the result stays True.
    ''' </summary>
    Public Overridable Function InvioFE_PassiveSFTP(ByVal codditt As String) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("InvioFE_PassiveSFTP") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If

            If Not objSdk.InvioFE_PassiveSFTP(oApp.Db.Nome, codditt, oApp.User.Nome, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If

            If Not String.IsNullOrEmpty(strErrori) Then
                GestMessaggi("", True, strErrori) ' caso in cui funziona ma con qualche allagato mancante
                Return True
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Non-interactive variant: it leaves all error text in strErrori for the caller and returns
    ''' the SDK's result unchanged.
    ''' </summary>
    Public Overridable Function InvioFE_PassiveSFTP(ByVal codditt As String, ByRef strErrori As String) As Boolean
        Try
            If Not Me("InvioFE_PassiveSFTP") Then
                strErrori = "Modulo integrazione con Business non presente in BusinessFile"
                Return False
            End If

            Return objSdk.InvioFE_PassiveSFTP(oApp.Db.Nome, codditt, oApp.User.Nome, strErrori)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Views the archived documents of an incoming invoice, keyed the same way as the insert.
    ''' </summary>
    Public Overridable Sub FattElettrPassive_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("FattElettrPassive_VisualizzazioneDaToolbar") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Sub
            End If

            '*** Vede se è possibile chiamare in automatico la Business Integrator per la riproduzione del file associato
            '    Se si apre la Business Integrator, in caso contrario chiede dove derivare il file
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, informazioniSalvataggio) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("FATT_ELETTR_PASS", "", "*", "*", informazioniSalvataggio)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload that builds the invoice keys with attachments included, by passing
    ''' bNoAllegati False.
    ''' </summary>
    Public Overridable Function FattElettrPassive_CreaArrayValoriChiavi(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        Try
            Dim bNoAllegati As Boolean = False

            Return FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, informazioniSalvataggio, bNoAllegati)

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Resolves the account from the file name or SDI id before building the keys. A failed lookup
    ''' does not stop the key building; the account is then sent as 0.
    ''' </summary>
    Public Overridable Function FattElettrPassive_CreaArrayValoriChiavi(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, ByVal bNoAllegati As Boolean) As Boolean
        Dim conto As Integer = 0

        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            '*** Recupero del conto dal nome del file o dall'id SDI Invio
            If Not FattElettrPassive_GetConto(nomeFattura, idSdi, conto) Then
                conto = 0
            End If

            '*** Controllo per ffe_conto
            If Not CLEHHCRAR.FattElettrPassive_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, nomeFattura, idSdi, informazioniSalvataggio.ListaInfoSalvataggio, bNoAllegati, conto) Then
                Return False
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function


    ''' <summary>
    ''' Asks the SDK to show the certified-mail view of an incoming invoice. A failure shows the
    ''' SDK's error text.
    ''' </summary>
    Public Overridable Sub FattElettrPassivePec_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)
        Dim strErrori As String = ""

        Try
            If Not Me("FattElettrPassivePec_VisualizzazioneDaToolbar") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Sub
            End If

            If Not objSdk.SDK_FE_PassiveVisualizzaPec(oApp.Db.Nome, codditt, oApp.User.Nome, nomeFattura, idSdi, strErrori) Then
                GestMessaggi("", True, strErrori)
                Exit Sub
            End If

        Catch exc As Exception
            GestException(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes an incoming invoice's archive data, always with attachments included in the key.
    ''' There is no indexed-property gate here. On an exception, the full exception text goes into
    ''' strErrore instead of GestException, and the function returns False.
    ''' </summary>
    Public Overridable Function FattElettrPassive_Cancella(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim infoCancellazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, infoCancellazione) Then
                Return False
            End If

            If Not CancellaDati("FATT_ELETTR_PASS", infoCancellazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Reads the number of days of mail to recover for incoming invoices into numGiorniRecupero. It
    ''' also requires the electronic-invoicing module flag.
    ''' </summary>
    Public Overridable Function FattElettrPassive_NumeroGiorniRecuperoEmail(ByVal strDittaBus As String, ByRef numGiorniRecupero As Integer) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("FattElettrPassive_NumeroGiorniRecuperoEmail") Or Not IsModuloFatturazioneElettronicaAbilitato Then Return False

            ' The SDK's return value is ignored; success is judged only by whether strErrori is
            ' blank afterwards.
            objSdk.SDK_FE_GetNumeroGiorniRecuperoEmailFePassive(oApp.Db.Nome, strDittaBus, oApp.User.Nome, numGiorniRecupero, strErrori)

            If strErrori.Trim <> "" Then
                GestMessaggi("", True, strErrori)
                Return False
            End If

            Return True

        Catch exc As Exception
            GestException(exc)
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper around the data-layer lookup. Any exception becomes a plain False without
    ''' reporting, so the key builder falls back to account 0.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetConto(ByVal nomeFattura As String, ByVal idSdi As String, ByRef conto As Integer) As Boolean
        Try
            Return ocldHhBusF.FattElettrPassive_GetConto(nomeFattura, idSdi, conto)
        Catch exc As Exception
            Return False
        End Try
    End Function

#End Region

End Class
