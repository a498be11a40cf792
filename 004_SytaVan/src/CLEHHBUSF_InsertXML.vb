' Links saved action records to the business-file archive and imports electronic invoices, both
' purchase and sales, into the business-file tables. The Azioni_ methods share one path: they pass
' a set of gate checks, build save keys into a fresh ClsBusSalvataggio's ListaInfoSalvataggio,
' then hand that object to the inherited routines that file, display or delete it under a fixed
' category string. The InsertXML_ methods first obtain a new general-data id from ocldHhBusF and
' then insert the invoice body under it. InsertXML_Vendita also reads the file itself, handles
' each body in turn and removes what it already wrote if any step fails. The prima nota helpers
' compile a registration model and spread non-deductible VAT over its contra accounts.
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.Sdk.IntegrazioneSdk
Imports System.IO
Imports System.Xml
Imports SytaVan.CLE__BASN
Imports SytaVan.CLEHHCRAR

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Oggetti Base"
#End Region


#Region "Integrazione Business File"

#End Region


    ''' <summary>
    ''' Runs after an action record is saved. Only a non-delete save reaches the event test and
    ''' automatic filing. Every failure or exception ends the sub quietly, with exceptions passed to
    ''' GestException, so callers never see an error from it. The filing information it fills is not
    ''' used after the call.
    ''' </summary>
    Public Overridable Sub Azioni_Salvataggio(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer, ByVal bDelete As Boolean)

        Dim InformazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try

            ' Three gates in a row: if any of them returns False the sub exits without filing
            ' anything.
            If Not CountFunzionalita() Then Exit Sub
            If Not Me("Azioni_Salvataggio") Then
                Exit Sub
            End If

            If Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            ' When bDelete is True nothing happens after the gates; deletion is handled by
            ' Azioni_Cancellazione.
            If Not bDelete Then

                'test se sono soddisfatti tutti gli eventi di business file
                If Not Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra) Then
                    Exit Sub
                End If

                'fascicolazione automatica
                If Not Azioni_FascicolazioneAutomatica(coddAzienda, codditt, CodAzione, CodAnagra, False, InformazioniFascicolazione) Then
                    Exit Sub
                End If

            End If

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when all three steps succeed in order: the keys are built, automatic
    ''' filing is judged possible for category "AZIONI", and it is then carried out. The ByRef
    ''' informazioniFascicolazione is replaced at the start, so on a False result the caller still
    ''' receives the possibly partly filled object. bTemporaneo is passed straight to the execution
    ''' step, and the message flag only to the possibility check.
    ''' </summary>
    Public Overridable Function Azioni_FascicolazioneAutomatica(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer,
                                    ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, Optional ByVal bVisMsgFascicoloNonAutomatico As Boolean = False) As Boolean

        Try

            ' Must exist before the key builder runs, because the keys are written into its
            ' ListaInfoSalvataggio list.
            informazioniFascicolazione = New ClsBusSalvataggio

            'definisco le chiavi per richiamare la fascicolazione
            If Not Azioni_CreazioneChiaviSalvataggio(coddAzienda, codditt, CodAzione, CodAnagra, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            'se fascicolazione automatica non è possibile non faccio niente
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "AZIONI", "", "*", "", bVisMsgFascicoloNonAutomatico) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("AZIONI", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

        ' Reached only after an exception has been handled by GestException.
        Return False

    End Function

    ''' <summary>
    ''' Toolbar command that runs the same event test and automatic filing as a save, then opens the
    ''' dossier tree built from the returned information. Unlike Azioni_Salvataggio, it does not
    ''' call CountFunzionalita or check non-interactive archiving. It passes True so the possibility
    ''' check can show its message.
    ''' </summary>
    Public Overridable Sub Azioni_VisualizzaFascicoloAutomaticoDaToolbar(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)

        Dim InformazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try

            If Not Me("Azioni_VisualizzaFascicoloAutomaticoDaToolbar") Then
                Exit Sub
            End If

            'test se sono soddisfatti tutti gli eventi di business file
            If Not Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra) Then
                Exit Sub
            End If

            'fascicolazione automatica
            If Not Azioni_FascicolazioneAutomatica(coddAzienda, codditt, CodAzione, CodAnagra, False, InformazioniFascicolazione, True) Then
                ' An unsuccessful filing leaves the dossier tree unopened.
                Exit Sub
            End If

            'apre l'albero del fascicolo
            VisualizzaFascicoloAutomatico("AZIONI", InformazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same save keys as the filing path but skips filing. It passes them to
    ''' VisualizzazioneDaSdk with category "AGENTI" and "*" for the two filter arguments.
    ''' </summary>
    Public Overridable Sub Azioni_VisualizzazioneDaToolbarBF(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)

        Dim InformazioniVisualizzazione As ClsBusSalvataggio = Nothing

        Try

            If Not Me("Azioni_VisualizzazioneDaToolbarBF") Then
                Exit Sub
            End If

            'test se sono soddisfatti tutti gli eventi di business file
            If Not Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra) Then
                Exit Sub
            End If

            ' New container whose list the key builder fills in the next step.
            InformazioniVisualizzazione = New ClsBusSalvataggio

            'definisco le chiavi per richiamare la fascicolazione
            If Not Azioni_CreazioneChiaviSalvataggio(coddAzienda, codditt, CodAzione, CodAnagra, InformazioniVisualizzazione.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("AGENTI", "", "*", "*", InformazioniVisualizzazione)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes archived data for an action. No company argument is taken: the database name from
    ''' oApp.Db.Nome is passed in its place, and the keys are built through CLEHHCRAR before
    ''' CancellaDati is called for category "AZIONI". The gates match Azioni_Salvataggio.
    ''' </summary>
    Public Overridable Sub Azioni_Cancellazione(ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)

        Dim InformazioniCancellazione As ClsBusSalvataggio = Nothing

        Try

            If Not CountFunzionalita() Then Exit Sub
            If Not Me("Azioni_Cancellazione") Then
                Exit Sub
            End If

            If Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            ' Fresh container; CancellaDati receives only the keys built into it.
            InformazioniCancellazione = New ClsBusSalvataggio

            'definisco le chiavi per richiamare la cancellazione
            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, CodAzione, CodAnagra, InformazioniCancellazione.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            'cancellazione dati
            CancellaDati("AZIONI", InformazioniCancellazione)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Stores one body of a simplified (1.0.1) invoice as a purchase, type "A". The body is chosen
    ''' by bodyIndex under a newly obtained idDatiGenerali, which the caller gets back ByRef.
    ''' Service messages are added to msgError with a line break, so one string can gather errors
    ''' from several calls. An exception returns False and adds no text.
    ''' </summary>
    Public Overridable Function InsertXML_AcquistoFSM10(ByVal objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByVal bodyIndex As Integer, ByRef idDatiGenerali As Integer, ByRef msgError As String) As Boolean

        Dim tipoFatturaElettr As String = "A"
        Dim msgServizio As String = ""

        Try

            ' Fills idDatiGenerali; the insert below depends on this id.
            If Not ocldHhBusF.Get_IDDatiGenerali(idDatiGenerali, msgServizio) Then
                msgError = msgError & msgServizio & vbCrLf
                Return False
            End If

            If Not ocldHhBusF.Insert_FE_XMLFSM10(objFattElettr, idDatiGenerali, tipoFatturaElettr, bodyIndex, msgServizio) Then
                msgError = msgError & msgServizio & vbCrLf
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Does the same as InsertXML_AcquistoFSM10 for the standard 1.2.1 schema, using Insert_FE_XML
    ''' in place of the simplified insert.
    ''' </summary>
    Public Overridable Function InsertXML_Acquisto(ByVal objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, ByVal bodyIndex As Integer, ByRef idDatiGenerali As Integer,
                                    ByRef msgError As String) As Boolean

        Dim tipoFatturaElettr As String = "A"
        Dim msgServizio As String = ""

        Try

            If Not ocldHhBusF.Get_IDDatiGenerali(idDatiGenerali, msgServizio) Then
                msgError = msgError & msgServizio & vbCrLf
                Return False
            End If
            If Not ocldHhBusF.Insert_FE_XML(objFattElettr, idDatiGenerali, tipoFatturaElettr, bodyIndex, msgServizio) Then
                msgError = msgError & msgServizio & vbCrLf
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Imports a sales invoice file, type "V". It detects the schema version, converts the file to
    ''' a typed object, then for each body gets a new id, reads the total and customer identifiers,
    ''' and finds the customer id. It then writes the document header and the XML data. It stops at
    ''' the first failure and undoes every body already recorded. On success, idDatiGenerali holds
    ''' the id of the last body.
    ''' </summary>
    Public Overridable Function InsertXML_Vendita(ByVal pathFile As String, ByVal idBusinessFile As Integer, ByVal tipOrk As String, ByVal dataFattura As Date,
                                    ByVal codFiscale As String, ByVal partitaIva As String, ByVal numFattElettr As String, ByVal ragSociale As String,
                                    ByVal serie As String, ByVal numDoc As Integer, ByRef idDatiGenerali As Integer, ByRef msgError As String) As Boolean

        Dim versioneFE As ClsVersione.VersioneFatturaElettronica
        Dim contenutoByte As Byte() = Nothing
        Dim objFattElettr As Object = Nothing
        Dim msgErr As String = ""
        Dim arrIdDatiGeneraliBusFile As New List(Of Integer())
        Dim indexBody As Integer = 0
        Dim isOk As Boolean = True
        Dim msgServizio As String = ""
        Dim tipoFatturaElettr As String = "V"
        Dim totImportoDoc As Decimal = 0D
        Dim clienteCaronteID As Integer
        ' Sent unchanged as the document message with every header insert.
        Dim msgDoc = "Archiviazione OK"
        Dim strPartitaIva As String = ""
        Dim strCodiceFiscale As String = ""
        Dim isClienteEstero As Boolean = False
        Dim strStatoIso As String = ""

        Dim extFile As String = ""

        Try

            extFile = Path.GetExtension(pathFile)
            ' The extension is compared in lower case, so ".P7M" and ".Xml" are accepted too.
            If extFile.ToLower = ".p7m" Then

                'estrazione versione xml senza firma digitale
                If Not FattElettr_GetFattElettrFromP7m(pathFile, objFattElettr, contenutoByte, versioneFE, msgErr) Then
                    msgError = msgError & msgErr & vbCrLf
                    Return False
                End If

            ElseIf extFile.ToLower = ".xml" Then

                'estrazione versione xml
                If Not ClsVersione.GetVersioneXmlFatturaElettr(pathFile, versioneFE) Then
                    ' Returns False without adding to msgError when the XML version cannot be
                    ' determined.
                    Return False
                End If
                'recupero contenuto file in array di byte
                contenutoByte = GetUTF8ByteArrayDaFileXml(pathFile)

                ' Parses the raw bytes into the object type that matches the detected version.
                If Not FattElettr_GetObjFattElettrStreamXml(versioneFE, contenutoByte, objFattElettr, msgErr) Then
                    msgError = msgError & msgErr & vbCrLf
                    Return False
                End If
            Else
                ' This branch assigns msgError instead of appending to it, so any earlier text is
                ' replaced.
                msgError = "Estensione " & extFile & " non valida"
                'selezionare file in formato .xml o .p7m
                Return False

            End If

            ' objFattElettr is declared As Object, so FatturaElettronicaBody is resolved at run
            ' time. This works for both schema types; with zero bodies the loop is skipped and
            ' True is returned.
            For indexBody = 0 To objFattElettr.FatturaElettronicaBody.Length - 1
                'ricerca me per max id
                If Not ocldHhBusF.Get_IDDatiGenerali(idDatiGenerali, msgServizio) Then
                    msgError = msgError & msgServizio & vbCrLf
                    isOk = False
                    Exit For
                End If

                'recupero importo totale documento
                If Not GetDatiByFE(versioneFE, objFattElettr, indexBody, totImportoDoc, strPartitaIva, strCodiceFiscale, strStatoIso, isClienteEstero, msgServizio) Then
                    msgError = msgError & msgServizio & vbCrLf
                    isOk = False
                    Exit For
                End If

                'ricerca id cliente
                If Not ocldHhBusF.GetClienteByPartitaIva(strDittaCorrente, strPartitaIva, strCodiceFiscale, isClienteEstero, strStatoIso, clienteCaronteID, msgServizio) Then
                    ' The lookup uses the identifiers read from the file. ImportManualeDocumento
                    ' below also receives the caller's codFiscale, partitaIva and ragSociale.
                    msgError = msgError & msgServizio & vbCrLf
                    isOk = False
                    Exit For
                End If

                'inserimento testata max id
                If Not ocldHhBusF.ImportManualeDocumento(idDatiGenerali, idBusinessFile, strDittaCorrente, tipOrk, dataFattura, codFiscale, partitaIva,
                                                     ragSociale, numFattElettr, serie, numDoc, totImportoDoc, clienteCaronteID, msgDoc, msgServizio) Then

                    msgError = msgError & msgServizio & vbCrLf
                    isOk = False
                    Exit For
                End If
                'array che mi conserva idDatiGen e idBusFile per n-bodies
                arrIdDatiGeneraliBusFile.Add({idDatiGenerali, idBusinessFile})

                ' Only the simplified 1.0.1 version uses the FSM10 insert; every other version
                ' goes through Insert_FE_XML.
                If versioneFE = ClsVersione.VersioneFatturaElettronica.FatturaElettronicaSemplificata1_0_1 Then
                    If Not ocldHhBusF.Insert_FE_XMLFSM10(objFattElettr, idDatiGenerali, tipoFatturaElettr, indexBody, msgServizio) Then
                        msgError = msgError & msgServizio & vbCrLf
                        isOk = False
                        Exit For
                    End If
                Else
                    If Not ocldHhBusF.Insert_FE_XML(objFattElettr, idDatiGenerali, tipoFatturaElettr, indexBody, msgServizio) Then
                        msgError = msgError & msgServizio & vbCrLf
                        isOk = False
                        Exit For
                    End If
                End If

            Next indexBody

            'Gestione errore inserimento (cancellazione in bf e pnt_filextn)
            If Not isOk Then
                ' Undoes each recorded pair by deleting the business file, then the invoice by its
                ' general-data id. A pair is recorded right after its header is written, so a body
                ' whose XML insert failed is undone as well. Delete failures only add messages;
                ' the loop still finishes and False is returned.
                For x As Integer = 0 To arrIdDatiGeneraliBusFile.Count - 1
                    Dim idBusFile As Integer = arrIdDatiGeneraliBusFile(x)(1)
                    Dim idDati As Integer = arrIdDatiGeneraliBusFile(x)(0)
                    If Not FattElettr_FatturaElettronicaCancella(strDittaCorrente, idBusFile, msgServizio) Then
                        msgError = msgError & msgServizio & vbCrLf
                    End If
                    If Not ocldHhBusF.CancellazioneFatturaInBusiness(idDati, msgServizio) Then
                        msgError = msgError & msgServizio & vbCrLf
                    End If
                Next
                Return False
            End If

            Return True


        Catch ex As Exception
            ' Unlike the purchase methods, this method adds the exception text to msgError.
            msgError = msgError & ex.Message & vbCrLf
            Return False
        End Try

    End Function

    Private Function GetDatiByFE(ByVal versione As ClsVersione.VersioneFatturaElettronica, objFattElettr As Object, ByVal indexBody As Integer, ByRef importoDoc As Decimal, ByRef strPartitaIva As String, ByRef strCodiceFiscale As String, ByRef strStatoIso As String, ByRef isClienteEstero As Boolean, ByRef msgError As String) As Boolean
        Dim objFETypeFSM As FattElettr_Semplificata_1_0_1.FatturaElettronicaType = Nothing
        Dim objFETypeFPR As FattElettr_1_2_1.FatturaElettronicaType = Nothing
        isClienteEstero = False
        strStatoIso = ""

        Try

            If versione = ClsVersione.VersioneFatturaElettronica.FatturaElettronicaSemplificata1_0_1 Then

                objFETypeFSM = objFattElettr

                ' Reset because importoDoc is ByRef and the caller reuses the same variable for
                ' every body.
                importoDoc = 0D
                For Each detail As FattElettr_Semplificata_1_0_1.DatiBeniServiziType In objFETypeFSM.FatturaElettronicaBody(indexBody).DatiBeniServizi
                    importoDoc += detail.Importo

                Next


                ' The simplified schema keeps the buyer's ids under IdentificativiFiscali and the
                ' standard one under DatiAnagrafici; each nested level is checked for Nothing
                ' before it is read.
                If objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali IsNot Nothing Then

                    If objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA IsNot Nothing Then
                        strPartitaIva = NTSCStr(objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice)
                        strStatoIso = NTSCStr(objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese)
                    End If

                    If objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale IsNot Nothing Then
                        strCodiceFiscale = NTSCStr(objFETypeFSM.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale)
                    End If

                End If

                ' The customer is marked foreign when CodiceDestinatario, in upper case, equals
                ' "XXXXXXX". A missing CodiceDestinatario raises an exception, which is reported
                ' through msgError.
                If objFETypeFSM.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper = "XXXXXXX" Then
                    isClienteEstero = True
                End If
            Else


                objFETypeFPR = objFattElettr
                ' A local Decimal that starts at 0, so the summary lines add up from zero.
                Dim importoDocPFR As Decimal

                If objFETypeFPR.FatturaElettronicaBody(indexBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
                    importoDoc = NTSCDec(objFETypeFPR.FatturaElettronicaBody(indexBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
                Else
                    For Each detail As FattElettr_1_2_1.DatiRiepilogoType In objFETypeFPR.FatturaElettronicaBody(indexBody).DatiBeniServizi.DatiRiepilogo
                        importoDocPFR += detail.ImponibileImporto + detail.Imposta

                        If detail.SpeseAccessorieSpecified Then importoDocPFR += detail.SpeseAccessorie
                    Next
                    importoDoc = importoDocPFR
                End If


                If objFETypeFPR.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing Then

                    strPartitaIva = NTSCStr(objFETypeFPR.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice)
                    strStatoIso = NTSCStr(objFETypeFPR.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                End If

                If objFETypeFPR.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale IsNot Nothing Then
                    strCodiceFiscale = NTSCStr(objFETypeFPR.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale)
                End If

                If objFETypeFPR.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper = "XXXXXXX" Then
                    isClienteEstero = True
                End If

            End If


            Return True
        Catch ex As Exception
            msgError = msgError & ex.Message & vbCrLf
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns False without calling the SDK when the Me gate fails or e-invoicing is not enabled.
    ''' Otherwise the SDK result is returned, with the database name, current company and user name
    ''' passed along, and strErrori filled by the SDK. An exception also returns False.
    ''' </summary>
    Public Overridable Function CreaMappaturaTipDocPrimaNota_BusinessFile(ByVal lstCodiciCausale As List(Of Short), ByRef strErrori As String) As Boolean
        Try
            If Not Me("CreaMappaturaTipDocPrimaNota_BusinessFile") OrElse Not IsModuloFatturazioneElettronicaAbilitato Then Return False

            Return objSdk.SDK_CreaMappaturaTipDocPrimaNota(oApp.Db.Nome, strDittaCorrente, oApp.User.Nome, lstCodiciCausale, strErrori)

        Catch ex As Exception
            GestException(ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Overload that supplies TipoCaAttivaCA as the analytic accounting type and delegates to the
    ''' overload that takes it as an argument. Exceptions go to GestErr and return False.
    ''' </summary>
    Public Overridable Function PrimaNota_CompilaModelloRegistrazione( _
                            ByVal codModello As Integer, ByVal dtDataReg As Date, bDataPartitaDaDataDoc As Boolean, _
                            ByRef dtrDoc As DataRow, _
                            ByRef oModello As FAEP_ModelloRegistrazionePrimaNota, _
                            ByRef msgError As String) As Boolean

        Dim tipoContaAttivita As String = TipoCaAttivaCA

        Try
            Return PrimaNota_CompilaModelloRegistrazione( _
                             codModello, dtDataReg, bDataPartitaDaDataDoc, _
                             dtrDoc, _
                             oModello, tipoContaAttivita, msgError)
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Spreads the non-deductible VAT amount over the model's contra accounts in proportion to each
    ''' account's share of the total taxable amount in MOVIVA. Any rounding leftover goes to the
    ''' last account. Each account's analytic rows are then recalculated from its new amount. It
    ''' always returns True, and i is increased by one only when a spread took place.
    ''' </summary>
    Public Overridable Function PrimaNota_IvaIndetr(ByVal dsPrin As DataSet, ByVal dIvaNoDetr As Decimal, _
                              ByRef oModelloDoc As FAEP_ModelloRegistrazionePrimaNota, _
                              ByVal bProponiIvaInded As Boolean, ByRef i As Integer) As Boolean

        Dim dtotImp As Decimal = 0
        Dim dImponib As Decimal = 0
        Dim dIvaInd_x_Riga As Decimal = 0
        Dim dtotiva As Decimal = 0
        Dim dtotImpComplessivo As Decimal = 0
        Dim dPerRipartizione As Decimal = 0
        Dim dividendoPercentuale As Decimal = 0
        Dim dRimasto As Decimal = 0

        ' If the flag is off, or either table is missing or empty, the method returns True and
        ' leaves the model unchanged.
        If Not bProponiIvaInded Then Return True
        If Not dsPrin.Tables.Contains("MOVIVA") Then Return True
        If Not dsPrin.Tables.Contains("PRINOT") Then Return True
        If dsPrin.Tables("MOVIVA").Rows.Count <= 0 Then Return True
        If dsPrin.Tables("PRINOT").Rows.Count <= 0 Then Return True

        ' Calcoli Iva indetraibile 
        For Each dRow As DataRow In dsPrin.Tables("MOVIVA").Rows
            ' Taxable amounts are added with their signs, and the total is the denominator for
            ' every share below.
            dtotImpComplessivo += dRow("mi_imponib")
        Next

        ' The absolute value is used, so a negative dIvaNoDetr is spread as a positive amount.
        dIvaInd_x_Riga = Math.Abs(NTSCDec(dIvaNoDetr))
        dRimasto = dIvaInd_x_Riga


        ' Calcoli delle percentuali 
        If dsPrin.Tables("PRINOT").Select("pn_csriga = -1").Length > 0 AndAlso oModelloDoc.CodiciControp.Count > 0 And dIvaInd_x_Riga <> 0 And bProponiIvaInded Then
            For j = 0 To oModelloDoc.CodiciControp.Count - 1
                dividendoPercentuale = 0
                ' Example: total taxable 1000 with accounts of 600 and 400 and VAT of 50. The
                ' shares are 60 and 40, the parts are 30 and 20, and the accounts become 630 and
                ' 420, with a leftover of 0.
                dividendoPercentuale = NTSCDec(NTSCDec(oModelloDoc.CodiciControp(j).Importo) * 100 / dtotImpComplessivo)

                dPerRipartizione = NTSCDec((dIvaInd_x_Riga * dividendoPercentuale) / 100)
                dtotImp = NTSCDec(oModelloDoc.CodiciControp(j).Importo + dPerRipartizione)
                dRimasto -= dPerRipartizione

                ' The leftover is whatever rounding in the shares leaves unassigned; adding it to
                ' the last account makes the parts add up to the full VAT amount.
                If j = oModelloDoc.CodiciControp.Count - 1 And dRimasto <> 0 Then
                    dtotImp += dRimasto    'Nel caso di resto lo si aggiunge all'ultimo conto
                End If

                oModelloDoc.CodiciControp(j).Importo = dtotImp

                If oModelloDoc.CodiciControp(j).RigheCA IsNot Nothing Then
                    For Each rigaCA As FAEP_RigaCA In oModelloDoc.CodiciControp(j).RigheCA
                        ' Each analytic row is set again as its Perc percent of the account's new
                        ' total; for example, 630 at 50 gives 315.
                        rigaCA.Importo = (dtotImp * rigaCA.Perc) / 100
                    Next
                End If
            Next
            ' Raised once per call, not once per account.
            i += 1
        End If

        Return True

    End Function

    Public Overridable Function PrimaNota_Test(ByVal dsPrin As DataSet, ByVal oModelloDoc As FAEP_ModelloRegistrazionePrimaNota, ByVal jj As Integer) As Boolean

        For j = 0 To oModelloDoc.CodiciControp.Count - 1
        Next

        For Each contropartita As FAEP_ModelloContropartita In oModelloDoc.CodiciControp
            For Each rigaCA As FAEP_RigaCA In contropartita.RigheCA

            Next
        Next

        Return True

    End Function


End Class
