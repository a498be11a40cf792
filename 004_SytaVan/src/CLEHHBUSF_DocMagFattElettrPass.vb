' Links warehouse documents to received electronic invoices, and files or shows document archive
' attachments for journal entries. Invoice work begins with DocMag_IsLegataConFattElettrPassiva:
' it treats an invoice name passed in as proof of a link, and otherwise asks the data layer
' ocldHhBusF for the name and idSdi. Display, the selection zoom and the consistency checks all
' run on the name and idSdi that call returns. The archiving region builds a ClsBusSalvataggio key
' object for the current journal entry and hands it, with the "PRIMA_NOTA" object code, to the SDK
' wrapper methods.
Imports SytaVan.CLN__STD
Imports System.Data.OleDb
Imports System.Xml
Imports Lanveren.BusinessFile.Utility
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
    
#Region " Docmag - Collegamento fatture elettroniche "

    ''' <summary>
    ''' Returns False when no received invoice is linked or when XSLT rendering fails. Otherwise it
    ''' returns True, including on the older menu path, whose result is not checked.
    ''' </summary>
    Public Overridable Function DocMag_VisualizzaFattElettrPassXslt2(ByVal codditt As String, ByVal anno As Short, _
                                                            ByVal tipork As String, ByVal serie As String, _
                                                            ByVal numDoc As Integer, ByVal nomeFattElettrPass As String, _
                                                            ByVal idSdi As String) As Boolean
        Try
            Dim bLegata As Boolean = False
            Dim bVisualizzaFeMinester As Boolean = False
            Try
                ' Any error while reading the company setting is swallowed, which leaves
                ' bVisualizzaFeMinester False. In that case the XSLT rendering path is used, the
                ' same as when the setting is left at its "N" default.
                If ocldBase.GetSettingBusDitt(strDittaCorrente, "BNQQFAEP", "OPZIONI", ".", _
                                              "LANBERIA_VisualizzaFeMinesterialeDaDOCMAG", _
                                              " ", " ", "N") = "S" Then
                    bVisualizzaFeMinester = True
                End If
            Catch ex As Exception

            End Try

            ' The link check uses the entity's current company, and it may replace the local
            ' nomeFattElettrPass and idSdi. Both display paths below then use those replaced
            ' values. A failed lookup is treated the same as "not linked".
            If Not DocMag_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente, anno, tipork, serie, numDoc, nomeFattElettrPass, idSdi, bLegata) Then
                bLegata = False
            End If

            If bLegata = False Then
                ' Tells the user that no invoice is linked and stops, so neither display path
                ' runs.
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata al documento")
                Return False
            End If

            If bVisualizzaFeMinester = True Then
                'Visualizzazione di tipo precdente: apre un menu con le possibilità di visualizzazione
                'della fattura elettronica
                Me.DocMag_VisualizzaFattElettrPass(codditt, anno, tipork, serie, numDoc, nomeFattElettrPass, idSdi)
            Else
                'Visualizzazione della fattura elettronica mediante applicazione dell'XSLT del MEF
                If Not Me.FattElettrPassive_RenderizzazioneXslt2(nomeFattElettrPass, idSdi) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' Unexpected errors go to GestException and the caller only sees False.
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verifica se il documento di magazzino corrente sia legato con una/più fatture elettroniche passive
    ''' </summary>
    Public Overridable Function DocMag_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal anno As Integer, _
                                                           ByVal tipork As String, ByVal serie As String, _
                                                           ByVal numDoc As Integer, ByRef nomeFattElettrPass As String, _
                                                           ByRef idSdi As String, ByRef bLegata As Boolean) As Boolean
        ' The return value reports whether the lookup ran without error, and bLegata reports
        ' whether a link exists. A non-blank nomeFattElettrPass counts as linked and skips the
        ' query, so idSdi keeps whatever the caller passed. A blank or spaces-only name, e.g. "
        ' ", trims to "" and makes the data layer fill bLegata, the name and idSdi.
        Try
            bLegata = False
            bLegata = NTSCStr(nomeFattElettrPass).Trim <> ""
            If bLegata = False Then
                If Not Me.ocldHhBusF.DocMag_IsLegataConFattElettrPassiva(codditt, anno, tipork, serie, numDoc, _
                                                                         bLegata, nomeFattElettrPass, idSdi) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Apre lo zoom delle fatture elettroniche gestite in Business
    ''' </summary>
    ''' <param name="nomeFattura">ritorna Optional, il nome della fattura</param>
    ''' <param name="idSdi">ritorna Optional, l'idSdi della fattura</param>
    ''' <param name="dataXML">ritorna Optional, la data della fattura</param>
    ''' <param name="numeroDocXML">ritorna Optional, il numero doc della fattura</param>
    ''' <param name="serieXML">ritorna Optional, la serie legata alla fattura</param>
    ''' <param name="numDocXML">ritorna Optional, il nr documento associato</param>
    ''' <param name="contoXML">ritorna Optional, il conto del documento collegato</param>
    ''' <param name="strErrore">ritorna Optional, l'errore generato durante l'elaborazione della routine</param>
    ''' <returns>True se tutto ok, false altrimenti</returns>
    Public Overridable Function DocMag_ZoomFattElettrPass(ByVal conto As Integer, _
                                             Optional ByRef nomeFattura As String = "", _
                                             Optional ByRef idSdi As String = "", _
                                             Optional ByRef dataXML As Date = Nothing, _
                                             Optional ByRef numeroDocXML As String = "", _
                                             Optional ByRef serieXML As String = "", _
                                             Optional ByRef numDocXML As Integer = 0, _
                                             Optional ByRef contoXML As Integer = 0, _
                                             Optional ByRef strErrore As String = "") As Boolean
        ' Carries the request into the zoom form and brings the chosen invoice back out through
        ' bPar1 and ctlPar1.
        Dim cldParams As New CLE__CLDP
        Dim currRow As DataRow = Nothing
        strErrore = ""

        Try
            ' Stops silently unless the business file module passes its test. strErrore stays
            ' empty in that case.
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            ' The zoom is launched through the caller form's menu, so without a caller form
            ' nothing can be opened.
            If Me.FormChiamante Is Nothing Then
                Return False
            End If
            Dim cleDocMag As CLEVEBOLL = CType(Me.Entity, CLEVEBOLL)

            With cldParams
                ' strParam marks the zoom as opened from a warehouse document, and ctlPar2 passes
                ' the supplier account given by the caller.
                .strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.FROM_DOCMAG.ToString
                .ctlPar2 = conto
            End With
            ' The selection is read from cldParams straight after this call, so the zoom must have
            ' set bPar1 and ctlPar1 by the time it returns.
            Me.FormChiamante.oMenu.RunChild("SytaVan", "FRMQQFAEP", "", Me.strDittaCorrente, "", _
                                            "BNQQFAEP", cldParams, "", True, True)
            ' bPar1 True means a row was picked, and that row arrives in ctlPar1. If nothing was
            ' picked the method returns False and leaves every ByRef output unchanged, except
            ' strErrore, which was already cleared.
            If cldParams.bPar1 = True Then
                currRow = CType(cldParams.ctlPar1, DataRow)
                nomeFattura = NTSCStr(currRow("ie_nome_fattura"))
                idSdi = NTSCStr(currRow("ie_id_sdi"))
                dataXML = NTSCDate(currRow("ie_dataDoc"))
                numeroDocXML = NTSCStr(currRow("ie_numDoc"))
                serieXML = NTSCStr(currRow("ie_serieBus"))
                numDocXML = NTSCInt(currRow("ie_numDocBus"))
                contoXML = NTSCInt(currRow("ie_contoBus"))
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Unlike the other methods, errors here are not passed to GestException. Only the
            ' message text reaches the caller through strErrore.
            strErrore = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the first row of dtTestMag, the document header, with the archived electronic
    ''' invoice linked to it. The checks run in this order: VAT breakdown, supplier account, then
    ''' document total. The first mismatch returns False with a readable message in strErrori.
    ''' Returns True when there is no linked invoice or when every check passes.
    ''' </summary>
    Public Overridable Function DocMag_ControlliFattElettrPass(ByVal dtTestMag As DataTable, _
                                                               ByVal nomeFattElettrPass As String, _
                                                               ByVal idSdi As String, _
                                                               ByRef strErrori As String) As Boolean
        Dim bLegataConFattElettrPassiva As Boolean = False
        Dim objControlliIvaFatture As ClsControlliIvaFattElettr = Nothing
        Dim objFattura As Object = Nothing
        Dim importoTotFattElettr As Decimal = 0D
        Dim ctoFatt As Integer = 0
        Dim fileBytes() As Byte = Nothing
        Dim versioneFatt As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.NonDefinita
        Dim bolloFatt As Decimal = 0D
        Dim dtAliq As New DataTable()
        Dim importoTotDoc As Decimal = 0D

        Try
            ' Only the first row is read. An empty table throws here and ends in the catch, with
            ' the full exception text in strErrori.
            Dim currRow As DataRow = dtTestMag.Rows(0)
            Dim codditt As String = NTSCStr(currRow("codditt"))
            Dim anno As Short = NTSCInt(currRow("et_anno"))
            Dim tipork As String = NTSCStr(currRow("et_tipork"))
            Dim serie As String = NTSCStr(currRow("et_serie"))
            Dim numDoc As Integer = NTSCInt(currRow("et_numdoc"))
            ' A failed link lookup and an unlinked document both return True, so documents without
            ' an invoice always pass these checks.
            If DocMag_IsLegataConFattElettrPassiva(codditt, anno, tipork, serie, numDoc, _
                                                   nomeFattElettrPass, idSdi, bLegataConFattElettrPassiva) = False Then
                Return True
            End If
            If bLegataConFattElettrPassiva = False Then
                Return True
            End If

            Dim cleDocMag As CLEVEBOLL = CType(Me.Entity, CLEVEBOLL)

            ' Loads the archived invoice as a late-bound object, along with its bytes and version.
            ' A failure returns False with strErrori as set by that call.
            If Me.FattElettrPassive_GetFatturaArchiviata(nomeFattElettrPass, idSdi, objFattura, fileBytes, versioneFatt, strErrori) = False Then
                Return False
            End If

            objControlliIvaFatture = New ClsControlliIvaFattElettr()

            '---Controlli: i totali di riferimento sono il totale documento e il castello iva
            '   in Business; in pratica si controllano le sconto maggiorazione e i castelli iva
            '   riferiti al body 0 (principale) e si controlla il totale documento. Non si controllano i body aggiunitivi
            'Totale doc
            importoTotDoc = NTSCDec(currRow("Et_totdoc"))

            'Castello iva
            Dim dtIvaReg As New DataTable()
            ' Holds the document's own VAT breakdown: one row per used VAT code, with its rate
            ' looked up and its taxable amount.
            dtIvaReg.Columns.Add(New DataColumn("codiceIva", GetType(Short)))
            dtIvaReg.Columns.Add(New DataColumn("aliquota", GetType(Decimal)))
            dtIvaReg.Columns.Add(New DataColumn("imponibile", GetType(Decimal)))
            ' The header has eight VAT slots, et_codiva_1..8 paired with et_imponib_1..8, and k
            ' walks them in order.
            Dim k As Integer = 1
            Dim codiceIva As Short = 0
            Dim codiceIvaRig As String = ""
            While k <= 8
                codiceIva = NTSCInt(currRow("et_codiva_" & k.ToString))
                codiceIvaRig = ""

                ' A zero code counts as Nothing for a Short, so empty slots are skipped. For
                ' example, if et_codiva_3 is 0, slot 3 adds no row.
                If codiceIva <> Nothing Then
                    Dim nuovaRigaIva As DataRow = dtIvaReg.NewRow
                    nuovaRigaIva("codiceIva") = codiceIva
                    nuovaRigaIva("imponibile") = currRow("et_imponib_" & k.ToString)

                    ' Looks the code up in the TABCIVA table and reads the rate from tb_aliq. A
                    ' row is added only when the lookup succeeds and returns data, so a code with
                    ' no table row drops out of the comparison without any message. dtAliq is
                    ' reused on every pass.
                    If CType(Me.oApp.oMenu, CLE__MENU).ValCodiceDb(NTSCStr(codiceIva), codditt, _
                                            "TABCIVA", _
                                            "N", codiceIvaRig, dtAliq, "", "", "") Then
                        If dtAliq Is Nothing = False AndAlso dtAliq.Rows.Count > 0 Then
                            nuovaRigaIva("aliquota") = NTSCDec(dtAliq.Rows(0).Item("tb_aliq"))

                            dtIvaReg.Rows.Add(nuovaRigaIva)
                        End If
                    End If
                End If

                k += 1
            End While
            For Each currIva As DataRow In dtIvaReg.Rows
                ' Document amounts go into the third argument with 0 as the second. Invoice
                ' amounts, added below, go into the second argument with 0 as the third. Each rate
                ' therefore carries both sides in separate slots.
                objControlliIvaFatture.AddImponibile(NTSCDec(currIva("aliquota")), 0D, NTSCDec(currIva("imponibile")))
            Next

            'Bollo
            If objFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento Is Nothing = False Then
                If objFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo Is Nothing = False Then
                    bolloFatt = NTSCDec(objFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
                End If
            End If

            'Dati riepilogo
            'Castello iva
            For Each currRiep As Object In objFattura.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
                objControlliIvaFatture.AddImponibile(currRiep.AliquotaIVA, _
                                                     currRiep.ImponibileImporto, 0D)
            Next
            ' A False result stops at once with whatever CheckCoerenzaAliquote put in strErrori. A
            ' True result with non-empty strErrori means discrepancies were found, and they get
            ' wrapped with a heading below.
            If objControlliIvaFatture.CheckCoerenzaAliquote(bolloFatt, strErrori) = False Then
                Return False
            End If
            If strErrori.Trim <> "" Then
                strErrori = "ATTENZIONE: il documento risulta avere una fattura elettronica collegata" & vbNewLine & _
                            "Risultano " & _
                            "le seguenti discrepanze tra il castello iva del documento Business e " & _
                            "della fattura elettronica" & vbNewLine & _
                            vbNewLine & _
                            strErrori
                Return False
            End If

            ' The declared total is used only when its Specified flag is set. Otherwise the total
            ' is rebuilt from the summary lines as taxable amount plus tax, plus accessory costs
            ' where given. For example, lines of 100+22 and 50+5 with 2 of accessory costs give
            ' 179.
            If objFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
                importoTotFattElettr = objFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
            Else
                'Totale doc
                For Each currRiep As Object In objFattura.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
                    importoTotFattElettr += (currRiep.ImponibileImporto + currRiep.Imposta)
                    If currRiep.SpeseAccessorieSpecified Then
                        importoTotFattElettr += currRiep.SpeseAccessorie
                    End If
                Next
            End If
            'Conto
            If FattElettrPassive_GetConto(nomeFattElettrPass, idSdi, ctoFatt) = False OrElse ctoFatt = Nothing Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbNewLine & _
                            "Non è possibile recuperare il conto fornitore associato al documento XML"
                Return False
            End If
            ' Fails only when the invoice account matches neither et_conto nor et_contfatt. For
            ' example, ctoFatt 1001 with et_conto 2000 and et_contfatt 1001 passes.
            If ctoFatt <> NTSCInt(currRow("et_conto")) And ctoFatt <> NTSCInt(currRow("et_contfatt")) Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbNewLine & _
                            "Il conto fornitore associato al documento XML non è congruo con il conto fornitore " & _
                            "di questo documento (" & ctoFatt.ToString & ")"
                Return False
            End If

            'Totale documento
            If importoTotDoc <> importoTotFattElettr Then
                ' The Decimal comparison is exact with no tolerance, so 100.00 against 100.01
                ' fails. Both amounts are shown in their default text form.
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbNewLine & _
                            "L'importo della registrazione: " & importoTotDoc & "€ differisce da quello " & _
                            "della fattura eletronica che è di: " & importoTotFattElettr & "€"

                Return False
            End If

            Return True

        Catch ex As Exception
            ' The full exception text, stack included, is returned in strErrori instead of going
            ' to GestException.
            strErrori = ex.ToString()

            Return False
        End Try
    End Function

#End Region


#Region "Archiviazione dei documenti"

    ''' <summary>
    ''' The Localization check and the archive-button flag are joined with Or, so both are evaluated
    ''' and either one being False ends the sub. The keys are built with False as the first
    ''' argument, where the display action passes True. The registry cause and series are looked up
    ''' before anything is handed to InserimentoDaSdk.
    ''' </summary>
    Public Overridable Sub PrimaNota_ArchiviazioneDaToolbar()
        Dim objInfoChiavi As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objBE As CLECGPRIN = Nothing
        ' These are the starting values passed to PrimaNota_CercaInfoRegistro, and they reach
        ' InserimentoDaSdk unless that call replaces them.
        Dim causaleRegistro As String = "0"
        Dim serieRegistro As String = " "

        Try
            If Me.Localization("PrimaNota_ArchiviazioneDaToolbar") = False Or _
                    Me.bVisualizzaTastoArchiviazione = False Then
                Exit Sub
            End If

            objBE = CType(Me.Entity, CLECGPRIN)

            If Me.PrimaNota_TestEventiBusinessFilePossibili = False Then
                Exit Sub
            End If

            If Me.PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(objBE.strDittaCorrente), _
                                                  NTSCDate(objBE.strDatreg), NTSCInt(objBE.lNumeroReg), _
                                                  objInfoChiavi) = False Then
                Exit Sub
            End If

            If Me.PrimaNota_CercaInfoRegistro(NTSCStr(objBE.strDittaCorrente), NTSCDate(objBE.strDatreg), _
                                              NTSCInt(objBE.lNumeroReg), causaleRegistro, serieRegistro) = False Then
                Exit Sub
            End If

            ' The cause code comes from the first row of dttTabcauc. If that table is empty the
            ' error goes to GestException.
            Me.InserimentoDaSdk("PRIMA_NOTA", NTSCStr(objBE.dttTabcauc.Rows(0).Item("tb_codcauc")), serieRegistro, causaleRegistro, objInfoChiavi)

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the automatic folder keys through PrimaNota_FascicolazioneAutomatica and shows the
    ''' folder only if that whole sequence succeeds.
    ''' </summary>
    Public Overridable Sub PrimaNota_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim objInfoChiavi As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objInfoChiaviMag As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Me.Localization("PrimaNota_VisualizzaFascicoloAutomaticoDaToolbar") = False Then
                Exit Sub
            End If

            Dim objBE As CLECGPRIN = Nothing
            objBE = CType(Me.Entity, CLECGPRIN)

            ' The literal False and the expression passed to the ByRef parameters go through
            ' temporary copies, so any change the callee makes to them is lost here. bSalvataggio
            ' False makes the event test run, and the folder link is forced with messages enabled.
            If Me.PrimaNota_FascicolazioneAutomatica(objInfoChiavi, objInfoChiaviMag, False, _
                                                     NTSCStr(objBE.dttTabcauc.Rows(0).Item("tb_codcauc")), _
                                                     "", "", _
                                                     False, True, True) = False Then
                Exit Sub
            End If

            Me.VisualizzaFascicoloAutomatico("PRIMA_NOTA", objInfoChiavi)

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When bFromContabilizzazione is True, the event test and key building are both skipped, so
    ''' the caller must pass already filled key objects. FascicolazioneAutomaticaPossibile must pass
    ''' before EseguiFascicolazioneAutomatica runs. A refusal from either returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, _
                                                                   ByRef informazioniFascicolazioneDocMag As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, _
                                                                   ByRef bFromContabilizzazione As Boolean, _
                                                                   ByRef Tipo As String, _
                                                                   ByVal serie As String, _
                                                                   ByVal registro As String, _
                                                                   ByVal bSalvataggio As Boolean, _
                                                                   ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean, _
                                                                   ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            If bFromContabilizzazione = False Then
                ' AndAlso means the event test runs only outside a save, so a save goes straight
                ' to key building.
                If bSalvataggio = False AndAlso Me.PrimaNota_TestEventiBusinessFilePossibili = False Then
                    Return False
                End If

                If Me.PrimaNota_CreaArrayValoriChiaviFascicolazione(informazioniFascicolazione, informazioniFascicolazioneDocMag) = False Then
                    Return False
                End If
            End If

            If Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "PRIMA_NOTA", Tipo, serie, registro, _
                                                    bVisMsgFascicolazioneNonAmmessa) = False Then
                Return False
            End If

            If Me.EseguiFascicolazioneAutomatica("PRIMA_NOTA", Tipo, serie, registro, True, False, _
                                                 bForzaCollegamentoFascicoloPrimaNota, _
                                                 informazioniFascicolazione, informazioniFascicolazioneDocMag) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the journal entry keys and adds the user, database name, company, cause and "*" for
    ''' series and registry. It then asks the SDK to delete the attachment identified by category,
    ''' field id and DittaBF. Returns False without a message if the entry's data row is missing.
    ''' </summary>
    Public Overridable Function PrimaNota_CancellazioneManuale(ByVal strDittaCorrente As String, ByVal datReg As Date, _
                                                               ByVal numReg As Integer, ByVal codiceCategoria As Integer, _
                                                               ByVal idCampo As Integer, ByVal DittaBF As String, _
                                                               ByRef strErrori As String) As Boolean
        Dim objInfoChiavi As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Me.Localization("PrimaNota_CancellazioneManuale") = False Then
                Return False
            End If

            If Me.PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(strDittaCorrente), datReg, numReg, objInfoChiavi) = False Then
                Return False
            End If

            Dim dtInfoPrimaNota As DataTable = Nothing
            dtInfoPrimaNota = Me.ocldHhBusF.PrimaNota_InfoPrimaNota(strDittaCorrente, datReg, numReg)
            If dtInfoPrimaNota Is Nothing OrElse dtInfoPrimaNota.Rows.Count = 0 Then
                Return False
            End If

            ' objInfoChiavi is expected to have been created by PrimaNota_CreaArrayValoriChiavi
            ' once that call returned True.
            objInfoChiavi.UtenteBUS = oApp.User.Nome
            objInfoChiavi.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            objInfoChiavi.DittaBUS = strDittaCorrente
            objInfoChiavi.CodiceOggetto = "PRIMA_NOTA"
            ' CStr throws on a DBNull cause, which ends in GestException.
            objInfoChiavi.TipoOggetto = CStr(dtInfoPrimaNota.Rows(0)("pn_causale"))
            objInfoChiavi.Serie = "*"
            objInfoChiavi.Registro = "*"
            objInfoChiavi.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Business

            If Me.objSdk.SDK_Cancella_documenti_principali(objInfoChiavi, codiceCategoria, idCampo, DittaBF, strErrori) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' These ByRef outputs codiceCategoria, idCampo and DittaBF match the inputs of
    ''' PrimaNota_CancellazioneManuale. The category and field id are reset to 0 first, so early
    ''' exits leave them at 0. DittaBF is not reset.
    ''' </summary>
    Public Overridable Function PrimaNota_ArchiviazioneManuale(ByVal strDittaCorrente As String, ByVal datReg As Date, _
                                                               ByVal numReg As Integer, ByVal PathFile As String, _
                                                               ByRef codiceCategoria As Integer, ByRef idCampo As Integer, _
                                                               ByRef DittaBF As String, ByRef strErrori As String) As Boolean
        Dim objInfoChiavi As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        codiceCategoria = 0
        idCampo = 0

        Try
            If Me.Localization("PrimaNota_ArchiviazioneManuale") = False Then
                Return False
            End If

            If Me.PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(strDittaCorrente), datReg, numReg, objInfoChiavi) = False Then
                Return False
            End If

            ' A category of zero or less ends the method with False and no message, and strErrori
            ' is left untouched.
            Me.objSdk.SDK_GetCategoriaAllegatiAutofatture(codiceCategoria)
            If codiceCategoria <= 0 Then
                Return False
            End If

            Dim dtInfoPrimaNota As DataTable = Nothing
            dtInfoPrimaNota = Me.ocldHhBusF.PrimaNota_InfoPrimaNota(strDittaCorrente, datReg, numReg)
            If dtInfoPrimaNota Is Nothing OrElse dtInfoPrimaNota.Rows.Count = 0 Then
                Return False
            End If

            objInfoChiavi.UtenteBUS = oApp.User.Nome
            objInfoChiavi.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            objInfoChiavi.DittaBUS = strDittaCorrente
            objInfoChiavi.CodiceOggetto = "PRIMA_NOTA"
            objInfoChiavi.TipoOggetto = CStr(dtInfoPrimaNota.Rows(0)("pn_causale"))
            objInfoChiavi.Serie = "*"
            objInfoChiavi.Registro = "*"
            objInfoChiavi.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Business

            ' Indexes the file at PathFile under the entry's keys and the attachment category,
            ' passing idCampo and DittaBF through to the SDK.
            If Me.objSdk.SDKIndicizzazioneAutomatica(objInfoChiavi, PathFile, False, codiceCategoria, False, True, _
                                                     idCampo, DittaBF, strErrori) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same checks as the archive button except the button-visibility flag. It builds keys
    ''' in the True mode and passes "*" for series and registry instead of looking them up.
    ''' </summary>
    Public Overridable Sub PrimaNota_VisualizzazioneDaToolbar()
        Dim objInfoChiavi As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objBE As CLECGPRIN = Nothing

        Try
            If Me.Localization("PrimaNota_VisualizzazioneDaToolbar") = False Then
                Exit Sub
            End If

            objBE = CType(Me.Entity, CLECGPRIN)

            If Me.PrimaNota_TestEventiBusinessFilePossibili = False Then
                Exit Sub
            End If

            If Me.PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(objBE.strDittaCorrente), _
                                                  NTSCDate(objBE.strDatreg), NTSCInt(objBE.lNumeroReg), _
                                                  objInfoChiavi) = False Then
                Exit Sub
            End If

            Me.VisualizzazioneDaSdk("PRIMA_NOTA", NTSCStr(objBE.dttTabcauc.Rows(0).Item("tb_codcauc")), _
                                    "*", "*", objInfoChiavi)

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

#End Region

End Class
