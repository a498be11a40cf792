' Column-change handlers and save logic for the electronic invoice rows in dsShared. They check
' the supplier account, reception date, accounting model and status before a proposed value
' reaches the row. Before-handlers either let the value through or put back the row's current
' value, raise a remote message and return False. After-handlers fill in the accounting model from
' the account and business document type via oCldFaep.GetModelloDefault. Save walks new and
' changed rows, writes each through oCldFaep, passes account changes on with AggiornaConto and
' accepts each row only after it is written; caught exceptions go to GestErr and the function then
' returns False.
Imports System.Data.SqlClient
Imports System.IO
Imports Newtonsoft.Json
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATI
Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    ''' <summary>
    ''' Checks the proposed supplier account in stages: it must exist (ValCodiceDb also fills
    ''' descrizione and dtConto), pass the type and mastro filters, and match the invoice's VAT
    ''' number or fiscal code. ChekContoByPIva is the last fallback. Any rejection puts back the
    ''' row's current ie_contoBus and returns False; success copies the account description into
    ''' xx_contoBus.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_ie_contobus(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim descrizione As String = ""
        Dim dtConto As New DataTable
        Dim pivA As String = ""
        Dim codfisc As String = ""
        Dim pivaPrefisso As String = ""
        Dim bSuccessoPariva As Boolean = False
        Try


            ' Lookup failure is the first gate; dtConto is only read after this succeeds.
            If oCldFaep.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", descrizione, dtConto, "", "", "") = False Then
                Dim oNtseventargs2 As New NTSEventArgs("", "Codice non trovato in anagrafica fornitori")
                ThrowRemoteEvent(oNtseventargs2)
                e.ProposedValue = e.Row.Item("ie_contoBus")
                Return False
            End If
            'Se il conto scelto non è un conto fornitore
            If dtConto.Rows.Count > 0 Then
                ' An account whose an_tipo is not "F" passes only when the
                ' LANBERIA_ABILITA_CONTO_CLIENTE setting is "S".
                If dtConto.Rows(0)("an_tipo").ToString.ToUpper <> "F" Then
                    'Controllo se è attivata l'opzione di sostituzione con conto cliente
                    If NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_ABILITA_CONTO_CLIENTE", "0", " ", "N")).ToUpper <> "S" Then
                        Dim oNtseventargs2 As New NTSEventArgs("", "Codice non trovato in anagrafica fornitori")
                        ThrowRemoteEvent(oNtseventargs2)
                        e.ProposedValue = e.Row.Item("ie_contoBus")
                        Return False
                    End If
                End If
            End If

            ' A codMastroFiltro of zero turns the mastro check off; otherwise the account's
            ' an_codmast must equal it exactly.
            If codMastroFiltro <> 0 AndAlso codMastroFiltro <> NTSCInt(dtConto.Rows(0)("an_codmast")) Then
                Dim mess As String = "Il conto scelto non appartiene al mastro " & codMastroFiltro
                Dim tmpNtseventargs As New NTSEventArgs("", mess)
                ThrowRemoteEvent(tmpNtseventargs)
                e.ProposedValue = e.Row.Item("ie_contoBus")
                Return False
            End If
            pivA = NTSCStr(e.Row.Item("ie_piva"))
            codfisc = NTSCStr(e.Row.Item("ie_codfisc"))

            ' The first two characters of ie_piva are treated as a prefix and removed before
            ' comparing, e.g. "IT01234567890" gives prefix "IT" and pivA "01234567890".
            If pivA.Trim <> "" Then
                pivaPrefisso = pivA.Substring(0, 2)
                pivA = pivA.Substring(2, pivA.Length - 2)

            End If
            ' A match on the stripped VAT against the account's VAT number is enough.
            If pivA.Trim <> "" And pivA = NTSCStr(dtConto.Rows(0)("an_pariva")) Then
                bSuccessoPariva = True
            End If
            ' A fiscal-code match also counts, taken either from the stripped VAT or from the
            ' invoice's own ie_codfisc.
            If (pivA.Trim <> "" And pivA = NTSCStr(dtConto.Rows(0)("an_codfis"))) Or (codfisc.Trim <> "" And codfisc = NTSCStr(dtConto.Rows(0)("an_codfis"))) Then
                bSuccessoPariva = True
            End If
            ' When the prefix is not "IT" (any case), the full unstripped ie_piva is compared with
            ' the account's fiscal code, ignoring case and surrounding spaces.
            If pivaPrefisso.Trim <> "" AndAlso pivaPrefisso.ToLower.Trim <> "IT".ToLower.Trim Then
                If NTSCStr(e.Row.Item("ie_piva")).Trim.ToLower = NTSCStr(dtConto.Rows(0)("an_codfis")).Trim.ToLower Then
                    bSuccessoPariva = True
                End If
            End If

            'Controllo se il conto che l'utente sta inserendo è compatibile con la piva e conto automatico
            If bSuccessoPariva = False Then
                ' Last resort: the data layer is asked for an account by the stripped VAT,
                ' starting from the chosen account, and only a result equal to the chosen account
                ' counts as a match.
                If NTSCStr(oCldFaep.ChekContoByPIva(strDittaCorrente, NTSCInt(dtConto.Rows(0)("an_conto")), pivA)) = NTSCStr(dtConto.Rows(0)("an_conto")) Then
                    bSuccessoPariva = True
                End If
            End If
            If bSuccessoPariva = False Then
                Dim oNtseventargs2 As New NTSEventArgs("", "Il conto fornitore scelto (" & e.ProposedValue.ToString & ") non è coerente con la partita iva/codice fiscale della fattura elettronica")
                ThrowRemoteEvent(oNtseventargs2)
                e.ProposedValue = e.Row.Item("ie_contoBus")
                Return False
            End If

            If bSuccessoPariva = True Then
                ' Once accepted, a mismatch between two non-empty fiscal codes only shows a
                ' warning; the account is still accepted.
                If NTSCStr(dtConto.Rows(0)("an_codfis")).Trim <> "" And codfisc.Trim <> "" Then
                    If NTSCStr(dtConto.Rows(0)("an_codfis")).Trim.ToLower <> codfisc.Trim.ToLower Then
                        Dim oNtseventargs2 As New NTSEventArgs("", "Attenzione il conto fornitore scelto (" & e.ProposedValue.ToString & ") non è coerente con il codice fiscale della fattura elettronica. Codice fiscale XML: '" & codfisc.Trim & "' Codice fiscale conto: '" & NTSCStr(dtConto.Rows(0)("an_codfis")).Trim & "'")
                        ThrowRemoteEvent(oNtseventargs2)
                    End If

                End If
            End If
            e.Row.Item("xx_contoBus") = descrizione
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Looks up the default accounting model for the new account, using e.ProposedValue, and the
    ''' row's business document type. The xx_regauto value written is whatever regAuto holds after
    ''' the call. A non-zero model is stored and flagged automatic ("S"); zero clears the model and
    ''' both flags.
    ''' </summary>
    Public Overridable Function AfterColUpdate_ie_contobus(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim modelloDefault As Integer = 0
        Dim regAuto As String = "N"
        Try
            modelloDefault = oCldFaep.GetModelloDefault(strDittaCorrente, NTSCInt(e.ProposedValue), NTSCStr(e.Row.Item("ie_tipodocbus")), regAuto)
            If modelloDefault <> 0 Then
                e.Row.Item("ie_codmodellocontabile") = modelloDefault
                e.Row.Item("ie_modelloAutomatico") = "S"
                e.Row.Item("xx_regauto") = regAuto
            Else
                e.Row.Item("ie_codmodellocontabile") = 0
                e.Row.Item("ie_modelloAutomatico") = "N"
                e.Row.Item("xx_regauto") = "N"
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Recomputes the model only when the row already has one (non-zero), so rows with no model
    ''' stay empty. With no account the model is cleared rather than looked up.
    ''' </summary>
    Public Overridable Function AfterColUpdate_ie_tipodocbus(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim modelloDefault As Integer = 0
        Dim regAuto As String = "N"
        Try
            If NTSCInt(e.Row.Item("ie_codmodellocontabile")) <> 0 Then
                If NTSCInt(e.Row.Item("ie_contobus")) <> 0 Then
                    modelloDefault = oCldFaep.GetModelloDefault(strDittaCorrente, NTSCInt(e.Row.Item("ie_contobus")), NTSCStr(e.Row.Item("ie_tipodocbus")), regAuto)
                Else
                    modelloDefault = 0
                End If

                If modelloDefault <> 0 Then
                    e.Row.Item("ie_codmodellocontabile") = modelloDefault
                    e.Row.Item("ie_modelloAutomatico") = "S"
                    e.Row.Item("xx_regauto") = regAuto
                Else
                    e.Row.Item("ie_codmodellocontabile") = 0
                    e.Row.Item("ie_modelloAutomatico") = "N"
                    e.Row.Item("xx_regauto") = "N"
                End If
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_ie_datascarico(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            ' The comparison is strictly greater, so a reception date equal to the document date
            ' is accepted. An earlier one is replaced by an empty value after the message, and the
            ' handler still returns True.
            If NTSCDate(e.Row.Item("ie_dataDoc")).Date > NTSCDate(e.ProposedValue).Date Then
                Dim oNtseventargs2 As New NTSEventArgs("", "La data di ricezione non pò essere antecedente alla data del documento: " & NTSCDate(e.Row.Item("ie_dataDoc")).ToShortDateString)
                ThrowRemoteEvent(oNtseventargs2)
                e.ProposedValue = ""
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Delegates entirely to the data layer, scoped to the current company.
    ''' </summary>
    Public Overridable Function SganciaFatturaDaPrimaNota(nomeFattura As String, idSdi As String) As Boolean
        Return oCldFaep.SganciaFatturaDaPrimaNota(strDittaCorrente, nomeFattura, idSdi)
    End Function

    ''' <summary>
    ''' Returns True when the trimmed, lower-cased type equals any of the eight codes listed; any
    ''' other value, including an empty string, returns False.
    ''' </summary>
    Public Function IsFE_AutofatturaIntegrazione(stipoDoc As String) As Boolean
        If stipoDoc.Trim.ToLower = "TD16".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD17".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD18".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD19".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD20".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD21".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD22".Trim.ToLower Or stipoDoc.Trim.ToLower = "TD23".Trim.ToLower Then

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks a manually chosen accounting model against the models available for the row's account
    ''' and business document type, and fills the related display and flag columns.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_ie_codmodellocontabile(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim modelliContabili As DataSet = Nothing
        Dim modelloDatiXml As String = ""
        Dim rowDati As DataRow
        Try
            ' When the block flag is on and the invoice type matches IsFE_AutofatturaIntegrazione,
            ' the model is forced to 0 and no other check runs.
            If bBloccaPrimaNotaAutoIntegra Then
                Dim stipoDocument As String = NTSCStr(e.Row.Item("ie_tipoDoc"))
                If IsFE_AutofatturaIntegrazione(stipoDocument) Then
                    e.ProposedValue = 0
                    Return True
                End If
            End If
            ' Only rows whose xx_registrata is "N" are checked; on any other row the proposed
            ' value passes unchanged.
            If NTSCStr(e.Row.Item("xx_registrata")) = "N" Then
                If NTSCInt(e.ProposedValue) > 0 Then

                    ' If GetModelliDati returns False, the proposed value is kept without checking
                    ' and no columns are filled.
                    If oCldFaep.GetModelliDati(strDittaCorrente, modelliContabili, modelloDatiXml, NTSCInt(e.Row.Item("ie_contobus")), NTSCStr(e.Row.Item("ie_tipodocbus"))) = True Then

                        If IsValidModel(modelliContabili, NTSCInt(e.ProposedValue), NTSCInt(e.Row.Item("ie_contobus")), NTSCStr(e.Row.Item("ie_tipodocbus"))) = True Then
                            ' IsValidModel was checked just before, so the filtered Select is
                            ' expected to return at least one MODFORN row, and the first one is
                            ' used.
                            rowDati = modelliContabili.Tables("MODFORN").Select("tb_codmodello=" & e.ProposedValue.ToString)(0)
                            e.Row.Item("xx_regauto") = rowDati("tb_regauto")
                            e.Row.Item("xx_descmodcont") = rowDati("tb_descrmodello")
                            ' A model picked by hand is flagged non-automatic, unlike the "S" set
                            ' by the after-update handlers.
                            e.Row.Item("ie_modelloautomatico") = "N"

                        Else
                            ' An invalid model silently reverts to the current value; no message
                            ' is raised here.
                            e.ProposedValue = e.Row.Item("ie_codmodellocontabile")
                        End If
                    End If
                Else
                    ' Zero or negative input clears the model and its description and both flags.
                    e.ProposedValue = 0
                    e.Row.Item("xx_regauto") = "N"
                    e.Row.Item("ie_modelloautomatico") = "N"
                    e.Row.Item("xx_descmodcont") = ""
                End If
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Confirms status changes: "A" asks for confirmation, "R" is allowed only for PA companies and
    ''' also asks for confirmation. Any other value passes unchecked.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_ie_stato(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim oNtseventargs As NTSEventArgs = Nothing
        Try
            If e.ProposedValue.ToString.ToUpper() = "A" Then
                oNtseventargs = New NTSEventArgs("MSG_YESNO", "Confermi ACCETTAZIONE della fattura elettronica?")
                ThrowRemoteEvent(oNtseventargs)
                ' Only an explicit "NO" cancels; any other reply, including an empty one, goes
                ' ahead.
                If oNtseventargs.RetValue <> "NO" Then
                    'Continuo
                Else
                    e.ProposedValue = e.Row.Item("ie_stato")
                    Return False
                End If
            ElseIf e.ProposedValue.ToString.ToUpper() = "R" Then
                'Lo stato R solo per PA aziende
                If bDittaCorrentePA = False Then
                    e.ProposedValue = e.Row.Item("ie_stato")
                    Dim oNtseventargs2 As New NTSEventArgs("", "Non è possibile impostare lo stato Rifiutato")
                    ThrowRemoteEvent(oNtseventargs2)
                    Return False
                End If

                oNtseventargs = New NTSEventArgs("MSG_YESNO", "Confermi RIFIUTO della fattura elettronica?")
                ThrowRemoteEvent(oNtseventargs)
                If oNtseventargs.RetValue = "NO" Then
                    e.ProposedValue = e.Row.Item("ie_stato")
                    Return False
                End If

            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function Save() As Boolean
        Dim errore As String = ""
        Dim bStatoDefinitivo As Boolean = False
        Dim bStatoNonModificabile As Boolean = False
        Dim statoDB As String = ""
        Dim statoDocumento As String = ""
        Try
            ' Only added and currently modified rows are handled; unchanged and deleted rows are
            ' skipped.
            For Each dr As DataRow In dsShared.Tables(NOME_TAB).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                ' A failed link check aborts the whole save; rows already handled in this loop
                ' stay accepted while later ones remain pending.
                If oCldFaep.IsFatturaLegataInBusiness(NTSCStr(dr("ie_nome_fattura")), NTSCStr(dr("ie_id_sdi")), bStatoDefinitivo) = False Then Return False

                If bStatoDefinitivo = True Then
                    Dim bPrimaNotaCollegata As Boolean = False
                    ' Even when the registered-row update fails, AggiornaConto still runs so a
                    ' changed account is passed on before returning False.
                    If oCldFaep.UpdateRigaRegistrata(dr) = False Then
                        'Controllo se è stato modificato il conto
                        AggiornaConto(dr)
                        Return False
                    End If

                    ' For an invoice already in a definitive entry, an account change is also
                    ' written to the linked business rows. If that fails, the row's account goes
                    ' back to its original value, so AggiornaConto below sees no change.
                    If NTSCInt(dr("ie_contobus", DataRowVersion.Current)) <> NTSCInt(dr("ie_contobus", DataRowVersion.Original)) Then
                        'Aggiorno il conto anche nella riga dell'anagrafica articoli
                        If ocleBusf.ocldHhBusF.updateContoPerFatturaLegataInBusiness(NTSCStr(dr("codditt")), NTSCStr(dr("ie_nome_fattura")), NTSCStr(dr("ie_id_sdi")), NTSCInt(dr("ie_contobus", DataRowVersion.Current))) Then
                            bPrimaNotaCollegata = True
                        Else
                            dr("ie_contobus") = dr("ie_contobus", DataRowVersion.Original)
                        End If
                    End If


                    If bPrimaNotaCollegata = True Then
                        AggiornaConto(dr)
                    End If
                Else

                    'Controllo che lo stato possa essere modificato
                    statoDB = NTSCStr(dr("ie_stato")).ToUpper
                    ' For non-definitive invoices the stored state is read first; a lookup failure
                    ' shows the returned error and stops the save.
                    If oCldFaep.IsStatoFatturaDefinitivo(strDittaCorrente, NTSCStr(dr("ie_nome_fattura")), NTSCStr(dr("ie_id_sdi")), bStatoNonModificabile, statoDocumento, errore) = False Then
                        Dim oNtseventargs As New NTSEventArgs("", errore)
                        ThrowRemoteEvent(oNtseventargs)
                        Return False
                    End If

                    ' A locked state must equal the row's status; the message names the required
                    ' state: "A" gives Accettata, anything else Rifiutata.
                    If bStatoNonModificabile = True And statoDocumento <> statoDB Then
                        Dim oNtseventargs As New NTSEventArgs("", "La fattura risulta avere lo stato non modificabile; tale stato deve essere: " & IIf(statoDocumento.ToUpper = "A", "Accettata", "Rifiutata").ToString)
                        ThrowRemoteEvent(oNtseventargs)
                        Return False
                    End If


                    'caso di stato Accettato verifico che tutte le righe di dettaglio abbiano il conto
                    If statoDB = "A" Then
                        ' Accepting requires every detail line to pass ValidazioneRiga.
                        If ValidazioneRiga(dr, "accettare") = False Then Return False
                    End If

                    If oCldFaep.UpdateRigaImport(dr) = False Then Return False

                    AggiornaConto(dr)
                End If


                ' AcceptChanges must come after AggiornaConto, because it makes the Original
                ' version equal to Current and the account change would no longer be detected.
                dr.AcceptChanges()
            Next
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try


    End Function
    ''' <summary>
    ''' Passes an account change on to the business data. The first dictionary carries the new
    ''' values, the second selects rows by invoice, company and old account, and the third selects
    ''' the row marked principale "S" for the same invoice. AndAlso stops Added rows before their
    ''' Original version is read, which ADO.NET does not provide for them.
    ''' </summary>
    Private Sub AggiornaConto(drRow As DataRow)
        If drRow.RowState = DataRowState.Modified AndAlso NTSCInt(drRow("ie_contobus", DataRowVersion.Current)) <> NTSCInt(drRow("ie_contobus", DataRowVersion.Original)) Then
            Dim nContoOriginale As Integer = 0
            Dim nContoCorrente As Integer = 0
            nContoOriginale = NTSCInt(drRow("ie_contobus", DataRowVersion.Original))
            nContoCorrente = NTSCInt(drRow("ie_contobus", DataRowVersion.Current))

            Dim rowVirtualRow As New Dictionary(Of String, Object)
            Dim rowVirtualChiave1 As New Dictionary(Of String, Object)
            Dim rowVirtualChiave2 As New Dictionary(Of String, Object)

            rowVirtualRow.Add("an_conto", nContoCorrente)
            rowVirtualRow.Add("ie_nome_fattura", NTSCStr(drRow("ie_nome_fattura")))
            rowVirtualRow.Add("ie_id_sdi", NTSCStr(drRow("ie_id_sdi")))
            rowVirtualRow.Add("codditt", NTSCStr(drRow("codditt")))
            rowVirtualChiave1.Add("ie_nome_fattura", NTSCStr(drRow("ie_nome_fattura")))
            rowVirtualChiave1.Add("ie_id_sdi", NTSCStr(drRow("ie_id_sdi")))
            rowVirtualChiave1.Add("an_conto", nContoOriginale)
            rowVirtualChiave1.Add("codditt", NTSCStr(drRow("codditt")))

            rowVirtualChiave2.Add("ie_nome_fattura", NTSCStr(drRow("ie_nome_fattura")))
            rowVirtualChiave2.Add("ie_id_sdi", NTSCStr(drRow("ie_id_sdi")))
            rowVirtualChiave2.Add("principale", "S")
            rowVirtualChiave2.Add("codditt", NTSCStr(drRow("codditt")))

            ocleBusf.AggiornamentoMassivoValoriBusSalvataggioDoc_Insert(rowVirtualRow, rowVirtualChiave1, rowVirtualChiave2)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from File.Delete is swallowed and the function then returns False.
    ''' </summary>
    Public Overridable Function CancellaFile(ByVal pathFile As String) As Boolean
        Try

            File.Delete(pathFile)
            Return True
        Catch ex As Exception

        End Try
    End Function

    Public Overridable Function FEPassiva_AggiornaProtocolloPassivo(ByRef dr As DataRow, ByRef Errore As String) As Boolean
        Try

            ' A missing or non-positive registration number is reported through Errore without
            ' calling the data layer; exceptions are also returned as Errore with False.
            If NTSCInt(dr("ie_numreg")) <= 0 Then
                Errore = "Fattura:  " & NTSCStr(dr("ie_nome_fattura")) & " prima nota non trovata. Data Reg: '" & NTSCDate(dr("ie_datreg")).ToString & "' Num:" & NTSCInt(dr("ie_numreg")).ToString
                Return False
            End If
            Return oCldFaep.FEPassiva_AggiornaProtocolloPassivo(dr, Errore)

        Catch ex As Exception
            Errore = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' When GestErrorCallThrow is true, a new event with the same type and message is raised
    ''' instead of the incoming one; otherwise the incoming event is passed on as it is.
    ''' </summary>
    Public Overridable Sub GestioneEccezioni(sender As Object, ByRef e As NTSEventArgs)
        If GestErrorCallThrow() Then
            Dim oNtseventargs2 As New NTSEventArgs(e.TipoEvento, e.Message)
            ThrowRemoteEvent(oNtseventargs2)
        Else
            ThrowRemoteEvent(e)
        End If
    End Sub
End Class
