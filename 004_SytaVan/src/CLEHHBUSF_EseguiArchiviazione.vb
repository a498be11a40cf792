' Passes document records between a business object and an SDK integration object. Nearly every
' working overload copies the user name, the database name from oApp.Db, a company code and the
' object keys into a Utility.ClsBusSalvataggio, then makes one ClsIntegrazioneSdk call with it.
' Shorter overloads fill in defaults before forwarding: the current company from
' Entity.strDittaCorrente, False flags, or a Nothing mapping row. The SDK reports failures through
' a ByRef error string, which the method usually shows through GestMessaggi before returning
' False. An exception goes to GestException, and the function then reaches End Function with no
' Return, so it yields False.
Imports System.Runtime.ExceptionServices
Imports System.Security
Imports Lanveren.BusinessObject.Utilities
Imports SytaVan.CLDBImpostazioniBusinessObj
Imports Lanveren.Sdk.IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Forwards to the full overload with showBfModalDialog set to False.
    ''' </summary>
    Public Overridable Function EseguiInserimentoDaSdk(objSdk As ClsIntegrazioneSdk, utenteBusiness As String, codAziendaBusiness As String,
                                                       dittaBusiness As String, oggetto As String, tipoOggetto As String, serie As String,
                                                       registro As String, dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                       handleForm As Integer, ByRef strErrori As String) As Boolean
        Return Me.EseguiInserimentoDaSdk(objSdk, utenteBusiness, codAziendaBusiness, dittaBusiness, oggetto, tipoOggetto,
                                         serie, registro, dataRowPerMappatura, informazioniSalvataggio, handleForm, False, strErrori)
    End Function

    ''' <summary>
    ''' Unlike the other methods, this one works on the objSdk instance passed in rather than the
    ''' class member of the same name. The company, user and database values come from the caller
    ''' instead of oApp.
    ''' </summary>
    Public Overridable Function EseguiInserimentoDaSdk(objSdk As ClsIntegrazioneSdk, utenteBusiness As String, codAziendaBusiness As String,
                                                       dittaBusiness As String, oggetto As String, tipoOggetto As String, serie As String,
                                                       registro As String, dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                       handleForm As Integer, showBfModalDialog As Boolean, ByRef strErrori As String) As Boolean

        Try
            informazioniSalvataggio.UtenteBUS = utenteBusiness
            informazioniSalvataggio.AziendaBus = codAziendaBusiness
            informazioniSalvataggio.DittaBUS = dittaBusiness
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.DataRowMappatura = dataRowPerMappatura
            ' Provenienza is Standard here; the automatic paths further down set Servizio instead.
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Standard

            ' The flag is set on the SDK object before the call, and nothing in this file sets it
            ' back afterwards.
            objSdk.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore = True
            If Not objSdk.SDKIndicizzazione(informazioniSalvataggio, showBfModalDialog, strErrori) Then
                ' A generic text is used only when the SDK left strErrori empty and no messages
                ' are queued in GetListaMessaggiErrore. This keeps a more specific error already
                ' collected from being replaced.
                If String.IsNullOrEmpty(strErrori) AndAlso GetListaMessaggiErrore.Count = 0 Then
                    strErrori = "Errore in fase di archiviazione documenti"
                End If
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True
        Catch ex As Exception
            ' After GestException the Try block ends without a Return, so the Boolean result is
            ' False.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Forwards with Nothing as the mapping row, so DataRowMappatura is set to Nothing further
    ''' down.
    ''' </summary>
    Public Overridable Function VisualizzazioneDaSdk(oggetto As String, tipoOggetto As String, serie As String,
                                                     registro As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Return Me.VisualizzazioneDaSdk(oggetto, tipoOggetto, serie, registro, Nothing, informazioniSalvataggio)

    End Function

    Public Overridable Function VisualizzazioneDaSdk(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                     dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Fills in the company code from Entity.strDittaCorrente.
        Return Me.VisualizzazioneDaSdk(oggetto, tipoOggetto, Entity.strDittaCorrente, serie, registro, dataRowPerMappatura, informazioniSalvataggio)

    End Function

    ''' <summary>
    ''' Works with the two shorter overloads above, which supply defaults for the mapping row and
    ''' the company code.
    ''' </summary>
    Public Overridable Function VisualizzazioneDaSdk(oggetto As String, tipoOggetto As String, codditt As String, serie As String, registro As String,
                                                     dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrori As String = ""

        Try
            ' The class's default indexer is queried with the method name. A False result ends the
            ' call before informazioniSalvataggio is touched.
            If Not Me("VisualizzazioneDaSdk") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            ' CType throws if oApp.Db is not a CLA__DBAS; the Catch below then makes the function
            ' return False.
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = codditt
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.DataRowMappatura = dataRowPerMappatura

            objSdk.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore = True
            ' In the IsSBC branch, the SDK only returns the found documents as a dictionary of
            ' integer lists, and AperturaVisualizzatoreSbc opens them. In the other branch,
            ' SDKRicerca is given just the save info and the error string.
            If IsSBC() Then
                'chiamata a sbc
                Dim dictListaDocumenti As Dictionary(Of Integer, List(Of Integer)) = Nothing
                If Not objSdk.SDK_Ricerca(informazioniSalvataggio, dictListaDocumenti, strErrori) Then
                    If String.IsNullOrEmpty(strErrori) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrori = "Errore in fase di visualizzazione documenti"
                    End If
                    GestMessaggi("", True, strErrori)
                    Return False
                End If
                ' Any failure inside AperturaVisualizzatoreSbc is already handled there, so no
                ' further message is shown here.
                If Not AperturaVisualizzatoreSbc(codditt, dictListaDocumenti) Then
                    Return False
                End If
            Else
                If Not objSdk.SDKRicerca(informazioniSalvataggio, strErrori) Then
                    If String.IsNullOrEmpty(strErrori) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrori = "Errore in fase di visualizzazione documenti"
                    End If
                    GestMessaggi("", True, strErrori)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The list items are passed unchanged: no user, company or key fields are filled in. The
    ''' caller must prepare each ClsBusSalvataggio, and this overload has no IsSBC branch.
    ''' </summary>
    Public Overridable Function VisualizzazioneDaSdk(ByRef ListInformazioniSalvataggio As List(Of Utility.ClsBusSalvataggio)) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("VisualizzazioneDaSdk") Then Return False

            objSdk.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore = True
            'chiamata a sdk
            If Not objSdk.SDKRicerca(ListInformazioniSalvataggio, strErrori) Then
                If String.IsNullOrEmpty(strErrori) AndAlso GetListaMessaggiErrore.Count = 0 Then
                    strErrori = "Errore in fase di visualizzazione documenti"
                End If
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Passes the dictionary in ctlPar1 and True in ctlPar2 of a CLE__CLDP, then opens the
    ''' FRMQQVIBF child through the menu object with the given company code. The result is True
    ''' whenever RunChild returns without throwing, because its outcome is not checked.
    ''' </summary>
    Public Overridable Function AperturaVisualizzatoreSbc(codditt As String, lstListaDocumenti As Dictionary(Of Integer, List(Of Integer))) As Boolean

        Try
            Dim objPar1 = New CLE__CLDP()
            objPar1.ctlPar1 = lstListaDocumenti
            objPar1.ctlPar2 = True
            CType(oApp.oMenu, CLE__MENU).RunChild("SytaVan", "FRMQQVIBF", "", codditt, "", "BNQQVIBF", objPar1, "", False, True)
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the shared SDKGetMinValueBN, so it does not depend on the objSdk instance.
    ''' IdArchRighePerDocNuovi is handed to it together with the error string.
    ''' </summary>
    Public Overridable Function GetIdArchRighePerDocNuovi() As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("GetIdArchRighePerDocNuovi") Then Return False

            ' No fallback text here: if the SDK returns False with an empty strErrori,
            ' GestMessaggi receives the empty string.
            If Not ClsIntegrazioneSdk.SDKGetMinValueBN(IdArchRighePerDocNuovi, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The three dictionaries go straight through to the instance method on objSdk. This class does
    ''' not check their keys or contents.
    ''' </summary>
    Public Overridable Function AggiornamentoMassivoValoriBusSalvataggioDoc_Insert(filtriUpdate As Dictionary(Of String, Object),
                                                                                   filtriWhere As Dictionary(Of String, Object),
                                                                                   filtriInsert As Dictionary(Of String, Object)) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("AggiornamentoMassivoValoriBusSalvataggioDoc_Insert") Then Return False

            If Not objSdk.SDKAggiornamentoMassivoBusSalvataggioDoc_Insert(filtriUpdate, filtriWhere, filtriInsert, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as the _Insert variant, but it calls the shared ClsIntegrazioneSdk method with
    ''' no insert filter, instead of going through objSdk.
    ''' </summary>
    Public Overridable Function AggiornamentoMassivoValoriBusSalvataggioDoc(filtriUpdate As Dictionary(Of String, Object), filtriWhere As Dictionary(Of String, Object)) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("AggiornamentoMassivoValoriBusSalvataggioDoc") Then Return False

            If Not ClsIntegrazioneSdk.SDKAggiornamentoMassivoBusSalvataggioDoc(filtriUpdate, filtriWhere, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Only user, database, company and object code are overwritten. Tipo, serie, registro and the
    ''' mapping row keep whatever values the caller put in informazioniSalvataggio. The SDK returns
    ''' its results through the ByRef dtBusSalvataggio.
    ''' </summary>
    Public Overridable Function RicercaBusSalvataggioDoc(bSoloPrincipale As Boolean, oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef dtBusSalvataggio As DataTable) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("RicercaBusSalvataggioDoc") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKBusDocRicerca(informazioniSalvataggio, strErrori, dtBusSalvataggio, bSoloPrincipale) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function AggiornaDati(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Forwards with bAggiornaMappatura set to False.
        Return Me.AggiornaDati(oggetto, informazioniSalvataggio, False)

    End Function

    Public Overridable Function AggiornaDati(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                             bAggiornaMappatura As Boolean) As Boolean
        Dim strErrori As String = ""

        Try
            ' Or does not short-circuit, so
            ' IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive is evaluated even when
            ' the indexer check already failed. Either one being False returns False.
            If Not Me("AggiornaDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKAggiornaDati(informazioniSalvataggio, bAggiornaMappatura, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The CancellaDati overloads all end in the four-argument version. A missing company code
    ''' defaults to Entity.strDittaCorrente and a missing bDelFirmato defaults to False.
    ''' </summary>
    Public Overridable Function CancellaDati(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                             bDelFirmato As Boolean) As Boolean

        Return Me.CancellaDati(oggetto, Entity.strDittaCorrente, informazioniSalvataggio, bDelFirmato)

    End Function

    Public Overridable Function CancellaDati(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Return Me.CancellaDati(oggetto, Entity.strDittaCorrente, informazioniSalvataggio)

    End Function

    Public Overridable Function CancellaDati(oggetto As String, codditt As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Return Me.CancellaDati(oggetto, codditt, informazioniSalvataggio, False)

    End Function

    ''' <summary>
    ''' The SDK's second argument is always False from this path; only bDelFirmato varies.
    ''' </summary>
    Public Overridable Function CancellaDati(oggetto As String, codditt As String, informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                             bDelFirmato As Boolean) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("CancellaDati") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = codditt
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCancellaDati(informazioniSalvataggio, False, bDelFirmato, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills the same four fields as CancellaDati, but always uses the current company and calls
    ''' the SDK's non-owner delete.
    ''' </summary>
    Public Overridable Function CancellaDatiNonProprietari(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("CancellaDatiNonProprietari") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCancellaDatiNonProprietari(informazioniSalvataggio, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same field set as CancellaDatiNonProprietari, followed by the SDK's association-key change.
    ''' </summary>
    Public Overridable Function CambiaChiaviAssociazione(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("CambiaChiaviAssociazione") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCambiaChiaviAssociazioni(informazioniSalvataggio, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Besides the usual four fields, it copies tipo, serie and registro, because SDKMappatura
    ''' works on the full key. The mapping row is left as the caller set it.
    ''' </summary>
    Public Overridable Function AggiornamentoMappatura(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                       informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrori As String = ""

        Try
            If Not Me("AggiornamentoMappatura") Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro

            If Not objSdk.SDKMappatura(informazioniSalvataggio, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Forwards with bArchiviazioneMassiva False. The local exists only to have a named value to
    ''' pass.
    ''' </summary>
    Public Overridable Function ArchiviazioneAutomaticaPossibile(oggetto As String, tipoOggetto As String, serie As String, registro As String, ByRef categoria As Integer) As Boolean

        Dim bArchiviazioneMassiva As Boolean = False

        Return ArchiviazioneAutomaticaPossibile(oggetto, tipoOggetto, serie, registro, categoria, bArchiviazioneMassiva)

    End Function

    ''' <summary>
    ''' Builds its own ClsBusSalvataggio and asks the SDK for the categories linked to the object.
    ''' The first one goes into the ByRef categoria, and an optional confirmation question follows.
    ''' iStep counts the stages reached so that the catch-all message can show where an exception
    ''' happened.
    ''' </summary>
    Public Overridable Function ArchiviazioneAutomaticaPossibile(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                                 ByRef categoria As Integer, bArchiviazioneMassiva As Boolean) As Boolean
        Dim strErrori As String = ""
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim strErrori_ As String = ""
        Dim lstCategorieAssociare As List(Of Integer) = Nothing

        Dim validaLevelGetSetting As String = ""
        Dim iStep As Short = 0

        Dim bArchEffLotti As Boolean = False
        Dim bAggiornaArchPrec As Boolean = False

        Try
            ' Nothing is filled in or shown when the automatic-archiving module check fails; the
            ' result is simply False.
            If Not IsModuloIntegrazioneAbilitatoArchivAutomatica() Then Return False

            iStep += 1

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            ' Provenienza Servizio marks this query as coming from the automatic path, unlike the
            ' Standard used by the interactive insert.
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Servizio
            iStep += 1
            'se l'oggetto ha categoria configurata
            If Not objSdk.SDKGetCategorieAssociate(informazioniSalvataggio, False, lstCategorieAssociare, bArchiviazioneMassiva, bAggiornaArchPrec, bArchEffLotti, strErrori_) Then
                iStep += 1
                ' When bVisMsgBusFileNoMappatura is off, a failed category lookup returns False
                ' silently. This lets callers treat an object with no configuration as a normal
                ' outcome.
                If bVisMsgBusFileNoMappatura Then
                    iStep += 1
                    If String.IsNullOrEmpty(strErrori_) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrori_ = "Errore in fase di archiviazione automatica"
                    End If
                    GestMessaggi("", True, strErrori_)
                End If
                Return False
            End If

            ' A successful call that yields Nothing or an empty list also means no automatic
            ' archiving, and categoria is left unchanged.
            If lstCategorieAssociare Is Nothing OrElse lstCategorieAssociare.Count = 0 Then Return False

            'se l'oggetto ha categoria configurata
            categoria = lstCategorieAssociare(0)

            ' A failed registry read sets strErrori to "N", which keeps the confirmation question
            ' below from appearing.
            If Not GetValoreStringaRegistroLocalMachine("SOFTWARE\" & GetNomeKeyRegistroLanveRen(), "ConfermaArchiviazioneAutomatica", validaLevelGetSetting, strErrori) Then
                strErrori = "N"
            End If

            iStep += 1
            ' The question is asked only when strErrori reads "S" in any letter case,
            ' bSaltaMsgArchAutomaticaBF is off and oApp.Batch is False. AndAlso makes sure
            ' GestMessaggi runs only when all three hold. A "NO" reply returns False, while any
            ' other reply falls through to True.
            If strErrori.ToUpper() = "S" AndAlso Not bSaltaMsgArchAutomaticaBF AndAlso Not oApp.Batch AndAlso
                GestMessaggi("MSG_YESNO", False, "Confermi l'archiviazione automatica di Business File?").RetValue = "NO" Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            ' iStep shows the stage reached. If SDKGetCategorieAssociate throws, iStep is 2; if
            ' the confirmation prompt throws after a successful lookup, iStep is 3; if an
            ' exception happens while the failure message is being built, iStep is 4.
            MsgBox("Errore su ArchiviazioneAutomaticaPossibile() riga" & iStep.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Archives just nomeFile(0) through the SDK's simulated manual archiving. An empty array
    ''' throws on that index and ends in the Catch with False.
    ''' </summary>
    Public Overridable Function EseguiArchiviazioneAutomaticaConsolle(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                                      informazioniSalvataggio As Utility.ClsBusSalvataggio, codCategoria As Long,
                                                                      nomeFile As String(), bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
        Dim strFile As String

        Try
            If Not Me("EseguiArchiviazioneAutomaticaConsolle") Then Return False
            strFile = nomeFile(0)

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Standard

            Dim val As String
            ' The category comes from the TNET_CodCategoriaVerbali setting and replaces the
            ' codCategoria argument. The argument is ByVal, so the caller never sees the new
            ' value, and bArchiviazioneMassiva is not used on this path.
            val = ocldBase.GetSettingBus("BEHHBUSF", "OPZIONI", ".", "TNET_CodCategoriaVerbali", " ", " ", "0")
            ' The default "0" means the key is unset. The thrown NTSException is caught below, so
            ' the caller gets False after GestException.
            If val = "0" Then
                Throw New NTSException("chiave di registro 'BEHHBUSF', 'OPZIONI', 'TNET_CodCategoriaVerbali' non impostata")
            End If
            ' CLng throws on a non-numeric setting, and CInt further down throws if the value
            ' exceeds Int32. Both cases end in the Catch.
            codCategoria = CLng(val)


            ' On failure no message is shown; the SDK's text is left in the ByRef strErrore for
            ' the caller.
            If Not objSdk.SDKArchiviazioneManualeSimulata(informazioniSalvataggio, strFile, CInt(codCategoria), True, strErrore) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function EseguiArchiviazioneAutomatica(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                              informazioniSalvataggio As Utility.ClsBusSalvataggio, codCategoria As Long,
                                                              nomeFile As String(), bArchiviazioneMassiva As Boolean,
                                                              ByRef strErrore As String) As Boolean

        ' Forwards with bEseguiAggiornaAttributiFeXml set to False.
        Return Me.EseguiArchiviazioneAutomatica(
            oggetto, tipoOggetto, serie, registro, informazioniSalvataggio, codCategoria, nomeFile, bArchiviazioneMassiva, False, strErrore)

    End Function

    ''' <summary>
    ''' Checks whether the object already has automatically archived files. If it has none, each
    ''' file is indexed; if it has some, the old records are rewritten one for one. Interactive
    ''' messages are suppressed when bArchiviazioneMassiva is True, but strErrore is still filled
    ''' for the caller.
    ''' </summary>
    Public Overridable Function EseguiArchiviazioneAutomatica(oggetto As String, tipoOggetto As String, serie As String, registro As String,
                                                              informazioniSalvataggio As Utility.ClsBusSalvataggio, codCategoria As Long,
                                                              nomeFile As String(), bArchiviazioneMassiva As Boolean,
                                                              bEseguiAggiornaAttributiFeXml As Boolean, ByRef strErrore As String) As Boolean

        Dim iFileMax As Short = 0 'file nel nuovo multireport
        Dim iFileVecchi As Short = 0
        Dim lstIdOggettoMedVecchi As List(Of Integer) = Nothing

        Dim bIsFirmaEffettuata As Boolean = False
        Dim bExistsFilesInLotti As Boolean = False

        Dim bExistsLottiFirmati As Boolean = False

        Dim dictNomeFile As Dictionary(Of Integer, String) = Nothing
        Dim idObjId As Integer


        Try
            If Not Me("EseguiArchiviazioneAutomatica") Then Return False

            ' UBound gives the highest index, not the length. For a four-element array iFileMax is
            ' 3, and the loops below use only indices 0 to 2.
            iFileMax = UBound(nomeFile)

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Servizio

            ' Besides the list of old record IDs, the SDK call reports whether any old file is
            ' signed, is in lots, or is in signed or closed lots. The checks in the else branch
            ' read these flags.
            If Not objSdk.SDKCheckVecchiFilesArchiviatiAutomaticamente(
                informazioniSalvataggio, CInt(codCategoria), lstIdOggettoMedVecchi, bIsFirmaEffettuata,
                bExistsFilesInLotti, bExistsLottiFirmati, strErrore) Then
                If Not bArchiviazioneMassiva Then
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrore = "Errore in fase di verifica archiviazione automatica già effettuata"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            End If

            ' Assumes the SDK filled the list after a successful call; a Nothing list throws here
            ' and the Catch returns False.
            iFileVecchi = lstIdOggettoMedVecchi.Count

            If iFileVecchi = 0 Then
                ' idObjId is reset to -1 before each call so that a value from the previous file
                ' is not carried over. The loop stops at the first failing file and does not
                ' process the files after it.
                For iFileCorr As Integer = 0 To iFileMax - 1
                    idObjId = -1
                    If Not objSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, nomeFile(iFileCorr), bArchiviazioneMassiva, 0, bEseguiAggiornaAttributiFeXml, idObjId, strErrore) Then
                        If Not bArchiviazioneMassiva Then
                            If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                                strErrore = "Errore in fase di archiviazione automatica"
                            End If
                            GestMessaggi("", True, strErrore)
                        End If
                        Return False
                    End If
                Next
            Else

                ' Old and new counts must match exactly, because old records are later paired with
                ' new files by position. For example, 2 old records and iFileMax 3 gives the
                ' plural message with both numbers, and the method returns False.
                If iFileMax <> iFileVecchi Then
                    If iFileVecchi = 1 Then
                        strErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." &
                        "Questo documento, in origine possedeva 1 solo record archiviato in automatico. " &
                        "L'attuale configurazione multireport prevede solo l'archiviazione di " & CStr(iFileMax) & " documento/i." & Environment.NewLine &
                        "Procedere con l'archiviazione manuale."
                    Else
                        strErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." &
                        "Questo documento, in origine possedeva " & CStr(iFileVecchi) & " record archiviati in automatico. " &
                        "L'attuale configurazione multireport prevede solo l'archiviazione di " & CStr(iFileMax) & " documento/i." & Environment.NewLine &
                        "Procedere con l'archiviazione manuale."
                    End If
                    If Not bArchiviazioneMassiva Then
                        GestMessaggi("", False, strErrore)
                    End If
                    Return False

                Else
                    'Giámmai possibile firmare i files già archiviati. Devono essere archiviati da accapo
                    If bIsFirmaEffettuata Then
                        strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & vbNewLine &
                        "Uno o più file già archiviati in modo automatico risultano firmati digitalmente"
                        If bVisMsgBusFileArchAutoGiaFirmata Then
                            If Not bArchiviazioneMassiva Then
                                GestMessaggi("", False, strErrore)
                            End If
                        End If
                        Return False
                    End If

                    ' With a single old record, only signed or closed lots block. With several
                    ' records, any lot link blocks, including an open one. And and Or evaluate
                    ' both sides, which is harmless here since all operands are plain Booleans.
                    If iFileVecchi = 1 And bExistsLottiFirmati Then
                        strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & vbNewLine &
                        "Uno o più file già archiviati in modo automatico risultano essere associati a lotti chiusi o firmati"
                        If bVisMsgBusFileArchAutoAssociataALotti Then
                            If Not bArchiviazioneMassiva Then
                                GestMessaggi("", False, strErrore)
                            End If
                        End If
                        Return False
                    End If
                    If iFileVecchi > 1 And (bExistsFilesInLotti Or bExistsLottiFirmati) Then
                        strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & vbNewLine &
                        "Uno o più file già archiviati in modo automatico risultano essere associati a lotti aperti, chiusi o firmati"
                        If bVisMsgBusFileArchAutoAssociataALotti Then
                            If Not bArchiviazioneMassiva Then
                                GestMessaggi("", False, strErrore)
                            End If
                        End If
                        Return False
                    End If

                    ' The i-th old record ID is paired with nomeFile(i). A duplicate ID in the
                    ' list makes Dictionary.Add throw, which ends in the Catch with False.
                    dictNomeFile = New Dictionary(Of Integer, String)
                    For i As Integer = 0 To lstIdOggettoMedVecchi.Count - 1
                        dictNomeFile.Add(lstIdOggettoMedVecchi.Item(i), nomeFile(i))
                    Next
                    ' Failure messages on this path, like the count and lot checks above, pass
                    ' False as GestMessaggi's second argument, whereas the generic SDK errors pass
                    ' True.
                    If Not objSdk.SDKAggiornaPrecedenteArchiviazioneAutomatica(informazioniSalvataggio, CInt(codCategoria), dictNomeFile, strErrore) Then
                        If Not bArchiviazioneMassiva Then
                            If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                                strErrore = "Errore in fase di aggiornamento archiviazione automatica"
                            End If
                            GestMessaggi("", False, strErrore)
                        End If
                        Return False
                    End If
                End If 'if iFileMax <> iFileVecchi then
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function AssociazioneTardiva(oggetto As String, informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Forwards to the three-argument overload with False as the last argument.
        Return Me.AssociazioneTardiva(oggetto, informazioniSalvataggio, False)

    End Function

End Class
