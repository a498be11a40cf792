' Exposes document-archive operations to the rest of the application as thin wrappers over the
' objSdk object: e-mail archiving, digital-signature login, category lists, archive search, folder
' ("fascicolo") maintenance, previews and electronic invoices. Most methods follow one pattern:
' check a precondition (IstanziaOggettoSdk, Me.Item with the method's own name, or
' IsModuloFatturazioneElettronicaAbilitato), call one SDK method with the current user, database
' and company from oApp and Entity, then report failure through GestMessaggi or through the
' strErrori out-parameter. E-mail archiving is a three-step sequence: check for an existing
' archive, build the settings object, then write it to XML and start the external settings
' program.
Imports Lanveren.BusinessFile.Integrazione
Imports Lanveren.BusinessFile.Utility
Imports Lanveren.BusinessObject
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.Documentale
Imports Lanveren.Sdk
Imports Lanveren.Lanveren.BusinessFile.Documentale
Imports Lanveren.Framework
Imports System.Windows.Forms
Imports System.Data.Odbc

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili"
#End Region

#Region "ARCHIVIO EMAIL"

    ''' <summary>
    ''' Decides whether archiving of a mail may go ahead: False when the SDK cannot be set up, the
    ''' count fails, or the user declines to archive a message that is already stored; True
    ''' otherwise.
    ''' </summary>
    Public Overridable Function Email_VerificaEmailGiaArchiviata(ByVal msgId As String) As Boolean

        Try
            If Not IstanziaOggettoSdk() Then Return False

            Dim strErrore As String = ""

            ' The SDK reports errors through strErrore rather than by throwing, so it starts empty
            ' and any non-blank text afterwards means the count failed.
            Dim iNumeroDocs As Integer = objSdk.CountByEm_idmsgest(msgId, strErrore)

            ' On a count error the message is shown and archiving stops; iNumeroDocs is not
            ' trusted in that case.
            If strErrore.Trim <> "" Then GestMessaggi("", True, strErrore) : Return False

            ' Any positive count means the message id is already stored, e.g. 1 existing document
            ' triggers the yes/no prompt; a zero count skips the prompt and returns True.
            If iNumeroDocs > 0 Then
                Dim Retx As CLE__RETX = GestMessaggi("MSG_YESNO", False, "Questa mail risulta già archiviata in BusinessFile, si desidera fare una nuova archiviazione?")
                If Retx.RetValue = "NO" Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' A Function that reaches its end without Return yields False in VB, so an exception
            ' also blocks archiving.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills xmlDati with everything the external settings program needs to archive one mail:
    ''' message data, recipients, user/company from the SDK login, and one BUSNESS block per save
    ''' target in informazioniSalvataggio. Must run before
    ''' Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook, which serialises this
    ''' object.
    ''' </summary>
    Public Overridable Function Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook(ByVal codditt As String,
                                                                                               ByVal cartellaFiles As String,
                                                                                               ByVal pathPdf As String,
                                                                                               ByVal mittente As String,
                                                                                               ByVal destinatari As List(Of String),
                                                                                               ByVal dataEmail As DateTime,
                                                                                               ByVal messageId As String,
                                                                                               ByVal bRicevuta As Boolean,
                                                                                               ByVal oggettoMail As String,
                                                                                               ByVal bodyMail As String,
                                                                                               ByVal informazioniSalvataggio As ClsBusSalvataggio,
                                                                                               ByVal oggettoPrincipaleBus As String,
                                                                                               ByRef xmlDati As UtilityOutlook.OutlookIntegrazione) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then Return False

            ' The login call below must come first, because the utente and ditta it returns are
            ' written into impostazioni; on failure strProvider holds the message that is shown.
            Dim strProvider As String = ""
            Dim utente As String = ""
            Dim ditta As String = ""

            'Verifica ed ottentimento delle funzioni dell'utente
            If Not objSdk.SDK_GetLoginBF(codditt, oApp.Db.Nome, oApp.User.Nome, ditta, utente, strProvider) Then
                GestMessaggi("", True, strProvider)
                Return False
            End If


            ' xmlDati is ByRef and is replaced by a new object, so any instance the caller passed
            ' in is discarded.
            xmlDati = New UtilityOutlook.OutlookIntegrazione

            ' MsgID takes the temporary folder path, not messageId; the mail's own id goes into
            ' MailEntryID further down.
            xmlDati.MsgID = cartellaFiles
            xmlDati.DataCreazione = DateTime.Now.ToString
            xmlDati.PathFile = pathPdf
            xmlDati.PathCartellaTmp = cartellaFiles
            xmlDati.Sender = mittente
            ' The array is sized to the list, e.g. 3 recipients gives ReDim (2), indexes 0 to 2;
            ' with no recipients ReDim (-1) yields an empty array, and a Nothing list throws and
            ' ends in the Catch.
            ReDim xmlDati.Receives(destinatari.Count - 1)
            For i As Integer = 0 To destinatari.Count - 1
                xmlDati.Receives(i) = destinatari(i)
            Next
            xmlDati.MailCreationTime = dataEmail
            ' R marks a received mail and S a sent one; IIf returns Object, hence the ToString.
            xmlDati.MailSenderReceived = IIf(bRicevuta, "R", "S").ToString
            xmlDati.MailEntryID = messageId
            xmlDati.Oggetto = oggettoMail
            xmlDati.MailBody = bodyMail

            xmlDati.UsaCategoriaForzata = "N"

            xmlDati.impostazioni = New UtilityOutlook.OutlookIntegrazioneImpostazioni

            xmlDati.impostazioni.utente = utente
            xmlDati.impostazioni.ditta = ditta
            ' Both flags come from class-level settings and are written as S/N strings, the format
            ' the settings object uses throughout.
            xmlDati.impostazioni.SalvataggioAutomatico = IIf(bArchEmailSalvataggioAutomatico, "S", "N")
            xmlDati.impostazioni.ArchiviazioneByCategoria = "N"
            ' The flag is inverted: hiding the archiving form (True) means VisualizzaScelte = N.
            xmlDati.impostazioni.VisualizzaScelte = IIf(bArchEmailNascondiFormArchiviazione, "N", "S")
            xmlDati.BloccaOggettoBusiness = "N"

            '-----------------------------------------------------------------------------------------------------
            'scrive piu vampe info di salvataggio coinvolti
            ReDim xmlDati.impostazioni.BUSNESS(informazioniSalvataggio.ListaInfoSalvataggio.Count - 1)
            ' One BUSNESS entry per save target, in list order, e.g. two targets give BUSNESS(0)
            ' and BUSNESS(1).
            For l As Integer = 0 To informazioniSalvataggio.ListaInfoSalvataggio.Count - 1
                xmlDati.impostazioni.BUSNESS(l) = New UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUS
                xmlDati.impostazioni.BUSNESS(l).principale = IIf(informazioniSalvataggio.ListaInfoSalvataggio(l).bPrincipale, "S", "N")
                ' Only the principal target receives the object code oggettoPrincipaleBus; the
                ' others leave codOggetto unset.
                If xmlDati.impostazioni.BUSNESS(l).principale.ToUpper() = "S" Then
                    xmlDati.impostazioni.BUSNESS(l).codOggetto = oggettoPrincipaleBus
                End If

                ' ChiaveBus holds one field/value pair per entry of ListCampiValore, in
                ' enumeration order; i is reset for each target, so a target with 2 pairs fills
                ' ChiaveBus(0) and ChiaveBus(1).
                ReDim xmlDati.impostazioni.BUSNESS(l).ChiaveBus(informazioniSalvataggio.ListaInfoSalvataggio(l).ListCampiValore.Count - 1)
                Dim i As Integer = 0
                For Each elemento As KeyValuePair(Of String, String) In informazioniSalvataggio.ListaInfoSalvataggio(l).ListCampiValore
                    xmlDati.impostazioni.BUSNESS(l).ChiaveBus(i) = New UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUSAttributo
                    xmlDati.impostazioni.BUSNESS(l).ChiaveBus(i).nomeCampo = elemento.Key
                    xmlDati.impostazioni.BUSNESS(l).ChiaveBus(i).valore = elemento.Value
                    i = i + 1
                Next
            Next
            '-----------------------------------------------------------------------------------------------------

            Return True
        Catch ex As Exception
            ' Exceptions are handled here and the function falls through to False, so callers must
            ' check the result before using xmlDati.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Serialises xmlDati to an XML file under the LOG_EMAIL folder and launches the settings
    ''' program with that file's path. It returns as soon as the process starts, without waiting for
    ''' the archiving to finish.
    ''' </summary>
    Public Overridable Function Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(ByVal xmlDati As UtilityOutlook.OutlookIntegrazione, ByVal idEmail As Integer) As Boolean

        Dim percorsoApplicazione As String = ""
        Dim pathFileFinale As String = ""

        Try
            ' The folder is created on demand, so the first archiving on a machine does not fail
            ' for a missing directory.
            Dim PathLog As String = System.IO.Path.Combine(pathBF, "LOG_EMAIL")
            'Se directory non esiste la creo
            If Not System.IO.Directory.Exists(PathLog) Then
                System.IO.Directory.CreateDirectory(PathLog)
            End If

            ' The file name is the numeric id, e.g. idEmail 42 gives LOG_EMAIL\42.xml inside
            ' pathBF.
            pathFileFinale = System.IO.Path.Combine(PathLog, idEmail & ".xml")
            percorsoApplicazione = System.IO.Path.Combine(pathBF, "OutlookImpostazioni.exe")

            ObjectToXmlFile(xmlDati.GetType, xmlDati, pathFileFinale)
            ' Chr(34) wraps both paths in double quotes so that paths containing spaces reach the
            ' program as a single argument.
            System.Diagnostics.Process.Start(Chr(34) & percorsoApplicazione & Chr(34), Chr(34) & pathFileFinale & Chr(34))
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


#End Region


#Region "Gestione Firma Digitale"
    ''' <summary>
    ''' Reads the signature details (owner, tax code, nationality, organisation) for the given
    ''' company into the ByRef arguments. They are only meaningful when the result is True.
    ''' </summary>
    Public Overridable Function GetValoriSchedaFirmaByDigitalSign(ByVal strDittaBus As String, ByRef strProprietario As String, ByRef strCodiceFiscale As String, ByRef strNazionalita As String, ByRef strOrganizzazione As String) As Boolean
        Dim strProvider As String = ""

        Try
            If Not Me.Item("GetValoriSchedaFirmaByDigitalSign") Then Return False

            If Not objSdk.SDK_FE_Firma_Get_ValoriByDigitalSign(oApp.Db.Nome, strDittaBus, oApp.User.Nome, strProprietario, strCodiceFiscale, strNazionalita, strOrganizzazione, strProvider) Then
                GestMessaggi("", True, strProvider) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Validates the digital-signature password for the current user and company; a refusal is
    ''' shown through GestMessaggi using the text the SDK placed in strProvider.
    ''' </summary>
    Public Overridable Function LoginFirmaDigitale(ByVal dittaBus As String, ByVal pwd As String) As Boolean
        Dim strProvider As String = ""

        Try
            If Not IstanziaOggettoSdk() Then Return False

            If Not objSdk.SDK_FE_LoginFirma(oApp.Db.Nome, dittaBus, oApp.User.Nome, pwd, strProvider) Then
                GestMessaggi("", True, strProvider) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "BOX HTML5"
    ''' <summary>
    ''' Returns the path supplied by the SDK, or an empty string when the SDK cannot be set up or an
    ''' exception occurs, so callers should treat "" as failure.
    ''' </summary>
    Public Overridable Function PathChilkatBF() As String
        Try
            If Not IstanziaOggettoSdk() Then Return ""
            Return objSdk.PathChilkatBF()
        Catch ex As Exception
            GestException(ex)
            Return ""
        End Try
    End Function
#End Region

#Region "Elenco Categorie"
    ''' <summary>
    ''' Fills dtElencoCategorie and tableName with the category list visible to the current user,
    ''' database and company. The save-info object exists only to carry these three identifiers to
    ''' the SDK.
    ''' </summary>
    Public Overridable Function GetElencoCategorie(ByRef dtElencoCategorie As DataTable, ByRef tableName As String) As Boolean
        Dim strProvider As String = ""
        Dim objInformazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Not IstanziaOggettoSdk() Then Return False
            If Not Me.Item("GetElencoCategorie") Then Return False

            objInformazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
            objInformazioniSalvataggio.UtenteBUS = oApp.User.Nome
            objInformazioniSalvataggio.AziendaBus = oApp.Db.Nome
            objInformazioniSalvataggio.DittaBUS = Entity.strDittaCorrente

            ' When this returns False, strProvider holds the message to show and the ByRef outputs
            ' should not be used.
            If Not objSdk.SDK_GetElencoCategorie(objInformazioniSalvataggio, dtElencoCategorie, tableName, strProvider) Then
                GestMessaggi("", True, strProvider) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function
#End Region

#Region "Archiviazione e Ricerche"

    ''' <summary>
    ''' Searches the archive for files linked to a document identified by object, type, series and
    ''' register, optionally filtered by category and field filters. Results come back in ListaFile,
    ''' saved under PathFile and, when bCreaZip is set, zipped by the SDK.
    ''' </summary>
    Public Overridable Function GetFileRicercaDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String,
                                                    ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                                    ByVal CodCategoria As Integer, ByVal ListaFiltri As Dictionary(Of Integer, String), ByVal PathFile As String,
                                                    ByVal bCreaZip As Boolean, ByVal bTutti As Boolean, ByVal bPrimo As Boolean,
                                                    ByRef ListaFile As List(Of String), ByRef strErrore As String) As Boolean

        Try
            If Not Me.Item("GetFileRicercaDaSdk") Then Return False

            ' informazioniSalvataggio is the caller's own object and is overwritten here, so the
            ' caller sees the user, company and key fields set by this call.
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = oApp.Db.Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente

            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro

            ' bTutti and bPrimo are passed through unchanged; on failure strErrore is both shown
            ' and returned to the caller.
            If Not objSdk.SDKRicerca(informazioniSalvataggio, CodCategoria, ListaFiltri, PathFile, bTutti, bPrimo, bCreaZip, ListaFile, strErrore) Then
                GestMessaggi("", True, strErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>Mantiene solo gli archivi che sono collegati all'oggetto principale
    ''' (utilizzato in fase di ricerca)</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function MantieniSoloOggettoPrincipale(ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean

        Try

            ' Removal is done in a second pass because removing items from a List while
            ' enumerating it with For Each throws InvalidOperationException.
            Dim listaElementiRimuovere As List(Of ClsInfoSalvataggio) = New List(Of ClsInfoSalvataggio)
            For Each elemento As ClsInfoSalvataggio In listaInformazioniSalvataggio
                If Not elemento.bPrincipale Then
                    listaElementiRimuovere.Add(elemento)
                End If
            Next

            For Each elementoDaRimuovere As ClsInfoSalvataggio In listaElementiRimuovere
                ' Remove deletes the first matching element, which here is the same instance
                ' collected above; an empty list or one with only principal entries is left
                ' unchanged and still returns True.
                listaInformazioniSalvataggio.Remove(elementoDaRimuovere)
            Next

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Writes an audit record for the given object and operation. There is no Try block, so an SDK
    ''' exception propagates to the caller.
    ''' </summary>
    Public Overridable Sub ScriviLog_Modulo_BF00(ByVal OperazOggetto As String, ByVal Operaz As enumLogModuloOperazType, ByVal Note As String)
        Dim appApl As String = ""

        ' INSERT, UPDATE and DELETE map to I, U and D; any other enum value leaves appApl empty
        ' and the record is still written.
        Select Case Operaz
            Case enumLogModuloOperazType.INSERT
                appApl = "I"
            Case enumLogModuloOperazType.UPDATE
                appApl = "U"
            Case enumLogModuloOperazType.DELETE
                appApl = "D"
        End Select

        objSdk.SDK_Bus_BF00_Log(oApp.User.Nome, oApp.Db.Nome, Entity.strDittaCorrente, OperazOggetto, appApl, Note)

    End Sub


    ''' <summary>
    ''' Looks up the folder code linked to a job number; codFascicolo is valid only when the result
    ''' is True, and msgErrore carries the SDK text otherwise.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodCommessa(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal codCommessa As Integer, ByRef codFascicolo As Integer, ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("GetCodiceFascicoloByCodCommessa") Then Return False

            ' Clears previously collected error messages so that only errors from this lookup
            ' remain in the list.
            AzzeraListaMessaggiErrore()


            If Not objSdk.SDK_GetCodiceFascicoloByCodiceCommessa(codDitta, codAzBusiness, codCommessa, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as the job-number version, keyed by opportunity code; the previous error list is
    ''' not cleared here.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodOppo(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal codOppo As Integer, ByRef codFascicolo As Integer, ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("GetCodiceFascicoloByCodOppo") Then Return False

            If Not objSdk.SDK_GetCodiceFascicoloByCodiceOppo(codDitta, codAzBusiness, codOppo, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Finds the folder for an offer identified by year, number, series and document type, the four
    ''' fields together forming the key.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodiceOfferta(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal td_Anno As Short,
                                                                  ByVal td_numord As Integer, ByVal td_serie As String, ByVal td_tipork As String, ByRef codFascicolo As Integer,
                                                                  ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("GetCodiceFascicoloByCodiceOfferta") Then Return False

            If Not objSdk.SDK_GetCodiceFascicoloByCodiceOfferta(codDitta, codAzBusiness, td_Anno, td_numord, td_serie, td_tipork, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Sets or clears the lock flag on folder codice; the SDK's message is shown on failure and
    ''' also returned in msgErrore.
    ''' </summary>
    Public Overridable Function SetBloccoFascicolo(ByVal codice As Integer, ByVal IsBloccato As Boolean, ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("SetBloccoFascicolo") Then Return False

            If Not objSdk.SDK_SetBloccoFascicolo(codice, IsBloccato, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Forwards the source folder, destination folder and IsDuplica flag unchanged to the SDK,
    ''' which performs the operation.
    ''' </summary>
    Public Overridable Function DuplicaFascicolo(ByVal codFasc As Integer, ByVal idFascicoloDestinazione As Integer, ByVal IsDuplica As Boolean,
                                                 ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("DuplicaFascicolo") Then Return False

            If Not objSdk.SDK_DuplicaFascicolo(codFasc, idFascicoloDestinazione, IsDuplica, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Passes the offer key plus origin and destination codes and the IsSposta flag to the SDK; the
    ''' meaning of these codes lives in the SDK call.
    ''' </summary>
    Public Overridable Function SetRevisioneCRM_Offerta(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal td_Anno As Short,
                                                  ByVal td_numord As Integer, ByVal td_serie As String, ByVal td_tipork As String, ByVal IsSposta As Boolean,
                                                  ByVal codCagtOrig As Integer, ByVal codCagtDest As Integer,
                                                  ByRef msgErrore As String) As Boolean

        Try
            If Not Me.Item("SetRevisioneCRM_Offerta") Then Return False

            If Not objSdk.SDK_SetRevisioneCRM_Offerta(codDitta, codAzBusiness, td_Anno, td_numord, td_serie, td_tipork, IsSposta, codCagtOrig, codCagtDest, msgErrore) Then
                GestMessaggi("", True, msgErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


#End Region


#Region "Vari"
    ''' <summary>
    ''' Produces a thumbnail of one page (iNumPagePdf) within iMaxWidth x iMaxHeight into streamOut,
    ''' and reports the document's page count in iTotPagine so callers can page through it.
    ''' </summary>
    Public Overridable Function GeneraThumbnail(ByVal streamIn As System.IO.Stream, ByRef streamOut As System.IO.Stream, ByVal strEstensioneFile As String, ByVal iNumPagePdf As Int16,
                                            ByVal iMaxWidth As Integer, ByVal iMaxHeight As Integer, ByRef iTotPagine As Integer, ByRef strErrore As String) As Boolean

        Try
            If Not Me.Item("GeneraThumbnail") Then Return False

            If Not objSdk.SDK_GeneraThumbnail(streamIn, streamOut, strEstensioneFile, iNumPagePdf, iMaxWidth, iMaxHeight, iTotPagine, strErrore) Then
                GestMessaggi("", True, strErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Converts streamIn into a preview in streamOut according to the file extension; the output
    ''' stream is assigned by the SDK, hence ByRef.
    ''' </summary>
    Public Overridable Function GeneraAnteprimaDocumento(ByVal streamIn As System.IO.Stream, ByRef streamOut As System.IO.Stream, ByVal strEstensioneFile As String, ByRef strErrore As String) As Boolean

        Try
            If Not Me.Item("GeneraAnteprimaDocumento") Then Return False

            If Not objSdk.SDK_GeneraAnteprimaDocumento(streamIn, streamOut, strEstensioneFile, strErrore) Then
                GestMessaggi("", True, strErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Produces a thumbnail from the extension alone, with no input stream, for files whose content
    ''' cannot be rendered.
    ''' </summary>
    Public Overridable Function GeneraThumbDocNonVisualizzabile(ByRef streamOut As System.IO.Stream, ByVal strEstensioneFile As String, ByVal iMaxWidth As Integer,
                                                                ByVal iMaxHeight As Integer, ByRef strErrore As String) As Boolean


        Try
            If Not Me.Item("GeneraThumbDocNonVisualizzabile") Then Return False

            If Not objSdk.SDK_GeneraThumbDocNonVisualizzabile(streamOut, strEstensioneFile, iMaxWidth, iMaxHeight, strErrore) Then
                GestMessaggi("", True, strErrore) : Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Logs the current user into the SDK before the document viewer is used; returns False if the
    ''' gate or the login fails.
    ''' </summary>
    Public Overridable Function Visualizzatore_BNQQVIBF() As Boolean

        Try
            If Not Me.Item("Visualizzatore_BNQQVIBF") Then Return False

            If Not objSdk.SDKLogin(oApp.User.Nome, oApp.Db.Nome, Entity.strDittaCorrente) Then
                ' The generic message is added only when the failed login left no error in the
                ' message list, so the user never sees an empty failure and never gets a
                ' duplicate.
                If GetListaMessaggiErrore.Count = 0 Then
                    GestMessaggi("", True, "Errore in fase di visualizzazione documenti")
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
#End Region

#Region "MODULO FATTURAZIONE ELETTRONICA"

    ''' <summary>
    ''' Runs a trial generation of an electronic invoice from dati and returns the path of the
    ''' resulting XML. Unlike the archive methods it shows nothing: every error goes back in
    ''' strErrori.
    ''' </summary>
    Public Overridable Function FattElettr_SimulazioneGenerazioneFatturaElettronica(ByVal dittaBus As String,
                                                                                    ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                                                                    ByRef pathXmlFinale As String,
                                                                                    ByRef strErrori As String) As Boolean

        Try
            ' This licence check is repeated in each invoice method; it returns a fixed message
            ' instead of calling the SDK.
            If IsModuloFatturazioneElettronicaAbilitato = False Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            ' The fifth argument is passed as the literal 0, as in the other generation call.
            If objSdk.SimulazioneGenerazioneFatturaElettronica(oApp.Db.Nome, dittaBus, oApp.User.Nome, dati, 0, pathXmlFinale, strErrori) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            ' The full exception text, including the stack, is returned to the caller, and the
            ' function falls through to False.
            strErrori = ex.ToString
        End Try


    End Function


    ''' <summary>
    ''' Asks the SDK whether invoice idConsoleFattElettrBF can still be deleted; True means the
    ''' check succeeded and allowed it, and any other outcome is False with strErrori set.
    ''' </summary>
    Public Overridable Function FattElettr_IsFatturaElettronicaCancellabile(ByVal dittaBus As String,
                                                                                                    ByVal idConsoleFattElettrBF As Integer,
                                                                                                    ByRef strErrori As String) As Boolean

        Try
            If IsModuloFatturazioneElettronicaAbilitato = False Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            If objSdk.IsFatturaElettronicaCancellabile(oApp.Db.Nome, dittaBus, oApp.User.Nome, idConsoleFattElettrBF, strErrori) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            strErrori = ex.ToString
        End Try


    End Function

    ''' <summary>
    ''' Deletes the invoice with that id in the SDK for the given company and user; callers
    ''' typically check FattElettr_IsFatturaElettronicaCancellabile first, although this method does
    ''' not call it.
    ''' </summary>
    Public Overridable Function FattElettr_FatturaElettronicaCancella(ByVal dittaBus As String,
                                                                       ByVal idConsoleFattElettrBF As Integer,
                                                                       ByRef strErrori As String) As Boolean

        Try
            If IsModuloFatturazioneElettronicaAbilitato = False Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            If objSdk.FatturaElettronicaCancella(oApp.Db.Nome, dittaBus, oApp.User.Nome, idConsoleFattElettrBF, strErrori) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            strErrori = ex.ToString
        End Try


    End Function

    ''' <summary>
    ''' Legge lo stato di una fattura (Bozza o in Lavorazione o Elaborata,ecc)
    ''' </summary>
    ''' <param name="idConsoleFattElettrBF"></param>
    ''' <param name="CodStato"></param>
    ''' <param name="DescrizioneStato"></param>
    ''' <param name="bFind">False= non trovato (cancellato da BusinessFile!)</param>
    ''' <param name="strErrori"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattElettr_GetStatoDocumento(ByVal idConsoleFattElettrBF As Integer,
                                                        ByRef CodStato As String,
                                                        ByRef DescrizioneStato As String,
                                                        ByRef bFind As Boolean,
                                                        ByRef strErrori As String) As Boolean
        Try

            If IsModuloFatturazioneElettronicaAbilitato = False Then
            End If


            ' A True result only means the query ran; whether the invoice exists is reported
            ' separately through bFind, and CodStato/DescrizioneStato are filled by the SDK.
            If objSdk.GetStatoDocumento(idConsoleFattElettrBF,
                                               CodStato,
                                               DescrizioneStato,
                                               bFind,
                                               strErrori) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            strErrori = ex.ToString
        End Try


    End Function

    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(ByVal dittaBus As String,
                                                                         ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                                                         ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, numdoc As Integer,
                                                                         ByRef idConsoleFattElettrBF As Integer,
                                                                         ByRef strErrori As String) As Boolean
        ' Shorter overload: the literal True goes into a ByRef parameter, so whatever the callee
        ' writes back to it is not visible to this caller.
        Return FattElettr_GenerazioneFatturaElettronica(dittaBus, dati, tipork, anno, serie, numdoc, True, idConsoleFattElettrBF, strErrori)
    End Function


    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(ByVal dittaBus As String,
                                                                         ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                                                         ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, numdoc As Integer,
                                                                         ByRef bCancellazioneEffettuata As Boolean,
                                                                         ByRef idConsoleFattElettrBF As Integer,
                                                                         ByRef strErrori As String) As Boolean

        ' Starts as Nothing and is used right after FattElettr_CreaArrayValoriChiavi, so that call
        ' must supply the object with the document's key values; otherwise the property
        ' assignments throw and end in the Catch.
        Dim objInformazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If IsModuloFatturazioneElettronicaAbilitato = False Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            'Bisogna Compilare un oggetto BUs come se faccimo l'archiviazione, poi vediamo se verrà utilizzzato nello Chikat
            If FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, objInformazioniSalvataggio, strErrori) = False Then Return False

            objInformazioniSalvataggio.UtenteBUS = oApp.User.Nome
            objInformazioniSalvataggio.AziendaBus = oApp.Db.Nome
            objInformazioniSalvataggio.DittaBUS = dittaBus

            ' The key fields describe a warehouse document: fixed object code DOC_MAG, the
            ' caller's document type and series, and register "*", with the origin set explicitly.
            objInformazioniSalvataggio.CodiceOggetto = "DOC_MAG"
            objInformazioniSalvataggio.TipoOggetto = tipork
            objInformazioniSalvataggio.Serie = serie
            objInformazioniSalvataggio.Registro = "*"
            objInformazioniSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.BusinessFile
            ' On success the SDK returns the new invoice id in idConsoleFattElettrBF and reports
            ' through bCancellazioneEffettuata; on failure strErrori holds its message.
            If objSdk.GenerazioneFatturaElettronica(oApp.Db.Nome, dittaBus, oApp.User.Nome, dati,
                                                    objInformazioniSalvataggio,
                                                    0, idConsoleFattElettrBF, bCancellazioneEffettuata, strErrori) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            ' This method returns False explicitly; the other invoice methods reach the same
            ' result by falling through.
            strErrori = ex.ToString
            Return False
        End Try


    End Function

#End Region
End Class
