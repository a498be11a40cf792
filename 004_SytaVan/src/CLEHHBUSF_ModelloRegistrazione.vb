' Builds a prima nota registration model for one document row. It loads the automatic model
' selected by code and by the document's ie_contoBus, copies header and document data, and fills
' the competence periods, partita, due dates, IVA codes and counterparts, with their CA or CA-DC
' analytic rows. A single Overridable function does the work in a fixed order, because later steps
' read values set earlier. Data problems are collected in the model's ErrorList and the build goes
' on; only lookups that fail with a message throw, and the Catch turns that into a False result.
Imports SytaVan.CLN__STD

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "PrimaNota_CompilaModelloRegistrazione"

    ''' <summary>
    ''' Returns True once the build has finished, even when ErrorList holds errors, so callers must
    ''' check oModello.ErrorList as well as the result. Returns False only when an exception is
    ''' raised, with msgError set to its text. oModello is always replaced by a new instance.
    ''' dtDataReg drives the registration-month periods and, when bDataPartitaDaDataDoc is False,
    ''' the partita date. strModuloCA_Attivo chooses between the CA and CA-DC analytic branches.
    ''' </summary>
    Public Overridable Function PrimaNota_CompilaModelloRegistrazione(codModello As Integer, _
                                                                      dtDataReg As Date, _
                                                                      bDataPartitaDaDataDoc As Boolean, _
                                                                      ByRef dtrDoc As DataRow, _
                                                                      ByRef oModello As FAEP_ModelloRegistrazionePrimaNota, _
                                                                      strModuloCA_Attivo As String, _
                                                                      ByRef msgError As String) As Boolean
        Dim funcRet As Boolean = False
        ' Tables filled by the data-layer calls below. The first row of dtDatiPagamento is read as
        ' the model header, dtModelliContr gives the counterpart rows and dtModelliIVA the IVA
        ' code rows; the others hold payment lines, the VAT summary, competence periods and
        ' parameters.
        Dim dtML As DataTable = Nothing
        Dim dtModelliContr As DataTable = Nothing
        Dim dtModelliIVA As DataTable = Nothing
        Dim drModello As DataRow = Nothing
        Dim dtDatiPagamento As DataTable = Nothing
        Dim dtRiepilogoIva As DataTable = Nothing
        Dim dtPeriodiCompetenza As DataTable = Nothing
        Dim dtParametri As DataTable = Nothing
        ' Result of the model lookup; when it is False nothing else is built and msgError is
        ' thrown.
        Dim bModelloAutomatico As Boolean = False
        Dim strPdcCaDc_ditta As String = ""
        Dim strPdcCg_ditta As String = ""
        Dim strSegnoContoCF As String = ""
        ' Declared As Object and handed first to FaepCADC_GetCauCaCaDcDaCauCG and then to
        ' FaepCADC_PrimaNota_GetRigheCADC for every counterpart; it keeps its initial 0 when the
        ' CA-DC branch is skipped.
        Dim nCauCaCaDcDaCauCG As Object = 0
        ' Set only by the Case Else of the competence-period Select, meaning the model's period
        ' code is none of A to D; it gates the default-period calculation and the fallback in the
        ' counterpart loop.
        Dim bPeriodoDefault As Boolean = False
        ' Despite the prefix these are strings holding message text from the CA-DC row lookup;
        ' when non-empty they are reported as an error and a warning respectively.
        Dim drRicDocPag As String = ""
        Dim drRicDocCpCa As String = ""
        Dim nNdecMoneta = ocldBase.TrovaNdec(0)
        ' Per-counterpart totals for the CA-DC rounding check: the counterpart amount and the sum
        ' of the first-row amounts of its analytic pairs; both are reset for every counterpart.
        Dim nCadcImportoDaLiquidare As Decimal = 0
        Dim nCadcImportoPrimaNota As Decimal = 0

        Try
            ' The model is created before any lookup so the Catch always has an object to attach
            ' the error message to.
            oModello = New FAEP_ModelloRegistrazionePrimaNota()
            'Leggo il modello di registrazione automatica
            bModelloAutomatico = ocldHhBusF.PrimaNota_GetModelloRegistrazione(strDittaCorrente, codModello, _
                                                                              CLN__STD.NTSCInt(dtrDoc("ie_contoBus")), _
                                                                              dtDatiPagamento, dtModelliContr, dtModelliIVA, msgError)

            ' When the lookup finds no automatic model, the final Else throws msgError, which the
            ' Catch turns into a False result.
            If bModelloAutomatico Then
                'Iniziamo a riempire l'oggetto di ritorno
                drModello = dtDatiPagamento.Rows(0) 'riga di testata
                With oModello
                    .Codice = CLN__STD.NTSCInt(drModello("tb_codmodello"))
                    .Descrizione = drModello("tb_descrmodello").ToString
                    .Causale = CLN__STD.NTSCInt(drModello("tb_causale"))
                    .TipoDocFE = drModello("tb_tipodocumento").ToString
                    ' AutoReg is True only for the exact text S; any other value, including a
                    ' lowercase s, gives False.
                    .AutoReg = IIf(drModello("tb_regauto").ToString = "S", True, False)
                    .Operatore = drModello("tb_operat").ToString
                    .TipoContropartita = CLN__STD.NTSCInt(drModello("tb_tipocontrop"))
                    .DataUltimAggiornamento = CLN__STD.NTSCDate(drModello("tb_ultagg"))
                    .DataInizioValidita = CLN__STD.NTSCDate(drModello("tb_dtinival"))
                    .DataFineValidita = CLN__STD.NTSCDate(drModello("tb_dtfinval"))
                    ' Both period codes are trimmed so the Select statements below compare single
                    ' letters; an empty value falls to Case Else.
                    .PeriodoCompetenza = CLN__STD.NTSCStr(drModello("tb_periodocomp")).Trim
                    .PeriodoCompetenzaDefault = CLN__STD.NTSCStr(drModello("tb_periodocomp_default_xml")).Trim
                    .NomeFattura = CLN__STD.NTSCStr(dtrDoc("ie_nome_fattura"))
                    .IDSdI = CLN__STD.NTSCStr(dtrDoc("ie_id_sdi"))
                    .Conto = CLN__STD.NTSCInt(dtrDoc("ie_contoBus"))
                    .TotaleDocumento = CLN__STD.NTSCDec(dtrDoc("ie_totale"))
                    .NumeroDocEsteso = dtrDoc("ie_numDoc").ToString
                    ' PadRight(1) ensures at least one character, so an empty series becomes a
                    ' single space, while longer series are kept whole.
                    .SerieDocumento = dtrDoc("ie_serieBus").ToString.PadRight(1)
                    .DataDocumento = CLN__STD.NTSCDate(dtrDoc("ie_dataDoc"))
                    .TipoDocBus = dtrDoc("ie_tipoDocBus").ToString
                    .NumeroDocBus = CLN__STD.NTSCInt(dtrDoc("ie_numDocBus"))
                    ' These three values come from instance fields of the class, not from the
                    ' model row or the document.
                    .InvertiFMmonorata = _nInvertiFMmonorata
                    .CodPagaArt62_30GG = _strCodPagaArt62_30GG
                    .CodPagaArt62_60GG = _strCodPagaArt62_60GG
                End With
                ' Used twice: first to build each model IVA code, and later to point at the code
                ' matched by a VAT summary row.
                Dim modelloIva As FAEP_ModelloIva

                '---------------------------------------------------- Calcolo Centri di Costo  e Attività se moduloCA_DC è attivo
                If strModuloCA_Attivo = TipoCaAttivaCADC Then
                    ' Each CA-DC lookup follows the same pattern. A False result with a message
                    ' aborts the whole build through the Catch, and a False result with no message
                    ' is passed over silently. A True result with an empty value is recorded as an
                    ' error in ErrorList while the build continues.
                    If Not FaepCADC_GetPdcCgDittaCorrente(strDittaCorrente, strPdcCg_ditta, msgError) Then
                        If msgError <> String.Empty Then
                            Throw New Exception(msgError)
                        End If
                    Else
                        If strPdcCg_ditta = "" Then
                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, "Non è stato possibile rilevare il Piano dei conti per la CG associato alla ditta corrente."))
                        End If
                    End If

                    If Not FaepCADC_GetPdcCaDcDittaCorrente(strDittaCorrente, strPdcCaDc_ditta,
                                                      msgError) Then
                        If msgError <> String.Empty Then
                            Throw New Exception(msgError)
                        End If
                    Else
                        If strPdcCaDc_ditta = "" Then
                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, "Non è stato possibile rilevare il Piano dei conti per la CA-DC associato alla ditta corrente."))
                        End If
                    End If

                    If Not ocldHhBusF.FaepCADC_GetSegnoContoCf(oModello.Causale,
                                                    strSegnoContoCF, msgError) Then
                        If msgError <> String.Empty Then
                            Throw New Exception(msgError)
                        End If
                    Else
                        If strSegnoContoCF = "" Then
                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("per la Causale CG {0} non è stato possibile determinare se il Conto C/F deve essere gestito in DARE o in AVERE!", oModello.Causale)))
                        End If
                    End If
                    ' This check runs whatever the lookup returned, so an empty sign is reported
                    ' both above and here; only D or A is stored, and any other value is blanked.
                    If strSegnoContoCF = "A" Or strSegnoContoCF = "D" Then
                        oModello.SegnoContoCF = strSegnoContoCF
                    Else
                        oModello.SegnoContoCF = ""
                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("Nella causale di CG {0} non è stato specificato se il Conto C/F deve essere gestito in DARE o in AVERE!", oModello.Causale)))
                    End If

                    ' Uses the sign just found, so it must follow the sign lookup; the two charts
                    ' of accounts, the sign and this causale are all passed to
                    ' FaepCADC_PrimaNota_GetRigheCADC for each counterpart.
                    If Not FaepCADC_GetCauCaCaDcDaCauCG(oModello.Causale,
                                                 strSegnoContoCF, nCauCaCaDcDaCauCG, msgError) Then
                        If msgError <> String.Empty Then
                            Throw New Exception(msgError)
                        End If
                    End If
                End If
                '----------------------------------------------------
                ocldHhBusF.PrimaNota_LeggiParametri(strDittaCorrente, dtParametri, msgError)
                ' Only the message decides here: any non-empty msgError after the parameter read
                ' aborts the build.
                If msgError <> String.Empty Then
                    Throw New Exception(msgError)
                End If
                ' Parameter codes are compared in lower case, so the stored code's case does not
                ' matter. Unknown codes are ignored, and a repeated code keeps the last row's
                ' value. Both values are handed to PrimaNota_GetDettPagamento for the due-date
                ' calculation.
                For Each drParametro As DataRow In dtParametri.Rows
                    Select Case drParametro("hh_codice").ToString.ToLower()
                        Case "calcolascadpassive"
                            oModello.CalcolaScadPassive = drParametro("hh_valore").ToString
                        Case "codpagadefault"
                            oModello.CodPagDefault = CLN__STD.NTSCInt(drParametro("hh_valore"))
                    End Select
                Next
                ' nDescrRegPNAuto is an instance setting: 0 stores a single space, 1 stores the
                ' extended document number, and any other value leaves DescrizioneAggiuntivaReg
                ' untouched.
                Select Case nDescrRegPNAuto                   '1o Char della descrizione testata
                    Case 0 'Nessuna
                        oModello.DescrizioneAggiuntivaReg = " "
                    Case 1 ' N° documento esteso. 
                        oModello.DescrizioneAggiuntivaReg = oModello.NumeroDocEsteso
                End Select

                ' Codes A and B start from the document date (its month or the one before), and C
                ' and D from the registration date; every branch truncates to day 1. Truncating
                ' after AddMonths(-1) also absorbs month-end clamping: a date on the 31st moves to
                ' the last day of the previous month and then to its 1st.
                Select Case oModello.PeriodoCompetenza
                    Case "A"
                        oModello.DataInizioPeriodo = New Date(oModello.DataDocumento.Year, oModello.DataDocumento.Month, 1)
                    Case "B"
                        oModello.DataInizioPeriodo = oModello.DataDocumento.AddMonths(-1)
                        oModello.DataInizioPeriodo = New Date(oModello.DataInizioPeriodo.Year, oModello.DataInizioPeriodo.Month, 1)
                    Case "C"
                        oModello.DataInizioPeriodo = New Date(dtDataReg.Year, dtDataReg.Month, 1)
                    Case "D"
                        oModello.DataInizioPeriodo = dtDataReg.AddMonths(-1)
                        oModello.DataInizioPeriodo = New Date(oModello.DataInizioPeriodo.Year, oModello.DataInizioPeriodo.Month, 1)
                    ' An empty or unrecognised code uses the registration month and marks the
                    ' period as default, which enables the second calculation below.
                    Case Else
                        oModello.DataInizioPeriodo = New Date(dtDataReg.Year, dtDataReg.Month, 1)
                        bPeriodoDefault = True
                End Select
                ' Because the start is always day 1, adding a month and subtracting a day gives
                ' the last day of that month: a start on 1 April ends on 30 April, and a start on
                ' 1 February ends on 28 or 29 February.
                oModello.DataFinePeriodo = oModello.DataInizioPeriodo.AddMonths(1).AddDays(-1)

                ' The default period uses the same A to D codes from the XML default column,
                ' except that an unrecognised default code falls back to the document month
                ' instead of the registration month. DataInizioPeriodoDefault is nullable, hence
                ' the Value accesses, and both default dates stay unset when bPeriodoDefault is
                ' False.
                If bPeriodoDefault Then 'Quando vado di periodo deft gli passo il XML del default
                    Select Case oModello.PeriodoCompetenzaDefault
                        Case "A"
                            oModello.DataInizioPeriodoDefault = New Date(oModello.DataDocumento.Year, oModello.DataDocumento.Month, 1)
                        Case "B"
                            oModello.DataInizioPeriodoDefault = oModello.DataDocumento.AddMonths(-1)
                            oModello.DataInizioPeriodoDefault = New Date(oModello.DataInizioPeriodoDefault.Value.Year, oModello.DataInizioPeriodoDefault.Value.Month, 1)
                        Case "C"
                            oModello.DataInizioPeriodoDefault = New Date(dtDataReg.Year, dtDataReg.Month, 1)
                        Case "D"
                            oModello.DataInizioPeriodoDefault = dtDataReg.AddMonths(-1)
                            oModello.DataInizioPeriodoDefault = New Date(oModello.DataInizioPeriodoDefault.Value.Year, oModello.DataInizioPeriodoDefault.Value.Month, 1)
                        Case Else
                            oModello.DataInizioPeriodoDefault = New Date(oModello.DataDocumento.Year, oModello.DataDocumento.Month, 1)
                    End Select
                    oModello.DataFinePeriodoDefault = oModello.DataInizioPeriodoDefault.Value.AddMonths(1).AddDays(-1)
                End If

                'Documento
                Select Case oModello.TipoDocBus
                    ' For credit notes the partita number comes from ie_numParBus and the series
                    ' from ie_serieParBus; all other document types use the document's own number
                    ' and series.
                    Case "N" 'Nota credito
                        oModello.NumeroPartita = dtrDoc("ie_numParBus").ToString
                        ' Empty text and text that converts to 0 are both treated as a missing
                        ' partita number, so the document number is used instead.
                        If String.IsNullOrEmpty(oModello.NumeroPartita) Or NTSCInt(oModello.NumeroPartita) = 0 Then
                            'Se numparbus è vuoto, uso il numdocbus
                            oModello.NumeroPartita = dtrDoc("ie_numDocBus").ToString
                        End If
                        oModello.SeriePartita = dtrDoc("ie_serieParBus").ToString.PadRight(1)
                        ' The partita date rule is the same for every document type: the document
                        ' date when bDataPartitaDaDataDoc is True, otherwise the registration
                        ' date.
                        If bDataPartitaDaDataDoc Then
                            oModello.DataPartita = oModello.DataDocumento
                        Else
                            oModello.DataPartita = dtDataReg
                        End If
                    Case Else
                        oModello.NumeroPartita = dtrDoc("ie_numDocBus").ToString
                        oModello.SeriePartita = dtrDoc("ie_serieBus").ToString.PadRight(1)
                        If bDataPartitaDaDataDoc Then
                            oModello.DataPartita = oModello.DataDocumento
                        Else
                            oModello.DataPartita = dtDataReg
                        End If
                End Select
                ' Filled by PrimaNota_GetDettPagamento together with dtML; which of the three is
                ' read depends on the calculation code the call returns.
                Dim dtScadenzePassive As New DataTable
                Dim dtScadenzePassiveM As New DataTable
                'Calcolo delle scadenze ..
                oModello.TipoCalcoloScadPassive = ocldHhBusF.PrimaNota_GetDettPagamento(strDittaCorrente, oModello.Conto, oModello.CodPagDefault, oModello.CalcolaScadPassive, NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtML, dtScadenzePassive, dtScadenzePassiveM, msgError)

                ' The returned code chooses how due dates are built: X from the document's own
                ' payment lines in dtML, F from dtScadenzePassive and D from dtScadenzePassiveM.
                ' Any other code adds no due date and no message here.
                Select Case oModello.TipoCalcoloScadPassive
                    Case "X"
                        ' Each payment line becomes one FAEP_Scadenza; a line without a due date
                        ' takes the document date.
                        If dtML.Rows.Count > 0 Then
                            For Each drScadenza As DataRow In dtML.Rows
                                Dim scad As New FAEP_Scadenza

                                With scad
                                    If Not String.IsNullOrEmpty(drScadenza("DataScadenzaPagamento").ToString) Then
                                        .Data = CLN__STD.NTSCDate(drScadenza("DataScadenzaPagamento"))
                                    Else
                                        .Data = (oModello.DataDocumento)
                                    End If
                                    .Importo = CLN__STD.NTSCDec(drScadenza("ImportoPagamento"))
                                    .Iban_Pref = drScadenza("PrefIban").ToString
                                    .Iban_Cin = drScadenza("Cin").ToString
                                    .Iban_Abi = drScadenza("Abi").ToString
                                    .Iban_Cab = drScadenza("Cab").ToString
                                    .Iban_Conto = drScadenza("ContoCorrente").ToString
                                    .BancaDescr1 = drScadenza("Banc1").ToString
                                    .BancaDescr2 = drScadenza("Banc2").ToString
                                    .Cod_Banc = drScadenza("CodBanc").ToString
                                    .ModPagamento = drScadenza("ModalitaPagamento").ToString
                                    .CodicePagamento = drScadenza("CodicePagamentoBus")
                                    .TipoPagamento = drScadenza("TipoPagamento")
                                    .SottotipoPagamento = drScadenza("SottotipoPagamento")

                                    ' An IBAN is stored as foreign only when it has more than two
                                    ' characters and does not start with IT in either case.
                                    ' AndAlso keeps Substring from running on shorter values.
                                    If drScadenza("IBAN").ToString <> String.Empty And drScadenza("IBAN").ToString.Length > 2 AndAlso drScadenza("IBAN").ToString.Substring(0, 2).ToLower() <> "IT".ToLower Then
                                        .IbanEstero = drScadenza("IBAN").ToString
                                    End If

                                    'Controllo che il tipo pagamento della scadenza sia uguale a quello dell'anagrafica fornitore
                                    If CLN__STD.NTSCInt(drScadenza("TipoPagamento")) <> CLN__STD.NTSCInt(drScadenza("TipoPagDefault")) Then
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, String.Format("Tipo pagamento del documento (Tipo: {0}) non corrisponde a quello impostato in anagrafica fornitore (Codice: {1}, Tipo: {2}) per la scadenza {3} - {4}.", CLN__STD.NTSCInt(drScadenza("TipoPagDefault")), scad.CodicePagamento, scad.TipoPagamento, scad.ModPagamento, scad.Data.ToString("dd/MM/yyyy"))))
                                    End If
                                End With

                                oModello.Scadenze.Add(scad)

                                ' A payment type of 0 is an error, while a mismatch with the
                                ' supplier's default type above is only a warning; in both cases
                                ' the due date has already been added to the list.
                                If scad.TipoPagamento = 0 Then
                                    oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("Tipo pagamento non impostato per la scadenza {0} - {1}.", scad.ModPagamento, scad.Data.ToString("dd/MM/yyyy"))))
                                End If
                            Next
                        Else
                            ' With no payment lines, the message left by
                            ' PrimaNota_GetDettPagamento is preferred over the generic text.
                            If Not String.IsNullOrEmpty(msgError) Then
                                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, msgError))
                            Else
                                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, "Mancano i dettagli relativi a pagamenti/scadenze del documento."))
                            End If
                        End If

                    Case "F"
                        ' F and D differ only in which of the two tables is handed to
                        ' CalcolaScadenze along with the supplier account.
                        oModello.CalcolaScadenze(dtScadenzePassive, oModello.Conto, 99)
                    Case "D"
                        oModello.CalcolaScadenze(dtScadenzePassiveM, oModello.Conto, 99)
                End Select
                'Codici Iva
                For Each drML As DataRow In dtModelliIVA.Rows
                    ' Each model row yields one code carrying the rate, acquisition type, CEE
                    ' flag, natura and riferimento normativo; its taxable and tax amounts are
                    ' accumulated later from the VAT summary.
                    modelloIva = New FAEP_ModelloIva

                    With modelloIva
                        .Codice = CLN__STD.NTSCInt(drML("mi_codiva"))
                        .Aliquota = CLN__STD.NTSCDec(drML("mi_aliqiva"))
                        .TipAcq = drML("mi_tipacq").ToString
                        .FlCee = drML("mi_flcee").ToString
                        .Natura = drML("mi_natura").ToString          'Per fattura elettronica
                        .RiferimentoNormativo = drML("mi_rifnormativo").ToString
                    End With

                    ' Stored under FAEP_ModelloIva.Key. The summary loop looks codes up by rate,
                    ' natura and riferimento text, so a summary row matches only when Key produces
                    ' that same text.
                    oModello.CodiciIva.Add(modelloIva.Key, modelloIva)
                Next
                Dim oModelloControp As FAEP_ModelloContropartita

                'Riepilogo Iva del documento
                With oModello
                    ' A False result with a message aborts the build. A False result without one
                    ' skips the VAT summary, which leaves every code's amounts and
                    ' TotaleImponibile untouched.
                    If ocldHhBusF.PrimaNota_GetDatiRiepilogoIva(strDittaCorrente, CLN__STD.NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtRiepilogoIva, msgError) Then
                        For Each drRigaRiep As DataRow In dtRiepilogoIva.Rows
                            Dim bReverseCharge = False
                            ' The key joins the rate formatted as 000.00, the natura padded to two
                            ' characters and the riferimento normativo, then is upper-cased and
                            ' trimmed. For example, rate 22 with an empty natura gives 022.00 plus
                            ' two spaces, trimmed to 022.00, and rate 0 with natura N2.2 gives
                            ' 000.00N2.2. The dot in the format prints as the current culture's
                            ' decimal separator.
                            Dim strKey As String = (CLN__STD.NTSCDec(drRigaRiep("AliquotaIva")).ToString("000.00") + drRigaRiep("Natura").ToString.PadRight(2) + drRigaRiep("RiferimentoNormativo").ToString).ToUpper.Trim
                            Dim bCodiceIvaTrovato = False
                            ' Lookup order is the full key, then rate plus natura only, then a
                            ' reverse-charge key. A row that matches none gets a warning and adds
                            ' nothing to any total.
                            If Not oModello.CodiciIva.ContainsKey(strKey) Then
                                'Tentativo con solo Aliquota e Natura (SENZA rif. normativo)
                                strKey = (CLN__STD.NTSCDec(drRigaRiep("AliquotaIva")).ToString("000.00") + drRigaRiep("Natura").ToString.PadRight(2)).ToUpper.Trim
                                If Not oModello.CodiciIva.ContainsKey(strKey) Then
                                    'se non trovo la causale con solo l'aliquota e natura, potrebbe essere un reverse charge inverso (xke potrebbe essere un ordine a fornitore non di vendita).
                                    If drRigaRiep("Natura").ToString.PadRight(2).ToUpper.Length > 2 AndAlso (drRigaRiep("Natura").ToString.PadRight(2).ToUpper.Trim.Substring(0, 2) = "N6" And ocldHhBusF.CheckCausaleReverseCharge(strDittaCorrente, oModello.Codice)) Then
                                        ' Reached only for a natura longer than two characters
                                        ' starting with N6 (such as N6.3) and a causale accepted
                                        ' by CheckCausaleReverseCharge for the model code. The
                                        ' returned key is used only if it exists in CodiciIva.
                                        Dim keyIvaRC As String = ocldHhBusF.CheckKeyReverseCharge(oModello.Codice, drRigaRiep("Natura"), drRigaRiep("RiferimentoNormativo").ToString)
                                        If keyIvaRC <> "" Then
                                            If oModello.CodiciIva.ContainsKey(keyIvaRC) Then
                                                strKey = keyIvaRC
                                                bReverseCharge = True
                                                bCodiceIvaTrovato = True
                                            End If
                                        End If
                                    End If

                                    If Not bCodiceIvaTrovato Then
                                        .ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG,
                                                                                     String.Format("La combinazione 'Aliquota iva/Natura/Rif. normativo' non è prevista nel modello di registrazione contabile ('{0}%' / '{1}' / '{2}').",
                                                            CLN__STD.NTSCDec(drRigaRiep("AliquotaIva")), drRigaRiep("Natura").ToString, drRigaRiep("RiferimentoNormativo").ToString)))
                                    End If
                                Else
                                    bCodiceIvaTrovato = True
                                End If
                            Else
                                bCodiceIvaTrovato = True
                            End If

                            ' Several summary rows can land on the same code: their taxable and
                            ' tax amounts add up, while Esigibilita and ReverseCharge keep the
                            ' last row's values. TotaleImponibile sums only matched rows.
                            If bCodiceIvaTrovato Then
                                modelloIva = oModello.CodiciIva(strKey)
                                modelloIva.Imponibile += CLN__STD.NTSCDec(drRigaRiep("ImponibileImporto"))
                                modelloIva.Importo += CLN__STD.NTSCDec(drRigaRiep("Imposta"))
                                modelloIva.Esigibilita = drRigaRiep("EsigibilitaIVA").ToString
                                modelloIva.ReverseCharge = bReverseCharge
                                oModello.TotaleImponibile += CLN__STD.NTSCDec(drRigaRiep("ImponibileImporto"))
                            End If
                        Next
                    Else
                        If msgError <> String.Empty Then
                            Throw New Exception(msgError)
                        End If
                    End If


                    'Codici conto contropartita 
                    If ocldHhBusF.PrimaNota_GetDettPeriodiCompetenza(strDittaCorrente, CLN__STD.NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtPeriodiCompetenza, msgError) Then
                        'Per ogni riga del modello di reg. e per ogni periodo di competenza ... 
                        For Each drDatiPagMdR As DataRow In dtModelliContr.Rows
                            ' One counterpart is produced for every pair of a model row and a
                            ' period row: two model rows and three periods give six counterparts,
                            ' each taking its share of that period's amount.
                            For Each drRigaPeriodi As DataRow In dtPeriodiCompetenza.Rows
                                oModelloControp = New FAEP_ModelloContropartita

                                'Ogni codice controparte verrà caricato SE è previsto nel modello di reg automatica e/o nella causale CG corrispondente.
                                With oModelloControp
                                    .Codice = CLN__STD.NTSCInt(drDatiPagMdR("mc_codcontocontr"))
                                    .ContoCA = CLN__STD.NTSCInt(drDatiPagMdR("mc_contoana"))
                                    .CentroDiCosto = CLN__STD.NTSCInt(drDatiPagMdR("mc_codcena"))
                                    .Famiglia = CLN__STD.NTSCStr(drDatiPagMdR("mc_codcfam"))
                                    .Commessa = CLN__STD.NTSCInt(drDatiPagMdR("mc_commessa"))
                                    .Percentuale = CLN__STD.NTSCDec(drDatiPagMdR("mc_percentuale"))
                                    ' The share is the period amount times the model percentage
                                    ' over 100, unrounded: a period of 1000 at 60% gives 600.
                                    .Importo = ((CLN__STD.NTSCDec(drRigaPeriodi("ImportoPeriodo"))) * .Percentuale) / 100
                                    .RichiestaDate = drDatiPagMdR("pc_accperi").ToString
                                    .TipoAcquisto = drDatiPagMdR("pc_tipacq").ToString
                                    ' These period-row dates are provisional; the adjustment after
                                    ' the CA-DC fields may replace them. RichiestaDate N collapses
                                    ' the period to the registration date. Otherwise a non-empty
                                    ' model code wins, even an unrecognised one whose Case Else
                                    ' gave the registration month. The default period applies only
                                    ' when the code is empty and both row dates are the same
                                    ' year-1900 date.
                                    .InizioPeriodo = CLN__STD.NTSCDate(drRigaPeriodi("DataInizioPeriodo"))
                                    .FinePeriodo = CLN__STD.NTSCDate(drRigaPeriodi("DataFinePeriodo"))
                                    .FlagCA = CLN__STD.NTSCInt(drDatiPagMdR("pc_flci")) 'flag di richiesta contabilità analitica

                                    ' FlagCA is an integer, so And combines it bitwise with the
                                    ' Boolean, and any non-zero flag enters the branch when the
                                    ' CA-DC module is active. Missing dimensions default to 0, or
                                    ' to an empty string for the article.
                                    If strModuloCA_Attivo = TipoCaAttivaCADC And .FlagCA Then
                                        .CADC_CauCA = IIf(IsDBNull(drDatiPagMdR("mc_cacodcaca")), 0, CLN__STD.NTSCInt(drDatiPagMdR("mc_cacodcaca")))
                                        .CADC_Divi = IIf(IsDBNull(drDatiPagMdR("mc_cacoddivi")), 0, CLN__STD.NTSCInt(drDatiPagMdR("mc_cacoddivi")))
                                        .CADC_Stab = IIf(IsDBNull(drDatiPagMdR("mc_cacodstab")), 0, CLN__STD.NTSCInt(drDatiPagMdR("mc_cacodstab")))
                                        .CADC_Art = IIf(IsDBNull(drDatiPagMdR("mc_cacodart")), "", CLN__STD.NTSCStr(drDatiPagMdR("mc_cacodart")))
                                        .CADC_Cli = IIf(IsDBNull(drDatiPagMdR("mc_cacodcli")), 0, CLN__STD.NTSCInt(drDatiPagMdR("mc_cacodcli")))
                                    End If
                                    '----------------------------------------------------
                                    'Piccolo aggiustamento aggiuntivo per il periodo di competenza
                                    If .RichiestaDate = "N" Then
                                        .InizioPeriodo = dtDataReg
                                        .FinePeriodo = dtDataReg
                                    Else
                                        If Not String.IsNullOrEmpty(oModello.PeriodoCompetenza) Then 'Se non era nullo esiste, ovvero non ho usato i dati default
                                            .InizioPeriodo = oModello.DataInizioPeriodo
                                            .FinePeriodo = oModello.DataFinePeriodo
                                        ElseIf bPeriodoDefault Then
                                            If CLN__STD.NTSCDate(drRigaPeriodi("DataInizioPeriodo")) = CLN__STD.NTSCDate(drRigaPeriodi("DataFinePeriodo")) And CLN__STD.NTSCDate(drRigaPeriodi("DataFinePeriodo")).Year = 1900 Then
                                                If oModello.DataInizioPeriodoDefault.HasValue = True And oModello.DataFinePeriodoDefault.HasValue = True Then
                                                    .InizioPeriodo = oModello.DataInizioPeriodoDefault.Value
                                                    .FinePeriodo = oModello.DataFinePeriodoDefault.Value
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Both checks only record messages, an error for an asset
                                    ' counterpart and a warning for a zero code; the counterpart
                                    ' is still added.
                                    If .TipoAcquisto = "S" Then
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("Contropartita {0} non utilizzabile in un modello di registrazione automatica (contropartita per cespiti).", oModelloControp.Codice)))
                                    End If
                                    If .Codice = 0 Then
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, String.Format("Contropartita non valorizzata! (Modello: {0}, Fornitore: {1}).", oModello.Codice, oModello.Conto)))
                                    End If

                                    ' The plain CA branch runs only under the CA module with a
                                    ' non-zero FlagCA; the CA-DC branch below is its alternative.
                                    If strModuloCA_Attivo = TipoCaAttivaCA _
                            And .FlagCA Then

                                        Dim listaRigheCA As New List(Of RigaCA)
                                        ' When the check fails, its message becomes a warning and
                                        ' the counterpart keeps no CA rows.
                                        If ocldHhBusF.PrimaNota_CheckContropartita(strDittaCorrente, .Codice, .FlagCA, .RichiestaDate,
                                                                    .ContoCA, .Commessa, .CentroDiCosto, .Famiglia, listaRigheCA, msgError) Then
                                            For Each rigaCAContr As RigaCA In listaRigheCA
                                                ' Inside the object initializer a leading dot names
                                                ' the new row, so .Perc reads the percentage just
                                                ' assigned, and the outer counterpart must be
                                                ' written as oModelloControp. For example, a
                                                ' counterpart of 600 with a 25% CA row gives 150.
                                                .RigheCA.Add(New FAEP_RigaCA(oModello.PeriodoCompetenza,
                                                                             oModelloControp.InizioPeriodo,
                                                                             oModelloControp.FinePeriodo,
                                                                             rigaCAContr.RichiestaDate,
                                                                             oModello.DataDocumento,
                                                                             dtDataReg) With {.ContoCA = rigaCAContr.ContoCA,
                                                                                              .DescrContoCA = rigaCAContr.DescrContoCA,
                                                                                              .CodCena = rigaCAContr.CodCena,
                                                                                              .DescrCena = rigaCAContr.DescrCena,
                                                                                              .Commessa = rigaCAContr.Commessa,
                                                                                              .DescrCommessa = rigaCAContr.DescrCommessa,
                                                                                              .CodFamiglia = rigaCAContr.CodFamiglia,
                                                                                              .DescrFamiglia = rigaCAContr.DescrFamiglia,
                                                                                              .Perc = rigaCAContr.Perc,
                                                                                              .Importo = (oModelloControp.Importo * .Perc) / 100
                                                                                              })
                                            Next
                                        Else
                                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, msgError))
                                        End If

                                    End If

                                    ' Cleared for every counterpart so that a message from the
                                    ' previous CA-DC lookup is not reported again.
                                    drRicDocPag = ""
                                    drRicDocCpCa = ""
                                    If strModuloCA_Attivo = TipoCaAttivaCADC _
                    And .FlagCA Then

                                        Dim listaRigheCADC As New List(Of RigaCADC)
                                        Dim rigaCADC1 As RigaCADCx = Nothing
                                        ' Each returned pair is copied into two FAEP_CADC_RigaX
                                        ' rows: the first has its CG account set to 0 and its
                                        ' description emptied, while the second keeps the CG
                                        ' account from the lookup. A False result adds no rows and
                                        ' no message beyond the two strings checked below.
                                        If FaepCADC_PrimaNota_GetRigheCADC(strDittaCorrente,
                                                         strPdcCg_ditta, strPdcCaDc_ditta, oModelloControp, oModello.Conto, strSegnoContoCF, nCauCaCaDcDaCauCG, listaRigheCADC, drRicDocPag, drRicDocCpCa) Then
                                            For Each rigaCADCOrig As RigaCADC In listaRigheCADC
                                                rigaCADC1 = rigaCADCOrig.Riga1
                                                Dim righaCADCx1 As New FAEP_CADC_RigaX(oModello.PeriodoCompetenza,
                                                                             oModelloControp.InizioPeriodo,
                                                                             oModelloControp.FinePeriodo, rigaCADC1.RichiestaDate,
                                                                             oModello.DataDocumento,
                                                                             dtDataReg) With {.FlgDarAve = rigaCADC1.FlgDarAve,
                                                                                              .ContoCG = 0,
                                                                                              .DescrContoCG = "",
                                                                                              .CauCA = rigaCADC1.CodCauCA,
                                                                                              .DescrCauCA = rigaCADC1.DescrCauCA,
                                                                                              .ContoCA = rigaCADC1.ContoCA,
                                                                                              .DescrContoCA = rigaCADC1.DescrContoCA,
                                                                                              .CodCena = rigaCADC1.CodCena,
                                                                                              .DescrCena = rigaCADC1.DescrCena,
                                                                                              .Commessa = rigaCADC1.CodCommessa,
                                                                                              .DescrCommessa = rigaCADC1.DescrCommessa,
                                                                                              .CodFamiglia = rigaCADC1.CodFamiglia,
                                                                                              .DescrFamiglia = rigaCADC1.DescrFamiglia,
                                                                                              .CodDivi = rigaCADC1.CodDivi,
                                                                                              .DescrDivi = rigaCADC1.DescrDivi,
                                                                                              .CodStab = rigaCADC1.CodStab,
                                                                                              .DescrStab = rigaCADC1.DescrStab,
                                                                                              .CodArt = rigaCADC1.CodArt,
                                                                                              .DescrArt = rigaCADC1.DescrArt,
                                                                                              .CodCli = rigaCADC1.CodCli,
                                                                                              .DescrCli = rigaCADC1.DescrCli,
                                                                                              .RichDimByCau = rigaCADC1.RichDimByCau,
                                                                                              .RichDimByConto = rigaCADC1.RichDimByConto,
                                                                                              .Perc = rigaCADC1.Perc,
                                                                                              .Importo = rigaCADC1.Importo,
                                                                                              .Qta = rigaCADC1.Qta,
                                                                                              .RichiestaDate = rigaCADC1.RichiestaDate
                                                                                              }
                                                ' rigaCADC1 is reused for the second row; the first
                                                ' row object has already been built from it.
                                                rigaCADC1 = rigaCADCOrig.Riga2
                                                Dim righaCADCx2 As New FAEP_CADC_RigaX(oModello.PeriodoCompetenza,
                                                                             oModelloControp.InizioPeriodo,
                                                                             oModelloControp.FinePeriodo, rigaCADC1.RichiestaDate,
                                                                             oModello.DataDocumento,
                                                                             dtDataReg) With {.FlgDarAve = rigaCADC1.FlgDarAve,
                                                                                              .ContoCG = rigaCADC1.ContoCG,
                                                                                              .DescrContoCG = rigaCADC1.DescrContoCG,
                                                                                              .CauCA = rigaCADC1.CodCauCA,
                                                                                              .DescrCauCA = rigaCADC1.DescrCauCA,
                                                                                              .ContoCA = rigaCADC1.ContoCA,
                                                                                              .DescrContoCA = rigaCADC1.DescrContoCA,
                                                                                              .CodCena = rigaCADC1.CodCena,
                                                                                              .DescrCena = rigaCADC1.DescrCena,
                                                                                              .Commessa = rigaCADC1.CodCommessa,
                                                                                              .DescrCommessa = rigaCADC1.DescrCommessa,
                                                                                              .CodFamiglia = rigaCADC1.CodFamiglia,
                                                                                              .DescrFamiglia = rigaCADC1.DescrFamiglia,
                                                                                              .CodDivi = rigaCADC1.CodDivi,
                                                                                              .DescrDivi = rigaCADC1.DescrDivi,
                                                                                              .CodStab = rigaCADC1.CodStab,
                                                                                              .DescrStab = rigaCADC1.DescrStab,
                                                                                              .CodArt = rigaCADC1.CodArt,
                                                                                              .DescrArt = rigaCADC1.DescrArt,
                                                                                              .CodCli = rigaCADC1.CodCli,
                                                                                              .DescrCli = rigaCADC1.DescrCli,
                                                                                              .RichDimByCau = rigaCADC1.RichDimByCau,
                                                                                              .RichDimByConto = rigaCADC1.RichDimByConto,
                                                                                              .Perc = rigaCADC1.Perc,
                                                                                              .Importo = rigaCADC1.Importo,
                                                                                              .Qta = rigaCADC1.Qta,
                                                                                              .RichiestaDate = rigaCADC1.RichiestaDate
                                                                                              }
                                                .RigheCADC.Add(New FAEP_RigaCADC With {
                                                               .Riga1 = righaCADCx1,
                                                               .Riga2 = righaCADCx2
                                                               })
                                            Next
                                        End If
                                        ' Reported whether or not the row lookup succeeded: the
                                        ' first string as an error, the second as a warning.
                                        If Not String.IsNullOrEmpty(drRicDocPag) Then
                                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, drRicDocPag))
                                        End If
                                        If Not String.IsNullOrEmpty(drRicDocCpCa) Then
                                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, drRicDocCpCa))
                                        End If
                                        '------------------------------------------------------------------------
                                        ' Fine stringa di controllo errori......... se ce ne sono...
                                        '------------------------------------------------------------------------
                                        Dim nDifferenzaDaStratificare As Decimal = 0
                                        ' The counterpart amount must equal the sum of the first
                                        ' rows of its CA-DC pairs.
                                        nCadcImportoDaLiquidare = .Importo
                                        nCadcImportoPrimaNota = 0
                                        For Each rigaFaepCADC As FAEP_RigaCADC In .RigheCADC
                                            nCadcImportoPrimaNota += rigaFaepCADC.Riga1.Importo
                                        Next

                                        ' A non-zero gap of at most 0.05 is added to the last
                                        ' pair, but only when that row requires an amount by
                                        ' causale (S) and already has a non-zero amount. For
                                        ' example, a target of 100.00 against three rows of 33.33
                                        ' (sum 99.99) gives a 0.01 gap, so the last row becomes
                                        ' 33.34 and the sum 100.00. A larger gap, or a last row
                                        ' that fails the test, leads to the error below.
                                        If nCadcImportoDaLiquidare <> 0 And (nCadcImportoPrimaNota - nCadcImportoDaLiquidare) <> 0 And Math.Abs(nCadcImportoPrimaNota - nCadcImportoDaLiquidare) <= 0.05 Then
                                            'Normalizzazione. Qualora ci fossero differenze di arrotondamento di pochissimi centesimi ,
                                            '  per evitare casuali bilanci sbilanciati  , arrotondo tutto sull'ultima riga
                                            ' questo si puó fare solo in questa fase perche il controllo viene dopo
                                            nDifferenzaDaStratificare = nCadcImportoDaLiquidare - nCadcImportoPrimaNota
                                            If .RigheCADC.Count > 0 AndAlso (.RigheCADC(.RigheCADC.Count - 1).Riga1.RichDimByCau.Importo = "S" And .RigheCADC(.RigheCADC.Count - 1).Riga1.Importo <> 0) Then
                                                nCadcImportoPrimaNota += nDifferenzaDaStratificare
                                                .RigheCADC(.RigheCADC.Count - 1).Riga1.Importo += nDifferenzaDaStratificare

                                                ' The second row gets the same adjustment under the
                                                ' same test, so a pair that was equal before stays
                                                ' equal.
                                                If .RigheCADC(.RigheCADC.Count - 1).Riga2.RichDimByCau.Importo = "S" And .RigheCADC(.RigheCADC.Count - 1).Riga2.Importo <> 0 Then
                                                    .RigheCADC(.RigheCADC.Count - 1).Riga2.Importo += nDifferenzaDaStratificare
                                                End If

                                            End If
                                        End If

                                        ' Compared after any rounding adjustment; with no CA-DC
                                        ' rows the sum is 0, so any non-zero counterpart amount is
                                        ' reported here.
                                        If nCadcImportoDaLiquidare <> nCadcImportoPrimaNota Then
                                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("L'importo del conto CG {0} = {1} non coincide con il totale calcolato in analitica = {2}.",
                                                                                                               NTSCStr(.Codice), nCadcImportoDaLiquidare, nCadcImportoPrimaNota)))
                                        End If
                                        ' Assigned fresh for each pair, not summed, so each pair
                                        ' is checked on its own; FlgDarAve on the first row
                                        ' decides which row of the pair is DARE.
                                        Dim nImportoDare = Decimal.Zero
                                        Dim nImportoAvere = Decimal.Zero
                                        For Each rigaFaepCADC As FAEP_RigaCADC In .RigheCADC
                                            If rigaFaepCADC.Riga1.FlgDarAve = "D" Then
                                                nImportoDare = rigaFaepCADC.Riga1.Importo
                                                nImportoAvere = rigaFaepCADC.Riga2.Importo
                                            Else
                                                nImportoDare = rigaFaepCADC.Riga2.Importo
                                                nImportoAvere = rigaFaepCADC.Riga1.Importo
                                            End If

                                            If rigaFaepCADC.Riga1.RichDimByCau.Importo = "S" And rigaFaepCADC.Riga2.RichDimByCau.Importo = "S" Then
                                                If nImportoDare <> nImportoAvere Then
                                                    oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("Il valore DARE {0} deve essere uguale al valore AVERE {1} quando la causale prevede che colonne valore sono richieste sia in DARE che in AVERE", nImportoDare, nImportoAvere)))
                                                End If
                                            End If
                                        Next


                                    End If

                                End With
                                ' The inner With has ended, so the leading dot refers to oModello
                                ' again; every counterpart is added, whatever messages it
                                ' produced.
                                .CodiciControp.Add(oModelloControp)
                            Next
                        Next
                    Else
                        'Continuo a fare il caricamento cosi la procedura non si interrompe e viene dato il messaggio di attenzione che indica perchè non si carica una reversale
                        .ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, msgError))
                    End If

                    ' Reached with no counterparts when PrimaNota_GetDettPeriodiCompetenza failed
                    ' (its message is already a warning) or when the model rows or period rows are
                    ' empty.
                    If .CodiciControp.Count = 0 Then 'se non era prevista la ricerca delle contropartite possibile.
                        .ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, String.Format("Nessuna contropartita impostata! (Modello: {0}, Fornitore: {1}).", oModello.Codice, oModello.Conto)))
                    End If
                    ' Runs once every list has been filled, as the last step before success is
                    ' reported.
                    .CheckDoc()
                End With
                ' Success means the build finished, not that it is free of errors; ErrorList
                ' carries those.
                funcRet = True
            Else
                ' No automatic model was found: msgError from the lookup becomes the exception
                ' text.
                Throw New Exception(msgError)
            End If
        Catch ex As Exception
            ' Every failure path ends here: the message goes back through msgError, and into
            ' ErrorList when the model exists.
            msgError = ex.Message
            If oModello IsNot Nothing Then
                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, msgError))
            End If
            Return False
        End Try
        Return funcRet
    End Function

#End Region ' "PrimaNota_CompilaModelloRegistrazione"

End Class
