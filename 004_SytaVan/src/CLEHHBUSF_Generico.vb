' Connects this entity class to the SDK held in objSdk for FattElettrPassive, NSO, prima nota,
' VisitaIspettiva and Certificazione records. Getter methods read configuration through the SDK
' into ByRef outputs or caller-supplied lists. Action methods build key lists of
' ClsInfoSalvataggio entries and pass them to InserimentoDaSdk, VisualizzazioneDaSdk or
' CancellaDati. Most entry points first call the indexer Me("<own method name>") and, where
' present, a module-enabled flag, and return False or exit early when a gate fails. Exceptions are
' handled inside each method: they go to GestException or into a ByRef error string, and the
' functions then fall through and return False.
Imports System.Data.SqlClient
Imports ClsGlobal = SytaVan.CLN__STD
Imports Lanveren.BusinessFile.UtilityOutlook

Imports Lanveren.BusinessFile.Framework.Documentale
Imports Lanveren.BusinessFile.GestoreBF
Imports Lanveren.BusinessFile

Partial Public Class CLEHHBUSF
    Inherits SytaVan.CLE__BASN


    ''' <summary>
    ''' Fills every ByRef output from the FattElettrPassive parameters of company strDittaBus. It
    ''' returns False when the module is disabled, when the Me gate fails, or when either SDK call
    ''' fails. Callers must test the result, because on False none of the outputs is written.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetParametri(ByVal strDittaBus As String,
                                                               ByRef codDest As String, ByRef nomeXmlCert As String, ByRef imapAddress As String, ByRef imapPort As Integer, ByRef userPec As String, ByRef pwdPec As String, ByRef mailbox As String, ByRef indirizzoPec As String, ByRef indirizzoSdi As String,
                                                               ByRef strPreavvisoNonConsegna As String, ByRef maxDimInBytes As Integer,
                                                               ByRef smtpAddress As String, ByRef smtpPort As Integer, ByRef smtpProtocol As Integer, ByRef userApiDocEasy As String, ByRef pwdApiDocEasy As String, ByRef urlApiDocEasy As String) As Boolean


        ' Stays Nothing until SDK_FE_GetParametri fills it. If the SDK leaves it Nothing, the
        ' method still returns True and the outputs keep whatever values the caller passed in.
        Dim objFe_Params As Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri = Nothing
        Dim message As String = ""

        Dim strUrlApiDocEasy As String = ""
        Dim strBaseUrlProvider = ""
        Dim strUrlProvider = ""

        Try
            ' OrElse short-circuits, so the Me gate is evaluated only when the module flag is
            ' already set.
            If Not IsModuloFatturazioneElettronicaAbilitato OrElse Not Me("FattElettrPassive_GetParametri") Then
                Return False
            End If

            ' Both SDK calls run and must succeed before any output is assigned. The callers
            ' therefore never receive a mix of new and stale parameters.
            If Not objSdk.SDK_FE_GetParametri(oApp.Db.Nome, strDittaBus, oApp.User.Nome, objFe_Params, message) Then
                GestMessaggi("", True, message)
                Return False
            End If

            ' This second call exists only for the URL. strUrlProvider becomes urlApiDocEasy
            ' further down, and strBaseUrlProvider is not copied to any output.
            If Not objSdk.SDK_FE_RecuperoUrlProvider(oApp.Db.Nome, strDittaBus, oApp.User.Nome, strBaseUrlProvider, strUrlProvider, message) Then
                GestMessaggi("", True, message)
                Return False
            End If

            If Not objFe_Params Is Nothing Then
                ' Every value goes through NTSCStr or NTSCInt, so outputs come back as plain
                ' String or Integer values whatever type the parameter object exposes.
                codDest = ClsGlobal.NTSCStr(objFe_Params.Passive_CodDest)
                nomeXmlCert = ClsGlobal.NTSCStr(objFe_Params.Passive_NomeAllegatoCert)
                imapAddress = ClsGlobal.NTSCStr(objFe_Params.Passive_ImapAddress)
                imapPort = ClsGlobal.NTSCInt(objFe_Params.Passive_ImapPort)
                userPec = ClsGlobal.NTSCStr(objFe_Params.Passive_UsernamePec)
                pwdPec = ClsGlobal.NTSCStr(objFe_Params.Passive_PasswordPec)
                mailbox = ClsGlobal.NTSCStr(objFe_Params.Passive_Mailbox)
                indirizzoPec = ClsGlobal.NTSCStr(objFe_Params.Passive_IndirizzoPec)
                indirizzoSdi = ClsGlobal.NTSCStr(objFe_Params.Passive_IndirizzoPecSdi)
                strPreavvisoNonConsegna = ClsGlobal.NTSCStr(objFe_Params.Passive_PreavvisoIsNonConsegna)
                maxDimInBytes = ClsGlobal.NTSCInt(objFe_Params.Passive_MaxDimFattInBytes)
                smtpProtocol = ClsGlobal.NTSCInt(objFe_Params.Passive_ProtocolloSmtp)
                smtpAddress = ClsGlobal.NTSCStr(objFe_Params.Passive_SmtpPec)
                smtpPort = ClsGlobal.NTSCInt(objFe_Params.Passive_PortaPec)
                userApiDocEasy = ClsGlobal.NTSCStr(objFe_Params.UtenteDocEasyApi)
                pwdApiDocEasy = ClsGlobal.NTSCStr(objFe_Params.PasswordDocEasyApi)
                ' Unlike every other output, the API URL comes from the provider lookup and not
                ' from objFe_Params. It is also assigned only when objFe_Params is not Nothing.
                urlApiDocEasy = ClsGlobal.NTSCStr(strUrlProvider)
            End If

            Return True
        Catch ex As Exception
            ' The exception path returns False through the Boolean default, and the ByRef outputs
            ' may already be partly assigned at that point.
            GestException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Asks the SDK whether the invoice identified by nomeFattura and idSdi is already archived for
    ''' codditt. The answer comes back in bTrovato, with idCategoria alongside. A True return only
    ''' means the check ran, not that the invoice was found.
    ''' </summary>
    Public Overridable Function FattElettrPassive_VerificaFatturaArchiviata(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef bTrovato As Boolean, ByRef idCategoria As Integer, ByRef strErrore As String) As Boolean
        Try
            If Not Me("FattElettrPassive_VerificaFatturaArchiviata") Then
                ' This is the only failure path in this method that shows a message. SDK failures
                ' and exceptions report through strErrore instead.
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If


            If Not objSdk.SDK_FE_Chek_fatturaInBus(oApp.Db.Nome, codditt, nomeFattura, idSdi, bTrovato, idCategoria, strErrore) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Puts the full exception text, stack trace included, into strErrore, and the function
            ' returns False.
            strErrore = ex.ToString()
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that passes bDelFirmato = False to the full overload.
    ''' </summary>
    Public Overridable Function FattElettrPassive_Cancella(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Return FattElettrPassive_Cancella(codditt, nomeFattura, idSdi, False, strErrore)
    End Function

    ''' <summary>
    ''' Deletes the archived FattElettrPassive entry. It checks Test_BusinessFile, then builds the
    ''' keys, then calls CancellaDati with the "FATT_ELETTR_PASS" category, stopping at the first
    ''' step that returns False.
    ''' </summary>
    Public Overridable Function FattElettrPassive_Cancella(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal bDelFirmato As Boolean, ByRef strErrore As String) As Boolean
        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, objSalvatDati) Then
                Return False
            End If

            ' bDelFirmato is forwarded unchanged. The other deletions in this class call the
            ' two-argument CancellaDati.
            If Not CancellaDati("FATT_ELETTR_PASS", objSalvatDati, bDelFirmato) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString()
        End Try

    End Function
    ''' <summary>
    ''' NSO counterpart of FattElettrPassive_VerificaFatturaArchiviata. The order is identified by
    ''' or_id, issue date and buyer endpoint id, and bTrovato and idCategoria come back from
    ''' SDK_NSO_Chek_NSOInBus. Like its counterpart, it reports exceptions through strErrore.
    ''' </summary>
    Public Overridable Function nso_VerificaArchiviata(ByVal codditt As String, ByVal or_id As String, ByVal or_issue_date As DateTime, ByVal or_buyer_customer_party_endpoint_id As String, ByRef bTrovato As Boolean, ByRef idCategoria As Integer, ByRef strErrore As String) As Boolean
        Try
            If Not Me("nso_VerificaArchiviata") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If


            If Not objSdk.SDK_NSO_Chek_NSOInBus(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, bTrovato, idCategoria, strErrore) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString()
        End Try

    End Function
    ''' <summary>
    ''' Opens the archive viewer for one NSO order. Keys are built by
    ''' CLEHHCRAR.NSO_CreazioneChiaviSalvataggio into the fresh ClsBusSalvataggio's
    ''' ListaInfoSalvataggio and then handed to VisualizzazioneDaSdk under the "NSO" category.
    ''' </summary>
    Public Overridable Function NSO_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal or_id As String, ByVal or_issue_date As DateTime, ByVal or_buyer_customer_party_endpoint_id As String) As Boolean
        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("NSO_VisualizzazioneDaToolbar") Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If

            ' The container must be created before the key builder runs, because the builder
            ' writes into its ListaInfoSalvataggio.
            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, 0, 0, Nothing, objSalvatDati.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not VisualizzazioneDaSdk("NSO", "", "*", "*", objSalvatDati) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the NSO API key, secret and URL for strDittaBus. The Me gate is checked before the
    ''' module flag here, the reverse of the order in FattElettrPassive_GetParametri.
    ''' </summary>
    Public Overridable Function NSO_GetParametriDoceasy(ByVal strDittaBus As String, ByRef ApiKey As String, ByRef ApiSecret As String, ByRef ApiUrl As String) As Boolean

        Dim objNso_Params As Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri = Nothing
        Dim message As String = ""

        Try
            If Not Me("NSO_GetParametriDoceasy") OrElse Not Me.IsModuloNsoAbilitato Then
                Return False
            End If

            If Not objSdk.SDK_NSO_GetParametri(oApp.Db.Nome, strDittaBus, oApp.User.Nome, objNso_Params, message) Then
                GestMessaggi("", True, message)
                Return False
            End If

            If Not objNso_Params Is Nothing Then
                ApiKey = ClsGlobal.NTSCStr(objNso_Params.DocEasyApiKey)
                ApiSecret = ClsGlobal.NTSCStr(objNso_Params.DocEasyApiSecret)
                ' Only the URL is trimmed, so surrounding whitespace stays on the key and the
                ' secret.
                ApiUrl = ClsGlobal.NTSCStr(objNso_Params.DocEasyUrlApi).Trim()
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Appends one NSO_Mail per mailbox configured for strDittaBus to the caller's list. The list
    ''' is passed ByVal, but the Add calls act on the caller's object, so it must not be Nothing.
    ''' </summary>
    Public Overridable Function NSO_GetParametriPec(ByVal strDittaBus As String, ByVal list As List(Of NSO_Mail)) As Boolean

        Dim msgerror As String = ""
        Dim objNso_Params_Mail As New Lanveren.BusinessObject.GestoreFramework.ClsNso_Mail_Collection
        Try
            If Not Me("NSO_GetParametriPec") OrElse Not Me.IsModuloNsoAbilitato Then
                Return False
            End If

            If Not objSdk.SDK_NSO_GetParametriPec(oApp.Db.Nome, strDittaBus, oApp.User.Nome, objNso_Params_Mail, msgerror) Then
                GestMessaggi("", True, msgerror)
                Return False
            End If

            ' Entries are appended without clearing the list first. Calling this twice with the
            ' same list duplicates every mailbox.
            For Each objMail In objNso_Params_Mail
                ' The NSO_Mail constructor receives the SDK fields positionally, so its parameter
                ' order must match this argument order exactly.
                list.Add(New NSO_Mail(objMail.DittaZalveNix, objMail.IndirizzoPec, objMail.IndirizzoPecSdi, objMail.Username, objMail.Password, objMail.Mailbox, objMail.IndirizzoImap, objMail.PortaImap, objMail.ProtocolloImap, objMail.NumGiorniRecMail, objMail.NomeFileNotificaXml))
            Next


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Works the same way as NSO_GetParametriPec, but returns folder configurations (in, out, error
    ''' and log paths plus the impersonation flag) as NSO_Cartelle entries appended to the caller's
    ''' list.
    ''' </summary>
    Public Overridable Function NSO_GetParametriCartelle(ByVal strDittaBus As String, ByVal list As List(Of NSO_Cartelle)) As Boolean

        Dim msgerror As String = ""
        Dim objNsoCartella As New Lanveren.BusinessObject.GestoreFramework.ClsNso_Cartelle_Collection

        Try
            If Not Me("NSO_GetParametriCartelle") OrElse Not Me.IsModuloNsoAbilitato Then
                Return False
            End If

            If Not objSdk.SDK_NSO_GetParametriCartelle(oApp.Db.Nome, strDittaBus, oApp.User.Nome, objNsoCartella, msgerror) Then
                GestMessaggi("", True, msgerror)
                Return False
            End If

            For Each objNsoC In objNsoCartella
                list.Add(New NSO_Cartelle(objNsoC.IdNsoCartella, objNsoC.DittaZalveNix, objNsoC.DescrizionePathCartella, objNsoC.PathCartella_In, objNsoC.PathCartella_Out, objNsoC.PathCartella_Out_Err, objNsoC.PathCartella_Log, objNsoC.IsImpersonate))
            Next

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Removes the archive link of one prima nota registration, identified by company, registration
    ''' date and number, through CancellaDati under the "PRIMA_NOTA" category. It returns False when
    ''' a gate fails or when either the key build or the deletion fails.
    ''' </summary>
    Public Overridable Function Generico_CancellazioneRegPrimaNota(ByVal codditt As String, ByVal dataReg As DateTime, ByVal numReg As Integer) As Boolean
        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Generico_CancellazioneRegPrimaNota") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            ' ListaInfoSalvataggio is passed ByRef. The builder replaces it with a new list, so
            ' whatever the container held before is discarded.
            If Not Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi(codditt, dataReg, numReg, objSalvatDati.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not CancellaDati("PRIMA_NOTA", objSalvatDati) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds a single principal entry for table "prinot" holding four keys: database name, company
    ''' code, registration date and registration number. It always replaces
    ''' listaInformazioniSalvataggio with a new one-element list.
    ''' </summary>
    Public Overridable Function Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi(ByVal codditt As String, ByVal dataReg As DateTime, ByVal numReg As Integer, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean
        Dim objSalvatChiaviPrincipali As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing

        Try
            ' Unlike the sibling builders, this one is gated by Test_BusinessFile rather than the
            ' Me indexer.
            If Not Test_BusinessFile() Then
                Return False
            End If

            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)
            objSalvatChiaviPrincipali = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            objSalvatChiaviPrincipali.bPrincipale = True
            objSalvatChiaviPrincipali.TabellaGestionale = "prinot"
            objSalvatChiaviPrincipali.ListCampiValore = New Dictionary(Of String, String)

            objSalvatChiaviPrincipali.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objSalvatChiaviPrincipali.ListCampiValore.Add("codditt", codditt)
            ' The date is written as "dd/MM/yyyy", with two-digit day and month and a four-digit
            ' year separated by slashes. The time part is dropped, so registrations on the same
            ' day with the same number produce identical keys.
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_datreg", ClsGlobal.NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            ' The number is stored as text, for example numReg 42 becomes "42". Every value in
            ' ListCampiValore is a string.
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_numreg", ClsGlobal.NTSCStr(numReg))


            listaInformazioniSalvataggio.Add(objSalvatChiaviPrincipali)


            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the key pair needed when a registration's date or number changes. Entry 0 is the
    ''' principal entry carrying the old keys, and entry 1 is a non-principal entry carrying the new
    ''' keys. The list is recreated each call, so it always holds exactly these two elements.
    ''' </summary>
    Public Overridable Function Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nuovaDataReg As DateTime, ByVal nuovaNumReg As Integer, ByVal oldNumReg As Integer, ByVal oldDataReg As DateTime) As Boolean
        Dim objSalvatChiaviPrincipali As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
        Try

            If Not Me("Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi") Then
                Return False
            End If

            ' Note the parameter order: the new number comes before the old number, while the old
            ' date is the last argument. Swapping arguments at a call site would silently invert
            ' old and new.
            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)
            objSalvatChiaviPrincipali = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            objSalvatChiaviPrincipali.bPrincipale = True
            objSalvatChiaviPrincipali.TabellaGestionale = "prinot"
            objSalvatChiaviPrincipali.ListCampiValore = New Dictionary(Of String, String)


            objSalvatChiaviPrincipali.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objSalvatChiaviPrincipali.ListCampiValore.Add("codditt", codditt)
            ' The first, principal entry uses oldDataReg and oldNumReg, so it still identifies the
            ' record as it was stored before the change.
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_datreg", ClsGlobal.NTSCStr(Format(oldDataReg, "dd/MM/yyyy")))
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_numreg", ClsGlobal.NTSCStr(oldNumReg))

            listaInformazioniSalvataggio.Add(objSalvatChiaviPrincipali)


            objSalvatChiaviPrincipali = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' The second entry is marked non-principal and differs from the first only in the date
            ' and number values.
            objSalvatChiaviPrincipali.bPrincipale = False
            objSalvatChiaviPrincipali.TabellaGestionale = "prinot"
            objSalvatChiaviPrincipali.ListCampiValore = New Dictionary(Of String, String)


            objSalvatChiaviPrincipali.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objSalvatChiaviPrincipali.ListCampiValore.Add("codditt", codditt)
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_datreg", ClsGlobal.NTSCStr(Format(nuovaDataReg, "dd/MM/yyyy")))
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_numreg", ClsGlobal.NTSCStr(nuovaNumReg))

            listaInformazioniSalvataggio.Add(objSalvatChiaviPrincipali)


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the same single principal "prinot" entry as
    ''' Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi. The difference is that it is gated
    ''' by the Me indexer instead of Test_BusinessFile, and it takes the list as its first
    ''' parameter.
    ''' </summary>
    Public Overridable Function Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal dataReg As DateTime, ByVal numReg As Integer) As Boolean
        Dim objSalvatChiaviPrincipali As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
        Try

            If Not Me("Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi") Then
                Return False
            End If

            listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)
            objSalvatChiaviPrincipali = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            objSalvatChiaviPrincipali.bPrincipale = True
            objSalvatChiaviPrincipali.TabellaGestionale = "prinot"
            objSalvatChiaviPrincipali.ListCampiValore = New Dictionary(Of String, String)


            objSalvatChiaviPrincipali.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objSalvatChiaviPrincipali.ListCampiValore.Add("codditt", codditt)
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_datreg", ClsGlobal.NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            objSalvatChiaviPrincipali.ListCampiValore.Add("pn_numreg", ClsGlobal.NTSCStr(numReg))

            listaInformazioniSalvataggio.Add(objSalvatChiaviPrincipali)


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Prints the requested number of new generic barcodes by calling the main overload with
    ''' reprint code 0.
    ''' </summary>
    Public Overridable Sub Generico_StampaBarcodeGenerico(ByVal numeroBarcodeDaStampare As Integer)
        Generico_StampaBarcodeGenerico(numeroBarcodeDaStampare, 0)
    End Sub
    ''' <summary>
    ''' Prints lNumeroBarcodeDaStampare barcodes. A non-zero CodiceBarcodeGenericoDaRistampare makes
    ''' each one a reprint of that code, while 0 asks the SDK for a new string every time.
    ''' </summary>
    Public Overridable Sub Generico_StampaBarcodeGenerico(ByVal lNumeroBarcodeDaStampare As Integer, ByVal CodiceBarcodeGenericoDaRistampare As Integer)
        Dim strBarcode As String = ""
        Dim messaggioErrore As String = ""
        ' Zero selects new barcodes and any other value selects reprint. For example, code 7 with
        ' a count of 2 reprints code 7 twice.
        Dim bRistampaBarcode As Boolean = IIf(CodiceBarcodeGenericoDaRistampare = 0, False, True)

        Try

            ' The SDK object must be instantiated before the loop, because every iteration builds
            ' its string through objSdk.
            If Not IstanziaOggettoSdk() Then
                Exit Sub
            End If

            ' The loop runs count times, with i from 0 to count - 1. A count of 0 or less prints
            ' nothing and produces no message.
            For i As Integer = 0 To lNumeroBarcodeDaStampare - 1
                If bRistampaBarcode Then
                    If Not objSdk.CosruisciStringaPerBarcodeRistampa_Generica(strBarcode, CodiceBarcodeGenericoDaRistampare, messaggioErrore) Then
                        GestMessaggi("", True, messaggioErrore)
                        ' The first failure ends the whole run, so barcodes already printed in
                        ' earlier iterations stay printed and the rest are skipped.
                        Exit Sub
                    End If
                Else
                    If Not objSdk.CosruisciStringaPerBarcode_Generica(strBarcode, messaggioErrore) Then
                        GestMessaggi("", True, messaggioErrore)
                        Exit Sub
                    End If
                End If

                ' strBarcode is reused across iterations. Each SDK call overwrites it before it is
                ' printed.
                If Not Me.StampaBarcode(True, strBarcode, "", "") Then
                    Exit Sub
                End If

            Next
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Existence check for an inspection visit, delegated to ocldHhBusF. bEsistente is meaningful
    ''' only when the call returns True.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_Esistenza(codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer, ByRef bEsistente As Boolean) As Boolean
        Return Me.ocldHhBusF.VisitaIspettiva_Esistenza(codditt, conto, anno, progressivo, bEsistente)
    End Function

    ''' <summary>
    ''' Archives the visit identified by codditt, conto, anno and progressivo. It runs only when the
    ''' archive button is enabled and the visit already exists.
    ''' </summary>
    Public Overridable Sub VisitaIspettiva_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)
        Dim objEntita As CLESQVAFO '#castEntita#
        objEntita = Me.Entity '#End Cast#

        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("VisitaIspettiva_ArchiviazioneDaToolbar") OrElse Not Me.bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If

            ' Ensures the visit exists before archiving. This check also shows the "save first"
            ' message.
            If Not VisitaIspettiva_TestEventiBusinessFilePossibili(codditt, conto, anno, progressivo) Then
                Exit Sub
            End If

            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            ' Keys are built by CLEHHCRAR into the new container's ListaInfoSalvataggio, then
            ' submitted to InserimentoDaSdk under the "VISITA_ISPETTIVA" category.
            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, objSalvatDati.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            If Not InserimentoDaSdk("VISITA_ISPETTIVA", "", "*", "*", objSalvatDati) Then
                Exit Sub
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shared precondition for the visit toolbar actions. It requires Test_BusinessFile to pass,
    ''' the existence query to succeed, and the record to exist.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer) As Boolean
        Dim bExists As Boolean
        Dim objEntita As CLESQVAFO '#castEntita#
        objEntita = Me.Entity '#End Cast#
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If Not VisitaIspettiva_Esistenza(codditt, conto, anno, progressivo, bExists) Then
                Return False
            End If

            If Not bExists Then
                ' Handles a visit that has not been saved yet. The message is shown with the
                ' second argument False, while the other failure paths in this class pass True.
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens the viewer for an existing visit. Unlike the archive action, it does not check
    ''' bVisualizzaTastoArchiviazione.
    ''' </summary>
    Public Overridable Sub VisitaIspettiva_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)
        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objEntita As CLESQVAFO '#castEntita#
        objEntita = Me.Entity '#End Cast#

        Try
            If Not Me("VisitaIspettiva_VisualizzazioneDaToolbar") Then
                Exit Sub
            End If

            If Not VisitaIspettiva_TestEventiBusinessFilePossibili(codditt, conto, anno, progressivo) Then
                Exit Sub
            End If

            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, objSalvatDati.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            If Not VisualizzazioneDaSdk("VISITA_ISPETTIVA", "", "*", "*", objSalvatDati) Then
                Exit Sub
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the visit's archive link. It skips the existence check and is gated by the
    ''' non-interactive archiving flag, so it can run when the visit record no longer exists. It is
    ''' the only method in this class that is not Overridable.
    ''' </summary>
    Public Sub VisitaIspettiva_Cancellazione(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)
        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("VisitaIspettiva_Cancellazione") OrElse Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, objSalvatDati.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            If Not CancellaDati("VISITA_ISPETTIVA", objSalvatDati) Then
                Exit Sub
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Existence check for a certification, delegated to ocldHhBusF. The full validity date datval
    ''' is passed, unlike the key builder further down, which receives only its year.
    ''' </summary>
    Public Overridable Function Certificazione_Esistenza(codditt As String, ByVal datval As DateTime, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As DateTime, ByRef bEsistente As Boolean) As Boolean
        Return Me.ocldHhBusF.Certificazione_Esistenza(codditt, datval, fornitore, codhhct, datda, bEsistente)
    End Function

    ''' <summary>
    ''' Archives one certification under the "CERTIFICAZIONE" category. It follows the same gate,
    ''' existence and key-build order as the visit archive action.
    ''' </summary>
    Public Overridable Sub Certificazione_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal datval As DateTime, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As DateTime)
        Dim objEntita As CLESQVAFO '#castEntita#
        objEntita = Me.Entity '#End Cast#

        Dim objSalvatDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("Certificazione_ArchiviazioneDaToolbar") OrElse Not Me.bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If

            If Not Certificazione_TestEventiBusinessFilePossibili(codditt, datval, fornitore, codhhct, datda) Then
                Exit Sub
            End If
            ' The initial 1900 is always overwritten on the next line. The key uses only the year
            ' of datval, so two validity dates in the same year yield the same year key.
            Dim annoDatval As Integer = 1900
            annoDatval = datval.Year
            objSalvatDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.Certificazione_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, annoDatval, fornitore, codhhct, datda, objSalvatDati.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            If Not InserimentoDaSdk("CERTIFICAZIONE", "", "*", "*", objSalvatDati) Then
                Exit Sub
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shared precondition for certification actions, mirroring the visit check. Test_BusinessFile
    ''' must pass, the existence query must succeed and the record must exist, otherwise the user is
    ''' told to save first.
    ''' </summary>
    Public Overridable Function Certificazione_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal datval As DateTime, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As DateTime) As Boolean
        Dim bExists As Boolean
        Dim objEntita As CLESQVAFO '#castEntita#
        objEntita = Me.Entity '#End Cast#
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If Not Certificazione_Esistenza(codditt, datval, fornitore, codhhct, datda, bExists) Then
                Return False
            End If

            If Not bExists Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


End Class
