' Wraps the document-archiving SDK held in objSdk so that business objects can archive files,
' check and run automatic filing into folders, print and read barcodes, download linked files and
' look up categories. Most methods follow one path. They first pass an optional gate through
' Me("method name"). They then stamp the user name, database name, current company and object
' code, plus type, series and register where given, onto a ClsBusSalvataggio. Last comes one SDK
' call whose error text goes either to GestMessaggi or to a ByRef string. Exceptions go to
' GestException, after which the Boolean functions fall through to False. Overload chains fill in
' defaults and end in one full implementation, and objSdk is shared state that some methods
' require IstanziaOggettoSdk to succeed for and that ChiusuraForm disposes.
Imports System.IO
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.Severita

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili"

#End Region

#Region "Function"
    ''' <summary>
    ''' Passes the object to the SDK for late association, forwarding ControllaEsistente unchanged;
    ''' unlike most methods here it is not gated through Me(...).
    ''' </summary>
    Public Overridable Function [AssociazioneTardiva](ByVal oggetto As String,
                                                      ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                      ByVal ControllaEsistente As Boolean) As Boolean
        Dim strErrore As String = ""
        Try
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            ' On failure the SDK's error text goes to GestMessaggi and False is returned; no
            ' fallback text is supplied, so an empty strErrore is passed on as it is.
            If Not objSdk.[SDKAssociaTardivaTraOggetti](informazioniSalvataggio, ControllaEsistente, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True
        Catch ex As Exception
            ' After GestException the function ends without a Return, so VB yields the default
            ' Boolean value, False.
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Stamps the object, its type and the prima nota series and register, then asks the SDK to
    ''' update the category records; a False from the Me gate skips all of this.
    ''' </summary>
    Public Overridable Function AggiornaRecordCategorieDaModificaRiferimentiPrimaNota(ByVal oggetto As String,
                                                                                      ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                                                      ByVal tipoOggetto As String,
                                                                                      ByVal seriePrimaNota As String,
                                                                                      ByVal registroPrimaNota As String) As Boolean
        Dim strErrore As String = ""
        Try
            If Not Me("AggiornaRecordCategorieDaModificaRiferimentiPrimaNota") Then Return False
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = seriePrimaNota
            informazioniSalvataggio.Registro = registroPrimaNota

            If Not objSdk.[SDKAggiornaRecordCategorieDaModificaRiferimenti](informazioniSalvataggio, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Answers whether barcode archiving applies to the object: True only when the SDK lists at
    ''' least one associated category. It builds its own ClsBusSalvataggio, and the three automatic
    ''' flags the SDK fills are not used for the answer.
    ''' </summary>
    Public Overridable Function ArchiviazioneBarcodePossibile(ByVal oggetto As String,
                                                             ByVal tipoOggetto As String,
                                                             ByVal serie As String,
                                                             ByVal registro As String,
                                                             ByVal bVisMsgBusFileNoMappatura As Boolean) As Boolean
        Dim strErrore As String = ""
        Dim listaIdCategorie As List(Of Integer) = Nothing
        Dim bArchiviazioneAutomatica As Boolean = False
        Dim bFascicolazioneAutomatica As Boolean = False
        Dim bArchiviazioneEmail As Boolean = False
        Try
            ' The method stops only when both the Me gate and IsModuloBarcodeAbilitato are False,
            ' so either one being True lets it continue; with And rather than AndAlso both
            ' operands are always evaluated.
            If Not Me("ArchiviazioneBarcodePossibile") And Not IsModuloBarcodeAbilitato Then
                Return False
            End If
            Dim informazioniSalvataggio As New Utility.ClsBusSalvataggio()
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            ' Provenienza is set to 3 here and in ArchiviazioneTramiteBarcodeGenerici, while
            ' ArchiviazioneBatch sets 0.
            informazioniSalvataggio.Provenienza = CType(3, Utility.enumTipoProvenienza)
            If Not objSdk.SDKGetCategorieAssociate(informazioniSalvataggio,
                                                   False,
                                                   listaIdCategorie,
                                                   bArchiviazioneAutomatica,
                                                   bFascicolazioneAutomatica,
                                                   bArchiviazioneEmail,
                                                   strErrore) Then
                ' Messages appear only if the caller asked for them; the generic text is used only
                ' when the SDK left strErrore empty and GetListaMessaggiErrore holds no error yet.
                If bVisMsgBusFileNoMappatura Then
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore().Count = 0 Then
                        strErrore = "Errore in fase di possibile archiviazione barcode"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            Else
                ' A successful call is not enough: an empty category list returns False, while a
                ' list with even one id returns True.
                If listaIdCategorie.Count = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Always overwrites Serie and Registro, even with empty strings, before asking the SDK whether
    ''' automatic filing is allowed; this differs from EseguiFascicolazioneAutomatica, which sets
    ''' them only on request.
    ''' </summary>
    Public Overridable Function FascicolazioneAutomaticaPossibile(ByVal informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                  ByVal oggetto As String,
                                                                  ByVal tipoOggetto As String,
                                                                  ByVal serie As String,
                                                                  ByVal registro As String,
                                                                  ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim strErrore As String = ""
        Try
            If Not Me("FascicolazioneAutomaticaPossibile") Then Return False
            informazioniFascicolazione.UtenteBUS = oApp.User.Nome
            informazioniFascicolazione.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniFascicolazione.DittaBUS = Entity.strDittaCorrente
            informazioniFascicolazione.CodiceOggetto = oggetto
            informazioniFascicolazione.TipoOggetto = tipoOggetto
            informazioniFascicolazione.Serie = serie
            informazioniFascicolazione.Registro = registro
            If Not objSdk.SDKFascicolazioneAutomaticaPossibile(informazioniFascicolazione, strErrore) Then
                ' The refusal message is optional and has no fallback text, so callers can probe
                ' silently by passing False.
                If bVisMsgFascicolazioneNonAmmessa Then GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Shortest overload: series and register go in empty with bSerieRegistro False, so whatever
    ''' Serie and Registro the object already holds are kept, not cleared.
    ''' </summary>
    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String,
                                                               ByVal tipoOggetto As String,
                                                               ByVal bTemporaneo As Boolean,
                                                               ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio) As Boolean
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, "", "", False, bTemporaneo, informazioniFascicolazione)
    End Function
    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String,
                                                               ByVal tipoOggetto As String,
                                                               ByVal serie As String,
                                                               ByVal registro As String,
                                                               ByVal bSerieRegistro As Boolean,
                                                               ByVal bTemporaneo As Boolean,
                                                               ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio) As Boolean
        ' Adds the defaults bForzaCollegamentoFascicoloPrimaNota False and no search object
        ' (Nothing).
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, serie, registro, bSerieRegistro, bTemporaneo, False, informazioniFascicolazione, Nothing)
    End Function
    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String,
                                                               ByVal tipoOggetto As String,
                                                               ByVal serie As String,
                                                               ByVal registro As String,
                                                               ByVal bSerieRegistro As Boolean,
                                                               ByVal bTemporaneo As Boolean,
                                                               ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean,
                                                               ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio) As Boolean

        ' Adds only the search-object default, Nothing, before reaching the full implementation.
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, serie, registro, bSerieRegistro, bTemporaneo, bForzaCollegamentoFascicoloPrimaNota, informazioniFascicolazione, Nothing)

    End Function
    ''' <summary>
    ''' Full implementation of the overload chain; informazioniFascicolazioneRicerca is ByRef, so an
    ''' object set by the SDK reaches the caller, and this class always passes Nothing as the SDK's
    ''' second argument.
    ''' </summary>
    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String,
                                                              ByVal tipoOggetto As String,
                                                              ByVal serie As String,
                                                              ByVal registro As String,
                                                              ByVal bSerieRegistro As Boolean,
                                                              ByVal bTemporaneo As Boolean,
                                                              ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean,
                                                              ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                              ByRef informazioniFascicolazioneRicerca As Utility.ClsBusSalvataggio) As Boolean

        Dim strErrore As String = ""
        Try
            If Not Me("EseguiFascicolazioneAutomatica") Then Return False
            informazioniFascicolazione.UtenteBUS = oApp.User.Nome
            informazioniFascicolazione.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniFascicolazione.DittaBUS = Entity.strDittaCorrente
            informazioniFascicolazione.CodiceOggetto = oggetto
            informazioniFascicolazione.TipoOggetto = tipoOggetto
            ' Only with bSerieRegistro True are Serie and Registro overwritten; otherwise the
            ' values already in the object go to the SDK unchanged.
            If bSerieRegistro = True Then
                informazioniFascicolazione.Serie = serie
                informazioniFascicolazione.Registro = registro
            End If
            If Not objSdk.SDKFascicolazioneAutomatica(informazioniFascicolazione, Nothing, informazioniFascicolazioneRicerca, bTemporaneo, bForzaCollegamentoFascicoloPrimaNota, strErrore) Then
                ' Unlike the probe methods, the failure message is always shown, with a generic
                ' text when neither strErrore nor the queued error list explains the failure.
                If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore().Count = 0 Then
                    strErrore = "Errore in fase di fascicolazione automatica"
                End If
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Opening the automatic folder takes two SDK calls in order: the check yields the folder id
    ''' bound to the object, and the open call needs that id. If the check fails, the open call is
    ''' never made.
    ''' </summary>
    Public Overridable Function VisualizzaFascicoloAutomatico(ByVal oggetto As String,
                                                              ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""
        Dim idFascicolo As Integer = 0
        Dim codNodo As String = ""
        Try
            If Not Me("VisualizzaFascicoloAutomatico") Then Return False
            informazioniFascicolazione.UtenteBUS = oApp.User.Nome
            informazioniFascicolazione.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniFascicolazione.DittaBUS = Entity.strDittaCorrente
            informazioniFascicolazione.CodiceOggetto = oggetto

            ' idFascicolo starts at 0 and is filled by this call before it is handed to
            ' SDKApriFascicoloAutomatico.
            If Not objSdk.SDKCheckFascicoloAutomaticoAssociato(informazioniFascicolazione, idFascicolo, codNodo, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            If Not objSdk.SDKApriFascicoloAutomatico(informazioniFascicolazione, idFascicolo, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns True even when Test_BusinessFile is False, so closing a form is not blocked by the
    ''' integration being off.
    ''' </summary>
    Public Overridable Function ChiusuraForm() As Boolean
        Try
            If Not Test_BusinessFile() Then Return True
            ' The SDK object is closed and disposed only outside single-instance mode
            ' (bIstanzaSingolaBF False). SDK_ChiudiForm runs before Dispose, and the field is
            ' cleared so later calls see no instance.
            If objSdk IsNot Nothing AndAlso Me.bIstanzaSingolaBF = False Then
                objSdk.SDK_ChiudiForm()
                objSdk.Dispose()
                objSdk = Nothing
            End If
            ' Clears oCleComm.lastFormAperta only if it still points at this object's calling
            ' form, leaving a reference to any other form alone.
            If Me.FormChiamante Is oCleComm.lastFormAperta Then
                oCleComm.lastFormAperta = Nothing
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Prints a barcode through the report engine of the calling form's menu; returns False when
    ''' there is no calling form, when ReportPEInit returns Nothing, or after an exception.
    ''' </summary>
    Public Overridable Function StampaBarcode(ByVal bGenerico As Boolean, ByVal stringaBarcode As String, ByVal tipoDoc As String, ByVal stringaInfoBarcode As String) As Boolean
        Dim strStmpd As String = ""
        Dim strDBForm As String = ""
        Dim strSelection As String = ""
        Dim ArrRet As Object
        Const strNomeRep As String = "VELTADEX_BarcodeBusinessFile.rpt"
        Dim i As Integer
        Dim j As Integer
        Dim oBaseCompCLE As CLE__MENU = Nothing
        Dim iDestinazione As Short = 0
        Try
            If FormChiamante Is Nothing Then Return False
            oBaseCompCLE = FormChiamante.oMenu
            ' The print-setting name is the form file name with its second character replaced by S
            ' and cut to eight characters: ABCDEFGHIJ becomes A + S + CDEFGH = ASCDEFGH. A name
            ' shorter than eight characters makes Substring throw, and GestException handles it.
            strStmpd = FormChiamante.strNomeFile.Substring(0, 1) + "S" + FormChiamante.strNomeFile.Substring(2, 6)
            ' Generic barcodes always use destination 1 and the generic report form; otherwise the
            ' destination is 1 only when bStampaBarcodeDirettamenteSuCarta is True, else 0.
            If bGenerico = True Then
                strDBForm = "RepVELTADEXBarcodeGen"
                iDestinazione = 1
            Else
                strDBForm = "RepVELTADEXBarcode"
                If bStampaBarcodeDirettamenteSuCarta = True Then
                    iDestinazione = 1
                Else
                    iDestinazione = 0
                End If
            End If
            strSelection = ""
            oBaseCompCLE.oCrpe.LANVEREN_bForceNoViewFormMultireport = True
            'Nelle multiform non apre le form parallele con report che rende invisibile il blocco del form
            ArrRet = oBaseCompCLE.ReportPEInit(Entity.strDittaCorrente, CType(FormChiamante, Object), strStmpd, strDBForm, tipoDoc, 0, iDestinazione, strNomeRep, False, "Stampa Barcode", False)
            ' The force flag is restored right after init so that it affects only this init call,
            ' and it is restored again in Finally in case init throws.
            RestoreDefaultForceNoViewFormMultireport()
            If ArrRet Is Nothing Then Return False

            ' ArrRet is two-dimensional and each column from 1 to the upper bound is one report
            ' job: row 0 is the id passed to every PE call, row 2 the selection formula, rows 3 to
            ' 12 formula names and rows 13 to 22 their texts. Column 0 is skipped.
            For i = 1 To UBound(ArrRet, 2)
                ' The barcode text and the extended description pass through ConvStrRpt into the
                ' report formulas STRING_TO_ENCODE and DESCR_ESTESA.
                oBaseCompCLE.PESetFormula(CLN__STD.NTSCInt(DirectCast(ArrRet, Array).GetValue(0, i)), "STRING_TO_ENCODE", CLN__STD.ConvStrRpt(stringaBarcode))
                oBaseCompCLE.PESetFormula(CLN__STD.NTSCInt(DirectCast(ArrRet, Array).GetValue(0, i)), "DESCR_ESTESA", CLN__STD.ConvStrRpt(stringaInfoBarcode))
                oBaseCompCLE.PESetSelectionFormula(CLN__STD.NTSCInt(DirectCast(ArrRet, Array).GetValue(0, i)), FormChiamante.CrpeResolveFormula(CType(FormChiamante, Object), CStr(DirectCast(ArrRet, Array).GetValue(2, i)), strSelection))
                'CLE__MULTI.vb (quadri formule) 
                For j = 3 To 12
                    ' Blank formula names are skipped; if row 5 holds a name, its text comes from
                    ' row 15 (j + 10) and is resolved against the calling form with an empty
                    ' selection.
                    If Trim(CStr(DirectCast(ArrRet, Array).GetValue(j, i))) <> "" Then
                        oBaseCompCLE.PESetFormula(CLN__STD.NTSCInt(DirectCast(ArrRet, Array).GetValue(0, i)),
                                                  CStr(DirectCast(ArrRet, Array).GetValue(j, i)),
                                                  FormChiamante.CrpeResolveFormula(CType(FormChiamante, Object), CStr(DirectCast(ArrRet, Array).GetValue(j + 10, i)),
                                                                     ""))
                    End If
                Next
                ' Each job is sent with ReportPEVai only after all of its formulas and its
                ' selection have been set.
                oBaseCompCLE.ReportPEVai(CLN__STD.NTSCInt(DirectCast(ArrRet, Array).GetValue(0, i)))
            Next i
            ' bBarcodeStampato is set only when every job has gone through without an exception.
            bBarcodeStampato = True
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try
    End Function
    ''' <summary>
    ''' Stamps the object with Provenienza 3 and hands the barcode string and bMantieniFile to the
    ''' SDK. The message is optional, with a generic fallback text when the SDK gives none and no
    ''' error is queued.
    ''' </summary>
    Public Overridable Function ArchiviazioneTramiteBarcodeGenerici(ByVal bVisMsgArchConBarcodeNonPossibile As Boolean,
                                                                    ByVal bMantieniFile As Boolean,
                                                                    ByVal barcode As String,
                                                                    ByVal oggetto As String,
                                                                    ByVal tipoOggetto As String,
                                                                    ByVal serie As String,
                                                                    ByVal registro As String,
                                                                    ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""
        Try
            If Not Me("ArchiviazioneTramiteBarcodeGenerici") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = CType(3, Utility.enumTipoProvenienza)
            If Not objSdk.[SDKArchiviazioneTramiteBarcodeGenerici](informazioniSalvataggio,
                                                                   barcode,
                                                                   bMantieniFile,
                                                                   strErrore) Then
                If bVisMsgArchConBarcodeNonPossibile Then
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore().Count = 0 Then
                        strErrore = "Errore in fase di archiviazione tramite barcode generici"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Reports errors only through strErrori, never through GestMessaggi or GestException. Success
    ''' needs both a True result from the SDK and a non-blank pathFileEstratto.
    ''' </summary>
    Public Overridable Function EstraiFileOriginarioDaFileFirmato(ByVal pathFileFirmato As String, ByRef pathFileEstratto As String, ByRef strErrori As String) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then Return False
            Try
                If Not objSdk.SDK_EstraiFileOriginarioDaFileFirmato(pathFileFirmato, pathFileEstratto, strErrori) Then
                    Return False
                End If
                ' A True result with a blank path still counts as a failure; the explanation is
                ' put before whatever the SDK wrote to strErrori, separated by CR LF.
                If pathFileEstratto.Trim() = "" Then
                    strErrori = "Il sistema non è riuscito ad estrarre il file originale dal file firmato" & Chr(13) & Chr(10) & strErrori
                    Return False
                End If
            Catch ex As Exception
                ' The inner catch tags SDK exceptions with the function name. The outer catch
                ' covers IstanziaOggettoSdk and, after setting strErrori, falls through to the
                ' default False.
                strErrori = "ERRORE LATO BUSINESSFILE: funzione SDK_EstraiFileOriginarioDaFileFirmato " & Chr(13) & Chr(10) & ex.ToString()
                Return False
            End Try
            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function
    ''' <summary>
    ''' Delegates with newLayout False.
    ''' </summary>
    Public Overridable Function GetPathXSLT(ByVal pathXml As String) As String
        Return GetPathXSLT(pathXml, False)
    End Function
    ''' <summary>
    ''' IstanziaOggettoSdk must succeed even though the path comes from a Shared method on
    ''' ClsIntegrazioneSdk; any failure yields an empty string.
    ''' </summary>
    Public Overridable Function GetPathXSLT(ByVal pathXml As String, ByVal newLayout As Boolean) As String
        Try
            If Not IstanziaOggettoSdk() Then Return ""
            Return Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.GetPathXSLT(pathXml, newLayout)
        Catch ex As Exception
            GestException(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Overload chain for batch archiving. Versions without an objSdk argument use the objSdk
    ''' field, the category code defaults to 0, the returned document id is discarded and
    ''' bMantieniFile defaults to False.
    ''' </summary>
    Public Overridable Function ArchiviazioneBatch(oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String,
                                          ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                          ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, 0, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function ArchiviazioneBatch(oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String, codiceCategoria As Integer, ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, codiceCategoria, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function ArchiviazioneBatch(objSdk As Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk, oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String,
                                        ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                        ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, 0, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function ArchiviazioneBatch(objSdk As Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk, oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String, codiceCategoria As Integer,
                                        ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                        ByRef strErrori As String) As Boolean

        ' idDocumentoRet is a local here, so the document id written by the SDK is dropped for
        ' callers of this overload.
        Dim idDocumentoRet As Integer = 0
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, codiceCategoria, informazioniSalvataggio, idDocumentoRet, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function ArchiviazioneBatch(objSdk As Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk, oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String, codiceCategoria As Integer,
                                        ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                        ByRef idDocumentoRet As Integer,
                                        ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, codiceCategoria, False, informazioniSalvataggio, idDocumentoRet, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Full implementation with no Me gate and no GestMessaggi call, so SDK failures reach the
    ''' caller only through False and strErrori. The objSdk parameter hides the field of the same
    ''' name, which lets a caller archive with another SDK instance.
    ''' </summary>
    Public Overridable Function ArchiviazioneBatch(objSdk As Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk, oggetto As String, tipoOggetto As String, serie As String, registro As String, pathFileDaArchiviare As String, codiceCategoria As Integer, bMantieniFile As Boolean,
                          ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                          ByRef idDocumentoRet As Integer,
                          ByRef strErrori As String) As Boolean

        Try
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            ' Provenienza is 0 here, while the barcode methods set 3.
            informazioniSalvataggio.Provenienza = CType(0, Utility.enumTipoProvenienza)

            ' The file is passed with the category code (0 from the shorter overloads) and
            ' bMantieniFile, and the SDK writes the new document id into idDocumentoRet.
            If Not objSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathFileDaArchiviare, False, codiceCategoria, False, bMantieniFile, idDocumentoRet, strErrori) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Downloads the files linked to the object into a new folder and returns both the folder and
    ''' the list of paths through ByRef arguments; the three bSolo flags are forwarded to narrow
    ''' which files are fetched.
    ''' </summary>
    Public Overridable Function GetFileCollegati(ByVal oggetto As String,
                                                                   ByVal tipoOggetto As String,
                                                                   ByVal serie As String,
                                                                   ByVal registro As String,
                                                                   ByVal bSoloFileOggettoPrincipale As Boolean,
                                                                   ByVal bSoloArchAutomatica As Boolean,
                                                                   ByVal bSoloArchBarcode As Boolean,
                                                                   ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                                                   ByRef cartellaSalvataggio As String,
                                                                   ByRef pathFileRet As List(Of String)) As Boolean

        Dim strErrore As String = ""

        Try
            If Not Me("GetFileCollegati") Then Return False
            ' The folder under oApp.AscDir is named from the current time as two-digit day, month,
            ' year, hour, minute and second, so two calls within the same second share one folder.
            ' CreateDirectory does nothing if the folder already exists, and the folder stays even
            ' if the SDK call fails.
            cartellaSalvataggio = Path.Combine(oApp.AscDir, DateTime.Now.ToString("ddMMyyHHmmss"))
            Directory.CreateDirectory(cartellaSalvataggio)

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            If Not objSdk.SDK_ScaricaFile_ByBusF(informazioniSalvataggio, cartellaSalvataggio, bSoloFileOggettoPrincipale, bSoloArchAutomatica, bSoloArchBarcode, pathFileRet, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens the workflow console for the given company code. With Or rather than OrElse both
    ''' conditions are evaluated, and the method exits if the gate fails or
    ''' bVisualizzaTastoArchiviazione is False.
    ''' </summary>
    Public Overridable Sub ConsolleWorkFlow(ByVal codditt As String)
        Dim codiceOggetto As String = ""
        Try
            If Not Me("ConsolleWorkFlow") Or Not Me.bVisualizzaTastoArchiviazione Then Exit Sub

            ' On failure the SDK's output in codiceOggetto, which starts empty, becomes the
            ' message of an NTSException that the catch hands to GestException.
            If Not objSdk.SDK_ConsolleWorkFlow(DirectCast(oApp.Db, CLA__DBAS).Nome, codditt, oApp.User.Nome, codiceOggetto) Then
                Throw New NTSException(codiceOggetto)
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the category description for nCodice, or an empty string when the SDK cannot be set
    ''' up, the lookup fails or an exception occurs; the last two jump to uscita.
    ''' </summary>
    Public Overridable Function GetCategoriaByCodice(ByVal utente As String, ByVal nCodice As Integer) As String
        Dim strErrMessage As String = ""
        Dim objCat As Object = Nothing

        Try
            If Not IstanziaOggettoSdk() Then Return ""
            ' objCat is declared As Object, so DescCategoria is resolved late-bound at run time.
            objCat = New Lanveren.Sdk.IntegrazioneSdk.Categorie
            If objSdk.SDK_Gestione_GetCategoriaByCodice(utente, objSdk.DittaBusinessFile, nCodice, objCat, strErrMessage) Then
                Return objCat.DescCategoria
            Else
                GoTo uscita
            End If
        Catch ex As Exception
            GestException(ex)
            GoTo uscita
        Finally
            ' Finally runs on every path, including both early Returns, and resets
            ' SetDisabilitaControlliDocFascicoli to False whenever an SDK instance exists.
            If objSdk IsNot Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
        End Try
uscita:
        Return ""
    End Function

    ''' <summary>
    ''' Calls VisualizzaFormBF only when bPrimaNotaAperturaBFDopoSalvataggio is True; exceptions,
    ''' including one raised when objSdk is Nothing, are caught and discarded without any message.
    ''' </summary>
    Public Overridable Sub PortaBFInPrimoPiano()
        Try
            If Me.bPrimaNotaAperturaBFDopoSalvataggio = True Then
                objSdk.VisualizzaFormBF()
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
