' Links accounting journal registrations to a document archive. Each archive operation takes a key
' list of ClsInfoSalvataggio entries that identifies the record by company, registration date and
' registration number. The main save path, PrimaNota_Salvataggio, runs in numbered steps: it
' refreshes archive keys for existing registrations, looks up the VAT register, links an inbound
' electronic invoice when one is named, archives through a generic barcode, offers manual
' archiving for new registrations, runs automatic filing and finally checks the printed-barcode
' warning. Document-folder checks on objSdk are switched off for the whole save and switched back
' on in its Finally block. Key lists have one principal entry for the primary table and secondary
' entries for linked tables, with dates written as dd/MM/yyyy.
Imports System.Data.SqlClient
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports SytaVan.CLN__STD
Imports Lanveren

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Business File "

    ''' <summary> 
    ''' Governa il salvataggio di ciascun singolo documento della prima nota, in questo modo 
    ''' siamo in casi di gestire le registrazioni multicontro salvando di volta in volta ogni contropartita
    ''' senza utilizzare il salvataggio unico sulla testata.  
    ''' </summary> 
    ''' <param name="strDittaCorrente">deve essere il codice della ditta in formato stringa fino a 4 caratteri, al mimimo 4 caratteri ​Es. "0001"      </param>
    ''' <param name="strDatreg">deve essere la data registrazione in formato data.  Es 01/01/1963</param>
    ''' <param name="lNumeroReg">(numero registrazione)*</param>
    ''' <param name="strCodCauc">Il codice causale contabile è obbligatorio. A titolo esemplificativo il codice “FT_VD”.</param>
    ''' <param name="strProtocollo">Di ritorno come parametro passato per riferimento contiene il protocollo</param>
    ''' <param name="strErrori">Di ritorno come parametro passato per riferimento contiene un eventuale stringa di errore</param>
    Public Overridable Function PrimaNota_GetProtocollo(ByVal strDittaCorrente As String, ByVal strDatreg As Date, ByVal lNumeroReg As Integer, _
                                                ByVal strCodCauc As String, ByRef strProtocollo As String, ByRef strErrori As String) As Boolean

        ' Carries the key list and the context fields (user, database, company, object code) that
        ' the SDK needs to produce a protocol.
        Dim objBusSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Gate check through the class indexer; when it fails, the function returns False and
            ' leaves strProtocollo and strErrori unchanged.
            If Not Me("PrimaNota_GetProtocollo") Then Return False
            objBusSalvataggio = New ClsBusSalvataggio
            ' Fills ListaInfoSalvataggio with the keys of this registration. If the keys cannot be
            ' built, no protocol is requested.
            If CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(oApp.Db.Nome, strDittaCorrente, lNumeroReg, strDatreg, False, False, _
                                                              Nothing, Nothing, Nothing, objBusSalvataggio.ListaInfoSalvataggio) = False Then Return False


            ' User, database name and company code together identify the context in which the
            ' protocol is generated.
            objBusSalvataggio.UtenteBUS = oApp.User.Nome
            objBusSalvataggio.AziendaBus = oApp.Db.Nome
            objBusSalvataggio.DittaBUS = strDittaCorrente


            ' The same object code "PRIMA_NOTA" is used by the delete, update and insert calls in
            ' this file, so all of them address the same archive object.
            objBusSalvataggio.CodiceOggetto = "PRIMA_NOTA"

            ' The accounting causal code is the object type; series and register are the wildcard
            ' "*", so the request is not narrowed to one register.
            objBusSalvataggio.TipoOggetto = strCodCauc
            objBusSalvataggio.Serie = "*"
            objBusSalvataggio.Registro = "*"

            objBusSalvataggio.DataRowMappatura = Nothing
            ' The result comes only from the SDK; the protocol and any error text come back
            ' through the ByRef parameters.
            Return objSdk.SDK_GetProtocolloPrimaNota(objBusSalvataggio, strProtocollo, strErrori)

        Catch ex As Exception
            ' After an exception the function ends without a Return, so it yields False, the
            ' default Boolean.
            GestException(ex)
        End Try

    End Function

    ''' <summary> 
    ''' FUNZIONE PER LA STAMPA DEL BARCODE
    ''' </summary> 
    Public Overridable Sub PrimaNota_StampaBarcodeDaToolbar()

        Dim strbarcode As String = ""
        Dim obj As CLECGPRIN = Nothing
        Dim sChiaveAggiuntiva As String = ""
        Dim sErrore As String = ""

        Try
            ' The entity is read before the gate check, and its company, date, number and protocol
            ' fields feed every later step.
            obj = Me.Entity
            If Not Me("PrimaNota_StampaBarcodeDaToolbar") Then Exit Sub

            ' With the customisation active, only the overridable hook runs, and the standard
            ' barcode lookup and printing below are skipped.
            If objSdk.IsPersonalizzazioneGardenia = True Then
                ' The GARDENIA variant does nothing in this class and prints only through an override.
                PrimaNota_StampaBarcodeDaToolbar_GARDENIA()
            Else
                ' Looks up the barcode data from company, registration number, date and the two
                ' document protocols (numeric and alphanumeric parts). This call can fill
                ' sChiaveAggiuntiva, which is then passed on to IntegraStringaBarcode and
                ' StampaBarcode.
                If Me.ocldHhBusF.PrimaNota_GetInfoPerBarcode(False, NTSCStr(obj.strDittaCorrente), _
                                                             NTSCInt(obj.lNumeroReg), _
                                                             NTSCDate(obj.strDatreg), _
                                                             obj.NUMPRO1_DOCUMENTO, obj.ALFPRO1_DOCUMENTO, obj.NUMPRO2_DOCUMENTO, obj.ALFPRO2_DOCUMENTO, _
                                                             sChiaveAggiuntiva) Then
                    ' A False result here stops printing without any message from this method.
                    If IntegraStringaBarcode(obj, sChiaveAggiuntiva) Then
                        ' The barcode text is built only from the registration date and number.
                        ' The protocol values are not part of it and reach the printer only
                        ' through sChiaveAggiuntiva.
                        If objSdk.CosruisciStringaPerBarcode_PrimaNota(NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), strbarcode, sErrore) = True Then
                            StampaBarcode(False, strbarcode, "", sChiaveAggiuntiva)
                        Else
                            ' Only a failure to build the barcode string is shown to the user;
                            ' failures of the two earlier checks are silent here.
                            GestMessaggi("", True, sErrore)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hook for the GARDENIA customisation. It is empty here and a subclass override supplies its
    ''' behaviour.
    ''' </summary>
    Public Overridable Sub PrimaNota_StampaBarcodeDaToolbar_GARDENIA()

    End Sub

    ''' <summary> 
    ''' Pulisce le informazione salvate su BF
    ''' </summary> 
    ''' <param name="nomeFattElettrPass"></param>
    Public Overridable Sub PrimaNota_Cancellazione(ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String)
        ' Filled by PrimaNota_CreaArrayValoriChiavi with the keys of the registration to be
        ' removed from the archive.
        Dim objBus As ClsBusSalvataggio = Nothing
        Dim strMessaggioAvviso As String = ""
        Dim obj As CLECGPRIN = Nothing

        Try
            ' Exits if either the gate check fails or the archive module is disabled for
            ' non-interactive operations.
            If Me("PrimaNota_Cancellazione") = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub
            obj = Me.Entity
            ' Called with False, unlike the True used in PrimaNota_Legame_FattElettrPassiva. A
            ' failure is reported only when it returns message text, and the archive deletion
            ' below runs either way.
            If Me.ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva _
                        (False, NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), nomeFattElettrPass, idSdiFattElettrPass, strMessaggioAvviso) = False Then
                If strMessaggioAvviso.Trim <> "" Then
                    GestMessaggi("MSG_INFO", False, strMessaggioAvviso)
                End If
            End If
            ' Without a valid key list nothing is deleted.
            If PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), objBus) = False Then Exit Sub
            CancellaDati("PRIMA_NOTA", objBus)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the same helper as PrimaNota_Cancellazione, but with empty invoice name and SDI id and
    ''' with the error returned to the caller instead of shown. After an exception it returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_CancellaLegamiErratiFattEletr(ByVal sDitta As String, _
                                                                      ByVal dDatreg As Date, _
                                                                      ByVal lNumeroReg As Integer, _
                                                                      ByRef sErrore As String) As Boolean

        Try

            Return Me.ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(False, sDitta, dDatreg, lNumeroReg, "", "", sErrore)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' genera il protocollo e assegna l'oggetto
    ''' al protocollo in bella copia
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal nomeFattElettrPass As String)
        ' Overload without barcode file retention or SDI id; it passes False and an empty id to
        ' the full version.
        PrimaNota_Salvataggio(strBarcodeGenerico, False, nomeFattElettrPass, "")
    End Sub


    ''' <summary>
    ''' Same as the full version with an empty SDI id.
    ''' </summary>
    Public Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String)
        PrimaNota_Salvataggio(strBarcodeGenerico, bBarcordeMantieniFile, nomeFattElettrPass, "")
    End Sub

    ''' <summary>
    ''' Same as the full version without keeping the barcode file.
    ''' </summary>
    Public Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, _
                                                 ByVal nomeFattElettrPass As String, ByVal idSdi As String)

        PrimaNota_Salvataggio(strBarcodeGenerico, False, nomeFattElettrPass, idSdi)
    End Sub
    ''' <summary>
    ''' genera il protocollo e assegna l'oggetto
    ''' al protocollo in bella copia
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, _
                                                 ByVal bBarcordeMantieniFile As Boolean, _
                                                 ByVal nomeFattElettrPass As String, _
                                                 ByVal idSdi As String)
        Dim objBusRif As ClsBusSalvataggio = Nothing
        Dim objBusDatiVarRif As ClsBusSalvataggio = Nothing
        Dim objBus As ClsBusSalvataggio = Nothing
        Dim obj As CLECGPRIN = Nothing
        ' Defaults that are kept if PrimaNota_CercaInfoRegistro does not change them: register
        ' number "0" and a single-space VAT register code.
        Dim strSerieRegistro As String = "0"
        Dim strRegistroIva As String = " "
        Dim strErrore As String = ""

        Try

            ' Reset first so that the flag is True only when the user archived files manually
            ' during this save.
            bPrimaNotaAperturaBFDopoSalvataggio = False
            If Me("PrimaNota_Salvataggio") = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            ' Disabilito la gestione dei controlli sui documenti gestiti
            ' con NTS Doc&Fasc personalizzata perché in automatico devo
            ' andare a salvare nella registrazione appena creata tutti
            ' i documenti non salvati manualmente ma presenti in lista.
            ' Es: Ho creato una nuova registrazione e subito la mando in
            ' conservazione, senza richiudere la registrazione appena
            ' salvata, verrà inserita in BF la nuova prima nota e

            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' Every later step reads company, date and number from this entity, and the causal
            ' code from the first row of its dttTabcauc table, so that table must hold at least
            ' one row.
            obj = Me.Entity

            '1)
            If PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), objBus) = False Then Exit Sub
            ' Only existing registrations already have archive records to update; new ones get
            ' theirs in the steps below.
            If obj.bNew = False Then
                AggiornaDati("PRIMA_NOTA", objBus)
            End If

            '2)
            If PrimaNota_CercaInfoRegistro(NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), strSerieRegistro, strRegistroIva) = False Then Exit Sub

            ' Runs only when an invoice name is given. CInt needs strSerieRegistro to hold a
            ' number; otherwise the exception handler ends the save. When the link succeeds and
            ' the option read with default "N" is "S", the due date is taken from the invoice XML.
            If nomeFattElettrPass.Trim <> "" Then
                ' presenta fattura elettronica legata
                If Me.PrimaNota_Legame_FattElettrPassiva _
                        (NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), _
                         NTSCInt(obj.dttTabcauc.Rows(0)("tb_codcauc")), strRegistroIva, CInt(strSerieRegistro), _
                         NTSCInt(obj.NUMERO_DOCUMENTO), NTSCStr(obj.SERIE_DOCUMENTO), NTSCInt(obj.NUMERO_PARTITA_DOCUMENTO), NTSCStr(obj.SERIE_PARTITA_DOCUMENTO), nomeFattElettrPass, idSdi, strErrore) = False Then
                    ' A failed link only produces an informational message asking for manual
                    ' archiving, and the save goes on with the next steps.
                    strErrore = "Il sistema non è riscito ad archiviare automaticamente la fattura elettronica passiva di nome: " & _
                                nomeFattElettrPass & ". Archiviare la fattura manualmente" & vbCrLf & _
                                strErrore
                    GestMessaggi("MSG_INFO", False, strErrore)
                ElseIf NTSCStr(Me.ocldHhBusF.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_FE_PASS_SCAD_DA_XML", "", "", "N")).ToUpper = "S" Then
                    'Se l'impostazione lo prevede aggiorno la data scadenza come indicato nel file Xml della fattura elettronica passiva
                    If Me.ocldHhBusF.PrimaNota_ValorizzaScadenzaDaXML(NTSCStr(obj.strDittaCorrente), NTSCDate(obj.strDatreg), NTSCInt(obj.lNumeroReg), strErrore) = False Then
                        ' A failed due-date update is informational only and does not stop the
                        ' save.
                        GestMessaggi("MSG_INFO", False, strErrore)
                    End If
                End If
            End If

            '3)
            If strBarcodeGenerico.Trim <> "" Then
                ' Sto archivuiando un documento partendo dal barcode generico.
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, _
                                                    "PRIMA_NOTA", _
                                                    NTSCStr(obj.dttTabcauc.Rows(0)("tb_codcauc")), _
                                                    strRegistroIva, strSerieRegistro, objBus)
            End If

            '4)
            If obj.bNew Then
                ' The prompt appears only for new registrations and only when the setting for this
                ' program and causal code allows it.
                If VisualizzaMsgArchManualeDopoNuovo("BSCGPRIN", NTSCStr(obj.dttTabcauc.Rows(0)("tb_codcauc"))) Then

                    If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare alla registrazione appena creata?").RetValue = "YES" Then

                        ' A failed insertion leaves the Sub before automatic filing and the
                        ' barcode check, but the Finally block still switches the document-folder
                        ' checks back on.
                        If InserimentoDaSdk("PRIMA_NOTA", NTSCStr(obj.dttTabcauc.Rows(0)("tb_codcauc")), strRegistroIva, strSerieRegistro, objBus) = False Then Exit Sub
                        ' Records that the user archived manually right after creating the
                        ' registration.
                        bPrimaNotaAperturaBFDopoSalvataggio = True

                    End If
                End If
            End If

            '5)
            Me.PrimaNota_FascicolazioneAutomatica _
                    (objBusRif, objBusDatiVarRif, False, _
                     NTSCStr(obj.dttTabcauc.Rows(0)("tb_codcauc")), strRegistroIva, strSerieRegistro, True, True, False)

            ' A save that used a generic barcode counts as archived for the printed-barcode
            ' warning below.
            bBarcodeGenericoInserito = (strBarcodeGenerico.Trim <> "")
            If obj.bNew Then
                ' The warning applies only to new registrations, only when the barcode check
                ' option is on and only when the call comes from the form named FRMCGPRIN.
                If bControlloBarcodeStampato_BNCGPRIN AndAlso
                    _frmChiamante IsNot Nothing AndAlso _frmChiamante.Name = "FRMCGPRIN" Then
                    If ArchiviazioneBarcodePossibile("PRIMA_NOTA",
                                                     NTSCStr(obj.dttTabcauc.Rows(0)("tb_codcauc")),
                                                     strRegistroIva, "*", False) Then
                        ' Warns only when neither a printed barcode nor a generic barcode
                        ' accompanied this save.
                        If Not bBarcodeStampato AndAlso Not bBarcodeGenericoInserito Then
                            GestMessaggi("MSG_EXCLAMATION", False, MsgBarcodeNonStampato)
                        End If
                        ' Both flags are cleared here. The generic-barcode flag is set again by
                        ' every save, the printed-barcode flag keeps its value until a save reaches this branch.
                        bBarcodeStampato = False
                        bBarcodeGenericoInserito = False
                    End If
                End If
            End If

        Catch ex As Exception
            GestException(ex)
        Finally
            ' Runs on normal exit, early Exit Sub and exception alike, so the checks switched off
            ' at the start are never left off. The Nothing test guards against objSdk never having
            ' been set.
            If objSdk IsNot Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Moves archive records from one account to another. The set dictionary writes the new account
    ''' with the same invoice name, SDI id and company, and the where dictionary matches records on
    ''' the old account. For example, with 4010 and 4020 only records still on 4010 for that invoice
    ''' are rewritten to 4020.
    ''' </summary>
    Private Sub AggiornaContoFepaBusSalvataggio(ByVal contoOriginale As Integer, ByVal contoFINALE As Integer, ByVal codditt As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String)
        Dim objcamposet As New Dictionary(Of String, Object)
        Dim objcampowhere As New Dictionary(Of String, Object)
        Dim objcampowhereTabellePrincipali As New Dictionary(Of String, Object)

        objcamposet.Add("an_conto", contoFINALE)
        objcamposet.Add("ie_nome_fattura", nomeFattElettrPass)
        objcamposet.Add("ie_id_sdi", idSdi)
        objcamposet.Add("codditt", codditt)
        objcampowhere.Add("ie_nome_fattura", nomeFattElettrPass)
        objcampowhere.Add("ie_id_sdi", idSdi)
        objcampowhere.Add("an_conto", contoOriginale)
        objcampowhere.Add("codditt", codditt)
        AggiornamentoMassivoValoriBusSalvataggioDoc_Insert(objcamposet, objcampowhere, Nothing)
    End Sub

    ''' <summary>
    ''' Links a registration to an inbound electronic invoice. It updates accounting and VAT
    ''' references, aligns the invoice account, associates the file with the archive and refreshes
    ''' category mappings. It returns False when a key list cannot be built or an exception occurs,
    ''' with the text in strErrore.
    ''' </summary>
    Public Overridable Function PrimaNota_Legame_FattElettrPassiva _
                (ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, _
                 ByVal causale As Integer, ByVal serieRegistro As String, ByVal numRegistro As Integer, _
                 ByVal numDoc As Integer, ByVal serieDoc As String, ByVal numPar As Integer, ByVal seriePar As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim objBusSalvataggio As ClsBusSalvataggio = Nothing
        Dim dttStoriaRegIva As DataTable = Nothing
        Dim dttStoriaContab As DataTable = Nothing
        Try
            Dim vecchioConto As Integer
            ' Called with True. The accounting and VAT reference updates in this block run only
            ' when the link succeeds; the steps after the block run either way.
            If Me.ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, codditt, datReg, numReg, nomeFattElettrPass, idSdi, strErrore) Then
                ' Aggiorno i riferimenti del documento presente nella testata della registrazione contabile per 
                ' indicare che il documento è legato ad una fattura elettronica passiva.
                dttStoriaContab = Me.ocldHhBusF.PrimaNota_GetInfoContabByPrimaNota(codditt, datReg, numReg)
                If dttStoriaContab IsNot Nothing AndAlso dttStoriaContab.Rows.Count > 0 Then
                    ' The competence year passed along comes from the first accounting row.
                    Me.ocldHhBusF.Prinot_SetDatiRegContByPrinot(codditt, datReg, numReg, _
                                                                NTSCInt(dttStoriaContab.Rows(0)("pn_escomp")), _
                                                                nomeFattElettrPass, idSdi, strErrore)
                    ' Reset to 0 before the lookup. If FattElettrPassive_GetConto does not set it,
                    ' any non-zero registration account counts as changed.
                    vecchioConto = 0
                    ocldHhBusF.FattElettrPassive_GetConto(nomeFattElettrPass, idSdi, vecchioConto)
                    ' Example: the registration account is 4020 and the invoice holds 4010. The
                    ' invoice table is updated to 4020, and only if that succeeds are the archive
                    ' records moved from 4010 to 4020.
                    If NTSCInt(dttStoriaContab.Rows(0)("pn_conto")) <> vecchioConto Then
                        ' Aggiorno il conto sulla tabella delle fatture elettroniche passive
                        If ocldHhBusF.updateContoPerFatturaLegataInBusiness(codditt, nomeFattElettrPass, idSdi, NTSCInt(dttStoriaContab.Rows(0)("pn_conto"))) Then
                            AggiornaContoFepaBusSalvataggio(vecchioConto, NTSCInt(dttStoriaContab.Rows(0)("pn_conto")), codditt, nomeFattElettrPass, idSdi)
                        End If
                    End If
                End If

                dttStoriaRegIva = Me.ocldHhBusF.PrimaNota_GetInfoRegIvaByPrimaNota(codditt, datReg, numReg, serieRegistro, numRegistro)
                ' VAT history is updated only when rows exist and the register number is positive;
                ' the register fields are taken from the first row.
                If dttStoriaRegIva IsNot Nothing AndAlso dttStoriaRegIva.Rows.Count > 0 AndAlso numRegistro > 0 Then
                    ' Aggiorno i riferimenti di tutti i documenti presenti in storia Iva per 
                    ' indicare che il documento è legato ad una fattura elettronica passiva.
                    Me.ocldHhBusF.Prinot_SetDatiRegIvaByMovIva(codditt, datReg, numReg, _
                                                               NTSCStr(dttStoriaRegIva.Rows(0)("mi_tregiva")), _
                                                               NTSCInt(dttStoriaRegIva.Rows(0)("mi_nregiva")), _
                                                               NTSCInt(dttStoriaRegIva.Rows(0)("mi_numpro")), _
                                                               NTSCStr(dttStoriaRegIva.Rows(0)("mi_alfpro")), _
                                                               NTSCDate(dttStoriaRegIva.Rows(0)("mi_dtcomiva")), _
                                                               nomeFattElettrPass, idSdi, strErrore)
                End If

            End If

            ' Document references are updated even when the link above failed, and its error text
            ' can overwrite strErrore.
            Me.ocldHhBusF.PrimaNota_AggiornaFRiferimentiDoc(numDoc, serieDoc, numPar, seriePar, nomeFattElettrPass, idSdi, strErrore)

            ' Associo il file all'archivio
            objBusSalvataggio = New ClsBusSalvataggio
            ' A new ClsBusSalvataggio for each step keeps the key lists of the association and of
            ' the mapping refresh apart. The builder replaces ListaInfoSalvataggio with its own
            ' list.
            If Me.PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(objBusSalvataggio.ListaInfoSalvataggio, _
                                                                                        codditt, nomeFattElettrPass, _
                                                                                        idSdi, datReg, numReg) = False Then Return False

            AssociazioneTardiva("PRIMA_NOTA", objBusSalvataggio)

            ' Aggiorno i riferimenti delle mappature presenti in Business File così da salvare nuove
            ' informazioni ogni volta che trovo un barcode sul documento.
            objBusSalvataggio = New ClsBusSalvataggio
            If Me.Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi _
                                (objBusSalvataggio.ListaInfoSalvataggio, codditt, datReg, numReg) = False Then Return False

            ' The causal code and register number are passed as text for the category update.
            AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", objBusSalvataggio, _
                                                                  CStr(causale), serieRegistro, CStr(numRegistro))

            Return True
        Catch ex As Exception
            ' Exceptions here are not sent to GestException; the full exception text goes to the
            ' caller, and the function yields False.
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Delegates the unload date lookup to the helper. Any exception is swallowed and returns
    ''' False, leaving dataScarico as the helper left it.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDataScarico(ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef dataScarico As Nullable(Of Date)) As Boolean
        Try
            Return Me.ocldHhBusF.PrimaNota_GetDataScarico(nomeFattElettrPass, idSdi, dataScarico)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns False without changing bLegata when integration is inactive. If an invoice name is
    ''' passed in, the registration counts as linked with no query; otherwise the helper decides and
    ''' can fill the name and SDI id.
    ''' </summary>
    Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal datReg As Date, _
                                                                       ByVal numReg As Integer, ByRef nomeFattElettrPass As String, _
                                                                       ByRef idSdi As String, ByRef bLegata As Boolean) As Boolean

        Try
            If IsIntegrazioneAttiva = False Then
                Return False
            End If

            bLegata = False
            ' A non-blank name alone means linked, so callers that already know the invoice skip
            ' the database lookup.
            bLegata = nomeFattElettrPass.Trim <> ""
            If bLegata = False Then
                If Me.ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, bLegata, nomeFattElettrPass, idSdi) = False Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' After GestException the function returns the default False.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' If bLegata is already True it returns True with no query; otherwise the helper sets bLegata.
    ''' Exceptions are swallowed silently and the function returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_IsLegataConFattElettrAttiva(ByVal codditt As String, ByVal datReg As Date, _
                                                                       ByVal numReg As Integer, ByRef bLegata As Boolean) As Boolean
        Try
            If bLegata = False Then
                If Me.ocldHhBusF.primanota_islegataconfattelettrattiva(codditt, datReg, numReg, bLegata) = False Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds the two-entry key list used for late association: the principal entry is the inbound
    ''' invoice table keyed by database name, company, invoice name and SDI id, and the secondary
    ''' entry is the journal table keyed by company, date and number.
    ''' </summary>
    Public Overridable Function PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByVal dataReg As Date, ByVal numReg As Integer) As Boolean
        Dim objInfoSalvataggio As ClsInfoSalvataggio = Nothing
        Try
            ' If the archive test fails, it returns False before touching the caller's list.
            If Test_BusinessFile() = False Then Return False
            ' Any list the caller passed in is replaced, not appended to.
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = True
            objInfoSalvataggio.TabellaGestionale = "LANBERIA_FEPA_Fatture"
            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettrPass)
            objInfoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = False
            objInfoSalvataggio.TabellaGestionale = "prinot"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The date is stored as text in dd/MM/yyyy, so the 5th day of month 3 becomes "05/03/"
            ' plus the four-digit year; the archive side must match on this exact form.
            objInfoSalvataggio.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            objInfoSalvataggio.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
            listaInformazioniSalvataggio.Add(objInfoSalvataggio)
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        ' Reached only after an exception, so the caller gets False with the list possibly half
        ' built.
        Return False
    End Function

    ''' <summary>
    ''' Same shape as the invoice version, but the principal entry is the attachments table keyed by
    ''' company, attachment id, invoice name and SDI id, without the database name key.
    ''' </summary>
    Public Overridable Function PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPassAllegati(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByVal dataReg As Date, ByVal numReg As Integer, ByVal lIdAllegati As Integer) As Boolean
        Dim objInfoSalvataggio As ClsInfoSalvataggio = Nothing
        Try
            If Test_BusinessFile() = False Then Return False
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = True
            objInfoSalvataggio.TabellaGestionale = "LANBERIA_FE_Allegati"
            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The integer id is stored as text because the dictionary holds String values.
            objInfoSalvataggio.ListCampiValore.Add("ID_Allegati", NTSCInt(lIdAllegati))
            objInfoSalvataggio.ListCampiValore.Add("ie_nome_fattura", NTSCStr(nomeFattElettrPass))
            objInfoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)



            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = False
            objInfoSalvataggio.TabellaGestionale = "prinot"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            objInfoSalvataggio.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
            listaInformazioniSalvataggio.Add(objInfoSalvataggio)
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds the key list that links an inbound invoice to a stock document instead of a journal
    ''' registration. The secondary entry is keyed by document type, year, series and number.
    ''' </summary>
    Public Overridable Function DocMag_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByVal tipork As String, ByVal anno As String, ByVal serie As String, ByVal numDoc As String) As Boolean
        Dim objInfoSalvataggio As ClsInfoSalvataggio = Nothing

        Try
            If Test_BusinessFile() = False Then Return False
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = True
            objInfoSalvataggio.TabellaGestionale = "LANBERIA_FEPA_Fatture"
            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettrPass)
            objInfoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            objInfoSalvataggio = New ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = False
            objInfoSalvataggio.TabellaGestionale = "testmag"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("tm_tipork", NTSCStr(tipork))
            ' Year and document number go through NTSCInt and are then stored as text, so a
            ' numeric string such as "0012" is saved as "12".
            objInfoSalvataggio.ListCampiValore.Add("tm_anno", NTSCInt(anno))
            objInfoSalvataggio.ListCampiValore.Add("tm_serie", NTSCStr(serie))
            objInfoSalvataggio.ListCampiValore.Add("tm_numdoc", NTSCInt(numDoc))
            listaInformazioniSalvataggio.Add(objInfoSalvataggio)
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

#End Region

End Class
