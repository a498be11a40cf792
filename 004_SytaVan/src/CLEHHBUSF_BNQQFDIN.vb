' Links warehouse documents (TESTMAG rows) to an archiving integration and to received electronic
' invoices. FattDiffInterattiva_ControlliFattElettrPass checks a linked e-invoice against the
' document's VAT breakdown, supplier account and total. BNQQFDIN_Salvataggio is the save path. It
' checks the module flags, switches off objSdk's document/folder checks while it runs, and builds
' the key list. It then refreshes or auto-archives the document through
' BNQQFDIN_ArchiviazioneAutomatica, and finally late-links the e-invoice to the document and to
' its journal entry. The two toolbar methods build keys from a selected row and pass them to the
' SDK insertion or viewing call. A save turns on objSdk's check-disable flag and the 94-96 bundle
' message flag, and its Finally block turns both off again.
Imports System.IO
Imports Microsoft.VisualBasic.Strings
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CLIE
Imports NtsDBAccess4Net.DBAccess
Imports System.Xml.Serialization

Imports NtsConvertPdf
Imports ZalvoLia

'>---Clienti
Imports System.Windows.Forms
Imports Lanveren.BusinessFile.Utility
Imports SytaVan.CLN__STD.Utility
Imports NtsDbAccess4Net
Imports Lanveren.BusinessFile.GestoreBF
Imports NtsDBAccess4Net.DbAccess.DBAccess

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
#Region "Dichiarazioni Variabili"

    '>----------------------------------------------

#End Region 'DICHIARAZIONI_VARIABILI . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . .

#Region "Costanti"
    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf &
'    "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'    "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'    "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"



#End Region 'COSTANTI . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . .

#Region "Function Differita Interattiva"

    ''' <summary>
    ''' Returns True when the document has no linked e-invoice, and also when the link lookup itself
    ''' fails, so only a real mismatch blocks the caller. Otherwise it loads the archived XML and
    ''' feeds both VAT breakdowns into ClsControlliIvaFattElettr. It then checks the supplier
    ''' account and the total. Each failure returns False with a message in strErrori.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_ControlliFattElettrPass(dtTestMag As DataTable, nomeFattElettrPass As String, idSdi As String, ByRef strErrori As String) As Boolean
        Dim objControlliIva As ClsControlliIvaFattElettr = Nothing
        Dim objFatturaElettron As Object = Nothing
        Dim decTotaleFatt As Decimal = 0
        Dim arrHashFileXML As Byte() = Nothing
        Dim enumVersione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.None
        Dim decSpeseImballo As Decimal = 0

        Dim dtTipoIva As DataTable = New DataTable
        Dim decTotaleDoc As Decimal = 0
        Dim iContoFornitFattElettr As Integer

        Try
            ' Only the first row of dtTestMag is read; an empty table throws and ends in the Catch
            ' below.
            Dim dr As DataRow = dtTestMag.Rows(0)

            Dim strCodDitta As String = NTSCStr(dr("codditt"))
            Dim iTm_Anno As Short = NTSCInt(dr("tm_anno"))
            Dim strTm_Tipork = NTSCStr(dr("tm_tipork"))
            Dim strTm_Serie = NTSCStr(dr("tm_serie"))
            Dim iTm_NumDoc = NTSCInt(dr("tm_numdoc"))

            Dim bLegameFattElettrPass As Boolean = False
            ' A False result means the link state could not be determined, and the whole check is
            ' skipped rather than failed.
            If DocMag_IsLegataConFattElettrPassiva(strCodDitta, iTm_Anno, strTm_Tipork, strTm_Serie, iTm_NumDoc, nomeFattElettrPass, idSdi, bLegameFattElettrPass) = False Then
                Return True
            End If

            If bLegameFattElettrPass = False Then
                Return True
            Else
                ' This call fills objFatturaElettron, the hash and the version from the archived
                ' XML; when it fails, strErrori keeps whatever the call left there.
                If FattElettrPassive_GetFatturaArchiviata(nomeFattElettrPass, idSdi, objFatturaElettron, arrHashFileXML, enumVersione, strErrori) = False Then
                    Return False
                End If
            End If

            objControlliIva = New ClsControlliIvaFattElettr

            decTotaleDoc = NTSCDec(dr("tm_totdoc"))

            Dim dtCastelIvaBusiness As DataTable = New DataTable
            dtCastelIvaBusiness.Columns.Add(New DataColumn("codiceIva", GetType(Short)))
            dtCastelIvaBusiness.Columns.Add(New DataColumn("aliquota", GetType(Decimal)))
            dtCastelIvaBusiness.Columns.Add(New DataColumn("imponibile", GetType(Decimal)))

            ' The document holds up to eight VAT slots, tm_codiva_N with matching tm_imponib_N,
            ' and a zero code marks an unused slot. A code whose TABCIVA lookup fails or returns
            ' no rows never becomes a row, so its taxable amount takes no part in the comparison.
            For index = 1 To 8
                Dim codIva As Short = NTSCInt(dr("tm_codiva_" & index.ToString))
                Dim strMessErrore As String = ""

                If codIva <> 0 Then
                    Dim newrowCastelIvaBusiness As DataRow = dtCastelIvaBusiness.NewRow()
                    newrowCastelIvaBusiness("codiceIva") = codIva
                    newrowCastelIvaBusiness("imponibile") = dr("tm_imponib_" & index.ToString)

                    ' ValCodiceDb fills dtTipoIva, and tb_aliq from its first row supplies the
                    ' rate for this slot.
                    If CType(oApp.oMenu, CLE__MENU).ValCodiceDb(NTSCStr(codIva), strCodDitta, "TABCIVA", "N", strMessErrore, dtTipoIva, "", "", "") Then
                        If dtTipoIva IsNot Nothing AndAlso dtTipoIva.Rows.Count > 0 Then
                            newrowCastelIvaBusiness("aliquota") = NTSCDec(dtTipoIva.Rows(0).Item("tb_aliq"))
                            dtCastelIvaBusiness.Rows.Add(newrowCastelIvaBusiness)
                        End If
                    End If
                End If
            Next

            For Each row As DataRow In dtCastelIvaBusiness.Rows
                ' Document amounts pass 0 as the second amount and their taxable value as the
                ' third; the XML side below mirrors this, so each source fills its own position
                ' for a given rate.
                objControlliIva.AddImponibile(NTSCDec(row("aliquota")), 0, NTSCDec(row("imponibile")))
            Next

            ' Only the first invoice body is read, both here and in the summary loops.
            ' ImportoBollo is used only when both DatiGeneraliDocumento and DatiBollo exist;
            ' otherwise decSpeseImballo stays 0 when passed to CheckCoerenzaAliquote.
            If objFatturaElettron.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento IsNot Nothing Then
                If objFatturaElettron.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo IsNot Nothing Then
                    decSpeseImballo = NTSCDec(objFatturaElettron.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
                End If
            End If

            'inserisco tutte le aliquote e relativi ivati della fattura elettronica
            For Each obj In objFatturaElettron.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
                objControlliIva.AddImponibile(CDec(obj.AliquotaIVA), CDec(obj.ImponibileImporto), 0)
            Next

            ' CheckCoerenzaAliquote can return True yet leave discrepancy text in strErrori; the
            ' next test turns that text into a failure with a heading.
            If objControlliIva.CheckCoerenzaAliquote(decSpeseImballo, strErrori) = False Then
                Return False
            End If

            If strErrori.Trim <> "" Then
                strErrori = "ATTENZIONE: il documento risulta avere una fattura elettronica collegata" & vbCrLf &
                            "Risultano le seguenti discrepanze tra il castello iva del documento Business e della fattura elettronica" & vbCrLf & vbCrLf &
                            strErrori
                Return False
            End If

            ' Without ImportoTotaleDocumento the total is rebuilt from the summary lines. For
            ' example, taxable 100, tax 22 and accessory expenses 5 give 127, and lines without
            ' SpeseAccessorieSpecified add only taxable plus tax.
            If objFatturaElettron.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
                decTotaleFatt = objFatturaElettron.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
            Else
                For Each obj In objFatturaElettron.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
                    decTotaleFatt += obj.ImponibileImporto + obj.Imposta

                    If obj.SpeseAccessorieSpecified Then
                        decTotaleFatt += obj.SpeseAccessorie
                    End If
                Next
            End If

            'Confronto il conto in anagrafica (di BF) della ditta associato all'idSdi con il conto documento del documento differito
            If FattElettrPassive_GetConto(nomeFattElettrPass, idSdi, iContoFornitFattElettr) = False OrElse iContoFornitFattElettr = 0 Then
                ' A lookup failure and a zero account both end here with the same message.
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf &
                            "Non è possibile recuperare il conto fornitore associato al documento XML"
                Return False
            End If

            ' The XML supplier account passes if it equals either tm_conto or tm_contfatt. For
            ' example, account 1001 is accepted when tm_contfatt is 1001, even if tm_conto
            ' differs.
            If iContoFornitFattElettr <> NTSCInt(dr("tm_conto")) And iContoFornitFattElettr <> NTSCInt(dr("tm_contfatt")) Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf &
                            "Il conto fornitore associato al documento XML non è congruo con il conto fornitore di questo documento (" + iContoFornitFattElettr.ToString + ")"
                Return False
            End If

            ' Decimal equality is exact, with no tolerance: a document total of 127.00 against an
            ' XML total of 127.01 fails.
            If decTotaleDoc <> decTotaleFatt Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf &
                            "L'importo del documento differito: " & decTotaleDoc & "€ è diverso dal totale della fattura eletronica: " & decTotaleFatt & "€"
                Return False
            End If

            Return True
        Catch ex As Exception
            ' After the Catch, execution reaches End Function, so the function returns the Boolean
            ' default False and strErrori carries the exception text.
            strErrori = ex.ToString
        End Try

    End Function


    ''' <summary>
    ''' Returns True when the save and any e-invoice linking succeed, and False at any failed step,
    ''' with strErrore set by most paths. dsEntityShared must contain a TESTMAG table with at least
    ''' one row; ELENCODDT is also read to build the keys.
    ''' </summary>
    Public Overridable Function BNQQFDIN_Salvataggio(bEntitybNew As Boolean, strEntityDittaCorrente As String, bArchiviazioneMassiva As Boolean, strBarcodeGenerico As String, bBarcordeMantieniFile As Boolean, nomeFattElettrPass As String, idSdiFattElettrPass As String,
                                                     ByRef dsEntityShared As DataSet,
                                                     ByRef strErrore As String
                              ) As Boolean

        Try

            Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

            ' A dataset that lacks a TESTMAG table makes Rows throw, and the Catch then returns
            ' False.
            If dsEntityShared Is Nothing OrElse dsEntityShared.Tables.Count = 0 OrElse dsEntityShared.Tables("TESTMAG").Rows.Count = 0 Then
                Return False
            End If

            '       'V.8.0.8.8   
            'Controlli Business File---------------------------------------------------------------
            If Not IsModuloIntegrazioneAbilitatoArchivAutomatica Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            '       'Se configurazione fatt. elett prevede di escludere toast archivia, non devo chiedere all'utente se archiviare!
            Dim bNoMessLicenzaArchAutomaticaBundle As Boolean = True

            ' This flag later becomes bUtenteLicAutoriz in the archiving call, where False
            ' produces the license-exhausted result.
            bNoMessLicenzaArchAutomaticaBundle = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive


            'imposto a true la disabilitazione dei controlli doc.doc e fasc.doc in modo da accellerare la procedura
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' The document/folder checks were switched off just above. Every later exit, including
            ' early returns and exceptions, passes through Finally, which switches them back on. A
            ' failure to build infoSalvataggio from TESTMAG and ELENCODDT ends the save here.
            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, dsEntityShared.Tables("TESTMAG"), dsEntityShared.Tables("ELENCODDT"), infoSalvataggio) Then
                Return False
            End If

            ' The key fields come once from the first TESTMAG row and serve the read-only log
            ' entry and the late e-invoice linking below.
            Dim strTm_Tipork As String = NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_tipork"))
            Dim strTm_Anno As Short = NTSCInt(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_anno"))
            Dim strTm_Serie As String = NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_serie"))
            Dim strTm_NumDoc As Integer = NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_numdoc"))
            Dim strCodDitta As String = NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("codditt"))


            ' When the read-only viewing module is active, the save is refused. The log records
            ' the operation as INSERT for a new entity and UPDATE otherwise.
            If IsModuloVisualizzazioneAbilitato Then
                strErrore = MSG_BF00_READONLY
                Dim msg As String = String.Format("errore: {0} tm_tipork: {1} tm_anno: {2} tm_serie: {3} tm_numdoc: {4}", CStrSQL(NTSCStr(strErrore)), CStrSQL(strTm_Tipork), strTm_Anno, CStrSQL(strTm_Serie), strTm_NumDoc)
                Dim enumModuloOper As enumLogModuloOperazType = IIf(bEntitybNew, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE)
                ScriviLog_Modulo_BF00("BNQQFDIN_Salvataggio", enumModuloOper, msg)
                Return False
            End If

            'Archiviazione automatica-------------------------------------------------------------
            If bNoMessLicenzaArchAutomaticaBundle AndAlso Not bEntitybNew Then
                ' An existing document has its stored data refreshed before archiving is tried; a
                ' new document skips this.
                AggiornaDati("DOC_MAG", infoSalvataggio)
            End If


            ' With the 94-96 bundle the license flag is forced to True, so the license test in the
            ' archiving call cannot fail. The message-suppression setting enabled here is disabled
            ' again in Finally.
            If IsModuloBF_94_96_Abilitato Then
                '('''so che entro qu. licenza arch.autom. e' attiva ma 
                '       'visualizzare msg mess licenz arch auto, se cliente ha acquistato bundle 94-96
                bNoMessLicenzaArchAutomaticaBundle = True

                NoMessLicenzaArchAutomBundle_94_96(True)
            End If

            Dim enumResultType As enumArchAutoResultType = enumArchAutoResultType.NoArchAuto
            ' enumResultType starts at NoArchAuto, and the callee changes it only on two of its
            ' failure paths.
            Dim bArch As Boolean = BNQQFDIN_ArchiviazioneAutomatica(infoSalvataggio, bArchiviazioneMassiva, dsEntityShared, strErrore, bNoMessLicenzaArchAutomaticaBundle, enumResultType)

            ' When auto-archiving is not configured, only mass archiving stops here. An
            ' interactive save goes on to the e-invoice linking below. A failure from
            ' Test_BusinessFile, PDF generation or the archiving call also arrives with
            ' NoArchAuto, because the callee leaves the ByRef value as initialised above.
            If bArch = False AndAlso enumResultType = CLEHHBUSF.enumArchAutoResultType.NoArchAuto Then
                If bArchiviazioneMassiva Then
                    Return False
                End If
            End If

            ' An interactive save shows the license message; mass archiving returns quietly with
            ' the same text still in strErrore.
            If bArch = False AndAlso enumResultType = CLEHHBUSF.enumArchAutoResultType.NoArchAutoLicenzaUtente Then
                If Not bArchiviazioneMassiva Then
                    GestMessaggi("MSG_EXCLAMATION", False, strErrore)
                End If
                Return False
            End If

            ' Late linking to a received e-invoice runs only for tm_tipork "K" or "(" with an
            ' e-invoice name. A failure in the document step sets bOK but does not skip the
            ' journal-entry step. The save fails (If bOK = False) only after both have been attempted.
            If (strTm_Tipork = "K" Or strTm_Tipork = "(") AndAlso (Not String.IsNullOrEmpty(nomeFattElettrPass)) Then
                ' bOK gathers failures from the document step and the journal step, so one failure
                ' does not stop the other from running.
                Dim bOK As Boolean = True

                If ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(True, strTm_Tipork, strTm_Anno, strTm_Serie, strTm_NumDoc, nomeFattElettrPass, idSdiFattElettrPass, strErrore) Then
                    ' A fresh ClsBusSalvataggio replaces the one used for archiving, so the
                    ' late-link call receives only the e-invoice keys.
                    infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

                    If DocMag_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(infoSalvataggio.ListaInfoSalvataggio, strCodDitta, nomeFattElettrPass, idSdiFattElettrPass, strTm_Tipork, strTm_Anno, strTm_Serie, strTm_NumDoc) Then
                        If Not AssociazioneTardiva("DOC_MAG", infoSalvataggio) Then
                            bOK = False
                        End If
                    Else
                        bOK = False
                    End If
                Else
                    bOK = False
                End If

                '               'Cerco primanota/reg iva stabiliti
                Dim dtTestMag As DataTable = Nothing
                Dim dtTestPrinot As DataTable
                Dim datePrinoDataReg As DateTime = #1/1/1900#
                Dim numPrinotNumReg As Integer = 0
                Dim strTmNumDoc As String = ""

                ' The header is read again from the database to get the journal reference in
                ' tm_datregef and tm_numregef. Both must be set, meaning a number above zero and a
                ' date after 1/1/1900. If either is missing, the journal step is skipped without
                ' touching bOK, and only the document step decides the result.
                dtTestMag = ocldHhBusF.DocMag_GetTesta(strCodDitta, strTm_Tipork, strTm_Anno, strTm_Serie, strTm_NumDoc)
                If dtTestMag IsNot Nothing AndAlso dtTestMag.Rows.Count > 0 Then
                    datePrinoDataReg = NTSCDate(dtTestMag.Rows(0)("tm_datregef"))
                    numPrinotNumReg = NTSCInt(dtTestMag.Rows(0)("tm_numregef"))
                    'Per lavorare su primanota devono essere stati valorizzati i dati stabiliti nel doc
                    If numPrinotNumReg > 0 And datePrinoDataReg > NTSCDate("#1/1/1900#") Then
                        dtTestPrinot = ocldHhBusF.PrimaNota_InfoPrimaNota(strCodDitta, datePrinoDataReg, numPrinotNumReg)
                        If dtTestPrinot IsNot Nothing AndAlso dtTestPrinot.Rows.Count > 0 Then

                            ' strTmNumDoc starts empty and is passed to this link call and then to
                            ' both update calls below.
                            If ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, strEntityDittaCorrente, datePrinoDataReg, numPrinotNumReg, nomeFattElettrPass, idSdiFattElettrPass, strTmNumDoc) Then
                                Dim dtPrinot As DataTable = Nothing
                                dtPrinot = ocldHhBusF.PrimaNota_GetInfoContabByPrimaNota(strCodDitta, datePrinoDataReg, numPrinotNumReg)
                                If dtPrinot IsNot Nothing AndAlso dtPrinot.Rows.Count > 0 Then
                                    ' Only the first row of the accounting data is used; its
                                    ' pn_escomp is passed to the journal update.
                                    Dim iEsComp As Integer = NTSCInt(dtPrinot.Rows(0)("pn_escomp"))
                                    ocldHhBusF.Prinot_SetDatiRegContByPrinot(strCodDitta, datePrinoDataReg, numPrinotNumReg, iEsComp, nomeFattElettrPass, idSdiFattElettrPass, strTmNumDoc)
                                End If

                                ' The defaults make the VAT-register update below run only when
                                ' PrimaNota_CercaInfoRegistro finds a code above zero.
                                Dim strPnCodIva As String = "0"
                                Dim strPnTipReg As String = " "
                                If PrimaNota_CercaInfoRegistro(strEntityDittaCorrente, datePrinoDataReg, numPrinotNumReg, strPnCodIva, strPnTipReg) Then

                                    Dim dtUpdateRegIva As DataTable = Nothing
                                    ' The code found by PrimaNota_CercaInfoRegistro is converted
                                    ' to an integer for the lookup. The first returned row
                                    ' supplies the mi_* register fields written back below.
                                    dtUpdateRegIva = ocldHhBusF.PrimaNota_GetInfoRegIvaByPrimaNota(strCodDitta, datePrinoDataReg, numPrinotNumReg, strPnTipReg, NTSCInt(strPnCodIva))
                                    If (dtUpdateRegIva IsNot Nothing AndAlso dtUpdateRegIva.Rows.Count > 0) And CDbl(strPnCodIva) > 0 Then
                                        ocldHhBusF.Prinot_SetDatiRegIvaByMovIva(strCodDitta, datePrinoDataReg, numPrinotNumReg, NTSCStr(dtUpdateRegIva.Rows(0).Item("mi_tregiva")), NTSCInt(dtUpdateRegIva.Rows(0).Item("mi_nregiva")), NTSCInt(dtUpdateRegIva.Rows(0).Item("mi_numpro")), NTSCStr(dtUpdateRegIva.Rows(0).Item("mi_alfpro")), NTSCDate(dtUpdateRegIva.Rows(0).Item("mi_dtcomiva")), nomeFattElettrPass, idSdiFattElettrPass, strTmNumDoc)
                                    End If
                                End If

                                ' Another fresh ClsBusSalvataggio carries only the journal-entry
                                ' keys for the PRIMA_NOTA late link.
                                infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                                If PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(infoSalvataggio.ListaInfoSalvataggio, strCodDitta, nomeFattElettrPass, idSdiFattElettrPass, datePrinoDataReg, numPrinotNumReg) Then
                                    If Not AssociazioneTardiva("PRIMA_NOTA", infoSalvataggio) Then
                                        bOK = False
                                    End If
                                Else
                                    bOK = False
                                End If
                            Else
                                ' A failure to link the journal entry marks the save as failed;
                                ' the document-side link already attempted above is not undone
                                ' here.
                                bOK = False
                            End If

                        End If
                    End If


                End If

                If bOK = False Then
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            ' Any exception is handed to GestException and the save reports failure.
            GestException(ex)
            Return False
        Finally
            ' objSdk is checked for Nothing because an exception may arrive here before or without
            ' it; the bundle message setting is always reset.
            If objSdk IsNot Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
            NoMessLicenzaArchAutomBundle_94_96(False)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the archiving check, the license test, PDF generation and the
    ''' archiving call all succeed. enumResultType is written only on the "not possible" and
    ''' "license" failures and otherwise keeps the caller's value.
    ''' </summary>
    Public Overridable Function BNQQFDIN_ArchiviazioneAutomatica(informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, bArchiviazioneMassiva As Boolean, ByRef dsEntityShared As DataSet, ByRef strErrore As String, bUtenteLicAutoriz As Boolean, ByRef enumResultType As enumArchAutoResultType) As Boolean
        Try
            Dim intWFCode As Integer = 0
            Dim strChiavePrimaria() As String = Nothing

            ' A failed Test_BusinessFile returns without touching enumResultType or strErrore, so
            ' the caller sees NoArchAuto.
            If Not Test_BusinessFile() Then
                Return False
            End If


            '       'ATTENZIONE: il numero di documenti che passo non puo' maggiore di 1 perche'
            '       'non puo' usare tante doc passthru quanti sono le doc elaborate, di solito 1!

            If Not ArchiviazioneAutomaticaPossibile("DOC_MAG",
                                                        NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_tipork")),
                                                        NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_serie")), "*",
                                                        intWFCode, bArchiviazioneMassiva) Then
                ' Archiving is not configured for this tm_tipork and tm_serie, with "*" passed as
                ' the fourth key. intWFCode, which starts at 0, goes to this check and later to
                ' EseguiArchiviazioneAutomatica.
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                Return False
            End If

            ' The license test comes after the configuration test, so an unconfigured document
            ' reports NoArchAuto even when the license flag is False.
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
                Return False
            End If


            ' strChiavePrimaria starts as Nothing; the same variable passes through PDF generation
            ' and then into the archiving call.
            If Not FattDiffInterattiva_GeneraPDF(strChiavePrimaria) Then
                Return False
            End If


            If Not EseguiArchiviazioneAutomatica(
                "DOC_MAG",
                NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_tipork")),
                NTSCStr(dsEntityShared.Tables("TESTMAG").Rows(0).Item("tm_serie")), "*",
                informazioniSalvataggio, intWFCode, strChiavePrimaria, bArchiviazioneMassiva, strErrore) Then
                Return False
            End If

            ' On success enumResultType is left unchanged; the caller checks bArch first, so the
            ' value is not consulted.
            Return True


        Catch ex As Exception
            ' With no Return after the Catch, the function ends with the Boolean default False and
            ' an unchanged enumResultType.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Archives the selected row from the toolbar. It stops silently unless the Me.Item entry under
    ''' this method's name is True, the archiving button is visible and the integration events are
    ''' possible. The keys are built with False as the first argument, where the viewing method
    ''' passes True.
    ''' </summary>
    Public Overridable Sub FattDifferita_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me.Item("FattDifferita_ArchiviazioneDaToolbar") = False Then Exit Sub
            If bVisualizzaTastoArchiviazione = False Then Exit Sub

            If Not FattDifferita_TestEventiBusinessFilePossibili() Then Exit Sub
            If Not FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, drCorrente) Then Exit Sub

            InserimentoDaSdk("DOC_MAG", NTSCStr(drCorrente("tm_tipork")), NTSCStr(drCorrente("tm_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region 'FUNCTION_DIFF_INTERATTIVA . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . . .

    ''' <summary>
    ''' Opens the archived item for the selected row through the SDK. Unlike archiving, it does not
    ''' check the button-visibility flag. The keys are built with True as the first argument, and
    ''' any exception goes to GestException.
    ''' </summary>
    Public Overridable Sub FattDifferita_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me.Item("FattDifferita_VisualizzazioneDaToolbar") Then Exit Sub
            If Not FattDifferita_TestEventiBusinessFilePossibili() Then Exit Sub
            If Not FattDifferita_CreaArrayValoriChiavi(True, informazioniSalvataggio, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("DOC_MAG", NTSCStr(drCorrente("tm_tipork")), NTSCStr(drCorrente("tm_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub


End Class
